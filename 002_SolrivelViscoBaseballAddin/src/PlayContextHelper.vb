' Rebuilds the state of play for one inning by starting from a fresh half-inning context and
' replaying that inning's stored record strings through a PlayController. GetPlayContext combines
' the starting context, which carries in the scores and the lineups with earlier member changes
' applied, with GetPlayRecords, then assigns players to order boxes. MoveTo replays only a prefix
' of a record list into a context the caller already built.
Imports Baseball = Solrivel.Visco.Baseball

Friend Class PlayContextHelper

    Public Shared Function GetPlayContext(inning As Inning) As Baseball.PlayContext
        ' The context starts at the top of this half-inning, and each Play call below mutates it
        ' in place, so after the loop it reflects every stored record.
        Dim context = GetPlayContextInStartingHalfInning(inning)
        Dim pp As New Baseball.PlayController(context)
        For Each record In GetPlayRecords(inning)
            pp.Play(record)
        Next
        ' Runs after the replay so that the box allocation matches the lineups as the records left
        ' them.
        Call PlayerHelper.AllocateToOrderBox(context.PlayerListSets)
        Return context
    End Function

    Public Shared Function GetPlayContextInStartingHalfInning(inning As Inning) As Baseball.PlayContext
        Dim context As New Baseball.PlayContext
        context.HalfInning = New Baseball.HalfInning
        context.HalfInning.InitialBattingOrder = inning.StartMasuID
        context.HalfInning.IsTop = inning.ScorePage.IsFirst
        context.HalfInning.TimesOfInning = inning.InningNum
        ' In a top half neither team has batted in this inning yet, so both totals are read at
        ' InningNum - 1. In a bottom half team 0 has already finished its half of the same inning.
        ' For example, in the bottom of the 3rd, team 0 is read at 3 and team 1 at 2.
        If context.HalfInning.IsTop Then
            context.Scores(0) = inning.ScorePage.GetTokuten(0, context.HalfInning.TimesOfInning - 1)
            context.Scores(1) = inning.ScorePage.GetTokuten(1, context.HalfInning.TimesOfInning - 1)
        Else
            context.Scores(0) = inning.ScorePage.GetTokuten(0, context.HalfInning.TimesOfInning)
            context.Scores(1) = inning.ScorePage.GetTokuten(1, context.HalfInning.TimesOfInning - 1)
        End If
        context.PlayerListSets = PlayerHelper.GetPlayerListSets(inning)
        ' The current batter starts at the initial batting order, which is the inning's
        ' StartMasuID.
        context.BattingOrder = context.HalfInning.InitialBattingOrder
        Return context
    End Function

    Public Shared Function GetPlayRecords(inning As Inning) As List(Of Baseball.PlayRecord)
        Return ArrayToPlayRecords(inning.GetRecords())
    End Function

    ''' <summary>
    ''' Every element must be a String, because the For Each casts each one. Output order follows
    ''' array order, so records replay in stored order.
    ''' </summary>
    Public Shared Function ArrayToPlayRecords(recordStringArray As Array) As List(Of Baseball.PlayRecord)
        Dim records As New List(Of Baseball.PlayRecord)
        For Each recordString As String In recordStringArray
            records.Add(Baseball.PlayRecordHelper.GeneratePlayRecord(recordString))
        Next
        Return records
    End Function

    ''' <summary>
    ''' Replays records 0 through index - 1, so an index of 0 plays nothing. Calls accumulate on the
    ''' given context, so it must be in the state expected before records(0).
    ''' </summary>
    Public Shared Sub MoveTo(context As Baseball.PlayContext, records As List(Of Baseball.PlayRecord), index As Integer)
        Dim pp As New Baseball.PlayController(context)
        For i = 0 To index - 1
            pp.Play(records(i))
        Next
    End Sub

End Class
