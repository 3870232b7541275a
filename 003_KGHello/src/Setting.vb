' A settings dialog that edits a UserInfo object handed over by the caller. Load copies each
' setting into a control, and btnSetting_Click copies them back into the same object only after
' the two password boxes match. It then ends the dialog with OK. Cancel only hides the form and
' writes nothing back. The folder picker and the copy button change only tbDataPath, so their
' results reach MyInfo only after a later OK. Load reads MyInfo, which only the UserInfo
' constructor sets.
Imports System.IO

Public Class Setting : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Settings being edited. Load reads it and btnSetting_Click writes into it.
    ''' </summary>
    Private MyInfo As UserInfo

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナ サポートに必要です。
        InitializeComponent()

    End Sub

    Public Sub New(ByRef info As UserInfo)
        MyBase.New()

        'Windows フォーム デザイナ サポートに必要です。
        InitializeComponent()
        MyInfo = info
        ' Nothing in this form enables grpPassword again.
        grpPassword.Enabled = False

    End Sub

#End Region

    ' 開いたときに、渡された設定を画面に表示する（btnSetting_Click の逆）
    Private Sub Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Saved values 0, 1 and 2 each select one radio button. Any other value leaves the buttons
        ' in their designer state.
        Select Case MyInfo.SaveFilePattern
            Case 0 : rbShigai.Checked = True
            Case 1 : rbShinai.Checked = True
            Case 2 : rbJust1File.Checked = True
        End Select
        chkAppendColumnName.Checked = MyInfo.AppendColumnName
        chkSaveFirstName.Checked = MyInfo.SaveFirstName
        ' Index 1 means overwrite and index 0 means not; btnSetting_Click maps them back the same
        ' way.
        cmbOverwrite.SelectedIndex = If(MyInfo.Overwrite, 1, 0)
        ' SplitFile is used directly as the list position, so it must lie within the combo's item
        ' count.
        cmbSplitNumber.SelectedIndex = MyInfo.SplitFile
        chkUseBootPass.Checked = MyInfo.UseBootPass
        tbPassword.Text = MyInfo.BootPass
        tbConfirmPassword.Text = MyInfo.BootPass
        chkNoWarningDisplay.Checked = MyInfo.NoWarningDisplay
        chkKGFormat.Checked = MyInfo.KGFormat
        tbDataPath.Text = MyInfo.DataPath
    End Sub


    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        ' On a mismatch, both boxes are cleared and the dialog stays open with nothing written to
        ' MyInfo.
        If tbPassword.Text <> tbConfirmPassword.Text Then
            MessageBox.Show(Me, "起動用パスワードと確認欄に入力された内容が異なっています。" & vbCrLf & "お手数ですが再度入力してください。", "操作の確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            tbPassword.Text = ""
            tbConfirmPassword.Text = ""
        Else
            ' If no radio button is checked, SaveFilePattern keeps its previous value.
            If rbShigai.Checked = True Then
                MyInfo.SaveFilePattern = 0
            ElseIf rbShinai.Checked = True Then
                MyInfo.SaveFilePattern = 1
            ElseIf rbJust1File.Checked = True Then
                MyInfo.SaveFilePattern = 2
            End If

            MyInfo.AppendColumnName = chkAppendColumnName.Checked
            MyInfo.SaveFirstName = chkSaveFirstName.Checked

            If cmbOverwrite.SelectedIndex = 1 Then
                MyInfo.Overwrite = True
            Else
                MyInfo.Overwrite = False
            End If
            MyInfo.SplitFile = cmbSplitNumber.SelectedIndex
            MyInfo.UseBootPass = chkUseBootPass.Checked
            ' Appending "" turns a Nothing Text into an empty string.
            MyInfo.BootPass = tbPassword.Text & ""
            MyInfo.NoWarningDisplay = chkNoWarningDisplay.Checked
            MyInfo.KGFormat = chkKGFormat.Checked
            ' Trailing backslashes are removed, so "C:\Data\" becomes "C:\Data". A drive root keeps
            ' one, since "C:" alone names the current folder on that drive.
            MyInfo.DataPath = tbDataPath.Text.TrimEnd("\"c)
            If MyInfo.DataPath.EndsWith(":") Then MyInfo.DataPath &= "\"
            ' Ends ShowDialog as OK. Under Mono, a dialog ended by Hide alone leaves its owner disabled.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' DialogResult is not set here, and MyInfo keeps the values it had when the dialog opened.
        Me.Hide()

    End Sub

    'ファイルが保存されているフォルダのパスを選択する
    Private Sub btnFindFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFolder.Click
        Dim selected As String = getPath(MyInfo.DataPath)
        If selected <> "" Then tbDataPath.Text = selected

    End Sub
    ''' <summary>
    ''' Returns the chosen folder, or "" on cancel or exception. After the network warning it calls
    ''' itself to reopen the browser at the original folder, repeating until a local folder is
    ''' picked or the user cancels.
    ''' </summary>
    Private Function getPath(ByVal folder As String) As String
        Dim ret As String
        Dim fbForm As New FolderBrowserDialog
        Try
            With fbForm
                .ShowNewFolderButton = False
                .SelectedPath = folder
                .Description = "電話帳データが保存されているフォルダを選択してください"
                If .ShowDialog(Me) = DialogResult.OK Then
                    ' VB strings have no escapes, so this checks for a path starting with two
                    ' backslashes, e.g. "\\server\share".
                    If .SelectedPath.IndexOf("\\") = 0 Then
                        '選択されたフォルダはネットワークフォルダの可能性がある
                        MessageBox.Show(Me, "ネットワークフォルダは指定できません。" & vbCrLf & "恐れ入りますが別のフォルダを指定してください。", "申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ret = getPath(folder)
                    Else
                        ret = .SelectedPath
                    End If
                Else
                    ' A cancel or an error returns "", and the caller then leaves tbDataPath as it is.
                    ret = ""
                End If
            End With
        Catch ex As Exception
            ret = ""
        End Try
        ' Runs after both the normal path and the Catch, so the dialog is disposed either way.
        fbForm.Dispose()
        Return ret

    End Function

    Private Sub chkUseBootPass_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseBootPass.CheckedChanged
        'パスワードの設定をONにする場合、警告を表示
        If chkUseBootPass.Focused = True AndAlso chkUseBootPass.Checked = True Then
            If MessageBox.Show(Me, "起動パスワードを設定した場合、万が一パスワードを失念してしまいますと起動できなくなります。" & vbCrLf & "この場合、5,250円の手数料にてUSBキーの再発行となりますのでご注意ください。", "操作の確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.OK Then
                ' Unchecking raises this handler again; with Checked False it skips the prompt and
                ' just disables the boxes.
                chkUseBootPass.Checked = False
            End If
        End If
        tbPassword.Enabled = chkUseBootPass.Checked
        tbConfirmPassword.Enabled = chkUseBootPass.Checked

    End Sub

    Private Sub btnCopyTelData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyTelData.Click
        Dim result As String
        Dim copier As New DbCopy.DbCopyClass

        ' Passes the chosen data folder, the program's own folder and "1" to the copier. A
        ' non-empty result is taken as the new data path, and an empty one leaves the box
        ' unchanged without a message.
        result = copier.copyTelData(tbDataPath.Text, System.IO.Path.GetDirectoryName(Application.ExecutablePath), "1")

        If result <> "" Then
            MessageBox.Show(Me, "電話帳データのコピーが完了しました。", "操作の確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            tbDataPath.Text = result

        End If

    End Sub

End Class
