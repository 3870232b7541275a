''' <summary>
''' Password prompt dialog: OK and Cancel only set DialogResult and close the form, so whatever
''' shows it must check the result and read the entered text itself, because nothing here checks the
''' password.
''' </summary>
Public Class InputPassword

    Public Sub New()
        InitializeComponent()
        Me.Text = "顧客激増 ハロー検索 無料版　（起動パスワード freeuser）"
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub InputPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Putting focus in the password box on load lets the user start typing right away.
        tbPassword.Focus()
    End Sub

End Class
