' Reads and writes game-level state of a Visio scoresheet by wrapping its Document object and
' building ScorePage and Inning views over it on each call. Inning searches start at inning 1 of a
' page and follow NextInning. The cross-page scans step the inning chains of page indexes 0 and 1
' in lockstep, so "last" means last in an order that alternates page 0 and page 1 in each round.
' Game-set data lives in two user cells of the document sheet, one of which caches the game-set
' inning and is rebuilt by scanning when it is empty. Player form settings are kept in the sheet's
' Data1 to Data3 strings.
Option Strict On

Imports vb = Microsoft.VisualBasic
Imports visio = Microsoft.Office.Interop.Visio
Imports cv = Microsoft.Office.Core.MsoTriState

Imports Solrivel.Visco.Baseball

Friend Class ViscoDocument

    ''' <summary>
    ''' This is the only state the class holds; every ScorePage and Inning is rebuilt from it per
    ''' call, so nothing held here goes stale when the drawing changes.
    ''' </summary>
    Private _visDoc As Microsoft.Office.Interop.Visio.Document

    Sub New(ByVal doc As Microsoft.Office.Interop.Visio.Document)
        _visDoc = doc
    End Sub

    ''' <summary>
    ''' Wraps every page and keeps those whose ScorePageType is FirstPage or LastPage, in the
    ''' document's page order; other pages are skipped and an empty list means none matched.
    ''' </summary>
    Public Function AllScorePages() As List(Of ScorePage)
        Dim pages As New List(Of ScorePage)

        Dim visPage As Microsoft.Office.Interop.Visio.Page
        Dim scPage As ScorePage
        For Each visPage In Me._visDoc.Pages
            scPage = New ScorePage(visPage)
            Select Case scPage.ScorePageType
                Case ScorePageTypes.FirstPage, ScorePageTypes.LastPage
                    pages.Add(scPage)
                Case Else
                    'なにもしない
            End Select
        Next

        Return pages
    End Function

    ''' <summary>
    ''' Picks the first page for a top half and the last page for a bottom half, then walks that
    ''' page's chain from inning 1 until InningNum equals TimesOfInning; for example TimesOfInning 3
    ''' with IsTop false visits innings 1, 2 and 3 of the last page and returns the third. It
    ''' returns Nothing when the chain ends first.
    ''' </summary>
    Public Function GetInning(ByVal info As InningInfo) As Inning
        Dim firstPage As ScorePage = Nothing
        Dim inning As Inning
        If info.IsTop Then
            firstPage = New ScorePage(Me._visDoc, ScorePageTypes.FirstPage)
            inning = firstPage.Inning(1, False, False)
        Else
            Dim lastPage As New ScorePage(Me._visDoc, ScorePageTypes.LastPage)
            inning = lastPage.Inning(1, False, False)
        End If

        Do Until inning Is Nothing
            If inning.InningNum = info.TimesOfInning Then
                Return inning
            End If
            inning = inning.NextInning(False)
        Loop

        Return Nothing
    End Function
    ''' <summary>
    ''' Finds the latest inning that holds any non-tie-break record. Both chains advance one inning
    ''' per round and the target is overwritten by every recorded inning seen, so if page 0 has
    ''' records through inning 5 and page 1 through inning 4, the visits end 0:4, 1:4, 0:5 and
    ''' inning 5 of page 0 wins.
    ''' </summary>
    Public Function GetLastInning() As Inning
        Dim targetInning As Inning = Nothing
        Dim innings(1) As Inning
        For i As Integer = 0 To 1
            innings(i) = (New ScorePage(Me._visDoc, i)).Inning(1, False, False)
        Next
        Dim hasInning As Boolean = True
        Do While hasInning
            hasInning = False
            For i As Integer = 0 To 1
                If innings(i) IsNot Nothing Then
                    hasInning = True
                    If innings(i).RecordNumExcludeTieBreak > 0 Then
                        targetInning = innings(i)
                    End If
                    ' Advancing after the check lets a page whose chain ends early drop out while
                    ' the other keeps going; the loop stops only when both return Nothing.
                    innings(i) = innings(i).NextInning(False)
                End If
            Next
        Loop
        Return targetInning
    End Function

    ''' <summary>
    ''' Uses the same interleaved walk as GetLastInning, so the list follows the round-by-round
    ''' order of page 0 then page 1.
    ''' </summary>
    Public Function GetInningsWithGameSet() As List(Of Inning)
        Dim gameSetInnings As New List(Of Inning)
        Dim innings(1) As Inning
        For i As Integer = 0 To 1
            innings(i) = (New ScorePage(Me._visDoc, i)).Inning(1, False, False)
        Next
        Dim hasInning As Boolean = True

        Do While hasInning
            hasInning = False
            For i As Integer = 0 To 1
                If innings(i) IsNot Nothing Then
                    hasInning = True
                    Dim recs As List(Of PlayRecord) = PlayContextHelper.GetPlayRecords(innings(i))
                    For Each r As PlayRecord In recs
                        If r.Type = PlayRecordType.GameSet Then
                            gameSetInnings.Add(innings(i))
                            ' Exit For adds an inning once even when it holds several GameSet
                            ' records.
                            Exit For
                        End If
                    Next
                    innings(i) = innings(i).NextInning(False)
                End If
            Next
        Loop
        Return gameSetInnings
    End Function

    ''' <summary>
    ''' The box comes from the last inning with non-tie-break records, not from an inning holding a
    ''' GameSet record; Nothing when no inning has records.
    ''' </summary>
    Public Function GetGameSetMasu() As Masu
        Dim inning As Inning = Me.GetLastInning()
        If inning Is Nothing Then
            Return Nothing
        Else
            Return inning.ChangeMasu()
        End If
    End Function

    ''' <summary>
    ''' Blanking both cells also makes the next GetGameSetInningInfo call rescan the innings instead
    ''' of reading a stored value.
    ''' </summary>
    Public Sub ClearGameSetInfos()
        VisLib.ShapeHelper.SetCellResult(Me._visDoc.DocumentSheet, "User.GameSetPrm", "", True)
        VisLib.ShapeHelper.SetCellResult(Me._visDoc.DocumentSheet, "User.GameSetInning", "", True)
    End Sub
    Public Sub SetGameSetRecord(ByVal p As PlayRecordGameSetInfo)
        VisLib.ShapeHelper.SetCellResult(Me._visDoc.DocumentSheet, "User.GameSetPrm", p.ToRecordString, True)
    End Sub
    Public Function GetGameSetRecord() As PlayRecordGameSetInfo
        Dim str As String = VisLib.ShapeHelper.GetCellResultStr(Me._visDoc.DocumentSheet, "User.GameSetPrm")
        If String.IsNullOrEmpty(str) Then
            Return Nothing
        Else
            Return New PlayRecordGameSetInfo(str)
        End If
    End Function
    Public Sub SetGameSetInningInfo(ByVal info As InningInfo)
        VisLib.ShapeHelper.SetCellResult(Me._visDoc.DocumentSheet, "User.GameSetInning", info.ToRecordString, True)
    End Sub

    ''' <summary>
    ''' The GameSetInning cell acts as a cache with three states: empty means unknown, so the
    ''' innings are scanned; "0,0" is written when that scan finds no game set, so later calls skip
    ''' the scan; any other text is parsed and checked against the drawing. A result found by
    ''' scanning is returned but not written back.
    ''' </summary>
    Public Function GetGameSetInningInfo() As InningInfo
        Dim str As String = VisLib.ShapeHelper.GetCellResultStr(Me._visDoc.DocumentSheet, "User.GameSetInning")
        If String.IsNullOrEmpty(str) Then
            Dim inning As Inning = GetGameSetInning()
            If inning IsNot Nothing Then
                Return inning.InningInfo
            Else
                VisLib.ShapeHelper.SetCellResult(Me._visDoc.DocumentSheet, "User.GameSetInning", "0,0", True)
                Return Nothing
            End If
        ElseIf str = "0,0" Then
            Return Nothing
        Else
            Dim info As New InningInfo(str)
            Dim inning As Inning = GetInning(info)
            ' A stored inning that no longer exists or no longer holds a game set yields Nothing
            ' without a rescan, and the old text stays in the cell.
            If inning IsNot Nothing AndAlso inning.HasGameSet Then
                Return inning.InningInfo
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Takes the final entry of the interleaved list, so when both pages hold a game set in the
    ''' same round, the page 1 inning wins.
    ''' </summary>
    Public Function GetGameSetInning() As Inning
        Dim gameSetInnings As List(Of Inning) = GetInningsWithGameSet()
        If gameSetInnings.Count = 0 Then
            Return Nothing
        Else
            Return gameSetInnings.Item(gameSetInnings.Count - 1)
        End If
    End Function

    ''' <summary>
    ''' Returns True as soon as any of innings 1 to 12 on any score page has a record, using
    ''' RecordNum rather than RecordNumExcludeTieBreak. Each Inning result is used without a Nothing
    ''' check, so these pages must supply all twelve innings.
    ''' </summary>
    Public Function IsScored() As Boolean
        Dim scPages As List(Of ScorePage) = AllScorePages()
        For Each scPage As ScorePage In scPages
            For i = 1 To 12
                Dim inning As Inning = scPage.Inning(i, False, False)
                If inning.RecordNum > 0 Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' タイブレークのイニングがあればTrue
    ''' </summary>
    Public Function HasTieBreak() As Boolean
        ' Checks only innings 1 to 12 of the pages AllScorePages returns.
        Dim scPages As List(Of ScorePage) = AllScorePages()
        For Each scPage As ScorePage In scPages
            For i = 1 To 12
                Dim inning As Inning = scPage.Inning(i, False, False)
                If inning.IsTieBreak Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Stored as a number in User.ExcludeTieBreakToTotal: any nonzero value reads as True, and the
    ''' setter writes CInt(True), which is -1 in Visual Basic, so True is kept as -1.0 and False as
    ''' 0.0.
    ''' </summary>
    Public Property ExcludeTieBreakToTotal() As Boolean
        Get
            Dim val As Double = VisLib.ShapeHelper.GetCellResultDbl(Me._visDoc.DocumentSheet, "User.ExcludeTieBreakToTotal")
            Return CBool(val)
        End Get
        Set(ByVal newValue As Boolean)
            VisLib.ShapeHelper.SetCellResult(Me._visDoc.DocumentSheet, "User.ExcludeTieBreakToTotal", CDbl(CInt(newValue)), True)
        End Set
    End Property
    Public Sub SetEndTime(ByVal endTime As DateTime)
        ' Page, group and sub-shape are looked up by fixed names; a document lacking any of them
        ' makes the Visio indexer throw.
        Dim page As Microsoft.Office.Interop.Visio.Page = Me._visDoc.Pages("先攻_1")
        Dim gameInfo As Microsoft.Office.Interop.Visio.Shape = page.Shapes("GameInfo")
        Dim endTimeS As Microsoft.Office.Interop.Visio.Shape = gameInfo.Shapes("EndTime")

        ' Only hour and minute survive: 18:30 gives 0.770833... days, written as
        ' DATETIME(0.770833...), so the cell holds a time of day with no date and no seconds.
        Dim ts As New TimeSpan(endTime.Hour, endTime.Minute, 0)
        endTimeS.Cells("Prop.Row_1").FormulaForce = "DATETIME(" & ts.TotalDays & ")"
    End Sub

    ''' <summary>
    ''' Clears each of innings 1 to 12 whose active box exists, has score 0 and whose inning has no
    ''' non-tie-break records; an inning holding only tie-break records also qualifies.
    ''' </summary>
    Public Sub HideRedFrame()
        For Each page As ScorePage In AllScorePages()
            For i As Integer = 1 To 12
                Dim inning As Inning = page.Inning(i, False, False)
                Dim masu As Masu = inning.ActiveMasu
                If (masu IsNot Nothing) AndAlso masu.Score = 0 _
                    AndAlso inning.RecordNumExcludeTieBreak = 0 Then
                    inning.Clear(True)
                End If
            Next
        Next
    End Sub
#Region "PlayerFormSetting関連"
    ''' <summary>
    ''' Kept in the sheet's Data1 text; the setter writes only when the value differs, so assigning
    ''' the same path leaves the sheet untouched.
    ''' </summary>
    Public Property PlayerInfoCsvPath() As String
        Get
            Dim val As String = Me._visDoc.DocumentSheet.Data1
            Return val
        End Get
        Set(ByVal value As String)
            If Me._visDoc.DocumentSheet.Data1 <> value Then
                Me._visDoc.DocumentSheet.Data1 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any non-empty Data2 text reads as True; the setter writes "SWITCH" or an empty string.
    ''' </summary>
    Public Property TeamIsSwitched() As Boolean
        Get
            Dim val As Boolean = (Me._visDoc.DocumentSheet.Data2.Length > 0)
            Return val
        End Get
        Set(ByVal value As Boolean)
            Dim val As String = CStr(IIf(value, "SWITCH", ""))
            If Me._visDoc.DocumentSheet.Data2 <> val Then
                Me._visDoc.DocumentSheet.Data2 = val
            End If
        End Set
    End Property

    ''' <summary>
    ''' Data3 holds "DH" or "NO_DH" once set; any other text falls back to the global
    ''' DHSelectableSelect setting, so a document never set follows the current application setting.
    ''' </summary>
    Public Property DHSelect() As Boolean
        Get
            If Me._visDoc.DocumentSheet.Data3.Equals("DH") Then
                Return True
            ElseIf Me._visDoc.DocumentSheet.Data3.Equals("NO_DH") Then
                Return False
            Else
                Return g_Settings.DHSelectableSelect
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim val As String = CStr(IIf(value, "DH", "NO_DH"))
            If Me._visDoc.DocumentSheet.Data3 <> val Then
                Me._visDoc.DocumentSheet.Data3 = val
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the three document-stored values into a new PlayerFormSetting; SetPlayerFormSetting
    ''' writes them back through the same properties, each of which skips unchanged values.
    ''' </summary>
    Public Function GetPlayerFormSetting() As PlayerFormSetting
        Dim setting As New PlayerFormSetting
        setting.DHSelectable = Me.DHSelect
        setting.TeamIsSwitched = Me.TeamIsSwitched
        setting.PlayerInfoCsvPath = Me.PlayerInfoCsvPath
        Return setting
    End Function

    Public Sub SetPlayerFormSetting(ByVal setting As PlayerFormSetting)
        Me.DHSelect = setting.DHSelectable
        Me.TeamIsSwitched = setting.TeamIsSwitched
        Me.PlayerInfoCsvPath = setting.PlayerInfoCsvPath
    End Sub
#End Region
    ''' <summary>
    ''' Inspects only the OrderInfo0 shape inside the first page's Order1 group: a lineup counts as
    ''' present when its Prop.Position is above 0 or its Prop.Sheat text is DH.
    ''' </summary>
    Public Function HasStartingMember() As Boolean
        Dim firstPage As ScorePage = New ScorePage(Me._visDoc, ScorePageTypes.FirstPage)
        Dim shape As Microsoft.Office.Interop.Visio.Shape = firstPage.Page.Shapes("Order1")
        Dim shape0 As Microsoft.Office.Interop.Visio.Shape = shape.Shapes("OrderInfo0")

        If shape0.Cells("Prop.Position").ResultInt("", 0) > 0 OrElse _
            shape0.Cells("Prop.Sheat").ResultStr(0).Equals("DH") Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Fills lists(0) and lists(1) from the ScorePage built for index 0 and 1, the same two indexes
    ''' the inning scans use.
    ''' </summary>
    Public Function GetStartingMember() As PlayerLists
        Dim lists As New PlayerLists
        For i As Integer = 0 To 1
            Dim scPage As New ScorePage(Me._visDoc, i)
            lists(i) = scPage.GetStartingMember
        Next
        Return lists
    End Function
End Class
