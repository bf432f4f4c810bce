Partial Class AdvanceForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpReason As System.Windows.Forms.GroupBox
    Friend WithEvents rabNormalAdvance As System.Windows.Forms.RadioButton
    Friend WithEvents rabSteal As System.Windows.Forms.RadioButton
    Friend WithEvents rabWildPitch As System.Windows.Forms.RadioButton
    Friend WithEvents rabPassBall As System.Windows.Forms.RadioButton
    Friend WithEvents rabObstraction As System.Windows.Forms.RadioButton
    Friend WithEvents rabSissaku As System.Windows.Forms.RadioButton
    Friend WithEvents rabSoukyuu As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudAdvNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudBatter As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboFielder As System.Windows.Forms.ComboBox
    Friend WithEvents btnPinchPlay As System.Windows.Forms.Button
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
        Me.grpReason = New System.Windows.Forms.GroupBox()
        Me.rabNormalAdvance = New System.Windows.Forms.RadioButton()
        Me.rabSteal = New System.Windows.Forms.RadioButton()
        Me.rabWildPitch = New System.Windows.Forms.RadioButton()
        Me.rabPassBall = New System.Windows.Forms.RadioButton()
        Me.rabObstraction = New System.Windows.Forms.RadioButton()
        Me.rabSissaku = New System.Windows.Forms.RadioButton()
        Me.rabSoukyuu = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudAdvNum = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudBatter = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboFielder = New System.Windows.Forms.ComboBox()
        Me.btnPinchPlay = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpReason.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpReason
        '
        Me.grpReason.Controls.Add(Me.rabNormalAdvance)
        Me.grpReason.Controls.Add(Me.rabSteal)
        Me.grpReason.Controls.Add(Me.rabWildPitch)
        Me.grpReason.Controls.Add(Me.rabPassBall)
        Me.grpReason.Controls.Add(Me.rabObstraction)
        Me.grpReason.Controls.Add(Me.rabSissaku)
        Me.grpReason.Controls.Add(Me.rabSoukyuu)
        Me.grpReason.Location = New System.Drawing.Point(12, 8)
        Me.grpReason.Name = "grpReason"
        Me.grpReason.Size = New System.Drawing.Size(170, 196)
        Me.grpReason.TabIndex = 0
        Me.grpReason.TabStop = False
        Me.grpReason.Text = "進塁の理由"
        '
        'rabNormalAdvance
        '
        Me.rabNormalAdvance.AutoSize = True
        Me.rabNormalAdvance.Location = New System.Drawing.Point(12, 20)
        Me.rabNormalAdvance.Name = "rabNormalAdvance"
        Me.rabNormalAdvance.Size = New System.Drawing.Size(140, 16)
        Me.rabNormalAdvance.TabIndex = 0
        Me.rabNormalAdvance.Text = "打者による進塁"
        '
        'rabSteal
        '
        Me.rabSteal.AutoSize = True
        Me.rabSteal.Location = New System.Drawing.Point(12, 44)
        Me.rabSteal.Name = "rabSteal"
        Me.rabSteal.Size = New System.Drawing.Size(140, 16)
        Me.rabSteal.TabIndex = 1
        Me.rabSteal.Text = "盗塁"
        '
        'rabWildPitch
        '
        Me.rabWildPitch.AutoSize = True
        Me.rabWildPitch.Location = New System.Drawing.Point(12, 68)
        Me.rabWildPitch.Name = "rabWildPitch"
        Me.rabWildPitch.Size = New System.Drawing.Size(140, 16)
        Me.rabWildPitch.TabIndex = 2
        Me.rabWildPitch.Text = "暴投"
        '
        'rabPassBall
        '
        Me.rabPassBall.AutoSize = True
        Me.rabPassBall.Location = New System.Drawing.Point(12, 92)
        Me.rabPassBall.Name = "rabPassBall"
        Me.rabPassBall.Size = New System.Drawing.Size(140, 16)
        Me.rabPassBall.TabIndex = 3
        Me.rabPassBall.Text = "捕逸"
        '
        'rabObstraction
        '
        Me.rabObstraction.AutoSize = True
        Me.rabObstraction.Location = New System.Drawing.Point(12, 116)
        Me.rabObstraction.Name = "rabObstraction"
        Me.rabObstraction.Size = New System.Drawing.Size(140, 16)
        Me.rabObstraction.TabIndex = 4
        Me.rabObstraction.Text = "走塁妨害"
        '
        'rabSissaku
        '
        Me.rabSissaku.AutoSize = True
        Me.rabSissaku.Location = New System.Drawing.Point(12, 140)
        Me.rabSissaku.Name = "rabSissaku"
        Me.rabSissaku.Size = New System.Drawing.Size(140, 16)
        Me.rabSissaku.TabIndex = 5
        Me.rabSissaku.Text = "失策"
        '
        'rabSoukyuu
        '
        Me.rabSoukyuu.AutoSize = True
        Me.rabSoukyuu.Location = New System.Drawing.Point(12, 164)
        Me.rabSoukyuu.Name = "rabSoukyuu"
        Me.rabSoukyuu.Size = New System.Drawing.Size(140, 16)
        Me.rabSoukyuu.TabIndex = 6
        Me.rabSoukyuu.Text = "送球間"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(196, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "進塁数"
        '
        'nudAdvNum
        '
        Me.nudAdvNum.Location = New System.Drawing.Point(198, 32)
        Me.nudAdvNum.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudAdvNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAdvNum.Name = "nudAdvNum"
        Me.nudAdvNum.Size = New System.Drawing.Size(60, 19)
        Me.nudAdvNum.TabIndex = 2
        Me.nudAdvNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(196, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "関連した打順"
        '
        'nudBatter
        '
        Me.nudBatter.Location = New System.Drawing.Point(198, 78)
        Me.nudBatter.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBatter.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBatter.Name = "nudBatter"
        Me.nudBatter.Size = New System.Drawing.Size(60, 19)
        Me.nudBatter.TabIndex = 4
        Me.nudBatter.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(196, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "走塁妨害の野手"
        '
        'cboFielder
        '
        Me.cboFielder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFielder.FormattingEnabled = True
        Me.cboFielder.Items.AddRange(New Object() {"１（ピッチャー）", "２（キャッチャー）", "３（ファースト）", "４（セカンド）", "５（サード）", "６（ショート）", "７（レフト）", "８（センター）", "９（ライト）"})
        Me.cboFielder.Location = New System.Drawing.Point(198, 124)
        Me.cboFielder.Name = "cboFielder"
        Me.cboFielder.Size = New System.Drawing.Size(130, 20)
        Me.cboFielder.TabIndex = 6
        '
        'btnPinchPlay
        '
        Me.btnPinchPlay.Location = New System.Drawing.Point(198, 156)
        Me.btnPinchPlay.Name = "btnPinchPlay"
        Me.btnPinchPlay.Size = New System.Drawing.Size(130, 25)
        Me.btnPinchPlay.TabIndex = 7
        Me.btnPinchPlay.Text = "プレー経過..."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(172, 214)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(253, 214)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "キャンセル"
        '
        'AdvanceForm
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(340, 251)
        Me.Controls.Add(Me.grpReason)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudAdvNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudBatter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboFielder)
        Me.Controls.Add(Me.btnPinchPlay)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Visco
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvanceForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "進塁"
        Me.grpReason.ResumeLayout(False)
        Me.grpReason.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
