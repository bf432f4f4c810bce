' Adds increments to per-player total shapes on the score pages as plays are entered. The
' constructor splits the pages and player lists into the team of the given score page and its
' opponent. Batting methods add to a fixed custom property row on the batting team's AttackTotal
' shapes, found by batting order. Defensive methods add to the opponent's DefenseTotal shapes,
' found by fielding position.
Imports Baseball = Solrivel.Visco.Baseball
Imports Visio = Microsoft.Office.Interop.Visio

Friend Class RealTimeScoreSetter

    ''' <summary>
    ''' Every page of each side is kept, so a value is added on each page of that type.
    ''' </summary>
    Dim MyOurPages As List(Of Visio.Page)
    Dim MyAitePages As List(Of Visio.Page)
    Dim MyOurPlayers As Baseball.PlayerList
    Dim MyAitePlayers As Baseball.PlayerList

    Public Sub New(ByVal scorePage As ScorePage, lists As Baseball.PlayerLists)
        Dim vDoc As New ViscoDocument(scorePage.Page.Document)
        MyOurPages = New List(Of Visio.Page)
        MyAitePages = New List(Of Visio.Page)
        ' A first page makes team 0 ours with the first pages, and the last pages become the
        ' opponent's; any other page type is ignored.
        If scorePage.IsFirst Then
            MyOurPlayers = lists(0)
            MyAitePlayers = lists(1)
            For Each p In vDoc.AllScorePages
                Select Case p.ScorePageType
                    Case ScorePageTypes.FirstPage : MyOurPages.Add(p.Page)
                    Case ScorePageTypes.LastPage : MyAitePages.Add(p.Page)
                End Select
            Next
        Else
            MyAitePlayers = lists(0)
            MyOurPlayers = lists(1)
            For Each p In vDoc.AllScorePages
                Select Case p.ScorePageType
                    Case ScorePageTypes.FirstPage : MyAitePages.Add(p.Page)
                    Case ScorePageTypes.LastPage : MyOurPages.Add(p.Page)
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each batting method writes to its own row, 0 to 13, of the Prop section. Only AddRuida adds
    ''' num instead of 1.
    ''' </summary>
    Public Sub AddDaseki(ByVal order As Integer)
        addValue(0, 1, order)
    End Sub

    Public Sub AddDasuu(ByVal order As Integer)
        addValue(1, 1, order)
    End Sub

    Public Sub AddTokuten(ByVal order As Integer)
        addValue(2, 1, order)
    End Sub

    Public Sub AddAnda(ByVal order As Integer)
        addValue(3, 1, order)
    End Sub

    Public Sub AddHonruida(ByVal order As Integer)
        addValue(4, 1, order)
    End Sub

    Public Sub AddRuida(ByVal order As Integer, num As Integer)
        addValue(5, num, order)
    End Sub

    Public Sub AddDaten(ByVal order As Integer)
        addValue(6, 1, order)
    End Sub

    Public Sub AddTourui(ByVal order As Integer)
        addValue(7, 1, order)
    End Sub

    Public Sub AddGida(ByVal order As Integer)
        addValue(8, 1, order)
    End Sub

    Public Sub AddGihi(ByVal order As Integer)
        addValue(9, 1, order)
    End Sub

    Public Sub AddFourBall(ByVal order As Integer)
        addValue(10, 1, order)
    End Sub

    Public Sub AddDeadBall(ByVal order As Integer)
        addValue(11, 1, order)
    End Sub

    Public Sub AddSansin(ByVal order As Integer)
        addValue(12, 1, order)
    End Sub

    Public Sub AddZanrui(ByVal order As Integer)
        addValue(13, 1, order)
    End Sub

    ''' <summary>
    ''' Defensive methods use rows 0 to 2 of the opponent's defense shapes.
    ''' </summary>
    Public Sub AddSisatu(ByVal pos As Integer)
        addDefenseValue(0, pos)
    End Sub

    Public Sub AddHosatu(ByVal pos As Integer)
        addDefenseValue(1, pos)
    End Sub

    Public Sub AddSissaku(ByVal pos As Integer)
        addDefenseValue(2, pos)
    End Sub

    Private Sub addValue(ByVal rowIndex As Short, num As Integer, order As Integer)
        Dim player = MyOurPlayers.GetPlayerByOrder(order)
        ' A ShapeOrder of 0 or less has no shape. Values 1 to 100 map to AttackTotal and 101 to
        ' 116 to RAttackTotal, so 103 becomes "RAttackTotal103"; anything above 116 is skipped.
        If player.ShapeOrder > 0 Then
            For Each p As Visio.Page In MyOurPages
                Dim s As Visio.Shape = Nothing
                If player.ShapeOrder <= 100 Then
                    s = p.Shapes("AttackTotal" & CStr(player.ShapeOrder))
                ElseIf player.ShapeOrder <= 116 Then
                    s = p.Shapes("RAttackTotal" & CStr(player.ShapeOrder))
                End If
                If Not s Is Nothing Then
                    With s.CellsSRC(Visio.VisSectionIndices.visSectionProp, rowIndex, Visio.VisCellIndices.visCustPropsValue)
                        ' The cell is read and written in internal units, so the count is
                        ' incremented in place.
                        .ResultIU = .ResultIU + num
                    End With
                End If
            Next
        End If
    End Sub

    Private Sub addDefenseValue(ByVal rowIndex As Short, pos As Integer)
        Dim player = MyAitePlayers.GetPlayerFromPosition(pos)
        Dim s As Visio.Shape = Nothing
        ' No opponent player at that position means nothing is added.
        If Not player Is Nothing Then
            If player.ShapeOrder > 0 Then
                For Each p As Visio.Page In MyAitePages
                    If player.ShapeOrder <= 100 Then
                        s = p.Shapes("DefenseTotal" & CStr(player.ShapeOrder))
                    ElseIf player.ShapeOrder <= 116 Then
                        s = p.Shapes("RDefenseTotal" & CStr(player.ShapeOrder))
                    End If
                    If Not s Is Nothing Then
                        With s.CellsSRC(Visio.VisSectionIndices.visSectionProp, rowIndex, Visio.VisCellIndices.visCustPropsValue)
                            .ResultIU = .ResultIU + 1
                        End With
                    End If
                Next
            End If
        End If
    End Sub

End Class
