Partial Class OutputDataForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpItems As System.Windows.Forms.GroupBox
    Friend WithEvents chkTeamAttack As System.Windows.Forms.CheckBox
    Friend WithEvents chkTeamDefense As System.Windows.Forms.CheckBox
    Friend WithEvents chkAttack As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefense As System.Windows.Forms.CheckBox
    Friend WithEvents chkPitcher As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpItems = New System.Windows.Forms.GroupBox()
        Me.chkTeamAttack = New System.Windows.Forms.CheckBox()
        Me.chkTeamDefense = New System.Windows.Forms.CheckBox()
        Me.chkAttack = New System.Windows.Forms.CheckBox()
        Me.chkDefense = New System.Windows.Forms.CheckBox()
        Me.chkPitcher = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpItems.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpItems
        '
        Me.grpItems.Controls.Add(Me.chkTeamAttack)
        Me.grpItems.Controls.Add(Me.chkTeamDefense)
        Me.grpItems.Controls.Add(Me.chkAttack)
        Me.grpItems.Controls.Add(Me.chkDefense)
        Me.grpItems.Controls.Add(Me.chkPitcher)
        Me.grpItems.Location = New System.Drawing.Point(12, 8)
        Me.grpItems.Name = "grpItems"
        Me.grpItems.Size = New System.Drawing.Size(336, 134)
        Me.grpItems.TabIndex = 0
        Me.grpItems.TabStop = False
        Me.grpItems.Text = "出力する成績"
        '
        'chkTeamAttack
        '
        Me.chkTeamAttack.AutoSize = True
        Me.chkTeamAttack.Checked = True
        Me.chkTeamAttack.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTeamAttack.Location = New System.Drawing.Point(12, 20)
        Me.chkTeamAttack.Name = "chkTeamAttack"
        Me.chkTeamAttack.Size = New System.Drawing.Size(120, 16)
        Me.chkTeamAttack.TabIndex = 0
        Me.chkTeamAttack.Text = "チーム打撃成績"
        '
        'chkTeamDefense
        '
        Me.chkTeamDefense.AutoSize = True
        Me.chkTeamDefense.Checked = True
        Me.chkTeamDefense.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTeamDefense.Location = New System.Drawing.Point(12, 42)
        Me.chkTeamDefense.Name = "chkTeamDefense"
        Me.chkTeamDefense.Size = New System.Drawing.Size(120, 16)
        Me.chkTeamDefense.TabIndex = 1
        Me.chkTeamDefense.Text = "チーム守備成績"
        '
        'chkAttack
        '
        Me.chkAttack.AutoSize = True
        Me.chkAttack.Checked = True
        Me.chkAttack.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAttack.Location = New System.Drawing.Point(12, 64)
        Me.chkAttack.Name = "chkAttack"
        Me.chkAttack.Size = New System.Drawing.Size(120, 16)
        Me.chkAttack.TabIndex = 2
        Me.chkAttack.Text = "個人打撃成績"
        '
        'chkDefense
        '
        Me.chkDefense.AutoSize = True
        Me.chkDefense.Checked = True
        Me.chkDefense.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDefense.Location = New System.Drawing.Point(12, 86)
        Me.chkDefense.Name = "chkDefense"
        Me.chkDefense.Size = New System.Drawing.Size(120, 16)
        Me.chkDefense.TabIndex = 3
        Me.chkDefense.Text = "個人守備成績"
        '
        'chkPitcher
        '
        Me.chkPitcher.AutoSize = True
        Me.chkPitcher.Checked = True
        Me.chkPitcher.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPitcher.Location = New System.Drawing.Point(12, 108)
        Me.chkPitcher.Name = "chkPitcher"
        Me.chkPitcher.Size = New System.Drawing.Size(120, 16)
        Me.chkPitcher.TabIndex = 4
        Me.chkPitcher.Text = "投手成績"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "出力先"
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(12, 168)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(255, 19)
        Me.txtFile.TabIndex = 2
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(273, 166)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "参照..."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(192, 202)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(273, 202)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        '
        'OutputDataForm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(360, 239)
        Me.Controls.Add(Me.grpItems)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Visco
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutputDataForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "集計データ出力"
        Me.grpItems.ResumeLayout(False)
        Me.grpItems.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
