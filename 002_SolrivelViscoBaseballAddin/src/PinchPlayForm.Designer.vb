<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PinchPlayForm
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
    Friend WithEvents cboPinch0 As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpPinch As System.Windows.Forms.GroupBox
    Friend WithEvents rabError0 As System.Windows.Forms.RadioButton
    Friend WithEvents rabError1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnPass1 As System.Windows.Forms.Button
    Friend WithEvents btnPass2 As System.Windows.Forms.Button
    Friend WithEvents btnPass3 As System.Windows.Forms.Button
    Friend WithEvents pnlPass As System.Windows.Forms.Panel
    Friend WithEvents grpTouchOut As System.Windows.Forms.Panel
    Friend WithEvents rabTouch As System.Windows.Forms.RadioButton
    Friend WithEvents lblAttention As System.Windows.Forms.Label
    Friend WithEvents rabForce As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PinchPlayForm))
        Me.grpPinch = New System.Windows.Forms.GroupBox()
        Me.lblAttention = New System.Windows.Forms.Label()
        Me.pnlPass = New System.Windows.Forms.Panel()
        Me.btnPass1 = New System.Windows.Forms.Button()
        Me.btnPass2 = New System.Windows.Forms.Button()
        Me.btnPass3 = New System.Windows.Forms.Button()
        Me.rabError0 = New System.Windows.Forms.RadioButton()
        Me.cboPinch0 = New System.Windows.Forms.ComboBox()
        Me.rabError1 = New System.Windows.Forms.RadioButton()
        Me.grpTouchOut = New System.Windows.Forms.Panel()
        Me.rabTouch = New System.Windows.Forms.RadioButton()
        Me.rabForce = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpPinch.SuspendLayout()
        Me.pnlPass.SuspendLayout()
        Me.grpTouchOut.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPinch
        '
        Me.grpPinch.Controls.Add(Me.lblAttention)
        Me.grpPinch.Controls.Add(Me.pnlPass)
        Me.grpPinch.Controls.Add(Me.rabError0)
        Me.grpPinch.Controls.Add(Me.cboPinch0)
        Me.grpPinch.Controls.Add(Me.rabError1)
        Me.grpPinch.Controls.Add(Me.grpTouchOut)
        Me.grpPinch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpPinch.Location = New System.Drawing.Point(8, 8)
        Me.grpPinch.Name = "grpPinch"
        Me.grpPinch.Size = New System.Drawing.Size(265, 474)
        Me.grpPinch.TabIndex = 0
        Me.grpPinch.TabStop = False
        Me.grpPinch.Text = "連携"
        '
        'lblAttention
        '
        Me.lblAttention.AutoSize = True
        Me.lblAttention.ForeColor = System.Drawing.Color.Red
        Me.lblAttention.Location = New System.Drawing.Point(9, 197)
        Me.lblAttention.Name = "lblAttention"
        Me.lblAttention.Size = New System.Drawing.Size(230, 80)
        Me.lblAttention.TabIndex = 14
        Me.lblAttention.Text = "【注意】" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォームのサイズを変更したら、定数" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・cDefaultFormWidth" &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・cDefaultFormHeight" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "に反映すること！"
        Me.lblAttention.Visible = False
        '
        'pnlPass
        '
        Me.pnlPass.AutoSize = True
        Me.pnlPass.Controls.Add(Me.btnPass1)
        Me.pnlPass.Controls.Add(Me.btnPass2)
        Me.pnlPass.Controls.Add(Me.btnPass3)
        Me.pnlPass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPass.Location = New System.Drawing.Point(6, 431)
        Me.pnlPass.Name = "pnlPass"
        Me.pnlPass.Size = New System.Drawing.Size(253, 35)
        Me.pnlPass.TabIndex = 13
        Me.pnlPass.Visible = False
        '
        'btnPass1
        '
        Me.btnPass1.AutoSize = True
        Me.btnPass1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPass1.Location = New System.Drawing.Point(0, 0)
        Me.btnPass1.Name = "btnPass1"
        Me.btnPass1.Size = New System.Drawing.Size(79, 32)
        Me.btnPass1.TabIndex = 13
        Me.btnPass1.Tag = "0"
        Me.btnPass1.Text = "一塁走者へ..."
        '
        'btnPass2
        '
        Me.btnPass2.AutoSize = True
        Me.btnPass2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPass2.Location = New System.Drawing.Point(85, 0)
        Me.btnPass2.Name = "btnPass2"
        Me.btnPass2.Size = New System.Drawing.Size(79, 32)
        Me.btnPass2.TabIndex = 14
        Me.btnPass2.Tag = "1"
        Me.btnPass2.Text = "二塁走者へ..."
        '
        'btnPass3
        '
        Me.btnPass3.AutoSize = True
        Me.btnPass3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPass3.Location = New System.Drawing.Point(170, 0)
        Me.btnPass3.Name = "btnPass3"
        Me.btnPass3.Size = New System.Drawing.Size(79, 32)
        Me.btnPass3.TabIndex = 15
        Me.btnPass3.Tag = "2"
        Me.btnPass3.Text = "三塁走者へ..."
        '
        'rabError0
        '
        Me.rabError0.AutoSize = True
        Me.rabError0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabError0.Location = New System.Drawing.Point(161, 28)
        Me.rabError0.Name = "rabError0"
        Me.rabError0.Size = New System.Drawing.Size(58, 20)
        Me.rabError0.TabIndex = 9
        Me.rabError0.Text = "失策"
        '
        'cboPinch0
        '
        Me.cboPinch0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPinch0.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboPinch0.Location = New System.Drawing.Point(12, 24)
        Me.cboPinch0.MaxDropDownItems = 13
        Me.cboPinch0.Name = "cboPinch0"
        Me.cboPinch0.Size = New System.Drawing.Size(139, 27)
        Me.cboPinch0.TabIndex = 0
        '
        'rabError1
        '
        Me.rabError1.AutoSize = True
        Me.rabError1.Checked = True
        Me.rabError1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabError1.Location = New System.Drawing.Point(161, 73)
        Me.rabError1.Name = "rabError1"
        Me.rabError1.Size = New System.Drawing.Size(58, 20)
        Me.rabError1.TabIndex = 10
        Me.rabError1.TabStop = True
        Me.rabError1.Text = "失策"
        '
        'grpTouchOut
        '
        Me.grpTouchOut.AutoSize = True
        Me.grpTouchOut.Controls.Add(Me.rabTouch)
        Me.grpTouchOut.Controls.Add(Me.rabForce)
        Me.grpTouchOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpTouchOut.Location = New System.Drawing.Point(157, 18)
        Me.grpTouchOut.Name = "grpTouchOut"
        Me.grpTouchOut.Size = New System.Drawing.Size(82, 50)
        Me.grpTouchOut.TabIndex = 11
        Me.grpTouchOut.Visible = False
        '
        'rabTouch
        '
        Me.rabTouch.AutoSize = True
        Me.rabTouch.Location = New System.Drawing.Point(4, 0)
        Me.rabTouch.Name = "rabTouch"
        Me.rabTouch.Size = New System.Drawing.Size(59, 20)
        Me.rabTouch.TabIndex = 11
        Me.rabTouch.Text = "タッチ"
        '
        'rabForce
        '
        Me.rabForce.AutoSize = True
        Me.rabForce.Checked = True
        Me.rabForce.Location = New System.Drawing.Point(4, 24)
        Me.rabForce.Name = "rabForce"
        Me.rabForce.Size = New System.Drawing.Size(58, 20)
        Me.rabForce.TabIndex = 12
        Me.rabForce.TabStop = True
        Me.rabForce.Text = "封殺"
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(8, 488)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(142, 48)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(156, 488)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 48)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "キャンセル"
        '
        'PinchPlayForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(281, 541)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPinch)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PinchPlayForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "守備状況"
        Me.grpPinch.ResumeLayout(False)
        Me.grpPinch.PerformLayout()
        Me.pnlPass.ResumeLayout(False)
        Me.pnlPass.PerformLayout()
        Me.grpTouchOut.ResumeLayout(False)
        Me.grpTouchOut.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
