Partial Class DropPointForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpDropPoint As System.Windows.Forms.GroupBox
    Friend WithEvents rabLeftOver As System.Windows.Forms.RadioButton
    Friend WithEvents rabOver As System.Windows.Forms.RadioButton
    Friend WithEvents rabRightOver As System.Windows.Forms.RadioButton
    Friend WithEvents rabLeft As System.Windows.Forms.RadioButton
    Friend WithEvents rabCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rabRight As System.Windows.Forms.RadioButton
    Friend WithEvents rabLeftFront As System.Windows.Forms.RadioButton
    Friend WithEvents rabFront As System.Windows.Forms.RadioButton
    Friend WithEvents rabRightFront As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button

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
        Me.grpDropPoint = New System.Windows.Forms.GroupBox()
        Me.rabLeftOver = New System.Windows.Forms.RadioButton()
        Me.rabOver = New System.Windows.Forms.RadioButton()
        Me.rabRightOver = New System.Windows.Forms.RadioButton()
        Me.rabLeft = New System.Windows.Forms.RadioButton()
        Me.rabCenter = New System.Windows.Forms.RadioButton()
        Me.rabRight = New System.Windows.Forms.RadioButton()
        Me.rabLeftFront = New System.Windows.Forms.RadioButton()
        Me.rabFront = New System.Windows.Forms.RadioButton()
        Me.rabRightFront = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpDropPoint.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDropPoint
        '
        Me.grpDropPoint.Controls.Add(Me.rabLeftOver)
        Me.grpDropPoint.Controls.Add(Me.rabOver)
        Me.grpDropPoint.Controls.Add(Me.rabRightOver)
        Me.grpDropPoint.Controls.Add(Me.rabLeft)
        Me.grpDropPoint.Controls.Add(Me.rabCenter)
        Me.grpDropPoint.Controls.Add(Me.rabRight)
        Me.grpDropPoint.Controls.Add(Me.rabLeftFront)
        Me.grpDropPoint.Controls.Add(Me.rabFront)
        Me.grpDropPoint.Controls.Add(Me.rabRightFront)
        Me.grpDropPoint.Location = New System.Drawing.Point(12, 8)
        Me.grpDropPoint.Name = "grpDropPoint"
        Me.grpDropPoint.Size = New System.Drawing.Size(264, 130)
        Me.grpDropPoint.TabIndex = 0
        Me.grpDropPoint.TabStop = False
        Me.grpDropPoint.Text = "落下点"
        '
        'rabLeftOver
        '
        Me.rabLeftOver.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabLeftOver.Location = New System.Drawing.Point(12, 20)
        Me.rabLeftOver.Name = "rabLeftOver"
        Me.rabLeftOver.Size = New System.Drawing.Size(74, 30)
        Me.rabLeftOver.TabIndex = 0
        Me.rabLeftOver.Text = "左越え"
        Me.rabLeftOver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabOver
        '
        Me.rabOver.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabOver.Location = New System.Drawing.Point(92, 20)
        Me.rabOver.Name = "rabOver"
        Me.rabOver.Size = New System.Drawing.Size(74, 30)
        Me.rabOver.TabIndex = 1
        Me.rabOver.Text = "越え"
        Me.rabOver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabRightOver
        '
        Me.rabRightOver.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabRightOver.Location = New System.Drawing.Point(172, 20)
        Me.rabRightOver.Name = "rabRightOver"
        Me.rabRightOver.Size = New System.Drawing.Size(74, 30)
        Me.rabRightOver.TabIndex = 2
        Me.rabRightOver.Text = "右越え"
        Me.rabRightOver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabLeft
        '
        Me.rabLeft.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabLeft.Location = New System.Drawing.Point(12, 56)
        Me.rabLeft.Name = "rabLeft"
        Me.rabLeft.Size = New System.Drawing.Size(74, 30)
        Me.rabLeft.TabIndex = 3
        Me.rabLeft.Text = "左"
        Me.rabLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabCenter
        '
        Me.rabCenter.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabCenter.Location = New System.Drawing.Point(92, 56)
        Me.rabCenter.Name = "rabCenter"
        Me.rabCenter.Size = New System.Drawing.Size(74, 30)
        Me.rabCenter.TabIndex = 4
        Me.rabCenter.Text = "中央"
        Me.rabCenter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabRight
        '
        Me.rabRight.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabRight.Location = New System.Drawing.Point(172, 56)
        Me.rabRight.Name = "rabRight"
        Me.rabRight.Size = New System.Drawing.Size(74, 30)
        Me.rabRight.TabIndex = 5
        Me.rabRight.Text = "右"
        Me.rabRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabLeftFront
        '
        Me.rabLeftFront.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabLeftFront.Location = New System.Drawing.Point(12, 92)
        Me.rabLeftFront.Name = "rabLeftFront"
        Me.rabLeftFront.Size = New System.Drawing.Size(74, 30)
        Me.rabLeftFront.TabIndex = 6
        Me.rabLeftFront.Text = "左前"
        Me.rabLeftFront.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabFront
        '
        Me.rabFront.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabFront.Location = New System.Drawing.Point(92, 92)
        Me.rabFront.Name = "rabFront"
        Me.rabFront.Size = New System.Drawing.Size(74, 30)
        Me.rabFront.TabIndex = 7
        Me.rabFront.Text = "前"
        Me.rabFront.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rabRightFront
        '
        Me.rabRightFront.Appearance = System.Windows.Forms.Appearance.Button
        Me.rabRightFront.Location = New System.Drawing.Point(172, 92)
        Me.rabRightFront.Name = "rabRightFront"
        Me.rabRightFront.Size = New System.Drawing.Size(74, 30)
        Me.rabRightFront.TabIndex = 8
        Me.rabRightFront.Text = "右前"
        Me.rabRightFront.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(201, 146)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'DropPointForm
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(288, 181)
        Me.Controls.Add(Me.grpDropPoint)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Visco
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DropPointForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "落下点の選択"
        Me.grpDropPoint.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
