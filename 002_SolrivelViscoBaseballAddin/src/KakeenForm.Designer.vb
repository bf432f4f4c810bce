Partial Class KakeenForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpLine As System.Windows.Forms.GroupBox
    Friend WithEvents grpResult As System.Windows.Forms.GroupBox
    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents grpFair As System.Windows.Forms.GroupBox
    Friend WithEvents rab1 As System.Windows.Forms.RadioButton
    Friend WithEvents rab3 As System.Windows.Forms.RadioButton
    Friend WithEvents rab8 As System.Windows.Forms.RadioButton
    Friend WithEvents rab2 As System.Windows.Forms.RadioButton
    Friend WithEvents rab4 As System.Windows.Forms.RadioButton
    Friend WithEvents rab6 As System.Windows.Forms.RadioButton
    Friend WithEvents rab5 As System.Windows.Forms.RadioButton
    Friend WithEvents rab9 As System.Windows.Forms.RadioButton
    Friend WithEvents rab7 As System.Windows.Forms.RadioButton
    Friend WithEvents rabBatter As System.Windows.Forms.RadioButton
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnPass1 As System.Windows.Forms.Button
    Friend WithEvents btnPass2 As System.Windows.Forms.Button
    Friend WithEvents btnPass3 As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rabLineGrounder As System.Windows.Forms.RadioButton
    Friend WithEvents rabLineFly As System.Windows.Forms.RadioButton
    Friend WithEvents rabLineLiner As System.Windows.Forms.RadioButton
    Friend WithEvents lblSyuturui As System.Windows.Forms.Label
    Friend WithEvents rabItiruida As System.Windows.Forms.RadioButton
    Friend WithEvents lblAnda As System.Windows.Forms.Label
    Friend WithEvents rabNiruida As System.Windows.Forms.RadioButton
    Friend WithEvents rabSanruida As System.Windows.Forms.RadioButton
    Friend WithEvents rabHonruida As System.Windows.Forms.RadioButton
    Friend WithEvents rabNaiyaAnda As System.Windows.Forms.RadioButton
    Friend WithEvents rabBuntHit As System.Windows.Forms.RadioButton
    Friend WithEvents rabSissaku As System.Windows.Forms.RadioButton
    Friend WithEvents rabYasen As System.Windows.Forms.RadioButton
    Friend WithEvents rabSafe As System.Windows.Forms.RadioButton
    Friend WithEvents lblOut As System.Windows.Forms.Label
    Friend WithEvents rabGida As System.Windows.Forms.RadioButton
    Friend WithEvents rabGihi As System.Windows.Forms.RadioButton
    Friend WithEvents rabOut As System.Windows.Forms.RadioButton
    Friend WithEvents rabError1 As System.Windows.Forms.RadioButton
    Friend WithEvents rabError2 As System.Windows.Forms.RadioButton
    Friend WithEvents rabFoul As System.Windows.Forms.RadioButton
    Friend WithEvents rabFair As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents grpPosition As System.Windows.Forms.GroupBox
    Friend WithEvents rab11 As System.Windows.Forms.RadioButton
    Friend WithEvents rab10 As System.Windows.Forms.RadioButton
    Friend WithEvents rab12 As System.Windows.Forms.RadioButton
    Friend WithEvents rab13 As System.Windows.Forms.RadioButton
    Friend WithEvents chkGidaGarami As System.Windows.Forms.CheckBox
    Friend WithEvents grpError As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents sbMessage As System.Windows.Forms.StatusBarPanel
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl13 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents pnlPass As System.Windows.Forms.Panel
    Friend WithEvents txtCmd As System.Windows.Forms.TextBox
    Friend WithEvents sbStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents rabFoulResult As System.Windows.Forms.RadioButton
    Friend WithEvents rabGidaSippai As System.Windows.Forms.RadioButton
    Friend WithEvents rabFoulError As System.Windows.Forms.RadioButton
    Friend WithEvents rabGidaSippaiOut As System.Windows.Forms.RadioButton
    Friend WithEvents lbl14 As System.Windows.Forms.Label
    Friend WithEvents lbl21 As System.Windows.Forms.Label
    Friend WithEvents rab15 As System.Windows.Forms.RadioButton
    Friend WithEvents rab14 As System.Windows.Forms.RadioButton
    Friend WithEvents rab17 As System.Windows.Forms.RadioButton
    Friend WithEvents rab20 As System.Windows.Forms.RadioButton
    Friend WithEvents rab18 As System.Windows.Forms.RadioButton
    Friend WithEvents rab19 As System.Windows.Forms.RadioButton
    Friend WithEvents rab16 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpTouchOut As System.Windows.Forms.Panel
    Friend WithEvents rabTouch0 As System.Windows.Forms.RadioButton
    Friend WithEvents rabTouch1 As System.Windows.Forms.RadioButton
    Friend WithEvents lbl17 As System.Windows.Forms.Label
    Friend WithEvents lbl20 As System.Windows.Forms.Label
    Friend WithEvents lbl19 As System.Windows.Forms.Label
    Friend WithEvents lbl18 As System.Windows.Forms.Label
    Friend WithEvents lbl16 As System.Windows.Forms.Label
    Friend WithEvents picAnda As System.Windows.Forms.PictureBox
    Friend WithEvents picOut As System.Windows.Forms.PictureBox
    Friend WithEvents picSyuturui As System.Windows.Forms.PictureBox
    Friend WithEvents rabTouch2 As System.Windows.Forms.RadioButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KakeenForm))
        Me.txtCmd = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpLine = New System.Windows.Forms.GroupBox()
        Me.rabLineGrounder = New System.Windows.Forms.RadioButton()
        Me.rabLineFly = New System.Windows.Forms.RadioButton()
        Me.rabLineLiner = New System.Windows.Forms.RadioButton()
        Me.grpResult = New System.Windows.Forms.GroupBox()
        Me.picOut = New System.Windows.Forms.PictureBox()
        Me.picSyuturui = New System.Windows.Forms.PictureBox()
        Me.picAnda = New System.Windows.Forms.PictureBox()
        Me.lblAnda = New System.Windows.Forms.Label()
        Me.lblOut = New System.Windows.Forms.Label()
        Me.lblSyuturui = New System.Windows.Forms.Label()
        Me.rabGida = New System.Windows.Forms.RadioButton()
        Me.rabFoulError = New System.Windows.Forms.RadioButton()
        Me.rabSissaku = New System.Windows.Forms.RadioButton()
        Me.rabItiruida = New System.Windows.Forms.RadioButton()
        Me.chkGidaGarami = New System.Windows.Forms.CheckBox()
        Me.rabNiruida = New System.Windows.Forms.RadioButton()
        Me.rabSanruida = New System.Windows.Forms.RadioButton()
        Me.rabHonruida = New System.Windows.Forms.RadioButton()
        Me.rabNaiyaAnda = New System.Windows.Forms.RadioButton()
        Me.rabBuntHit = New System.Windows.Forms.RadioButton()
        Me.rabYasen = New System.Windows.Forms.RadioButton()
        Me.rabSafe = New System.Windows.Forms.RadioButton()
        Me.rabGihi = New System.Windows.Forms.RadioButton()
        Me.rabOut = New System.Windows.Forms.RadioButton()
        Me.rabGidaSippai = New System.Windows.Forms.RadioButton()
        Me.rabGidaSippaiOut = New System.Windows.Forms.RadioButton()
        Me.rabFoulResult = New System.Windows.Forms.RadioButton()
        Me.grpPosition = New System.Windows.Forms.GroupBox()
        Me.grpTouchOut = New System.Windows.Forms.Panel()
        Me.rabTouch0 = New System.Windows.Forms.RadioButton()
        Me.rabTouch1 = New System.Windows.Forms.RadioButton()
        Me.rabTouch2 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpError = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rabError1 = New System.Windows.Forms.RadioButton()
        Me.rabError2 = New System.Windows.Forms.RadioButton()
        Me.pnlPass = New System.Windows.Forms.Panel()
        Me.btnPass2 = New System.Windows.Forms.Button()
        Me.btnPass1 = New System.Windows.Forms.Button()
        Me.btnPass3 = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.Picture = New System.Windows.Forms.PictureBox()
        Me.rab15 = New System.Windows.Forms.RadioButton()
        Me.lbl21 = New System.Windows.Forms.Label()
        Me.rab14 = New System.Windows.Forms.RadioButton()
        Me.lbl14 = New System.Windows.Forms.Label()
        Me.rab19 = New System.Windows.Forms.RadioButton()
        Me.rab20 = New System.Windows.Forms.RadioButton()
        Me.lbl20 = New System.Windows.Forms.Label()
        Me.rab17 = New System.Windows.Forms.RadioButton()
        Me.rab8 = New System.Windows.Forms.RadioButton()
        Me.rab12 = New System.Windows.Forms.RadioButton()
        Me.rab13 = New System.Windows.Forms.RadioButton()
        Me.rab7 = New System.Windows.Forms.RadioButton()
        Me.rab9 = New System.Windows.Forms.RadioButton()
        Me.rab10 = New System.Windows.Forms.RadioButton()
        Me.rab6 = New System.Windows.Forms.RadioButton()
        Me.rab4 = New System.Windows.Forms.RadioButton()
        Me.rab11 = New System.Windows.Forms.RadioButton()
        Me.rab5 = New System.Windows.Forms.RadioButton()
        Me.rab2 = New System.Windows.Forms.RadioButton()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.rabBatter = New System.Windows.Forms.RadioButton()
        Me.rab1 = New System.Windows.Forms.RadioButton()
        Me.rab3 = New System.Windows.Forms.RadioButton()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.lbl13 = New System.Windows.Forms.Label()
        Me.lbl12 = New System.Windows.Forms.Label()
        Me.rab16 = New System.Windows.Forms.RadioButton()
        Me.rab18 = New System.Windows.Forms.RadioButton()
        Me.lbl17 = New System.Windows.Forms.Label()
        Me.lbl19 = New System.Windows.Forms.Label()
        Me.lbl18 = New System.Windows.Forms.Label()
        Me.lbl16 = New System.Windows.Forms.Label()
        Me.grpFair = New System.Windows.Forms.GroupBox()
        Me.rabFoul = New System.Windows.Forms.RadioButton()
        Me.rabFair = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.StatusBar = New System.Windows.Forms.StatusBar()
        Me.sbMessage = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.sbStatus = New System.Windows.Forms.StatusBarPanel()
        Me.grpLine.SuspendLayout()
        Me.grpResult.SuspendLayout()
        CType(Me.picOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSyuturui, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAnda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPosition.SuspendLayout()
        Me.grpTouchOut.SuspendLayout()
        Me.grpError.SuspendLayout()
        Me.pnlPass.SuspendLayout()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture.SuspendLayout()
        Me.grpFair.SuspendLayout()
        CType(Me.sbMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCmd
        '
        Me.txtCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCmd.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCmd.Location = New System.Drawing.Point(8, 524)
        Me.txtCmd.Multiline = True
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(423, 32)
        Me.txtCmd.TabIndex = 0
        Me.txtCmd.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(553, 524)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 32)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        '
        'grpLine
        '
        Me.grpLine.Controls.Add(Me.rabLineGrounder)
        Me.grpLine.Controls.Add(Me.rabLineFly)
        Me.grpLine.Controls.Add(Me.rabLineLiner)
        Me.grpLine.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpLine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpLine.Location = New System.Drawing.Point(8, 466)
        Me.grpLine.Name = "grpLine"
        Me.grpLine.Size = New System.Drawing.Size(292, 52)
        Me.grpLine.TabIndex = 4
        Me.grpLine.TabStop = False
        Me.grpLine.Text = "球筋"
        '
        'rabLineGrounder
        '
        Me.rabLineGrounder.AutoSize = True
        Me.rabLineGrounder.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabLineGrounder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabLineGrounder.Location = New System.Drawing.Point(28, 21)
        Me.rabLineGrounder.Name = "rabLineGrounder"
        Me.rabLineGrounder.Size = New System.Drawing.Size(48, 19)
        Me.rabLineGrounder.TabIndex = 1
        Me.rabLineGrounder.Text = "ゴロ"
        '
        'rabLineFly
        '
        Me.rabLineFly.AutoSize = True
        Me.rabLineFly.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabLineFly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabLineFly.Location = New System.Drawing.Point(111, 21)
        Me.rabLineFly.Name = "rabLineFly"
        Me.rabLineFly.Size = New System.Drawing.Size(56, 19)
        Me.rabLineFly.TabIndex = 2
        Me.rabLineFly.Text = "フライ"
        '
        'rabLineLiner
        '
        Me.rabLineLiner.AutoSize = True
        Me.rabLineLiner.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabLineLiner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabLineLiner.Location = New System.Drawing.Point(198, 21)
        Me.rabLineLiner.Name = "rabLineLiner"
        Me.rabLineLiner.Size = New System.Drawing.Size(70, 19)
        Me.rabLineLiner.TabIndex = 3
        Me.rabLineLiner.Text = "ライナー"
        '
        'grpResult
        '
        Me.grpResult.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpResult.Controls.Add(Me.picOut)
        Me.grpResult.Controls.Add(Me.picSyuturui)
        Me.grpResult.Controls.Add(Me.picAnda)
        Me.grpResult.Controls.Add(Me.lblAnda)
        Me.grpResult.Controls.Add(Me.lblOut)
        Me.grpResult.Controls.Add(Me.lblSyuturui)
        Me.grpResult.Controls.Add(Me.rabGida)
        Me.grpResult.Controls.Add(Me.rabFoulError)
        Me.grpResult.Controls.Add(Me.rabSissaku)
        Me.grpResult.Controls.Add(Me.rabItiruida)
        Me.grpResult.Controls.Add(Me.chkGidaGarami)
        Me.grpResult.Controls.Add(Me.rabNiruida)
        Me.grpResult.Controls.Add(Me.rabSanruida)
        Me.grpResult.Controls.Add(Me.rabHonruida)
        Me.grpResult.Controls.Add(Me.rabNaiyaAnda)
        Me.grpResult.Controls.Add(Me.rabBuntHit)
        Me.grpResult.Controls.Add(Me.rabYasen)
        Me.grpResult.Controls.Add(Me.rabSafe)
        Me.grpResult.Controls.Add(Me.rabGihi)
        Me.grpResult.Controls.Add(Me.rabOut)
        Me.grpResult.Controls.Add(Me.rabGidaSippai)
        Me.grpResult.Controls.Add(Me.rabGidaSippaiOut)
        Me.grpResult.Controls.Add(Me.rabFoulResult)
        Me.grpResult.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpResult.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpResult.Location = New System.Drawing.Point(510, 8)
        Me.grpResult.Name = "grpResult"
        Me.grpResult.Size = New System.Drawing.Size(145, 510)
        Me.grpResult.TabIndex = 6
        Me.grpResult.TabStop = False
        Me.grpResult.Text = "打撃結果"
        '
        'picOut
        '
        Me.picOut.Image = My.Resources.Resources.line
        Me.picOut.Location = New System.Drawing.Point(9, 393)
        Me.picOut.Name = "picOut"
        Me.picOut.Size = New System.Drawing.Size(124, 1)
        Me.picOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picOut.TabIndex = 18
        Me.picOut.TabStop = False
        '
        'picSyuturui
        '
        Me.picSyuturui.Image = My.Resources.Resources.line
        Me.picSyuturui.Location = New System.Drawing.Point(10, 221)
        Me.picSyuturui.Name = "picSyuturui"
        Me.picSyuturui.Size = New System.Drawing.Size(124, 1)
        Me.picSyuturui.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSyuturui.TabIndex = 17
        Me.picSyuturui.TabStop = False
        '
        'picAnda
        '
        Me.picAnda.Image = My.Resources.Resources.line
        Me.picAnda.Location = New System.Drawing.Point(9, 39)
        Me.picAnda.Name = "picAnda"
        Me.picAnda.Size = New System.Drawing.Size(124, 1)
        Me.picAnda.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAnda.TabIndex = 16
        Me.picAnda.TabStop = False
        '
        'lblAnda
        '
        Me.lblAnda.AutoSize = True
        Me.lblAnda.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAnda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnda.Location = New System.Drawing.Point(8, 20)
        Me.lblAnda.Name = "lblAnda"
        Me.lblAnda.Size = New System.Drawing.Size(52, 15)
        Me.lblAnda.TabIndex = 1
        Me.lblAnda.Text = "■安打"
        '
        'lblOut
        '
        Me.lblOut.AutoSize = True
        Me.lblOut.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOut.Location = New System.Drawing.Point(7, 373)
        Me.lblOut.Name = "lblOut"
        Me.lblOut.Size = New System.Drawing.Size(55, 15)
        Me.lblOut.TabIndex = 1
        Me.lblOut.Text = "■アウト"
        '
        'lblSyuturui
        '
        Me.lblSyuturui.AutoSize = True
        Me.lblSyuturui.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyuturui.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSyuturui.Location = New System.Drawing.Point(8, 202)
        Me.lblSyuturui.Name = "lblSyuturui"
        Me.lblSyuturui.Size = New System.Drawing.Size(52, 15)
        Me.lblSyuturui.TabIndex = 1
        Me.lblSyuturui.Text = "■出塁"
        '
        'rabGida
        '
        Me.rabGida.AutoSize = True
        Me.rabGida.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabGida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabGida.Location = New System.Drawing.Point(11, 402)
        Me.rabGida.Name = "rabGida"
        Me.rabGida.Size = New System.Drawing.Size(55, 19)
        Me.rabGida.TabIndex = 9
        Me.rabGida.Text = "犠打"
        '
        'rabFoulError
        '
        Me.rabFoulError.AutoSize = True
        Me.rabFoulError.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabFoulError.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabFoulError.Location = New System.Drawing.Point(11, 226)
        Me.rabFoulError.Name = "rabFoulError"
        Me.rabFoulError.Size = New System.Drawing.Size(128, 19)
        Me.rabFoulError.TabIndex = 15
        Me.rabFoulError.Text = "ファウルフライ失策"
        Me.rabFoulError.Visible = False
        '
        'rabSissaku
        '
        Me.rabSissaku.AutoSize = True
        Me.rabSissaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabSissaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabSissaku.Location = New System.Drawing.Point(11, 230)
        Me.rabSissaku.Name = "rabSissaku"
        Me.rabSissaku.Size = New System.Drawing.Size(55, 19)
        Me.rabSissaku.TabIndex = 6
        Me.rabSissaku.Text = "失策"
        '
        'rabItiruida
        '
        Me.rabItiruida.AutoSize = True
        Me.rabItiruida.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabItiruida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabItiruida.Location = New System.Drawing.Point(12, 43)
        Me.rabItiruida.Name = "rabItiruida"
        Me.rabItiruida.Size = New System.Drawing.Size(70, 19)
        Me.rabItiruida.TabIndex = 0
        Me.rabItiruida.Text = "一塁打"
        '
        'chkGidaGarami
        '
        Me.chkGidaGarami.AutoSize = True
        Me.chkGidaGarami.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkGidaGarami.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGidaGarami.Location = New System.Drawing.Point(28, 255)
        Me.chkGidaGarami.Name = "chkGidaGarami"
        Me.chkGidaGarami.Size = New System.Drawing.Size(64, 19)
        Me.chkGidaGarami.TabIndex = 7
        Me.chkGidaGarami.Text = "+犠打"
        '
        'rabNiruida
        '
        Me.rabNiruida.AutoSize = True
        Me.rabNiruida.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabNiruida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabNiruida.Location = New System.Drawing.Point(12, 67)
        Me.rabNiruida.Name = "rabNiruida"
        Me.rabNiruida.Size = New System.Drawing.Size(70, 19)
        Me.rabNiruida.TabIndex = 1
        Me.rabNiruida.Text = "二塁打"
        '
        'rabSanruida
        '
        Me.rabSanruida.AutoSize = True
        Me.rabSanruida.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabSanruida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabSanruida.Location = New System.Drawing.Point(12, 91)
        Me.rabSanruida.Name = "rabSanruida"
        Me.rabSanruida.Size = New System.Drawing.Size(70, 19)
        Me.rabSanruida.TabIndex = 2
        Me.rabSanruida.Text = "三塁打"
        '
        'rabHonruida
        '
        Me.rabHonruida.AutoSize = True
        Me.rabHonruida.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabHonruida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabHonruida.Location = New System.Drawing.Point(12, 115)
        Me.rabHonruida.Name = "rabHonruida"
        Me.rabHonruida.Size = New System.Drawing.Size(70, 19)
        Me.rabHonruida.TabIndex = 3
        Me.rabHonruida.Text = "本塁打"
        '
        'rabNaiyaAnda
        '
        Me.rabNaiyaAnda.AutoSize = True
        Me.rabNaiyaAnda.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabNaiyaAnda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabNaiyaAnda.Location = New System.Drawing.Point(12, 139)
        Me.rabNaiyaAnda.Name = "rabNaiyaAnda"
        Me.rabNaiyaAnda.Size = New System.Drawing.Size(85, 19)
        Me.rabNaiyaAnda.TabIndex = 4
        Me.rabNaiyaAnda.Text = "内野安打"
        '
        'rabBuntHit
        '
        Me.rabBuntHit.AutoSize = True
        Me.rabBuntHit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabBuntHit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabBuntHit.Location = New System.Drawing.Point(12, 163)
        Me.rabBuntHit.Name = "rabBuntHit"
        Me.rabBuntHit.Size = New System.Drawing.Size(90, 19)
        Me.rabBuntHit.TabIndex = 5
        Me.rabBuntHit.Text = "バントヒット"
        '
        'rabYasen
        '
        Me.rabYasen.AutoSize = True
        Me.rabYasen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabYasen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabYasen.Location = New System.Drawing.Point(11, 280)
        Me.rabYasen.Name = "rabYasen"
        Me.rabYasen.Size = New System.Drawing.Size(55, 19)
        Me.rabYasen.TabIndex = 7
        Me.rabYasen.Text = "野選"
        '
        'rabSafe
        '
        Me.rabSafe.AutoSize = True
        Me.rabSafe.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabSafe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabSafe.Location = New System.Drawing.Point(11, 306)
        Me.rabSafe.Name = "rabSafe"
        Me.rabSafe.Size = New System.Drawing.Size(59, 19)
        Me.rabSafe.TabIndex = 8
        Me.rabSafe.Text = "セーフ"
        '
        'rabGihi
        '
        Me.rabGihi.AutoSize = True
        Me.rabGihi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabGihi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabGihi.Location = New System.Drawing.Point(11, 452)
        Me.rabGihi.Name = "rabGihi"
        Me.rabGihi.Size = New System.Drawing.Size(55, 19)
        Me.rabGihi.TabIndex = 10
        Me.rabGihi.Text = "犠飛"
        '
        'rabOut
        '
        Me.rabOut.AutoSize = True
        Me.rabOut.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOut.Location = New System.Drawing.Point(11, 477)
        Me.rabOut.Name = "rabOut"
        Me.rabOut.Size = New System.Drawing.Size(58, 19)
        Me.rabOut.TabIndex = 11
        Me.rabOut.Text = "アウト"
        '
        'rabGidaSippai
        '
        Me.rabGidaSippai.AutoSize = True
        Me.rabGidaSippai.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabGidaSippai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabGidaSippai.Location = New System.Drawing.Point(11, 331)
        Me.rabGidaSippai.Name = "rabGidaSippai"
        Me.rabGidaSippai.Size = New System.Drawing.Size(85, 19)
        Me.rabGidaSippai.TabIndex = 13
        Me.rabGidaSippai.Text = "犠打失敗"
        '
        'rabGidaSippaiOut
        '
        Me.rabGidaSippaiOut.AutoSize = True
        Me.rabGidaSippaiOut.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabGidaSippaiOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabGidaSippaiOut.Location = New System.Drawing.Point(11, 427)
        Me.rabGidaSippaiOut.Name = "rabGidaSippaiOut"
        Me.rabGidaSippaiOut.Size = New System.Drawing.Size(85, 19)
        Me.rabGidaSippaiOut.TabIndex = 14
        Me.rabGidaSippaiOut.Text = "犠打失敗"
        '
        'rabFoulResult
        '
        Me.rabFoulResult.AutoSize = True
        Me.rabFoulResult.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabFoulResult.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabFoulResult.Location = New System.Drawing.Point(11, 275)
        Me.rabFoulResult.Name = "rabFoulResult"
        Me.rabFoulResult.Size = New System.Drawing.Size(67, 19)
        Me.rabFoulResult.TabIndex = 12
        Me.rabFoulResult.Text = "ファウル"
        Me.rabFoulResult.Visible = False
        '
        'grpPosition
        '
        Me.grpPosition.Controls.Add(Me.grpTouchOut)
        Me.grpPosition.Controls.Add(Me.grpError)
        Me.grpPosition.Controls.Add(Me.pnlPass)
        Me.grpPosition.Controls.Add(Me.btnClear)
        Me.grpPosition.Controls.Add(Me.Picture)
        Me.grpPosition.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpPosition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpPosition.Location = New System.Drawing.Point(8, 8)
        Me.grpPosition.Name = "grpPosition"
        Me.grpPosition.Size = New System.Drawing.Size(493, 455)
        Me.grpPosition.TabIndex = 3
        Me.grpPosition.TabStop = False
        Me.grpPosition.Text = "ボールの流れ"
        '
        'grpTouchOut
        '
        Me.grpTouchOut.AutoSize = True
        Me.grpTouchOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grpTouchOut.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grpTouchOut.Controls.Add(Me.rabTouch0)
        Me.grpTouchOut.Controls.Add(Me.rabTouch1)
        Me.grpTouchOut.Controls.Add(Me.rabTouch2)
        Me.grpTouchOut.Controls.Add(Me.Label2)
        Me.grpTouchOut.Location = New System.Drawing.Point(400, 288)
        Me.grpTouchOut.Name = "grpTouchOut"
        Me.grpTouchOut.Size = New System.Drawing.Size(86, 109)
        Me.grpTouchOut.TabIndex = 21
        Me.grpTouchOut.Visible = False
        '
        'rabTouch0
        '
        Me.rabTouch0.AutoSize = True
        Me.rabTouch0.Location = New System.Drawing.Point(8, 27)
        Me.rabTouch0.Name = "rabTouch0"
        Me.rabTouch0.Size = New System.Drawing.Size(55, 19)
        Me.rabTouch0.TabIndex = 0
        Me.rabTouch0.Text = "捕球"
        '
        'rabTouch1
        '
        Me.rabTouch1.AutoSize = True
        Me.rabTouch1.Location = New System.Drawing.Point(8, 51)
        Me.rabTouch1.Name = "rabTouch1"
        Me.rabTouch1.Size = New System.Drawing.Size(56, 19)
        Me.rabTouch1.TabIndex = 1
        Me.rabTouch1.Text = "タッチ"
        '
        'rabTouch2
        '
        Me.rabTouch2.AutoSize = True
        Me.rabTouch2.Location = New System.Drawing.Point(8, 75)
        Me.rabTouch2.Name = "rabTouch2"
        Me.rabTouch2.Size = New System.Drawing.Size(55, 19)
        Me.rabTouch2.TabIndex = 2
        Me.rabTouch2.Text = "封殺"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "◆アウト"
        '
        'grpError
        '
        Me.grpError.AutoSize = True
        Me.grpError.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grpError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grpError.Controls.Add(Me.Label1)
        Me.grpError.Controls.Add(Me.rabError1)
        Me.grpError.Controls.Add(Me.rabError2)
        Me.grpError.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpError.Location = New System.Drawing.Point(10, 266)
        Me.grpError.Name = "grpError"
        Me.grpError.Size = New System.Drawing.Size(110, 76)
        Me.grpError.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "◆失策者"
        '
        'rabError1
        '
        Me.rabError1.AutoSize = True
        Me.rabError1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabError1.Location = New System.Drawing.Point(8, 24)
        Me.rabError1.Name = "rabError1"
        Me.rabError1.Size = New System.Drawing.Size(70, 19)
        Me.rabError1.TabIndex = 0
        Me.rabError1.Text = "送球者"
        '
        'rabError2
        '
        Me.rabError2.AutoSize = True
        Me.rabError2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabError2.Location = New System.Drawing.Point(8, 48)
        Me.rabError2.Name = "rabError2"
        Me.rabError2.Size = New System.Drawing.Size(70, 19)
        Me.rabError2.TabIndex = 1
        Me.rabError2.Text = "捕球者"
        '
        'pnlPass
        '
        Me.pnlPass.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.pnlPass.Controls.Add(Me.btnPass2)
        Me.pnlPass.Controls.Add(Me.btnPass1)
        Me.pnlPass.Controls.Add(Me.btnPass3)
        Me.pnlPass.Enabled = False
        Me.pnlPass.Location = New System.Drawing.Point(10, 343)
        Me.pnlPass.Name = "pnlPass"
        Me.pnlPass.Size = New System.Drawing.Size(110, 88)
        Me.pnlPass.TabIndex = 20
        Me.pnlPass.Visible = False
        '
        'btnPass2
        '
        Me.btnPass2.AutoSize = True
        Me.btnPass2.BackColor = System.Drawing.SystemColors.Control
        Me.btnPass2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPass2.Location = New System.Drawing.Point(0, 29)
        Me.btnPass2.Name = "btnPass2"
        Me.btnPass2.Size = New System.Drawing.Size(110, 30)
        Me.btnPass2.TabIndex = 1
        Me.btnPass2.Text = "二塁走者へ..."
        Me.btnPass2.UseVisualStyleBackColor = False
        '
        'btnPass1
        '
        Me.btnPass1.AutoSize = True
        Me.btnPass1.BackColor = System.Drawing.SystemColors.Control
        Me.btnPass1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPass1.Location = New System.Drawing.Point(0, 58)
        Me.btnPass1.Name = "btnPass1"
        Me.btnPass1.Size = New System.Drawing.Size(110, 30)
        Me.btnPass1.TabIndex = 0
        Me.btnPass1.Text = "一塁走者へ..."
        Me.btnPass1.UseVisualStyleBackColor = False
        '
        'btnPass3
        '
        Me.btnPass3.AutoSize = True
        Me.btnPass3.BackColor = System.Drawing.SystemColors.Control
        Me.btnPass3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPass3.Location = New System.Drawing.Point(0, 0)
        Me.btnPass3.Name = "btnPass3"
        Me.btnPass3.Size = New System.Drawing.Size(110, 30)
        Me.btnPass3.TabIndex = 2
        Me.btnPass3.Text = "三塁走者へ..."
        Me.btnPass3.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.AutoSize = True
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClear.Location = New System.Drawing.Point(400, 399)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(85, 32)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "やり直し"
        '
        'Picture
        '
        Me.Picture.Controls.Add(Me.rab15)
        Me.Picture.Controls.Add(Me.lbl21)
        Me.Picture.Controls.Add(Me.rab14)
        Me.Picture.Controls.Add(Me.lbl14)
        Me.Picture.Controls.Add(Me.rab19)
        Me.Picture.Controls.Add(Me.rab20)
        Me.Picture.Controls.Add(Me.lbl20)
        Me.Picture.Controls.Add(Me.rab17)
        Me.Picture.Controls.Add(Me.rab8)
        Me.Picture.Controls.Add(Me.rab12)
        Me.Picture.Controls.Add(Me.rab13)
        Me.Picture.Controls.Add(Me.rab7)
        Me.Picture.Controls.Add(Me.rab9)
        Me.Picture.Controls.Add(Me.rab10)
        Me.Picture.Controls.Add(Me.rab6)
        Me.Picture.Controls.Add(Me.rab4)
        Me.Picture.Controls.Add(Me.rab11)
        Me.Picture.Controls.Add(Me.rab5)
        Me.Picture.Controls.Add(Me.rab2)
        Me.Picture.Controls.Add(Me.lbl2)
        Me.Picture.Controls.Add(Me.rabBatter)
        Me.Picture.Controls.Add(Me.rab1)
        Me.Picture.Controls.Add(Me.rab3)
        Me.Picture.Controls.Add(Me.lbl1)
        Me.Picture.Controls.Add(Me.lbl3)
        Me.Picture.Controls.Add(Me.lbl4)
        Me.Picture.Controls.Add(Me.lbl5)
        Me.Picture.Controls.Add(Me.lbl6)
        Me.Picture.Controls.Add(Me.lbl9)
        Me.Picture.Controls.Add(Me.lbl8)
        Me.Picture.Controls.Add(Me.lbl7)
        Me.Picture.Controls.Add(Me.lbl11)
        Me.Picture.Controls.Add(Me.lbl10)
        Me.Picture.Controls.Add(Me.lbl13)
        Me.Picture.Controls.Add(Me.lbl12)
        Me.Picture.Controls.Add(Me.rab16)
        Me.Picture.Controls.Add(Me.rab18)
        Me.Picture.Controls.Add(Me.lbl17)
        Me.Picture.Controls.Add(Me.lbl19)
        Me.Picture.Controls.Add(Me.lbl18)
        Me.Picture.Controls.Add(Me.lbl16)
        Me.Picture.Image = CType(resources.GetObject("Picture.Image"), System.Drawing.Image)
        Me.Picture.Location = New System.Drawing.Point(7, 18)
        Me.Picture.Name = "Picture"
        Me.Picture.Size = New System.Drawing.Size(480, 416)
        Me.Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture.TabIndex = 0
        Me.Picture.TabStop = False
        '
        'rab15
        '
        Me.rab15.AutoSize = True
        Me.rab15.BackColor = System.Drawing.Color.Transparent
        Me.rab15.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab15.Location = New System.Drawing.Point(420, 180)
        Me.rab15.Name = "rab15"
        Me.rab15.Size = New System.Drawing.Size(14, 13)
        Me.rab15.TabIndex = 15
        Me.rab15.Tag = "15"
        Me.rab15.UseVisualStyleBackColor = False
        '
        'lbl21
        '
        Me.lbl21.BackColor = System.Drawing.Color.Transparent
        Me.lbl21.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl21.Location = New System.Drawing.Point(398, 164)
        Me.lbl21.Name = "lbl21"
        Me.lbl21.Size = New System.Drawing.Size(70, 48)
        Me.lbl21.TabIndex = 21
        Me.lbl21.Text = "ライト線"
        Me.lbl21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rab14
        '
        Me.rab14.AutoSize = True
        Me.rab14.BackColor = System.Drawing.Color.Transparent
        Me.rab14.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab14.Location = New System.Drawing.Point(45, 180)
        Me.rab14.Name = "rab14"
        Me.rab14.Size = New System.Drawing.Size(14, 13)
        Me.rab14.TabIndex = 14
        Me.rab14.Tag = "14"
        Me.rab14.UseVisualStyleBackColor = False
        '
        'lbl14
        '
        Me.lbl14.BackColor = System.Drawing.Color.Transparent
        Me.lbl14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl14.Location = New System.Drawing.Point(13, 164)
        Me.lbl14.Name = "lbl14"
        Me.lbl14.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lbl14.Size = New System.Drawing.Size(72, 48)
        Me.lbl14.TabIndex = 21
        Me.lbl14.Text = "レフト線"
        Me.lbl14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rab19
        '
        Me.rab19.AutoSize = True
        Me.rab19.BackColor = System.Drawing.Color.Transparent
        Me.rab19.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.rab19.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab19.Location = New System.Drawing.Point(115, 35)
        Me.rab19.Name = "rab19"
        Me.rab19.Size = New System.Drawing.Size(14, 13)
        Me.rab19.TabIndex = 19
        Me.rab19.Tag = "19"
        Me.rab19.UseVisualStyleBackColor = False
        '
        'rab20
        '
        Me.rab20.AutoSize = True
        Me.rab20.BackColor = System.Drawing.Color.Transparent
        Me.rab20.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rab20.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab20.Location = New System.Drawing.Point(350, 35)
        Me.rab20.Name = "rab20"
        Me.rab20.Size = New System.Drawing.Size(14, 13)
        Me.rab20.TabIndex = 20
        Me.rab20.Tag = "20"
        Me.rab20.UseVisualStyleBackColor = False
        '
        'lbl20
        '
        Me.lbl20.BackColor = System.Drawing.Color.Transparent
        Me.lbl20.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl20.Location = New System.Drawing.Point(330, 2)
        Me.lbl20.Name = "lbl20"
        Me.lbl20.Size = New System.Drawing.Size(104, 52)
        Me.lbl20.TabIndex = 5
        Me.lbl20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rab17
        '
        Me.rab17.AutoSize = True
        Me.rab17.BackColor = System.Drawing.Color.Transparent
        Me.rab17.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rab17.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab17.Location = New System.Drawing.Point(234, 4)
        Me.rab17.Name = "rab17"
        Me.rab17.Size = New System.Drawing.Size(14, 13)
        Me.rab17.TabIndex = 17
        Me.rab17.Tag = "17"
        Me.rab17.UseVisualStyleBackColor = False
        '
        'rab8
        '
        Me.rab8.AutoSize = True
        Me.rab8.BackColor = System.Drawing.Color.Transparent
        Me.rab8.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab8.Location = New System.Drawing.Point(234, 71)
        Me.rab8.Name = "rab8"
        Me.rab8.Size = New System.Drawing.Size(14, 13)
        Me.rab8.TabIndex = 8
        Me.rab8.Tag = "8"
        Me.rab8.UseVisualStyleBackColor = False
        '
        'rab12
        '
        Me.rab12.AutoSize = True
        Me.rab12.BackColor = System.Drawing.Color.Transparent
        Me.rab12.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab12.Location = New System.Drawing.Point(153, 95)
        Me.rab12.Name = "rab12"
        Me.rab12.Size = New System.Drawing.Size(14, 13)
        Me.rab12.TabIndex = 12
        Me.rab12.Tag = "12"
        Me.rab12.UseVisualStyleBackColor = False
        '
        'rab13
        '
        Me.rab13.AutoSize = True
        Me.rab13.BackColor = System.Drawing.Color.Transparent
        Me.rab13.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab13.Location = New System.Drawing.Point(313, 95)
        Me.rab13.Name = "rab13"
        Me.rab13.Size = New System.Drawing.Size(14, 13)
        Me.rab13.TabIndex = 13
        Me.rab13.Tag = "13"
        Me.rab13.UseVisualStyleBackColor = False
        '
        'rab7
        '
        Me.rab7.AutoSize = True
        Me.rab7.BackColor = System.Drawing.Color.Transparent
        Me.rab7.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab7.Location = New System.Drawing.Point(95, 140)
        Me.rab7.Name = "rab7"
        Me.rab7.Size = New System.Drawing.Size(14, 13)
        Me.rab7.TabIndex = 7
        Me.rab7.Tag = "7"
        Me.rab7.UseVisualStyleBackColor = False
        '
        'rab9
        '
        Me.rab9.AutoSize = True
        Me.rab9.BackColor = System.Drawing.Color.Transparent
        Me.rab9.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab9.Location = New System.Drawing.Point(370, 140)
        Me.rab9.Name = "rab9"
        Me.rab9.Size = New System.Drawing.Size(14, 13)
        Me.rab9.TabIndex = 9
        Me.rab9.Tag = "9"
        Me.rab9.UseVisualStyleBackColor = False
        '
        'rab10
        '
        Me.rab10.AutoSize = True
        Me.rab10.BackColor = System.Drawing.Color.Transparent
        Me.rab10.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab10.Location = New System.Drawing.Point(138, 209)
        Me.rab10.Name = "rab10"
        Me.rab10.Size = New System.Drawing.Size(14, 13)
        Me.rab10.TabIndex = 10
        Me.rab10.Tag = "10"
        Me.rab10.UseVisualStyleBackColor = False
        '
        'rab6
        '
        Me.rab6.AutoSize = True
        Me.rab6.BackColor = System.Drawing.Color.Transparent
        Me.rab6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rab6.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab6.Location = New System.Drawing.Point(186, 190)
        Me.rab6.Name = "rab6"
        Me.rab6.Size = New System.Drawing.Size(14, 13)
        Me.rab6.TabIndex = 6
        Me.rab6.Tag = "6"
        Me.rab6.UseVisualStyleBackColor = False
        '
        'rab4
        '
        Me.rab4.AutoSize = True
        Me.rab4.BackColor = System.Drawing.Color.Transparent
        Me.rab4.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab4.Location = New System.Drawing.Point(280, 190)
        Me.rab4.Name = "rab4"
        Me.rab4.Size = New System.Drawing.Size(14, 13)
        Me.rab4.TabIndex = 4
        Me.rab4.Tag = "4"
        Me.rab4.UseVisualStyleBackColor = False
        '
        'rab11
        '
        Me.rab11.AutoSize = True
        Me.rab11.BackColor = System.Drawing.Color.Transparent
        Me.rab11.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab11.Location = New System.Drawing.Point(330, 209)
        Me.rab11.Name = "rab11"
        Me.rab11.Size = New System.Drawing.Size(14, 13)
        Me.rab11.TabIndex = 11
        Me.rab11.Tag = "11"
        Me.rab11.UseVisualStyleBackColor = False
        '
        'rab5
        '
        Me.rab5.AutoSize = True
        Me.rab5.BackColor = System.Drawing.Color.Transparent
        Me.rab5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rab5.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab5.Location = New System.Drawing.Point(150, 272)
        Me.rab5.Name = "rab5"
        Me.rab5.Size = New System.Drawing.Size(14, 13)
        Me.rab5.TabIndex = 5
        Me.rab5.Tag = "5"
        Me.rab5.UseVisualStyleBackColor = False
        '
        'rab2
        '
        Me.rab2.AutoSize = True
        Me.rab2.BackColor = System.Drawing.Color.Transparent
        Me.rab2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rab2.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab2.Location = New System.Drawing.Point(234, 400)
        Me.rab2.Name = "rab2"
        Me.rab2.Size = New System.Drawing.Size(14, 13)
        Me.rab2.TabIndex = 2
        Me.rab2.Tag = "2"
        Me.rab2.UseVisualStyleBackColor = False
        '
        'lbl2
        '
        Me.lbl2.BackColor = System.Drawing.Color.Transparent
        Me.lbl2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.Location = New System.Drawing.Point(221, 365)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lbl2.Size = New System.Drawing.Size(40, 47)
        Me.lbl2.TabIndex = 5
        Me.lbl2.Text = "２"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rabBatter
        '
        Me.rabBatter.BackColor = System.Drawing.Color.Transparent
        Me.rabBatter.Cursor = System.Windows.Forms.Cursors.Default
        Me.rabBatter.Location = New System.Drawing.Point(234, 374)
        Me.rabBatter.Name = "rabBatter"
        Me.rabBatter.Size = New System.Drawing.Size(12, 12)
        Me.rabBatter.TabIndex = 0
        Me.rabBatter.UseVisualStyleBackColor = False
        Me.rabBatter.Visible = False
        '
        'rab1
        '
        Me.rab1.AutoSize = True
        Me.rab1.BackColor = System.Drawing.Color.Transparent
        Me.rab1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rab1.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab1.Location = New System.Drawing.Point(234, 280)
        Me.rab1.Name = "rab1"
        Me.rab1.Size = New System.Drawing.Size(14, 13)
        Me.rab1.TabIndex = 1
        Me.rab1.Tag = "1"
        Me.rab1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rab1.UseVisualStyleBackColor = False
        '
        'rab3
        '
        Me.rab3.AutoSize = True
        Me.rab3.BackColor = System.Drawing.Color.Transparent
        Me.rab3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rab3.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab3.Location = New System.Drawing.Point(318, 272)
        Me.rab3.Name = "rab3"
        Me.rab3.Size = New System.Drawing.Size(14, 13)
        Me.rab3.TabIndex = 3
        Me.rab3.Tag = "3"
        Me.rab3.UseVisualStyleBackColor = False
        '
        'lbl1
        '
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl1.Location = New System.Drawing.Point(221, 262)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(40, 56)
        Me.lbl1.TabIndex = 5
        Me.lbl1.Text = "１"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.Color.Transparent
        Me.lbl3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl3.Location = New System.Drawing.Point(303, 253)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lbl3.Size = New System.Drawing.Size(42, 64)
        Me.lbl3.TabIndex = 5
        Me.lbl3.Text = "３"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl4
        '
        Me.lbl4.BackColor = System.Drawing.Color.Transparent
        Me.lbl4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl4.Location = New System.Drawing.Point(254, 172)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Padding = New System.Windows.Forms.Padding(0, 0, 7, 0)
        Me.lbl4.Size = New System.Drawing.Size(51, 57)
        Me.lbl4.TabIndex = 5
        Me.lbl4.Text = "４"
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl5
        '
        Me.lbl5.BackColor = System.Drawing.Color.Transparent
        Me.lbl5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl5.Location = New System.Drawing.Point(136, 253)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lbl5.Size = New System.Drawing.Size(42, 64)
        Me.lbl5.TabIndex = 5
        Me.lbl5.Text = "５"
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl6
        '
        Me.lbl6.BackColor = System.Drawing.Color.Transparent
        Me.lbl6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl6.Location = New System.Drawing.Point(171, 172)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Padding = New System.Windows.Forms.Padding(13, 0, 0, 0)
        Me.lbl6.Size = New System.Drawing.Size(51, 57)
        Me.lbl6.TabIndex = 5
        Me.lbl6.Text = "６"
        '
        'lbl9
        '
        Me.lbl9.BackColor = System.Drawing.Color.Transparent
        Me.lbl9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl9.Location = New System.Drawing.Point(344, 118)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lbl9.Size = New System.Drawing.Size(64, 60)
        Me.lbl9.TabIndex = 5
        Me.lbl9.Text = "９"
        Me.lbl9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl8
        '
        Me.lbl8.BackColor = System.Drawing.Color.Transparent
        Me.lbl8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl8.Location = New System.Drawing.Point(199, 43)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
        Me.lbl8.Size = New System.Drawing.Size(82, 96)
        Me.lbl8.TabIndex = 5
        Me.lbl8.Text = "８"
        Me.lbl8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl7
        '
        Me.lbl7.BackColor = System.Drawing.Color.Transparent
        Me.lbl7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl7.Location = New System.Drawing.Point(70, 118)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lbl7.Size = New System.Drawing.Size(64, 60)
        Me.lbl7.TabIndex = 5
        Me.lbl7.Text = "７"
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl11
        '
        Me.lbl11.BackColor = System.Drawing.Color.Transparent
        Me.lbl11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl11.Location = New System.Drawing.Point(300, 193)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(108, 40)
        Me.lbl11.TabIndex = 5
        Me.lbl11.Text = "一・二塁間"
        Me.lbl11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl10
        '
        Me.lbl10.BackColor = System.Drawing.Color.Transparent
        Me.lbl10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl10.Location = New System.Drawing.Point(92, 193)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(80, 50)
        Me.lbl10.TabIndex = 5
        Me.lbl10.Text = "三遊間"
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl13
        '
        Me.lbl13.BackColor = System.Drawing.Color.Transparent
        Me.lbl13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl13.Location = New System.Drawing.Point(291, 65)
        Me.lbl13.Name = "lbl13"
        Me.lbl13.Padding = New System.Windows.Forms.Padding(0, 16, 0, 0)
        Me.lbl13.Size = New System.Drawing.Size(70, 75)
        Me.lbl13.TabIndex = 5
        Me.lbl13.Text = "右中間"
        Me.lbl13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl12
        '
        Me.lbl12.BackColor = System.Drawing.Color.Transparent
        Me.lbl12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl12.Location = New System.Drawing.Point(123, 65)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Padding = New System.Windows.Forms.Padding(0, 16, 0, 0)
        Me.lbl12.Size = New System.Drawing.Size(70, 75)
        Me.lbl12.TabIndex = 5
        Me.lbl12.Text = "左中間"
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rab16
        '
        Me.rab16.AutoSize = True
        Me.rab16.BackColor = System.Drawing.Color.Transparent
        Me.rab16.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.rab16.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab16.Location = New System.Drawing.Point(32, 100)
        Me.rab16.Name = "rab16"
        Me.rab16.Size = New System.Drawing.Size(14, 13)
        Me.rab16.TabIndex = 16
        Me.rab16.Tag = "16"
        Me.rab16.UseVisualStyleBackColor = False
        '
        'rab18
        '
        Me.rab18.AutoSize = True
        Me.rab18.BackColor = System.Drawing.Color.Transparent
        Me.rab18.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rab18.Cursor = System.Windows.Forms.Cursors.Default
        Me.rab18.Location = New System.Drawing.Point(434, 100)
        Me.rab18.Name = "rab18"
        Me.rab18.Size = New System.Drawing.Size(14, 13)
        Me.rab18.TabIndex = 18
        Me.rab18.Tag = "18"
        Me.rab18.UseVisualStyleBackColor = False
        '
        'lbl17
        '
        Me.lbl17.BackColor = System.Drawing.Color.Transparent
        Me.lbl17.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl17.Location = New System.Drawing.Point(155, 0)
        Me.lbl17.Name = "lbl17"
        Me.lbl17.Size = New System.Drawing.Size(170, 24)
        Me.lbl17.TabIndex = 5
        Me.lbl17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl19
        '
        Me.lbl19.BackColor = System.Drawing.Color.Transparent
        Me.lbl19.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl19.Location = New System.Drawing.Point(40, 2)
        Me.lbl19.Name = "lbl19"
        Me.lbl19.Size = New System.Drawing.Size(104, 52)
        Me.lbl19.TabIndex = 5
        Me.lbl19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl18
        '
        Me.lbl18.BackColor = System.Drawing.Color.Transparent
        Me.lbl18.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl18.Location = New System.Drawing.Point(420, 60)
        Me.lbl18.Name = "lbl18"
        Me.lbl18.Size = New System.Drawing.Size(58, 59)
        Me.lbl18.TabIndex = 5
        Me.lbl18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl16
        '
        Me.lbl16.BackColor = System.Drawing.Color.Transparent
        Me.lbl16.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl16.Location = New System.Drawing.Point(1, 60)
        Me.lbl16.Name = "lbl16"
        Me.lbl16.Size = New System.Drawing.Size(58, 59)
        Me.lbl16.TabIndex = 5
        Me.lbl16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'grpFair
        '
        Me.grpFair.Controls.Add(Me.rabFoul)
        Me.grpFair.Controls.Add(Me.rabFair)
        Me.grpFair.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpFair.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.grpFair.Location = New System.Drawing.Point(306, 466)
        Me.grpFair.Name = "grpFair"
        Me.grpFair.Size = New System.Drawing.Size(195, 52)
        Me.grpFair.TabIndex = 5
        Me.grpFair.TabStop = False
        Me.grpFair.Text = "フェア/ファウル"
        '
        'rabFoul
        '
        Me.rabFoul.AutoSize = True
        Me.rabFoul.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabFoul.Location = New System.Drawing.Point(104, 21)
        Me.rabFoul.Name = "rabFoul"
        Me.rabFoul.Size = New System.Drawing.Size(67, 19)
        Me.rabFoul.TabIndex = 1
        Me.rabFoul.Text = "ファウル"
        '
        'rabFair
        '
        Me.rabFair.AutoSize = True
        Me.rabFair.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabFair.Location = New System.Drawing.Point(26, 21)
        Me.rabFair.Name = "rabFair"
        Me.rabFair.Size = New System.Drawing.Size(55, 19)
        Me.rabFair.TabIndex = 0
        Me.rabFair.Text = "フェア"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(437, 524)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(108, 32)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "確定"
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 558)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbMessage, Me.StatusBarPanel3, Me.sbStatus})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(662, 22)
        Me.StatusBar.SizingGrip = False
        Me.StatusBar.TabIndex = 12
        Me.StatusBar.Text = "StatusBar1"
        '
        'sbMessage
        '
        Me.sbMessage.Name = "sbMessage"
        Me.sbMessage.Text = "送球があった場合は、送球先の野手を選択してください。"
        Me.sbMessage.Width = 384
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel3.MinWidth = 0
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 6
        '
        'sbStatus
        '
        Me.sbStatus.Name = "sbStatus"
        Me.sbStatus.Width = 270
        '
        'KakeenForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(662, 580)
        Me.Controls.Add(Me.grpFair)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.txtCmd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpLine)
        Me.Controls.Add(Me.grpResult)
        Me.Controls.Add(Me.grpPosition)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KakeenForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "カキーン入力"
        Me.grpLine.ResumeLayout(False)
        Me.grpLine.PerformLayout()
        Me.grpResult.ResumeLayout(False)
        Me.grpResult.PerformLayout()
        CType(Me.picOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSyuturui, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAnda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPosition.ResumeLayout(False)
        Me.grpPosition.PerformLayout()
        Me.grpTouchOut.ResumeLayout(False)
        Me.grpTouchOut.PerformLayout()
        Me.grpError.ResumeLayout(False)
        Me.grpError.PerformLayout()
        Me.pnlPass.ResumeLayout(False)
        Me.pnlPass.PerformLayout()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture.ResumeLayout(False)
        Me.Picture.PerformLayout()
        Me.grpFair.ResumeLayout(False)
        Me.grpFair.PerformLayout()
        CType(Me.sbMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
