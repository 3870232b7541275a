' Runs as an installer custom action that copies phone-book data from the install media to a
' folder the user picks, records where the data ended up, and starts a USB key setup program; on
' uninstall it offers to delete the copied data and runs that program again to remove the driver.
' Install starts copyTelData on a separate STA thread, handing it arguments through copyArgs and
' reading its result from dest once the thread has ended. The chosen data folder is stored both
' under HKLM and in a tab-separated record file in the install folder. getRegStr reads these back,
' preferring a per-user HKCU value written by setDataPath, and Rollback and Uninstall remove the
' record file and the copied ini file.
Option Strict Off
Imports Microsoft.Win32
Imports System.IO
Imports System.Windows.Forms
Imports System.Configuration.Install
Imports System.Threading

''' <summary>
''' インストーラクラス
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.RunInstaller(True)> _
Public Class DbCopyClass
    Inherits System.Configuration.Install.Installer

    ''' <summary>
    ''' Name of the record file written by Install into the install folder; its single line holds
    ''' the copy flag, the install folder and the data folder, separated by tabs.
    ''' </summary>
    Const FIRST_DATA_DIR_FILE As String = ".db.dir"
    Const TEL_DATA_DIR As String = "\電話帳データ"
    Const OLD_TEL_DATA_DIR As String = "\data"
    Const REGKEY_PATH As String = "SOFTWARE\SyvoFen\KG-Hello"

    ''' <summary>
    ''' Hands Install's arguments to the copy thread: index 0 is the source data folder, 1 the
    ''' install folder, 2 the copy flag.
    ''' </summary>
    Dim copyArgs As ArrayList
    ''' <summary>
    ''' Result of the copy thread; it stays "" unless data was copied, and Install falls back to the
    ''' media folder in that case.
    ''' </summary>
    Dim dest As String

    Public Sub New()
        MyBase.New()
        dest = ""

    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)

        Dim toDir As String

        'パラメーター取得
        Dim DoCopyData As String = Me.Context.Parameters("DoCopyData")
        Dim SourceDir As String = Me.Context.Parameters("SourceDir")
        Dim InstallDir As String = Me.Context.Parameters("InstallDir")

        SourceDir = SourceDir.TrimEnd("\")
        InstallDir = InstallDir.TrimEnd("\")

        '電話帳データのコピー
        Dim t As New Thread(AddressOf copyTelData)
        ' A foreground STA thread is used because FolderBrowserDialog requires a single-threaded
        ' apartment, and the thread must not be dropped while the copy runs.
        t.IsBackground = False
        t.SetApartmentState(System.Threading.ApartmentState.STA)
        ' copyArgs must be filled before Start, since the thread reads it as soon as it runs.
        copyArgs = New ArrayList
        copyArgs.Add(SourceDir & TEL_DATA_DIR)
        copyArgs.Add(InstallDir)
        copyArgs.Add(DoCopyData)
        t.Start()

        '初期のtora3.iniをコピー
        Try
            ' The ini copy overwrites any existing file; any failure here, including the attribute
            ' change, is ignored.
            System.IO.File.Copy(SourceDir & "\tora3.ini", InstallDir & "\upd\tora3.ini", True)
            ' Clears attribute bits by ANDing the current attributes with a fixed mask.
            System.IO.File.SetAttributes(InstallDir & "\upd\tora3.ini", System.IO.File.GetAttributes(InstallDir & "\upd\tora3.ini") And CType(254, IO.FileAttributes))
        Catch ex As Exception
        End Try

        ' Polls every 500 ms and pumps messages until the copy thread ends, so dest is read only
        ' after copyTelData has returned.
        While t.IsAlive
            System.Threading.Thread.Sleep(500)
            Application.DoEvents()
        End While
        toDir = dest.TrimEnd("\")

        ' No data was copied, so the flag is forced to "0", which stops Uninstall from offering to
        ' delete this folder. The data path then points at the media folder, or at the older
        ' folder name if the newer one is missing.
        If toDir = "" Then
            '失敗した場合
            DoCopyData = "0"
            toDir = SourceDir & TEL_DATA_DIR
            If Not Directory.Exists(toDir) Then
                toDir = SourceDir & OLD_TEL_DATA_DIR
            End If
        End If

        'レジストリにインストールディレクトリを記録
        Dim regkey As RegistryKey = Registry.LocalMachine.CreateSubKey(REGKEY_PATH)
        ' These HKLM values are what getRegStr falls back to when HKCU has no usable value.
        regkey.SetValue("InstallPath", InstallDir)
        regkey.SetValue("DataPath", toDir)
        regkey.Close()

        'ファイルにもインストールディレクトリを記録
        Dim sw As New System.IO.StreamWriter( _
            InstallDir & "\" & FIRST_DATA_DIR_FILE, False, System.Text.Encoding.GetEncoding(932))
        ' Example line: "1", a tab, "C:\App", a tab, then "D:\Data" plus TEL_DATA_DIR. It uses
        ' code page 932, which getInstallDataFromFile also uses to read the line back.
        sw.WriteLine(DoCopyData & vbTab & InstallDir & vbTab & toDir)
        sw.Close()

        MessageBox.Show("「顧客激増 ハロー検索」のインストールを終了してから USBキーのインストールに移ります。" & vbNewLine & _
                        "なお、インストールが終わるまではUSBキーをセットしないでください。", "操作の確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, _
                        MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        'USBキー関連のインストール
        Dim p As New System.Diagnostics.ProcessStartInfo
        p.FileName = InstallDir & "\USBKeyInstaller.exe"
        p.Arguments = """" & InstallDir & """"
        p.WindowStyle = ProcessWindowStyle.Hidden

        ' Starts the USB key program without waiting for it, so Install returns while it is still
        ' running.
        System.Diagnostics.Process.Start(p)

    End Sub

    ''' <summary>
    ''' トランザクションのコミット段階で発生するイベントをオーバーライドし、
    ''' 無事インストールが完了していた時の処理を記述します。
    ''' </summary>
    ''' <param name="savedState">インストール完了時の情報状態が格納されているコレクション</param>
    ''' <remarks></remarks>
    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        MyBase.Commit(savedState)

    End Sub

    ''' <summary>
    ''' インストール時のトランザクションの取り消し（ロールバック）が発生した段階で
    ''' 呼ばれるイベントをオーバーライドし、インストール失敗時の処理を記述します。
    ''' </summary>
    ''' <param name="savedState">インストール時のトランザクションの取り消し（ロールバック）が
    ''' 発生した段階で呼び出されるイベントに渡される情報が表現されているコレクション</param>
    ''' <remarks></remarks>
    Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)
        Dim InstallDir As String = Me.Context.Parameters("InstallDir")
        InstallDir = InstallDir.TrimEnd("\")

        ' Deleting a file that does not exist does not throw, so a rollback before Install wrote
        ' these files is harmless; any other error is ignored.
        Try
            File.Delete(InstallDir & "\" & FIRST_DATA_DIR_FILE)
            File.Delete(InstallDir & "\upd\tora3.ini")
        Catch ex As Exception
        End Try

        MyBase.Rollback(savedState)

    End Sub

    ''' <summary>
    ''' アンインストール（Uninstall）の実行時に発生するイベントをオーバーライドし、
    ''' 登録削除の際に必要な処理を記述します。
    ''' </summary>
    ''' <param name="savedState">アンインストール（Uninstall）処理を完了した時点の情報状態が
    ''' 表現されているコレクション</param>
    ''' <remarks></remarks>
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.Uninstall(savedState)

        Dim InstallDir As String = Me.Context.Parameters("InstallDir")

        InstallDir = InstallDir.TrimEnd("\")

        ' All cleanup depends on the record file; without it only the registry key is removed.
        If IO.File.Exists(InstallDir & "\" & FIRST_DATA_DIR_FILE) Then
            Try
                Dim installData() As String = getInstallDataFromFile(InstallDir)
                ' The first field is "1" only when Install actually copied data, so the delete
                ' prompt is never shown for the media folder.
                If installData(0) = "1" Then
                    If Directory.Exists(installData(2)) Then
                        If MessageBox.Show("電話帳データを削除しますか？", "操作の確認", _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                            MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.Yes Then
                            Directory.Delete(installData(2), True)
                        End If
                    End If
                End If
                ' This also removes the main program file, which is not deleted by Rollback.
                File.Delete(InstallDir & "\" & FIRST_DATA_DIR_FILE)
                File.Delete(InstallDir & "\KG-Hello.exe")
                File.Delete(InstallDir & "\upd\tora3.ini")

                'Sentinelキーのアンインストール
                MessageBox.Show("引き続きUSBキーのドライバのアンインストールを行います。", "操作の確認", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                ' The USB key program and its driver installer are copied to the temp folder and
                ' run from there with the temp path and "uninst" as arguments.
                File.Copy(InstallDir & "\USBKeyInstaller.exe", System.IO.Path.GetTempPath() & "\USBKeyInstaller.exe", True)
                File.Copy(InstallDir & "\Sentinel Protection Installer 7.4.0.exe", System.IO.Path.GetTempPath() & "\Sentinel Protection Installer 7.4.0.exe", True)
                Dim p As New System.Diagnostics.ProcessStartInfo
                p.FileName = System.IO.Path.GetTempPath() & "\USBKeyInstaller.exe"
                p.Arguments = """" & System.IO.Path.GetTempPath().TrimEnd("\") & """ uninst"
                p.WindowStyle = ProcessWindowStyle.Hidden
                System.Diagnostics.Process.Start(p)

            Catch ex As Exception
                ' Any error in this block skips the remaining deletes and the driver uninstall,
                ' and shows the message together with the stack trace.
                MessageBox.Show("電話帳データの削除中に、以下のエラーが発生しました。お手数ですが手動で削除してください。" & vbNewLine & vbNewLine & ex.Message & "（" & ex.StackTrace & "）", "申し訳ございません", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, _
                        MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End Try
        End If

        ' The HKLM key is removed whether or not the record file existed; errors are ignored.
        Try
            'レジストリ
            Registry.LocalMachine.DeleteSubKeyTree(REGKEY_PATH)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Thread entry point. It takes its arguments from copyArgs and leaves the result in dest,
    ''' since a thread start cannot pass or return them.
    ''' </summary>
    Public Sub copyTelData()
        dest = copyTelData(copyArgs.Item(0), copyArgs.Item(1), copyArgs.Item(2))
    End Sub

    ''' <summary>
    ''' Returns the folder that now holds the copied data, or "" if nothing was copied. Only a flag
    ''' of "1" starts the prompts, so any other value returns "" at once.
    ''' </summary>
    Public Function copyTelData(ByVal SourceDir As String, ByVal InstallDir As String, Optional ByVal DoCopyData As String = "1") As String
        Dim toDir As String = ""     '最終的な場所
        Dim retry As Boolean = True
        Dim destinDirIsSet As Boolean = False
        Dim destinDir As String = ""

        '初回のみデータコピーのメッセージを表示
        If DoCopyData = "1" Then
            ' retry stays True until the user either gets a destination with enough space or
            ' answers doesCopy with Yes.
            While retry
                If MessageBox.Show("電話帳データをハードディスクにコピーします。" & vbNewLine & _
                                    "コピーすると検索が速くなりますがディスクに4GBの空き容量が必要です。", _
                                    "操作の確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.OK Then

                    'まず電話帳データをインストールメニューで選択
                    If SourceDir = "" Then
                        ' With no source from the caller, the user picks it; cancelling gives "",
                        ' and the next check routes that to doesCopy.
                        SourceDir = getPath("", True).TrimEnd("\")
                    End If

                    'インストール先の設定
                    'コマンドでインストール先が選択されていれば
                    If SourceDir = "" Then
                        '失敗した場合、以下のフラグは全てfalseになる
                        retry = doesCopy()
                    Else
                        ' The folder picker starts at the install folder; the data is later copied
                        ' into a subfolder under the chosen folder.
                        destinDir = getPath(InstallDir).TrimEnd("\")

                        'インストール先が決まらなければ
                        If destinDir = "" Then
                            'キャンセルなら初回と同様
                            retry = doesCopy()

                        Else
                            'ディスク容量が十分にあれば
                            If getDirectorySize(SourceDir) < getAvailableFreeSpace(destinDir.Substring(0, 1)) Then
                                'コピー開始
                                retry = False
                                destinDirIsSet = True
                            Else
                                ' retry is still True here, so the loop shows the first OK/Cancel
                                ' prompt again.
                                MessageBox.Show("コピー先の空き容量が不足しています。他のドライブを指定してください。", "操作の確認", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                                MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                            End If
                        End If
                    End If
                Else
                    '失敗した場合、以下のフラグは全てfalseになる
                    retry = doesCopy()
                End If
            End While
        End If

        If destinDirIsSet Then
            retry = True

            ' The subfolder is created first, so the cleanup below always has a target.
            If Not Directory.Exists(destinDir & TEL_DATA_DIR) Then
                Directory.CreateDirectory(destinDir & TEL_DATA_DIR)
            End If

            '既存データのコピー
            While (retry)
                ' A failed or cancelled copy asks doesCopy; answering No tries the whole copy
                ' again into the same folder.
                If CopyDir(SourceDir, destinDir & TEL_DATA_DIR) Then
                    'コピーが終われば終了
                    retry = False
                    toDir = destinDir & TEL_DATA_DIR
                Else
                    '失敗した場合、以下のフラグは全てfalseになる
                    retry = doesCopy()
                End If
            End While

            'コピーをしない場合、すでにコピーされているフォルダがあれば削除
            Try
                ' If the user gave up on copying, the partly filled subfolder is deleted; errors
                ' are ignored.
                If toDir = "" Then
                    System.IO.Directory.Delete(destinDir & TEL_DATA_DIR, True)
                End If
            Catch ex As Exception
            End Try

        End If

        Return toDir

    End Function

    ''' <summary>
    ''' Returns True, meaning keep trying, when the user answers No to using the data without
    ''' copying; Yes ends the caller's loop.
    ''' </summary>
    Private Function doesCopy() As Boolean
        Dim retry As Boolean

        If MessageBox.Show("電話帳データをコピーしないで使いますか？" & vbNewLine & _
                            "（あとでプログラムの設定画面からもコピーできます）", "操作の確認", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.No Then
            retry = True
        Else
            retry = False
        End If

        Return retry

    End Function

    '電話帳データのコピー
    Private Function CopyDir(ByVal source As String, _
        ByVal dest As String) As Boolean
        ''コピー処理（ダイアログつき）
        Try
            ' Shows the shell's copy dialogs; ThrowException makes a user cancel raise an
            ' exception, so a cancel counts as a failure.
            My.Computer.FileSystem.CopyDirectory(source, dest, _
                FileIO.UIOption.AllDialogs, FileIO.UICancelOption.ThrowException)
        Catch ex As Exception
            MessageBox.Show("電話帳データのコピー中に、以下のエラーが発生しました。" & vbNewLine & vbNewLine & ex.Message, "申し訳ございません", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, _
                        MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns the selected folder, or "" on cancel or on any error. The dialog is owned by the
    ''' setup window when it can be found, so it appears above that window.
    ''' </summary>
    Private Function getPath(ByVal folder As String, Optional ByVal isSource As Boolean = False) As String
        Dim destinDir As String
        Dim installerProcess As Process = GetInstallerProcess()
        Dim fbd As New FolderBrowserDialog
        Dim result As Windows.Forms.DialogResult

        Try
            With fbd
                If isSource Then
                    .Description = "電話帳データが入っているフォルダを選択してください。" & vbNewLine & _
                                    "（通常はDVDドライブの「電話帳データ」になります）"
                Else
                    .ShowNewFolderButton = True
                    .Description = "電話帳データをコピーするフォルダを選択してください。" & vbNewLine & _
                                    "（その下に「電話帳データ」フォルダを作成し、データをコピーします）"
                End If
                .SelectedPath = folder
                If installerProcess Is Nothing Then
                    Try
                        ' If using the installer object as owner throws, the dialog is shown
                        ' without an owner.
                        result = .ShowDialog(Me)
                    Catch ex As Exception
                        result = .ShowDialog()
                    End Try
                Else
                    Dim wrapper As WindowWrapper = New WindowWrapper(installerProcess.MainWindowHandle)
                    result = .ShowDialog(wrapper)
                End If
                If result <> Windows.Forms.DialogResult.OK Then
                    destinDir = ""
                Else
                    ' A path that starts with "\\" is rejected and the dialog is reopened
                    ' recursively, which repeats until a local folder is picked or the dialog is
                    ' cancelled.
                    If (.SelectedPath.IndexOf("\\") = 0) Then
                        MessageBox.Show("ネットワークフォルダは指定できません。" & vbNewLine & _
                                        "恐れ入りますが別のフォルダを指定してください。", "申し訳ございません", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                        MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                        Return getPath(folder, isSource)
                    End If
                    destinDir = .SelectedPath
                End If
            End With
        Catch ex As Exception
            destinDir = ""
        Finally
            fbd.Dispose()
        End Try
        Return destinDir
    End Function

    ''' <summary>
    ''' Searches "setup" processes first, then "msiexec", and returns the first one whose main
    ''' window title matches the product title; otherwise it returns Nothing.
    ''' </summary>
    Function GetInstallerProcess() As Process
        Dim setupProcess() As Process = Process.GetProcessesByName("setup")
        Dim p As Process

        For Each p In setupProcess
            If p.MainWindowTitle = "顧客激増 ハロー検索" Then
                Return p
            End If
        Next

        '手動アンインストールの場合
        setupProcess = Process.GetProcessesByName("msiexec")
        For Each p In setupProcess
            If p.MainWindowTitle = "顧客激増 ハロー検索" Then
                Return p
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns 0 when the drive is not ready or cannot be queried, so copyTelData treats such a
    ''' drive as having too little space.
    ''' </summary>
    Private Function getAvailableFreeSpace(ByVal drive As String) As Long
        getAvailableFreeSpace = 0
        Try
            Dim di As New IO.DriveInfo(drive)
            If di.IsReady Then
                getAvailableFreeSpace = di.AvailableFreeSpace
            End If
        Catch

        End Try
    End Function

    ''' <summary>
    ''' Sums the files in dir and in all its subfolders, as CopyDir copies them. Returns 0 if the
    ''' folder cannot be read.
    ''' </summary>
    Public Function getDirectorySize(ByVal dir As String) As Long

        Dim di As New System.IO.DirectoryInfo(dir)
        getDirectorySize = 0
        Dim total As Long = 0

        Try
            Dim fi As System.IO.FileInfo
            For Each fi In di.GetFiles("*", System.IO.SearchOption.AllDirectories)
                total = total + fi.Length
            Next

            getDirectorySize = total
        Catch
        End Try
    End Function

    ''' <summary>
    ''' The result holds the record fields in order: index 0 the copy flag, 1 the install folder, 2
    ''' the data folder. A missing file throws, and an empty file makes ReadLine return Nothing, so
    ''' Split throws; every caller catches this.
    ''' </summary>
    Public Function getInstallDataFromFile(ByVal dir As String) As String()
        Dim sr As New System.IO.StreamReader( _
            dir & "\" & FIRST_DATA_DIR_FILE, System.Text.Encoding.GetEncoding(932))
        getInstallDataFromFile = sr.ReadLine().Split(vbTab)

        sr.Close()

    End Function

    Function getInstallPath(Optional ByVal dir As String = "") As String
        getInstallPath = getRegStr("InstallPath", dir)
    End Function

    Function getDataPath(Optional ByVal dir As String = "") As String
        getDataPath = getRegStr("DataPath", dir)
    End Function

    ''' <summary>
    ''' Order of lookup: the HKCU value if it is non-empty and names an existing folder, then the
    ''' HKLM value under the same rule, then the record file in dir. For example, an HKCU DataPath
    ''' naming a deleted folder falls through to HKLM.
    ''' </summary>
    Function getRegStr(ByVal key As String, Optional ByVal dir As String = "") As String
        Dim regkey As RegistryKey

        'HKCUに何も書かれていなければHKLMから取得
        regkey = Registry.CurrentUser.OpenSubKey(REGKEY_PATH, False)
        Try
            If regkey IsNot Nothing Then
                If CStr(regkey.GetValue(key)) = "" Then GoTo HKLM
                If Directory.Exists(regkey.GetValue(key)) Then GoTo found
            End If

HKLM:
            ' Reached whenever HKCU gave no usable value, including a non-empty value that names a
            ' folder that does not exist.
            If regkey IsNot Nothing Then regkey.Close()
            regkey = Registry.LocalMachine.OpenSubKey(REGKEY_PATH, False)
found:
        Catch ex As Exception
        End Try

        Try
            If regkey IsNot Nothing Then
                If CStr(regkey.GetValue(key)) = "" Then GoTo dataget
                If Directory.Exists(regkey.GetValue(key)) Then GoTo direct
            End If

dataget:
            ' Without dir there is no fallback, so the result is Nothing; a Return inside this Try
            ' still runs the Finally that closes the key.
            If dir <> "" Then
                dir = dir.TrimEnd("\")
                'インストールディレクトリのファイルにあったら $1=InstallPath , $2=DataPath
                Dim installData() As String = getInstallDataFromFile(dir)
                Select Case key
                    Case "InstallPath" : Return installData(1)
                    Case "DataPath" : Return installData(2)
                    Case Else : Return Nothing
                End Select
            Else
                Return Nothing
            End If
direct:
            getRegStr = regkey.GetValue(key)
        Catch ex As Exception
            ' If reading the record file fails, the registry value is returned anyway, even when
            ' it names a folder that does not exist, or Nothing if no key is open.
            Try
                getRegStr = regkey.GetValue(key)
            Catch ex2 As Exception
                getRegStr = Nothing
            End Try
        Finally
            If regkey IsNot Nothing Then regkey.Close()
        End Try

    End Function

    ''' <summary>
    ''' Writes the per-user DataPath that getRegStr checks before HKLM; returns False if the key
    ''' cannot be created or written.
    ''' </summary>
    Function setDataPath(ByVal dir As String) As Boolean
        Try
            Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(REGKEY_PATH)
            regkey.SetValue("DataPath", dir)
            regkey.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

''' <summary>
''' Wraps a raw window handle, here the setup process's main window, as an IWin32Window so it can be
''' passed as a dialog owner.
''' </summary>
Public Class WindowWrapper
    Implements System.Windows.Forms.IWin32Window

    Sub New(ByVal handle As IntPtr)
        _hwnd = handle
    End Sub

    Public ReadOnly Property Handle() As IntPtr _
      Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property

    Private _hwnd As IntPtr
End Class
