<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbShinai As System.Windows.Forms.RadioButton
    Friend WithEvents rbShigai As System.Windows.Forms.RadioButton
    Friend WithEvents rbJust1File As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSplitNumber As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOverwrite As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkNoWarningDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveFirstName As System.Windows.Forms.CheckBox
    Friend WithEvents chkKGFormat As System.Windows.Forms.CheckBox
    Friend WithEvents btnFindFolder As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbDataPath As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents grpPassword As System.Windows.Forms.GroupBox
    Friend WithEvents tbConfirmPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents chkUseBootPass As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCopyTelData As System.Windows.Forms.Button
    Friend WithEvents chkAppendColumnName As System.Windows.Forms.CheckBox

#Region "Windows フォーム デザイナ生成コード "

    '    注) 以下のプロシージャは Windows フォーム デザイナで必要です。
    '    Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setting))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkAppendColumnName = New System.Windows.Forms.CheckBox
        Me.rbShinai = New System.Windows.Forms.RadioButton
        Me.rbShigai = New System.Windows.Forms.RadioButton
        Me.rbJust1File = New System.Windows.Forms.RadioButton
        Me.cmbOverwrite = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbSplitNumber = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkSaveFirstName = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnCopyTelData = New System.Windows.Forms.Button
        Me.btnFindFolder = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbDataPath = New System.Windows.Forms.TextBox
        Me.chkKGFormat = New System.Windows.Forms.CheckBox
        Me.chkNoWarningDisplay = New System.Windows.Forms.CheckBox
        Me.btnSetting = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.grpPassword = New System.Windows.Forms.GroupBox
        Me.tbConfirmPassword = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.chkUseBootPass = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpPassword.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAppendColumnName)
        Me.GroupBox1.Controls.Add(Me.rbShinai)
        Me.GroupBox1.Controls.Add(Me.rbShigai)
        Me.GroupBox1.Controls.Add(Me.rbJust1File)
        Me.GroupBox1.Controls.Add(Me.cmbOverwrite)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbSplitNumber)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 171)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "保存のしかた"
        '
        'chkAppendColumnName
        '
        Me.chkAppendColumnName.Location = New System.Drawing.Point(22, 90)
        Me.chkAppendColumnName.Name = "chkAppendColumnName"
        Me.chkAppendColumnName.Size = New System.Drawing.Size(190, 18)
        Me.chkAppendColumnName.TabIndex = 3
        Me.chkAppendColumnName.Text = "1行目に項目名を追加する"
        '
        'rbShinai
        '
        Me.rbShinai.Location = New System.Drawing.Point(22, 44)
        Me.rbShinai.Name = "rbShinai"
        Me.rbShinai.Size = New System.Drawing.Size(288, 16)
        Me.rbShinai.TabIndex = 1
        Me.rbShinai.Text = "市内局番ごとに保存 （03-3200.csv、03-3201.csv…）"
        '
        'rbShigai
        '
        Me.rbShigai.Checked = True
        Me.rbShigai.Location = New System.Drawing.Point(22, 21)
        Me.rbShigai.Name = "rbShigai"
        Me.rbShigai.Size = New System.Drawing.Size(288, 16)
        Me.rbShigai.TabIndex = 0
        Me.rbShigai.TabStop = True
        Me.rbShigai.Text = "市外局番でまとめる （03.csv、042.csv…）"
        '
        'rbJust1File
        '
        Me.rbJust1File.Location = New System.Drawing.Point(22, 67)
        Me.rbJust1File.Name = "rbJust1File"
        Me.rbJust1File.Size = New System.Drawing.Size(280, 16)
        Me.rbJust1File.TabIndex = 2
        Me.rbJust1File.Text = "１つのファイルにまとめる （リスト.csv）"
        '
        'cmbOverwrite
        '
        Me.cmbOverwrite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOverwrite.Items.AddRange(New Object() {"追加する", "上書きする"})
        Me.cmbOverwrite.Location = New System.Drawing.Point(137, 114)
        Me.cmbOverwrite.Name = "cmbOverwrite"
        Me.cmbOverwrite.Size = New System.Drawing.Size(106, 20)
        Me.cmbOverwrite.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "同名のファイルがあれば"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSplitNumber
        '
        Me.cmbSplitNumber.Items.AddRange(New Object() {"-----", "1万件", "3万件", "6万件", "10万件", "50万件", "100万件"})
        Me.cmbSplitNumber.Location = New System.Drawing.Point(22, 138)
        Me.cmbSplitNumber.Name = "cmbSplitNumber"
        Me.cmbSplitNumber.Size = New System.Drawing.Size(64, 20)
        Me.cmbSplitNumber.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(91, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(203, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "を超えたらファイルを分割（---は分割せず）"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSaveFirstName
        '
        Me.chkSaveFirstName.AutoSize = True
        Me.chkSaveFirstName.Location = New System.Drawing.Point(22, 21)
        Me.chkSaveFirstName.Name = "chkSaveFirstName"
        Me.chkSaveFirstName.Size = New System.Drawing.Size(208, 16)
        Me.chkSaveFirstName.TabIndex = 0
        Me.chkSaveFirstName.Text = "個人名は苗字に加え、名前も保存する"
        Me.chkSaveFirstName.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnCopyTelData)
        Me.GroupBox2.Controls.Add(Me.chkSaveFirstName)
        Me.GroupBox2.Controls.Add(Me.btnFindFolder)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.tbDataPath)
        Me.GroupBox2.Controls.Add(Me.chkKGFormat)
        Me.GroupBox2.Controls.Add(Me.chkNoWarningDisplay)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 315)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 158)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "その他"
        '
        'btnCopyTelData
        '
        Me.btnCopyTelData.Location = New System.Drawing.Point(129, 123)
        Me.btnCopyTelData.Name = "btnCopyTelData"
        Me.btnCopyTelData.Size = New System.Drawing.Size(178, 23)
        Me.btnCopyTelData.TabIndex = 6
        Me.btnCopyTelData.Text = "電話帳データのコピー(&D)"
        Me.btnCopyTelData.UseVisualStyleBackColor = True
        '
        'btnFindFolder
        '
        Me.btnFindFolder.Location = New System.Drawing.Point(244, 91)
        Me.btnFindFolder.Name = "btnFindFolder"
        Me.btnFindFolder.Size = New System.Drawing.Size(63, 22)
        Me.btnFindFolder.TabIndex = 5
        Me.btnFindFolder.Text = "参照(R)..."
        Me.btnFindFolder.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "電話帳データの場所"
        '
        'tbDataPath
        '
        Me.tbDataPath.Location = New System.Drawing.Point(129, 94)
        Me.tbDataPath.Name = "tbDataPath"
        Me.tbDataPath.Size = New System.Drawing.Size(109, 19)
        Me.tbDataPath.TabIndex = 4
        '
        'chkKGFormat
        '
        Me.chkKGFormat.AutoSize = True
        Me.chkKGFormat.Location = New System.Drawing.Point(22, 71)
        Me.chkKGFormat.Name = "chkKGFormat"
        Me.chkKGFormat.Size = New System.Drawing.Size(239, 16)
        Me.chkKGFormat.TabIndex = 2
        Me.chkKGFormat.Text = "「顧客激増 タウン検索」互換形式で保存する"
        Me.chkKGFormat.UseVisualStyleBackColor = True
        '
        'chkNoWarningDisplay
        '
        Me.chkNoWarningDisplay.AutoSize = True
        Me.chkNoWarningDisplay.Location = New System.Drawing.Point(22, 46)
        Me.chkNoWarningDisplay.Name = "chkNoWarningDisplay"
        Me.chkNoWarningDisplay.Size = New System.Drawing.Size(255, 16)
        Me.chkNoWarningDisplay.TabIndex = 1
        Me.chkNoWarningDisplay.Text = "個人情報保護法に関するメッセージを表示しない"
        Me.chkNoWarningDisplay.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Location = New System.Drawing.Point(61, 490)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(120, 23)
        Me.btnSetting.TabIndex = 3
        Me.btnSetting.Text = "設定(&S)"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(197, 490)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル(&C)"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "電話帳データが保存されているフォルダを指定してください"
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'grpPassword
        '
        Me.grpPassword.Controls.Add(Me.tbConfirmPassword)
        Me.grpPassword.Controls.Add(Me.Label5)
        Me.grpPassword.Controls.Add(Me.tbPassword)
        Me.grpPassword.Controls.Add(Me.chkUseBootPass)
        Me.grpPassword.Controls.Add(Me.Label4)
        Me.grpPassword.Location = New System.Drawing.Point(16, 199)
        Me.grpPassword.Name = "grpPassword"
        Me.grpPassword.Size = New System.Drawing.Size(320, 100)
        Me.grpPassword.TabIndex = 1
        Me.grpPassword.TabStop = False
        Me.grpPassword.Text = "起動パスワード （忘れると起動できなくなります）"
        '
        'tbConfirmPassword
        '
        Me.tbConfirmPassword.Enabled = False
        Me.tbConfirmPassword.Location = New System.Drawing.Point(113, 68)
        Me.tbConfirmPassword.Name = "tbConfirmPassword"
        Me.tbConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbConfirmPassword.Size = New System.Drawing.Size(130, 19)
        Me.tbConfirmPassword.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "パスワード（確認）"
        '
        'tbPassword
        '
        Me.tbPassword.Enabled = False
        Me.tbPassword.Location = New System.Drawing.Point(113, 43)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(130, 19)
        Me.tbPassword.TabIndex = 2
        '
        'chkUseBootPass
        '
        Me.chkUseBootPass.AutoSize = True
        Me.chkUseBootPass.Location = New System.Drawing.Point(22, 21)
        Me.chkUseBootPass.Name = "chkUseBootPass"
        Me.chkUseBootPass.Size = New System.Drawing.Size(132, 16)
        Me.chkUseBootPass.TabIndex = 0
        Me.chkUseBootPass.Text = "パスワードを有効にする"
        Me.chkUseBootPass.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "パスワード"
        '
        'Setting
        '
        Me.AcceptButton = Me.btnSetting
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(353, 525)
        Me.Controls.Add(Me.grpPassword)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Setting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpPassword.ResumeLayout(False)
        Me.grpPassword.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
