''' <summary>
''' Carries both teams' final scores, the game-set info and pitcher names; the constructor makes two
''' pitcher-list slots, each Nothing until assigned.
''' </summary>
Friend Class GameSetFormParam
    Public PitcherNames As List(Of String)()
    Public Sub New()
        PitcherNames = New List(Of String)(1) {}
    End Sub
    Public Property TopTeamTokuten As Integer
    Public Property BottomTeamTokuten As Integer
    Public Property GameSetInfo As Baseball.PlayRecordGameSetInfo
End Class
