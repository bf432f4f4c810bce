''' <summary>
''' Loads a Visio scoring document into memory once, during construction: the initial player list
''' sets, the play records of every inning for two sides, and two team names. Both InningData and
''' TeamName take an index of 0 or 1, one per side. Team 0 is read from the FirstTeam shape and team
''' 1 from LastTeam. The two private arrays are filled by the constructor's helpers, so the indexers
''' only return what was read then or set afterwards.
''' </summary>
Friend Class AllPlayRecordSet

    Public Sub New(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        Me.InitialPlayerListSets = PlayerHelper.GetInitialPlayerListSets(doc)
        getScoreRecordFromDrawing(doc)
        getTeamNames(doc)
    End Sub

    Private Sub getScoreRecordFromDrawing(ByVal doc As Microsoft.Office.Interop.Visio.Document)

        Dim InningArray(1) As Inning

        For iTopBtmInning As Integer = 0 To 1
            MyInningRecords(iTopBtmInning) = New System.Collections.Generic.List(Of InningRecordStruct)
            ' Each side's walk starts at inning 1 of its own ScorePage, with the side index 0 or 1
            ' passed to that page.
            InningArray(iTopBtmInning) = New ScorePage(doc, iTopBtmInning).Inning(1, False, False)

        Next

        Dim myInning As InningRecordStruct
        Dim hasMore As Boolean = True

        ' Advances both sides in lockstep until neither has an inning left. A side whose
        ' NextInning has returned Nothing is skipped while the other continues, so the two lists
        ' may differ in length, e.g. 9 records for side 0 and 8 for side 1.
        Do While hasMore

            hasMore = False
            For iTopBtmInning As Integer = 0 To 1

                If Not IsNothing(InningArray(iTopBtmInning)) Then

                    myInning = New InningRecordStruct

                    myInning.StartMasuID = InningArray(iTopBtmInning).StartMasuID
                    myInning.Records = InningArray(iTopBtmInning).GetRecords()

                    MyInningRecords(iTopBtmInning).Add(myInning)
                    InningArray(iTopBtmInning) = InningArray(iTopBtmInning).NextInning(False)

                    hasMore = True

                End If

            Next

        Loop

    End Sub

    Private Sub getTeamNames(ByVal doc As Microsoft.Office.Interop.Visio.Document)

        Dim page As Microsoft.Office.Interop.Visio.Page = doc.Pages("先攻_1")
        Dim gameinfoShape As Microsoft.Office.Interop.Visio.Shape = page.Shapes("GameInfo")
        Dim visio As New visCommon.VisioUtils

        Me.MyTeamName(0) = CStr(visio.GetUserCell(gameinfoShape.Shapes("FirstTeam"), "Row_1", True, True))
        Me.MyTeamName(1) = CStr(visio.GetUserCell(gameinfoShape.Shapes("LastTeam"), "Row_1", True, True))

    End Sub

    ''' <summary>
    ''' Holds one list per side, created fresh by getScoreRecordFromDrawing, so any earlier contents
    ''' are dropped on each call.
    ''' </summary>
    Private MyInningRecords(1) As System.Collections.Generic.List(Of InningRecordStruct)

    Public Property InitialPlayerListSets() As Baseball.PlayerListSets

    ''' <summary>
    ''' The index must be 0 or 1; any other value throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property InningData(ByVal index As Integer) As System.Collections.Generic.List(Of InningRecordStruct)
        Get
            InningData = MyInningRecords(index)
        End Get
        Set(ByVal Value As System.Collections.Generic.List(Of InningRecordStruct))
            MyInningRecords(index) = Value
        End Set
    End Property

    Private MyTeamName(1) As String

    Public Property TeamName(ByVal index As Integer) As String
        Get
            TeamName = MyTeamName(index)
        End Get
        Set(ByVal Value As String)
            MyTeamName(index) = Value
        End Set
    End Property

#Region "Record Structrue"

    Public Structure InningRecordStruct

        Public StartMasuID As Integer
        Public Records As System.Array

    End Structure

#End Region

End Class
