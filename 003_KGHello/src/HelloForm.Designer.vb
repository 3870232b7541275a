<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelloForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.nudPref = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbPattern = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.dgvResult = New System.Windows.Forms.DataGridView
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnSetting = New System.Windows.Forms.Button
        Me.btnRegist = New System.Windows.Forms.Button
        Me.fbdSave = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.nudPref, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "都道府県番号"
        '
        'nudPref
        '
        Me.nudPref.Location = New System.Drawing.Point(95, 12)
        Me.nudPref.Maximum = New Decimal(New Integer() {47, 0, 0, 0})
        Me.nudPref.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPref.Name = "nudPref"
        Me.nudPref.Size = New System.Drawing.Size(48, 19)
        Me.nudPref.TabIndex = 1
        Me.nudPref.Value = New Decimal(New Integer() {13, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(160, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "検索パターン（正規表現）"
        '
        'tbPattern
        '
        Me.tbPattern.Location = New System.Drawing.Point(290, 12)
        Me.tbPattern.Name = "tbPattern"
        Me.tbPattern.Size = New System.Drawing.Size(200, 19)
        Me.tbPattern.TabIndex = 3
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(500, 10)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(84, 23)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "検索(&F)"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'dgvResult
        '
        Me.dgvResult.AllowUserToAddRows = False
        Me.dgvResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvResult.Location = New System.Drawing.Point(12, 42)
        Me.dgvResult.Name = "dgvResult"
        Me.dgvResult.ReadOnly = True
        Me.dgvResult.Size = New System.Drawing.Size(572, 330)
        Me.dgvResult.TabIndex = 5
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(12, 382)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(110, 23)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "リスト保存(&L)"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetting.Location = New System.Drawing.Point(384, 382)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(96, 23)
        Me.btnSetting.TabIndex = 7
        Me.btnSetting.Text = "設定(&S)"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'btnRegist
        '
        Me.btnRegist.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegist.Location = New System.Drawing.Point(488, 382)
        Me.btnRegist.Name = "btnRegist"
        Me.btnRegist.Size = New System.Drawing.Size(96, 23)
        Me.btnRegist.TabIndex = 8
        Me.btnRegist.Text = "登録(&R)"
        Me.btnRegist.UseVisualStyleBackColor = True
        '
        'fbdSave
        '
        Me.fbdSave.Description = "リストを保存するフォルダを選択してください"
        '
        'HelloForm
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 417)
        Me.Controls.Add(Me.btnRegist)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgvResult)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.tbPattern)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudPref)
        Me.Controls.Add(Me.Label1)
        Me.Name = "HelloForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "顧客激増 ハロー検索 無料版"
        CType(Me.nudPref, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudPref As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPattern As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents dgvResult As System.Windows.Forms.DataGridView
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents btnRegist As System.Windows.Forms.Button
    Friend WithEvents fbdSave As System.Windows.Forms.FolderBrowserDialog

End Class
