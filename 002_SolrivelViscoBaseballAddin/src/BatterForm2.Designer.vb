<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatterForm2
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Picture = New System.Windows.Forms.PictureBox()
        Me.lblStrike = New System.Windows.Forms.Label()
        Me.lblBall = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpBatter = New System.Windows.Forms.GroupBox()
        Me.picRunner = New System.Windows.Forms.PictureBox()
        Me.PanelCounter = New System.Windows.Forms.Panel()
        Me.lblOut = New System.Windows.Forms.Label()
        Me.lblScores = New System.Windows.Forms.Label()
        Me.lblInning = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.menuRunnerAdv = New System.Windows.Forms.MenuItem()
        Me.menuAdv1 = New System.Windows.Forms.MenuItem()
        Me.menuAdv2 = New System.Windows.Forms.MenuItem()
        Me.menuAdv3 = New System.Windows.Forms.MenuItem()
        Me.menuAdv4 = New System.Windows.Forms.MenuItem()
        Me.menuRunnerOut = New System.Windows.Forms.MenuItem()
        Me.menuOut1 = New System.Windows.Forms.MenuItem()
        Me.menuOut2 = New System.Windows.Forms.MenuItem()
        Me.menuOut3 = New System.Windows.Forms.MenuItem()
        Me.menuOut4 = New System.Windows.Forms.MenuItem()
        Me.menuMember = New System.Windows.Forms.MenuItem()
        Me.menuPH = New System.Windows.Forms.MenuItem()
        Me.menuPinchRunner = New System.Windows.Forms.MenuItem()
        Me.menuPR1 = New System.Windows.Forms.MenuItem()
        Me.menuPR2 = New System.Windows.Forms.MenuItem()
        Me.menuPR3 = New System.Windows.Forms.MenuItem()
        Me.menuPR4 = New System.Windows.Forms.MenuItem()
        Me.menuPitcher = New System.Windows.Forms.MenuItem()
        Me.menuFielder = New System.Windows.Forms.MenuItem()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBatter.SuspendLayout()
        CType(Me.picRunner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCounter.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(8, 124)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(183, 40)
        Me.Button1.TabIndex = 1
        Me.Button1.Tag = "2"
        Me.Button1.Text = "ｽﾄﾗｲｸ(見逃し)"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button1, "ストライク（見逃し）")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.AutoSize = True
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button2.Location = New System.Drawing.Point(8, 165)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(183, 40)
        Me.Button2.TabIndex = 3
        Me.Button2.Tag = "3"
        Me.Button2.Text = "ｽﾄﾗｲｸ(空振り)"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button2, "ストライク（空振り）")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Picture
        '
        Me.Picture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture.Image = My.Resources.Resources.構え
        Me.Picture.Location = New System.Drawing.Point(10, 24)
        Me.Picture.Name = "Picture"
        Me.Picture.Size = New System.Drawing.Size(93, 93)
        Me.Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture.TabIndex = 1
        Me.Picture.TabStop = False
        '
        'lblStrike
        '
        Me.lblStrike.AutoSize = True
        Me.lblStrike.BackColor = System.Drawing.SystemColors.WindowText
        Me.lblStrike.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStrike.ForeColor = System.Drawing.Color.Yellow
        Me.lblStrike.Location = New System.Drawing.Point(-2, 17)
        Me.lblStrike.Name = "lblStrike"
        Me.lblStrike.Size = New System.Drawing.Size(38, 13)
        Me.lblStrike.TabIndex = 2
        Me.lblStrike.Text = "S ●"
        '
        'lblBall
        '
        Me.lblBall.AutoSize = True
        Me.lblBall.BackColor = System.Drawing.SystemColors.WindowText
        Me.lblBall.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBall.ForeColor = System.Drawing.Color.FromArgb(128, 255, 128)
        Me.lblBall.Location = New System.Drawing.Point(-2, 1)
        Me.lblBall.Name = "lblBall"
        Me.lblBall.Size = New System.Drawing.Size(68, 13)
        Me.lblBall.TabIndex = 2
        Me.lblBall.Text = "B ●●●"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        '
        'Button3
        '
        Me.Button3.AutoSize = True
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button3.Location = New System.Drawing.Point(8, 206)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(183, 40)
        Me.Button3.TabIndex = 5
        Me.Button3.Tag = "4"
        Me.Button3.Text = "ファウル"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button3, "ファウル")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.AutoSize = True
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(200, 222, 255)
        Me.Button8.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button8.Location = New System.Drawing.Point(8, 333)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(183, 68)
        Me.Button8.TabIndex = 11
        Me.Button8.Tag = "7"
        Me.Button8.Text = "カキーン"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button8, "カキーン")
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.AutoSize = True
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(200, 222, 255)
        Me.Button9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button9.Location = New System.Drawing.Point(195, 333)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(146, 33)
        Me.Button9.TabIndex = 12
        Me.Button9.Tag = "8"
        Me.Button9.Text = "ホームラン"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button9, "ホームラン")
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.AutoSize = True
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button6.Location = New System.Drawing.Point(195, 124)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(146, 40)
        Me.Button6.TabIndex = 2
        Me.Button6.Tag = "9"
        Me.Button6.Text = "バント空振り"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button6, "バント失敗（空振り）")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.AutoSize = True
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button7.Location = New System.Drawing.Point(195, 165)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(146, 40)
        Me.Button7.TabIndex = 4
        Me.Button7.Tag = "10"
        Me.Button7.Text = "バントファウル"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button7, "バント失敗（ファウル）")
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.AutoSize = True
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Button4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button4.Location = New System.Drawing.Point(8, 247)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(183, 40)
        Me.Button4.TabIndex = 7
        Me.Button4.Tag = "5"
        Me.Button4.Text = "ボール"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button4, "ボール")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.AutoSize = True
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Button5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button5.Location = New System.Drawing.Point(195, 247)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(146, 40)
        Me.Button5.TabIndex = 8
        Me.Button5.Tag = "6"
        Me.Button5.Text = "ボール（敬遠）"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button5, "ボール（敬遠）")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.AutoSize = True
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(200, 222, 255)
        Me.Button10.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button10.Location = New System.Drawing.Point(8, 288)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(183, 40)
        Me.Button10.TabIndex = 9
        Me.Button10.Tag = "11"
        Me.Button10.Text = "デッドボール"
        Me.Button10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button10, "デッドボール")
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.AutoSize = True
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button11.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button11.Location = New System.Drawing.Point(195, 206)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(146, 40)
        Me.Button11.TabIndex = 6
        Me.Button11.Tag = "12"
        Me.Button11.Text = "振り逃げ"
        Me.Button11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button11.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button11, "振り逃げ")
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.AutoSize = True
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(200, 222, 255)
        Me.Button12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button12.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button12.Location = New System.Drawing.Point(195, 288)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(146, 40)
        Me.Button12.TabIndex = 10
        Me.Button12.Tag = "13"
        Me.Button12.Text = "ボーク"
        Me.Button12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button12.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button12, "ボーク")
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.AutoSize = True
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(200, 222, 255)
        Me.Button13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button13.Location = New System.Drawing.Point(8, 406)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(108, 33)
        Me.Button13.TabIndex = 14
        Me.Button13.Tag = "14"
        Me.Button13.Text = "打撃妨害"
        Me.Button13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button13, "打撃妨害")
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.AutoSize = True
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.Button14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button14.Location = New System.Drawing.Point(195, 368)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(146, 33)
        Me.Button14.TabIndex = 13
        Me.Button14.Tag = "15"
        Me.Button14.Text = "ｲﾝﾌｨｰﾙﾄﾞﾌﾗｲ"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button14.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button14, "インフィールドフライ")
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.AutoSize = True
        Me.Button15.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.Button15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button15.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button15.Location = New System.Drawing.Point(233, 406)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(108, 33)
        Me.Button15.TabIndex = 16
        Me.Button15.Tag = "16"
        Me.Button15.Text = "反則打球"
        Me.Button15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button15.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button15, "反則打球")
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.AutoSize = True
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.Button16.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button16.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button16.Location = New System.Drawing.Point(121, 406)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(108, 33)
        Me.Button16.TabIndex = 15
        Me.Button16.Tag = "18"
        Me.Button16.Text = "守備妨害"
        Me.Button16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button16.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button16, "守備妨害")
        Me.Button16.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.AutoSize = True
        Me.btnClose.Location = New System.Drawing.Point(239, 475)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(119, 32)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "閉じる"
        '
        'grpBatter
        '
        Me.grpBatter.AutoSize = True
        Me.grpBatter.Controls.Add(Me.picRunner)
        Me.grpBatter.Controls.Add(Me.Picture)
        Me.grpBatter.Controls.Add(Me.PanelCounter)
        Me.grpBatter.Controls.Add(Me.Button1)
        Me.grpBatter.Controls.Add(Me.Button2)
        Me.grpBatter.Controls.Add(Me.Button3)
        Me.grpBatter.Controls.Add(Me.Button8)
        Me.grpBatter.Controls.Add(Me.Button9)
        Me.grpBatter.Controls.Add(Me.Button4)
        Me.grpBatter.Controls.Add(Me.Button5)
        Me.grpBatter.Controls.Add(Me.Button10)
        Me.grpBatter.Controls.Add(Me.Button11)
        Me.grpBatter.Controls.Add(Me.Button12)
        Me.grpBatter.Controls.Add(Me.Button13)
        Me.grpBatter.Controls.Add(Me.Button14)
        Me.grpBatter.Controls.Add(Me.Button16)
        Me.grpBatter.Controls.Add(Me.Button15)
        Me.grpBatter.Controls.Add(Me.lblScores)
        Me.grpBatter.Controls.Add(Me.lblInning)
        Me.grpBatter.Controls.Add(Me.Button7)
        Me.grpBatter.Controls.Add(Me.Button6)
        Me.grpBatter.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBatter.ForeColor = System.Drawing.Color.FromArgb(0, 85, 231)
        Me.grpBatter.Location = New System.Drawing.Point(8, 4)
        Me.grpBatter.Name = "grpBatter"
        Me.grpBatter.Size = New System.Drawing.Size(350, 464)
        Me.grpBatter.TabIndex = 0
        Me.grpBatter.TabStop = False
        Me.grpBatter.Text = "打者"
        '
        'picRunner
        '
        Me.picRunner.Image = My.Resources.Resources.runner_state_000
        Me.picRunner.InitialImage = Nothing
        Me.picRunner.Location = New System.Drawing.Point(197, 63)
        Me.picRunner.Name = "picRunner"
        Me.picRunner.Size = New System.Drawing.Size(64, 50)
        Me.picRunner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picRunner.TabIndex = 17
        Me.picRunner.TabStop = False
        '
        'PanelCounter
        '
        Me.PanelCounter.AutoSize = True
        Me.PanelCounter.BackColor = System.Drawing.Color.Black
        Me.PanelCounter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCounter.Controls.Add(Me.lblOut)
        Me.PanelCounter.Controls.Add(Me.lblStrike)
        Me.PanelCounter.Controls.Add(Me.lblBall)
        Me.PanelCounter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelCounter.Location = New System.Drawing.Point(111, 63)
        Me.PanelCounter.Name = "PanelCounter"
        Me.PanelCounter.Size = New System.Drawing.Size(78, 50)
        Me.PanelCounter.TabIndex = 6
        '
        'lblOut
        '
        Me.lblOut.AutoSize = True
        Me.lblOut.BackColor = System.Drawing.SystemColors.WindowText
        Me.lblOut.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOut.ForeColor = System.Drawing.Color.Red
        Me.lblOut.Location = New System.Drawing.Point(-2, 33)
        Me.lblOut.Name = "lblOut"
        Me.lblOut.Size = New System.Drawing.Size(53, 13)
        Me.lblOut.TabIndex = 2
        Me.lblOut.Text = "O ●●"
        '
        'lblScores
        '
        Me.lblScores.AutoSize = True
        Me.lblScores.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblScores.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScores.Location = New System.Drawing.Point(175, 31)
        Me.lblScores.Name = "lblScores"
        Me.lblScores.Size = New System.Drawing.Size(51, 19)
        Me.lblScores.TabIndex = 8
        Me.lblScores.Text = "9 - 9"
        '
        'lblInning
        '
        Me.lblInning.AutoSize = True
        Me.lblInning.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInning.Location = New System.Drawing.Point(109, 31)
        Me.lblInning.Name = "lblInning"
        Me.lblInning.Size = New System.Drawing.Size(57, 19)
        Me.lblInning.TabIndex = 8
        Me.lblInning.Text = "9回表"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuRunnerAdv, Me.menuRunnerOut, Me.menuMember})
        '
        'menuRunnerAdv
        '
        Me.menuRunnerAdv.Index = 0
        Me.menuRunnerAdv.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuAdv1, Me.menuAdv2, Me.menuAdv3, Me.menuAdv4})
        Me.menuRunnerAdv.Text = "進塁"
        '
        'menuAdv1
        '
        Me.menuAdv1.Index = 0
        Me.menuAdv1.Text = "一塁"
        '
        'menuAdv2
        '
        Me.menuAdv2.Index = 1
        Me.menuAdv2.Text = "二塁"
        '
        'menuAdv3
        '
        Me.menuAdv3.Index = 2
        Me.menuAdv3.Text = "三塁"
        '
        'menuAdv4
        '
        Me.menuAdv4.Index = 3
        Me.menuAdv4.Text = "予備"
        '
        'menuRunnerOut
        '
        Me.menuRunnerOut.Index = 1
        Me.menuRunnerOut.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuOut1, Me.menuOut2, Me.menuOut3, Me.menuOut4})
        Me.menuRunnerOut.Text = "アウト"
        '
        'menuOut1
        '
        Me.menuOut1.Index = 0
        Me.menuOut1.Text = "一塁"
        '
        'menuOut2
        '
        Me.menuOut2.Index = 1
        Me.menuOut2.Text = "二塁"
        '
        'menuOut3
        '
        Me.menuOut3.Index = 2
        Me.menuOut3.Text = "三塁"
        '
        'menuOut4
        '
        Me.menuOut4.Index = 3
        Me.menuOut4.Text = "予備"
        '
        'menuMember
        '
        Me.menuMember.Index = 2
        Me.menuMember.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPH, Me.menuPinchRunner, Me.menuPitcher, Me.menuFielder})
        Me.menuMember.Text = "選手交代"
        '
        'menuPH
        '
        Me.menuPH.Index = 0
        Me.menuPH.Text = "代打"
        '
        'menuPinchRunner
        '
        Me.menuPinchRunner.Index = 1
        Me.menuPinchRunner.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPR1, Me.menuPR2, Me.menuPR3, Me.menuPR4})
        Me.menuPinchRunner.Text = "代走"
        '
        'menuPR1
        '
        Me.menuPR1.Index = 0
        Me.menuPR1.Text = "一塁"
        '
        'menuPR2
        '
        Me.menuPR2.Index = 1
        Me.menuPR2.Text = "二塁"
        '
        'menuPR3
        '
        Me.menuPR3.Index = 2
        Me.menuPR3.Text = "三塁"
        '
        'menuPR4
        '
        Me.menuPR4.Index = 3
        Me.menuPR4.Text = "予備"
        '
        'menuPitcher
        '
        Me.menuPitcher.Index = 2
        Me.menuPitcher.Text = "投手交代"
        '
        'menuFielder
        '
        Me.menuFielder.Index = 3
        Me.menuFielder.Text = "野手交代"
        '
        'BatterForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(366, 514)
        Me.Controls.Add(Me.grpBatter)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "BatterForm2"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "打席ナビ"
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBatter.ResumeLayout(False)
        Me.grpBatter.PerformLayout()
        CType(Me.picRunner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCounter.ResumeLayout(False)
        Me.PanelCounter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents lblStrike As System.Windows.Forms.Label
    Friend WithEvents lblBall As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpBatter As System.Windows.Forms.GroupBox
    Friend WithEvents PanelCounter As System.Windows.Forms.Panel
    Friend WithEvents lblOut As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents lblInning As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents menuAdv1 As System.Windows.Forms.MenuItem
    Friend WithEvents menuAdv2 As System.Windows.Forms.MenuItem
    Friend WithEvents menuAdv3 As System.Windows.Forms.MenuItem
    Friend WithEvents menuOut1 As System.Windows.Forms.MenuItem
    Friend WithEvents menuOut2 As System.Windows.Forms.MenuItem
    Friend WithEvents menuOut3 As System.Windows.Forms.MenuItem
    Friend WithEvents menuMember As System.Windows.Forms.MenuItem
    Friend WithEvents menuPH As System.Windows.Forms.MenuItem
    Friend WithEvents menuPR1 As System.Windows.Forms.MenuItem
    Friend WithEvents menuPR2 As System.Windows.Forms.MenuItem
    Friend WithEvents menuPR3 As System.Windows.Forms.MenuItem
    Friend WithEvents menuPitcher As System.Windows.Forms.MenuItem
    Friend WithEvents menuFielder As System.Windows.Forms.MenuItem
    Friend WithEvents menuRunnerAdv As System.Windows.Forms.MenuItem
    Friend WithEvents menuRunnerOut As System.Windows.Forms.MenuItem
    Friend WithEvents menuPinchRunner As System.Windows.Forms.MenuItem
    Friend WithEvents menuAdv4 As System.Windows.Forms.MenuItem
    Friend WithEvents menuOut4 As System.Windows.Forms.MenuItem
    Friend WithEvents menuPR4 As System.Windows.Forms.MenuItem
    Friend WithEvents lblScores As System.Windows.Forms.Label
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents picRunner As System.Windows.Forms.PictureBox

End Class
