' Lets the user pick one of two OccasionCase values with a button. Each handler stores the choice,
' sets DialogResult to OK and closes the form, and callers then read CheckTiming.
Imports Solrivel.Visco.Baseball

''' <summary>
''' ベースボールにおいて盗塁刺のタイミングを選択するためのフォームクラスです。
''' </summary>
Friend Class TimingForm

  Public Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Until a button is pressed this returns the default OccasionCase, so read it only after an OK
  ''' result.
  ''' </summary>
  Public ReadOnly Property CheckTiming() As OccasionCase
    Get
      Return MyCheckTiming
    End Get
  End Property

  Private MyCheckTiming As OccasionCase

  Private Sub btnPitching_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPitching.Click
    MyCheckTiming = OccasionCase.Pitching
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub btnBeforeNextPitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBeforeNextPitch.Click
    MyCheckTiming = OccasionCase.BeforeAfter
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub
End Class
