<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TieBreakForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TieBreakForm))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rabOut0 = New System.Windows.Forms.RadioButton()
        Me.rabOut1 = New System.Windows.Forms.RadioButton()
        Me.rabOut2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkBase3 = New System.Windows.Forms.CheckBox()
        Me.chkBase2 = New System.Windows.Forms.CheckBox()
        Me.chkBase1 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMark = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(8, 199)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(123, 32)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(161, 199)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(115, 32)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "キャンセル"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.rabOut0)
        Me.GroupBox1.Controls.Add(Me.rabOut1)
        Me.GroupBox1.Controls.Add(Me.rabOut2)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 67)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "開始時のアウトカウント"
        '
        'rabOut0
        '
        Me.rabOut0.AutoSize = True
        Me.rabOut0.Checked = True
        Me.rabOut0.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOut0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOut0.Location = New System.Drawing.Point(14, 26)
        Me.rabOut0.Name = "rabOut0"
        Me.rabOut0.Size = New System.Drawing.Size(58, 20)
        Me.rabOut0.TabIndex = 1
        Me.rabOut0.TabStop = True
        Me.rabOut0.Text = "無死"
        '
        'rabOut1
        '
        Me.rabOut1.AutoSize = True
        Me.rabOut1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOut1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOut1.Location = New System.Drawing.Point(94, 26)
        Me.rabOut1.Name = "rabOut1"
        Me.rabOut1.Size = New System.Drawing.Size(58, 20)
        Me.rabOut1.TabIndex = 1
        Me.rabOut1.Text = "一死"
        '
        'rabOut2
        '
        Me.rabOut2.AutoSize = True
        Me.rabOut2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOut2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOut2.Location = New System.Drawing.Point(174, 26)
        Me.rabOut2.Name = "rabOut2"
        Me.rabOut2.Size = New System.Drawing.Size(58, 20)
        Me.rabOut2.TabIndex = 1
        Me.rabOut2.Text = "二死"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.Controls.Add(Me.chkBase3)
        Me.GroupBox2.Controls.Add(Me.chkBase2)
        Me.GroupBox2.Controls.Add(Me.chkBase1)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtMark)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(268, 103)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "開始時の出塁"
        '
        'chkBase3
        '
        Me.chkBase3.AutoSize = True
        Me.chkBase3.Checked = True
        Me.chkBase3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBase3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBase3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBase3.Location = New System.Drawing.Point(174, 24)
        Me.chkBase3.Name = "chkBase3"
        Me.chkBase3.Size = New System.Drawing.Size(59, 20)
        Me.chkBase3.TabIndex = 4
        Me.chkBase3.Text = "三塁"
        '
        'chkBase2
        '
        Me.chkBase2.AutoSize = True
        Me.chkBase2.Checked = True
        Me.chkBase2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBase2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBase2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBase2.Location = New System.Drawing.Point(94, 24)
        Me.chkBase2.Name = "chkBase2"
        Me.chkBase2.Size = New System.Drawing.Size(59, 20)
        Me.chkBase2.TabIndex = 3
        Me.chkBase2.Text = "二塁"
        '
        'chkBase1
        '
        Me.chkBase1.AutoSize = True
        Me.chkBase1.Checked = True
        Me.chkBase1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBase1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBase1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBase1.Location = New System.Drawing.Point(14, 24)
        Me.chkBase1.Name = "chkBase1"
        Me.chkBase1.Size = New System.Drawing.Size(59, 20)
        Me.chkBase1.TabIndex = 2
        Me.chkBase1.Text = "一塁"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(120, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 16)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "記号:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMark
        '
        Me.txtMark.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMark.Location = New System.Drawing.Point(174, 56)
        Me.txtMark.MaxLength = 4
        Me.txtMark.Name = "txtMark"
        Me.txtMark.Size = New System.Drawing.Size(49, 26)
        Me.txtMark.TabIndex = 5
        Me.txtMark.Text = "TR"
        '
        'TieBreakForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(285, 239)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TieBreakForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "タイブレーク"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rabOut0 As System.Windows.Forms.RadioButton
    Friend WithEvents rabOut1 As System.Windows.Forms.RadioButton
    Friend WithEvents rabOut2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBase3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBase2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBase1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMark As System.Windows.Forms.TextBox
End Class
