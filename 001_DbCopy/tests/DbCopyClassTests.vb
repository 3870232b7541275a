Imports System.Configuration.Install
Imports System.Text
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs DbCopyClass as the installer host does, on folders of its own; the registry values the
''' machine had are put back afterwards.
''' </summary>
Public Class DbCopyClassTests
    Implements IDisposable

    ''' <summary>
    ''' Registry subkey wiped in both HKCU and HKLM before each test. Only the values it held
    ''' directly are saved and written back in Dispose.
    ''' </summary>
    Const REGKEY_PATH As String = "SOFTWARE\SyvoFen\KG-Hello"
    ''' <summary>
    ''' Each test instance makes its own random temp folder when its fields initialise, so source,
    ''' install folder and copies never collide between tests. Dispose deletes the folder
    ''' recursively.
    ''' </summary>
    Private ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly Source As String = Path.Combine(Work, "disc")
    Private ReadOnly App As String = Path.Combine(Work, "app")
    ''' <summary>
    ''' For each hive, the value names and values the key had before the test. A hive with no entry
    ''' had no key, so Dispose leaves it deleted.
    ''' </summary>
    Private ReadOnly saved As New Dictionary(Of RegistryKey, Dictionary(Of String, Object))

    Public Sub New()
        For Each hive As RegistryKey In {Registry.CurrentUser, Registry.LocalMachine}
            Dim key As RegistryKey = hive.OpenSubKey(REGKEY_PATH)
            If key IsNot Nothing Then saved(hive) = key.GetValueNames().ToDictionary(Function(n) n, Function(n) key.GetValue(n))
            hive.DeleteSubKeyTree(REGKEY_PATH, False)
        Next
        Directory.CreateDirectory(Path.Combine(App, "upd"))
        ' Tests later wait for USBKeyInstaller.log beside this copy or in the temp folder, and the
        ' size test counts its length.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "USBKeyInstaller.exe"), Path.Combine(App, "USBKeyInstaller.exe"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each hive As RegistryKey In {Registry.CurrentUser, Registry.LocalMachine}
            ' The key is deleted before being rebuilt, so values a test added are dropped even
            ' when the hive had the key before.
            hive.DeleteSubKeyTree(REGKEY_PATH, False)
            If saved.ContainsKey(hive) Then
                Dim key As RegistryKey = hive.CreateSubKey(REGKEY_PATH)
                For Each value As KeyValuePair(Of String, Object) In saved(hive)
                    key.SetValue(value.Key, value.Value)
                Next
            End If
        Next
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>
    ''' Takes name/value pairs in order. For example, Installer("InstallDir", App &amp; "\") sets
    ''' Context.Parameters("InstallDir") to the app path with its trailing backslash. An odd count
    ''' runs past the end at i + 1.
    ''' </summary>
    Private Function Installer(ByVal ParamArray parameters() As String) As DbCopy.DbCopyClass
        Dim context As New InstallContext()
        For i As Integer = 0 To parameters.Length - 1 Step 2
            context.Parameters(parameters(i)) = parameters(i + 1)
        Next
        Return New DbCopy.DbCopyClass With {.Context = context}
    End Function

    Private Function InstallWithoutCopy(ByVal dataFolder As String) As Hashtable
        Directory.CreateDirectory(Path.Combine(Source, dataFolder))
        File.WriteAllText(Path.Combine(Source, "tora3.ini"), "[tora3]")
        ' Read-only so the test can check that the copy placed in upd has the attribute cleared.
        File.SetAttributes(Path.Combine(Source, "tora3.ini"), FileAttributes.ReadOnly)
        Dim state As New Hashtable
        Dim host As DbCopy.DbCopyClass = Installer("DoCopyData", "0", "SourceDir", Source & "\", "InstallDir", App & "\")
        ' Exactly one modal dialog is expected during Install and is answered OK; any other count
        ' fails Answer's assertions. The same state table then goes to Commit and is returned for
        ' Rollback.
        Dialogs.Answer(Sub() host.Install(state), Dialogs.Reply(DialogResult.OK))
        host.Commit(state)
        Return state
    End Function

    Private Shared Function WaitForLog(ByVal folder As String) As String
        Dim log As String = Path.Combine(folder, "USBKeyInstaller.log")
        ' Polls up to 100 times at 100 ms, about ten seconds, and returns Nothing if the log never
        ' appears. The text is trimmed so a trailing newline does not break equality checks.
        For i As Integer = 1 To 100
            If File.Exists(log) Then Return File.ReadAllText(log).TrimEnd()
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    <Theory>
    <InlineData("電話帳データ")>
    <InlineData("data")>
    Public Sub InstallWithoutCopyUsesTheDataInPlace(ByVal dataFolder As String)
        InstallWithoutCopy(dataFolder)
        Dim dataPath As String = Source & "\" & dataFolder
        ' The .db.dir line is read as code page 932, so the Japanese folder name must survive
        ' Shift-JIS. Its fields are the copy flag 0, the install path and the data path, joined by
        ' tabs; the paths here and in HKLM have no trailing backslash.
        Assert.Equal({"0" & vbTab & App & vbTab & dataPath}, File.ReadAllLines(Path.Combine(App, ".db.dir"), Encoding.GetEncoding(932)))
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(REGKEY_PATH)
        Assert.Equal({App, dataPath}, {key.GetValue("InstallPath"), key.GetValue("DataPath")})
        Assert.Equal("[tora3]", File.ReadAllText(Path.Combine(App, "upd", "tora3.ini")))
        Assert.False(File.GetAttributes(Path.Combine(App, "upd", "tora3.ini")).HasFlag(FileAttributes.ReadOnly))
        Assert.Equal(App, WaitForLog(App))
    End Sub

    <Fact> Public Sub RollbackDeletesWhatInstallWrote()
        Dim state As Hashtable = InstallWithoutCopy("電話帳データ")
        ' A fresh instance given only InstallDir must find what to delete from the state table
        ' Install filled.
        Installer("InstallDir", App & "\").Rollback(state)
        Assert.False(File.Exists(Path.Combine(App, ".db.dir")))
        Assert.False(File.Exists(Path.Combine(App, "upd", "tora3.ini")))
    End Sub

    <Fact> Public Sub UninstallDeletesCopiedDataOnYes()
        Dim copied As String = Directory.CreateDirectory(Path.Combine(Work, "copy", "電話帳データ")).FullName
        File.WriteAllText(Path.Combine(copied, "13.db"), "")
        ' Flag 1 marks the data as copied to the given folder, which Uninstall is expected to
        ' delete when its question is answered Yes.
        File.WriteAllText(Path.Combine(App, ".db.dir"), "1" & vbTab & App & vbTab & copied & vbCrLf, Encoding.GetEncoding(932))
        File.WriteAllText(Path.Combine(App, "KG-Hello.exe"), "")
        File.WriteAllText(Path.Combine(App, "upd", "tora3.ini"), "")
        File.Copy(Path.Combine(App, "USBKeyInstaller.exe"), Path.Combine(App, "Sentinel Protection Installer 7.4.0.exe"))
        Registry.LocalMachine.CreateSubKey(REGKEY_PATH).SetValue("DataPath", copied)
        File.Delete(Path.Combine(Path.GetTempPath(), "USBKeyInstaller.log"))

        ' Two dialogs are answered in order: Yes to the question, then OK to the message that
        ' follows.
        Dialogs.Answer(Sub() Installer("InstallDir", App & "\").Uninstall(New Hashtable), _
                       Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))

        Assert.False(Directory.Exists(copied))
        ' Only top-level files are listed, ordinal-sorted. Everything but the two installer
        ' executables is expected to be gone.
        Assert.Equal({"Sentinel Protection Installer 7.4.0.exe", "USBKeyInstaller.exe"}, Directory.GetFiles(App).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal))
        Assert.Null(Registry.LocalMachine.OpenSubKey(REGKEY_PATH))
        Assert.EndsWith(vbTab & "uninst", WaitForLog(Path.GetTempPath()))
    End Sub

    <Fact> Public Sub DataPathComesFromHkcuThenHklmThenTheFile()
        Dim installer As New DbCopy.DbCopyClass
        Dim fromFile As String = Directory.CreateDirectory(Path.Combine(Work, "file")).FullName
        Dim fromHklm As String = Directory.CreateDirectory(Path.Combine(Work, "hklm")).FullName
        Dim fromHkcu As String = Directory.CreateDirectory(Path.Combine(Work, "hkcu")).FullName
        File.WriteAllText(Path.Combine(App, ".db.dir"), "0" & vbTab & App & vbTab & fromFile & vbCrLf, Encoding.GetEncoding(932))
        Assert.Equal(fromFile, installer.getDataPath(App))

        Registry.LocalMachine.CreateSubKey(REGKEY_PATH).SetValue("DataPath", fromHklm)
        Assert.Equal(fromHklm, installer.getDataPath(App))

        Assert.True(installer.setDataPath(fromHkcu))
        Assert.Equal(fromHkcu, installer.getDataPath(App))

        ' setDataPath still reports success for a folder that does not exist, but getDataPath then
        ' skips the HKCU value and falls back to HKLM.
        Assert.True(installer.setDataPath(Path.Combine(Work, "gone")))
        Assert.Equal(fromHklm, installer.getDataPath(App))
    End Sub

    <Fact> Public Sub DirectorySizeCountsTheFilesInSubfoldersToo()
        File.WriteAllBytes(Path.Combine(App, "a.bin"), New Byte(9) {})
        File.WriteAllBytes(Path.Combine(App, "upd", "b.bin"), New Byte(99) {})
        Dim exe As Long = New FileInfo(Path.Combine(App, "USBKeyInstaller.exe")).Length
        ' New Byte(9) has ten bytes and New Byte(99) a hundred, so the total is 110 plus the exe
        ' copy. The 100 from the upd subfolder shows the count is recursive.
        Assert.Equal(10 + 100 + exe, New DbCopy.DbCopyClass().getDirectorySize(App))
    End Sub
End Class
