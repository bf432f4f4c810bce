<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GameInfoForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GameInfoForm))
        Me.cboTaikai = New System.Windows.Forms.ComboBox()
        Me.grpGameInfo = New System.Windows.Forms.GroupBox()
        Me.txtRequireHour = New System.Windows.Forms.TextBox()
        Me.nudStartHour = New System.Windows.Forms.NumericUpDown()
        Me.dtpKaisaibi = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboKaisen = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudStartMinute = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.nudEndHour = New System.Windows.Forms.NumericUpDown()
        Me.nudEndMinute = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtRequireMinute = New System.Windows.Forms.TextBox()
        Me.cboLocation = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboState = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboWeather = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboWind = New System.Windows.Forms.ComboBox()
        Me.txtAudience = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboHomeUmpire = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboBaseUmpire1 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cboBaseUmpire2 = New System.Windows.Forms.ComboBox()
        Me.cboBaseUmpire3 = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cboRightUmpire = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cboLeftUmpire = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cboBroadCast = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cboScorer = New System.Windows.Forms.ComboBox()
        Me.txtKaisenLabel = New System.Windows.Forms.TextBox()
        Me.txtTaikaiLabel = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboFirstTeam = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFirstManager = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboLastTeam = New System.Windows.Forms.ComboBox()
        Me.txtLastManager = New System.Windows.Forms.TextBox()
        Me.rabOurTeam1 = New System.Windows.Forms.RadioButton()
        Me.rabOurTeam2 = New System.Windows.Forms.RadioButton()
        Me.grpVSCard = New System.Windows.Forms.GroupBox()
        Me.cboManager = New System.Windows.Forms.ComboBox()
        Me.grpGameInfo.SuspendLayout()
        CType(Me.nudStartHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVSCard.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboTaikai
        '
        Me.cboTaikai.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTaikai.Location = New System.Drawing.Point(116, 37)
        Me.cboTaikai.Name = "cboTaikai"
        Me.cboTaikai.Size = New System.Drawing.Size(315, 27)
        Me.cboTaikai.TabIndex = 0
        Me.cboTaikai.Text = "１２３４５６７８９０１２３４５６７８９０"
        '
        'grpGameInfo
        '
        Me.grpGameInfo.AutoSize = True
        Me.grpGameInfo.Controls.Add(Me.txtRequireHour)
        Me.grpGameInfo.Controls.Add(Me.nudStartHour)
        Me.grpGameInfo.Controls.Add(Me.dtpKaisaibi)
        Me.grpGameInfo.Controls.Add(Me.Label1)
        Me.grpGameInfo.Controls.Add(Me.cboTaikai)
        Me.grpGameInfo.Controls.Add(Me.cboKaisen)
        Me.grpGameInfo.Controls.Add(Me.Label7)
        Me.grpGameInfo.Controls.Add(Me.Label8)
        Me.grpGameInfo.Controls.Add(Me.Label9)
        Me.grpGameInfo.Controls.Add(Me.nudStartMinute)
        Me.grpGameInfo.Controls.Add(Me.Label10)
        Me.grpGameInfo.Controls.Add(Me.Label11)
        Me.grpGameInfo.Controls.Add(Me.nudEndHour)
        Me.grpGameInfo.Controls.Add(Me.nudEndMinute)
        Me.grpGameInfo.Controls.Add(Me.Label12)
        Me.grpGameInfo.Controls.Add(Me.Label13)
        Me.grpGameInfo.Controls.Add(Me.Label14)
        Me.grpGameInfo.Controls.Add(Me.Label15)
        Me.grpGameInfo.Controls.Add(Me.Label16)
        Me.grpGameInfo.Controls.Add(Me.txtRequireMinute)
        Me.grpGameInfo.Controls.Add(Me.cboLocation)
        Me.grpGameInfo.Controls.Add(Me.Label17)
        Me.grpGameInfo.Controls.Add(Me.Label18)
        Me.grpGameInfo.Controls.Add(Me.cboState)
        Me.grpGameInfo.Controls.Add(Me.Label19)
        Me.grpGameInfo.Controls.Add(Me.cboWeather)
        Me.grpGameInfo.Controls.Add(Me.Label20)
        Me.grpGameInfo.Controls.Add(Me.Label21)
        Me.grpGameInfo.Controls.Add(Me.cboWind)
        Me.grpGameInfo.Controls.Add(Me.txtAudience)
        Me.grpGameInfo.Controls.Add(Me.Label22)
        Me.grpGameInfo.Controls.Add(Me.Label23)
        Me.grpGameInfo.Controls.Add(Me.cboHomeUmpire)
        Me.grpGameInfo.Controls.Add(Me.Label24)
        Me.grpGameInfo.Controls.Add(Me.cboBaseUmpire1)
        Me.grpGameInfo.Controls.Add(Me.Label25)
        Me.grpGameInfo.Controls.Add(Me.cboBaseUmpire2)
        Me.grpGameInfo.Controls.Add(Me.cboBaseUmpire3)
        Me.grpGameInfo.Controls.Add(Me.Label26)
        Me.grpGameInfo.Controls.Add(Me.cboRightUmpire)
        Me.grpGameInfo.Controls.Add(Me.Label27)
        Me.grpGameInfo.Controls.Add(Me.cboLeftUmpire)
        Me.grpGameInfo.Controls.Add(Me.Label28)
        Me.grpGameInfo.Controls.Add(Me.Label29)
        Me.grpGameInfo.Controls.Add(Me.cboBroadCast)
        Me.grpGameInfo.Controls.Add(Me.Label30)
        Me.grpGameInfo.Controls.Add(Me.cboScorer)
        Me.grpGameInfo.Controls.Add(Me.txtKaisenLabel)
        Me.grpGameInfo.Controls.Add(Me.txtTaikaiLabel)
        Me.grpGameInfo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpGameInfo.ForeColor = System.Drawing.Color.FromArgb(0, 85, 231)
        Me.grpGameInfo.Location = New System.Drawing.Point(8, 194)
        Me.grpGameInfo.Name = "grpGameInfo"
        Me.grpGameInfo.Size = New System.Drawing.Size(733, 360)
        Me.grpGameInfo.TabIndex = 1
        Me.grpGameInfo.TabStop = False
        Me.grpGameInfo.Text = "試合情報"
        '
        'txtRequireHour
        '
        Me.txtRequireHour.Enabled = False
        Me.txtRequireHour.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRequireHour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtRequireHour.Location = New System.Drawing.Point(469, 127)
        Me.txtRequireHour.Name = "txtRequireHour"
        Me.txtRequireHour.Size = New System.Drawing.Size(28, 26)
        Me.txtRequireHour.TabIndex = 9
        Me.txtRequireHour.Text = "0"
        Me.txtRequireHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudStartHour
        '
        Me.nudStartHour.AutoSize = True
        Me.nudStartHour.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudStartHour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nudStartHour.Location = New System.Drawing.Point(199, 97)
        Me.nudStartHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudStartHour.Name = "nudStartHour"
        Me.nudStartHour.Size = New System.Drawing.Size(50, 26)
        Me.nudStartHour.TabIndex = 5
        Me.nudStartHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dtpKaisaibi
        '
        Me.dtpKaisaibi.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpKaisaibi.Location = New System.Drawing.Point(116, 68)
        Me.dtpKaisaibi.Name = "dtpKaisaibi"
        Me.dtpKaisaibi.Size = New System.Drawing.Size(165, 26)
        Me.dtpKaisaibi.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(49, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "大会名:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboKaisen
        '
        Me.cboKaisen.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKaisen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboKaisen.Location = New System.Drawing.Point(494, 37)
        Me.cboKaisen.Name = "cboKaisen"
        Me.cboKaisen.Size = New System.Drawing.Size(107, 27)
        Me.cboKaisen.TabIndex = 2
        Me.cboKaisen.Text = "準々決勝"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(49, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 16)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "開催日:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(116, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "試合開始:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(254, 103)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "時"
        '
        'nudStartMinute
        '
        Me.nudStartMinute.AutoSize = True
        Me.nudStartMinute.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudStartMinute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nudStartMinute.Location = New System.Drawing.Point(285, 97)
        Me.nudStartMinute.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudStartMinute.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.nudStartMinute.Name = "nudStartMinute"
        Me.nudStartMinute.Size = New System.Drawing.Size(50, 26)
        Me.nudStartMinute.TabIndex = 6
        Me.nudStartMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(339, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "分"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(116, 131)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "試合終了:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nudEndHour
        '
        Me.nudEndHour.AutoSize = True
        Me.nudEndHour.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudEndHour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nudEndHour.Location = New System.Drawing.Point(199, 126)
        Me.nudEndHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudEndHour.Name = "nudEndHour"
        Me.nudEndHour.Size = New System.Drawing.Size(50, 26)
        Me.nudEndHour.TabIndex = 7
        Me.nudEndHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudEndMinute
        '
        Me.nudEndMinute.AutoSize = True
        Me.nudEndMinute.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudEndMinute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nudEndMinute.Location = New System.Drawing.Point(285, 127)
        Me.nudEndMinute.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudEndMinute.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.nudEndMinute.Name = "nudEndMinute"
        Me.nudEndMinute.Size = New System.Drawing.Size(50, 26)
        Me.nudEndMinute.TabIndex = 8
        Me.nudEndMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(339, 133)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "分"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(254, 132)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "時"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(381, 133)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 16)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "所要時間:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(579, 134)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 16)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "分"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(501, 133)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "時間"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRequireMinute
        '
        Me.txtRequireMinute.Enabled = False
        Me.txtRequireMinute.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRequireMinute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtRequireMinute.Location = New System.Drawing.Point(547, 128)
        Me.txtRequireMinute.Name = "txtRequireMinute"
        Me.txtRequireMinute.Size = New System.Drawing.Size(28, 26)
        Me.txtRequireMinute.TabIndex = 10
        Me.txtRequireMinute.Text = "0"
        Me.txtRequireMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboLocation
        '
        Me.cboLocation.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboLocation.Location = New System.Drawing.Point(117, 171)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Size = New System.Drawing.Size(315, 27)
        Me.cboLocation.TabIndex = 11
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(49, 176)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 16)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "球場名:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(455, 176)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 16)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "球場状態:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboState
        '
        Me.cboState.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboState.Items.AddRange(New Object() {"優", "良", "可", "不可"})
        Me.cboState.Location = New System.Drawing.Point(537, 171)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(138, 27)
        Me.cboState.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(65, 208)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 16)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "天候:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboWeather
        '
        Me.cboWeather.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboWeather.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboWeather.Items.AddRange(New Object() {"快晴", "晴", "曇り", "小雨", "雨"})
        Me.cboWeather.Location = New System.Drawing.Point(117, 203)
        Me.cboWeather.Name = "cboWeather"
        Me.cboWeather.Size = New System.Drawing.Size(130, 27)
        Me.cboWeather.TabIndex = 13
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(485, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 16)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "観衆:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(266, 208)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 16)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "風向:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboWind
        '
        Me.cboWind.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboWind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboWind.Items.AddRange(New Object() {"無風", "北", "北東", "東", "南東", "南", "南西", "西", "北西"})
        Me.cboWind.Location = New System.Drawing.Point(320, 202)
        Me.cboWind.Name = "cboWind"
        Me.cboWind.Size = New System.Drawing.Size(111, 27)
        Me.cboWind.TabIndex = 14
        '
        'txtAudience
        '
        Me.txtAudience.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAudience.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtAudience.Location = New System.Drawing.Point(537, 203)
        Me.txtAudience.Name = "txtAudience"
        Me.txtAudience.Size = New System.Drawing.Size(103, 26)
        Me.txtAudience.TabIndex = 15
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(645, 208)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 16)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "人"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(67, 249)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 16)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "主審:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboHomeUmpire
        '
        Me.cboHomeUmpire.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHomeUmpire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboHomeUmpire.Location = New System.Drawing.Point(117, 246)
        Me.cboHomeUmpire.Name = "cboHomeUmpire"
        Me.cboHomeUmpire.Size = New System.Drawing.Size(138, 27)
        Me.cboHomeUmpire.TabIndex = 16
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(50, 280)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 16)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "塁審①:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboBaseUmpire1
        '
        Me.cboBaseUmpire1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboBaseUmpire1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBaseUmpire1.Location = New System.Drawing.Point(117, 277)
        Me.cboBaseUmpire1.Name = "cboBaseUmpire1"
        Me.cboBaseUmpire1.Size = New System.Drawing.Size(138, 27)
        Me.cboBaseUmpire1.TabIndex = 19
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(272, 280)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 16)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "塁審②:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboBaseUmpire2
        '
        Me.cboBaseUmpire2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboBaseUmpire2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBaseUmpire2.Location = New System.Drawing.Point(340, 277)
        Me.cboBaseUmpire2.Name = "cboBaseUmpire2"
        Me.cboBaseUmpire2.Size = New System.Drawing.Size(138, 27)
        Me.cboBaseUmpire2.TabIndex = 20
        '
        'cboBaseUmpire3
        '
        Me.cboBaseUmpire3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboBaseUmpire3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBaseUmpire3.Location = New System.Drawing.Point(566, 277)
        Me.cboBaseUmpire3.Name = "cboBaseUmpire3"
        Me.cboBaseUmpire3.Size = New System.Drawing.Size(136, 27)
        Me.cboBaseUmpire3.TabIndex = 21
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(499, 280)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(59, 16)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "塁審③:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboRightUmpire
        '
        Me.cboRightUmpire.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboRightUmpire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboRightUmpire.Location = New System.Drawing.Point(566, 246)
        Me.cboRightUmpire.Name = "cboRightUmpire"
        Me.cboRightUmpire.Size = New System.Drawing.Size(136, 27)
        Me.cboRightUmpire.TabIndex = 18
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(499, 249)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(59, 16)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "線塁右:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboLeftUmpire
        '
        Me.cboLeftUmpire.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboLeftUmpire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboLeftUmpire.Location = New System.Drawing.Point(340, 246)
        Me.cboLeftUmpire.Name = "cboLeftUmpire"
        Me.cboLeftUmpire.Size = New System.Drawing.Size(138, 27)
        Me.cboLeftUmpire.TabIndex = 17
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(272, 249)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(59, 16)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "線塁左:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(50, 310)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(59, 16)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "放送者:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboBroadCast
        '
        Me.cboBroadCast.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboBroadCast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboBroadCast.Location = New System.Drawing.Point(117, 308)
        Me.cboBroadCast.Name = "cboBroadCast"
        Me.cboBroadCast.Size = New System.Drawing.Size(138, 27)
        Me.cboBroadCast.TabIndex = 22
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(272, 310)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(59, 16)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "記録者:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboScorer
        '
        Me.cboScorer.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboScorer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboScorer.Location = New System.Drawing.Point(340, 308)
        Me.cboScorer.Name = "cboScorer"
        Me.cboScorer.Size = New System.Drawing.Size(138, 27)
        Me.cboScorer.TabIndex = 23
        '
        'txtKaisenLabel
        '
        Me.txtKaisenLabel.Enabled = False
        Me.txtKaisenLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisenLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtKaisenLabel.Location = New System.Drawing.Point(603, 38)
        Me.txtKaisenLabel.Name = "txtKaisenLabel"
        Me.txtKaisenLabel.Size = New System.Drawing.Size(58, 26)
        Me.txtKaisenLabel.TabIndex = 3
        Me.txtKaisenLabel.Text = " 回戦"
        '
        'txtTaikaiLabel
        '
        Me.txtTaikaiLabel.Enabled = False
        Me.txtTaikaiLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTaikaiLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTaikaiLabel.Location = New System.Drawing.Point(434, 38)
        Me.txtTaikaiLabel.Name = "txtTaikaiLabel"
        Me.txtTaikaiLabel.Size = New System.Drawing.Size(58, 26)
        Me.txtTaikaiLabel.TabIndex = 1
        Me.txtTaikaiLabel.Text = "大会"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(30, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "先攻チーム:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(518, 564)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 40)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "確定"
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(631, 564)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 40)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        '
        'cboFirstTeam
        '
        Me.cboFirstTeam.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboFirstTeam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboFirstTeam.Location = New System.Drawing.Point(121, 32)
        Me.cboFirstTeam.Name = "cboFirstTeam"
        Me.cboFirstTeam.Size = New System.Drawing.Size(270, 27)
        Me.cboFirstTeam.TabIndex = 0
        Me.cboFirstTeam.Text = "１２３４５６７８９０１２３４５"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(37, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "先攻監督:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFirstManager
        '
        Me.txtFirstManager.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFirstManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFirstManager.Location = New System.Drawing.Point(121, 62)
        Me.txtFirstManager.Name = "txtFirstManager"
        Me.txtFirstManager.Size = New System.Drawing.Size(130, 26)
        Me.txtFirstManager.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(37, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "後攻監督:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(30, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "後攻チーム:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboLastTeam
        '
        Me.cboLastTeam.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboLastTeam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboLastTeam.Location = New System.Drawing.Point(121, 97)
        Me.cboLastTeam.Name = "cboLastTeam"
        Me.cboLastTeam.Size = New System.Drawing.Size(270, 27)
        Me.cboLastTeam.TabIndex = 3
        '
        'txtLastManager
        '
        Me.txtLastManager.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLastManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLastManager.Location = New System.Drawing.Point(121, 127)
        Me.txtLastManager.Name = "txtLastManager"
        Me.txtLastManager.Size = New System.Drawing.Size(130, 26)
        Me.txtLastManager.TabIndex = 5
        '
        'rabOurTeam1
        '
        Me.rabOurTeam1.AutoSize = True
        Me.rabOurTeam1.Checked = True
        Me.rabOurTeam1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOurTeam1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOurTeam1.Location = New System.Drawing.Point(397, 32)
        Me.rabOurTeam1.Name = "rabOurTeam1"
        Me.rabOurTeam1.Size = New System.Drawing.Size(93, 23)
        Me.rabOurTeam1.TabIndex = 1
        Me.rabOurTeam1.TabStop = True
        Me.rabOurTeam1.Text = "自チーム"
        '
        'rabOurTeam2
        '
        Me.rabOurTeam2.AutoSize = True
        Me.rabOurTeam2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rabOurTeam2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rabOurTeam2.Location = New System.Drawing.Point(397, 97)
        Me.rabOurTeam2.Name = "rabOurTeam2"
        Me.rabOurTeam2.Size = New System.Drawing.Size(93, 23)
        Me.rabOurTeam2.TabIndex = 4
        Me.rabOurTeam2.Text = "自チーム"
        '
        'grpVSCard
        '
        Me.grpVSCard.AutoSize = True
        Me.grpVSCard.Controls.Add(Me.Label5)
        Me.grpVSCard.Controls.Add(Me.rabOurTeam2)
        Me.grpVSCard.Controls.Add(Me.rabOurTeam1)
        Me.grpVSCard.Controls.Add(Me.cboFirstTeam)
        Me.grpVSCard.Controls.Add(Me.Label4)
        Me.grpVSCard.Controls.Add(Me.txtLastManager)
        Me.grpVSCard.Controls.Add(Me.cboLastTeam)
        Me.grpVSCard.Controls.Add(Me.Label6)
        Me.grpVSCard.Controls.Add(Me.Label2)
        Me.grpVSCard.Controls.Add(Me.txtFirstManager)
        Me.grpVSCard.Controls.Add(Me.cboManager)
        Me.grpVSCard.ForeColor = System.Drawing.Color.FromArgb(0, 85, 231)
        Me.grpVSCard.Location = New System.Drawing.Point(8, 8)
        Me.grpVSCard.Name = "grpVSCard"
        Me.grpVSCard.Size = New System.Drawing.Size(733, 180)
        Me.grpVSCard.TabIndex = 0
        Me.grpVSCard.TabStop = False
        Me.grpVSCard.Text = "対戦カード"
        '
        'cboManager
        '
        Me.cboManager.BackColor = System.Drawing.Color.Gray
        Me.cboManager.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboManager.Location = New System.Drawing.Point(517, 99)
        Me.cboManager.Name = "cboManager"
        Me.cboManager.Size = New System.Drawing.Size(192, 27)
        Me.cboManager.TabIndex = 6
        Me.cboManager.Visible = False
        '
        'GameInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(751, 611)
        Me.Controls.Add(Me.grpVSCard)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpGameInfo)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GameInfoForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "試合情報入力"
        Me.grpGameInfo.ResumeLayout(False)
        Me.grpGameInfo.PerformLayout()
        CType(Me.nudStartHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndMinute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVSCard.ResumeLayout(False)
        Me.grpVSCard.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cboTaikai As System.Windows.Forms.ComboBox
    Friend WithEvents grpGameInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtRequireHour As System.Windows.Forms.TextBox
    Friend WithEvents nudStartHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboKaisen As System.Windows.Forms.ComboBox
    Friend WithEvents nudStartMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEndHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEndMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtRequireMinute As System.Windows.Forms.TextBox
    Friend WithEvents cboLocation As System.Windows.Forms.ComboBox
    Friend WithEvents cboState As System.Windows.Forms.ComboBox
    Friend WithEvents cboWeather As System.Windows.Forms.ComboBox
    Friend WithEvents cboWind As System.Windows.Forms.ComboBox
    Friend WithEvents txtAudience As System.Windows.Forms.TextBox
    Friend WithEvents cboHomeUmpire As System.Windows.Forms.ComboBox
    Friend WithEvents cboBaseUmpire1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboBaseUmpire2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboBaseUmpire3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboRightUmpire As System.Windows.Forms.ComboBox
    Friend WithEvents cboLeftUmpire As System.Windows.Forms.ComboBox
    Friend WithEvents cboBroadCast As System.Windows.Forms.ComboBox
    Friend WithEvents cboScorer As System.Windows.Forms.ComboBox
    Friend WithEvents cboFirstTeam As System.Windows.Forms.ComboBox
    Friend WithEvents txtFirstManager As System.Windows.Forms.TextBox
    Friend WithEvents cboLastTeam As System.Windows.Forms.ComboBox
    Friend WithEvents txtLastManager As System.Windows.Forms.TextBox
    Friend WithEvents rabOurTeam1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpVSCard As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dtpKaisaibi As System.Windows.Forms.DateTimePicker
    Friend WithEvents rabOurTeam2 As System.Windows.Forms.RadioButton
    Friend WithEvents cboManager As System.Windows.Forms.ComboBox
    Friend WithEvents txtKaisenLabel As System.Windows.Forms.TextBox
    Friend WithEvents txtTaikaiLabel As System.Windows.Forms.TextBox
End Class
