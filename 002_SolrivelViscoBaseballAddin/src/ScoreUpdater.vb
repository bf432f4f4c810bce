' Turns the stats changes produced by one play into counter increments, dispatching each event on
' its runtime type. Batting events go to the RealTimeScoreSetter, keyed by the player's batting
' Order, and fielding events go to it keyed by PositionInt. Half-inning events go to the
' InningTotal of the inning given at construction. Both targets are fixed in the constructor. When
' the setter is Nothing, batting and fielding events are dropped while half-inning totals are
' still added.
Imports Solrivel.Visco.Baseball
Imports Solrivel.visCommon

''' <summary>
''' 1プレイのスコアを処理するクラス
''' </summary>
Friend Class ScoreUpdater

    ''' <summary>
    ''' Inning whose InningTotal receives the half-inning counts; it is used whether or not a setter
    ''' exists.
    ''' </summary>
    Private _inning As Inning
    ''' <summary>
    ''' May be Nothing; every setter call below sits behind a check of UpdateScore, so only
    ''' half-inning stats are recorded then.
    ''' </summary>
    Private _setter As RealTimeScoreSetter

    Public Sub New(ByVal inning As Inning, ByVal setter As RealTimeScoreSetter)
        _inning = inning
        _setter = setter
    End Sub
    ''' <summary>
    ''' Applies the events in list order; an empty list changes nothing.
    ''' </summary>
    Public Sub UpdateScores(ByVal scorings As List(Of StatsChangedEventArgs))
        For Each scoring As StatsChangedEventArgs In scorings
            UpdateScore(scoring)
        Next
    End Sub
    ''' <summary>
    ''' Events of any other type, and batting or fielding events without a setter, pass through with
    ''' no effect.
    ''' </summary>
    Public Sub UpdateScore(ByVal scoring As StatsChangedEventArgs)
        If TypeOf scoring Is Baseball.BattingStatsChangedEventArgs Then
            If _setter IsNot Nothing Then
                UpdateBattingScore(DirectCast(scoring, BattingStatsChangedEventArgs))
            End If
        ElseIf TypeOf scoring Is Baseball.FieldingStatsChangedEventArgs Then
            If _setter IsNot Nothing Then
                UpdateFieldingScore(DirectCast(scoring, FieldingStatsChangedEventArgs))
            End If
        ElseIf TypeOf scoring Is Baseball.HalfInningStatsChangedEventArgs Then
            UpdateHalfInningScore(DirectCast(scoring, HalfInningStatsChangedEventArgs))
        End If
    End Sub
    ''' <summary>
    ''' Each listed key adds one to the batter's row picked by Player.Order. Ruida is the only case
    ''' that passes an amount, taken from CountUp, which must hold a value for that key. Keys not
    ''' listed are ignored.
    ''' </summary>
    Public Sub UpdateBattingScore(ByVal scoring As BattingStatsChangedEventArgs)
        Select Case scoring.Key
            Case StatsKey.Daseki
                _setter.AddDaseki(scoring.Player.Order)
            Case StatsKey.Dasuu
                _setter.AddDasuu(scoring.Player.Order)
            Case StatsKey.Tokuten
                _setter.AddTokuten(scoring.Player.Order)
            Case StatsKey.Anda
                _setter.AddAnda(scoring.Player.Order)
            Case StatsKey.Honruida
                _setter.AddHonruida(scoring.Player.Order)
            Case StatsKey.Ruida
                _setter.AddRuida(scoring.Player.Order, scoring.CountUp.Value)
            Case StatsKey.Daten
                _setter.AddDaten(scoring.Player.Order)
            Case StatsKey.Tourui
                _setter.AddTourui(scoring.Player.Order)
            Case StatsKey.Gida
                _setter.AddGida(scoring.Player.Order)
            Case StatsKey.Gihi
                _setter.AddGihi(scoring.Player.Order)
            Case StatsKey.FourBall
                _setter.AddFourBall(scoring.Player.Order)
            Case StatsKey.DeadBall
                _setter.AddDeadBall(scoring.Player.Order)
            Case StatsKey.Sansin
                _setter.AddSansin(scoring.Player.Order)
            Case StatsKey.Zanrui
                _setter.AddZanrui(scoring.Player.Order)
        End Select
    End Sub
    ''' <summary>
    ''' Fielding counts go to the column picked by the fielder's PositionInt, not by batting order;
    ''' keys other than these three are ignored.
    ''' </summary>
    Public Sub UpdateFieldingScore(ByVal scoring As FieldingStatsChangedEventArgs)
        Select Case scoring.Key
            Case StatsKey.Sisatu
                _setter.AddSisatu(scoring.Player.PositionInt)
            Case StatsKey.Hosatu
                _setter.AddHosatu(scoring.Player.PositionInt)
            Case StatsKey.Sissaku
                _setter.AddSissaku(scoring.Player.PositionInt)
        End Select
    End Sub
    ''' <summary>
    ''' Writes to the inning's own total instead of the setter, so this runs even when the setter is
    ''' Nothing; only these six keys count.
    ''' </summary>
    Public Sub UpdateHalfInningScore(ByVal scoring As HalfInningStatsChangedEventArgs)
        Select Case scoring.Key
            Case StatsKey.Anda '安打
                _inning.InningTotal.AddAnda()

            Case StatsKey.FourBall '四球
                _inning.InningTotal.AddFourBall()

            Case StatsKey.DeadBall '死球
                _inning.InningTotal.AddDeadBall()

            Case StatsKey.Sissaku
                _inning.InningTotal.AddSissaku() '失策

            Case StatsKey.Tokuten
                _inning.InningTotal.AddTokuten()

            Case StatsKey.BallCount
                _inning.InningTotal.AddBallCount()

        End Select
    End Sub

End Class
