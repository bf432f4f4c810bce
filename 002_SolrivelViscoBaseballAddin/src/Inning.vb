' Wraps one inning column of the score sheet: a Visio group shape whose User-defined rows hold the
' inning's state (active and start Masu IDs, outs, check count, play records) and whose child
' shapes named 1 to 9 are its Masu. An inning can span several adjacent columns. The first column
' holds the state, and later columns have Back set and forward ActiveMasuID, StartMasuID,
' OutCount, CheckNum and the records to the column before them. Earlier columns have Front set, so
' HotMasu, HotMasuArray and ChangeProc forward to the column after them. Records are stored as
' strings, parsed by PlayRecordHelper and written back with ToRecordString. ExpandInning,
' SlideRight, SlideLeft and Clear reshape these column chains, and reloadTokuten then renumbers
' innings across pages and refreshes the totals.
Imports System.Windows.Forms
Imports Solrivel.Visco.Baseball
Imports Visio = Microsoft.Office.Interop.Visio

Partial Friend Class Inning
    ''' <summary>
    ''' Row indices into the shape's User-defined section; Record is only the first of RecordNum
    ''' record rows, so record n sits at row index 8 + n.
    ''' </summary>
    Private Enum UserCell As Short
        ShapeKind = 0
        ActiveMasuID = 1
        OutCount = 2
        StartMasuID = 3
        CheckNum = 4
        Back = 5 'Back=True:裏-イニング,False:表-イニング
        Front = 6
        DeleteID = 7
        RecordNum = 8
        Record = 9
    End Enum
    Private MyShape As Visio.Shape
    Private MyScorePage As ScorePage
    ''' <summary>
    ''' Read from the Back cell once in the constructor and afterwards changed only by ChangeProc,
    ''' so delegation follows the state at construction even after Back is rewritten on this or
    ''' another object.
    ''' </summary>
    Private MyHasBack As Boolean
    ''' <summary>
    ''' Both wrappers are created on first use and kept for the life of this object.
    ''' </summary>
    Private MyUsers As VisCommon.UserDefinedCells
    Private MySheet As VisCommon.ShapeSheet
    Public Sub New(inningShape As Visio.Shape)
        ' A Nothing shape leaves MyShape unset, so IsInning returns False and MyHasBack stays
        ' False.
        If IsNothing(inningShape) = False Then
            MyShape = inningShape
            If IsInning() Then
                MyHasBack = Back
            End If
        End If
    End Sub
    Public Function IsInning() As Boolean
        ' Only a group shape counts, and only when its ShapeKind row's value formula equals the
        ' text Inning; a missing row gives False.
        If IsNothing(MyShape) = False AndAlso MyShape.Type = Visio.VisShapeTypes.visTypeGroup Then
            Dim row As VisCommon.UserDefinedCell = Users(UserCell.ShapeKind)
            If IsNothing(row) Then
                Return False
            Else
                Return row.GetValueFormula.Equals("Inning")
            End If
        Else
            Return False
        End If
    End Function
    Public ReadOnly Property Shape As Visio.Shape
        Get
            Return MyShape
        End Get
    End Property

    Public ReadOnly Property ID As Integer
        Get
            ' The column number is parsed from the shape's Name, so the group must be named with a
            ' plain integer or CInt throws.
            Return CInt(MyShape.Name)
        End Get
    End Property

    Public Property ScorePage As ScorePage
        Get
            ' Built from the containing page on first use unless a ScorePage was assigned from
            ' outside.
            If IsNothing(MyScorePage) Then
                MyScorePage = New ScorePage(Me.Shape.ContainingPage)
            End If
            Return MyScorePage
        End Get
        Set(ByVal value As ScorePage)
            MyScorePage = value
        End Set
    End Property
    Private Property Users As VisCommon.UserDefinedCells
        Get
            If IsNothing(MyUsers) Then
                MyUsers = New VisCommon.UserDefinedCells(MyShape)
            End If
            Return MyUsers
        End Get
        Set(ByVal value As VisCommon.UserDefinedCells)
            MyUsers = value
        End Set
    End Property
    Private Property Sheet As VisCommon.ShapeSheet
        Get
            If IsNothing(MySheet) Then
                MySheet = New VisCommon.ShapeSheet(MyShape)
            End If
            Return MySheet
        End Get
        Set(value As VisCommon.ShapeSheet)
            MySheet = value
        End Set
    End Property
