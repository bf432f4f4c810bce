' Sorts players into ten boxes of five slots by batting order and records display numbers on each
' player. Records error flags across play results, and totals statistics for two teams. For
' OrderInfo, AllocateToBox is called once per player, then FillBrank pads the remaining slots with
' blank players. The tenth box takes the overflow of only one order; any later overflow goes to
' OutBoxPlayers. CalculateTotal gives each team its own score and then the opposing score.
Option Explicit On

Friend Class OrderInfo
    ''' <summary>
    ''' Ten lists: indices 0 to 8 hold orders 1 to 9, and index 9 is the shared overflow box.
    ''' </summary>
    Private _boxes As List(Of Baseball.Player)() = New List(Of Baseball.Player)(9) {}
    ''' <summary>
    ''' Counts the players already allocated per order, whatever box they landed in, to number
    ''' OrderText.
    ''' </summary>
    Private _countPerOrders As Integer() = New Integer(9) {}
    Public Sub New()
        For i = 0 To 9
            _boxes(i) = New List(Of Baseball.Player)()
        Next
        OutBoxPlayers = New List(Of Baseball.Player)()
    End Sub

    Default Public Property Boxes(i As Integer) As List(Of Baseball.Player)
        Get
            Return _boxes(i)
        End Get
        Set(value As List(Of Baseball.Player))
            _boxes(i) = value
        End Set
    End Property

    Public Property OutBoxPlayers As List(Of Baseball.Player)
        Get
            Return _OutBoxPlayers
        End Get
        Set(value As List(Of Baseball.Player))
            _OutBoxPlayers = value
        End Set
    End Property
    Private _OutBoxPlayers As List(Of Baseball.Player)

    Public Property OrderOfUsingTenthBox As Integer?
        Get
            Return _OrderOfUsingTenthBox
        End Get
        Set(value As Integer?)
            _OrderOfUsingTenthBox = value
        End Set
    End Property
    Private _OrderOfUsingTenthBox As Integer?
    Public Sub AllocateToBox(player As Baseball.Player)
        Dim boxIndex As Integer
        Dim boxFullFlag = False
        boxIndex = player.Order - 1
        If player.Order = Me.OrderOfUsingTenthBox Then
            boxIndex = Me.OrderOfUsingTenthBox.Value - 1
        End If

        ' Example: a sixth player of order 3 finds box index 2 full. With the tenth box unclaimed,
        ' 2 is stored and the player goes to index 9. Another overflow of order 3 also goes there
        ' until it holds five. An overflow of any other order goes out of the boxes.
        If _boxes(boxIndex).Count = 5 Then
            ' 箱がいっぱいだ
            If Me.OrderOfUsingTenthBox Is Nothing Then
                Me.OrderOfUsingTenthBox = boxIndex
                boxIndex = 9
            ElseIf Me.OrderOfUsingTenthBox = boxIndex Then
                boxIndex = 9
                If _boxes(boxIndex).Count = 5 Then
                    boxFullFlag = True
                End If
            Else
                boxFullFlag = True
            End If
        End If
        If boxFullFlag Then
            OutBoxPlayers.Add(player)
            ' Out-of-box players are numbered 101, 102, ... in arrival order.
            player.ShapeOrder = 100 + OutBoxPlayers.Count
        Else
            _boxes(boxIndex).Add(player)
            ' Box number plus ten per earlier slot, e.g. third slot of box index 2 gives 3 + 2 *
            ' 10 = 23.
            player.ShapeOrder = (boxIndex + 1) + (_boxes(boxIndex).Count - 1) * 10
        End If
        ' Order 3's first, second and third players get "3", "13" and "23", including players sent
        ' out of the boxes.
        player.OrderText =
             (player.Order + _countPerOrders(player.Order - 1) * 10).ToString
        _countPerOrders(player.Order - 1) += 1
    End Sub
    ''' <summary>
    ''' 箱の空席をブランク選手で埋める
    ''' </summary>
    Public Sub FillBrank()
        ' Blanks in boxes 1 to 9 continue the order-plus-ten-per-slot pattern, e.g. box 4 holding
        ' two players gains "24", "34", "44". Tenth-box blanks keep the default OrderText.
        For iBox = 1 To 10
            Dim box = _boxes(iBox - 1)
            Do While box.Count < 5
                Dim brank As New Baseball.Player
                If iBox < 10 Then
                    brank.OrderText = (iBox + box.Count * 10).ToString
                End If
                box.Add(brank)
            Loop
        Next
    End Sub

End Class

Friend Class TeamPlayer
    Inherits Baseball.Player

    Public Property TeamName As String
        Get
            Return _TeamName
        End Get
        Set(value As String)
            _TeamName = value
        End Set
    End Property
    Private _TeamName As String

End Class

Friend Class PlayError
    Public Property IsSystemError As Boolean
        Get
            Return _IsSystemError
        End Get
        Set(value As Boolean)
            _IsSystemError = value
        End Set
    End Property
    Private _IsSystemError As Boolean

    Public Property IsVariance As Boolean
        Get
            Return _IsVariance
        End Get
        Set(value As Boolean)
            _IsVariance = value
        End Set
    End Property

    Private _IsVariance As Boolean
    ''' <summary>
    ''' Flags are only ever set here, never cleared, so they accumulate over every result passed in.
    ''' </summary>
    Public Sub Update(result As Baseball.PlayResult)

        If result.IsSystemError Then
            Me.IsSystemError = True
        End If
        If result.Variances.Count > 0 Then
            Me.IsVariance = True
        End If
    End Sub

End Class

Friend Class Total
    ''' <summary>
    ''' Bound 1 gives two teams, indices 0 and 1.
    ''' </summary>
    Public Teams As Baseball.Team() = New Baseball.Team(1) {}
    Public Sub New()
        Teams(0) = New Baseball.Team()
        Teams(1) = New Baseball.Team()

    End Sub

    Public Sub MergeSameNamePlayers()
        MergeSameNamePlayers(Teams(0))
        MergeSameNamePlayers(Teams(1))
    End Sub

    Private Sub MergeSameNamePlayers(team As Baseball.Team)
        Baseball.StatsHelper.MergeSameNamePlayers(team.Players)
        Baseball.StatsHelper.MergeSameNamePlayers(team.Pitchers)
    End Sub

    Public Sub CalculateTotal(gsPrm As Baseball.PlayRecordGameSetInfo)
        CalculateTotal(Teams(0), Teams(0).Score, Teams(1).Score, gsPrm)
        CalculateTotal(Teams(1), Teams(1).Score, Teams(0).Score, gsPrm)

    End Sub
    ''' <summary>
    ''' Ratios are refreshed first, then the StatsHelper calls run with the team's score and the
    ''' opponent's; pitching ratios use the configured inning count.
    ''' </summary>
    Private Sub CalculateTotal(team As Baseball.Team, ourTokuten As Integer, aiteTokuten As Integer, gsPrm As Baseball.PlayRecordGameSetInfo)
        team.BattingStats.UpdateRatio()
        team.FieldingStats.UpdateRatio()
        For Each p In team.Pitchers
            p.PitchingStats.UpdateRatio(g_Settings.InningNum)
        Next
        For Each p In team.Players
            p.BattingStats.UpdateRatio()
            p.FieldingStats.UpdateRatio()
        Next
        Baseball.StatsHelper.SetPitchersStats(team.Pitchers, ourTokuten, aiteTokuten, g_Settings.AddSavePoint, gsPrm)
        Baseball.StatsHelper.SetBattersStats(team.Players)
    End Sub
End Class
