''' <summary>
''' 打球後の走者の進塁数を入力するフォームクラスです。塁上にいる走者の行だけが有効になります。
''' </summary>
Friend Class AutoAdvanceForm

    ''' <summary>
    ''' 一塁・二塁・三塁走者の進塁数の入力欄(添字 0～2)。
    ''' </summary>
    Private _nudAdvs() As NumericUpDown

    Public Sub New(ByVal param As AutoAdvanceFormParam)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The array lets each row be handled by index 0 to 2, which is the base number minus one.
        _nudAdvs = New NumericUpDown() {nudAdv1, nudAdv2, nudAdv3}
        Dim labels() As Label = {lblRunner1, lblRunner2, lblRunner3}
        For i As Integer = 0 To 2
            Dim numOfBase As Integer = i + 1
            labels(i).Text = Constants.RUNNER_LABELS(i)
            ' 本塁までの残りの塁数が上限。打球から想定される進塁数を既定値とする
            _nudAdvs(i).Maximum = 4 - numOfBase
            If param.RunContext.ExistsRunnerOnBase(numOfBase) Then
                ' The default is param.AdvNum clamped to 0..(4 - numOfBase). For example, AdvNum 3
                ' for the runner on second gives 2, which brings him home.
                _nudAdvs(i).Value = Math.Max(0, Math.Min(param.AdvNum, 4 - numOfBase))
            Else
                _nudAdvs(i).Value = 0
                ' Rows with no runner are disabled, and AdvNumOfRunners returns 0 for them
                ' whatever value they show.
                _nudAdvs(i).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' index 0～2 は一塁～三塁の走者の進塁数。0 以下はその走者が進塁しないことを表す。
    ''' </summary>
    Public ReadOnly Property AdvNumOfRunners(ByVal index As Integer) As Integer
        Get
            ' index must be 0 to 2, because any other value makes the array access throw.
            If _nudAdvs(index).Enabled = False Then Return 0
            Return CInt(_nudAdvs(index).Value)
        End Get
    End Property

End Class
