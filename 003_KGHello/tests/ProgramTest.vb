Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests that run the program as it starts: each test begins without the settings
''' file and the HKCU data folder, and gets back what the machine had.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Const REGKEY_PATH As String = "SOFTWARE\SyvoFen\KG-Hello"
    Protected ReadOnly SettingsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SyvoFen", "KG-Hello", ".target.bin")
    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly savedSettings As Byte()
    Private ReadOnly savedDataPath As Object

    Protected Sub New()
        If File.Exists(SettingsFile) Then
            savedSettings = File.ReadAllBytes(SettingsFile)
            File.Delete(SettingsFile)
        End If
        savedDataPath = Registry.GetValue("HKEY_CURRENT_USER\" & REGKEY_PATH, "DataPath", Nothing)
        Directory.CreateDirectory(Work)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        File.Delete(SettingsFile)
        If savedSettings IsNot Nothing Then File.WriteAllBytes(SettingsFile, savedSettings)
        Registry.CurrentUser.DeleteSubKeyTree(REGKEY_PATH, False)
        If savedDataPath IsNot Nothing Then Call New DbCopy.DbCopyClass().setDataPath(savedDataPath)
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>Writes the settings file as the program does, for the next start.</summary>
    Protected Sub Settings(ByVal change As Action(Of UserInfo))
        Dim info As New UserInfo
        Dim file As New ManipulateUserInfo(info, GetType(UserInfo))
        change(info)
        file.saveUserInfoToFile()
    End Sub

    ''' <summary>Makes an encrypted 13.db in folder from schema.sql and the stand-in rows, plus extra rows.</summary>
    Protected Sub MakeData(ByVal folder As String, Optional ByVal extra As String = "")
        Directory.CreateDirectory(folder)
        Using conn As New SQLiteConnection(New da_free.dbCommon().getConnectionStringSQLite(folder, 13))
            conn.Open()
            Using cmd As SQLiteCommand = conn.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")) & _
                    File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "13.sql")) & extra
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Starts the main window as the program does, typing the start-up password.</summary>
    Protected Function Start(Optional ByVal password As String = "freeuser", Optional ByVal afterPassword As Action(Of Form) = Nothing) As HelloForm
        Dim form As New HelloForm
        Dim handlers As New List(Of Action(Of Form)) From {Sub(f)
                                                               CType(f, InputPassword).tbPassword.Text = password
                                                               CType(f, InputPassword).OK_Button.PerformClick()
                                                           End Sub}
        If afterPassword IsNot Nothing Then handlers.Add(afterPassword)
        Dialogs.Answer(Sub() form.Show(), handlers.ToArray())
        Return form
    End Function

    ''' <summary>Starts the main window on made-up data, found through the HKCU data folder.</summary>
    Protected Function StartOnData(Optional ByVal extraRows As String = "") As HelloForm
        MakeData(Work, extraRows)
        Call New DbCopy.DbCopyClass().setDataPath(Work)
        Return Start()
    End Function

    Protected Sub Search(ByVal form As HelloForm, ByVal pattern As String, ByVal ParamArray replies() As Action(Of Form))
        form.tbPattern.Text = pattern
        Dialogs.Answer(Sub() form.btnSearch.PerformClick(), replies)
    End Sub
End Class
