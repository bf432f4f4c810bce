' Provides a dialog for entering both teams' starting lineups or recording a substitution: a pinch
' hitter, a pinch runner, a pitcher change or a fielder change. It edits a cloned copy of the
' caller's player lists. One set of ten row controls is built once and moved between two tabs:
' GetPlayersFromForm saves the visible team's rows into PlayerLists, and SetPlayersToForm loads
' the other team. A side list view shows each team's registered players read from a CSV file, and
' the Add and Remove buttons move entries between that list and the highlighted row held in
' MySelect. On OK, closing validates the lineups, and MemberChangeData reports every slot whose
' order or position differs from the originals.
Option Explicit On
Option Strict On
Imports Solrivel.Visco.Baseball

Partial Friend Class PlayerForm


    ''' <summary>
    ''' Each array has ten elements (indices 0 to 9), and every control's Tag holds its row index;
    ''' row 9 is the extra designated-hitter row, shown only while some row selects ＤＨ.
    ''' </summary>
    Private btnChange(9) As Button
    Private lblOrder(9) As Label
    Private txtNumber(9) As TextBox
    Private txtPlayer(9) As TextBox
    Private cboPosition(9) As ComboBox

    ''' <summary>
    ''' Working copy cloned from _param.PlayerLists; index 0 is the team the messages call 先攻 and
    ''' index 1 is 後攻, and both are compared against the untouched originals in _param.
    ''' </summary>
    Public Property PlayerLists As PlayerLists

    Private _param As PlayerFormParam
    Private _setting As PlayerFormSetting
    ''' <summary>
    ''' Toggled by btnSwitch; it decides which team index each CSV section loads into, and it is
    ''' written back to _setting only when the form closes with OK.
    ''' </summary>
    Private _teamIsSwitched As Boolean
    ''' <summary>
    ''' DH setting captured at open, so isPlayerFormChange can tell whether the checkbox was
    ''' changed.
    ''' </summary>
    Private _dhSelectable As Boolean

    ''' <summary>
    ''' The order matters: Mode and the DH state must be set before InitializePlayerList, because
    ''' AddPlayerListControls reads chkDH.Checked and _param.Mode while building the rows.
    ''' </summary>
    Public Sub New(param As PlayerFormParam)
        Try
            ' この呼び出しは、Windows フォーム デザイナで必要です。
            InitializeComponent()

            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            _param = param
            _setting = param.Setting

            _teamIsSwitched = _setting.TeamIsSwitched
            _dhSelectable = _setting.DHSelectable
            ' The checkbox is set before its handler is attached, so this assignment does not run
            ' chkDH_CheckedChanged before PlayerLists exists.
            chkDH.Checked = _setting.DHSelectable
            AddHandler chkDH.CheckedChanged, AddressOf chkDH_CheckedChanged

            ' The window title names the mode (lineup entry, pinch hitter, pinch runner, pitcher
            ' change or fielder change).
            Select Case _param.Mode
                Case MemberChangeMode.StartingMember
                    Me.Text = "スタメン入力"
                Case MemberChangeMode.PinchHitter
                    Me.Text = "代打"
                Case MemberChangeMode.PinchRunner
                    Me.Text = "代走"
                Case MemberChangeMode.ChangePitcher
                    Me.Text = "投手交代"
                Case MemberChangeMode.ChangeFielder
                    Me.Text = "野手交代"
            End Select

            InitializePlayerList()

            ' In lineup mode, once scoring has begun, swapping teams and toggling DH are disabled;
            ' in substitution modes both are hidden and the substitution setup runs instead.
            If _param.Mode = MemberChangeMode.StartingMember Then
                If _param.IsScored Then
                    btnSwitch.Enabled = False
                    chkDH.Enabled = False
                End If
            Else
                btnSwitch.Visible = False
                chkDH.Visible = False
                setChangeFromChangeMode()
            End If

            ' DefaultSelectOrder is one-based, and 0 or less leaves the highlight alone; for
            ' example, 3 highlights row index 2.
            If _param.DefaultSelectOrder > 0 Then EnterProc(_param.DefaultSelectOrder - 1)

            ' The tab handler is attached last so the SelectedIndex assignments in
            ' setChangeFromChangeMode do not fire it; that method calls TabChangedProc itself.
            AddHandler TabControl1.SelectedIndexChanged, AddressOf Me.TabControl1_SelectedIndexChanged
        Catch ex As Exception
            ' A failure during construction is only reported, so the form can still open partly
            ' set up.
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scans all 20 slots (2 teams x 10). A slot is reported when its Order or PositionInt differs
    ''' from the original, so editing only a name or number is not counted. ChangeProc adds 10 to a
    ''' row's order, so a substituted row is always reported; for example, order 4 becomes 14.
    ''' </summary>
    Public ReadOnly Property MemberChangeData As PlayRecordMemberChange
        Get
            Dim result As New PlayRecordMemberChange
            result.ChangingMembers = New List(Of Baseball.ChangingMember)

            Dim orderNum As Integer
            Dim changeCount As Integer = 0
            For i = 0 To 1
                For j = 0 To 9
                    orderNum = PlayerLists(i).Player(j).Order
                    If orderNum.Equals(_param.PlayerLists(i).Player(j).Order) = False _
                        Or PlayerLists(i).Player(j).PositionInt.Equals(_param.PlayerLists(i).Player(j).PositionInt) = False Then

                        result.ChangingMembers.Add(ChangingMember.FromPlayer(PlayerLists(i).Player(j)))
                        changeCount += 1
                    End If
                Next
            Next

            result.Mode = _param.Mode
            ' NumberOfChange always equals the number of entries added to ChangingMembers.
            result.NumberOfChange = changeCount
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Registered-player pools per team, filled by ReadPlayerFile and rebuilt from the list view
    ''' contents by GetPlayersFromForm.
    ''' </summary>
    Private MyPlayerInfo(1) As List(Of Player)
    ''' <summary>
    ''' Index of the highlighted row; it starts at 0 and is changed only through EnterProc.
    ''' </summary>
    Private MySelect As Integer
    ''' <summary>
    ''' Item each position combo showed before its last change, so Position_SelectedIndexChanged can
    ''' give that position back to the other rows.
    ''' </summary>
    Private MyLastValue(9) As String
    ''' <summary>
    ''' Per team, set once the user picks ＤＨ by hand; only then are the row 9 inputs enabled.
    ''' </summary>
    Private MyUseDH(1) As Boolean
    ''' <summary>
    ''' True while SetPlayersToForm assigns combo selections, so a DH loaded from data is not
    ''' treated as chosen by the user.
    ''' </summary>
    Private MyFromMethod As Boolean
    ''' <summary>
    ''' The constructor runs before the form is visible, so a CSV read failure is recorded here and
    ''' reported from the Activated event.
    ''' </summary>
    Private mShowErrMsg_CSVReadFailure As Boolean
    ''' <summary>
    ''' Design-time tab size; AddPlayerListControls and SetPlayersToForm divide the actual tab size
    ''' by these values to scale the geometry.
    ''' </summary>
    Private Const cDefaultTabWidth As Integer = 929
    Private Const cDefaultTabHeight As Integer = 440
    ''' <summary>
    ''' Each item's index equals a PositionInt: 0 is blank, 1 to 9 are the fielding positions and 10
    ''' is ＤＨ. positionFromText and SetPlayersToForm depend on this order.
    ''' </summary>
    Private positionString() As String = {"",
                     "１（ピッチャー）",
                     "２（キャッチャー）",
                     "３（ファースト）",
                     "４（セカンド）",
                     "５（サード）",
                     "６（ショート）",
                     "７（レフト）",
                     "８（センター）",
                     "９（ライト）",
                     "ＤＨ"}

    ''' <summary>
    ''' Builds the ten rows in code, scaled to the tab's real size; for example, a tab width of 1858
    ''' gives a factor of 2.0, so a 60-pixel label becomes 120.
    ''' </summary>
    Private Sub AddPlayerListControls()

        Dim wkWidth As Double = Me.TabControl1.Width / cDefaultTabWidth
        Dim wkHeight As Double = Me.TabControl1.Height / cDefaultTabHeight

        Me.lblBattingOrder.Width = CInt(60 * wkWidth)
        Me.lblBattingOrder.Height = CInt(30 * wkHeight)
        Me.lblNumber.Width = CInt(80 * wkWidth)
        Me.lblNumber.Height = CInt(30 * wkHeight)
        Me.lblPlayer.Width = CInt(200 * wkWidth)
        Me.lblPlayer.Height = CInt(30 * wkHeight)
        Me.lblPosition.Width = CInt(210 * wkWidth)
        Me.lblPosition.Height = CInt(30 * wkHeight)

        ' Row i sits at y = (60 + i*30) times the scale factor, and its tab indices run from i*5
        ' to i*5+4, so Tab moves across a row before moving down.
        For i = 0 To 9
            btnChange(i) = New Button
            btnChange(i).Enabled = False
            btnChange(i).Font = New Font("MS UI Gothic",
                                         9,
                                         System.Drawing.FontStyle.Regular,
                                         System.Drawing.GraphicsUnit.Point,
                                         CType(128, Byte))
            btnChange(i).ForeColor = SystemColors.ControlText
            btnChange(i).Location = New Point(CInt(8 * wkWidth), CInt((60 + i * 30) * wkHeight))
            btnChange(i).Size = New Size(CInt(30 * wkWidth), CInt(30 * wkHeight))
            btnChange(i).TabIndex = i * 5
            btnChange(i).Tag = i
            btnChange(i).Text = "代"
            lblOrder(i) = New Label
            lblOrder(i).BackColor = SystemColors.Control
            lblOrder(i).BorderStyle = BorderStyle.Fixed3D
            lblOrder(i).ForeColor = SystemColors.ControlText
            lblOrder(i).Location = New Point(CInt(38 * wkWidth), CInt((60 + i * 30) * wkHeight))
            lblOrder(i).Size = New Size(CInt(60 * wkWidth), CInt(30 * wkHeight))
            lblOrder(i).TabIndex = i * 5 + 1
            lblOrder(i).Tag = i
            lblOrder(i).Text = ""
            lblOrder(i).TextAlign = ContentAlignment.MiddleCenter
            txtNumber(i) = New TextBox
            txtNumber(i).BackColor = System.Drawing.SystemColors.Window
            ' Number and name are editable only in lineup mode; in the other modes ChangeProc
            ' enables them for the row being substituted.
            txtNumber(i).Enabled = _param.Mode = MemberChangeMode.StartingMember
            txtNumber(i).ImeMode = System.Windows.Forms.ImeMode.Disable
            txtNumber(i).Location = New Point(CInt(100 * wkWidth), CInt((60 + i * 30) * wkHeight))
            txtNumber(i).Size = New Size(CInt(80 * wkWidth), CInt(30 * wkHeight))
            txtNumber(i).TabIndex = i * 5 + 2
            txtNumber(i).Tag = i
            txtNumber(i).Text = ""
            txtPlayer(i) = New TextBox
            txtPlayer(i).BackColor = SystemColors.Window
            txtPlayer(i).Enabled = _param.Mode = MemberChangeMode.StartingMember
            txtPlayer(i).ImeMode = System.Windows.Forms.ImeMode.[On]
            txtPlayer(i).Location = New Point(CInt(184 * wkWidth), CInt((60 + i * 30) * wkHeight))
            txtPlayer(i).Size = New Size(CInt(200 * wkWidth), CInt(30 * wkHeight))
            txtPlayer(i).TabIndex = i * 5 + 3
            txtPlayer(i).Tag = i
            txtPlayer(i).Text = ""
            cboPosition(i) = New ComboBox
            cboPosition(i).BackColor = SystemColors.Window
            cboPosition(i).DropDownStyle = ComboBoxStyle.DropDownList
            cboPosition(i).Items.AddRange(positionString)
            cboPosition(i).Location = New Point(CInt(384 * wkWidth), CInt((60 + i * 30) * wkHeight))
            ' Eleven items allows the full list, blank through ＤＨ, to show without scrolling.
            cboPosition(i).MaxDropDownItems = 11
            cboPosition(i).Size = New Size(CInt(210 * wkWidth), CInt(30 * wkHeight))
            cboPosition(i).TabIndex = i * 5 + 4
            cboPosition(i).Tag = i
            ' With DH off, the ＤＨ entry at index 10 is removed from each combo.
            If chkDH.Checked = False Then
                cboPosition(i).Items.RemoveAt(10)
            End If

            AddHandler btnChange(i).Click, AddressOf btnChange_Click
            ' Labels take Click rather than Enter because they cannot receive focus.
            AddHandler lblOrder(i).Click, AddressOf PlayerList_Enter
            AddHandler txtNumber(i).Enter, AddressOf PlayerList_Enter
            AddHandler txtPlayer(i).Enter, AddressOf PlayerList_Enter
            AddHandler cboPosition(i).Enter, AddressOf PlayerList_Enter
            AddHandler cboPosition(i).SelectedIndexChanged, AddressOf Position_SelectedIndexChanged

        Next
        ' The DH row has no batting order, so its order label is never shown.
        Me.lblOrder(9).Visible = False
        ' The rows live in grpPlayerListF, which TabChangedProc moves to whichever tab page is
        ' selected.
        Me.grpPlayerListF.Controls.AddRange(btnChange)
        Me.grpPlayerListF.Controls.AddRange(lblOrder)
        Me.grpPlayerListF.Controls.AddRange(txtNumber)
        Me.grpPlayerListF.Controls.AddRange(txtPlayer)
        Me.grpPlayerListF.Controls.AddRange(cboPosition)

    End Sub

    ''' <summary>
    ''' Works on a clone so the caller's lists stay unchanged for comparison. A failed CSV read only
    ''' sets the deferred-message flag and leaves the pools as empty lists.
    ''' </summary>
    Private Sub InitializePlayerList()
        AddPlayerListControls()
        PlayerLists = _param.PlayerLists.Clone

        If ReadPlayerFile() = False Then
            mShowErrMsg_CSVReadFailure = True
        End If

        SetPlayersToForm(PlayerLists(0), 0)

        ' フォーカスを入力欄(txtNumber(0))に設定
        Me.txtNumber(0).Select()
    End Sub

    ''' <summary>
    ''' The batting team is 0 in the top half (IsTop) and 1 otherwise, so pinch changes lock the
    ''' fielding tab, while pitcher and fielder changes lock the batting tab.
    ''' </summary>
    Private Sub setChangeFromChangeMode()
        Select Case _param.Mode
            Case MemberChangeMode.PinchHitter, MemberChangeMode.PinchRunner
                If _param.IsTop Then
                    TabPage1.Enabled = False
                Else
                    TabControl1.SelectedIndex = 1
                    TabPage0.Enabled = False
                    ' Called directly because the tab event handler is not attached yet at this
                    ' point of construction.
                    TabChangedProc()
                End If
                ' BattingOrder is one-based, so order 1 opens row 0 for the substitute.
                ChangeProc(_param.BattingOrder - 1)
            Case MemberChangeMode.ChangePitcher
                If _param.IsTop Then
                    TabControl1.SelectedIndex = 1
                    TabPage0.Enabled = False
                    TabChangedProc()
                    ' The row to replace is found from the pitcher's batting order; for example, a
                    ' pitcher batting ninth opens row 8.
                    ChangeProc(PlayerLists(1).GetPitcher.Order - 1)
                Else
                    TabPage1.Enabled = False
                    ChangeProc(PlayerLists(0).GetPitcher.Order - 1)
                End If
            Case MemberChangeMode.ChangeFielder
                If _param.IsTop Then
                    TabControl1.SelectedIndex = 1
                    TabPage0.Enabled = False
                    TabChangedProc()
                Else
                    TabPage1.Enabled = False
                End If
                ' For a fielder change the user picks the rows, so every row's change button is
                ' enabled.
                For i As Integer = 0 To 9
                    btnChange(i).Enabled = True
                Next
        End Select
    End Sub


    ''' <summary>
    ''' Requires each order label to hold an integer, which SetPlayersToForm and ChangeProc ensure.
    ''' It also rebuilds the team's pool from the list view so that moves made with Add and Remove
    ''' are kept.
    ''' </summary>
    Private Sub GetPlayersFromForm(ByRef pl As PlayerList, index As Integer)
        For i As Integer = 0 To 9
            pl.Player(i).Order = Integer.Parse(Me.lblOrder(i).Text)
            pl.Player(i).Number = Me.txtNumber(i).Text
            pl.Player(i).Name = Me.txtPlayer(i).Text
            pl.Player(i).PositionInt = positionFromText(CStr(Me.cboPosition(i).SelectedItem))
        Next
        MyPlayerInfo(index).Clear()
        For Each itm As ListViewItem In lvwPlayerInfo.Items
            Dim plyr As New Player
            plyr.Number = itm.Text
            plyr.Name = itm.SubItems(1).Text
            ' The third subitem always holds a position number written as text by SetPlayersToForm
            ' or RemoveProc.
            plyr.PositionInt = CInt(itm.SubItems(2).Text)
            MyPlayerInfo(index).Add(plyr)
        Next
    End Sub

    ''' <summary>
    ''' Returns the index 1 to 10 of the matching entry in positionString, or 0 for Nothing, the
    ''' blank entry or any unknown text; for example, ＤＨ gives 10.
    ''' </summary>
    Private Function positionFromText(ByVal text As String) As Integer
        Dim idx As Integer
        If IsNothing(text) Then
            idx = 0
        Else
            For i As Integer = 1 To 10
                If text.Equals(positionString(i)) Then
                    idx = i
                    Exit For
                End If
            Next
        End If
        Return idx
    End Function

    ''' <summary>
    ''' The combos are rebuilt with their handler detached so that Items.Clear does not trigger it.
    ''' MyLastValue is reset so the previous team's positions are not handed back to these combos.
    ''' </summary>
    Private Sub SetPlayersToForm(pl As PlayerList, index As Integer)
        For i As Integer = 0 To 9
            RemoveHandler Me.cboPosition(i).SelectedIndexChanged, AddressOf Position_SelectedIndexChanged
            Me.cboPosition(i).Items.Clear()
            Me.cboPosition(i).Items.AddRange(positionString)
            If chkDH.Checked = False Then
                Me.cboPosition(i).Items.RemoveAt(10)
            End If
            MyLastValue(i) = ""
            AddHandler Me.cboPosition(i).SelectedIndexChanged, AddressOf Position_SelectedIndexChanged
        Next
        ' Row 9 starts hidden; selecting ＤＨ in any row through the handler below shows it again.
        Me.btnChange(9).Visible = False
        Me.txtNumber(9).Visible = False
        Me.txtPlayer(9).Visible = False
        Me.cboPosition(9).Visible = False

        ' Each SelectedItem assignment fires Position_SelectedIndexChanged, which removes the
        ' chosen position from the other rows; MyFromMethod stops this from marking DH as
        ' user-chosen.
        MyFromMethod = True
        For i As Integer = 0 To 9
            Me.lblOrder(i).Text = pl.Player(i).Order.ToString
            Me.txtNumber(i).Text = pl.Player(i).Number
            Me.txtPlayer(i).Text = pl.Player(i).Name
            Me.cboPosition(i).SelectedItem = positionString(pl.Player(i).PositionInt)
        Next
        MyFromMethod = False

        ' Only the first two list view columns are scaled; the position column keeps its design
        ' width.
        Dim wkWidth As Double = Me.TabControl1.Width / cDefaultTabWidth
        Me.lvwPlayerInfo.Columns(0).Width = CInt(48 * wkWidth)
        Me.lvwPlayerInfo.Columns(1).Width = CInt(178 * wkWidth)

        lvwPlayerInfo.Items.Clear()
        Dim itm As ListViewItem
        For Each plyr In MyPlayerInfo(index)
            itm = lvwPlayerInfo.Items.Add(plyr.Number)
            itm.SubItems.Add(plyr.Name)
            itm.SubItems.Add(plyr.PositionInt.ToString)
        Next
        ' The first pool entry is preselected so Add works without a click.
        If lvwPlayerInfo.Items.Count > 0 Then
            lvwPlayerInfo.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' If nothing changed, the form closes without checks. With OK, the lineups must pass both
    ''' validations before the DH and team-switch settings are stored, or the close is cancelled.
    ''' Any other result asks whether to discard the edits.
    ''' </summary>
    Private Sub PlayerForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If isPlayerFormChange() Then
                If Me.DialogResult = DialogResult.OK Then
                    If hasAllPosition() AndAlso checkInput() Then
                        _setting.DHSelectable = chkDH.Checked
                        _setting.TeamIsSwitched = _teamIsSwitched
                    Else
                        e.Cancel = True
                    End If
                Else
                    If MessageBox.Show( _
                        "変更内容は適用されませんが、このまま閉じてもよろしいですか？", _
                        "スタメン入力", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' This has a side effect: it first saves the visible tab's rows into PlayerLists so the
    ''' comparison sees the latest input. Callers such as the Closing handler depend on that.
    ''' </summary>
    Private Function isPlayerFormChange() As Boolean
        Dim idx As Integer = TabControl1.SelectedIndex

        GetPlayersFromForm(PlayerLists(idx), idx)

        If PlayerLists(0).Equals(_param.PlayerLists(0)) = True And _
        PlayerLists(1).Equals(_param.PlayerLists(1)) = True And _
        chkDH.Checked = _dhSelectable Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Each team needs positions 1 to 9 somewhere among its ten slots, and DH is not required. The
    ''' first missing position is reported with its team and stops the check.
    ''' </summary>
    Private Function hasAllPosition() As Boolean
        Dim flg As Boolean
        For tm = 0 To 1
            For pos = 1 To 9
                flg = False
                For i = 0 To 9
                    If PlayerLists(tm).Player(i).PositionInt = pos Then
                        flg = True
                        Exit For
                    End If
                Next

                If flg = False Then
                    Dim msg As String = Nothing
                    Select Case tm
                        Case 0
                            msg = "先攻"
                        Case 1
                            msg = "後攻"
                    End Select
                    msg = msg & "チームで、" & positionString(pos) & "が選択されていません。"
                    MessageBox.Show(msg, "ポジション確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next
        Next

        Return True
    End Function


    ''' <summary>
    ''' When slot 9 has no position there is no DH, so only the first nine players are checked;
    ''' otherwise all ten are. Commas, double quotes and empty names are rejected, while an empty
    ''' number is allowed.
    ''' </summary>
    Private Function checkInput() As Boolean

        Dim p As Integer
        For tm = 0 To 1
            If PlayerLists(tm).Player(9).PositionInt = 0 Then
                p = 9
            Else
                p = 10
            End If
            For i = 0 To p - 1
                If (PlayerLists(tm).Player(i).Name.IndexOf(","c) > -1 Or _
                    PlayerLists(tm).Player(i).Number.IndexOf(","c) > -1) Then
                    MessageBox.Show("名前または背番号にカンマ(,)が含まれています。" & vbCrLf & _
                                    "カンマを含む文字列は設定出来ません。", _
                                    "無効な文字列", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next
            For i = 0 To p - 1
                If PlayerLists(tm).Player(i).Name.Length = 0 Then
                    MessageBox.Show("名前が未入力の選手がいます。" & vbCrLf & _
                                    "名前が未入力の選手は登録出来ません。", _
                                    "名前を入力してください", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next
            For i = 0 To p - 1
                If (PlayerLists(tm).Player(i).Name.IndexOf(Constants.DoubleQuotationChar) > -1 Or _
                    PlayerLists(tm).Player(i).Number.IndexOf(Constants.DoubleQuotationChar) > -1) Then
                    MessageBox.Show("名前または背番号に二重引用符(" & Chr(34) & ")が含まれています。" & vbCrLf & _
                                    "二重引用符を含む文字列は設定出来ません。", _
                                    "無効な文字列", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next
        Next
        Return True
    End Function


    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TabChangedProc()
    End Sub

    ''' <summary>
    ''' The tab index has already changed when this runs, so the rows still show the other team.
    ''' They must be saved to that team before the new team is loaded; reversing the order would
    ''' overwrite one team with the other.
    ''' </summary>
    Private Sub TabChangedProc()
        Try

            Select Case TabControl1.SelectedIndex
                Case 0
                    GetPlayersFromForm(PlayerLists(1), 1)
                    SetPlayersToForm(PlayerLists(0), 0)
                    grpPlayerListF.Parent = Me.TabPage0
                Case 1
                    GetPlayersFromForm(PlayerLists(0), 0)
                    SetPlayersToForm(PlayerLists(1), 1)
                    grpPlayerListF.Parent = Me.TabPage1
            End Select

            ' If the DH row was highlighted and the newly shown team has no DH, the highlight
            ' moves to row 0.
            If MySelect = 9 And Me.txtNumber(9).Visible = False Then
                EnterProc(0)
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces both pools. With no configured path, a per-user copy is used, copied from the
    ''' system folder on first use. The file uses code page 932 (Shift_JIS). Its first field must be
    ''' the 先攻 header; player lines then go to team 0 until a 後攻 line switches to team 1, with the
    ''' mapping reversed when teams are switched.
    ''' </summary>
    Private Function ReadPlayerFile() As Boolean
        Dim sr As System.IO.StreamReader = Nothing

        Try
            MyPlayerInfo(0) = New List(Of Player)
            MyPlayerInfo(1) = New List(Of Player)
            Dim path As String = _setting.PlayerInfoCsvPath
            If String.IsNullOrEmpty(path) Then
                path = System.IO.Path.Combine(AppTools.GetLocalAppDataFolder(), "visco_player.csv")

                If System.IO.File.Exists(path) = False Then
                    Dim default_path As String = AppTools.GetSystemFolderPath() & "visco_player.csv"
                    If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(path)) Then
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
                    End If
                    System.IO.File.Copy(default_path, path)
                End If
            End If

            ' A configured path that does not exist fails here without any copy being made.
            If Not System.IO.File.Exists(path) Then Return False
            sr = New System.IO.StreamReader(path, System.Text.Encoding.GetEncoding(932))
            Dim idx As Integer = 0
            If _teamIsSwitched Then
                idx = 1
            End If

            ' An empty file makes ReadLine return Nothing, and the resulting exception becomes a
            ' False result.
            If sr.ReadLine.Split(","c)(0).Equals("先攻") Then
                Do While sr.Peek > -1
                    Dim dat() As String = sr.ReadLine.Split(","c)
                    If dat(0).Equals("後攻") Then
                        If _teamIsSwitched Then
                            idx = 0
                        Else
                            idx = 1
                        End If
                    Else
                        Dim plyr As New Player
                        plyr.Number = dat(0)
                        plyr.Name = dat(1)
                        ' A non-numeric position or a line with fewer than three fields throws and
                        ' fails the whole read, leaving the entries read so far in the pools. A
                        ' position outside 0 to 10 is reset to blank.
                        plyr.PositionInt = CType(dat(2), Integer)
                        If plyr.PositionInt < 0 Or plyr.PositionInt > 10 Then
                            plyr.PositionInt = 0
                        End If
                        MyPlayerInfo(idx).Add(plyr)
                    End If
                Loop
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            ' The reader is closed on every path, including the early False returns.
            If Not IsNothing(sr) Then
                sr.Close()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The dialog allows a file name that does not exist; ReadPlayerFile then fails for it and the
    ''' warning is shown. The chosen path is stored in _setting before the read, whether or not the
    ''' read succeeds.
    ''' </summary>
    Private Sub btnFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnFileSelect.Click
        Try
            Dim path As String = _setting.PlayerInfoCsvPath
            If String.IsNullOrEmpty(path) Then
                path = System.IO.Path.Combine(AppTools.GetLocalAppDataFolder(), "visco_player.csv")
            End If

            Dim ofd As OpenFileDialog = New OpenFileDialog
            ofd.Title = "選手情報登録ファイルを指定してください。"
            ofd.Filter = "csv files (*.csv)|*.csv"
            ofd.InitialDirectory = System.IO.Path.GetDirectoryName(path)
            ofd.FileName = System.IO.Path.GetFileName(path)
            ofd.CheckFileExists = False
            ofd.RestoreDirectory = True

            If ofd.ShowDialog(Me) = DialogResult.OK Then
                path = ofd.FileName
            Else
                ofd.Dispose()
                Exit Sub
            End If
            ofd.Dispose()
            ofd = Nothing

            _setting.PlayerInfoCsvPath = path

            Dim idx As Integer = TabControl1.SelectedIndex

            ' The visible rows are saved first so that reloading the form after the pools are
            ' replaced keeps the lineup that was typed.
            GetPlayersFromForm(PlayerLists(idx), idx)
            If ReadPlayerFile() Then
                SetPlayersToForm(PlayerLists(idx), idx)
            Else
                SetPlayersToForm(PlayerLists(idx), idx)
                MessageBox.Show( _
                            "選択した選手情報登録ファイルを読込めませんでした。" & vbCrLf & _
                            "ファイルが使用中であるか、選手情報登録ファイルのフォーマットではありません。", _
                            "Visco for Baseball", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the single selected pool entry into the highlighted row, but only if that row's
    ''' number box is enabled. The position is filled only while the row shows the blank entry.
    ''' </summary>
    Private Sub AddProc()
        If Me.txtNumber(MySelect).Enabled = False Then Exit Sub
        If lvwPlayerInfo.SelectedItems.Count <> 1 Then Exit Sub

        Dim itm As ListViewItem = lvwPlayerInfo.SelectedItems(0)
        Me.txtNumber(MySelect).Text = itm.Text
        Me.txtPlayer(MySelect).Text = itm.SubItems(1).Text
        If Me.cboPosition(MySelect).SelectedIndex = 0 Then
            Me.cboPosition(MySelect).SelectedItem = positionString(CInt(itm.SubItems(2).Text))
        End If
        ' The selection moves to the entry that takes the removed one's place, or to the previous
        ' entry if the last was removed; for example, removing index 2 of 3 selects index 1.
        Dim idx As Integer = itm.Index
        itm.Remove()
        If lvwPlayerInfo.Items.Count > idx Then
            lvwPlayerInfo.Items(idx).Selected = True
        ElseIf lvwPlayerInfo.Items.Count > 0 Then
            lvwPlayerInfo.Items(idx - 1).Selected = True
        End If

        NextSelect()
    End Sub

    Private Sub AddAllF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles AddAllF.Click

        Try

            ' Preselects the first entry when none is selected, then fills rows one after another.
            If lvwPlayerInfo.SelectedItems.Count = 0 And lvwPlayerInfo.Items.Count > 0 Then
                lvwPlayerInfo.Items(0).Selected = True
            End If
            ' The loop stops once MySelect returns to its starting row after a full wrap, or when
            ' AddProc exits early without advancing; it never runs more than ten times.
            Dim wk As Integer = MySelect
            For i = 0 To 9
                AddProc()
                If wk = MySelect Then
                    Exit For
                End If
            Next

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    Private Sub AddF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddF.Click
        Try
            AddProc()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the highlighted row's number, name and position number to the pool as a new entry
    ''' and blanks the row. Setting the combo to index 0 returns its position to the other rows
    ''' through the handler. An empty row just moves the highlight on.
    ''' </summary>
    Private Sub RemoveProc()
        If Me.txtNumber(MySelect).Enabled = False Then Exit Sub

        If Me.txtNumber(MySelect).Text.Length > 0 Or Me.txtPlayer(MySelect).Text.Length > 0 Then

            Dim itm As ListViewItem = lvwPlayerInfo.Items.Add(Me.txtNumber(MySelect).Text)
            itm.SubItems.Add(Me.txtPlayer(MySelect).Text)
            itm.SubItems.Add(positionFromText(CStr(Me.cboPosition(MySelect).SelectedItem)).ToString)

            Me.txtNumber(MySelect).Text = ""
            Me.txtPlayer(MySelect).Text = ""
            Me.cboPosition(MySelect).SelectedIndex = 0

        End If

        NextSelect()

    End Sub

    Private Sub RemoveF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveF.Click
        Try
            RemoveProc()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    Private Sub RemoveAllF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAllF.Click

        Try
            ' Like AddAllF, the loop ends when the highlight wraps back to its start or RemoveProc
            ' exits without advancing.
            Dim wk As Integer = MySelect
            For i = 0 To 9
                RemoveProc()
                If wk = MySelect Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Restores the normal colours on the previous row, then highlights row sel in light green
    ''' (192, 255, 192).
    ''' </summary>
    Private Sub EnterProc(sel As Integer)
        Dim enterColor As Color = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

        If MySelect >= 0 Then
            Me.lblOrder(MySelect).BackColor = SystemColors.Control
            Me.txtNumber(MySelect).BackColor = SystemColors.Window
            Me.txtPlayer(MySelect).BackColor = SystemColors.Window
            Me.cboPosition(MySelect).BackColor = SystemColors.Window
        End If
        MySelect = sel
        Me.lblOrder(MySelect).BackColor = enterColor
        Me.txtNumber(MySelect).BackColor = enterColor
        Me.txtPlayer(MySelect).BackColor = enterColor
        Me.cboPosition(MySelect).BackColor = enterColor

    End Sub

    ''' <summary>
    ''' Advances the highlight and wraps to row 0 after row 8 while the DH row is hidden, or after
    ''' row 9; for example, row 8 with a DH goes to row 9.
    ''' </summary>
    Private Sub NextSelect()
        If MySelect < 9 Then
            If MySelect = 8 And Me.txtNumber(9).Visible = False Then
                EnterProc(0)
            Else
                EnterProc(MySelect + 1)
            End If
        Else
            EnterProc(0)
        End If
    End Sub

    Private Sub PlayerList_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Every row control's Tag holds its row index, set in AddPlayerListControls.
            EnterProc(CType(CType(sender, Control).Tag, Integer))
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the previous value back to the other combos, then takes the new value away from them.
    ''' ＤＨ is kept to one row in every mode and also shows or hides row 9, while fielding positions
    ''' are kept to one row only in lineup mode. For example, row 2 changing from ３ to ５ returns ３
    ''' to the other nine combos and removes ５ from them.
    ''' </summary>
    Private Sub Position_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim c As ComboBox = CType(sender, ComboBox)
            Dim idx As Integer = CType(c.Tag, Integer)
            Dim wk As String = MyLastValue(idx)
            Dim i As Integer

            If Not IsNothing(MyLastValue(idx)) AndAlso MyLastValue(idx).Length > 0 Then
                ' Leaving ＤＨ clears and hides the DH row.
                If MyLastValue(idx).Equals(positionString(10)) Then
                    For i = 0 To 9
                        If i <> idx Then
                            Me.cboPosition(i).Items.Add(MyLastValue(idx))
                        End If
                    Next
                    Me.txtNumber(9).Text = ""
                    Me.txtPlayer(9).Text = ""
                    ' Selecting the empty string picks the blank first entry.
                    Me.cboPosition(9).SelectedItem = ""
                    Me.btnChange(9).Visible = False
                    Me.txtNumber(9).Visible = False
                    Me.txtPlayer(9).Visible = False
                    Me.cboPosition(9).Visible = False
                ElseIf _param.Mode = MemberChangeMode.StartingMember Then
                    For i = 0 To 9
                        If i <> idx Then
                            Me.cboPosition(i).Items.Add(MyLastValue(idx))
                        End If
                    Next
                End If
            End If

            MyLastValue(idx) = CStr(c.SelectedItem)

            If Not IsNothing(MyLastValue(idx)) AndAlso MyLastValue(idx).Length > 0 Then
                If MyLastValue(idx).Equals(positionString(10)) Then
                    For i = 0 To 9
                        If i <> idx Then
                            Me.cboPosition(i).Items.Remove(MyLastValue(idx))
                        End If
                    Next
                    Me.btnChange(9).Visible = True
                    Me.txtNumber(9).Visible = True
                    Me.txtPlayer(9).Visible = True
                    Me.cboPosition(9).Visible = True

                    ' Only a user's choice marks the team as using DH; loading from data leaves
                    ' row 9's inputs as they were.
                    If MyFromMethod = False Then
                        MyUseDH(TabControl1.SelectedIndex) = True
                    End If
                    If MyUseDH(TabControl1.SelectedIndex) Then
                        Me.txtNumber(9).Enabled = True
                        Me.txtPlayer(9).Enabled = True
                        Me.cboPosition(9).Enabled = True
                    End If
                ElseIf _param.Mode = MemberChangeMode.StartingMember Then
                    For i = 0 To 9
                        If i <> idx Then
                            Me.cboPosition(i).Items.Remove(MyLastValue(idx))
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The button is disabled so the same row is not opened a second time, which would add another
    ''' 10 to its order.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim b As Button = CType(sender, Button)
            Dim idx As Integer = CType(b.Tag, Integer)
            b.Enabled = False
            ChangeProc(idx)
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds 10 to the batting order to mark the substitute; for example, 4 becomes 14, which
    ''' MemberChangeData later detects. The row is then cleared and enabled, and focus moves to the
    ''' number box.
    ''' </summary>
    Private Sub ChangeProc(index As Integer)
        Dim i As Integer = Integer.Parse(Me.lblOrder(index).Text)
        i += 10
        Me.lblOrder(index).Text = i.ToString
        Me.txtNumber(index).Text = ""
        Me.txtPlayer(index).Text = ""
        Me.txtNumber(index).Enabled = True
        Me.txtPlayer(index).Enabled = True
        Me.txtNumber(index).Select()
    End Sub

    Private Sub btnSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSwitch.Click
        Try
            If MessageBox.Show( _
                "先攻チーム、後攻チームに入力している情報を入れ替えます。よろしいですか？", _
                "先後入れ替え", _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The visible tab is saved, then the team lists, pools and switch flag are swapped
                ' together. The same tab is reloaded, so it now shows the other team's data.
                Dim idx As Integer = TabControl1.SelectedIndex
                GetPlayersFromForm(PlayerLists(idx), idx)
                Dim firstList As PlayerList = PlayerLists(0)
                PlayerLists(0) = PlayerLists(1)
                PlayerLists(1) = firstList
                Dim lst As List(Of Player) = MyPlayerInfo(0)
                MyPlayerInfo(0) = MyPlayerInfo(1)
                MyPlayerInfo(1) = lst
                _teamIsSwitched = Not _teamIsSwitched
                SetPlayersToForm(PlayerLists(idx), idx)
            End If

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The visible rows are saved first. Turning DH off clears every DH position and slot 9's
    ''' position on both teams; either way the form is reloaded so the combos are rebuilt with or
    ''' without ＤＨ.
    ''' </summary>
    Private Sub chkDH_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim idx As Integer = TabControl1.SelectedIndex
            GetPlayersFromForm(PlayerLists(idx), idx)
            If chkDH.Checked = False Then
                For team = 0 To 1
                    For i = 0 To 9
                        If PlayerLists(team).Player(i).PositionInt = CInt(PlayerPosition.DesignatedHitter) Then
                            PlayerLists(team).Player(i).PositionInt = 0
                        End If
                    Next
                    PlayerLists(team).Player(9).PositionInt = 0
                Next
            End If
            SetPlayersToForm(PlayerLists(idx), idx)

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    Private Sub PlayerForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' The flag is cleared before showing the message so it appears only once, not on every
        ' activation.
        If mShowErrMsg_CSVReadFailure Then
            mShowErrMsg_CSVReadFailure = False
            MessageBox.Show( _
             "選手情報の読込みに失敗しました。" & vbCrLf & _
             "[ ... ]ボタンをクリックして、選手情報登録ファイルを指定してください。", _
             "Visco for Baseball", _
             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Class
