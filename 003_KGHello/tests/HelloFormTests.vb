''' <summary>
''' Drives the main window through the same dialogs a user sees. The tests use ProgramTest's Start,
''' Settings and Search helpers, with Dialogs.Answer handling each modal form in turn. They cover
''' the start-up password (right, wrong or cancelled) and the Setting dialog's round trip through
''' the settings file and the HKCU data folder. They also check refusal of a registration key, and
''' search over encrypted data with and without a data folder.
''' </summary>
Public Class HelloFormTests
    Inherits ProgramTest

    <Fact> Public Sub RightPasswordOpensTheMainWindow()
        ' Start answers the password prompt with the free-edition password and OK. The form stays
        ' visible only when Load did not close it.
        Dim form As HelloForm = Start()
        Assert.True(form.Visible)
    End Sub

    <Fact> Public Sub WrongPasswordOrCancelEndsTheProgram()
        ' A password differing only in case is refused, so the second handler answers the refusal
        ' message. Load's Close leaves the form disposed.
        Assert.True(Start("FreeUser", Dialogs.Reply(DialogResult.OK)).IsDisposed)
        Dim form As New HelloForm
        ' Cancelling the password prompt leads to the same refusal message as a wrong password.
        Dialogs.Answer(Sub() form.Show(), Dialogs.Reply(DialogResult.Cancel), Dialogs.Reply(DialogResult.OK))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact> Public Sub SettingsShowChangeSaveAndComeBackOnTheNextStart()
        Dim form As HelloForm = Start()
        Dialogs.Answer(Sub() form.btnSetting.PerformClick(), Sub(f)
                                                                 Dim dlg As Setting = CType(f, Setting)
                                                                 ' ProgramTest removed the settings file, so the
                                                                 ' dialog opens on its defaults.
                                                                 Assert.True(dlg.rbShigai.Checked)
                                                                 dlg.rbJust1File.Checked = True
                                                                 dlg.chkAppendColumnName.Checked = True
                                                                 dlg.cmbSplitNumber.SelectedIndex = 2
                                                                 ' Entered with a trailing backslash; the stored data
                                                                 ' folder and the reopened dialog show it without
                                                                 ' one.
                                                                 dlg.tbDataPath.Text = Work & "\"
                                                                 dlg.btnSetting.PerformClick()
                                                             End Sub)
        form.Close()
        Assert.True(File.Exists(SettingsFile))
        Assert.Equal(Work, New DbCopy.DbCopyClass().getDataPath())

        ' A second start loads the settings the first one saved.
        form = Start()
        Dialogs.Answer(Sub() form.btnSetting.PerformClick(), Sub(f)
                                                                 Dim dlg As Setting = CType(f, Setting)
                                                                 Assert.True(dlg.rbJust1File.Checked)
                                                                 Assert.True(dlg.chkAppendColumnName.Checked)
                                                                 Assert.Equal(2, dlg.cmbSplitNumber.SelectedIndex)
                                                                 Assert.Equal(Work, dlg.tbDataPath.Text)
                                                                 ' Cancel keeps the second start from saving
                                                                 ' anything.
                                                                 dlg.btnCancel.PerformClick()
                                                             End Sub)
    End Sub

    <Fact> Public Sub DataPathSurvivesACancelledFolderPickerAndKeepsADriveRoot()
        Dim form As HelloForm = Start()
        Dialogs.Answer(Sub() form.btnSetting.PerformClick(), Sub(f)
                                                                 Dim dlg As Setting = CType(f, Setting)
                                                                 dlg.tbDataPath.Text = Work
                                                                 ' A nested Answer handles the folder picker inside
                                                                 ' the Setting dialog's own modal loop. Cancelling it
                                                                 ' leaves the typed path alone.
                                                                 Dialogs.Answer(Sub() dlg.btnFindFolder.PerformClick(), Dialogs.Reply(DialogResult.Cancel))
                                                                 Assert.Equal(Work, dlg.tbDataPath.Text)
                                                                 dlg.tbDataPath.Text = "C:\"
                                                                 dlg.btnSetting.PerformClick()
                                                             End Sub)
        ' A drive root keeps its backslash, unlike the trailing one dropped from an ordinary
        ' folder.
        Assert.Equal("C:\", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SyvoFen\KG-Hello", "DataPath", Nothing))
    End Sub

    <Fact> Public Sub RegistrationKeyIsRefused()
        Dim form As HelloForm = Start()
        Dim refused As String = Nothing
        Dialogs.Answer(Sub() form.btnRegist.PerformClick(), Sub(f)
                                                                ' Thirty-two A's are typed as the key. The second
                                                                ' handler records the caption of the refusal message
                                                                ' that follows.
                                                                CType(f, Regist).tbRegistKey.Text = New String("A"c, 32)
                                                                CType(f, Regist).OK_Button.PerformClick()
                                                            End Sub, Sub(f)
                                                                         refused = f.Text
                                                                         f.DialogResult = DialogResult.OK
                                                                     End Sub)
        Assert.Equal("申し訳ございません", refused)
    End Sub

    <Fact> Public Sub SearchFindsRowsInTheEncryptedData()
        Dim form As HelloForm = StartOnData()
        ' StartOnData builds 13.db in Work and points HKCU at it. The pattern matches the address
        ' of two of the rows.
        Search(form, "新宿")
        Dim found As DataTable = CType(form.dgvResult.DataSource, DataTable)
        Assert.Equal({"山田", "佐藤"}, found.Rows.Cast(Of DataRow)().Select(Function(r) r("氏名")))
    End Sub

    <Fact> Public Sub SearchWithoutDataFolderIsReported()
        Dim form As HelloForm = Start()
        Dialogs.Answer(Sub() form.btnSetting.PerformClick(), Sub(f)
                                                                 CType(f, Setting).tbDataPath.Text = ""
                                                                 CType(f, Setting).btnSetting.PerformClick()
                                                             End Sub)
        Dim caption As String = Nothing
        ' With an empty data folder the search fails, so one message box is expected and the grid
        ' keeps no data source.
        Search(form, "新宿", Sub(f)
                               caption = f.Text
                               f.DialogResult = DialogResult.OK
                           End Sub)
        Assert.Equal("申し訳ございません", caption)
        Assert.Null(form.dgvResult.DataSource)
    End Sub
End Class
