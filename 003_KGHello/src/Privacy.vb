''' <summary>
''' A consent dialog whose OK button follows the confirmation check box; OK and Cancel record the
''' choice in Confirm and hide the form so it can be shown again. The link label opens the link
''' added in the constructor in the default browser.
''' </summary>
Public Class Privacy
    ''' <summary>
    ''' Set True only by OK and False by Cancel, so the caller reads it after the dialog hides.
    ''' </summary>
    Public Confirm As Boolean = False

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        llbHogohou.Links.Add(0, llbHogohou.Text.Length, _
              "http://www5.cao.go.jp/seikatsu/kojin/houritsu/index.html")
    End Sub
    Private Sub chkConfirm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConfirm.CheckedChanged
        btnOK.Enabled = chkConfirm.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Unchecking also disables OK through CheckedChanged, so a reused dialog asks for fresh
        ' confirmation.
        chkConfirm.Checked = False
        Confirm = True
        ' Ends ShowDialog as OK. Under Mono, a dialog ended by Hide alone leaves its owner disabled.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        chkConfirm.Checked = False
        Confirm = False
        Me.Hide()
    End Sub

    Private Sub llbHogohou_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbHogohou.LinkClicked
        ' LinkLabel に設定されているURL をデフォルトのブラウザで開く
        System.Diagnostics.Process.Start(llbHogohou.Links(0).LinkData.ToString())
    End Sub
End Class
