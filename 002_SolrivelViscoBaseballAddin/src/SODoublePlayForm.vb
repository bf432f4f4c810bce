' Builds a two-record double play in which the batter strikes out and a runner is then put out on
' a steal or a pickoff. The constructor lists the occupied bases as runner choices. The fielding
' button opens PinchPlayForm to set the throw sequence and out type, and confirming it enables OK.
' PlayRecords then reads the form's controls and these saved fields to build the records.
Imports Solrivel.Visco.Baseball

Friend Class SODoublePlayForm

    Private _param As SODoublePlayFormParam

    ''' <summary>
    ''' Nine-slot throw sequence that is passed to PinchPlayForm and replaced by its result; slot 0
    ''' starts as the catcher.
    ''' </summary>
    Private _pinchFlow(8) As FieldPlayer
    Private _outType As OutType = OutType.CatchOut

    Public Sub New(ByVal param As SODoublePlayFormParam)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _param = param

        '送球先初期値の設定
        _pinchFlow(0) = FieldPlayer.Catcher

        Dim i As Integer
        ' Walks from third base down to first, so the lead runner is listed first; for example,
        ' base 3 takes the label at RUNNER_LABELS(2).
        For i = 3 To 1 Step -1
            Dim bo As Integer? = _param.RunContext.GetBattingOrderOnBase(i)
            If bo.HasValue Then
                cboRunner.Items.Add(New MyComboItem(Of Integer)(bo.Value, Constants.RUNNER_LABELS(i - 1)))
            End If
        Next
        ' Preselects the first listed entry, which is the lead runner.
        cboRunner.SelectedIndex = 0
    End Sub

    Public ReadOnly Property PlayRecords() As List(Of PlayRecord)
        Get
            ' Order matters: the strikeout record comes first, then the runner's out.
            Dim records As New List(Of PlayRecord)

            ' 空振り三振・見逃し三振
            Dim rec0 As PlayRecord
            If rabLooking.Checked Then
                rec0 = ViscoStencil.BallIdToRecord(ViscoStencil.BallIDs.StrikeLooking)
            Else
                rec0 = ViscoStencil.BallIdToRecord(ViscoStencil.BallIDs.StrikeSwing)
            End If
            rec0.BattingOrder = _param.BattingOrder
            records.Add(rec0)

            ' アウト
            Dim rec1 As New PlayRecordOut
            If rabStealOut.Checked Then
                rec1.Reason = OutReason.StealOut
            Else
                rec1.Reason = OutReason.PickoffOut
            End If
            ' All nine slots are appended, including any the fielding dialog left unset.
            rec1.BallFlow.AddRange(_pinchFlow)
            rec1.CheckTiming = OccasionCase.Action
            rec1.OutType = _outType
            ' The out is charged to the runner's batting order chosen in the combo, not to the
            ' batter.
            rec1.BattingOrder = CType(cboRunner.SelectedItem, MyComboItem(Of Integer)).Value
            records.Add(rec1)

            Return records
        End Get
    End Property

    ' OKボタン押下時の処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnOK.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ' 守備状況ボタン押下時の処理
    Private Sub btnPinchPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPinchPlay.Click
        Try
            Using f As New PinchPlayForm(PinchType.Out, _pinchFlow, 0, Nothing, 0)
                f.OutType = _outType

                If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    _pinchFlow = f.PinchFlow
                    _outType = f.OutType
                    ' OK is enabled only here, after a fielding sequence has been confirmed.
                    btnOK.Enabled = True
                End If
            End Using
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub


End Class
