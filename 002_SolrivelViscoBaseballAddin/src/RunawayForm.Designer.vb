<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RunawayForm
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpReason As System.Windows.Forms.GroupBox
    Friend WithEvents rabWildPitch As System.Windows.Forms.RadioButton
    Friend WithEvents rabPassBall As System.Windows.Forms.RadioButton
    Friend WithEvents grpResult As System.Windows.Forms.GroupBox
    Friend WithEvents rabSafe As System.Windows.Forms.RadioButton
    Friend WithEvents rabOut As System.Windows.Forms.RadioButton
    Friend WithEvents cboPinch0 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPinch1 As System.Windows.Forms.ComboBox
    Friend WithEvents grpPinch As System.Windows.Forms.GroupBox

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RunawayForm))
        Me.grpReason = New System.Windows.Forms.GroupBox()
        Me.rabWildPitch = New System.Windows.Forms.RadioButton()
        Me.rabPassBall = New System.Windows.Forms.RadioButton()
        Me.grpResult = New System.Windows.Forms.GroupBox()
        Me.rabSafe = New System.Windows.Forms.RadioButton()
        Me.rabOut = New System.Windows.Forms.RadioButton()
        Me.grpPinch = New System.Windows.Forms.GroupBox()
        Me.cboPinch0 = New System.Windows.Forms.ComboBox()
        Me.cboPinch1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpReason.SuspendLayout()
        Me.grpResult.SuspendLayout()
        Me.grpPinch.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpReason
        '
        Me.grpReason.AutoSize = True
        Me.grpReason.Controls.Add(Me.rabWildPitch)
        Me.grpReason.Controls.Add(Me.rabPassBall)
        Me.grpReason.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpReason.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpReason.Location = New System.Drawing.Point(8, 8)
        Me.grpReason.Name = "grpReason"
        Me.grpReason.Size = New System.Drawing.Size(160, 94)
        Me.grpReason.TabIndex = 0
        Me.grpReason.TabStop = False
        Me.grpReason.Text = "暴投/捕手後逸"
        '
        'rabWildPitch
        '
        Me.rabWildPitch.AutoSize = True
        Me.rabWildPitch.Checked = True
        Me.rabWildPitch.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabWildPitch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabWildPitch.Location = New System.Drawing.Point(15, 24)
        Me.rabWildPitch.Name = "rabWildPitch"
        Me.rabWildPitch.Size = New System.Drawing.Size(58, 20)
        Me.rabWildPitch.TabIndex = 0
        Me.rabWildPitch.TabStop = True
        Me.rabWildPitch.Text = "暴投"
        '
        'rabPassBall
        '
        Me.rabPassBall.AutoSize = True
        Me.rabPassBall.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabPassBall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabPassBall.Location = New System.Drawing.Point(15, 53)
        Me.rabPassBall.Name = "rabPassBall"
        Me.rabPassBall.Size = New System.Drawing.Size(90, 20)
        Me.rabPassBall.TabIndex = 1
        Me.rabPassBall.Text = "捕手後逸"
        '
        'grpResult
        '
        Me.grpResult.AutoSize = True
        Me.grpResult.Controls.Add(Me.rabSafe)
        Me.grpResult.Controls.Add(Me.rabOut)
        Me.grpResult.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpResult.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpResult.Location = New System.Drawing.Point(174, 8)
        Me.grpResult.Name = "grpResult"
        Me.grpResult.Size = New System.Drawing.Size(159, 94)
        Me.grpResult.TabIndex = 1
        Me.grpResult.TabStop = False
        Me.grpResult.Text = "結果"
        '
        'rabSafe
        '
        Me.rabSafe.AutoSize = True
        Me.rabSafe.Checked = True
        Me.rabSafe.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabSafe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabSafe.Location = New System.Drawing.Point(15, 24)
        Me.rabSafe.Name = "rabSafe"
        Me.rabSafe.Size = New System.Drawing.Size(63, 20)
        Me.rabSafe.TabIndex = 0
        Me.rabSafe.TabStop = True
        Me.rabSafe.Text = "セーフ"
        '
        'rabOut
        '
        Me.rabOut.AutoSize = True
        Me.rabOut.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOut.Location = New System.Drawing.Point(15, 53)
        Me.rabOut.Name = "rabOut"
        Me.rabOut.Size = New System.Drawing.Size(61, 20)
        Me.rabOut.TabIndex = 1
        Me.rabOut.Text = "アウト"
        '
        'grpPinch
        '
        Me.grpPinch.AutoSize = True
        Me.grpPinch.Controls.Add(Me.cboPinch0)
        Me.grpPinch.Controls.Add(Me.cboPinch1)
        Me.grpPinch.Controls.Add(Me.Label1)
        Me.grpPinch.Enabled = False
        Me.grpPinch.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpPinch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpPinch.Location = New System.Drawing.Point(8, 111)
        Me.grpPinch.Name = "grpPinch"
        Me.grpPinch.Size = New System.Drawing.Size(325, 72)
        Me.grpPinch.TabIndex = 2
        Me.grpPinch.TabStop = False
        Me.grpPinch.Text = "連携"
        '
        'cboPinch0
        '
        Me.cboPinch0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPinch0.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboPinch0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboPinch0.Items.AddRange(New Object() {"１（ピッチャー）", "２（キャッチャー）", "３（ファースト）", "４（セカンド）", "５（サード）", "６（ショート）", "７（レフト）", "８（センター）", "９（ライト）"})
        Me.cboPinch0.Location = New System.Drawing.Point(8, 24)
        Me.cboPinch0.MaxDropDownItems = 9
        Me.cboPinch0.Name = "cboPinch0"
        Me.cboPinch0.Size = New System.Drawing.Size(142, 27)
        Me.cboPinch0.TabIndex = 0
        '
        'cboPinch1
        '
        Me.cboPinch1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPinch1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboPinch1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboPinch1.Items.AddRange(New Object() {"タッチ", "１（ピッチャー）", "２（キャッチャー）", "３（ファースト）", "４（セカンド）", "５（サード）", "６（ショート）", "７（レフト）", "８（センター）", "９（ライト）"})
        Me.cboPinch1.Location = New System.Drawing.Point(175, 24)
        Me.cboPinch1.MaxDropDownItems = 10
        Me.cboPinch1.Name = "cboPinch1"
        Me.cboPinch1.Size = New System.Drawing.Size(142, 27)
        Me.cboPinch1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(151, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 19)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "→"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(8, 201)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(140, 32)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(205, 201)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        '
        'RunawayForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(341, 241)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpReason)
        Me.Controls.Add(Me.grpResult)
        Me.Controls.Add(Me.grpPinch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RunawayForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "振り逃げ"
        Me.grpReason.ResumeLayout(False)
        Me.grpReason.PerformLayout()
        Me.grpResult.ResumeLayout(False)
        Me.grpResult.PerformLayout()
        Me.grpPinch.ResumeLayout(False)
        Me.grpPinch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
