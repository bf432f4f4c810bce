' Keeps each open batting-navigation form (BatterForm2) mapped to the inning it was opened for,
' and sends each form's play input back into that inning's document under one undo scope. AddForm
' builds the form from the inning's current play context and the document's saved player-form
' setting, parents it to the Visio window and registers it. Closing a form unregisters and
' disposes it. A Visio application event listener drives updates: marker commands, undo/redo scope
' exits, page turns and document closes each re-read or close the registered forms. Dispose
' releases the listener and drops the application reference.
Imports System.Linq
Imports System.Windows.Forms
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib.Event
Imports Solrivel.Visco.Baseball

''' <summary>
''' Per-form state kept as the dictionary value; the inning stays the target of every play the form
''' submits, even after the user turns to another page.
''' </summary>
Friend Class BattingNaviFormControlData
    Public Property Inning As Inning
End Class
Friend Class BattingNaviFormController
    Implements IDisposable
    Private _visApp As Microsoft.Office.Interop.Visio.Application
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to its MarkerEvent, ExitScope,
    ''' WindowTurnedToPage and BeforeDocumentClose events.
    ''' </summary>
    Private WithEvents _visAppEventListener As VisAppEventListener
    ''' <summary>
    ''' Keyed by the form instance; Play and savePlayerFormSetting look a form up by indexer, which
    ''' throws if the form is not registered.
    ''' </summary>
    Private _forms As New Dictionary(Of BatterForm2, BattingNaviFormControlData)
    Public Sub New(ByVal visApp As Microsoft.Office.Interop.Visio.Application)
        Me._visApp = visApp
        Me._visAppEventListener = New VisAppEventListener(Me._visApp)
        ' Each event code is formed by adding the event flag to the object flag: app marker
        ' events, code scope exits, window page turns, and document deletion for
        ' BeforeDocumentClose.
        Me._visAppEventListener.SetEventListening(Microsoft.Office.Interop.Visio.VisEventCodes.visEvtApp + Microsoft.Office.Interop.Visio.VisEventCodes.visEvtMarker, True)
        Me._visAppEventListener.SetEventListening(Microsoft.Office.Interop.Visio.VisEventCodes.visEvtCodeExitScope, True)
        Me._visAppEventListener.SetEventListening(Microsoft.Office.Interop.Visio.VisEventCodes.visEvtCodeWinPageTurn, True)
        Me._visAppEventListener.SetEventListening(Microsoft.Office.Interop.Visio.VisEventCodes.visEvtDel + Microsoft.Office.Interop.Visio.VisEventCodes.visEvtDoc, True)
    End Sub
    ''' <summary>
    ''' True while at least one navigation form is registered.
    ''' </summary>
    Public ReadOnly Property IsShowDialog As Boolean
        Get
            If Me._forms.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' The play context and form setting are captured once here; later inning changes reach the
    ''' form only through reloadForm.
    ''' </summary>
    Public Sub AddForm(ByVal inning As Inning)
        Dim d As New ViscoDocument(inning.Shape.Document)

        Dim param As New BatterFormParam
        param.PlayContext = PlayContextHelper.GetPlayContext(inning)
        param.PlayerFormSetting = d.GetPlayerFormSetting
        Dim form As New BatterForm2(param)

        form.PlayAction = New Action(Of BatterForm2)(AddressOf Play)
        form.MemberChangedAction = New Action(Of BatterForm2)(AddressOf savePlayerFormSetting)
        ' Manual start position lets SetFormLocationToVisioCenter place the form after it is made
        ' a Visio child.
        form.StartPosition = FormStartPosition.Manual

        Dim data As New BattingNaviFormControlData
        data.Inning = inning


        ' Registered before Show so callbacks raised by the form can already find its data.
        Me._forms.Add(form, data)
        Globals.VisLib.WindowHelper.SetFormToVisioChild(form, Me._visApp)
        Globals.VisLib.WindowHelper.SetFormLocationToVisioCenter(form, Me._visApp)
        ' FormClosed is where the form is unregistered and disposed, both for user closes and for
        ' Close calls made by this class.
        AddHandler form.FormClosed, AddressOf form_closed
        form.Show()
    End Sub
    Private Sub form_closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim form As BatterForm2 = DirectCast(sender, BatterForm2)
        Me.RemoveForm(form)
    End Sub
    ''' <summary>
    ''' Removes the entry first, then detaches the Visio parenting before disposing the form.
    ''' </summary>
    Private Sub RemoveForm(ByVal form As BatterForm2)
        _forms.Remove(form)
        Globals.VisLib.WindowHelper.ResetFormToVisioChild(form)
        form.Dispose()
    End Sub
    Private Sub Play(ByVal form As BatterForm2)
        Dim data As BattingNaviFormControlData = _forms(form)

        ' All records go into one undo scope, so a single Undo reverts the whole batch; the
        ' Finally block ends the scope with commit True even if Operate throws.
        Dim id As Integer = Me._visApp.BeginUndoScope("スコア入力")
        Try
            PlayHelper.Operate(data.Inning, form.PlayRecords, form.Param.PlayContext, True, True)
            ' Records are cleared only after Operate returns; if it throws they stay on the form.
            form.PlayRecords.Clear()
        Finally
            Me._visApp.EndUndoScope(id, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the form's setting to the document that owns the form's inning, not to the active
    ''' document.
    ''' </summary>
    Private Sub savePlayerFormSetting(ByVal form As BatterForm2)
        Dim data As BattingNaviFormControlData = _forms(form)
        Dim d As New ViscoDocument(data.Inning.Shape.Document)


        d.SetPlayerFormSetting(form.Param.PlayerFormSetting)
    End Sub
    Private Sub reloadForms()
        Try
            ' A snapshot of the keys is iterated because reloadForm may close a form, and
            ' form_closed then removes it from _forms mid-loop.
            Dim forms As List(Of BatterForm2) = New List(Of BatterForm2)(_forms.Keys)
            For Each form As BatterForm2 In forms
                Me.reloadForm(form)
            Next
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads the play context from the inning; a form whose half-inning has ended or has no
    ''' initial batting order is closed, otherwise it takes the new context and redraws its labels.
    ''' </summary>
    Private Sub reloadForm(ByVal form As BatterForm2)
        Try
            Dim data As BattingNaviFormControlData = _forms(form)
            Dim pc As PlayContext = PlayContextHelper.GetPlayContext(data.Inning)
            ' Or does not short-circuit in VB, so pc.HalfInning is evaluated even when IsEnd is
            ' True.
            If pc.IsEnd Or pc.HalfInning.InitialBattingOrder = 0 Then
                ' もし権限の委譲で削除されたのであれば、閉じる
                form.Close()
            Else
                'イニングが切れている場合とか
                'PlayContext式で２メソッド呼んでいる。
                form.Param.PlayContext = pc
                form.RefreshLabel()
            End If
        Catch ex As Exception
            ' Any failure while re-reading closes the form instead of reporting an error.
            form.Close()
        End Try
    End Sub

    Public Sub closeForms()
        Try
            ' Snapshot again, since each Close removes the form from _forms through form_closed.
            Dim forms As List(Of BatterForm2) = New List(Of BatterForm2)(_forms.Keys)
            For Each form As BatterForm2 In forms
                form.Close()
            Next
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub mAppEventListener_MarkerEvent(ByVal app As Microsoft.Office.Interop.Visio.Application, _
                                              ByVal SequenceNum As Integer, _
                                              ByVal ContextString As String) _
                                          Handles _visAppEventListener.MarkerEvent
        Try
            ' Only a valid context whose cmd is RefreshLabel or CloseBatterForm has an effect;
            ' other commands are ignored.
            Dim c As MarkerEventContext = Globals.VisLib.MarkerEventContextManager.ContextFromString(ContextString)
            If c.IsValid Then
                Dim cmd As String = c.GetValue("cmd")
                If cmd = "RefreshLabel" Then
                    Me.reloadForms()
                ElseIf cmd = "CloseBatterForm" Then
                    Me.closeForms()
                End If
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub mAppEventListener_ExitScope(ByVal app As Microsoft.Office.Interop.Visio.Application, _
                                            ByVal ScopeID As Integer, _
                                            ByVal Description As String, _
                                            ByRef ErrOrCancelled As Boolean) _
                                        Handles _visAppEventListener.ExitScope
        Try
            ' ScopeID is compared against UI command codes; only undo and redo, single or
            ' multiple, trigger a reload, since they can change the inning under an open form.
            Select Case CType(ScopeID, Microsoft.Office.Interop.Visio.VisUICmds)
                Case Microsoft.Office.Interop.Visio.VisUICmds.visCmdEditUndo, Microsoft.Office.Interop.Visio.VisUICmds.visCmdEditUndoMultiple, _
                     Microsoft.Office.Interop.Visio.VisUICmds.visCmdEditRedo, Microsoft.Office.Interop.Visio.VisUICmds.visCmdEditRedoMultiple
                    Me.reloadForms()
            End Select
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub mAppEventListener_WindowTurnedToPage(ByVal Window As Microsoft.Office.Interop.Visio.Window) _
                                                           Handles _visAppEventListener.WindowTurnedToPage
        Try
            Dim sp As New ScorePage(Me._visApp.ActivePage)
            ' Turns to non-score pages are ignored.
            If sp.ScorePageType = ScorePageTypes.NotScorePage Then
                Exit Sub
            End If
            ' The notice appears at most once per turn: the first form whose half-inning differs
            ' from the page's IsFirst flag (page IsFirst True, form IsTop False) shows it and the
            ' loop exits.
            For Each form As BatterForm2 In Me._forms.Keys
                If sp.IsFirst = form.Param.PlayContext.HalfInning.IsTop Then
                    Continue For
                End If
                MessageBox.Show( _
                    "ページを切り替えても、打席ナビでの入力は元のページに対して行われます。ご注意ください。", "Visco for Baseball", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information _
                    )
                Exit Sub
            Next
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub
    Private Sub mAppEventListener_BeforeDocumentClose(ByVal doc As Microsoft.Office.Interop.Visio.Document) Handles _visAppEventListener.BeforeDocumentClose
        Dim data As BattingNaviFormControlData
        Try
            ' Closes only forms whose inning lives in the closing document; the snapshot keeps
            ' _forms from changing under the loop.
            Dim forms As List(Of BatterForm2) = New List(Of BatterForm2)(_forms.Keys)
            For Each form As BatterForm2 In forms
                data = _forms(form)
                If data.Inning.Shape.Document Is doc Then
                    form.Close()
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ' 重複する呼び出しを検出するには
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposeManagedObject runs only on the first Dispose(True); the flag is set in every
        ' case.
        If Not Me.disposedValue Then
            If disposing Then
                Call disposeManagedObject()
            End If
        End If
        Me.disposedValue = True
    End Sub
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' マネージ オブジェクトを解放する処理
    ''' </summary>
    Private Sub disposeManagedObject()
        ' _visApp is cleared in Finally even if disposing the listener throws; such exceptions are
        ' discarded.
        Try
            If Me._visAppEventListener IsNot Nothing Then
                Me._visAppEventListener.Dispose()
            End If
        Catch ex As Exception
        Finally
            Me._visApp = Nothing
        End Try
    End Sub

End Class