#Region "Proprety"
    Public Property ActiveMasuID As Integer
        Get
            ' A continuation column has no state of its own, so the value is read from and written
            ' to the column before it, recursively down to the start column.
            If MyHasBack Then
                Return backInning.ActiveMasuID
            Else
                Return Users(UserCell.ActiveMasuID).GetValueResult
            End If
        End Get
        Set(value As Integer)
            If MyHasBack Then
                backInning.ActiveMasuID = value
            Else
                Users(UserCell.ActiveMasuID).SetValue(value)
            End If
        End Set
    End Property
    Public Property StartMasuID As Integer
        Get
            If MyHasBack Then
                Return backInning.StartMasuID
            Else
                Return Users(UserCell.StartMasuID).GetValueResult
            End If
        End Get
        Set(value As Integer)
            If MyHasBack Then
                backInning.StartMasuID = value
            Else
                Users(UserCell.StartMasuID).SetValue(value)
            End If
        End Set
    End Property

    Public ReadOnly Property StartMasuIDThinkTieBreak As Integer
        Get
            ' The start order moved back by the number of tie-break runners, wrapped into 1 to 9.
            Dim tieBreak = TieBreakData
            Dim id As Integer = StartMasuID
            If tieBreak Is Nothing Then
                Return id
            Else
                ' Example: start 2 with 3 runners gives 2 - 3 = -1, then -1 + 9 = 8; a single +9
                ' only covers results down to -8.
                id -= tieBreak.RunnerCount
                If id < 1 Then
                    id += 9
                End If
                Return id
            End If
        End Get
    End Property

    Public Property OutCount As Integer
        Get
            If MyHasBack Then
                Return backInning.OutCount
            Else
                Return Users(UserCell.OutCount).GetValueResult
            End If
        End Get
        Set(value As Integer)
            If MyHasBack Then
                backInning.OutCount = value
            Else
                Users(UserCell.OutCount).SetValue(value)
            End If
        End Set
    End Property
    Public Property CheckNum As Integer
        Get
            If MyHasBack Then
                Return backInning.CheckNum
            Else
                Return Users(UserCell.CheckNum).GetValueResult
            End If
        End Get
        Set(value As Integer)
            If MyHasBack Then
                backInning.CheckNum = value
            Else
                Users(UserCell.CheckNum).SetValue(value)
            End If
        End Set
    End Property
    Public Property RecordNum As Integer
        Get
            If MyHasBack Then
                Return backInning.RecordNum
            Else
                Return Users(UserCell.RecordNum).GetValueResult
            End If
        End Get
        Set(value As Integer)
            If MyHasBack Then
                backInning.RecordNum = value
            Else
                Users(UserCell.RecordNum).SetValue(value)
            End If
        End Set
    End Property
    Public ReadOnly Property RecordNumExcludeTieBreak As Integer
        Get
            ' A tie-break is only ever detected in record 1, so at most one record is subtracted.
            Dim num As Integer = RecordNum
            If IsTieBreak Then
                num -= 1
            End If
            Return num
        End Get
    End Property
    Public ReadOnly Property RecordNumWithMemberChanges As Integer
        Get
            ' With no Custom Properties section on the shape the count is 0 rather than asking the
            ' sheet for rows.
            If MyShape.SectionExists(Visio.VisSectionIndices.visSectionProp, 0) = 0 Then
                Return 0
            Else
                Return Sheet.CustomProperties.Count
            End If
        End Get
    End Property
    Default Public Property Record(recordNo As Integer) As String
        Get
            If MyHasBack Then
                Return backInning.Record(recordNo)
            Else
                ' Record n maps to row index Record + n - 1; for example record 3 is row 9 + 3 - 1
                ' = 11.
                Return Users(CShort(UserCell.Record + recordNo - 1)).GetValueFormula
            End If
        End Get
        Set(value As String)
            If MyHasBack Then
                backInning.Record(recordNo) = value
            Else
                Users(CShort(UserCell.Record + recordNo - 1)).SetValue(value)
            End If
        End Set
    End Property
    Public Property DeleteID As String
        Get
            ' Not forwarded: each column keeps its own comma-separated list of shape names to
            ' delete in Clear.
            Return Users(UserCell.DeleteID).GetValueFormula
        End Get
        Set(value As String)
            Users(UserCell.DeleteID).SetValue(value)
        End Set
    End Property

    Public Property Back As Boolean
        Get
            ' Any nonzero result counts as True; the setter writes the Boolean as the text True or
            ' False.
            Return Users(UserCell.Back).GetValueResult <> 0
        End Get
        Set(value As Boolean)
            Users(UserCell.Back).SetValue(value.ToString, False)
        End Set
    End Property
    Public Property Front As Boolean
        Get
            Return Users(UserCell.Front).GetValueResult <> 0
        End Get
        Set(value As Boolean)
            Users(UserCell.Front).SetValue(value.ToString, False)
        End Set
    End Property
    Public ReadOnly Property IsTieBreak As Boolean
        Get
            Return TieBreakData IsNot Nothing
        End Get
    End Property
    Public ReadOnly Property TieBreakData As PlayRecordTiebreak
        Get
            ' Only record 1 is parsed, so a tie-break record must be the first record of the
            ' inning.
            If RecordNum > 0 Then
                Dim recordString As String = Me.Record(1)
                Dim record As PlayRecord = PlayRecordHelper.GeneratePlayRecord(recordString)
                If record.Type = PlayRecordType.TieBreak Then
                    Return record
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TieBreakOnly As Boolean
        Get
            ' True when the tie-break record is the only record.
            Return (RecordNum = 1 AndAlso IsTieBreak)
        End Get
    End Property
    Public ReadOnly Property InningInfo As InningInfo
        Get
            Dim info As New InningInfo
            info.Inning = Me

            info.TimesOfInning = Me.InningNum

            ' The page being the first-type ScorePage is what marks this as the top half.
            info.IsTop = Me.ScorePage.IsFirst
            Return info
        End Get
    End Property
    Public ReadOnly Property HasGameSet As Boolean
        Get
            ' Only the last record is checked; with no records GetLastRecord gives Nothing and the
            ' result is False.
            Dim record As PlayRecord = GetLastRecord()
            If record IsNot Nothing AndAlso record.Type = PlayRecordType.GameSet Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region
    Public Function RewriteRecord_NotRBIs(scoreRecordNo As Integer, notRBIs As Boolean) As Boolean
        Dim recordString As String = Me.Record(scoreRecordNo)
        Dim pr As PlayRecord = PlayRecordHelper.GeneratePlayRecord(recordString)
        ' Only Advance records carry the flag; any other type is left unwritten and False is
        ' returned.
        Select Case pr.Type
            Case PlayRecordType.Advance
                DirectCast(pr, PlayRecordAdvance).NotRBIs = notRBIs
                Me.Record(scoreRecordNo) = pr.ToRecordString
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Advance, Kakeen2 and ball-type records carry the earned-run flag. Any other record is left
    ''' unchanged and False is returned.
    ''' </summary>
    Public Function RewriteRecord_EarnedRuns(scoreRecordNo As Integer, isEarnedRun As Boolean) As Boolean
        Dim recordString As String = Me.Record(scoreRecordNo)
        Dim pr As PlayRecord = PlayRecordHelper.GeneratePlayRecord(recordString)
        Select Case pr.Type
            Case PlayRecordType.Advance
                DirectCast(pr, PlayRecordAdvance).IsEarnedRun = isEarnedRun
            Case PlayRecordType.Kakeen2
                DirectCast(pr, PlayRecordKakeen2).IsEarnedRun = isEarnedRun
            Case Else
                ' TypeOf also matches any subclass of PlayRecordBall, so every ball-type record is
                ' covered here.
                If TypeOf pr Is PlayRecordBall Then
                    DirectCast(pr, PlayRecordBall).IsEarnedRun = isEarnedRun
                Else
                    Return False
                End If
        End Select
        Me.Record(scoreRecordNo) = pr.ToRecordString
        Return True
    End Function
    Public Function IsEnd() As Boolean
        ' Exactly three outs ends the half-inning; any other count is treated as still open.
        Return OutCount = 3
    End Function
    Public Sub ChangeProc(Optional dropChangeMark As Boolean = True)
        Dim masu As Masu
        ' A column marked Front holds no live Masu, so the change is applied on the next column
        ' instead.
        If Me.Front Then
            Dim inning As Inning = Me.ScorePage.Inning(Me.ID + 1)
            inning.ChangeProc(dropChangeMark)
        Else
            For Each masu In HotMasuArray()
                ' Runners still on base when the side changes get Score 4 and a Leave mark; every
                ' hot Masu is deactivated.
                If masu.Runner > 0 Then
                    masu.Runner = 0
                    masu.Score = 4

                    masu.DrawScoreMark(ViscoStencil.MarkIDs.Leave, DrawingPosition.Center)

                End If
                masu.Active = False
            Next
            If dropChangeMark Then
                ' The Change mark goes on whichever Masu ChangeMasu picks, which may sit in the
                ' column before.
                Dim chengeMasu As Masu = Me.ChangeMasu
                chengeMasu.DrawScoreMark(ViscoStencil.MarkIDs.Change, DrawingPosition.AutoPosition)
            End If
            ' A continuation column where nothing happened is folded back: the column before loses
            ' Front, this one loses Back, and the inning number shape is set to add one again.
            If Not Me.IsScored And Me.Back Then
                Dim inningNext As Inning = Me.NextInning
                ' This must run before MyHasBack is cleared, because backInning returns Nothing
                ' once MyHasBack is False.
                Me.backInning.Front = False '表を裏のマークを解除
                Me.Back = False 'イニング－１
                Me.MyHasBack = False
                Dim inningN As Visio.Shape = Me.InningNumShape
                inningN.Cells("User.InningAdd").ResultIU = 1
                reloadTokuten()
            End If
            ' An active Masu without a score gets Score -1.
            masu = Me.ActiveMasu

            If Not masu Is Nothing Then
                If masu.IsScored = False Then masu.Score = -1
            End If
        End If
    End Sub
    Public Function IsScored() As Boolean
        ' Scans only this column's nine Masu; a score, a non-empty LastCount or a member change
        ' each count as activity.
        For i As Integer = 1 To 9
            Dim masu As Masu = Me.Masu(i)
            If Not masu.IsScored Then
                If masu.LastCount <> "" Then Return True 'ヒットの場合もreturn True 2016-8-9
                If masu.MemberChanged Then Return True
            Else
                Return True
            End If
        Next
        Return False
    End Function
    Public Function ChangeMasu() As Masu
        ' Example: with ActiveMasuID 1 the previous order is 9; if Masu 9 has a score or a runner
        ' it gets the mark, otherwise the active Masu does.
        Dim masuL As Masu = Me.HotMasu(Me.LastActiveMasuID)
        If masuL.Score <> 0 OrElse masuL.Runner > 0 Then
            Return masuL
        Else
            Return Me.ActiveMasu
        End If
    End Function

    Public Function GetOrderOfFirstPinchHitterOrPinchRunner() As Integer
        ' Every custom record is cast to a member-change record, so this relies on the custom
        ' properties holding only such records.
        Dim prs As List(Of PlayRecord) = PlayContextHelper.ArrayToPlayRecords(GetCustomRecords)
        For Each pr As PlayRecord In prs
            Dim prc As PlayRecordMemberChange = DirectCast(pr, PlayRecordMemberChange)
            For Each cm As ChangingMember In prc.ChangingMembers
                ' The mode belongs to the record, so the first changing member of the first
                ' pinch-hitter or pinch-runner record decides the result; 0 means none was found.
                Select Case prc.Mode
                    Case MemberChangeMode.PinchHitter, MemberChangeMode.PinchRunner
                        Return cm.ToPlayer.Order
                End Select
            Next
        Next
        Return 0
    End Function
    Public Sub ActivateTieBreak()
        ' Each Masu of the current at-bat cycle, whichever column holds it, is switched to
        ' tie-break mode.
        For Each masu As Masu In Me.HotMasuArray
            masu.ActivateTieBreak()
        Next
    End Sub
    Public Sub SetHasVariance(hasVariance As Boolean)
        Dim shInningNum As Visio.Shape = Me.InningNumShape()
        ' True paints the inning number shape with a solid RGB(255,153,0) fill; False restores the
        ' other pair of formulas.
        If hasVariance Then
            Globals.VisLib.ShapeHelper.SetCellFormula(shInningNum, "FillForegnd", "RGB(255,153,0)", True)
            Globals.VisLib.ShapeHelper.SetCellFormula(shInningNum, "FillPattern", "1", True)
        Else
            Globals.VisLib.ShapeHelper.SetCellFormula(shInningNum, "FillForegnd", "1", True)
            Globals.VisLib.ShapeHelper.SetCellFormula(shInningNum, "FillPattern", "0", True)
        End If
    End Sub
    Public Sub SetHasVariance(srcInning As Inning)
        Dim shInningNum As Visio.Shape = Me.InningNumShape()
        Dim srcShInningNum As Visio.Shape = srcInning.InningNumShape()
        ' Copies the two fill formulas from another inning's number shape, which lets a slide
        ' carry the highlight to the new column.
        Dim valueFillForegnd As String = Globals.VisLib.ShapeHelper.GetCellFormula(srcShInningNum, "FillForegnd")
        Dim valueFillPattern As String = Globals.VisLib.ShapeHelper.GetCellFormula(srcShInningNum, "FillPattern")

        Globals.VisLib.ShapeHelper.SetCellFormula(shInningNum, "FillForegnd", valueFillForegnd, True)
        Globals.VisLib.ShapeHelper.SetCellFormula(shInningNum, "FillPattern", valueFillPattern, True)
    End Sub

