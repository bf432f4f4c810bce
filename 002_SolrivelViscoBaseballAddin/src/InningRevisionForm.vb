' Shows a modal grid for reviewing and editing one half-inning's play records, working on a
' private copy of the caller's records so nothing changes until the caller reads PlayRecords. Each
' change to that copy (replace, insert, delete, truncate) is followed by updateRecordList, which
' rebuilds the view rows by replaying the records from a fresh clone of the starting PlayContext.
' The grid runs in virtual mode, so each cell's text and colour are pulled from those view rows on
' demand. OK passes the form to the PlayAction callback, after confirmation if any row is invalid.
Imports Solrivel.Visco.Baseball

Friend Class InningRevisionForm
    Private Const cDefaultFormWidth = 625
    Private Const cDefaultFormHeight = 550
    Public Enum ViewColIndexes
        Batter = 0
        Runner = 1
        Play = 2
        Ball = 3
        Strike = 4
        Out = 5
        FirstBase = 6
        SecondBase = 7
        ThirdBase = 8
    End Enum
    Private _param As InningRevisionFormParam
    ''' <summary>
    ''' View rows built from _currentRecords; each carries a RecordIndex back into that list, and
    ''' grid row N shows element N.
    ''' </summary>
    Private _currentViewRecords As List(Of PlayRecordView)
    Private _currentRecords As List(Of PlayRecord)
    ''' <summary>
    ''' Set by the first exception in a cell event so only that one is shown; it is never reset,
    ''' because these events fire for every cell on each repaint.
    ''' </summary>
    Private _errorInViewEvents As Boolean
    Public Sub New(ByVal param As InningRevisionFormParam)
        InitializeComponent()
        _param = param
        ' Cloned so that edits and cancels leave _param.Records untouched.
        _currentRecords = PlayRecordHelper.CloneRecords(_param.Records)

        ' Columns must exist before updateRecordList sets RowCount and selects a row.
        setupDataGridView()

        updateRecordList(param.DefaultSelection)
        updateInningLabel(_param.PlayContext)
    End Sub
    Public ReadOnly Property PlayRecords As List(Of PlayRecord)
        Get
            Return _currentRecords
        End Get
    End Property
    ''' <summary>
    ''' True when any view row is marked invalid; btnOK uses it to ask for confirmation.
    ''' </summary>
    Public ReadOnly Property HasVariance As Boolean
        Get
            For Each v As PlayRecordView In _currentViewRecords
                If v.IsInvalid Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property
    Private Sub btnReplace_Click(sender As Object, e As EventArgs) Handles btnReplace.Click
        Try
            editRecord(True)
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub btnInsert_Click(sender As Object, e As EventArgs) Handles btnInsert.Click
        Try
            editRecord(False)
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            Dim idx = getSelectedRecordIndex()
            If idx >= 0 Then
                Dim targets = GetReplaceRecords()
                ' Removes the selected record and its related-advance records by deleting
                ' GetReplaceRecords().Count entries starting at the selected record's index.
                _currentRecords.RemoveRange(idx, targets.Count)
                updateRecordList()
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub btnDeleteAll_Click(sender As Object, e As EventArgs) Handles btnDeleteAll.Click
        Try
            Dim idx = getSelectedRecordIndex()
            If idx >= 0 Then
                ' Truncates from the selected record to the end; with 10 records and idx 4, this
                ' removes 6 and keeps indexes 0 to 3.
                _currentRecords.RemoveRange(idx, _currentRecords.Count - idx)
                updateRecordList()
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles both OK and Cancel; Cancel closes at once without calling PlayAction.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, btnCancel.Click
        If DirectCast(sender, Button) Is btnOK Then
            If HasVariance Then
                ' Asks whether to commit despite contradictory plays, which will be treated as not
                ' having happened; declining returns and leaves the form open for more edits.
                If MessageBox.Show("プレイに矛盾があります。このまま確定しますか？" + vbCrLf +
                                       "（矛盾のあるプレイは、そのプレイ自体無かったものとして処理されます。）", "スコアの修正", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.OK Then
                    Return
                End If
            End If
        Else
            Me.Close()
            Return
        End If

        ' With no PlayAction assigned, OK neither commits nor closes.
        If PlayAction IsNot Nothing Then
            PlayAction.Invoke(Me)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Callback run on OK; it receives this form so it can read PlayRecords.
    ''' </summary>
    Public PlayAction As Action(Of InningRevisionForm)


    Public Sub setupDataGridView()
        With dgvRecordList
            ' Scales row height and column widths by the form's size relative to 625x550; at width
            ' 1250, scaleX is 2, so narrow columns become 60 and the play column 400.
            Dim scaleX = Me.Width / cDefaultFormWidth
            Dim scaleY = Me.Height / cDefaultFormHeight
            .RowTemplate.Height = CInt(.RowTemplate.Height * scaleY)
            ' In virtual mode the grid stores no values; each cell is fetched through
            ' CellValueNeeded.
            .VirtualMode = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ColumnHeadersVisible = True
            .RowHeadersVisible = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            ' Columns are added in ViewColIndexes order, because CellValueNeeded and the enum map
            ' values by column position.
            .Columns.Clear()

            Dim colBatter = New DataGridViewTextBoxColumn()
            colBatter.HeaderText = "打者"
            colBatter.Name = "Batter"
            colBatter.ReadOnly = True
            colBatter.Width = CInt(30 * scaleX)
            colBatter.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Add(colBatter)

            Dim colRunner = New DataGridViewTextBoxColumn()
            colRunner.HeaderText = "走者"
            colRunner.Name = "Runner"
            colRunner.ReadOnly = True
            colRunner.Width = CInt(30 * scaleX)
            colRunner.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns.Add(colRunner)

            Dim colPlay = New DataGridViewTextBoxColumn()
            colPlay.HeaderText = "プレイ内容"
            colPlay.Name = "Play"
            colPlay.ReadOnly = True
            colPlay.Width = CInt(200 * scaleX)
            .Columns.Add(colPlay)

            Dim colBall = New DataGridViewTextBoxColumn()
            colBall.HeaderText = "B"
            colBall.Name = "Ball"
            colBall.ReadOnly = True
            colBall.Width = CInt(30 * scaleX)
            .Columns.Add(colBall)

            Dim colStrike = New DataGridViewTextBoxColumn()
            colStrike.HeaderText = "S"
            colStrike.Name = "Strike"
            colStrike.ReadOnly = True
            colStrike.Width = CInt(30 * scaleX)
            .Columns.Add(colStrike)

            Dim colOut = New DataGridViewTextBoxColumn()
            colOut.HeaderText = "O"
            colOut.Name = "Out"
            colOut.ReadOnly = True
            colOut.Width = CInt(30 * scaleX)
            .Columns.Add(colOut)

            Dim colFirstRunners = New DataGridViewTextBoxColumn()
            colFirstRunners.HeaderText = "一塁"
            colFirstRunners.Name = "FirstBase"
            colFirstRunners.ReadOnly = True
            colFirstRunners.Width = CInt(30 * scaleX)
            .Columns.Add(colFirstRunners)

            Dim colSecondRunners = New DataGridViewTextBoxColumn()
            colSecondRunners.HeaderText = "二塁"
            colSecondRunners.Name = "SecondBase"
            colSecondRunners.ReadOnly = True
            colSecondRunners.Width = CInt(30 * scaleX)
            .Columns.Add(colSecondRunners)

            Dim colThirdRunners = New DataGridViewTextBoxColumn()
            colThirdRunners.HeaderText = "三塁"
            colThirdRunners.Name = "ThirdBase"
            colThirdRunners.ReadOnly = True
            colThirdRunners.Width = CInt(30 * scaleX)
            .Columns.Add(colThirdRunners)

            AddHandler .CellValueNeeded, AddressOf dgvRecordList_CellValueNeeded
            AddHandler .CellFormatting, AddressOf dgvRecordList_CellFormatting
            AddHandler .RowStateChanged, AddressOf dgvRecordList_RowStateChanged
        End With
    End Sub
    Private Sub dgvRecordList_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
        Try
            Dim view = getView(e.RowIndex)
            ' Returns for a row index outside _currentViewRecords, which can happen while RowCount
            ' and the list are out of step.
            If view Is Nothing Then Return
            Dim dgv = DirectCast(sender, DataGridView)
            Select Case e.ColumnIndex
                Case ViewColIndexes.Batter '打者
                    e.Value = view.Batter
                Case ViewColIndexes.Runner '走者
                    e.Value = view.Runner
                Case ViewColIndexes.Play 'プレイ内容
                    e.Value = view.PlayDesc
                    ' Prefixes related-advance rows with "> " so they read as subordinate to the
                    ' play above.
                    If view.IsRelatedAdvance Then
                        e.Value = "> " & e.Value.ToString()
                    End If
                Case ViewColIndexes.Ball 'B
                    ' Zero counts show as a blank cell rather than 0.
                    e.Value = IIf(view.AfterCounts.Ball = 0, "", view.AfterCounts.Ball)
                Case ViewColIndexes.Strike 'S
                    e.Value = IIf(view.AfterCounts.Strike = 0, "", view.AfterCounts.Strike)
                Case ViewColIndexes.Out 'O
                    e.Value = IIf(view.AfterCounts.Out = 0, "", view.AfterCounts.Out)
                Case ViewColIndexes.FirstBase ' 一塁
                    ' Joins the batting orders on first base after the play with commas, so two
                    ' runners show as, for example, "1,3".
                    e.Value = String.Join(",", view.AfterRun.GetBattingOrdersOnBase(1, view.BattingOrder))
                Case ViewColIndexes.SecondBase ' 二塁
                    e.Value = String.Join(",", view.AfterRun.GetBattingOrdersOnBase(2, view.BattingOrder))
                Case ViewColIndexes.ThirdBase ' 三塁
                    e.Value = String.Join(",", view.AfterRun.GetBattingOrdersOnBase(3, view.BattingOrder))
            End Select
        Catch ex As Exception
            If Not _errorInViewEvents Then
                _errorInViewEvents = True
                AppTools.ShowErrorMessage(ex)
            End If
        End Try

    End Sub
    Private Sub dgvRecordList_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
        Try
            Dim record = getView(e.RowIndex)
            If record Is Nothing Then Return

            ' Colours by priority: invalid rows red on white, then system errors light coral, then
            ' other invalid results in red text, with related-advance rows shaded grey in the last
            ' two cases.
            If record.IsInvalid Then
                e.CellStyle.BackColor = Color.Red
                e.CellStyle.ForeColor = Color.White
            ElseIf record.PlayResult.IsSystemError Then
                e.CellStyle.BackColor = Color.LightCoral
                e.CellStyle.ForeColor = Color.Black
            ElseIf Not record.PlayResult.IsValid Then
                e.CellStyle.ForeColor = Color.Red
                If record.IsRelatedAdvance Then
                    e.CellStyle.BackColor = Color.FromArgb(230, 230, 230)
                End If
            ElseIf record.IsRelatedAdvance Then
                e.CellStyle.BackColor = Color.FromArgb(230, 230, 230)
            End If
        Catch ex As Exception
            If Not _errorInViewEvents Then
                _errorInViewEvents = True
                AppTools.ShowErrorMessage(ex)
            End If
        End Try
    End Sub
    Private Sub dgvRecordList_RowStateChanged(sender As Object, e As DataGridViewRowStateChangedEventArgs)
        Try
            ' Only selection changes matter, since button state depends on which row is selected.
            If e.StateChanged <> DataGridViewElementStates.Selected Then Return
            Me.updateButtonsEnabled()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Public Function getSelectedViewIndex() As Integer
        ' Returns the first selected row; with MultiSelect off there is at most one, and -1 means
        ' none.
        For Each row As DataGridViewRow In dgvRecordList.SelectedRows
            Return row.Index
        Next
        Return -1
    End Function
    Public Function getSelectedRecordIndex() As Integer
        Dim viewIndex = getSelectedViewIndex()
        ' Maps the selected grid row to its record index, or -1 if there is no selection or the
        ' row is outside the view list.
        If viewIndex >= 0 And viewIndex < _currentViewRecords.Count Then
            Dim item = _currentViewRecords.Item(viewIndex)
            Return item.RecordIndex
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Finds the view row for the RoundedCount-th appearance (zero-based) of a batting order; for
    ''' BattingOrder 3 and RoundedCount 1, it returns the second row whose Batter is 3, or -1 if
    ''' there are fewer.
    ''' </summary>
    Public Function getSelectTargetIndex(views As List(Of PlayRecordView), selectTarget As TargetBattingOrder) As Integer
        Dim count = 0
        For idx = 0 To views.Count - 1
            Dim view = views(idx)
            If view.Batter = selectTarget.BattingOrder Then
                If count = selectTarget.RoundedCount Then
                    Return idx
                End If
                count += 1
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Rebuilds all view rows from a fresh clone of the starting context, so each edit is checked
    ''' against the whole half-inning.
    ''' </summary>
    Public Sub updateRecordList(Optional selectTarget As TargetBattingOrder = Nothing)
        With dgvRecordList
            ' Reads the old selected position before ClearSelection so the same row position stays
            ' selected after a rebuild.
            Dim selected = getSelectedViewIndex()
            Dim context = _param.PlayContext.Clone()
            _currentViewRecords = PlayRecordViewHelper.GetViewRecords(_param.PlayContext.Clone(), _currentRecords)
            .RowCount = _currentViewRecords.Count
            .Refresh()
            .ClearSelection()
            If selectTarget IsNot Nothing Then
                selected = getSelectTargetIndex(_currentViewRecords, selectTarget)
            End If
            ' If the target is not found or nothing was selected, falls back to the first row.
            If selected = -1 Then
                selected = 0
            End If
            ' Scrolls only when jumping to an explicit target; plain rebuilds keep the current
            ' scroll position.
            selectRow(selected, selectTarget IsNot Nothing)
        End With

        updateButtonsEnabled()
    End Sub
    Public Sub selectRow(index As Integer, scrollToSelection As Boolean)
        With dgvRecordList
            Dim rowCount = .RowCount
            If index < 0 Or rowCount = 0 Then Return
            ' Clamps to the last row, for example after deletions shorten the list.
            If index >= rowCount Then
                index = rowCount - 1
            End If
            .Rows(index).Selected = True
            '以下は選択が可視化されない場合があるため必要
            .CurrentCell = .Rows(index).Cells(0)
            If scrollToSelection Then .FirstDisplayedScrollingRowIndex = index
        End With
    End Sub
    Public Function getView(index As Integer) As PlayRecordView
        ' Gives Nothing for an index outside the view list, so callers in grid events can skip
        ' that row.
        If -1 < index AndAlso index < _currentViewRecords.Count Then
            Return _currentViewRecords(index)
        End If
        Return Nothing
    End Function
    Public Sub updateInningLabel(context As PlayContext)
        ' Shows the inning number and top or bottom half, followed by a play-list caption.
        lblInning.Text = String.Format("{0}回{1} プレイ一覧", context.HalfInning.TimesOfInning, context.HalfInning.TopOrBottomString)
    End Sub
    Public Sub updateButtonsEnabled()
        Dim enabled As Boolean
        Dim idx = getSelectedRecordIndex()
        If idx >= 0 Then
            Dim viewIndex = getSelectedViewIndex()
            ' Related-advance rows cannot be edited directly, because they are replaced or deleted
            ' together with the play they follow.
            If _currentViewRecords(viewIndex).IsRelatedAdvance Then
                enabled = False
            Else
                enabled = True
            End If
        Else
            enabled = False
        End If
        btnReplace.Enabled = enabled
        btnInsert.Enabled = enabled
        btnDelete.Enabled = enabled
        btnDeleteAll.Enabled = enabled
    End Sub
    Private Sub editRecord(isReplace As Boolean)
        Dim idx = getSelectedRecordIndex()
        If idx >= 0 Then
            Dim context = _param.PlayContext.Clone()
            ' Advances the cloned context through the records before idx, so the batter form
            ' starts from the game state just before the selected play.
            PlayContextHelper.MoveTo(context, _currentRecords, idx)
            Dim param = New BatterFormParam()
            param.PlayContext = context
            param.PlayerFormSetting = _param.PlayerFormSetting
            Dim deleteRecords As List(Of PlayRecord) = Nothing
            If isReplace Then
                ' For a replace, the selected record and its related-advance records go to the
                ' batter form and are removed here only if the dialog returns OK.
                deleteRecords = GetReplaceRecords()
                param.ReplacePlayRecors = deleteRecords
            End If

            Using batterForm = New BatterForm2(param)
                batterForm.Text = getEditFormTitle(isReplace)
                batterForm.btnClose.Text = "キャンセル"
                batterForm.CancelButton = batterForm.btnClose
                If batterForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If isReplace Then
                        _currentRecords.RemoveRange(idx, deleteRecords.Count)
                    End If
                    ' New records go in at idx whether replacing or inserting, so inserted plays
                    ' come before the selected one.
                    _currentRecords.InsertRange(idx, batterForm.PlayRecords)
                    ' Nothing keeps the selection at the same row position instead of jumping to a
                    ' batter.
                    updateRecordList(Nothing)
                End If
            End Using

        End If
    End Sub
    ''' <summary>
    ''' Collects the selected view's record plus every later view marked as a related advance whose
    ''' RelatedAdvanceIndex equals the selected record's index; with no selection the list is empty.
    ''' </summary>
    Private Function GetReplaceRecords() As List(Of PlayRecord)
        Dim deleteRecords = New List(Of PlayRecord)
        Dim viewIndex = getSelectedViewIndex()
        If viewIndex >= 0 Then
            Dim view = _currentViewRecords(viewIndex)
            deleteRecords.Add(view.Record)
            Dim idx = view.RecordIndex
            If view.HasRelatedAdvance Then
                For idx2 = viewIndex + 1 To _currentViewRecords.Count - 1
                    view = _currentViewRecords(idx2)
                    If view.IsRelatedAdvance AndAlso view.RelatedAdvanceIndex = idx Then
                        deleteRecords.Add(view.Record)
                    End If
                Next
            End If
        End If
        Return deleteRecords
    End Function
    Private Function getEditFormTitle(isReplace As Boolean) As String
        ' The titles read as replacing a play or inserting a play.
        If isReplace Then
            Return "プレイの置き換え"
        Else
            Return "プレイの挿入"
        End If
    End Function
End Class
