Partial Class TimingForm
  Inherits System.Windows.Forms.Form

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  Friend WithEvents Label1 As Label
  Friend WithEvents btnPitching As Button
  Friend WithEvents btnBeforeNextPitch As Button

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimingForm))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnPitching = New System.Windows.Forms.Button()
    Me.btnBeforeNextPitch = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label1.Location = New System.Drawing.Point(8, 8)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(233, 15)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "盗塁刺のタイミングを選択してください。"
    '
    'btnPitching
    '
    Me.btnPitching.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnPitching.AutoSize = True
    Me.btnPitching.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnPitching.Location = New System.Drawing.Point(12, 36)
    Me.btnPitching.Name = "btnPitching"
    Me.btnPitching.Size = New System.Drawing.Size(271, 40)
    Me.btnPitching.TabIndex = 0
    Me.btnPitching.Text = "投球時（直前のボールカウント）"
    '
    'btnBeforeNextPitch
    '
    Me.btnBeforeNextPitch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnBeforeNextPitch.AutoSize = True
    Me.btnBeforeNextPitch.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnBeforeNextPitch.Location = New System.Drawing.Point(12, 85)
    Me.btnBeforeNextPitch.Name = "btnBeforeNextPitch"
    Me.btnBeforeNextPitch.Size = New System.Drawing.Size(271, 40)
    Me.btnBeforeNextPitch.TabIndex = 1
    Me.btnBeforeNextPitch.Text = "次の投球の前"
    '
    'TimingForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoSize = True
    Me.ClientSize = New System.Drawing.Size(293, 137)
    Me.Controls.Add(Me.btnPitching)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnBeforeNextPitch)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "TimingForm"
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "タイミング選択"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
