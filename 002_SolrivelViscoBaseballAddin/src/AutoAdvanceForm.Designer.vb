Partial Class AutoAdvanceForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRunner1 As System.Windows.Forms.Label
    Friend WithEvents nudAdv1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRunner2 As System.Windows.Forms.Label
    Friend WithEvents nudAdv2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRunner3 As System.Windows.Forms.Label
    Friend WithEvents nudAdv3 As System.Windows.Forms.NumericUpDown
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRunner1 = New System.Windows.Forms.Label()
        Me.nudAdv1 = New System.Windows.Forms.NumericUpDown()
        Me.lblRunner2 = New System.Windows.Forms.Label()
        Me.nudAdv2 = New System.Windows.Forms.NumericUpDown()
        Me.lblRunner3 = New System.Windows.Forms.Label()
        Me.nudAdv3 = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "走者の進塁数を入力してください。"
        '
        'lblRunner1
        '
        Me.lblRunner1.Location = New System.Drawing.Point(12, 43)
        Me.lblRunner1.Name = "lblRunner1"
        Me.lblRunner1.Size = New System.Drawing.Size(90, 20)
        Me.lblRunner1.TabIndex = 1
        '
        'nudAdv1
        '
        Me.nudAdv1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudAdv1.Location = New System.Drawing.Point(110, 40)
        Me.nudAdv1.Name = "nudAdv1"
        Me.nudAdv1.Size = New System.Drawing.Size(60, 23)
        Me.nudAdv1.TabIndex = 2
        '
        'lblRunner2
        '
        Me.lblRunner2.Location = New System.Drawing.Point(12, 77)
        Me.lblRunner2.Name = "lblRunner2"
        Me.lblRunner2.Size = New System.Drawing.Size(90, 20)
        Me.lblRunner2.TabIndex = 3
        '
        'nudAdv2
        '
        Me.nudAdv2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudAdv2.Location = New System.Drawing.Point(110, 74)
        Me.nudAdv2.Name = "nudAdv2"
        Me.nudAdv2.Size = New System.Drawing.Size(60, 23)
        Me.nudAdv2.TabIndex = 4
        '
        'lblRunner3
        '
        Me.lblRunner3.Location = New System.Drawing.Point(12, 111)
        Me.lblRunner3.Name = "lblRunner3"
        Me.lblRunner3.Size = New System.Drawing.Size(90, 20)
        Me.lblRunner3.TabIndex = 5
        '
        'nudAdv3
        '
        Me.nudAdv3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudAdv3.Location = New System.Drawing.Point(110, 108)
        Me.nudAdv3.Name = "nudAdv3"
        Me.nudAdv3.Size = New System.Drawing.Size(60, 23)
        Me.nudAdv3.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(34, 148)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(115, 148)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "キャンセル"
        '
        'AutoAdvanceForm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(204, 185)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRunner1)
        Me.Controls.Add(Me.nudAdv1)
        Me.Controls.Add(Me.lblRunner2)
        Me.Controls.Add(Me.nudAdv2)
        Me.Controls.Add(Me.lblRunner3)
        Me.Controls.Add(Me.nudAdv3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Visco
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AutoAdvanceForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "走者の進塁"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
