' Opens and tracks modeless inning revision forms over a Visio document and writes their edits
' back to the score. AddForm captures the half inning's starting play context, its play records
' and the player form settings, shows the form as a Visio child window and stores the form with
' its inning in _forms. When a form invokes Play, the controller replays that form's records into
' the starting inning inside one undo scope and recalculates totals. Closing a form removes it
' from _forms, and undo, redo or closing the owning document closes forms through the application
' events.
Imports Solrivel.Visco.Baseball
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib.Event
Imports Visio = Microsoft.Office.Interop.Visio
Imports VisApp = Microsoft.Office.Interop.Visio.Application

Class InningRevisionFormController
    Implements IDisposable

    Dim _visApp As VisApp
    ''' <summary>
    ''' Maps each open form to the inning and param it was created from; an entry lives from AddForm
    ''' until the form's FormClosed event.
    ''' </summary>
    Dim _forms As New Dictionary(Of InningRevisionForm, InningRevisionFormControllerData)
    Dim WithEvents _visAppEventListener As VisAppEventListener

    Sub New(visApp As VisApp)
        _visApp = visApp
        _visAppEventListener = New VisAppEventListener(_visApp)
        _visAppEventListener.SetEventListening(VisAppEventListener.VisEventCode.MarkerEvent, True)
        _visAppEventListener.SetEventListening(VisAppEventListener.VisEventCode.ExitScope, True)
        _visAppEventListener.SetEventListening(VisAppEventListener.VisEventCode.WindowTurnedToPage, True)
        _visAppEventListener.SetEventListening(VisAppEventListener.VisEventCode.BeforeDocumentClose, True)
    End Sub

    '====================================================
    '   Public properties
    '====================================================

    ReadOnly Property IsShowDialog() As Boolean
        Get
            ' True while at least one revision form is open, whatever document it belongs to.
            If _forms.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property


    '====================================================
    '   Public methods
    '====================================================

    Sub AddForm(targetInning As Inning, battingOrder As Integer?)
        Dim visDoc As Visio.Document = targetInning.Shape.Document
        Dim viscoDoc As New ViscoDocument(visDoc)

        Dim param As New InningRevisionFormParam
        param.PlayContext = PlayContextHelper.GetPlayContextInStartingHalfInning(targetInning)
        param.Records = PlayContextHelper.GetPlayRecords(targetInning)
        param.PlayerFormSetting = viscoDoc.GetPlayerFormSetting

        ' Without a batting order no default selection is set; otherwise the form preselects that
        ' batting slot, with RoundedCount taken from the inning's index.
        If battingOrder.HasValue Then
            param.DefaultSelection = New TargetBattingOrder
            param.DefaultSelection.BattingOrder = battingOrder.Value
            param.DefaultSelection.RoundedCount = targetInning.GetInningIndex
        End If

        Dim form As New InningRevisionForm(param)
        form.PlayAction = AddressOf Play
        ' Manual start position keeps the form from overriding the location set by
        ' SetFormLocationToVisioCenter below.
        form.StartPosition = FormStartPosition.Manual

        Dim data As New InningRevisionFormControllerData
        data.Inning = targetInning
        data.param = param

        _forms.Add(form, data)

        Globals.VisLib.WindowHelper.SetFormToVisioChild(form, _visApp)
        Globals.VisLib.WindowHelper.SetFormLocationToVisioCenter(form, _visApp)

        ' The handler is attached before Show so that every close path, including formCloseAll and
        ' document close, reaches RemoveForm.
        AddHandler form.FormClosed, AddressOf form_closed
        form.Show()
    End Sub

    Private Sub form_closed(sender As Object, e As FormClosedEventArgs)
        Dim form As InningRevisionForm = sender
        RemoveForm(form)
    End Sub

    Private Sub RemoveForm(form As InningRevisionForm)
        _forms.Remove(form)
        Globals.VisLib.WindowHelper.ResetFormToVisioChild(form)
        form.Dispose()
    End Sub


    '====================================================
    '   Play
    '====================================================

    Private Sub Play(form As InningRevisionForm)
        ' Play is only wired to forms created by AddForm, so the form is expected to still be a
        ' key here; a missing key throws.
        Dim data As InningRevisionFormControllerData = _forms(form)

        ' All edits below form one Visio undo step; the Finally ends the scope even when a step
        ' throws, and the True argument commits the changes.
        Dim undoScope As Integer = _visApp.BeginUndoScope("スコアの修正")
        Try
            Dim visDoc As Visio.Document = data.Inning.Shape.Document
            Dim viscoDoc As New ViscoDocument(visDoc)

            PlayHelper.QueueCloseBatterForm(data.Inning.Shape.Application)
            viscoDoc.SetPlayerFormSetting(data.param.PlayerFormSetting)

            ' Replay starts from the inning where the half inning begins, matching the context
            ' captured in AddForm; an empty record list clears the inning with True instead of
            ' replaying.
            Dim newInning As Inning = data.Inning.StartInning
            If form.PlayRecords.Count = 0 Then
                newInning.Clear(True)
            Else
                newInning.Clear(False)
                PlayHelper.Operate(newInning, form.PlayRecords, data.param.PlayContext, False, True)
            End If
            newInning.SetHasVariance(form.HasVariance)

            TotalHelper.TotalNormal(newInning.Shape.Document)

        Finally
            _visApp.EndUndoScope(undoScope, True)
        End Try
    End Sub


    '====================================================
    '   VisioApplicationイベント
    '====================================================

    Private Sub mAppEventListener_MarkerEvent(app As VisApp, SequenceNum As Integer, ContextString As String) Handles _visAppEventListener.MarkerEvent
    End Sub

    Private Sub mAppEventListener_ExitScope(app As VisApp, ScopeID As Integer, description As String, ByRef ErrOrCancelled As Boolean) Handles _visAppEventListener.ExitScope
        Try
            ' Undo and redo close every open revision form, since each form holds a context and
            ' records captured when it opened that may no longer match the document; the message
            ' appears only if a form was open.
            Select Case ScopeID
                Case Visio.VisUICmds.visCmdEditUndo, Visio.VisUICmds.visCmdEditUndoMultiple, Visio.VisUICmds.visCmdEditRedo, Visio.VisUICmds.visCmdEditRedoMultiple
                    If _forms.Count > 0 Then
                        formCloseAll()

                        Dim message As String = "「元に戻す」または「やり直す」を実行したため、スコアの修正画面を閉じました。" & vbCrLf & _
                                                "スコアの修正を行う場合は、再度実行してください。"
                        MessageBox.Show(message, "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Catch ex As Exception
            ' Errors are shown to the user rather than raised back into the Visio event.
            AppTools.ShowErrorMessage(ex)
            Exit Sub
        End Try
    End Sub

    Private Sub formCloseAll()
        ' Keys are copied first because each Close raises FormClosed, which removes that form from
        ' _forms while the loop runs.
        Dim formList As New List(Of InningRevisionForm)(_forms.Keys)
        Dim closeList As New List(Of InningRevisionForm)
        For Each form As InningRevisionForm In formList
            closeList.Add(form)
        Next
        For Each form As InningRevisionForm In closeList
            form.Close()
        Next
    End Sub

    Private Sub mAppEventListener_WindowTurnedToPage(Window As Visio.Window) Handles _visAppEventListener.WindowTurnedToPage
    End Sub

    Private Sub mAppEventListener_BeforeDocumentClose(doc As Visio.Document) Handles _visAppEventListener.BeforeDocumentClose
        Try
            ' Iterates a copy of the keys for the same reason as formCloseAll, closing only forms
            ' whose inning lives in the closing document; any exception in the scan is caught and
            ' ignored.
            Dim keys As New List(Of InningRevisionForm)(_forms.Keys)
            For Each form As InningRevisionForm In keys
                Dim data As InningRevisionFormControllerData = _forms(form)
                If data.Inning.Shape.Document Is doc Then
                    form.Close()
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub


    '====================================================
    '   Disposable pattern
    '====================================================

    Private disposedValue As Boolean

    ''' <summary>
    ''' Managed cleanup runs at most once and only on the explicit Dispose path; disposedValue is
    ''' set afterwards either way.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                disposeManagedObject()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub disposeManagedObject()
        Try
            ' _visApp is cleared in Finally whether or not disposing the listener throws.
            If _visAppEventListener IsNot Nothing Then
                _visAppEventListener.Dispose()
            End If
        Catch ex As Exception
            Exit Sub
        Finally
            _visApp = Nothing
        End Try
    End Sub

End Class