#Region "イニング移動"
    Public Function NextInning(Optional createPage As Boolean = False) As Inning
        ' Starts from the last column of this inning, so the result is the column after the whole
        ' inning.
        Dim inning As Inning = Me.EndInning()
        Return inning.ScorePage.Inning(inning.ID + 1, , Not createPage)
    End Function

    Private Function backInning() As Inning
        If MyHasBack Then
            ' The column before is looked up on the same ScorePage by ID - 1.
            backInning = Me.ScorePage.Inning(Me.ID - 1)
        Else
            backInning = Nothing
        End If
    End Function
    Private Function frontInning() As Inning
        If Me.Front Then
            Return Me.ScorePage.Inning(Me.ID + 1)
        Else
            Return Nothing
        End If
    End Function
    Public Function StartInning() As Inning
        If MyHasBack Then
            ' Follows backInning until a column without MyHasBack, the one that owns the state.
            Return Me.backInning.StartInning
        Else
            Return Me
        End If
    End Function
    Public Function EndInning() As Inning
        If Me.Front Then
            ' Follows frontInning until a column without Front, the one holding the live Masu.
            Return Me.frontInning.EndInning
        Else
            Return Me
        End If
    End Function
    Public Function GetInningIndex() As Integer
        ' Counts the steps back to the start column: 0 for the start column, 2 for its third
        ' column.
        Dim i As Integer = 0
        Dim inning As Inning = Me.backInning
        While Not inning Is Nothing
            i += 1
            inning = inning.backInning
        End While
        Return i
    End Function
    Public Function StartMasu() As Masu
        Dim id As Integer = Me.StartMasuID
        ' The start ID is resolved in the start column, since that is where the inning's first
        ' Masu was drawn.
        If id > 0 Then
            Return Me.StartInning.Masu(id)
        Else
            Return Nothing
        End If
    End Function
