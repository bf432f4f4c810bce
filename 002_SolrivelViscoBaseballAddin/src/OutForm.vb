' Collects how an out was made in a modal dialog and returns it as a PlayRecordOut. The checked
' radio button sets the out reason. For touch, overrun, steal and pickoff outs, OK stays disabled
' until the play-flow dialog supplies a flow with a nonzero first entry. Pressing OK decides the
' timing and closes the dialog with OK. Callers then read PlayRecord, which builds a new record
' from the stored fields on every read.
Imports Solrivel.Visco.Baseball

Partial Friend Class OutForm

Public Sub New(ByVal isFirstPlay As Boolean)

    ' この呼び出しは、Windows フォーム デザイナで必要です。
    Try
        InitializeComponent()
        _isFirstPlay = isFirstPlay
        '初期設定
        cboGrounder.SelectedIndex = 0
        rabTouch.Checked = True
    Catch ex As Exception
        AppTools.ShowErrorMessage(ex)
    End Try

    ' InitializeComponent() 呼び出しの後で初期化を追加します。

End Sub

#Region " Members "
    Private _reason As OutReason
    ''' <summary>
    ''' Nine slots, indexes 0 to 8; the whole array is replaced by the one PinchPlayForm returns.
    ''' </summary>
    Private _pinchFlow() As FieldPlayer = New FieldPlayer(8) {}
    Private _checkTiming As OccasionCase
    Private _outType As OutType = OutType.CatchOut         '通常プレー以外からであれば、フラグは立てておく
    Private _isFirstPlay As Boolean

    Public ReadOnly Property PlayRecord() As PlayRecordOut
        Get
            PlayRecord = New PlayRecordOut()
            'アウト要因
            PlayRecord.Reason = _reason
            '守備者
            PlayRecord.Fielder = CType(cboGrounder.SelectedIndex + 1, FieldPlayer?)
            'ベース・バイ・ベース
            PlayRecord.BallFlow.AddRange(_pinchFlow)
            'タイミング
            PlayRecord.CheckTiming = _checkTiming
            PlayRecord.OutType = _outType
        End Get
    End Property

#End Region


    Private Sub rabReason_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rabTouch.CheckedChanged, rabOverRun.CheckedChanged, rabStealOut.CheckedChanged, rabPickoffOut.CheckedChanged, rabDefInterfere.CheckedChanged
        Try
            Dim radio As RadioButton = CType(sender, RadioButton)
            ' Relies on each radio button's TabIndex equalling its OutReason value, so changing
            ' the tab order changes the recorded reason.
            Dim reason As OutReason = CType(radio.TabIndex, OutReason)
            ' This handler runs both for the button being unchecked and for the one being checked;
            ' only the checked one stores its reason.
            If radio.Checked = True Then
                _reason = reason
            End If
            'タイミングを取る守備プレーを選択した時
            Select Case reason
                Case OutReason.Touch, OutReason.OverRun, OutReason.StealOut, OutReason.PickoffOut
                    btnPinchPlay.Enabled = radio.Checked
                    If radio.Checked = True Then
                        ' A flow entered earlier keeps OK usable when the user switches back to
                        ' one of these reasons.
                        btnOK.Enabled = _pinchFlow(0) > 0
                    Else
                        btnOK.Enabled = True
                    End If
                Case OutReason.DefInterfere
                    ' The fielder combo is editable only while defensive interference is chosen.
                    cboGrounder.Enabled = radio.Checked
            End Select
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' プレー経過ボタンを押して、ベース・バイ・ベースを入力する画面を起動する
    ''' </summary>
    Private Sub btnPinchPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPinchPlay.Click
        Try
            Using dlg As New PinchPlayForm(PinchType.Out, _pinchFlow, 0, Nothing, 0)
                ' Passing the current out type lets the flow dialog start from the last choice.
                dlg.OutType = _outType
                Dim result As DialogResult = dlg.ShowDialog(Me)
                If result = DialogResult.OK Then
                    _pinchFlow = dlg.PinchFlow
                    _outType = dlg.OutType
                    btnOK.Enabled = True
                End If
            End Using
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' リアルタイム入力時用のタイミングを決定する
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            'タイミングを選択
            Dim timing As OccasionCase? = decideTiming()
            '選択されない時は終了
            If timing Is Nothing Then Exit Sub
            _checkTiming = CType(timing, OccasionCase)

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 状況ごとにタイミングを決定する
    ''' </summary>
    Private Function decideTiming() As OccasionCase?
        ' On the first play the timing is always Action, with no prompt.
        If _isFirstPlay = True Then
            Return OccasionCase.Action
        Else
            Select Case _reason
                Case OutReason.StealOut, OutReason.PickoffOut
                    Using chkForm As New TimingForm()
                        If _reason = OutReason.PickoffOut Then
                            chkForm.Label1.Text = "牽制死のタイミングを選択してください。"
                        Else
                            chkForm.Label1.Text = "盗塁刺のタイミングを選択してください。"
                        End If
                        ' Cancelling gives Nothing, which btnOK_Click treats as an abort.
                        If chkForm.ShowDialog() <> DialogResult.OK Then
                            Return Nothing
                        End If
                        Return chkForm.CheckTiming
                    End Using
                Case Else
                    Return OccasionCase.Action
            End Select
        End If
    End Function
End Class
