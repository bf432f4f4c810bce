''' <summary>
''' Holds the header information of one game as plain properties, and compares two instances field
''' by field. Equals returns False at the first field that differs and True only when all of them
''' match. Strings are compared with String.Equals, which is ordinal and case-sensitive. Because it
''' is an overload taking GameInfo, it is chosen only when the argument is typed as GameInfo; a call
''' through Object still falls back to reference equality.
''' </summary>
Friend Class GameInfo

    Public Property OurTeamIsFirst() As Boolean
    Public Property FirstTeam() As String
    Public Property FirstManager() As String
    Public Property LastTeam() As String
    Public Property LastManager() As String
    Public Property Taikai() As String
    Public Property TaikaiLabel() As String
    Public Property Kaisen() As String
    Public Property KaisenLabel() As String
    Public Property Kaisaibi() As DateTime
    Public Property StartTime() As TimeSpan
    Public Property EndTime() As TimeSpan
    Public Property Location() As String
    Public Property State() As String
    Public Property Weather() As String
    Public Property Wind() As String
    Public Property Audience() As String
    Public Property HomeUmpire() As String
    Public Property BaseUmpire1() As String
    Public Property BaseUmpire2() As String
    Public Property BaseUmpire3() As String
    Public Property LeftUmpire() As String
    Public Property RightUmpire() As String
    Public Property BroadCast() As String
    Public Property Scorer() As String

    ''' <summary>
    ''' Every string property of this instance must be set, and gameInfo must not be Nothing, since
    ''' Equals is called on each of them. A Nothing property on the argument side only yields False.
    ''' </summary>
    Public Overloads Function Equals(ByVal gameInfo As GameInfo) As Boolean

        With gameInfo

            If Not Me.OurTeamIsFirst.Equals(.OurTeamIsFirst) Then Return False
            If Not Me.FirstTeam.Equals(.FirstTeam) Then Return False
            If Not Me.FirstManager.Equals(.FirstManager) Then Return False
            If Not Me.LastTeam.Equals(.LastTeam) Then Return False
            If Not Me.LastManager.Equals(.LastManager) Then Return False
            If Not Me.Taikai.Equals(.Taikai) Then Return False
            If Not Me.TaikaiLabel.Equals(.TaikaiLabel) Then Return False
            If Not Me.Kaisen.Equals(.Kaisen) Then Return False
            If Not Me.KaisenLabel.Equals(.KaisenLabel) Then Return False
            ' DateTime equality includes the time of day, so two values on the same date but at
            ' different times are not equal.
            If Not Me.Kaisaibi.Equals(.Kaisaibi) Then Return False
            ' Only the Hours and Minutes components are compared, so seconds and whole days are
            ' ignored: 13:05:10 equals 13:05:40, and 1.13:05 equals 13:05.
            If Not Me.StartTime.Hours.Equals(.StartTime.Hours) Then Return False
            If Not Me.StartTime.Minutes.Equals(.StartTime.Minutes) Then Return False
            If Not Me.EndTime.Hours.Equals(.EndTime.Hours) Then Return False
            If Not Me.EndTime.Minutes.Equals(.EndTime.Minutes) Then Return False
            If Not Me.Location.Equals(.Location) Then Return False
            If Not Me.State.Equals(.State) Then Return False
            If Not Me.Weather.Equals(.Weather) Then Return False
            If Not Me.Wind.Equals(.Wind) Then Return False
            If Not Me.Audience.Equals(.Audience) Then Return False
            If Not Me.HomeUmpire.Equals(.HomeUmpire) Then Return False
            If Not Me.BaseUmpire1.Equals(.BaseUmpire1) Then Return False
            If Not Me.BaseUmpire2.Equals(.BaseUmpire2) Then Return False
            If Not Me.BaseUmpire3.Equals(.BaseUmpire3) Then Return False
            If Not Me.LeftUmpire.Equals(.LeftUmpire) Then Return False
            If Not Me.RightUmpire.Equals(.RightUmpire) Then Return False
            If Not Me.BroadCast.Equals(.BroadCast) Then Return False
            If Not Me.Scorer.Equals(.Scorer) Then Return False

            Return True

        End With

    End Function

End Class
