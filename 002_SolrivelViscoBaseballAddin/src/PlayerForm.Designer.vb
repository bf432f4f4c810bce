Partial Friend Class PlayerForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblBattingOrder As System.Windows.Forms.Label
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents lblPlayer As System.Windows.Forms.Label
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AddAllF As System.Windows.Forms.Button
    Friend WithEvents AddF As System.Windows.Forms.Button
    Friend WithEvents RemoveF As System.Windows.Forms.Button
    Friend WithEvents RemoveAllF As System.Windows.Forms.Button
    Friend WithEvents btnFileSelect As System.Windows.Forms.Button
    Friend WithEvents grpPlayerListF As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwPlayerInfo As System.Windows.Forms.ListView
    Friend WithEvents TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnSwitch As System.Windows.Forms.Button
    Friend WithEvents chkDH As System.Windows.Forms.CheckBox
    Friend WithEvents lblAttention As System.Windows.Forms.Label

    '注意:  以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更*しないでください*。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlayerForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage0 = New System.Windows.Forms.TabPage()
        Me.grpPlayerListF = New System.Windows.Forms.GroupBox()
        Me.lblAttention = New System.Windows.Forms.Label()
        Me.lvwPlayerInfo = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBattingOrder = New System.Windows.Forms.Label()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.lblPlayer = New System.Windows.Forms.Label()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.AddAllF = New System.Windows.Forms.Button()
        Me.AddF = New System.Windows.Forms.Button()
        Me.RemoveF = New System.Windows.Forms.Button()
        Me.RemoveAllF = New System.Windows.Forms.Button()
        Me.btnFileSelect = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSwitch = New System.Windows.Forms.Button()
        Me.chkDH = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        Me.grpPlayerListF.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage0)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(929, 440)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage0
        '
        Me.TabPage0.Controls.Add(Me.grpPlayerListF)
        Me.TabPage0.Location = New System.Drawing.Point(4, 31)
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.Size = New System.Drawing.Size(921, 405)
        Me.TabPage0.TabIndex = 0
        Me.TabPage0.Text = "先攻チーム"
        '
        'grpPlayerListF
        '
        Me.grpPlayerListF.AutoSize = True
        Me.grpPlayerListF.Controls.Add(Me.lblAttention)
        Me.grpPlayerListF.Controls.Add(Me.lvwPlayerInfo)
        Me.grpPlayerListF.Controls.Add(Me.Label1)
        Me.grpPlayerListF.Controls.Add(Me.lblBattingOrder)
        Me.grpPlayerListF.Controls.Add(Me.lblNumber)
        Me.grpPlayerListF.Controls.Add(Me.lblPlayer)
        Me.grpPlayerListF.Controls.Add(Me.lblPosition)
        Me.grpPlayerListF.Controls.Add(Me.AddAllF)
        Me.grpPlayerListF.Controls.Add(Me.AddF)
        Me.grpPlayerListF.Controls.Add(Me.RemoveF)
        Me.grpPlayerListF.Controls.Add(Me.RemoveAllF)
        Me.grpPlayerListF.Controls.Add(Me.btnFileSelect)
        Me.grpPlayerListF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpPlayerListF.Location = New System.Drawing.Point(4, 4)
        Me.grpPlayerListF.Name = "grpPlayerListF"
        Me.grpPlayerListF.Size = New System.Drawing.Size(914, 419)
        Me.grpPlayerListF.TabIndex = 0
        Me.grpPlayerListF.TabStop = False
        Me.grpPlayerListF.Text = "選手一覧"
        '
        'lblAttention
        '
        Me.lblAttention.AutoSize = True
        Me.lblAttention.ForeColor = System.Drawing.Color.Red
        Me.lblAttention.Location = New System.Drawing.Point(192, 287)
        Me.lblAttention.Name = "lblAttention"
        Me.lblAttention.Size = New System.Drawing.Size(340, 105)
        Me.lblAttention.TabIndex = 13
        Me.lblAttention.Text = "【注意】" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "タブのサイズを変更したら、定数" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・cDefaultTab" &
    "Width" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・cDefaultTabHeight" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "に反映すること！"
        Me.lblAttention.Visible = False
        '
        'lvwPlayerInfo
        '
        Me.lvwPlayerInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvwPlayerInfo.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvwPlayerInfo.FullRowSelect = True
        Me.lvwPlayerInfo.GridLines = True
        Me.lvwPlayerInfo.HideSelection = False
        Me.lvwPlayerInfo.Location = New System.Drawing.Point(651, 61)
        Me.lvwPlayerInfo.MultiSelect = False
        Me.lvwPlayerInfo.Name = "lvwPlayerInfo"
        Me.lvwPlayerInfo.Size = New System.Drawing.Size(257, 331)
        Me.lvwPlayerInfo.TabIndex = 55
        Me.lvwPlayerInfo.UseCompatibleStateImageBehavior = False
        Me.lvwPlayerInfo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "背番号"
        Me.ColumnHeader1.Width = 48
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "名前"
        Me.ColumnHeader2.Width = 178
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(647, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 21)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "選手情報ファイル:"
        '
        'lblBattingOrder
        '
        Me.lblBattingOrder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBattingOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBattingOrder.Location = New System.Drawing.Point(38, 28)
        Me.lblBattingOrder.Name = "lblBattingOrder"
        Me.lblBattingOrder.Size = New System.Drawing.Size(60, 30)
        Me.lblBattingOrder.TabIndex = 1
        Me.lblBattingOrder.Text = "打席"
        Me.lblBattingOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumber
        '
        Me.lblNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumber.Location = New System.Drawing.Point(100, 28)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(80, 30)
        Me.lblNumber.TabIndex = 1
        Me.lblNumber.Text = "背番号"
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlayer
        '
        Me.lblPlayer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPlayer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPlayer.Location = New System.Drawing.Point(182, 28)
        Me.lblPlayer.Name = "lblPlayer"
        Me.lblPlayer.Size = New System.Drawing.Size(200, 30)
        Me.lblPlayer.TabIndex = 1
        Me.lblPlayer.Text = "名前"
        Me.lblPlayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPosition
        '
        Me.lblPosition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPosition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPosition.Location = New System.Drawing.Point(384, 28)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(210, 30)
        Me.lblPosition.TabIndex = 1
        Me.lblPosition.Text = "守備位置"
        Me.lblPosition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AddAllF
        '
        Me.AddAllF.AutoSize = True
        Me.AddAllF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddAllF.Location = New System.Drawing.Point(598, 143)
        Me.AddAllF.Name = "AddAllF"
        Me.AddAllF.Size = New System.Drawing.Size(47, 34)
        Me.AddAllF.TabIndex = 50
        Me.AddAllF.Text = "<<"
        '
        'AddF
        '
        Me.AddF.AutoSize = True
        Me.AddF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddF.Location = New System.Drawing.Point(598, 178)
        Me.AddF.Name = "AddF"
        Me.AddF.Size = New System.Drawing.Size(47, 36)
        Me.AddF.TabIndex = 51
        Me.AddF.Text = "<"
        '
        'RemoveF
        '
        Me.RemoveF.AutoSize = True
        Me.RemoveF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveF.Location = New System.Drawing.Point(598, 216)
        Me.RemoveF.Name = "RemoveF"
        Me.RemoveF.Size = New System.Drawing.Size(47, 36)
        Me.RemoveF.TabIndex = 52
        Me.RemoveF.Text = ">"
        '
        'RemoveAllF
        '
        Me.RemoveAllF.AutoSize = True
        Me.RemoveAllF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveAllF.Location = New System.Drawing.Point(598, 253)
        Me.RemoveAllF.Name = "RemoveAllF"
        Me.RemoveAllF.Size = New System.Drawing.Size(47, 34)
        Me.RemoveAllF.TabIndex = 53
        Me.RemoveAllF.Text = ">>"
        '
        'btnFileSelect
        '
        Me.btnFileSelect.AutoSize = True
        Me.btnFileSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFileSelect.Location = New System.Drawing.Point(850, 28)
        Me.btnFileSelect.Name = "btnFileSelect"
        Me.btnFileSelect.Size = New System.Drawing.Size(58, 31)
        Me.btnFileSelect.TabIndex = 54
        Me.btnFileSelect.Text = "..."
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 31)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(921, 405)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "後攻チーム"
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(663, 467)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(130, 40)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(799, 467)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 40)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        '
        'btnSwitch
        '
        Me.btnSwitch.AutoSize = True
        Me.btnSwitch.Location = New System.Drawing.Point(6, 459)
        Me.btnSwitch.Name = "btnSwitch"
        Me.btnSwitch.Size = New System.Drawing.Size(160, 40)
        Me.btnSwitch.TabIndex = 2
        Me.btnSwitch.Text = "先後入れ替え"
        '
        'chkDH
        '
        Me.chkDH.AutoSize = True
        Me.chkDH.Location = New System.Drawing.Point(172, 467)
        Me.chkDH.Name = "chkDH"
        Me.chkDH.Size = New System.Drawing.Size(227, 25)
        Me.chkDH.TabIndex = 3
        Me.chkDH.Text = "DHを選択可能にする"
        '
        'PlayerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(934, 511)
        Me.Controls.Add(Me.btnSwitch)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.chkDH)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PlayerForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "選手入力"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage0.ResumeLayout(False)
        Me.TabPage0.PerformLayout()
        Me.grpPlayerListF.ResumeLayout(False)
        Me.grpPlayerListF.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
