Imports Solrivel.Visco.Baseball
Imports Solrivel.visCommon
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Wraps one score sheet page. Sheets are named side prefix, underscore and page number, 先攻_n or
''' 後攻_n. ID, side and the neighbour lookups all come from that name, so renaming a page changes
''' what they return.
''' </summary>
Friend Class ScorePage
    ''' <summary>
    ''' The page this wrapper reads and writes. ID, ScorePageType and Inning use its name and shapes
    ''' on first access. The constructors that take a document leave it as Nothing for any type
    ''' other than FirstPage or LastPage, or any index other than 0 or 1, and those members then
    ''' fail on use.
    ''' </summary>
    Private MyPage As Visio.Page
    ''' <summary>
    ''' Each wrapper parses its own copy of the page number. prevPage and nextPage make fresh
    ''' ScorePage objects, so two wrappers of the same sheet never share this cache.
    ''' </summary>
    Private MyId As Integer
    ''' <summary>
    ''' Once a side has been cached, this instance keeps it. A rename made after that first
    ''' successful read does not change what IsFirst reports.
    ''' </summary>
    Private MyScorePageType As ScorePageTypes = ScorePageTypes.BeforeCheck
    ''' <summary>
    ''' Nothing is parsed here. A page with any name can be wrapped, and ID or ScorePageType only
    ''' touch the name when they are first read.
    ''' </summary>
    Sub New(ByVal visioPage As Visio.Page)
        MyPage = visioPage
    End Sub

    ''' <summary>
    ''' The result always wraps sheet 1 of the chosen side, whichever page the caller is working on.
    ''' </summary>
    Sub New(ByVal doc As Visio.Document, ByVal type As ScorePageTypes)
        ' Only FirstPage and LastPage pick a page; any other type leaves Page as Nothing. The
        ' named page must exist in the document.
        Select Case type
            Case ScorePageTypes.FirstPage
                MyPage = doc.Pages("先攻_1")
            Case ScorePageTypes.LastPage
                MyPage = doc.Pages("後攻_1")
        End Select
    End Sub

    ''' <summary>
    ''' With 0 this gives the same page as the FirstPage type and with 1 the same as LastPage, so
    ''' callers that hold a side index can skip the conversion.
    ''' </summary>
    Sub New(ByVal doc As Visio.Document, ByVal index As Integer)
        ' Index 0 is the 先攻 side and 1 the 後攻 side. Any other index leaves Page as Nothing.
        Select Case index
            Case 0
                MyPage = doc.Pages("先攻_1")
            Case 1
                MyPage = doc.Pages("後攻_1")
        End Select
    End Sub

    ''' <summary>
    ''' The wrapped page is handed back as is. GetTokuten uses it on its own 後攻_1 wrapper to reach
    ''' the ScoreF and ScoreL shapes.
    ''' </summary>
    ReadOnly Property Page() As Visio.Page
        Get
            Page = MyPage
        End Get
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            ' The id is parsed once from the text after the underscore, so "後攻_3" gives 3. Zero
            ' doubles as "not yet parsed", so a name without exactly one underscore is split again
            ' on every read and yields 0. Integer.Parse throws if the suffix is not a number.
            If MyId = 0 Then
                ' For "先攻_2" the split gives {"先攻", "2"}. "先攻_2_b" gives three parts and so leaves
                ' the id at 0.
                Dim strs() As String = MyPage.Name.Split("_"c)
                If strs.Length = 2 Then
                    MyId = Integer.Parse(strs(1))
                End If
            End If

            ID = MyId
        End Get
    End Property

    ''' <summary>
    ''' Reading this fills the ScorePageType cache as a side effect. After that, later neighbour
    ''' lookups do not parse the name again.
    ''' </summary>
    ReadOnly Property IsFirst() As Boolean
        Get
            ' This is False for LastPage and NotScorePage alike, so prevPage and nextPage treat
            ' every page that is not 先攻 as 後攻.
            IsFirst = (ScorePageType = ScorePageTypes.FirstPage)
        End Get
    End Property

    ReadOnly Property ScorePageType() As ScorePageTypes
        Get
            ' BeforeCheck marks the cache as empty. A two-part name with neither prefix stays at
            ' BeforeCheck and is examined again on the next read. Only names without exactly one
            ' underscore become NotScorePage.
            If MyScorePageType = ScorePageTypes.BeforeCheck Then
                ' The prefix test uses IndexOf = 0, so it only asks whether the first part starts
                ' with the side text. "先攻A_1" therefore also counts as 先攻, and "後攻_x" becomes
                ' LastPage even though ID would later fail to parse it.
                Dim strs() As String = MyPage.Name.Split("_"c)
                If strs.Length = 2 Then
                    If strs(0).IndexOf("先攻") = 0 Then
                        MyScorePageType = ScorePageTypes.FirstPage
                    ElseIf strs(0).IndexOf("後攻") = 0 Then
                        MyScorePageType = ScorePageTypes.LastPage
                    End If
                Else
                    MyScorePageType = ScorePageTypes.NotScorePage
                End If
            End If
            ScorePageType = MyScorePageType
        End Get
    End Property

    ReadOnly Property MaxInning() As Integer
        Get
            ' Version strings that compare at or above "2.0.0" give 18, older ones 25. GetTokuten
            ' reads numbered score shapes up to this value and the overflow array beyond it.
            Select Case g_DocVersion
                ' The result depends only on the document-wide version value and never on this
                ' page. Every ScorePage of one document therefore gives the same limit.
                Case Is >= "2.0.0"
                    MaxInning = 18
                Case Else
                    MaxInning = 25
            End Select
        End Get
    End Property

    ''' <summary>
    ''' orderRound and notCreatePage matter only for id 13, where they are passed on to nextPage.
    ''' Ids 0 and 1 to 12 ignore them.
    ''' </summary>
    Function Inning(ByVal inningId As Integer, Optional ByVal orderRound As Boolean = False, Optional ByVal notCreatePage As Boolean = False) As Inning
        ' Inning ids 1 to 12 are the blocks on this page. 0 steps back to block 12 of the previous
        ' page and 13 forward to block 1 of the next, so callers can cross a page boundary by
        ' stepping one id.
        Select Case inningId
            Case 0
                ' prevPage returns Nothing on the first page of a side, so id 0 must not be asked
                ' for there.
                Dim prevScorePage As ScorePage = prevPage()

                ' The previous page's block 12 is taken through the Case Else branch of that page.
                ' It cannot create pages or recurse any further.
                Inning = prevScorePage.Inning(12)
            Case 13
                ' This may add a page unless notCreatePage is set. Nothing comes back only when
                ' the next page is absent and creation is suppressed.
                Dim nextScorePage As ScorePage = nextPage(orderRound, notCreatePage)
                If IsNothing(nextScorePage) Then
                    Inning = Nothing
                Else
                    ' Only id 1 is asked of the next page, so the boundary step never chains
                    ' across more than one page.
                    Inning = nextScorePage.Inning(1)
                End If
            Case Else
                ' Shape names "1" to "12" are the block group names given in createPage. An id
                ' below 0 or above 13 looks up a name that createPage never creates.
                Dim shape As Visio.Shape = MyPage.Shapes(inningId.ToString)
                Inning = New Inning(shape)
        End Select
    End Function

    ''' <summary>
    ''' The side of the neighbour follows IsFirst. A page whose type is LastPage or NotScorePage
    ''' therefore searches the 後攻 names.
    ''' </summary>
    Private Function prevPage() As ScorePage
        Dim pageName As String
        ' Neighbours are found by exact name, using the side prefix plus ID minus one. For
        ' example, "先攻_2" looks for "先攻_1".
        If IsFirst Then
            ' The Integer is appended without padding. Page 10 looks for "先攻_9", and a name
            ' written as "先攻_01" is never matched.
            pageName = "先攻_" & (Me.ID - 1)
        Else
            pageName = "後攻_" & (Me.ID - 1)
        End If

        ' Every page of the document is scanned until the first exact, case-sensitive name match,
        ' and a new wrapper is returned for that page.
        For Each p As Visio.Page In MyPage.Document.Pages
            If p.Name.Equals(pageName) Then
                Return New ScorePage(p)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Names are built exactly as in prevPage but with ID plus one. From "後攻_2" the search is for
    ''' "後攻_3".
    ''' </summary>
    Private Function nextPage(ByVal orderRound As Boolean, ByVal notCreatePage As Boolean) As ScorePage
        Dim pageName As String
        If IsFirst Then
            pageName = "先攻_" & (Me.ID + 1)
        Else
            pageName = "後攻_" & (Me.ID + 1)
        End If

        ' An existing next page is returned untouched. No inning number or total is adjusted on
        ' this path.
        For Each p As Visio.Page In MyPage.Document.Pages
            If p.Name.Equals(pageName) Then
                Return New ScorePage(p)
            End If
        Next

        ' Returning here leaves the document unchanged, so callers can probe for a next page
        ' without side effects.
        If notCreatePage Then
            Return Nothing
        End If

        ' A missing next page is added and named before its grid is built.
        Dim newPage As Visio.Page = MyPage.Document.Pages.Add
        ' This name is what the new wrapper parses for its ID and side. From "先攻_2" the new page
        ' becomes "先攻_3", and from there the neighbour lookups work for it as for any other page.
        newPage.Name = pageName
        ' The grid must exist before the next lines run, because they look up block 1 and
        ' InningNum shapes on the new page.
        createPage(newPage)
        ' The new wrapper starts with empty caches and reads its name on first use.
        Dim nexstScorePage As ScorePage = New ScorePage(newPage)
        ' The new page's first heading continues from this page's block 12. It keeps the same
        ' number when orderRound is set and is one more otherwise.
        If orderRound Then
            ' Inning(12) here is this page's own block 12, reached through the Case Else branch.
            ' If that block reads 12, the new block 1 gets 12 with orderRound and 13 without it.
            nexstScorePage.Inning(1).InningNum = Inning(12).InningNum
        Else
            nexstScorePage.Inning(1).InningNum = Inning(12).InningNum + 1
        End If
        ' Totals are recomputed after the new page and its first inning number exist, so its
        ' shapes are included.
        Call TotalHelper.TotalNormal(MyPage.Document)

        Return nexstScorePage
    End Function

    Function InningTotal(ByVal totalId As Integer, ByVal inningNum As Integer) As InningTotal
        ' The block id and inning number are passed through unchanged, together with this page.
        ' All of the work happens in the InningTotal constructor.
        InningTotal = New InningTotal(Me, totalId, inningNum)
    End Function

    ''' <summary>
    ''' Only the top player slot, OrderInfo0, of each of the ten orders is read. Later substitutes
    ''' within an order are ignored.
    ''' </summary>
    Public Function GetStartingMember() As PlayerList
        ' The loops below index Player(0) to Player(9), so the new list must provide at least ten
        ' entries.
        GetStartingMember = New PlayerList

        ' Thirty reads are queued, three per batting slot. GetResult hands them back in queue
        ' order, so the loop below must take name, number and position in the same sequence.
        Dim getter As New GetManyValues(3 * 10)
        Dim i As Integer
        For i = 0 To 9
            ' Order1 to Order10 are the batting-order bands that createPage places from top to
            ' bottom.
            Dim playerShape As Visio.Shape = MyPage.Shapes("Order" & (i + 1))
            ' OrderInfo0 is slot 0 of the band. setOrderInfoSub and SetStartingMember write that
            ' same slot first.
            Dim infoShape As Visio.Shape = playerShape.Shapes("OrderInfo0")
            Dim shapeID As Integer = infoShape.ID

            ' Rows 0, 1 and 2 hold name, number and position. Row 4, the order text written by
            ' setOrderInfoSub, is not read here.
            getter.GetCustProp(shapeID, 0)
            getter.GetCustProp(shapeID, 1)
            getter.GetCustProp(shapeID, 2)
        Next
        ' All thirty queued reads are resolved in one call against this page. GetResult can only
        ' be used after this call.
        getter.GetResults(MyPage)

        For i = 0 To 9
            ' Order and ShapeOrder both get the 1-based slot number. Slot index 0 becomes order 1.
            GetStartingMember.Player(i).Order = i + 1
            GetStartingMember.Player(i).ShapeOrder = i + 1
            GetStartingMember.Player(i).Name = getter.GetResult()
            GetStartingMember.Player(i).Number = getter.GetResult()
            GetStartingMember.Player(i).PositionInt = getter.GetResult()
            GetStartingMember.Player(i).MemberType = MemberChangeMode.StartingMember
        Next
        ' The reset keeps only Order = 10. ShapeOrder and MemberType fall back to the defaults of
        ' a new Player.
        If GetStartingMember.Player(9).Position = PlayerPosition.Undefined Then
            GetStartingMember.Player(9) = New Player '後攻の１０番目が登録が無い場合、初期化を厳守。問題のパッチ
            GetStartingMember.Player(9).Order = 10
        End If
    End Function

    ''' <summary>
    ''' Only the top slot, OrderInfo0, of each order is written. startingMembers must supply
    ''' Player(0) to Player(9).
    ''' </summary>
    Public Sub SetStartingMember(ByVal startingMembers As PlayerList)
        ' This is sized for the thirty writes queued below, three per batting slot.
        Dim setter As New SetManyValues(3 * 10)
        Dim i As Integer
        For i = 0 To 9
            Dim playerShape As Visio.Shape = MyPage.Shapes("Order" & (i + 1))
            Dim infoShape As Visio.Shape = playerShape.Shapes("OrderInfo0")
            Dim shapeID As Integer = infoShape.ID

            ' Text values are wrapped in double quotes so the cell stores a string literal. The
            ' position is written as a bare number.
            setter.SetCustProp(shapeID, 0, """" & startingMembers.Player(i).Name & """")
            setter.SetCustProp(shapeID, 1, """" & startingMembers.Player(i).Number & """")
            ' Without quotes the number is stored as a numeric value. This matches the PositionInt
            ' that GetStartingMember reads back from the same row.
            setter.SetCustProp(shapeID, 2, startingMembers.Player(i).PositionInt)
        Next
        ' The thirty queued writes are applied to this page in one call. Nothing changes in the
        ' document before this line.
        setter.SetResults(MyPage)
    End Sub

    ''' <summary>
    ''' A pageIndex of 0 selects ScoreF, and any other value selects ScoreL.
    ''' </summary>
    Public Function GetTokuten(ByVal pageIndex As Integer, ByVal inningNum As Integer) As Integer
        Dim shapeName As String
        ' Runs are always read from the 後攻_1 page, whichever page this object wraps. pageIndex
        ' only picks the ScoreF or the ScoreL family of shapes.
        Dim lastScorePage As ScorePage = New ScorePage(MyPage.Document, ScorePageTypes.LastPage)
        Dim tokuten As Integer = 0

        If pageIndex = 0 Then
            shapeName = "ScoreF"
        Else
            shapeName = "ScoreL"
        End If
        ' Up to MaxInning each inning has its own shape, ScoreF1 to ScoreFn, and the first
        ' inningNum of them are summed. An inningNum of 0 or less gives 0.
        If inningNum <= MaxInning Then
            ' With inningNum 3 and pageIndex 0, ScoreF1, ScoreF2 and ScoreF3 are summed.
            For i As Integer = 1 To inningNum
                Dim scoreShape As Visio.Shape = lastScorePage.Page.Shapes(shapeName & i)
                ' The value comes from the first custom property row in internal units. CInt
                ' rounds any fractional result to the nearest whole number, with halves going to
                ' even.
                tokuten += CInt(scoreShape.CellsSRC(Visio.VisSectionIndices.visSectionProp, Visio.VisRowIndices.visRowFirst, Visio.VisCellIndices.visCustPropsValue).ResultIU)
            Next

        Else
            ' Past MaxInning, the unsuffixed shape's value is added once, then one overflow entry
            ' per extra inning. With MaxInning 18 and inningNum 20, entries 0 and 1 are added.
            Dim scoreShape As Visio.Shape = lastScorePage.Page.Shapes(shapeName)
            tokuten += CInt(scoreShape.CellsSRC(Visio.VisSectionIndices.visSectionProp, Visio.VisRowIndices.visRowFirst, Visio.VisCellIndices.visCustPropsValue).ResultIU)

            ' The overflow entries come back as strings from the shared InningTotal function,
            ' which is given the unsuffixed score shape.
            Dim invisibleScores() As String = Global.Solrivel.Visco.BaseballAddin.InningTotal.getInvisibleScoreArray(scoreShape)
            Dim num As Integer
            For i As Integer = 0 To inningNum - MaxInning - 1
                ' Missing or non-numeric entries count as zero instead of failing.
                If invisibleScores.Length > i AndAlso Integer.TryParse(invisibleScores(i), num) Then
                    tokuten += num
                End If
            Next
        End If

        ' The sum is returned as is, with no check against any other total shape.
        GetTokuten = tokuten
    End Function

    Public Sub SetOrderInfo(ByVal info As OrderInfo, ByVal updateScore As Boolean)
        ' setOrderInfoSub indexes ten orders of five players each, so info must hold that many
        ' entries once FillBrank has run. Substitutes are written after the main order.
        info.FillBrank()

        ' updateScore is passed to both helpers as their updateAll flag. The main order is
        ' finished before the substitute area and its connectors are touched.
        setOrderInfoSub(info, updateScore)
        setYobiOrder(info, updateScore)

    End Sub

    Private Sub setOrderInfoSub(ByVal info As OrderInfo, ByVal updateAll As Boolean)
        ' Each player takes 5 writes: name, number, order text and the two position cells. With
        ' the 3 fielding and 14 batting figures added, that becomes 22. The setter is sized for 5
        ' players in each of 10 orders.
        Dim activeCellNum As Integer = 22
        ' When only identity is updated, the fielding and batting rows are skipped, so 5 writes
        ' per player suffice.
        If Not updateAll Then
            activeCellNum = 5
        End If
        ' With updateAll set this gives 22 × 5 × 10 = 1100 writes, and 5 × 5 × 10 = 250 otherwise.
        Dim setter As New SetManyValues(activeCellNum * 5 * 10)
        For orderNo As Integer = 1 To 10
            ' Order numbers 1 to 10 map to info(0) to info(9).
            Dim orderList As List(Of Player) = info(orderNo - 1)
            Dim OrderShape As Visio.Shape = Page.Shapes("Order" & orderNo.ToString)

            For playerNo As Integer = 0 To 4
                Dim orderPlayer As Player = orderList(playerNo)
                Dim position As String = orderPlayer.PositionLogString
                ' A slot with no name also shows no position.
                If String.IsNullOrEmpty(orderPlayer.Name) Then
                    position = ""
                End If

                ' Player slots inside each Order shape are named OrderInfo0, OrderInfo10 and so on
                ' up to OrderInfo40.
                Dim BaseShape As Visio.Shape = OrderShape.Shapes("OrderInfo" & CStr(playerNo * 10))
                Dim shapeID As Integer = BaseShape.ID
                ' PutOut is a child shape inside each slot. Its first text field receives the
                ' position string.
                Dim putoutShapeID As Integer = BaseShape.Shapes("PutOut").ID

                ' Rows 0 and 1 are the same name and number rows that GetStartingMember reads. Row
                ' 4 receives the order text, and row 2 is not written here.
                setter.SetCustProp(shapeID, 0, """" & orderPlayer.Name & """")
                setter.SetCustProp(shapeID, 1, """" & orderPlayer.Number & """")
                setter.SetCustProp(shapeID, 4, """" & orderPlayer.OrderText & """")
                setter.SetSRC(putoutShapeID, Visio.VisSectionIndices.visSectionTextField, Visio.VisRowIndices.visRowFirst, Visio.VisCellIndices.visCellFirst, """" & position & """")
                ' The same quoted position string also goes into a cell of the slot shape itself,
                ' so the slot and its PutOut child always receive the same text.
                setter.SetSRC(shapeID, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowMisc, Visio.VisCellIndices.visFillShdwShow, """" & position & """")

                If updateAll Then
                    ' Total shapes are numbered playerNo * 10 + orderNo, so slot 2 of order 7 is
                    ' DefenseTotal27. The range 1 to 50 matches the sums built in createPage.
                    Dim DefenseShapeID As Integer = Page.Shapes("DefenseTotal" & (playerNo * 10 + orderNo)).ID
                    Dim AttackShapeID As Integer = Page.Shapes("AttackTotal" & (playerNo * 10 + orderNo)).ID
                    ' The three fielding figures go to rows 0 to 2 of the matching DefenseTotal
                    ' shape. With the 14 batting rows below and the 5 identity writes, that makes
                    ' the 22 counted above.
                    With orderPlayer.FieldingStats
                        setter.SetCustProp(DefenseShapeID, 0, .Sisatu)
                        setter.SetCustProp(DefenseShapeID, 1, .Hosatu)
                        setter.SetCustProp(DefenseShapeID, 2, .Sissaku)
                    End With
                    With orderPlayer.BattingStats
                        ' The sum formulas in createPage add these rows by property name, in this
                        ' same order from 0 to 13.
                        setter.SetCustProp(AttackShapeID, 0, .Daseki)
                        setter.SetCustProp(AttackShapeID, 1, .Dasuu)
                        setter.SetCustProp(AttackShapeID, 2, .Tokuten)
                        setter.SetCustProp(AttackShapeID, 3, .Anda)
                        setter.SetCustProp(AttackShapeID, 4, .Honruida)
                        setter.SetCustProp(AttackShapeID, 5, .Ruida)
                        setter.SetCustProp(AttackShapeID, 6, .Daten)
                        setter.SetCustProp(AttackShapeID, 7, .Tourui)
                        setter.SetCustProp(AttackShapeID, 8, .Gida)
                        setter.SetCustProp(AttackShapeID, 9, .Gihi)
                        setter.SetCustProp(AttackShapeID, 10, .FourBall)
                        setter.SetCustProp(AttackShapeID, 11, .DeadBall)
                        setter.SetCustProp(AttackShapeID, 12, .Sansin)
                        setter.SetCustProp(AttackShapeID, 13, .Zanrui)
                    End With
                End If
            Next
        Next
        ' All queued writes for the ten orders are applied in one call, after every shape ID has
        ' been resolved.
        setter.SetResults(Page)
    End Sub

    Private Sub setYobiOrder(ByVal info As OrderInfo, ByVal updateAll As Boolean)
        ' Runs when there are substitutes to write, or when the first substitute slot still holds
        ' a name. The second case clears slots left over after the list has emptied. When neither
        ' holds, the substitute area and its connectors are left untouched.
        If (info.OutBoxPlayers.Count > 0) OrElse (Page.Shapes("ROrderInfo101").CellsSRC(Visio.VisSectionIndices.visSectionProp, Visio.VisRowIndices.visRowFirst, Visio.VisCellIndices.visCustPropsValue).ResultStr(0) <> "") Then
            Dim activeCellNum As Integer = 22
            If Not updateAll Then
                activeCellNum = 5
            End If
            ' This is sized for 16 slots at 5 or 22 writes each, as in setOrderInfoSub.
            Dim setter As New SetManyValues(activeCellNum * 16)
            For playerNo As Integer = 0 To 15
                Dim yobiPlayer As Player
                ' Slots past the end of the list get a blank Player, so all 16 are rewritten and
                ' stale entries are cleared. Substitutes beyond the 16th are never written.
                If playerNo < info.OutBoxPlayers.Count Then
                    yobiPlayer = info.OutBoxPlayers(playerNo)
                Else
                    yobiPlayer = New Player
                End If

                ' Unlike setOrderInfoSub, the position is not blanked for a slot with no name.
                ' Each slot gets its own player's PositionLogString, including that of a blank
                ' Player.
                Dim position As String = yobiPlayer.PositionLogString

                ' Slots are named ROrderInfo101 to ROrderInfo116; ToString("00") gives the
                ' two-digit tail, so slot 1 becomes "ROrderInfo101".
                Dim BaseShape As Visio.Shape = Page.Shapes("ROrderInfo1" & (playerNo + 1).ToString("00"))
                Dim shapeID As Integer = BaseShape.ID
                Dim putoutShapeID As Integer = BaseShape.Shapes("PutOut").ID

                setter.SetCustProp(shapeID, 0, """" & yobiPlayer.Name & """")
                setter.SetCustProp(shapeID, 1, """" & yobiPlayer.Number & """")
                setter.SetCustProp(shapeID, 4, """" & yobiPlayer.OrderText & """")
                setter.SetSRC(putoutShapeID, Visio.VisSectionIndices.visSectionTextField, Visio.VisRowIndices.visRowFirst, Visio.VisCellIndices.visCellFirst, """" & position & """")
                setter.SetSRC(shapeID, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowMisc, Visio.VisCellIndices.visFillShdwShow, """" & position & """")

                If updateAll Then
                    ' RDefenseTotal101 to 116 and RAttackTotal101 to 116 are the substitute total
                    ' shapes that createPage places in the same grid as the slots.
                    Dim DefenseShapeID As Integer = Page.Shapes("RDefenseTotal1" & (playerNo + 1).ToString("00")).ID
                    Dim AttackShapeID As Integer = Page.Shapes("RAttackTotal1" & (playerNo + 1).ToString("00")).ID
                    With yobiPlayer.FieldingStats
                        setter.SetCustProp(DefenseShapeID, 0, .Sisatu)
                        setter.SetCustProp(DefenseShapeID, 1, .Hosatu)
                        setter.SetCustProp(DefenseShapeID, 2, .Sissaku)
                    End With
                    With yobiPlayer.BattingStats
                        setter.SetCustProp(AttackShapeID, 0, .Daseki)
                        setter.SetCustProp(AttackShapeID, 1, .Dasuu)
                        setter.SetCustProp(AttackShapeID, 2, .Tokuten)
                        setter.SetCustProp(AttackShapeID, 3, .Anda)
                        setter.SetCustProp(AttackShapeID, 4, .Honruida)
                        setter.SetCustProp(AttackShapeID, 5, .Ruida)
                        setter.SetCustProp(AttackShapeID, 6, .Daten)
                        setter.SetCustProp(AttackShapeID, 7, .Tourui)
                        setter.SetCustProp(AttackShapeID, 8, .Gida)
                        setter.SetCustProp(AttackShapeID, 9, .Gihi)
                        setter.SetCustProp(AttackShapeID, 10, .FourBall)
                        setter.SetCustProp(AttackShapeID, 11, .DeadBall)
                        setter.SetCustProp(AttackShapeID, 12, .Sansin)
                        setter.SetCustProp(AttackShapeID, 13, .Zanrui)
                    End With
                End If
            Next
            ' The writes for all 16 slots are applied in one call before any connector is touched.
            setter.SetResults(Page)

            ' Connectors are redrawn only after the slot values have been written.
            updateYobiConnector(info.OutBoxPlayers)
        End If
    End Sub

    ''' <summary>
    ''' Each substitute in morePlayers gets one connector from the Order band named by its Order to
    ''' the slot at the same list index. The setting switch turns all of this off.
    ''' </summary>
    Private Sub updateYobiConnector(ByVal morePlayers As List(Of Player))
        ' The whole connector layer is cleared and rebuilt on each call; no connector is updated
        ' in place.
        If g_Settings.YobiConnector Then
            ' The connectors are found only by membership of this layer, so any other shape on the
            ' layer is deleted with them.
            Dim layerSelection As Visio.Selection = Page.CreateSelection(Visio.VisSelectionTypes.visSelTypeByLayer, Visio.VisSelectMode.visSelModeSkipSuper, "予備コネクタ")
            Try
                ' A failed delete is ignored so the redraw still runs.
                layerSelection.Delete()
            Catch
            End Try

            ' The connector master comes from the document's own stencil, so the drawing uses the
            ' master stored in the file.
            Dim stencil As New ViscoStencil(Page.Application, ViscoStencil.StencilIDs.Document)
            Dim connectorMaster As Visio.Master = stencil.Master(ViscoStencil.DocIDs.YobiConnector)
            For i As Integer = 0 To 15
                ' At most 16 connectors are drawn, one per substitute slot. The loop stops at the
                ' first index past the list.
                If i <= (morePlayers.Count - 1) Then
                    Dim outPlayer As Player = morePlayers(i)
                    ' outPlayer.Order must name an existing Order shape, from 1 to 10.
                    Dim firstOrderShape As Visio.Shape = Page.Shapes("Order" & outPlayer.Order)
                    ' Slot i + 1 is linked to list index i. This is the same numbering
                    ' setYobiOrder uses to write that player's values.
                    Dim yobiOrderShape As Visio.Shape = Page.Shapes("ROrderInfo1" & (i + 1).ToString("00"))

                    ' The connector is dropped at the origin; gluing both ends then moves it into
                    ' place between the order and the substitute slot.
                    Dim connector As Visio.Shape = Page.Drop(connectorMaster, 0, 0)
                    ' The begin point is glued to the first connection point of the order band,
                    ' and the end point to the first connection point of the substitute slot.
                    connector.CellsSRC(Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowXForm1D, Visio.VisCellIndices.vis1DBeginX).GlueTo(firstOrderShape.CellsSRC(Visio.VisSectionIndices.visSectionConnectionPts, Visio.VisRowIndices.visRowConnectionPts, Visio.VisCellIndices.visCnnctX))
                    connector.CellsSRC(Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowXForm1D, Visio.VisCellIndices.vis1DEndX).GlueTo(yobiOrderShape.CellsSRC(Visio.VisSectionIndices.visSectionConnectionPts, Visio.VisRowIndices.visRowConnectionPts, Visio.VisCellIndices.visCnnctX))
                Else
                    ' Entries past the list are not visited, so a shorter list simply draws fewer
                    ' connectors.
                    Exit For
                End If
            Next
            ' The active window's selection is cleared once the layer has been rebuilt.
            Page.Application.ActiveWindow.DeselectAll()
        End If
    End Sub

    ''' <summary>
    ''' The sheet is built in a fixed sequence on the new page: twelve grouped inning blocks with
    ''' headings and inning totals, ten order bands with 50 slot totals, 16 substitute slots on
    ''' their own layer, the two sheet totals, and the team name. Every shape comes from the
    ''' document stencil and gets the name that the rest of this class looks up.
    ''' </summary>
    Private Sub createPage(ByVal targetPage As Visio.Page)
        Dim app As Visio.Application = targetPage.Application
        Dim stencil As New ViscoStencil(app, ViscoStencil.StencilIDs.Document)

        ' The active window's selection serves as a scratch set. Each block clears it, fills it
        ' with ten cells and groups them.
        Dim pageSel As Visio.Selection = targetPage.Application.ActiveWindow.Selection

        ' Layout is given in millimetres and divided by 25.4 to get the inches Visio uses
        ' internally. A score cell is 25 mm wide and 20 mm tall.
        Dim cellWidth As Double = 25 / 25.4
        Dim cellHeight As Double = 20 / 25.4

        For scoreBlock As Integer = 0 To 11
            pageSel.DeselectAll()

            ' The master is fetched again for each block. All 120 score cells use the same master.
            Dim scoreCellMaster As Visio.Master = stencil.Master(ViscoStencil.DocIDs.Masu)
            ' This is the centre of column scoreBlock. Block 0 sits at 59 + 12.5 = 71.5 mm, and
            ' each following block is 25 mm further right.
            Dim baseX As Double = 59 / 25.4 + (cellWidth / 2.0) + (cellWidth * scoreBlock)
            For cellNum As Integer = 0 To 9
                Dim cellY As Double
                Dim cellShape As Visio.Shape

                ' Cell 0 is centred at 232 + 10 = 242 mm and cell 9 at 62 mm, the same heights as
                ' Order1 to Order10 below.
                cellY = 232 / 25.4 + (cellHeight / 2.0) - (cellHeight * cellNum)
                ' Cells are dropped by their centre point, so with a 20 mm height cell 0 spans 232
                ' to 252 mm.
                cellShape = targetPage.Drop(scoreCellMaster, baseX, cellY)

                ' Each dropped cell is added to the selection without clearing the earlier ones,
                ' so the group below holds all ten cells of the column.
                pageSel.Select(cellShape, Visio.VisSelectArgs.visSelect)
            Next
            ' The ten cells become one group per block. Its name, "1" to "12", is the key Inning()
            ' looks up.
            Dim allSelection As Visio.Shape = pageSel.Group()
            For i As Integer = 1 To 10
                pageSel.Item(i).Name = i.ToString
            Next
            allSelection.Name = (scoreBlock + 1).ToString


            ' Thirteen writes follow: one into the group row and twelve into lock cells.
            Dim setter As New SetManyValues(1 * 13)
            Dim shapeId As Integer = allSelection.ID
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowGroup, Visio.VisCellIndices.visCellFirst, 2)
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visCellFirst, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormPinY, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormLocPinX, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormWidth, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormHeight, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormFlipY, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormLocPinY, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visFillShdwShow, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visFillShdwOffsetX, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visCompoundType, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormResizeMode, "TRUE")
            setter.SetSRC(shapeId, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visFillShdwScaleFactor, "TRUE")
            ' The thirteen writes are applied to the new page before the helper rows below are
            ' added to the same group.
            setter.SetResults(targetPage)


            ' The ShapeSheet helper wraps the group shape. Its user cells and actions rows are
            ' added directly on the group.
            Dim shp As ShapeSheet = New ShapeSheet(allSelection)
            Dim cp As CustomProperties = shp.CustomProperties
            Dim cell As UserDefinedCells = shp.UserDefinedCells
            ' ShapeKind "Inning" tags the group as an inning block.
            cell.AddNamedRow("ShapeKind").SetValue("Inning", True)
            cell.AddNamedRow("ActiveMasuID")
            cell.AddNamedRow("OutCount")
            cell.AddNamedRow("StartMasuID")
            cell.AddNamedRow("CheckNum")
            cell.AddNamedRow("Back")
            cell.AddNamedRow("Front")
            ' DeleteID gets an explicit empty value. The other rows are created without one.
            cell.AddNamedRow("DeleteID").SetValue("", True)
            cell.AddNamedRow("RecordNum")

            ' Two shape actions send InningMenu with id 0 or 1, for moving the score left or
            ' right.
            Dim Action As Global.Solrivel.visCommon.Action = shp.Actions().AddRow()
            ' Each action sends its command string to the add-in through RUNADDONWARGS. The two
            ' rows differ only in the id and in their menu text and button face.
            Action.SetAction("RUNADDONWARGS(""QueueMarkerEvent"",""/sid=Solrivel.ViscoForBaseball2 /cmd=InningMenu /id=0"")")
            Action.SetMenu("スコアを左へ移動")
            Action.SetButtonFace("132")
            Action = shp.Actions().AddRow()
            Action.SetAction("RUNADDONWARGS(""QueueMarkerEvent"",""/sid=Solrivel.ViscoForBaseball2 /cmd=InningMenu /id=1"")")
            Action.SetMenu("スコアを右へ移動")
            Action.SetButtonFace("133")

            Dim inningNumShape As Visio.Shape
            ' Headings sit at 258.5 mm, above the 252 mm top edge of the first score cell.
            Dim baseY As Double = 258.5 / 25.4
            ' Only the first heading is placed as a plain shape. Each later heading is a formula
            ' on the one before: the previous block's Inning plus its own InningAdd. A change to
            ' InningNum1 therefore carries along the row. For example, block index 1 creates
            ' InningNum2 from "InningNum1!User.Inning+User.InningAdd".
            If scoreBlock = 0 Then
                ' Only InningNum1 comes from the StartInningNum master. This is the heading whose
                ' number nextPage sets after the page is built.
                inningNumShape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.StartInningNum), baseX, baseY)
                inningNumShape.Name = "InningNum1"
            Else
                inningNumShape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.InningNum), baseX, baseY)
                inningNumShape.Name = "InningNum" & (scoreBlock + 1).ToString
                cell = New UserDefinedCells(inningNumShape)
                cell.Row("Inning").SetValue("InningNum" & scoreBlock & "!User.Inning+User.InningAdd", False)
            End If

            ' The block total sits at 41 mm, below the 52 mm bottom edge of the lowest score cell.
            ' The two sheet totals use the same height.
            Dim mainTotalShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.InningTotal), baseX, 41 / 25.4)
            ' InningTotal1 to InningTotal12 follow the block group names, so block n and its total
            ' share the number n.
            mainTotalShape.Name = "InningTotal" & (scoreBlock + 1).ToString
        Next

        Dim posY As Double

        '打順シェイプ
        For orderNum As Integer = 1 To 10
            ' Order bands are 20 mm apart. Order 1 sits at 62 + 180 = 242 mm and order 10 at 62
            ' mm, in line with the score cells.
            posY = 62 / 25.4 + (cellHeight * (10 - orderNum))

            ' The order band is placed at x = 38 mm, between the fielding totals at 11 mm and the
            ' first score column at 59 mm.
            Dim OrderShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.OrderInfo), 38 / 25.4, posY)
            OrderShape.Name = "Order" & orderNum.ToString

            For playerNum As Integer = 0 To 4
                ' Each band holds five 4 mm rows, with player 0 at the top. For order 10 they sit
                ' at 70, 66, 62, 58 and 54 mm.
                posY = (54 + (4 - playerNum) * 4) / 25.4 + (cellHeight * (10 - orderNum))

                '守備見出し（神の手）
                Dim FieldTotalShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.DefenseTotal), 11 / 25.4, posY)
                ' This uses the same playerNum * 10 + orderNum numbering as setOrderInfoSub,
                ' giving 1 to 50.
                FieldTotalShape.Name = "DefenseTotal" & (playerNum * 10 + orderNum).ToString

                '攻撃見出し（戦力）
                Dim BattingTotalShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.BattingTotal), 387 / 25.4, posY)
                BattingTotalShape.Name = "AttackTotal" & (playerNum * 10 + orderNum).ToString
            Next

        Next

        ' The substitute slots and their totals are placed on this layer. The connectors that
        ' updateYobiConnector deletes are found on a different layer.
        Dim yobiLayer As Visio.Layer = targetPage.Layers.Add("交代エリア")

        ' The substitute area has 4 columns 103 mm apart and 4 rows at 27, 23, 19 and 15 mm, 16
        ' slots in all.
        For orderNum As Integer = 0 To 3
            For playerNum As Integer = 0 To 3
                '守備見出し（神の手）
                posY = (27 - (4 * playerNum)) / 25.4
                ' The four columns start at 11, 114, 217 and 320 mm. Within each column, the
                ' fielding total, slot and batting total sit at offsets 0, 22.65 and 67.3 mm.
                Dim FieldTotalShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.DefenseTotal), (11 + 103 * orderNum) / 25.4, posY)
                ' playerNum + orderNum * 4 + 1 runs 1 to 16, down each column and then across.
                ' With "00" this gives the suffixes 101 to 116 that setYobiOrder looks up.
                FieldTotalShape.Name = "RDefenseTotal1" & (playerNum + (orderNum * 4) + 1).ToString("00")
                yobiLayer.Add(FieldTotalShape, 1)

                '守備打順シェイプ
                Dim OrderShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.YobiPlayer), (33.65 + 103 * orderNum) / 25.4, posY)
                ' The slot gets the same 101 to 116 suffix as its two totals, so slot, fielding
                ' total and batting total of one substitute always share a number.
                OrderShape.Name = "ROrderInfo1" & (playerNum + (orderNum * 4) + 1).ToString("00")
                yobiLayer.Add(OrderShape, 1)

                '攻撃見出し（戦力）
                Dim BattingTotalShape As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.BattingTotal), (78.3 + 103 * orderNum) / 25.4, posY)
                BattingTotalShape.Name = "RAttackTotal1" & (playerNum + (orderNum * 4) + 1).ToString("00")
                yobiLayer.Add(BattingTotalShape, 1)
            Next
        Next

        ' There are 21 writes. The fielding total takes 5: height, three sums and label. The
        ' batting total takes 16: height, fourteen sums and label.
        Dim totalSetter As New SetManyValues(1 * 21)
        Dim total As Visio.Shape

        ' The sheet-wide fielding total sits at (11 mm, 41 mm), in the same row as the inning
        ' totals.
        total = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.DefenseTotal), 11 / 25.4, 41 / 25.4)
        total.Name = "DefenseTotal"
        ' The height is written as a text formula with units, so Visio evaluates "22 mm" itself.
        totalSetter.SetSRC(total.ID, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowXFormOut, Visio.VisCellIndices.visXFormHeight, "22 mm")
        ' Each sum names all 50 main slots and all 16 substitute slots. Adding, removing or
        ' renaming a slot shape means editing these strings.
        totalSetter.SetCustProp(total.ID, 0, "DefenseTotal1!Prop.PutOut+DefenseTotal2!Prop.PutOut+DefenseTotal3!Prop.PutOut+DefenseTotal4!Prop.PutOut+DefenseTotal5!Prop.PutOut+DefenseTotal6!Prop.PutOut+DefenseTotal7!Prop.PutOut+DefenseTotal8!Prop.PutOut+DefenseTotal9!Prop.PutOut+DefenseTotal10!Prop.PutOut+DefenseTotal11!Prop.PutOut+DefenseTotal12!Prop.PutOut+DefenseTotal13!Prop.PutOut+DefenseTotal14!Prop.PutOut+DefenseTotal15!Prop.PutOut+DefenseTotal16!Prop.PutOut+DefenseTotal17!Prop.PutOut+DefenseTotal18!Prop.PutOut+DefenseTotal19!Prop.PutOut+DefenseTotal20!Prop.PutOut+DefenseTotal21!Prop.PutOut+DefenseTotal22!Prop.PutOut+DefenseTotal23!Prop.PutOut+DefenseTotal24!Prop.PutOut+DefenseTotal25!Prop.PutOut+DefenseTotal26!Prop.PutOut+DefenseTotal27!Prop.PutOut+DefenseTotal28!Prop.PutOut+DefenseTotal29!Prop.PutOut+DefenseTotal30!Prop.PutOut+DefenseTotal31!Prop.PutOut+DefenseTotal32!Prop.PutOut+DefenseTotal33!Prop.PutOut+DefenseTotal34!Prop.PutOut+DefenseTotal35!Prop.PutOut+DefenseTotal36!Prop.PutOut+DefenseTotal37!Prop.PutOut+DefenseTotal38!Prop.PutOut+DefenseTotal39!Prop.PutOut+DefenseTotal40!Prop.PutOut+DefenseTotal41!Prop.PutOut+DefenseTotal42!Prop.PutOut+DefenseTotal43!Prop.PutOut+DefenseTotal44!Prop.PutOut+DefenseTotal45!Prop.PutOut+DefenseTotal46!Prop.PutOut+DefenseTotal47!Prop.PutOut+DefenseTotal48!Prop.PutOut+DefenseTotal49!Prop.PutOut+DefenseTotal50!Prop.PutOut+RDefenseTotal101!Prop.PutOut+RDefenseTotal102!Prop.PutOut+RDefenseTotal103!Prop.PutOut+RDefenseTotal104!Prop.PutOut+RDefenseTotal105!Prop.PutOut+RDefenseTotal106!Prop.PutOut+RDefenseTotal107!Prop.PutOut+RDefenseTotal108!Prop.PutOut+RDefenseTotal109!Prop.PutOut+RDefenseTotal110!Prop.PutOut+RDefenseTotal111!Prop.PutOut+RDefenseTotal112!Prop.PutOut+RDefenseTotal113!Prop.PutOut+RDefenseTotal114!Prop.PutOut+RDefenseTotal115!Prop.PutOut+RDefenseTotal116!Prop.PutOut")
        ' The second and third rows sum MakeOut and Error across the same 66 slot shapes as the
        ' first.
        totalSetter.SetCustProp(total.ID, 1, "DefenseTotal1!Prop.MakeOut+DefenseTotal2!Prop.MakeOut+DefenseTotal3!Prop.MakeOut+DefenseTotal4!Prop.MakeOut+DefenseTotal5!Prop.MakeOut+DefenseTotal6!Prop.MakeOut+DefenseTotal7!Prop.MakeOut+DefenseTotal8!Prop.MakeOut+DefenseTotal9!Prop.MakeOut+DefenseTotal10!Prop.MakeOut+DefenseTotal11!Prop.MakeOut+DefenseTotal12!Prop.MakeOut+DefenseTotal13!Prop.MakeOut+DefenseTotal14!Prop.MakeOut+DefenseTotal15!Prop.MakeOut+DefenseTotal16!Prop.MakeOut+DefenseTotal17!Prop.MakeOut+DefenseTotal18!Prop.MakeOut+DefenseTotal19!Prop.MakeOut+DefenseTotal20!Prop.MakeOut+DefenseTotal21!Prop.MakeOut+DefenseTotal22!Prop.MakeOut+DefenseTotal23!Prop.MakeOut+DefenseTotal24!Prop.MakeOut+DefenseTotal25!Prop.MakeOut+DefenseTotal26!Prop.MakeOut+DefenseTotal27!Prop.MakeOut+DefenseTotal28!Prop.MakeOut+DefenseTotal29!Prop.MakeOut+DefenseTotal30!Prop.MakeOut+DefenseTotal31!Prop.MakeOut+DefenseTotal32!Prop.MakeOut+DefenseTotal33!Prop.MakeOut+DefenseTotal34!Prop.MakeOut+DefenseTotal35!Prop.MakeOut+DefenseTotal36!Prop.MakeOut+DefenseTotal37!Prop.MakeOut+DefenseTotal38!Prop.MakeOut+DefenseTotal39!Prop.MakeOut+DefenseTotal40!Prop.MakeOut+DefenseTotal41!Prop.MakeOut+DefenseTotal42!Prop.MakeOut+DefenseTotal43!Prop.MakeOut+DefenseTotal44!Prop.MakeOut+DefenseTotal45!Prop.MakeOut+DefenseTotal46!Prop.MakeOut+DefenseTotal47!Prop.MakeOut+DefenseTotal48!Prop.MakeOut+DefenseTotal49!Prop.MakeOut+DefenseTotal50!Prop.MakeOut+RDefenseTotal101!Prop.MakeOut+RDefenseTotal102!Prop.MakeOut+RDefenseTotal103!Prop.MakeOut+RDefenseTotal104!Prop.MakeOut+RDefenseTotal105!Prop.MakeOut+RDefenseTotal106!Prop.MakeOut+RDefenseTotal107!Prop.MakeOut+RDefenseTotal108!Prop.MakeOut+RDefenseTotal109!Prop.MakeOut+RDefenseTotal110!Prop.MakeOut+RDefenseTotal111!Prop.MakeOut+RDefenseTotal112!Prop.MakeOut+RDefenseTotal113!Prop.MakeOut+RDefenseTotal114!Prop.MakeOut+RDefenseTotal115!Prop.MakeOut+RDefenseTotal116!Prop.MakeOut")
        totalSetter.SetCustProp(total.ID, 2, "DefenseTotal1!Prop.Error+DefenseTotal2!Prop.Error+DefenseTotal3!Prop.Error+DefenseTotal4!Prop.Error+DefenseTotal5!Prop.Error+DefenseTotal6!Prop.Error+DefenseTotal7!Prop.Error+DefenseTotal8!Prop.Error+DefenseTotal9!Prop.Error+DefenseTotal10!Prop.Error+DefenseTotal11!Prop.Error+DefenseTotal12!Prop.Error+DefenseTotal13!Prop.Error+DefenseTotal14!Prop.Error+DefenseTotal15!Prop.Error+DefenseTotal16!Prop.Error+DefenseTotal17!Prop.Error+DefenseTotal18!Prop.Error+DefenseTotal19!Prop.Error+DefenseTotal20!Prop.Error+DefenseTotal21!Prop.Error+DefenseTotal22!Prop.Error+DefenseTotal23!Prop.Error+DefenseTotal24!Prop.Error+DefenseTotal25!Prop.Error+DefenseTotal26!Prop.Error+DefenseTotal27!Prop.Error+DefenseTotal28!Prop.Error+DefenseTotal29!Prop.Error+DefenseTotal30!Prop.Error+DefenseTotal31!Prop.Error+DefenseTotal32!Prop.Error+DefenseTotal33!Prop.Error+DefenseTotal34!Prop.Error+DefenseTotal35!Prop.Error+DefenseTotal36!Prop.Error+DefenseTotal37!Prop.Error+DefenseTotal38!Prop.Error+DefenseTotal39!Prop.Error+DefenseTotal40!Prop.Error+DefenseTotal41!Prop.Error+DefenseTotal42!Prop.Error+DefenseTotal43!Prop.Error+DefenseTotal44!Prop.Error+DefenseTotal45!Prop.Error+DefenseTotal46!Prop.Error+DefenseTotal47!Prop.Error+DefenseTotal48!Prop.Error+DefenseTotal49!Prop.Error+DefenseTotal50!Prop.Error+RDefenseTotal101!Prop.Error+RDefenseTotal102!Prop.Error+RDefenseTotal103!Prop.Error+RDefenseTotal104!Prop.Error+RDefenseTotal105!Prop.Error+RDefenseTotal106!Prop.Error+RDefenseTotal107!Prop.Error+RDefenseTotal108!Prop.Error+RDefenseTotal109!Prop.Error+RDefenseTotal110!Prop.Error+RDefenseTotal111!Prop.Error+RDefenseTotal112!Prop.Error+RDefenseTotal113!Prop.Error+RDefenseTotal114!Prop.Error+RDefenseTotal115!Prop.Error+RDefenseTotal116!Prop.Error")
        totalSetter.SetSRC(total.ID, Visio.VisSectionIndices.visSectionProp, Visio.VisRowIndices.visRowXForm1D, Visio.VisCellIndices.visXFormWidth, """合計""")

        ' 38.7 cm equals 387 mm, the same x as the per-player batting totals.
        total = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.BattingTotal), 38.7 / 2.54, 41 / 25.4)
        total.Name = "AttackTotal"
        totalSetter.SetSRC(total.ID, Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowXFormOut, Visio.VisCellIndices.visXFormHeight, "22 mm")
        ' Each formula reads the slot values by custom property name, while setOrderInfoSub writes
        ' them by row index. The row order of the BattingTotal master therefore decides which name
        ' each index lands in, for example Dasekisuu for row 0 and Ruidasuu for row 5.
        totalSetter.SetCustProp(total.ID, 0, "AttackTotal1!Prop.Dasekisuu+AttackTotal2!Prop.Dasekisuu+AttackTotal3!Prop.Dasekisuu+AttackTotal4!Prop.Dasekisuu+AttackTotal5!Prop.Dasekisuu+AttackTotal6!Prop.Dasekisuu+AttackTotal7!Prop.Dasekisuu+AttackTotal8!Prop.Dasekisuu+AttackTotal9!Prop.Dasekisuu+AttackTotal10!Prop.Dasekisuu+AttackTotal11!Prop.Dasekisuu+AttackTotal12!Prop.Dasekisuu+AttackTotal13!Prop.Dasekisuu+AttackTotal14!Prop.Dasekisuu+AttackTotal15!Prop.Dasekisuu+AttackTotal16!Prop.Dasekisuu+AttackTotal17!Prop.Dasekisuu+AttackTotal18!Prop.Dasekisuu+AttackTotal19!Prop.Dasekisuu+AttackTotal20!Prop.Dasekisuu+AttackTotal21!Prop.Dasekisuu+AttackTotal22!Prop.Dasekisuu+AttackTotal23!Prop.Dasekisuu+AttackTotal24!Prop.Dasekisuu+AttackTotal25!Prop.Dasekisuu+AttackTotal26!Prop.Dasekisuu+AttackTotal27!Prop.Dasekisuu+AttackTotal28!Prop.Dasekisuu+AttackTotal29!Prop.Dasekisuu+AttackTotal30!Prop.Dasekisuu+AttackTotal31!Prop.Dasekisuu+AttackTotal32!Prop.Dasekisuu+AttackTotal33!Prop.Dasekisuu+AttackTotal34!Prop.Dasekisuu+AttackTotal35!Prop.Dasekisuu+AttackTotal36!Prop.Dasekisuu+AttackTotal37!Prop.Dasekisuu+AttackTotal38!Prop.Dasekisuu+AttackTotal39!Prop.Dasekisuu+AttackTotal40!Prop.Dasekisuu+AttackTotal41!Prop.Dasekisuu+AttackTotal42!Prop.Dasekisuu+AttackTotal43!Prop.Dasekisuu+AttackTotal44!Prop.Dasekisuu+AttackTotal45!Prop.Dasekisuu+AttackTotal46!Prop.Dasekisuu+AttackTotal47!Prop.Dasekisuu+AttackTotal48!Prop.Dasekisuu+AttackTotal49!Prop.Dasekisuu+AttackTotal50!Prop.Dasekisuu+RAttackTotal101!Prop.Dasekisuu+RAttackTotal102!Prop.Dasekisuu+RAttackTotal103!Prop.Dasekisuu+RAttackTotal104!Prop.Dasekisuu+RAttackTotal105!Prop.Dasekisuu+RAttackTotal106!Prop.Dasekisuu+RAttackTotal107!Prop.Dasekisuu+RAttackTotal108!Prop.Dasekisuu+RAttackTotal109!Prop.Dasekisuu+RAttackTotal110!Prop.Dasekisuu+RAttackTotal111!Prop.Dasekisuu+RAttackTotal112!Prop.Dasekisuu+RAttackTotal113!Prop.Dasekisuu+RAttackTotal114!Prop.Dasekisuu+RAttackTotal115!Prop.Dasekisuu+RAttackTotal116!Prop.Dasekisuu")
        totalSetter.SetCustProp(total.ID, 1, "AttackTotal1!Prop.Dasuu+AttackTotal2!Prop.Dasuu+AttackTotal3!Prop.Dasuu+AttackTotal4!Prop.Dasuu+AttackTotal5!Prop.Dasuu+AttackTotal6!Prop.Dasuu+AttackTotal7!Prop.Dasuu+AttackTotal8!Prop.Dasuu+AttackTotal9!Prop.Dasuu+AttackTotal10!Prop.Dasuu+AttackTotal11!Prop.Dasuu+AttackTotal12!Prop.Dasuu+AttackTotal13!Prop.Dasuu+AttackTotal14!Prop.Dasuu+AttackTotal15!Prop.Dasuu+AttackTotal16!Prop.Dasuu+AttackTotal17!Prop.Dasuu+AttackTotal18!Prop.Dasuu+AttackTotal19!Prop.Dasuu+AttackTotal20!Prop.Dasuu+AttackTotal21!Prop.Dasuu+AttackTotal22!Prop.Dasuu+AttackTotal23!Prop.Dasuu+AttackTotal24!Prop.Dasuu+AttackTotal25!Prop.Dasuu+AttackTotal26!Prop.Dasuu+AttackTotal27!Prop.Dasuu+AttackTotal28!Prop.Dasuu+AttackTotal29!Prop.Dasuu+AttackTotal30!Prop.Dasuu+AttackTotal31!Prop.Dasuu+AttackTotal32!Prop.Dasuu+AttackTotal33!Prop.Dasuu+AttackTotal34!Prop.Dasuu+AttackTotal35!Prop.Dasuu+AttackTotal36!Prop.Dasuu+AttackTotal37!Prop.Dasuu+AttackTotal38!Prop.Dasuu+AttackTotal39!Prop.Dasuu+AttackTotal40!Prop.Dasuu+AttackTotal41!Prop.Dasuu+AttackTotal42!Prop.Dasuu+AttackTotal43!Prop.Dasuu+AttackTotal44!Prop.Dasuu+AttackTotal45!Prop.Dasuu+AttackTotal46!Prop.Dasuu+AttackTotal47!Prop.Dasuu+AttackTotal48!Prop.Dasuu+AttackTotal49!Prop.Dasuu+AttackTotal50!Prop.Dasuu+RAttackTotal101!Prop.Dasuu+RAttackTotal102!Prop.Dasuu+RAttackTotal103!Prop.Dasuu+RAttackTotal104!Prop.Dasuu+RAttackTotal105!Prop.Dasuu+RAttackTotal106!Prop.Dasuu+RAttackTotal107!Prop.Dasuu+RAttackTotal108!Prop.Dasuu+RAttackTotal109!Prop.Dasuu+RAttackTotal110!Prop.Dasuu+RAttackTotal111!Prop.Dasuu+RAttackTotal112!Prop.Dasuu+RAttackTotal113!Prop.Dasuu+RAttackTotal114!Prop.Dasuu+RAttackTotal115!Prop.Dasuu+RAttackTotal116!Prop.Dasuu")
        totalSetter.SetCustProp(total.ID, 2, "AttackTotal1!Prop.Tokuten+AttackTotal2!Prop.Tokuten+AttackTotal3!Prop.Tokuten+AttackTotal4!Prop.Tokuten+AttackTotal5!Prop.Tokuten+AttackTotal6!Prop.Tokuten+AttackTotal7!Prop.Tokuten+AttackTotal8!Prop.Tokuten+AttackTotal9!Prop.Tokuten+AttackTotal10!Prop.Tokuten+AttackTotal11!Prop.Tokuten+AttackTotal12!Prop.Tokuten+AttackTotal13!Prop.Tokuten+AttackTotal14!Prop.Tokuten+AttackTotal15!Prop.Tokuten+AttackTotal16!Prop.Tokuten+AttackTotal17!Prop.Tokuten+AttackTotal18!Prop.Tokuten+AttackTotal19!Prop.Tokuten+AttackTotal20!Prop.Tokuten+AttackTotal21!Prop.Tokuten+AttackTotal22!Prop.Tokuten+AttackTotal23!Prop.Tokuten+AttackTotal24!Prop.Tokuten+AttackTotal25!Prop.Tokuten+AttackTotal26!Prop.Tokuten+AttackTotal27!Prop.Tokuten+AttackTotal28!Prop.Tokuten+AttackTotal29!Prop.Tokuten+AttackTotal30!Prop.Tokuten+AttackTotal31!Prop.Tokuten+AttackTotal32!Prop.Tokuten+AttackTotal33!Prop.Tokuten+AttackTotal34!Prop.Tokuten+AttackTotal35!Prop.Tokuten+AttackTotal36!Prop.Tokuten+AttackTotal37!Prop.Tokuten+AttackTotal38!Prop.Tokuten+AttackTotal39!Prop.Tokuten+AttackTotal40!Prop.Tokuten+AttackTotal41!Prop.Tokuten+AttackTotal42!Prop.Tokuten+AttackTotal43!Prop.Tokuten+AttackTotal44!Prop.Tokuten+AttackTotal45!Prop.Tokuten+AttackTotal46!Prop.Tokuten+AttackTotal47!Prop.Tokuten+AttackTotal48!Prop.Tokuten+AttackTotal49!Prop.Tokuten+AttackTotal50!Prop.Tokuten+RAttackTotal101!Prop.Tokuten+RAttackTotal102!Prop.Tokuten+RAttackTotal103!Prop.Tokuten+RAttackTotal104!Prop.Tokuten+RAttackTotal105!Prop.Tokuten+RAttackTotal106!Prop.Tokuten+RAttackTotal107!Prop.Tokuten+RAttackTotal108!Prop.Tokuten+RAttackTotal109!Prop.Tokuten+RAttackTotal110!Prop.Tokuten+RAttackTotal111!Prop.Tokuten+RAttackTotal112!Prop.Tokuten+RAttackTotal113!Prop.Tokuten+RAttackTotal114!Prop.Tokuten+RAttackTotal115!Prop.Tokuten+RAttackTotal116!Prop.Tokuten")
        totalSetter.SetCustProp(total.ID, 3, "AttackTotal1!Prop.Anda+AttackTotal2!Prop.Anda+AttackTotal3!Prop.Anda+AttackTotal4!Prop.Anda+AttackTotal5!Prop.Anda+AttackTotal6!Prop.Anda+AttackTotal7!Prop.Anda+AttackTotal8!Prop.Anda+AttackTotal9!Prop.Anda+AttackTotal10!Prop.Anda+AttackTotal11!Prop.Anda+AttackTotal12!Prop.Anda+AttackTotal13!Prop.Anda+AttackTotal14!Prop.Anda+AttackTotal15!Prop.Anda+AttackTotal16!Prop.Anda+AttackTotal17!Prop.Anda+AttackTotal18!Prop.Anda+AttackTotal19!Prop.Anda+AttackTotal20!Prop.Anda+AttackTotal21!Prop.Anda+AttackTotal22!Prop.Anda+AttackTotal23!Prop.Anda+AttackTotal24!Prop.Anda+AttackTotal25!Prop.Anda+AttackTotal26!Prop.Anda+AttackTotal27!Prop.Anda+AttackTotal28!Prop.Anda+AttackTotal29!Prop.Anda+AttackTotal30!Prop.Anda+AttackTotal31!Prop.Anda+AttackTotal32!Prop.Anda+AttackTotal33!Prop.Anda+AttackTotal34!Prop.Anda+AttackTotal35!Prop.Anda+AttackTotal36!Prop.Anda+AttackTotal37!Prop.Anda+AttackTotal38!Prop.Anda+AttackTotal39!Prop.Anda+AttackTotal40!Prop.Anda+AttackTotal41!Prop.Anda+AttackTotal42!Prop.Anda+AttackTotal43!Prop.Anda+AttackTotal44!Prop.Anda+AttackTotal45!Prop.Anda+AttackTotal46!Prop.Anda+AttackTotal47!Prop.Anda+AttackTotal48!Prop.Anda+AttackTotal49!Prop.Anda+AttackTotal50!Prop.Anda+RAttackTotal101!Prop.Anda+RAttackTotal102!Prop.Anda+RAttackTotal103!Prop.Anda+RAttackTotal104!Prop.Anda+RAttackTotal105!Prop.Anda+RAttackTotal106!Prop.Anda+RAttackTotal107!Prop.Anda+RAttackTotal108!Prop.Anda+RAttackTotal109!Prop.Anda+RAttackTotal110!Prop.Anda+RAttackTotal111!Prop.Anda+RAttackTotal112!Prop.Anda+RAttackTotal113!Prop.Anda+RAttackTotal114!Prop.Anda+RAttackTotal115!Prop.Anda+RAttackTotal116!Prop.Anda")
        totalSetter.SetCustProp(total.ID, 4, "AttackTotal1!Prop.Honruida+AttackTotal2!Prop.Honruida+AttackTotal3!Prop.Honruida+AttackTotal4!Prop.Honruida+AttackTotal5!Prop.Honruida+AttackTotal6!Prop.Honruida+AttackTotal7!Prop.Honruida+AttackTotal8!Prop.Honruida+AttackTotal9!Prop.Honruida+AttackTotal10!Prop.Honruida+AttackTotal11!Prop.Honruida+AttackTotal12!Prop.Honruida+AttackTotal13!Prop.Honruida+AttackTotal14!Prop.Honruida+AttackTotal15!Prop.Honruida+AttackTotal16!Prop.Honruida+AttackTotal17!Prop.Honruida+AttackTotal18!Prop.Honruida+AttackTotal19!Prop.Honruida+AttackTotal20!Prop.Honruida+AttackTotal21!Prop.Honruida+AttackTotal22!Prop.Honruida+AttackTotal23!Prop.Honruida+AttackTotal24!Prop.Honruida+AttackTotal25!Prop.Honruida+AttackTotal26!Prop.Honruida+AttackTotal27!Prop.Honruida+AttackTotal28!Prop.Honruida+AttackTotal29!Prop.Honruida+AttackTotal30!Prop.Honruida+AttackTotal31!Prop.Honruida+AttackTotal32!Prop.Honruida+AttackTotal33!Prop.Honruida+AttackTotal34!Prop.Honruida+AttackTotal35!Prop.Honruida+AttackTotal36!Prop.Honruida+AttackTotal37!Prop.Honruida+AttackTotal38!Prop.Honruida+AttackTotal39!Prop.Honruida+AttackTotal40!Prop.Honruida+AttackTotal41!Prop.Honruida+AttackTotal42!Prop.Honruida+AttackTotal43!Prop.Honruida+AttackTotal44!Prop.Honruida+AttackTotal45!Prop.Honruida+AttackTotal46!Prop.Honruida+AttackTotal47!Prop.Honruida+AttackTotal48!Prop.Honruida+AttackTotal49!Prop.Honruida+AttackTotal50!Prop.Honruida+RAttackTotal101!Prop.Honruida+RAttackTotal102!Prop.Honruida+RAttackTotal103!Prop.Honruida+RAttackTotal104!Prop.Honruida+RAttackTotal105!Prop.Honruida+RAttackTotal106!Prop.Honruida+RAttackTotal107!Prop.Honruida+RAttackTotal108!Prop.Honruida+RAttackTotal109!Prop.Honruida+RAttackTotal110!Prop.Honruida+RAttackTotal111!Prop.Honruida+RAttackTotal112!Prop.Honruida+RAttackTotal113!Prop.Honruida+RAttackTotal114!Prop.Honruida+RAttackTotal115!Prop.Honruida+RAttackTotal116!Prop.Honruida")
        totalSetter.SetCustProp(total.ID, 5, "AttackTotal1!Prop.Ruidasuu+AttackTotal2!Prop.Ruidasuu+AttackTotal3!Prop.Ruidasuu+AttackTotal4!Prop.Ruidasuu+AttackTotal5!Prop.Ruidasuu+AttackTotal6!Prop.Ruidasuu+AttackTotal7!Prop.Ruidasuu+AttackTotal8!Prop.Ruidasuu+AttackTotal9!Prop.Ruidasuu+AttackTotal10!Prop.Ruidasuu+AttackTotal11!Prop.Ruidasuu+AttackTotal12!Prop.Ruidasuu+AttackTotal13!Prop.Ruidasuu+AttackTotal14!Prop.Ruidasuu+AttackTotal15!Prop.Ruidasuu+AttackTotal16!Prop.Ruidasuu+AttackTotal17!Prop.Ruidasuu+AttackTotal18!Prop.Ruidasuu+AttackTotal19!Prop.Ruidasuu+AttackTotal20!Prop.Ruidasuu+AttackTotal21!Prop.Ruidasuu+AttackTotal22!Prop.Ruidasuu+AttackTotal23!Prop.Ruidasuu+AttackTotal24!Prop.Ruidasuu+AttackTotal25!Prop.Ruidasuu+AttackTotal26!Prop.Ruidasuu+AttackTotal27!Prop.Ruidasuu+AttackTotal28!Prop.Ruidasuu+AttackTotal29!Prop.Ruidasuu+AttackTotal30!Prop.Ruidasuu+AttackTotal31!Prop.Ruidasuu+AttackTotal32!Prop.Ruidasuu+AttackTotal33!Prop.Ruidasuu+AttackTotal34!Prop.Ruidasuu+AttackTotal35!Prop.Ruidasuu+AttackTotal36!Prop.Ruidasuu+AttackTotal37!Prop.Ruidasuu+AttackTotal38!Prop.Ruidasuu+AttackTotal39!Prop.Ruidasuu+AttackTotal40!Prop.Ruidasuu+AttackTotal41!Prop.Ruidasuu+AttackTotal42!Prop.Ruidasuu+AttackTotal43!Prop.Ruidasuu+AttackTotal44!Prop.Ruidasuu+AttackTotal45!Prop.Ruidasuu+AttackTotal46!Prop.Ruidasuu+AttackTotal47!Prop.Ruidasuu+AttackTotal48!Prop.Ruidasuu+AttackTotal49!Prop.Ruidasuu+AttackTotal50!Prop.Ruidasuu+RAttackTotal101!Prop.Ruidasuu+RAttackTotal102!Prop.Ruidasuu+RAttackTotal103!Prop.Ruidasuu+RAttackTotal104!Prop.Ruidasuu+RAttackTotal105!Prop.Ruidasuu+RAttackTotal106!Prop.Ruidasuu+RAttackTotal107!Prop.Ruidasuu+RAttackTotal108!Prop.Ruidasuu+RAttackTotal109!Prop.Ruidasuu+RAttackTotal110!Prop.Ruidasuu+RAttackTotal111!Prop.Ruidasuu+RAttackTotal112!Prop.Ruidasuu+RAttackTotal113!Prop.Ruidasuu+RAttackTotal114!Prop.Ruidasuu+RAttackTotal115!Prop.Ruidasuu+RAttackTotal116!Prop.Ruidasuu")
        totalSetter.SetCustProp(total.ID, 6, "AttackTotal1!Prop.Daten+AttackTotal2!Prop.Daten+AttackTotal3!Prop.Daten+AttackTotal4!Prop.Daten+AttackTotal5!Prop.Daten+AttackTotal6!Prop.Daten+AttackTotal7!Prop.Daten+AttackTotal8!Prop.Daten+AttackTotal9!Prop.Daten+AttackTotal10!Prop.Daten+AttackTotal11!Prop.Daten+AttackTotal12!Prop.Daten+AttackTotal13!Prop.Daten+AttackTotal14!Prop.Daten+AttackTotal15!Prop.Daten+AttackTotal16!Prop.Daten+AttackTotal17!Prop.Daten+AttackTotal18!Prop.Daten+AttackTotal19!Prop.Daten+AttackTotal20!Prop.Daten+AttackTotal21!Prop.Daten+AttackTotal22!Prop.Daten+AttackTotal23!Prop.Daten+AttackTotal24!Prop.Daten+AttackTotal25!Prop.Daten+AttackTotal26!Prop.Daten+AttackTotal27!Prop.Daten+AttackTotal28!Prop.Daten+AttackTotal29!Prop.Daten+AttackTotal30!Prop.Daten+AttackTotal31!Prop.Daten+AttackTotal32!Prop.Daten+AttackTotal33!Prop.Daten+AttackTotal34!Prop.Daten+AttackTotal35!Prop.Daten+AttackTotal36!Prop.Daten+AttackTotal37!Prop.Daten+AttackTotal38!Prop.Daten+AttackTotal39!Prop.Daten+AttackTotal40!Prop.Daten+AttackTotal41!Prop.Daten+AttackTotal42!Prop.Daten+AttackTotal43!Prop.Daten+AttackTotal44!Prop.Daten+AttackTotal45!Prop.Daten+AttackTotal46!Prop.Daten+AttackTotal47!Prop.Daten+AttackTotal48!Prop.Daten+AttackTotal49!Prop.Daten+AttackTotal50!Prop.Daten+RAttackTotal101!Prop.Daten+RAttackTotal102!Prop.Daten+RAttackTotal103!Prop.Daten+RAttackTotal104!Prop.Daten+RAttackTotal105!Prop.Daten+RAttackTotal106!Prop.Daten+RAttackTotal107!Prop.Daten+RAttackTotal108!Prop.Daten+RAttackTotal109!Prop.Daten+RAttackTotal110!Prop.Daten+RAttackTotal111!Prop.Daten+RAttackTotal112!Prop.Daten+RAttackTotal113!Prop.Daten+RAttackTotal114!Prop.Daten+RAttackTotal115!Prop.Daten+RAttackTotal116!Prop.Daten")
        totalSetter.SetCustProp(total.ID, 7, "AttackTotal1!Prop.Tourui+AttackTotal2!Prop.Tourui+AttackTotal3!Prop.Tourui+AttackTotal4!Prop.Tourui+AttackTotal5!Prop.Tourui+AttackTotal6!Prop.Tourui+AttackTotal7!Prop.Tourui+AttackTotal8!Prop.Tourui+AttackTotal9!Prop.Tourui+AttackTotal10!Prop.Tourui+AttackTotal11!Prop.Tourui+AttackTotal12!Prop.Tourui+AttackTotal13!Prop.Tourui+AttackTotal14!Prop.Tourui+AttackTotal15!Prop.Tourui+AttackTotal16!Prop.Tourui+AttackTotal17!Prop.Tourui+AttackTotal18!Prop.Tourui+AttackTotal19!Prop.Tourui+AttackTotal20!Prop.Tourui+AttackTotal21!Prop.Tourui+AttackTotal22!Prop.Tourui+AttackTotal23!Prop.Tourui+AttackTotal24!Prop.Tourui+AttackTotal25!Prop.Tourui+AttackTotal26!Prop.Tourui+AttackTotal27!Prop.Tourui+AttackTotal28!Prop.Tourui+AttackTotal29!Prop.Tourui+AttackTotal30!Prop.Tourui+AttackTotal31!Prop.Tourui+AttackTotal32!Prop.Tourui+AttackTotal33!Prop.Tourui+AttackTotal34!Prop.Tourui+AttackTotal35!Prop.Tourui+AttackTotal36!Prop.Tourui+AttackTotal37!Prop.Tourui+AttackTotal38!Prop.Tourui+AttackTotal39!Prop.Tourui+AttackTotal40!Prop.Tourui+AttackTotal41!Prop.Tourui+AttackTotal42!Prop.Tourui+AttackTotal43!Prop.Tourui+AttackTotal44!Prop.Tourui+AttackTotal45!Prop.Tourui+AttackTotal46!Prop.Tourui+AttackTotal47!Prop.Tourui+AttackTotal48!Prop.Tourui+AttackTotal49!Prop.Tourui+AttackTotal50!Prop.Tourui+RAttackTotal101!Prop.Tourui+RAttackTotal102!Prop.Tourui+RAttackTotal103!Prop.Tourui+RAttackTotal104!Prop.Tourui+RAttackTotal105!Prop.Tourui+RAttackTotal106!Prop.Tourui+RAttackTotal107!Prop.Tourui+RAttackTotal108!Prop.Tourui+RAttackTotal109!Prop.Tourui+RAttackTotal110!Prop.Tourui+RAttackTotal111!Prop.Tourui+RAttackTotal112!Prop.Tourui+RAttackTotal113!Prop.Tourui+RAttackTotal114!Prop.Tourui+RAttackTotal115!Prop.Tourui+RAttackTotal116!Prop.Tourui")
        totalSetter.SetCustProp(total.ID, 8, "AttackTotal1!Prop.Gida+AttackTotal2!Prop.Gida+AttackTotal3!Prop.Gida+AttackTotal4!Prop.Gida+AttackTotal5!Prop.Gida+AttackTotal6!Prop.Gida+AttackTotal7!Prop.Gida+AttackTotal8!Prop.Gida+AttackTotal9!Prop.Gida+AttackTotal10!Prop.Gida+AttackTotal11!Prop.Gida+AttackTotal12!Prop.Gida+AttackTotal13!Prop.Gida+AttackTotal14!Prop.Gida+AttackTotal15!Prop.Gida+AttackTotal16!Prop.Gida+AttackTotal17!Prop.Gida+AttackTotal18!Prop.Gida+AttackTotal19!Prop.Gida+AttackTotal20!Prop.Gida+AttackTotal21!Prop.Gida+AttackTotal22!Prop.Gida+AttackTotal23!Prop.Gida+AttackTotal24!Prop.Gida+AttackTotal25!Prop.Gida+AttackTotal26!Prop.Gida+AttackTotal27!Prop.Gida+AttackTotal28!Prop.Gida+AttackTotal29!Prop.Gida+AttackTotal30!Prop.Gida+AttackTotal31!Prop.Gida+AttackTotal32!Prop.Gida+AttackTotal33!Prop.Gida+AttackTotal34!Prop.Gida+AttackTotal35!Prop.Gida+AttackTotal36!Prop.Gida+AttackTotal37!Prop.Gida+AttackTotal38!Prop.Gida+AttackTotal39!Prop.Gida+AttackTotal40!Prop.Gida+AttackTotal41!Prop.Gida+AttackTotal42!Prop.Gida+AttackTotal43!Prop.Gida+AttackTotal44!Prop.Gida+AttackTotal45!Prop.Gida+AttackTotal46!Prop.Gida+AttackTotal47!Prop.Gida+AttackTotal48!Prop.Gida+AttackTotal49!Prop.Gida+AttackTotal50!Prop.Gida+RAttackTotal101!Prop.Gida+RAttackTotal102!Prop.Gida+RAttackTotal103!Prop.Gida+RAttackTotal104!Prop.Gida+RAttackTotal105!Prop.Gida+RAttackTotal106!Prop.Gida+RAttackTotal107!Prop.Gida+RAttackTotal108!Prop.Gida+RAttackTotal109!Prop.Gida+RAttackTotal110!Prop.Gida+RAttackTotal111!Prop.Gida+RAttackTotal112!Prop.Gida+RAttackTotal113!Prop.Gida+RAttackTotal114!Prop.Gida+RAttackTotal115!Prop.Gida+RAttackTotal116!Prop.Gida")
        totalSetter.SetCustProp(total.ID, 9, "AttackTotal1!Prop.Gihi+AttackTotal2!Prop.Gihi+AttackTotal3!Prop.Gihi+AttackTotal4!Prop.Gihi+AttackTotal5!Prop.Gihi+AttackTotal6!Prop.Gihi+AttackTotal7!Prop.Gihi+AttackTotal8!Prop.Gihi+AttackTotal9!Prop.Gihi+AttackTotal10!Prop.Gihi+AttackTotal11!Prop.Gihi+AttackTotal12!Prop.Gihi+AttackTotal13!Prop.Gihi+AttackTotal14!Prop.Gihi+AttackTotal15!Prop.Gihi+AttackTotal16!Prop.Gihi+AttackTotal17!Prop.Gihi+AttackTotal18!Prop.Gihi+AttackTotal19!Prop.Gihi+AttackTotal20!Prop.Gihi+AttackTotal21!Prop.Gihi+AttackTotal22!Prop.Gihi+AttackTotal23!Prop.Gihi+AttackTotal24!Prop.Gihi+AttackTotal25!Prop.Gihi+AttackTotal26!Prop.Gihi+AttackTotal27!Prop.Gihi+AttackTotal28!Prop.Gihi+AttackTotal29!Prop.Gihi+AttackTotal30!Prop.Gihi+AttackTotal31!Prop.Gihi+AttackTotal32!Prop.Gihi+AttackTotal33!Prop.Gihi+AttackTotal34!Prop.Gihi+AttackTotal35!Prop.Gihi+AttackTotal36!Prop.Gihi+AttackTotal37!Prop.Gihi+AttackTotal38!Prop.Gihi+AttackTotal39!Prop.Gihi+AttackTotal40!Prop.Gihi+AttackTotal41!Prop.Gihi+AttackTotal42!Prop.Gihi+AttackTotal43!Prop.Gihi+AttackTotal44!Prop.Gihi+AttackTotal45!Prop.Gihi+AttackTotal46!Prop.Gihi+AttackTotal47!Prop.Gihi+AttackTotal48!Prop.Gihi+AttackTotal49!Prop.Gihi+AttackTotal50!Prop.Gihi+RAttackTotal101!Prop.Gihi+RAttackTotal102!Prop.Gihi+RAttackTotal103!Prop.Gihi+RAttackTotal104!Prop.Gihi+RAttackTotal105!Prop.Gihi+RAttackTotal106!Prop.Gihi+RAttackTotal107!Prop.Gihi+RAttackTotal108!Prop.Gihi+RAttackTotal109!Prop.Gihi+RAttackTotal110!Prop.Gihi+RAttackTotal111!Prop.Gihi+RAttackTotal112!Prop.Gihi+RAttackTotal113!Prop.Gihi+RAttackTotal114!Prop.Gihi+RAttackTotal115!Prop.Gihi+RAttackTotal116!Prop.Gihi")
        totalSetter.SetCustProp(total.ID, 10, "AttackTotal1!Prop.FourBall+AttackTotal2!Prop.FourBall+AttackTotal3!Prop.FourBall+AttackTotal4!Prop.FourBall+AttackTotal5!Prop.FourBall+AttackTotal6!Prop.FourBall+AttackTotal7!Prop.FourBall+AttackTotal8!Prop.FourBall+AttackTotal9!Prop.FourBall+AttackTotal10!Prop.FourBall+AttackTotal11!Prop.FourBall+AttackTotal12!Prop.FourBall+AttackTotal13!Prop.FourBall+AttackTotal14!Prop.FourBall+AttackTotal15!Prop.FourBall+AttackTotal16!Prop.FourBall+AttackTotal17!Prop.FourBall+AttackTotal18!Prop.FourBall+AttackTotal19!Prop.FourBall+AttackTotal20!Prop.FourBall+AttackTotal21!Prop.FourBall+AttackTotal22!Prop.FourBall+AttackTotal23!Prop.FourBall+AttackTotal24!Prop.FourBall+AttackTotal25!Prop.FourBall+AttackTotal26!Prop.FourBall+AttackTotal27!Prop.FourBall+AttackTotal28!Prop.FourBall+AttackTotal29!Prop.FourBall+AttackTotal30!Prop.FourBall+AttackTotal31!Prop.FourBall+AttackTotal32!Prop.FourBall+AttackTotal33!Prop.FourBall+AttackTotal34!Prop.FourBall+AttackTotal35!Prop.FourBall+AttackTotal36!Prop.FourBall+AttackTotal37!Prop.FourBall+AttackTotal38!Prop.FourBall+AttackTotal39!Prop.FourBall+AttackTotal40!Prop.FourBall+AttackTotal41!Prop.FourBall+AttackTotal42!Prop.FourBall+AttackTotal43!Prop.FourBall+AttackTotal44!Prop.FourBall+AttackTotal45!Prop.FourBall+AttackTotal46!Prop.FourBall+AttackTotal47!Prop.FourBall+AttackTotal48!Prop.FourBall+AttackTotal49!Prop.FourBall+AttackTotal50!Prop.FourBall+RAttackTotal101!Prop.FourBall+RAttackTotal102!Prop.FourBall+RAttackTotal103!Prop.FourBall+RAttackTotal104!Prop.FourBall+RAttackTotal105!Prop.FourBall+RAttackTotal106!Prop.FourBall+RAttackTotal107!Prop.FourBall+RAttackTotal108!Prop.FourBall+RAttackTotal109!Prop.FourBall+RAttackTotal110!Prop.FourBall+RAttackTotal111!Prop.FourBall+RAttackTotal112!Prop.FourBall+RAttackTotal113!Prop.FourBall+RAttackTotal114!Prop.FourBall+RAttackTotal115!Prop.FourBall+RAttackTotal116!Prop.FourBall")
        totalSetter.SetCustProp(total.ID, 11, "AttackTotal1!Prop.DeadBall+AttackTotal2!Prop.DeadBall+AttackTotal3!Prop.DeadBall+AttackTotal4!Prop.DeadBall+AttackTotal5!Prop.DeadBall+AttackTotal6!Prop.DeadBall+AttackTotal7!Prop.DeadBall+AttackTotal8!Prop.DeadBall+AttackTotal9!Prop.DeadBall+AttackTotal10!Prop.DeadBall+AttackTotal11!Prop.DeadBall+AttackTotal12!Prop.DeadBall+AttackTotal13!Prop.DeadBall+AttackTotal14!Prop.DeadBall+AttackTotal15!Prop.DeadBall+AttackTotal16!Prop.DeadBall+AttackTotal17!Prop.DeadBall+AttackTotal18!Prop.DeadBall+AttackTotal19!Prop.DeadBall+AttackTotal20!Prop.DeadBall+AttackTotal21!Prop.DeadBall+AttackTotal22!Prop.DeadBall+AttackTotal23!Prop.DeadBall+AttackTotal24!Prop.DeadBall+AttackTotal25!Prop.DeadBall+AttackTotal26!Prop.DeadBall+AttackTotal27!Prop.DeadBall+AttackTotal28!Prop.DeadBall+AttackTotal29!Prop.DeadBall+AttackTotal30!Prop.DeadBall+AttackTotal31!Prop.DeadBall+AttackTotal32!Prop.DeadBall+AttackTotal33!Prop.DeadBall+AttackTotal34!Prop.DeadBall+AttackTotal35!Prop.DeadBall+AttackTotal36!Prop.DeadBall+AttackTotal37!Prop.DeadBall+AttackTotal38!Prop.DeadBall+AttackTotal39!Prop.DeadBall+AttackTotal40!Prop.DeadBall+AttackTotal41!Prop.DeadBall+AttackTotal42!Prop.DeadBall+AttackTotal43!Prop.DeadBall+AttackTotal44!Prop.DeadBall+AttackTotal45!Prop.DeadBall+AttackTotal46!Prop.DeadBall+AttackTotal47!Prop.DeadBall+AttackTotal48!Prop.DeadBall+AttackTotal49!Prop.DeadBall+AttackTotal50!Prop.DeadBall+RAttackTotal101!Prop.DeadBall+RAttackTotal102!Prop.DeadBall+RAttackTotal103!Prop.DeadBall+RAttackTotal104!Prop.DeadBall+RAttackTotal105!Prop.DeadBall+RAttackTotal106!Prop.DeadBall+RAttackTotal107!Prop.DeadBall+RAttackTotal108!Prop.DeadBall+RAttackTotal109!Prop.DeadBall+RAttackTotal110!Prop.DeadBall+RAttackTotal111!Prop.DeadBall+RAttackTotal112!Prop.DeadBall+RAttackTotal113!Prop.DeadBall+RAttackTotal114!Prop.DeadBall+RAttackTotal115!Prop.DeadBall+RAttackTotal116!Prop.DeadBall")
        totalSetter.SetCustProp(total.ID, 12, "AttackTotal1!Prop.Sansin+AttackTotal2!Prop.Sansin+AttackTotal3!Prop.Sansin+AttackTotal4!Prop.Sansin+AttackTotal5!Prop.Sansin+AttackTotal6!Prop.Sansin+AttackTotal7!Prop.Sansin+AttackTotal8!Prop.Sansin+AttackTotal9!Prop.Sansin+AttackTotal10!Prop.Sansin+AttackTotal11!Prop.Sansin+AttackTotal12!Prop.Sansin+AttackTotal13!Prop.Sansin+AttackTotal14!Prop.Sansin+AttackTotal15!Prop.Sansin+AttackTotal16!Prop.Sansin+AttackTotal17!Prop.Sansin+AttackTotal18!Prop.Sansin+AttackTotal19!Prop.Sansin+AttackTotal20!Prop.Sansin+AttackTotal21!Prop.Sansin+AttackTotal22!Prop.Sansin+AttackTotal23!Prop.Sansin+AttackTotal24!Prop.Sansin+AttackTotal25!Prop.Sansin+AttackTotal26!Prop.Sansin+AttackTotal27!Prop.Sansin+AttackTotal28!Prop.Sansin+AttackTotal29!Prop.Sansin+AttackTotal30!Prop.Sansin+AttackTotal31!Prop.Sansin+AttackTotal32!Prop.Sansin+AttackTotal33!Prop.Sansin+AttackTotal34!Prop.Sansin+AttackTotal35!Prop.Sansin+AttackTotal36!Prop.Sansin+AttackTotal37!Prop.Sansin+AttackTotal38!Prop.Sansin+AttackTotal39!Prop.Sansin+AttackTotal40!Prop.Sansin+AttackTotal41!Prop.Sansin+AttackTotal42!Prop.Sansin+AttackTotal43!Prop.Sansin+AttackTotal44!Prop.Sansin+AttackTotal45!Prop.Sansin+AttackTotal46!Prop.Sansin+AttackTotal47!Prop.Sansin+AttackTotal48!Prop.Sansin+AttackTotal49!Prop.Sansin+AttackTotal50!Prop.Sansin+RAttackTotal101!Prop.Sansin+RAttackTotal102!Prop.Sansin+RAttackTotal103!Prop.Sansin+RAttackTotal104!Prop.Sansin+RAttackTotal105!Prop.Sansin+RAttackTotal106!Prop.Sansin+RAttackTotal107!Prop.Sansin+RAttackTotal108!Prop.Sansin+RAttackTotal109!Prop.Sansin+RAttackTotal110!Prop.Sansin+RAttackTotal111!Prop.Sansin+RAttackTotal112!Prop.Sansin+RAttackTotal113!Prop.Sansin+RAttackTotal114!Prop.Sansin+RAttackTotal115!Prop.Sansin+RAttackTotal116!Prop.Sansin")
        totalSetter.SetCustProp(total.ID, 13, "AttackTotal1!Prop.Zanrui+AttackTotal2!Prop.Zanrui+AttackTotal3!Prop.Zanrui+AttackTotal4!Prop.Zanrui+AttackTotal5!Prop.Zanrui+AttackTotal6!Prop.Zanrui+AttackTotal7!Prop.Zanrui+AttackTotal8!Prop.Zanrui+AttackTotal9!Prop.Zanrui+AttackTotal10!Prop.Zanrui+AttackTotal11!Prop.Zanrui+AttackTotal12!Prop.Zanrui+AttackTotal13!Prop.Zanrui+AttackTotal14!Prop.Zanrui+AttackTotal15!Prop.Zanrui+AttackTotal16!Prop.Zanrui+AttackTotal17!Prop.Zanrui+AttackTotal18!Prop.Zanrui+AttackTotal19!Prop.Zanrui+AttackTotal20!Prop.Zanrui+AttackTotal21!Prop.Zanrui+AttackTotal22!Prop.Zanrui+AttackTotal23!Prop.Zanrui+AttackTotal24!Prop.Zanrui+AttackTotal25!Prop.Zanrui+AttackTotal26!Prop.Zanrui+AttackTotal27!Prop.Zanrui+AttackTotal28!Prop.Zanrui+AttackTotal29!Prop.Zanrui+AttackTotal30!Prop.Zanrui+AttackTotal31!Prop.Zanrui+AttackTotal32!Prop.Zanrui+AttackTotal33!Prop.Zanrui+AttackTotal34!Prop.Zanrui+AttackTotal35!Prop.Zanrui+AttackTotal36!Prop.Zanrui+AttackTotal37!Prop.Zanrui+AttackTotal38!Prop.Zanrui+AttackTotal39!Prop.Zanrui+AttackTotal40!Prop.Zanrui+AttackTotal41!Prop.Zanrui+AttackTotal42!Prop.Zanrui+AttackTotal43!Prop.Zanrui+AttackTotal44!Prop.Zanrui+AttackTotal45!Prop.Zanrui+AttackTotal46!Prop.Zanrui+AttackTotal47!Prop.Zanrui+AttackTotal48!Prop.Zanrui+AttackTotal49!Prop.Zanrui+AttackTotal50!Prop.Zanrui+RAttackTotal101!Prop.Zanrui+RAttackTotal102!Prop.Zanrui+RAttackTotal103!Prop.Zanrui+RAttackTotal104!Prop.Zanrui+RAttackTotal105!Prop.Zanrui+RAttackTotal106!Prop.Zanrui+RAttackTotal107!Prop.Zanrui+RAttackTotal108!Prop.Zanrui+RAttackTotal109!Prop.Zanrui+RAttackTotal110!Prop.Zanrui+RAttackTotal111!Prop.Zanrui+RAttackTotal112!Prop.Zanrui+RAttackTotal113!Prop.Zanrui+RAttackTotal114!Prop.Zanrui+RAttackTotal115!Prop.Zanrui+RAttackTotal116!Prop.Zanrui")
        totalSetter.SetSRC(total.ID, Visio.VisSectionIndices.visSectionProp, Visio.VisRowIndices.visRowLock, Visio.VisCellIndices.visXFormWidth, """合計""")
        ' All 21 writes land in one call, after both total shapes have been dropped and named.
        totalSetter.SetResults(targetPage)

        ' The team name box sits at (43.5 mm, 256.75 mm), near the inning headings at the top of
        ' the sheet.
        Dim team As Visio.Shape = targetPage.Drop(stencil.Master(ViscoStencil.DocIDs.TeamName), 43.5 / 25.4, 256.75 / 25.4)
        team.Name = "Team"
        ' The team name is copied from the page this object wraps, not from the new page.
        team.Text = MyPage.Shapes.Item("Team").Text

        ' The flag is set only once the whole sheet has been built, and this method never clears
        ' it.
        g_NeedsPurgeUndo = True
    End Sub
End Class
