<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTouchOutMark = New System.Windows.Forms.TextBox()
        Me.chkNotSelectDropPoint = New System.Windows.Forms.CheckBox()
        Me.chkAutoAdvance = New System.Windows.Forms.CheckBox()
        Me.chkTouchOut = New System.Windows.Forms.CheckBox()
        Me.chkShowChangeForm = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtForceOutMark = New System.Windows.Forms.TextBox()
        Me.chkForceOut = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudInningNum = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkRealTimeTotalize = New System.Windows.Forms.CheckBox()
        Me.chkYobiConnector = New System.Windows.Forms.CheckBox()
        Me.chkAddSavePoint = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rabSO = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rabK = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkDHSelectableSelect = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudInningNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTouchOutMark)
        Me.GroupBox1.Controls.Add(Me.chkNotSelectDropPoint)
        Me.GroupBox1.Controls.Add(Me.chkAutoAdvance)
        Me.GroupBox1.Controls.Add(Me.chkTouchOut)
        Me.GroupBox1.Controls.Add(Me.chkShowChangeForm)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtForceOutMark)
        Me.GroupBox1.Controls.Add(Me.chkForceOut)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 181)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "カキーン･スコア入力設定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "タッチアウト記号:"
        '
        'txtTouchOutMark
        '
        Me.txtTouchOutMark.Location = New System.Drawing.Point(104, 144)
        Me.txtTouchOutMark.MaxLength = 4
        Me.txtTouchOutMark.Name = "txtTouchOutMark"
        Me.txtTouchOutMark.Size = New System.Drawing.Size(40, 19)
        Me.txtTouchOutMark.TabIndex = 6
        Me.txtTouchOutMark.Text = "T.O"
        '
        'chkNotSelectDropPoint
        '
        Me.chkNotSelectDropPoint.AutoSize = True
        Me.chkNotSelectDropPoint.Checked = True
        Me.chkNotSelectDropPoint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNotSelectDropPoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNotSelectDropPoint.Location = New System.Drawing.Point(12, 22)
        Me.chkNotSelectDropPoint.Name = "chkNotSelectDropPoint"
        Me.chkNotSelectDropPoint.Size = New System.Drawing.Size(263, 16)
        Me.chkNotSelectDropPoint.TabIndex = 1
        Me.chkNotSelectDropPoint.Text = "ボールの流れ入力時、打球の落下点を選択しない"
        '
        'chkAutoAdvance
        '
        Me.chkAutoAdvance.AutoSize = True
        Me.chkAutoAdvance.Checked = True
        Me.chkAutoAdvance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoAdvance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoAdvance.Location = New System.Drawing.Point(12, 46)
        Me.chkAutoAdvance.Name = "chkAutoAdvance"
        Me.chkAutoAdvance.Size = New System.Drawing.Size(219, 16)
        Me.chkAutoAdvance.TabIndex = 2
        Me.chkAutoAdvance.Text = "進塁確認ダイアログを表示し、進塁を行う"
        '
        'chkTouchOut
        '
        Me.chkTouchOut.AutoSize = True
        Me.chkTouchOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTouchOut.Location = New System.Drawing.Point(12, 94)
        Me.chkTouchOut.Name = "chkTouchOut"
        Me.chkTouchOut.Size = New System.Drawing.Size(326, 16)
        Me.chkTouchOut.TabIndex = 4
        Me.chkTouchOut.Text = "アウトの入力時、タッチ・封殺を選択し「タッチアウト記号」を付ける"
        '
        'chkShowChangeForm
        '
        Me.chkShowChangeForm.AutoSize = True
        Me.chkShowChangeForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowChangeForm.Location = New System.Drawing.Point(12, 70)
        Me.chkShowChangeForm.Name = "chkShowChangeForm"
        Me.chkShowChangeForm.Size = New System.Drawing.Size(317, 16)
        Me.chkShowChangeForm.TabIndex = 3
        Me.chkShowChangeForm.Text = "代打・代走があった攻撃の終了時、野手交代画面を表示する"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(156, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "封殺記号:"
        '
        'txtForceOutMark
        '
        Me.txtForceOutMark.Location = New System.Drawing.Point(220, 144)
        Me.txtForceOutMark.MaxLength = 4
        Me.txtForceOutMark.Name = "txtForceOutMark"
        Me.txtForceOutMark.Size = New System.Drawing.Size(40, 19)
        Me.txtForceOutMark.TabIndex = 7
        Me.txtForceOutMark.Text = "F.O"
        '
        'chkForceOut
        '
        Me.chkForceOut.AutoSize = True
        Me.chkForceOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkForceOut.Location = New System.Drawing.Point(12, 118)
        Me.chkForceOut.Name = "chkForceOut"
        Me.chkForceOut.Size = New System.Drawing.Size(300, 16)
        Me.chkForceOut.TabIndex = 5
        Me.chkForceOut.Text = "アウトの入力時、タッチ・封殺を選択し「封殺記号」を付ける"
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(168, 453)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 17
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(272, 453)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "キャンセル"
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.nudInningNum)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.chkRealTimeTotalize)
        Me.GroupBox2.Controls.Add(Me.chkYobiConnector)
        Me.GroupBox2.Controls.Add(Me.chkAddSavePoint)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 193)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 133)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "集計設定"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(244, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "回"
        '
        'nudInningNum
        '
        Me.nudInningNum.AutoSize = True
        Me.nudInningNum.Location = New System.Drawing.Point(204, 96)
        Me.nudInningNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInningNum.Name = "nudInningNum"
        Me.nudInningNum.Size = New System.Drawing.Size(40, 19)
        Me.nudInningNum.TabIndex = 12
        Me.nudInningNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudInningNum.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "次のイニング数で防御率を計算する:"
        '
        'chkRealTimeTotalize
        '
        Me.chkRealTimeTotalize.AutoSize = True
        Me.chkRealTimeTotalize.Checked = True
        Me.chkRealTimeTotalize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRealTimeTotalize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRealTimeTotalize.Location = New System.Drawing.Point(12, 22)
        Me.chkRealTimeTotalize.Name = "chkRealTimeTotalize"
        Me.chkRealTimeTotalize.Size = New System.Drawing.Size(243, 16)
        Me.chkRealTimeTotalize.TabIndex = 9
        Me.chkRealTimeTotalize.Text = "リアルタイムで打撃成績と守備成績を集計する"
        '
        'chkYobiConnector
        '
        Me.chkYobiConnector.AutoSize = True
        Me.chkYobiConnector.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkYobiConnector.Location = New System.Drawing.Point(12, 70)
        Me.chkYobiConnector.Name = "chkYobiConnector"
        Me.chkYobiConnector.Size = New System.Drawing.Size(320, 16)
        Me.chkYobiConnector.TabIndex = 11
        Me.chkYobiConnector.Text = "予備枠を使用する場合、打席枠と予備枠をコネクタで接続する"
        '
        'chkAddSavePoint
        '
        Me.chkAddSavePoint.AutoSize = True
        Me.chkAddSavePoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddSavePoint.Location = New System.Drawing.Point(12, 46)
        Me.chkAddSavePoint.Name = "chkAddSavePoint"
        Me.chkAddSavePoint.Size = New System.Drawing.Size(207, 16)
        Me.chkAddSavePoint.TabIndex = 10
        Me.chkAddSavePoint.Text = "記録の集計時、セーブポイントを付ける"
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSize = True
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 330)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(360, 59)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "スコア記号設定"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.rabSO)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.rabK)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Location = New System.Drawing.Point(12, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(276, 21)
        Me.Panel1.TabIndex = 14
        '
        'rabSO
        '
        Me.rabSO.AutoSize = True
        Me.rabSO.Checked = True
        Me.rabSO.Location = New System.Drawing.Point(68, 2)
        Me.rabSO.Name = "rabSO"
        Me.rabSO.Size = New System.Drawing.Size(38, 16)
        Me.rabSO.TabIndex = 1
        Me.rabSO.TabStop = True
        Me.rabSO.Text = "SO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "三振:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rabK
        '
        Me.rabK.AutoSize = True
        Me.rabK.Location = New System.Drawing.Point(136, 2)
        Me.rabK.Name = "rabK"
        Me.rabK.Size = New System.Drawing.Size(30, 16)
        Me.rabK.TabIndex = 1
        Me.rabK.Text = "K"
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSize = True
        Me.GroupBox4.Controls.Add(Me.chkDHSelectableSelect)
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox4.Location = New System.Drawing.Point(8, 393)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(360, 56)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "スタメン入力設定"
        '
        'chkDHSelectableSelect
        '
        Me.chkDHSelectableSelect.AutoSize = True
        Me.chkDHSelectableSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDHSelectableSelect.Location = New System.Drawing.Point(12, 22)
        Me.chkDHSelectableSelect.Name = "chkDHSelectableSelect"
        Me.chkDHSelectableSelect.Size = New System.Drawing.Size(240, 16)
        Me.chkDHSelectableSelect.TabIndex = 16
        Me.chkDHSelectableSelect.Text = "「DHを選択可能にする」を選択した状態で開く"
        '
        'SettingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(376, 488)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オプション"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudInningNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkAutoAdvance As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotSelectDropPoint As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRealTimeTotalize As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rabSO As System.Windows.Forms.RadioButton
    Friend WithEvents rabK As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDHSelectableSelect As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudInningNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkYobiConnector As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowChangeForm As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkAddSavePoint As System.Windows.Forms.CheckBox
    Friend WithEvents txtTouchOutMark As System.Windows.Forms.TextBox
    Friend WithEvents chkTouchOut As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtForceOutMark As System.Windows.Forms.TextBox
    Friend WithEvents chkForceOut As System.Windows.Forms.CheckBox

End Class
