' Builds both teams' player lists: the starting members come from the document, member changes are
' replayed from the innings' custom records in game order, and players are assigned to order
' boxes. The document-level getMemberChanges walks the top and bottom score pages' innings
' alternately, optionally stopping before a given inning. Its two overloads break the work down
' into one inning and then one record, routing each change to a team index.
Imports Baseball = Solrivel.Visco.Baseball
Imports Visio = Microsoft.Office.Interop.Visio

Friend Class PlayerHelper

    Public Shared Function GetLatestPlayerListSets(doc As Visio.Document) As Baseball.PlayerListSets
        Dim lists = GetInitialPlayerListSets(doc)
        ' Passing Nothing leaves the stop values at 0, while inning numbers start at 1, so every
        ' inning's changes are applied.
        Dim changeInfo = getMemberChanges(doc, Nothing)
        Call RefrectMemberChanges(lists, changeInfo)
        Return lists
    End Function

    Public Shared Function GetPlayerListSets(inning As Inning) As Baseball.PlayerListSets
        Dim doc = inning.Shape.Document
        Dim lists = GetInitialPlayerListSets(doc)
        ' Collects only the changes made before this inning; the inning itself is excluded.
        Dim changeInfo = getMemberChanges(doc, inning)
        Call RefrectMemberChanges(lists, changeInfo)
        Return lists
    End Function

    Public Shared Function GetInitialPlayerListSets(doc As Visio.Document) As Baseball.PlayerListSets
        Dim vDoc As New ViscoDocument(doc)
        Dim initialList = vDoc.GetStartingMember
        ' A position of 0 for team 0's first player is treated as an unset lineup, and both teams'
        ' first nine get position and order 1 to 9, so player 3 becomes position 3 in order 3.
        If initialList(0).Player(0).PositionInt = 0 Then
            For t = 0 To 1
                For i As Integer = 0 To 8
                    initialList(t).Player(i).PositionInt = i + 1
                    initialList(t).Player(i).Order = i + 1
                Next
            Next
        End If
        Dim lists As New Baseball.PlayerListSets

        For t As Integer = 0 To 1
            lists(t).Current = initialList(t)
            ' Ten slots are scanned and Undefined slots are skipped. Every starter except a
            ' designated hitter gets Siai = 1.
            For i As Integer = 0 To 9
                Dim player = initialList(t).Player(i)
                If player.Position <> Baseball.PlayerPosition.Undefined Then
                    lists(t).AllPlayers.Add(player)
                    If player.Position <> Baseball.PlayerPosition.DesignatedHitter Then player.FieldingStats.Siai = 1
                End If
            Next
        Next
        Return lists
    End Function

    Private Shared Sub RefrectMemberChanges(listSets As Baseball.PlayerListSets, changeInfo As MemberChangeInfo)
        For t As Integer = 0 To 1
            For Each c In changeInfo(t)
                listSets(t).MemberChange(c, True)
            Next
            ' Boxes are allocated after all of a team's changes are applied.
            Call AllocateToOrderBox(listSets(t).AllPlayers)
        Next
    End Sub

    Public Shared Function AllocateToOrderBox(allPlayers As List(Of Baseball.Player)) As OrderInfo
        Dim orderInfo As New OrderInfo
        For Each player In allPlayers
            ' Any designated hitter switches on the tenth box before allocation starts, so this
            ' loop must come before the allocation loop.
            If player.Position = Baseball.PlayerPosition.DesignatedHitter Then
                orderInfo.OrderOfUsingTenthBox = 10
                Exit For
            End If
        Next
        For Each player In allPlayers
            orderInfo.AllocateToBox(player)
        Next
        Return orderInfo
    End Function

    Public Shared Sub AllocateToOrderBox(listSets As Baseball.PlayerListSets)
        For t As Integer = 0 To 1
            Call AllocateToOrderBox(listSets(t).AllPlayers)
        Next
    End Sub

    Private Shared Function getMemberChanges(doc As Visio.Document, untilInning As Inning) As MemberChangeInfo
        Dim membersInfo As New MemberChangeInfo
        ' Index 0 holds the top page's inning and index 1 the bottom page's, each starting at
        ' inning 1; the loop runs until both chains end.
        Dim innings(1) As Inning
        For tb = 0 To 1
            innings(tb) = (New ScorePage(doc, tb)).Inning(1, False, False)
        Next
        Dim inningNum As Integer = 1

        Dim untilTB As Integer
        Dim untilInningNum As Integer
        If untilInning IsNot Nothing Then
            untilTB = untilInning.ScorePage.ScorePageType
            untilInningNum = untilInning.InningNum
        End If
        Do While Not (innings(0) Is Nothing) Or Not (innings(1) Is Nothing)
            For tb = 0 To 1
                If Not (innings(tb) Is Nothing) Then
                    ' The order runs top 1, bottom 1, top 2, and so on. Stopping at the bottom of
                    ' the 3rd therefore includes top 1 to 3 and bottom 1 to 2.
                    If tb = untilTB And inningNum = untilInningNum Then
                        Return membersInfo
                    End If
                    ' tb = 0 marks top-half innings, which decides the team each change goes to.
                    Dim infoPerInning() = getMemberChanges(innings(tb), tb = 0)
                    membersInfo(0).AddRange(infoPerInning(0))
                    membersInfo(1).AddRange(infoPerInning(1))
                    innings(tb) = innings(tb).NextInning(False)
                End If
            Next
            inningNum = inningNum + 1
        Loop
        Return membersInfo
    End Function

    ''' <summary> Inning の記録を先頭から順に検索し、MEMBER {CHANGE|SUB} を反映した MemberChangeInfo を返す </summary>
    Private Shared Function getMemberChanges(inning As Inning, isTopInning As Boolean) As List(Of Baseball.ChangingMember)()
        ' Index 0 and index 1 hold team 0's and team 1's changes; both lists always exist, even
        ' when empty.
        Dim changeInfo As List(Of Baseball.ChangingMember)() = New List(Of Baseball.ChangingMember)() {New List(Of Baseball.ChangingMember), New List(Of Baseball.ChangingMember)}

        For Each record As String In inning.GetCustomRecords
            Dim memberChange As New Baseball.PlayRecordMemberChange(record)
            Dim infoPerRecord = getMemberChanges(memberChange, isTopInning)
            changeInfo(0).AddRange(infoPerRecord(0))
            changeInfo(1).AddRange(infoPerRecord(1))
        Next
        Return changeInfo
    End Function

    ''' <summary> メンバー交代記録を基に、MemberChangeInfo に追加するリストを返す </summary>
    Private Shared Function getMemberChanges(p As Baseball.PlayRecordMemberChange, isTopInningRecord As Boolean) As List(Of Baseball.ChangingMember)()
        Dim changeInfo As List(Of Baseball.ChangingMember)() = New List(Of Baseball.ChangingMember)() {New List(Of Baseball.ChangingMember), New List(Of Baseball.ChangingMember)}
        Dim teamIndex As Integer
        Select Case p.Mode
            ' Pinch hitters and runners belong to the team batting in the record's half-inning (team 0
            ' in a top half), pitcher and fielder changes to the other team. Any other mode leaves
            ' teamIndex at 0.
            Case Baseball.MemberChangeMode.PinchHitter, Baseball.MemberChangeMode.PinchRunner
                If isTopInningRecord Then teamIndex = 0 Else teamIndex = 1
            Case Baseball.MemberChangeMode.ChangePitcher, Baseball.MemberChangeMode.ChangeFielder
                If isTopInningRecord Then teamIndex = 1 Else teamIndex = 0
        End Select

        ' For example, a pinch hitter in a bottom half goes to index 1, and a fielder change in a
        ' bottom half goes to index 0.
        changeInfo(teamIndex).AddRange(p.ChangingMembers)
        Return changeInfo
    End Function

End Class