#End Region
    Public Sub SlideRight()
        Dim startInning As Inning = Me.StartInning
        Dim endInning As Inning = Me.EndInning

        ' The column after the inning is made free first, sliding a started inning there right
        ' recursively, so shifts run from the far end back toward this one.
        Dim nextInning As Inning = endInning.ScorePage.Inning(endInning.ID + 1)
        If nextInning.StartMasuID > 0 Then
            nextInning.SlideRight()
        End If
        nextInning = endInning.ScorePage.Inning(endInning.ID + 1)

        ' The records are read before Clear deletes them, and the start ID is saved because
        ' Clear(True) resets it to 0.
        Dim prs As List(Of PlayRecord) = PlayContextHelper.GetPlayRecords(startInning)

        Dim id As Integer = startInning.StartMasuID
        startInning.Clear(True)
        Dim firstInning As Inning = startInning.ScorePage.Inning(startInning.ID + 1)
        firstInning.StartMasuID = id
        firstInning.SetHasVariance(startInning)
        startInning.SetHasVariance(False)
        ' The saved records are replayed from scratch into the column after the old start column,
        ' redrawing the inning there.
        PlayHelper.Operate(firstInning, prs)
    End Sub
    Public Function SlideLeft() As Boolean
        Dim startInning As Inning = Me.StartInning
        ' Column 1 of page 1 has nothing to its left, so the user is told and nothing changes.
        If startInning.ID = 1 And startInning.ScorePage.ID = 1 Then
            MessageBox.Show("このスコアは左へ移動できません。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        Else
            Dim prevInning As Inning = startInning.ScorePage.Inning(startInning.ID - 1)
            If prevInning.StartMasuID > 0 Then
                ' If the inning to the left cannot move, this one stays too and the failure is
                ' passed up.
                If prevInning.SlideLeft = False Then
                    Return False
                End If
            End If
            prevInning = startInning.ScorePage.Inning(startInning.ID - 1)

            Dim prs As List(Of PlayRecord) = PlayContextHelper.GetPlayRecords(startInning)

            Dim id As Integer = startInning.StartMasuID
            startInning.Clear(True)
            prevInning.StartMasuID = id
            prevInning.SetHasVariance(startInning)
            startInning.SetHasVariance(False)
            PlayHelper.Operate(prevInning, prs)
            Return True
        End If
    End Function
    Public Sub AddRecord(record As String)
        ' Records always go to the start column, which owns RecordNum and the record rows.
        If MyHasBack Then
            Me.backInning.AddRecord(record)
            Exit Sub
        End If

        ' RecordNum is raised first so the new row is named with the new count, e.g. the third
        ' record becomes row Record3.
        Dim recordID As Integer = Me.RecordNum
        recordID += 1
        Me.RecordNum = recordID
        ' Record(n) reads rows by index, so the named rows are expected to follow the fixed rows
        ' in order.
        Dim row As VisCommon.UserDefinedCell = Me.Users.AddNamedRow("Record" & recordID)
        row.SetValue(record, True)
    End Sub
    Public Sub AddCustomRecord(record As String)
        If MyHasBack Then
            Me.backInning.AddCustomRecord(record)
            Exit Sub
        End If

        ' Custom records live in the Custom Properties section, which RecordNumWithMemberChanges
        ' counts.
        Dim row As VisCommon.CustomProperty = Me.Sheet.CustomProperties.AddRow()
        row.SetValue(record)
    End Sub
    Public Function GetCustomRecords() As Array
        If MyHasBack Then
            Return Me.backInning.GetCustomRecords
        End If

        Dim id As Integer
        Dim ary As Array
        Dim val As Array
        id = Me.RecordNumWithMemberChanges
        ' GetResults takes a flat array of (section, row, cell) triplets, three Int16 entries per
        ' value read.
        ary = Array.CreateInstance(GetType(Int16), 3 * id)
        val = Array.CreateInstance(GetType(Object), id)
        Dim i As Integer
        For i = 0 To id - 1
            ary.SetValue(CShort(Visio.VisSectionIndices.visSectionProp), 3 * i)
            ary.SetValue(CShort(Visio.VisRowIndices.visRowFirst + i), 3 * i + 1)
            ary.SetValue(CShort(Visio.VisCellIndices.visCustPropsValue), 3 * i + 2)
        Next
        ' With no rows the empty Object array is returned without calling GetResults.
        If id > 0 Then
            MyShape.GetResults(ary, Visio.VisGetSetArgs.visGetStrings, Nothing, val)
        End If
        Return val
    End Function
    Public Function GetRecords() As Array
        If MyHasBack Then
            Return Me.backInning.GetRecords
        End If

        Dim id As Integer
        Dim ary As Array
        Dim val As Array
        id = Me.RecordNum
        ary = Array.CreateInstance(GetType(Int16), 3 * id)
        val = Array.CreateInstance(GetType(Object), id)
        ' Record rows start at the Record row index, matching how Record(n) addresses them.
        Dim intUserCell As Short = UserCell.Record
        Dim i As Integer
        For i = 0 To id - 1
            ary.SetValue(CShort(Visio.VisSectionIndices.visSectionUser), 3 * i)
            ary.SetValue(CShort(intUserCell + i), 3 * i + 1)
            ary.SetValue(CShort(Visio.VisCellIndices.visUserValue), 3 * i + 2)
        Next
        If id > 0 Then
            MyShape.GetResults(ary, Visio.VisGetSetArgs.visGetStrings, Nothing, val)
        End If
        Return val
    End Function
    Public Function GetLastRecord() As PlayRecord
        Dim num As Integer = Me.RecordNum
        If num > 0 Then
            ' Reads the record at index RecordNum, which goes to the start column when this is a
            ' continuation.
            Dim recordString As String = Me.Record(num)
            Return PlayRecordHelper.GeneratePlayRecord(recordString)
        End If
        Return Nothing
    End Function

    Public Sub Clear(clearStartMasuID As Boolean)
        ' The next column is cleared first, then its number shape is adjusted: column 1 of a page
        ' gets its User.Inning raised by one, any other column gets User.InningAdd set to 1.
        If Me.Front Then '先に表の破棄 2016-2-21
            Dim inning As Inning = Me.ScorePage.Inning(Me.ID + 1)
            inning.Clear(clearStartMasuID)

            If inning.ID = 1 Then
                Dim shInningNum As Visio.Cell = inning.InningNumShape.Cells("User.Inning")
                shInningNum.ResultIU = shInningNum.ResultIU + 1
            Else
                Dim shInningNum As Visio.Cell = inning.InningNumShape.Cells("User.InningAdd")
                shInningNum.ResultIU = 1
            End If

            reloadTokuten()

        End If
        Dim i As Integer
        ' Every column clears its own nine Masu, whether or not it owns the inning state.
        For i = 1 To 9
            Dim masu As Masu = Me.Masu(i)
            masu.Clear()
        Next
        ' Clearing Back does not change MyHasBack, which still reflects the state at construction
        ' for the checks below.
        Me.Back = False
        Me.Front = False

        Dim tall As InningTotal = Me.InningTotal
        tall.ClearInningData()

        ' Only a column owning the state resets counters and deletes the record rows and custom
        ' properties.
        If MyHasBack = False Then
            Me.ActiveMasuID = 0
            Me.CheckNum = 0
            Me.OutCount = 0

            If clearStartMasuID Then
                Me.StartMasuID = 0
            End If
            ' The upper bound is read once at loop start, so deleting rows by name does not
            ' shorten the loop.
            For i = 1 To Me.RecordNum
                Dim row As VisCommon.UserDefinedCell = Me.Users("Record" & i)
                row.Delete()
            Next
            Me.RecordNum = 0

            Dim sheet As VisCommon.ShapeSheet = Me.Sheet
            ' Deleting row 0 again and again removes every row, since the remaining rows move up
            ' after each delete.
            For i = 0 To sheet.CustomProperties.Count - 1
                sheet.CustomProperties.DeleteRow(0S)
            Next
        End If
        Dim arrDeleteIDs() As String
        Dim strDeleteID As String = Me.DeleteID
        ' Each listed shape is unlocked before deletion because DrawDoublePlay locks the shapes it
        ' adds.
        If strDeleteID.Length > 0 Then
            arrDeleteIDs = strDeleteID.Split(","c)
            For Each strDeleteID In arrDeleteIDs

                Dim shape As Visio.Shape = Me.ScorePage.Page.Shapes(strDeleteID)
                Dim protection As New VisCommon.Protection(shape)
                protection.SetLockDelete(False)
                shape.Delete()
            Next
            Me.DeleteID = ""
        End If
    End Sub
    Private Sub reloadTokuten()
        Dim inningBack As Inning
        ' First pass: walk the pages of this page type and give each page's first column an inning
        ' number from the page before it.
        Dim spNext As New ScorePage(MyShape.Document, Me.ScorePage.ScorePageType)
        Dim inningNext As Inning = spNext.Inning(13, , True)
        While IsNothing(inningNext) = False
            inningBack = spNext.Inning(12)
            ' If column 12 continues onto the next page, the next column shares its number;
            ' otherwise it is one higher, e.g. 5 becomes 6.
            If inningBack.Front Then
                inningNext.InningNum = spNext.Inning(12).InningNum
            Else
                inningNext.InningNum = spNext.Inning(12).InningNum + 1
            End If
            spNext = inningNext.ScorePage
            ' Column 13 resolves to a column on a following page, so that page is visited next;
            ' Nothing ends the walk.
            inningNext = spNext.Inning(13, , True)
        End While

        Dim inning As Inning = Me
        ' Second pass: refresh totals from this inning to the last one, showing zero only where
        ' the inning has three outs.
        While IsNothing(inning) = False
            inning.InningTotal.SetTokuten()
            inning.InningTotal.ShowZero(inning.IsEnd)
            inning = inning.NextInning
        End While
    End Sub
    Public Function RunContext(Optional excludingOrder As Integer = -1) As RunContext
        Dim context As New Baseball.RunContext
        For Each masu As Masu In Me.HotMasuArray
            ' The default -1 excludes nothing, since Masu IDs are 1 to 9.
            If masu.ID <> excludingOrder Then
                context.SetNumOfBase(masu.ID, masu.Runner)
            End If
        Next

        Return context
    End Function
    Public Function Masu(id As Integer) As Masu
        ' Only this column is searched; IDs of 0 or less give Nothing.
        If id > 0 Then
            Dim shape As Visio.Shape = MyShape.Shapes(id.ToString)
            Return New Masu(shape)
        Else
            Return Nothing
        End If
    End Function
    Public Function HotMasu(id As Integer, Optional isDeferExpanding As Boolean = False) As Masu
        Dim isOnThisColumn As Boolean = False
        ' A column marked Front delegates to the next column, which holds the live Masu.
        If Me.Front Then
            Return Me.frontInning.HotMasu(id, isDeferExpanding)
        Else
            ' In a continuation, orders in the cyclic range start..active are live here and the
            ' rest are in the column before. Example: start 3, active 7 gives 3 to 7 here; start
            ' 7, active 2 gives 3 to 6 back.
            If MyHasBack = True And isDeferExpanding = False Then
                Dim startId As Integer = Me.StartMasuIDThinkTieBreak
                Dim activeId As Integer = Me.ActiveMasuID
                If startId <= activeId Then
                    If startId <= id And id <= activeId Then
                        '継続中
                        isOnThisColumn = True
                    Else
                        isOnThisColumn = False
                    End If
                Else
                    If activeId < id And id < startId Then
                        '継続中
                        isOnThisColumn = False
                    Else
                        isOnThisColumn = True
                    End If
                End If
            Else
                ' Without a column before, or when deferring expansion, every order resolves to
                ' this column.
                isOnThisColumn = True
            End If
        End If

        If isOnThisColumn Then
            Return Me.Masu(id)
        Else
            Return Me.backInning.Masu(id)
        End If
    End Function
    Public Function HotMasuArray() As List(Of Masu)
        If Me.Front Then
            Return frontInning.HotMasuArray
        Else
            Dim result As New List(Of Masu)
            Dim startId As Integer = Me.StartMasuIDThinkTieBreak
            Dim activeId As Integer = Me.ActiveMasuID
            Dim i As Integer
            ' The list runs cyclically from the tie-break adjusted start order, wrapping 9 to 1.
            Dim firstId As Integer = startId
            i = firstId
            ' With a column before, the first pass adds the orders outside the live range from
            ' that column and the second adds the rest from here. Example: start 3, active 5 gives
            ' back 6, 7, 8, 9, 1, 2 then here 3, 4, 5.
            If MyHasBack Then
                Do
                    If startId <= activeId Then
                        If startId <= i And i <= activeId Then
                            '継続中
                        Else
                            result.Add(Me.backInning.Masu(i))
                        End If
                    Else
                        If activeId < i And i < startId Then
                            '継続中
                            result.Add(Me.backInning.Masu(i))
                        End If
                    End If
                    i += 1
                    If i = 10 Then i = 1
                Loop While i <> firstId

                Do
                    If startId <= activeId Then
                        If startId <= i And i <= activeId Then
                            '継続中
                            result.Add(Me.Masu(i))
                        End If
                    Else
                        If activeId < i And i < startId Then
                        Else
                            result.Add(Me.Masu(i))
                        End If
                    End If
                    i += 1
                    If i = 10 Then i = 1
                Loop While i <> firstId
            Else
                ' Without a column before, all nine Masu of this column are listed from the start
                ' order on.
                If startId > 0 Then
                    Do
                        result.Add(Me.Masu(i))
                        i += 1
                        If i = 10 Then i = 1
                    Loop While i <> firstId
                Else
                    ' An unset start order lists the Masu in plain order 1 to 9.
                    For i = 1 To 9
                        result.Add(Me.Masu(i))
                    Next
                End If
            End If
            Return result
        End If
    End Function
    Public Function ActiveMasu() As Masu
        ' The active Masu is always taken from the last column of the inning.
        Return Me.EndInning.Masu(Me.ActiveMasuID)
    End Function
    Public Function LastActiveMasuID() As Integer
        Dim id As Integer = Me.ActiveMasuID
        id -= 1
        ' Order 1 is preceded by order 9.
        If id = 0 Then id = 9
        Return id
    End Function
    Public Function LastActiveMasu() As Masu
        ' Resolved through HotMasu, so the previous batter's Masu may sit in the column before.
        Return Me.HotMasu(Me.LastActiveMasuID)
    End Function
    Public Function IsTieBreakRunnerMasu(id As Integer, startId As Integer, tieBreakRunnerCount As Integer) As Boolean
        Dim i As Integer
        Dim lastId As Integer = startId
        ' Steps back from startId once per runner and compares; example: start 4 with 2 runners
        ' matches ids 3 and 2.
        For i = 1 To tieBreakRunnerCount
            lastId = getLastId(lastId)
            If id = lastId Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Function getNextId(id As Integer) As Integer
        id += 1
        If id = 10 Then id = 1
        Return id

    End Function
    Private Function getLastId(id As Integer) As Integer
        id -= 1
        If id = 0 Then id = 9
        Return id
    End Function

    Public Function NextActiveMasuIsNextInning() As Boolean
        Dim id = getNextId(Me.ActiveMasuID)
        Dim nextMasu As Masu = Me.Masu(id)
        ' True when the next order's Masu in this column already has a positive score while the
        ' side is not yet out.
        Return (nextMasu.Score > 0 And Me.IsEnd = False)
    End Function
    Public Function NextActiveMasuID() As Integer
        Dim id = getNextId(Me.ActiveMasuID)
        Return id
    End Function
    Public Sub ExpandInning()
        Dim inning As Inning = Me.EndInning
        ' Expands from the last column of the inning; the column after it becomes a continuation
        ' with Back set, and a started inning already there is slid right first.
        Dim inningNext As Inning = inning.ScorePage.Inning(inning.ID + 1, True)
        inning.Front = True

        If inningNext.StartMasuID > 0 Then
            inningNext.SlideRight()
        End If
        ' On any column but a page's first, InningAdd 0 stops the continuation from raising the
        ' inning number.
        If inningNext.ID > 1 Then
            Dim shInningNum As Visio.Shape = inningNext.InningNumShape
            shInningNum.Cells("User.InningAdd").ResultIU = 0
        End If
        inningNext.Back = True

        reloadTokuten()
    End Sub
    Public Property InningNum As Integer
        Get
            ' The getter reads User.Inning while the setter writes Prop.Inning, forcing the result
            ' into the cell.
            Dim shInningNum As Visio.Shape = Me.InningNumShape
            Return shInningNum.Cells("User.Inning").ResultIU
        End Get
        Set(value As Integer)
            Dim shInningNum As Visio.Shape = Me.InningNumShape
            shInningNum.Cells("Prop.Inning").ResultIUForce = value
        End Set
    End Property
    Public Function InningTotal() As InningTotal
        If MyHasBack Then
            Return Me.backInning.InningTotal
        End If

        Dim shInningNum As Visio.Shape = Me.InningNumShape
        ' The total is found by this column's ID and inning number; continuations use the start
        ' column's total.
        Dim intInningNum As Integer = shInningNum.Cells("User.Inning").ResultIU

        Return Me.ScorePage.InningTotal(Me.ID, intInningNum)
    End Function

    Public Function InningNumShape() As Visio.Shape
        ' The number shape sits on the page, named InningNum followed by the column ID.
        Return Me.ScorePage.Page.Shapes("InningNum" & ID)
    End Function
    Public Function NextHalfInning() As Inning
        Dim inningNum As Integer
        Dim pageType As ScorePageTypes
        Dim spNext As ScorePage
        Dim nextInning As Inning
        ' From a first-type page the next half is on the last-type page with the same inning;
        ' otherwise it is on the first-type page with the next inning number.
        If Me.ScorePage.IsFirst Then
            pageType = ScorePageTypes.LastPage
            inningNum = Me.InningNum
        Else
            pageType = ScorePageTypes.FirstPage
            inningNum = Me.InningNum + 1
        End If
        spNext = New ScorePage(MyShape.Document, pageType)
        nextInning = spNext.Inning(1)
        ' Walks whole innings from column 1 by jumping past each inning's last column until the
        ' inning number reaches the target.
        While nextInning.InningNum < inningNum
            With nextInning.EndInning()
                nextInning = .ScorePage.Inning(.ID + 1)
            End With
        End While
        Return nextInning
    End Function
    Public Function PrevHalfInning() As Inning
        Dim inningNum As Integer
        Dim pageType As ScorePageTypes
        Dim spPrev As ScorePage
        Dim prevInning As Inning
        ' The reverse of NextHalfInning: from a first-type page the previous half is the last-type
        ' page of the inning before.
        If Me.ScorePage.IsFirst Then
            pageType = ScorePageTypes.LastPage
            inningNum = Me.InningNum - 1
        Else
            pageType = ScorePageTypes.FirstPage
            inningNum = Me.InningNum
        End If
        spPrev = New ScorePage(MyShape.Document, pageType)
        ' Inning 0 means this is the first half of the game, so there is no previous half.
        If inningNum = 0 Then Return Nothing

        prevInning = spPrev.Inning(1)
        While prevInning.InningNum < inningNum
            With prevInning.EndInning()
                prevInning = .ScorePage.Inning(.ID + 1)
            End With
        End While
        Return prevInning
    End Function
    Public Sub DrawDoublePlay(outMasus As List(Of Masu))
        Dim ssStencil As New ViscoStencil(Me.Shape.Application, ViscoStencil.StencilIDs.Etc)
        Dim master As Visio.Master = Nothing
        ' Two outs use the double-play master and three the triple-play master; other counts leave
        ' the master as Nothing.
        Select Case outMasus.Count
            Case 2
                master = ssStencil.Master(ViscoStencil.EtcIDs.DoublePlay)
            Case 3
                master = ssStencil.Master(ViscoStencil.EtcIDs.TriplePlay)
        End Select

        Dim scorePage As ScorePage = Nothing
        Dim differentPage As Boolean = False
        Dim maxX As Double
        Dim minX As Double
        Dim maxY As Double
        Dim midY As Double
        Dim minY As Double

        Dim oMasuRightX As Double
        Dim oMasuBottomY As Double
        Dim maxYX As Double
        Dim midYX As Double
        Dim minYX As Double
        Dim objMasu As Masu
        For Each objMasu In outMasus
            ' The page comes from the first Masu; any Masu on another page sets differentPage.
            If IsNothing(scorePage) Then
                scorePage = objMasu.Inning.ScorePage
            ElseIf scorePage.ID <> objMasu.Inning.ScorePage.ID Then
                differentPage = True
            End If
            ' GetBoundsBottomLeft fills the two coordinates by reference, and X is then moved left
            ' by a fixed offset.
            objMasu.GetBoundsBottomLeft(oMasuRightX, oMasuBottomY)
            oMasuRightX -= 0.05905511811023623

            ' A value of 0 doubles as not yet set, so the first Masu seeds every extreme.
            If maxX < oMasuRightX Or maxX = 0 Then maxX = oMasuRightX
            If oMasuRightX < minX Or minX = 0 Then minX = oMasuRightX

            If maxY < oMasuBottomY Or maxY = 0 Then
                maxY = oMasuBottomY
                maxYX = oMasuRightX
            End If
            If oMasuBottomY < minY Or minY = 0 Then
                minY = oMasuBottomY
                minYX = oMasuRightX
            End If
            ' A Y strictly between the current min and max replaces the middle value; example Y
            ' values 5, 3, 4 give max 5, min 3, middle 4.
            If minY < oMasuBottomY And oMasuBottomY < maxY Or midY = 0 Then
                midY = oMasuBottomY
                midYX = oMasuRightX
            End If

        Next
        ' The drop point is the largest X and the midpoint of the lowest Y and the raised highest
        ' Y.
        maxY += 0.7874015748031497
        oMasuRightX = maxX
        oMasuBottomY = (minY + maxY) * 0.5

        objMasu = outMasus(0)
        Dim shape As Visio.Shape
        ' Across pages the shape is dropped at the first Masu's bounds and its handles are left as
        ' they are.
        If differentPage Then
            objMasu.GetBoundsBottomLeft(oMasuRightX, oMasuBottomY)
            shape = scorePage.Page.Drop(master, oMasuRightX, oMasuBottomY)
        Else
            shape = scorePage.Page.Drop(master, oMasuRightX, oMasuBottomY)

            ' The differences turn page coordinates into positions relative to the dropped shape,
            ' so each control handle can be set to a Masu's point.
            Dim xdiff As Double = 0.4133858267716536 - oMasuRightX
            Dim ydiff As Double = 0.0984251968503937 - oMasuBottomY
            Dim ctrls As New VisCommon.Controls(shape)

            ' Handle 0 goes to the Masu with the highest Y, handle 1 to the lowest, and for a
            ' triple play handle 2 to the middle one, raised.
            ctrls(0S).SetX(maxYX + xdiff)
            ctrls(0S).SetY(maxY + ydiff)

            ctrls(1S).SetX(minYX + xdiff)
            ctrls(1S).SetY(minY + ydiff)

            If outMasus.Count = 3 Then
                ctrls(2S).SetX(midYX + xdiff)
                ctrls(2S).SetY(midY + ydiff + 0.3937007874015748)
            End If
        End If
        ' The mark is locked against deletion and its NameID is appended to DeleteID, so Clear can
        ' unlock and remove it.
        Dim p As New VisCommon.Protection(shape)
        p.SetLockDelete(True)
        Dim str As String = DeleteID
        If str.Length > 0 Then
            str &= "," & shape.NameID
        Else
            str = shape.NameID
        End If
        DeleteID = str
    End Sub

End Class
