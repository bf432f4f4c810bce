Partial Class SODoublePlayForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents grpReason As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPinchPlay As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rabLooking As System.Windows.Forms.RadioButton
    Friend WithEvents rabSwing As System.Windows.Forms.RadioButton
    Friend WithEvents rabStealOut As System.Windows.Forms.RadioButton
    Friend WithEvents rabPickoffOut As System.Windows.Forms.RadioButton
    Friend WithEvents cboRunner As System.Windows.Forms.ComboBox

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SODoublePlayForm))
        Me.grpReason = New System.Windows.Forms.GroupBox()
        Me.rabLooking = New System.Windows.Forms.RadioButton()
        Me.rabSwing = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboRunner = New System.Windows.Forms.ComboBox()
        Me.btnPinchPlay = New System.Windows.Forms.Button()
        Me.rabStealOut = New System.Windows.Forms.RadioButton()
        Me.rabPickoffOut = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpReason.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpReason
        '
        Me.grpReason.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpReason.AutoSize = True
        Me.grpReason.Controls.Add(Me.rabLooking)
        Me.grpReason.Controls.Add(Me.rabSwing)
        Me.grpReason.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpReason.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpReason.Location = New System.Drawing.Point(8, 8)
        Me.grpReason.Name = "grpReason"
        Me.grpReason.Size = New System.Drawing.Size(195, 96)
        Me.grpReason.TabIndex = 0
        Me.grpReason.TabStop = False
        Me.grpReason.Text = "三振"
        '
        'rabLooking
        '
        Me.rabLooking.AutoSize = True
        Me.rabLooking.Checked = True
        Me.rabLooking.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabLooking.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabLooking.Location = New System.Drawing.Point(12, 24)
        Me.rabLooking.Name = "rabLooking"
        Me.rabLooking.Size = New System.Drawing.Size(102, 20)
        Me.rabLooking.TabIndex = 0
        Me.rabLooking.TabStop = True
        Me.rabLooking.Text = "見逃し三振"
        '
        'rabSwing
        '
        Me.rabSwing.AutoSize = True
        Me.rabSwing.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabSwing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabSwing.Location = New System.Drawing.Point(12, 55)
        Me.rabSwing.Name = "rabSwing"
        Me.rabSwing.Size = New System.Drawing.Size(100, 20)
        Me.rabSwing.TabIndex = 1
        Me.rabSwing.Text = "空振り三振"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboRunner)
        Me.GroupBox1.Controls.Add(Me.btnPinchPlay)
        Me.GroupBox1.Controls.Add(Me.rabStealOut)
        Me.GroupBox1.Controls.Add(Me.rabPickoffOut)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 111)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 126)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "送球先"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(117, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(6, 32)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "・・・・"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(121, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 20)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "…"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(109, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 20)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "…"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(109, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "…"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRunner
        '
        Me.cboRunner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRunner.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboRunner.Location = New System.Drawing.Point(12, 20)
        Me.cboRunner.Name = "cboRunner"
        Me.cboRunner.Size = New System.Drawing.Size(144, 27)
        Me.cboRunner.TabIndex = 0
        '
        'btnPinchPlay
        '
        Me.btnPinchPlay.AutoSize = True
        Me.btnPinchPlay.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPinchPlay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPinchPlay.Location = New System.Drawing.Point(143, 61)
        Me.btnPinchPlay.Name = "btnPinchPlay"
        Me.btnPinchPlay.Size = New System.Drawing.Size(121, 32)
        Me.btnPinchPlay.TabIndex = 3
        Me.btnPinchPlay.Text = "守備状況..."
        '
        'rabStealOut
        '
        Me.rabStealOut.AutoSize = True
        Me.rabStealOut.Checked = True
        Me.rabStealOut.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabStealOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabStealOut.Location = New System.Drawing.Point(12, 55)
        Me.rabStealOut.Name = "rabStealOut"
        Me.rabStealOut.Size = New System.Drawing.Size(74, 20)
        Me.rabStealOut.TabIndex = 1
        Me.rabStealOut.TabStop = True
        Me.rabStealOut.Text = "盗塁刺"
        '
        'rabPickoffOut
        '
        Me.rabPickoffOut.AutoSize = True
        Me.rabPickoffOut.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabPickoffOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabPickoffOut.Location = New System.Drawing.Point(12, 85)
        Me.rabPickoffOut.Name = "rabPickoffOut"
        Me.rabPickoffOut.Size = New System.Drawing.Size(74, 20)
        Me.rabPickoffOut.TabIndex = 2
        Me.rabPickoffOut.Text = "牽制刺"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(8, 251)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(170, 251)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(108, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        '
        'SODoublePlayForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(284, 289)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpReason)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SODoublePlayForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "三振ゲッツー"
        Me.grpReason.ResumeLayout(False)
        Me.grpReason.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
