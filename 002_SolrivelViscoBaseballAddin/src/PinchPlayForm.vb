' Lets the user record a chain of fielding plays as up to nine stacked drop-downs, each offering a
' safe or out end item, the nine fielding positions and, in Kakeen mode, one extra safe item. The
' constructor builds the eight lower combos from the designer's first one and preselects the
' passed chain. It then selects the first combo, which runs the change handler: that hides
' everything after the first end item and moves the error radio buttons and the touch/force group
' beside it. Callers read PinchFlow, ErrorFlowIndex, OutType and RunnerPinchFlows after the dialog
' closes. In Kakeen mode the pass buttons open a nested copy of this form for another runner,
' sharing the runner-count array, and collect its results into RunnerPinchFlows.
Option Explicit On
Option Infer Off

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Solrivel.Visco.Baseball

Partial Friend Class PinchPlayForm
    Inherits Form

    ''' <summary>
    ''' Form size the layout numbers below were drawn at; the constructor divides the actual size by
    ''' these to scale the combos and labels it creates.
    ''' </summary>
    Private Const cDefaultFormWidth As Integer = 297
    Private Const cDefaultFormHeight As Integer = 580

    ''' <summary>
    ''' Vertical pitch between stacked combos in unscaled pixels: combo n sits at 24 + n*45 and its
    ''' arrow label at 8 + n*45.
    ''' </summary>
    Private Const ONE_HEIGHT = 45

    ''' <summary>
    ''' Slot 0 is the designer's cboPinch0 and slots 1 to 8 are created in the constructor; lblArrow
    ''' slot 0 is never filled, and the handler only touches arrows above index 0.
    ''' </summary>
    Private cboPinch(8) As ComboBox
    Private lblArrow(8) As Label

    Private _pinchType As PinchType

    ''' <summary>
    ''' Number of combos taking part in the error choice, passed to setRabErrorVisible: 1 when the
    ''' first combo ends the chain, 2 when one play precedes the end, 3 otherwise.
    ''' </summary>
    Private Enum _comboCount
        count1 = 1
        count2 = 2
        count3 = 3
    End Enum

    ''' <summary>
    ''' Reads the chain top-down as selected item indexes cast to FieldPlayer, stopping at the first
    ''' end item; slots after it keep the array's default value.
    ''' </summary>
    Public ReadOnly Property PinchFlow() As FieldPlayer()
        Get
            Dim flow(8) As FieldPlayer

            For index As Integer = 0 To 8
                flow(index) = cboPinch(index).SelectedIndex
                If flow(index) = FieldPlayer.NONE Then       '未終了
                    Exit For
                ElseIf flow(index) = FieldPlayer.PinchRunner Then   'ダミーネクスト、代走
                    ' A pinch-runner terminator is reported as FieldPlayer.NONE, so callers see
                    ' one kind of chain end.
                    flow(index) = FieldPlayer.NONE
                    Exit For
                End If
            Next
            Return flow
        End Get
    End Property

    ''' <summary>
    ''' Maps the checked error radio to a play index: rabError0 sits beside the combo two above the
    ''' end item and rabError1 beside the one directly above it. With the end at combo 3, rabError0
    ''' gives 1 and rabError1 gives 2.
    ''' </summary>
    Public ReadOnly Property ErrorFlowIndex() As Integer
        Get
            Dim index As Integer
            For index = 0 To 8
                If cboPinch(index).SelectedIndex = FieldPlayer.NONE Or cboPinch(index).SelectedIndex = FieldPlayer.PinchRunner Then
                    If rabError0.Checked Then
                        Return index - 2
                    Else
                        Return index - 1
                    End If
                End If
            Next
            ' No end item was found, so the finished For loop has left index at 9 and the result
            ' is 7 or 8, the last two combos.
            If rabError0.Checked Then
                Return index - 2
            Else
                Return index - 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter checks the matching radio; any other value leaves the radios as they are.
    ''' </summary>
    Public Property OutType() As OutType
        Get
            If rabTouch.Checked Then
                Return OutType.touchOut
            Else
                Return OutType.forceOut
            End If
        End Get
        Set(ByVal value As OutType)
            Select Case value
                Case OutType.touchOut
                    rabTouch.Checked = True
                Case OutType.forceOut
                    rabForce.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Per-base runner counts for first, second and third base. In Kakeen mode the caller's array
    ''' reference is stored, so nested dialogs read and change the same array.
    ''' </summary>
    Private _runnerCounts() As Integer = New Integer(2) {}
    ''' <summary>
    ''' Flows confirmed through nested pass dialogs, in the order they were added.
    ''' </summary>
    Private _runnerPinchFlows As New List(Of RunnerPinchFlow)
    Public ReadOnly Property RunnerPinchFlows() As List(Of RunnerPinchFlow)
        Get
            Return _runnerPinchFlows
        End Get
    End Property

    ''' <summary>
    ''' pinchFlow must hold at least nine item indexes, one per combo, and errorFlow is read only
    ''' for PinchType.Safe. For PinchType.Kakeen, runnerCounts must be supplied, and runner is the
    ''' 0-based base used for the title.
    ''' </summary>
    Public Sub New(type As PinchType, pinchFlow As Integer(),
                   Optional errorFlow As Integer = 0, Optional runnerCounts() As Integer = Nothing,
                   Optional runner As Integer = 0)
        Try
            InitializeComponent()
            ' Ratios of the actual form size to the design size; every generated position and size
            ' is multiplied by them.
            Dim wr As Double = Me.Width / cDefaultFormWidth
            Dim hr As Double = Me.Height / cDefaultFormHeight
            _pinchType = type

            cboPinch(0) = cboPinch0
            ' The first item is the end item the user picks to close the chain: safe for the two
            ' Safe types, out otherwise.
            If type = PinchType.Safe Or type = PinchType.Safe_NoError Then
                cboPinch(0).Items.Add("セーフ")
            Else
                cboPinch(0).Items.Add("アウト")
            End If
            cboPinch(0).Items.AddRange(New Object() {
                "１（ピッチャー）",
                "２（キャッチャー）",
                "３（ファースト）",
                "４（セカンド）",
                "５（サード）",
                "６（ショート）",
                "７（レフト）",
                "８（センター）",
                "９（ライト）"
                })
            ' Only Kakeen gets this item at index 10, so only there can a combo select the value
            ' the code marks as the pinch runner.
            If type = PinchType.Kakeen Then cboPinch(0).Items.Add("セーフ")

            For index As Integer = 1 To 8
                cboPinch(index) = New ComboBox
                cboPinch(index).DropDownStyle = ComboBoxStyle.DropDownList
                ' Each lower combo copies the first one's items, so an item index means the same
                ' player in every slot.
                For Each o As String In cboPinch(0).Items
                    cboPinch(index).Items.Add(o)
                Next
                cboPinch(index).Font = New Font("MS UI Gothic", 14.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                cboPinch(index).Location = New Point(12 * wr, (24 + index * ONE_HEIGHT) * hr)
                cboPinch(index).MaxDropDownItems = 13
                ' Preselected before any handler is attached, so these assignments do not run the
                ' layout logic.
                cboPinch(index).SelectedIndex = pinchFlow(index)
                cboPinch(index).Size = New System.Drawing.Size(139 * wr, 27 * hr)
                cboPinch(index).TabIndex = index
                lblArrow(index) = New Label
                lblArrow(index).Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                lblArrow(index).ForeColor = System.Drawing.SystemColors.ControlText
                lblArrow(index).Location = New System.Drawing.Point(12 * wr, (8 + index * ONE_HEIGHT) * hr)
                lblArrow(index).Size = New System.Drawing.Size(16 * wr, 16 * hr)
                lblArrow(index).Text = "↓"
            Next
      Me.grpPinch.Controls.AddRange(cboPinch)
      Me.grpPinch.Controls.AddRange(lblArrow)

            ' Handlers are attached only now, so the single selection on the next line lays out
            ' the whole form once from the preselected chain.
            For index As Integer = 0 To 8
                AddHandler cboPinch(index).SelectedIndexChanged, AddressOf cboPinch_SelectedIndexChanged
            Next
            cboPinch(0).SelectedIndex = pinchFlow(0)        '選択するとステートが変更される

            Select Case _pinchType
                Case PinchType.Safe
                    Dim count As Integer
                    For count = 0 To 8
                        If cboPinch(count).SelectedIndex = FieldPlayer.NONE Then
                            Exit For
                        End If
                    Next
                    ' Uses the same offset ErrorFlowIndex produces: with NONE at combo 3,
                    ' errorFlow 1 checks rabError0 and any other value checks rabError1. If no
                    ' combo is NONE, count ends at 9.
                    If count - 2 = errorFlow Then
                        rabError0.Checked = True
                    Else
                        rabError1.Checked = True
                    End If

                Case PinchType.Safe_NoError
                Case PinchType.Out
                    grpTouchOut.Visible = g_Settings.TouchOut Or g_Settings.ForceOut
                Case PinchType.Kakeen
                    '走者別の連携
                    _runnerCounts = runnerCounts
                    grpTouchOut.Visible = g_Settings.TouchOut Or g_Settings.ForceOut
                    pnlPass.Visible = True
                    ' A base with a zero count gets no pass button; btnPass_Click zeroes its own
                    ' runner before opening a nested form, so that form cannot open the same
                    ' runner again.
                    If runnerCounts(0) = 0 Then btnPass1.Visible = False
                    If runnerCounts(1) = 0 Then btnPass2.Visible = False
                    If runnerCounts(2) = 0 Then btnPass3.Visible = False
                    Select Case runner
                        Case 0
                            Me.Text = "一塁走者 守備状況"
                        Case 1
                            Me.Text = "二塁走者 守備状況"
                        Case 2
                            Me.Text = "三塁走者 守備状況"
                    End Select
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the layout from scratch on any change: walks the combos top-down, treats the first
    ''' NONE, pinch-runner, 11 or 12 selection as the end of the chain, and hides every combo and
    ''' arrow below it.
    ''' </summary>
    Private Sub cboPinch_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            Dim cbo As ComboBox = DirectCast(sender, ComboBox)
            Dim testOK As Boolean = True
            ' Stays 9 when no combo ends the chain.
            Dim stopIndex As Integer = 9
            For index As Integer = 0 To 8
                ' Visibility is set before testOK can flip, so the end combo itself stays visible
                ' and can still be changed.
                cboPinch(index).Visible = testOK
                If index > 0 Then lblArrow(index).Visible = testOK
                Dim selIndex As Integer = cboPinch(index).SelectedIndex
                If testOK And (selIndex = FieldPlayer.NONE Or selIndex = FieldPlayer.PinchRunner Or selIndex = 11 Or selIndex = 12) Then
                    ' In Kakeen mode a pinch-runner end enables the error choice and hides the
                    ' touch/force group, and any other end does the opposite; setRabErrorVisible
                    ' later reads rabError0.Enabled.
                    If testOK And _pinchType = PinchType.Kakeen Then
                        If cboPinch(index).SelectedIndex = FieldPlayer.PinchRunner Then ' 10
                            '代走
                            rabError0.Enabled = True
                            rabError1.Enabled = True
                            grpTouchOut.Visible = False
                        Else
                            rabError0.Enabled = False
                            rabError1.Enabled = False
                            grpTouchOut.Visible = g_Settings.TouchOut Or g_Settings.ForceOut
                        End If
                    End If
                    testOK = False
                    stopIndex = index
                End If
            Next

            ' Places the error radios beside the two combos above the end item. With the end at
            ' combo 0 nothing has been entered, so OK and the pass panel are disabled.
            Select Case stopIndex
                Case 0
                    rabError0.Top = 0
                    rabError1.Top = 0
                    btnOK.Enabled = False
                    pnlPass.Enabled = False
                    setRabErrorVisible(_pinchType, _comboCount.count1, stopIndex)
                Case 1
                    rabError0.Top = 0
                    rabError1.Top = cboPinch(0).Top
                    ' With one play only rabError1 can be offered, so it is forced checked.
                    rabError1.Checked = True
                    btnOK.Enabled = True
                    pnlPass.Enabled = True
                    setRabErrorVisible(_pinchType, _comboCount.count2, stopIndex)
                Case Else
                    rabError0.Top = cboPinch(stopIndex - 2).Top
                    rabError1.Top = cboPinch(stopIndex - 1).Top
                    btnOK.Enabled = True
                    pnlPass.Enabled = True
                    setRabErrorVisible(_pinchType, _comboCount.count3, stopIndex)
            End Select

            ' The touch/force group sits beside the end combo, or beside the last combo when the
            ' chain fills all nine.
            If stopIndex <= 8 Then
                grpTouchOut.Top = cboPinch(stopIndex).Top - 8
            Else
                grpTouchOut.Top = cboPinch(8).Top - 8
            End If
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For count 2, rabError0 is hidden first and later branches touch it only for count 3, so a
    ''' single play shows at most rabError1. Safe shows the radios, Kakeen shows them only for a
    ''' pinch-runner end, and other types hide them.
    ''' </summary>
    Private Sub setRabErrorVisible(targetType As PinchType, comboCount As Integer, stopIndex As Integer)
        If comboCount = _comboCount.count1 Then
            rabError0.Visible = False
            rabError1.Visible = False
        Else
            If comboCount = _comboCount.count2 Then rabError0.Visible = False
            If targetType = PinchType.Safe Then
                If comboCount = _comboCount.count3 Then rabError0.Visible = True
                rabError1.Visible = True
            ElseIf targetType = PinchType.Kakeen Then
                If stopIndex <= 8 Then
                    If cboPinch(stopIndex).SelectedIndex = FieldPlayer.PinchRunner Then ' 10
                        '代走
                        If comboCount = _comboCount.count3 Then rabError0.Visible = True
                        rabError1.Visible = True
                    Else
                        If comboCount = _comboCount.count3 Then rabError0.Visible = False
                        rabError1.Visible = False
                    End If
                ElseIf rabError0.Enabled Then
                    If comboCount = _comboCount.count3 Then rabError0.Visible = True
                    rabError1.Visible = True
                Else
                    If comboCount = _comboCount.count3 Then rabError0.Visible = False
                    rabError1.Visible = False
                End If
            Else
                If comboCount = _comboCount.count3 Then rabError0.Visible = False
                rabError1.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the selection just above the first NONE or pinch-runner combo, which is the last
    ''' fielder in the chain, or combo 8 when none ends it. The pass panel is disabled when combo 0
    ''' is the end, so the buttons do not call this with index - 1 at -1.
    ''' </summary>
    Private Function lastFlow() As Integer
        Try
            For index As Integer = 0 To 8
                If cboPinch(index).SelectedIndex = FieldPlayer.NONE Or cboPinch(index).SelectedIndex = FieldPlayer.PinchRunner Then
                    Return cboPinch(index - 1).SelectedIndex
                End If
            Next
            Return cboPinch(8).SelectedIndex
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens a nested Kakeen form for the runner in the button's Tag, with its chain starting from
    ''' this chain's last fielder. On OK, it records that runner's flow followed by every flow the
    ''' nested form gathered.
    ''' </summary>
    Private Sub btnPass_Click(sender As Object, e As EventArgs) Handles btnPass1.Click, btnPass2.Click, btnPass3.Click
        Try
            Dim btn As Button = DirectCast(sender, Button)
            Dim runner As Integer = btn.Tag
            Dim pflow() As Integer = New Integer(8) {}
            pflow(0) = lastFlow()
            ' Zeroing this runner in the shared array hides its pass button in the nested form;
            ' the count is set back to 1 after the dialog closes.
            _runnerCounts(runner) = 0
            Using frm As New PinchPlayForm(PinchType.Kakeen, pflow, 0, _runnerCounts, runner)
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    Dim list As List(Of RunnerPinchFlow) = frm.RunnerPinchFlows
                    Dim rp As New RunnerPinchFlow
                    rp.Runner = runner
                    rp.PinchFlow = frm.PinchFlow
                    rp.OutType = frm.OutType
                    ' The nested form's error radios are enabled only when its chain ended on a
                    ' pinch runner; otherwise -1 marks that there is no error index.
                    If frm.rabError0.Enabled Then
                        rp.ErrorFlowIndex = frm.ErrorFlowIndex
                    Else
                        rp.ErrorFlowIndex = -1
                    End If
                    ' This runner's flow goes before the nested ones, so the list comes out
                    ' depth-first.
                    _runnerPinchFlows.Add(rp)
                    For Each rp In list
                        _runnerPinchFlows.Add(rp)
                    Next
                    ' When this form is shown with ShowDialog, as the nested forms are, setting
                    ' DialogResult closes it with OK as soon as one runner is confirmed.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End Using
            _runnerCounts(runner) = 1
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub

End Class
