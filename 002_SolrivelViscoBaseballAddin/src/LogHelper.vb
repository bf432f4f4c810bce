' Turns a play result's stats changes into one-line messages grouped by kind of change. Each
' batting, fielding or pitching change becomes its stat key with numeric value, the count-up
' amount and the player's number and name, plus batting order and position value for batting and
' fielding, joined with spaces.
Imports Solrivel.Visco.BaseballAddin.ViscoStencil
Imports Solrivel.visCommon

Friend Class LogHelper
    Friend Shared Sub WriteParyLogDebug(ByVal result As Global.Solrivel.Visco.Baseball.PlayResult)
        Dim dic As New Dictionary(Of String, List(Of String))
        ' A result with no StatsChanges yields nothing.
        If result.StatsChanges IsNot Nothing Then
            For Each e As Global.Solrivel.Visco.Baseball.StatsChangedEventArgs In result.StatsChanges
                Dim s As String = ""
                Dim msgs As New List(Of String)
                If TypeOf e Is Global.Solrivel.Visco.Baseball.BattingStatsChangedEventArgs Then
                    Dim eb As Global.Solrivel.Visco.Baseball.BattingStatsChangedEventArgs = DirectCast(e, Global.Solrivel.Visco.Baseball.BattingStatsChangedEventArgs)
                    s = "BattingStatsChangedEventArgs"
                    msgs.Add("【打撃成績】")
                    ' A key whose enum value is 5 appears as its name followed by (5).
                    msgs.Add(eb.Key.ToString & "(" & CInt(eb.Key).ToString & ")")
                    msgs.Add("：" & eb.CountUp.ToString)
                    msgs.Add("　選手：[打順:" & eb.Player.Order.ToString & ",ポジション:(" & CInt(eb.Player.Position).ToString & ")]" & eb.Player.Number & "." & eb.Player.Name)
                ElseIf TypeOf e Is Global.Solrivel.Visco.Baseball.FieldingStatsChangedEventArgs Then
                    Dim ef As Global.Solrivel.Visco.Baseball.FieldingStatsChangedEventArgs = DirectCast(e, Global.Solrivel.Visco.Baseball.FieldingStatsChangedEventArgs)
                    s = "FieldingStatsChangedEventArgs"
                    msgs.Add("【守備成績】")
                    msgs.Add(ef.Key.ToString & "(" & CInt(ef.Key).ToString & ")")
                    msgs.Add("：" & ef.CountUp.ToString)
                    msgs.Add("　選手：[打順:" & ef.Player.Order.ToString & ",ポジション:(" & CInt(ef.Player.Position).ToString & ")]" & ef.Player.Number & "." & ef.Player.Name)
                ElseIf TypeOf e Is Global.Solrivel.Visco.Baseball.PitchingStatsChangedEventArgs Then
                    Dim ep As Global.Solrivel.Visco.Baseball.PitchingStatsChangedEventArgs = DirectCast(e, Global.Solrivel.Visco.Baseball.PitchingStatsChangedEventArgs)
                    s = "PitchingStatsChangedEventArgs"
                    msgs.Add("【投手成績】")
                    msgs.Add(ep.Key.ToString & "(" & CInt(ep.Key).ToString & ")")
                    msgs.Add("：" & ep.CountUp.ToString)
                    ' Pitching lines carry only the player's number and name.
                    msgs.Add("　選手：" & ep.Player.Number & "." & ep.Player.Name)
                End If
                ' Changes of any other type leave msgs empty and are skipped, so the dictionary
                ' holds at most three keys, one per recognised event-args type name.
                If msgs.Count > 0 Then
                    If Not dic.ContainsKey(s) Then
                        dic.Add(s, New List(Of String))
                    End If
                    dic(s).Add(String.Join(" ", msgs.ToArray))
                End If
            Next
            If dic.Keys.Count > 0 Then
                For Each key As String In dic.Keys
                    For Each msg As String In dic(key)
                    Next
                Next
            End If
        End If
    End Sub
End Class
