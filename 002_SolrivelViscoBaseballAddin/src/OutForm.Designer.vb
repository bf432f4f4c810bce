Partial Class OutForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPinchPlay As System.Windows.Forms.Button
    Friend WithEvents cboGrounder As System.Windows.Forms.ComboBox
    Friend WithEvents rabTouch As System.Windows.Forms.RadioButton
    Friend WithEvents rabDefInterfere As System.Windows.Forms.RadioButton
    Friend WithEvents rabOverRun As System.Windows.Forms.RadioButton
    Friend WithEvents rabStealOut As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rabPickoffOut As System.Windows.Forms.RadioButton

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rabTouch = New System.Windows.Forms.RadioButton()
        Me.btnPinchPlay = New System.Windows.Forms.Button()
        Me.cboGrounder = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rabDefInterfere = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rabOverRun = New System.Windows.Forms.RadioButton()
        Me.rabStealOut = New System.Windows.Forms.RadioButton()
        Me.rabPickoffOut = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.rabTouch)
        Me.GroupBox1.Controls.Add(Me.btnPinchPlay)
        Me.GroupBox1.Controls.Add(Me.cboGrounder)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.rabDefInterfere)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.rabOverRun)
        Me.GroupBox1.Controls.Add(Me.rabStealOut)
        Me.GroupBox1.Controls.Add(Me.rabPickoffOut)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 188)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "アウト要因"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(128, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(6, 100)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "・・・・・・・・・・・・"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(116, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 20)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "…"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rabTouch
        '
        Me.rabTouch.AutoSize = True
        Me.rabTouch.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabTouch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabTouch.Location = New System.Drawing.Point(12, 20)
        Me.rabTouch.Name = "rabTouch"
        Me.rabTouch.Size = New System.Drawing.Size(99, 20)
        Me.rabTouch.TabIndex = 0
        Me.rabTouch.Text = "タッチ・封殺"
        '
        'btnPinchPlay
        '
        Me.btnPinchPlay.AutoSize = True
        Me.btnPinchPlay.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPinchPlay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPinchPlay.Location = New System.Drawing.Point(148, 62)
        Me.btnPinchPlay.Name = "btnPinchPlay"
        Me.btnPinchPlay.Size = New System.Drawing.Size(139, 30)
        Me.btnPinchPlay.TabIndex = 1
        Me.btnPinchPlay.Text = "守備状況..."
        '
        'cboGrounder
        '
        Me.cboGrounder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGrounder.Enabled = False
        Me.cboGrounder.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboGrounder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboGrounder.Items.AddRange(New Object() {"１（ピッチャー）", "２（キャッチャー）", "３（ファースト）", "４（セカンド）", "５（サード）", "６（ショート）", "７（レフト）", "８（センター）", "９（ライト）"})
        Me.cboGrounder.Location = New System.Drawing.Point(148, 140)
        Me.cboGrounder.MaxDropDownItems = 9
        Me.cboGrounder.Name = "cboGrounder"
        Me.cboGrounder.Size = New System.Drawing.Size(139, 27)
        Me.cboGrounder.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(116, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "…"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(116, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "……"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rabDefInterfere
        '
        Me.rabDefInterfere.AutoSize = True
        Me.rabDefInterfere.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabDefInterfere.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabDefInterfere.Location = New System.Drawing.Point(12, 143)
        Me.rabDefInterfere.Name = "rabDefInterfere"
        Me.rabDefInterfere.Size = New System.Drawing.Size(90, 20)
        Me.rabDefInterfere.TabIndex = 4
        Me.rabDefInterfere.Text = "守備妨害"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(116, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "…"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(116, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "…"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rabOverRun
        '
        Me.rabOverRun.AutoSize = True
        Me.rabOverRun.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOverRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOverRun.Location = New System.Drawing.Point(12, 50)
        Me.rabOverRun.Name = "rabOverRun"
        Me.rabOverRun.Size = New System.Drawing.Size(79, 20)
        Me.rabOverRun.TabIndex = 1
        Me.rabOverRun.Text = "暴走 等"
        '
        'rabStealOut
        '
        Me.rabStealOut.AutoSize = True
        Me.rabStealOut.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabStealOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabStealOut.Location = New System.Drawing.Point(12, 80)
        Me.rabStealOut.Name = "rabStealOut"
        Me.rabStealOut.Size = New System.Drawing.Size(74, 20)
        Me.rabStealOut.TabIndex = 2
        Me.rabStealOut.Text = "盗塁刺"
        '
        'rabPickoffOut
        '
        Me.rabPickoffOut.AutoSize = True
        Me.rabPickoffOut.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabPickoffOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabPickoffOut.Location = New System.Drawing.Point(12, 110)
        Me.rabPickoffOut.Name = "rabPickoffOut"
        Me.rabPickoffOut.Size = New System.Drawing.Size(74, 20)
        Me.rabPickoffOut.TabIndex = 3
        Me.rabPickoffOut.Text = "牽制死"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(128, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "…"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(9, 201)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(147, 32)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(162, 201)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(141, 32)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        '
        'OutForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(312, 239)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "アウト要因選択"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
