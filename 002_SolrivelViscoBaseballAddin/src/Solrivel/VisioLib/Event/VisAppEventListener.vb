' Receives Visio application-level notifications through IVisEventProc and re-raises each one as a
' typed .NET event. SetEventListening subscribes or unsubscribes one event code at a time by
' advising this object on the application's EventList. It keeps the resulting Visio.Event in the
' mEvents table, which the base class shares and later deletes on Dispose. When Visio calls
' VisEventProc, a Select Case on the code casts the source or subject object to the matching Visio
' type and raises the event. For the query, ExitScope and mouse cases, handlers get a ByRef flag
' whose final value is returned to Visio, and the other cases return Nothing.
Imports Microsoft.Office.Interop

Namespace Solrivel.VisioLib.Event
    Public Class VisAppEventListener

        Inherits VisEventListener

        ''' <summary>
        ''' The base class keeps this application as mVisObject, and SetEventListening later casts
        ''' it back to Visio.Application to reach its EventList.
        ''' </summary>
        Public Sub New(ByVal visApp As Visio.Application)
            MyBase.New(visApp)
        End Sub

        'This just handles calling the approperate event, it doesn't provide any additional functionality
        Protected Overrides Function VisEventProc(ByVal nEventCode As Short, ByVal pSourceObj As Object, ByVal nEventID As Integer, ByVal nEventSeqNum As Integer, ByVal pSubjectObj As Object, ByVal vMoreInfo As Object) As Object

            ' Starts False, so when no handler is attached or none changes it, the query and mouse
            ' cases report False back to Visio.
            Dim boolArg As Boolean = False

            Try
                ' Visio calls this for every code advised in SetEventListening. Codes in the enum
                ' with no Case here, such as KeyDown, KeyUp and KeyPress, fall through to Return
                ' Nothing.
                Select Case nEventCode

                    Case VisEventCode.MarkerEvent

                        ' For a marker the source object is the application itself, and the
                        ' context string handed to handlers is whatever app(0) returns.
                        Dim app As Visio.Application = CType(pSourceObj, Visio.Application)
                        Dim strArg As String = app(0)
                        RaiseEvent MarkerEvent(app, nEventSeqNum, strArg)
                        Exit Select

                    Case VisEventCode.ExitScope

                        ' pSubjectObj is a Visio::Application object
                        ' vMoreInfo is a string "nScopeID; nErrorNum; bstrDescription"
                        ' The scope ID is unique to that occurrence of the macro.
                        ' The error number is zero if there is no error.
                        Dim s As String = vMoreInfo.ToString()
                        ' Worked example: "7;0;Done" splits into "7", "0" and "Done", giving scope
                        ' 7, flag False and description "Done". A string with fewer than three
                        ' fields throws IndexOutOfRangeException at args(2). If the description
                        ' itself contains semicolons, only the text before the first of them lands
                        ' in args(2).
                        Dim args As String() = s.Split(";"c)
                        ' Convert.ToInt32 throws FormatException if the first or second field
                        ' is not numeric.
                        Dim nScopeID As Integer = Convert.ToInt32(args(0))
                        Dim description As String = args(2)

                        ' A nonzero error number tells the handler that the scope failed or was
                        ' cancelled. The handler can change the ByRef flag, and whatever it leaves
                        ' there goes back to Visio as the return value.
                        boolArg = Convert.ToInt32(args(1)) <> 0
                        ' Unlike the QueryCancel cases, the flag handed to handlers starts from
                        ' the parsed error state rather than from False.
                        RaiseEvent ExitScope(CType(pSubjectObj, Visio.Application), nScopeID, description, boolArg)
                        Return boolArg

                    ' Connection events pass on only the Connects object, and the source object
                    ' and extra info argument are not used.
                    Case VisEventCode.ConnectionAdded

                        ' pSubjectObj is a Visio::Connects object
                        RaiseEvent ConnectionAdded(CType(pSubjectObj, Visio.Connects))
                        Exit Select

                    Case VisEventCode.ConnectionDeleted

                        ' pSubjectObj is a Visio::Connects object
                        RaiseEvent ConnectionDeleted(CType(pSubjectObj, Visio.Connects))
                        Exit Select

                    Case VisEventCode.NoEventPending

                        ' psourceObj is a Visio::Application object
                        RaiseEvent NoEventPending(CType(pSourceObj, Visio.Application))
                        Exit Select

                    Case VisEventCode.VisioIsIdle

                        ' psourceObj is a Visio::Application object
                        RaiseEvent VisioIsIdle(CType(pSourceObj, Visio.Application))
                        Exit Select

                    Case VisEventCode.QueryCancelQuit

                        ' pSourceObj is a Visio::Application object
                        boolArg = False
                        ' When several handlers are attached, they share this one ByRef variable
                        ' in turn, so a later handler sees and can overwrite an earlier one's
                        ' choice. The value left at the end is returned to Visio, and True asks it
                        ' to cancel the quit.
                        RaiseEvent QueryCancelQuit(CType(pSourceObj, Visio.Application), boolArg)
                        Return boolArg

                    Case VisEventCode.BeforeWindowClose

                        ' pSubjectObj is a Visio::Window object
                        RaiseEvent BeforeWindowClose(CType(pSubjectObj, Visio.Window))
                        Exit Select

                    Case VisEventCode.QueryCancelWindowClose

                        ' pSubjectObj is a Visio::Window object
                        boolArg = False
                        ' Same pattern as QueryCancelQuit: the returned flag tells Visio whether
                        ' to cancel closing this window.
                        RaiseEvent QueryCancelWindowClose(CType(pSubjectObj, Visio.Window), boolArg)
                        Return boolArg

                    Case VisEventCode.WindowCloseCanceled

                        ' pSubjectObj is a Visio::Window object
                        RaiseEvent WindowCloseCanceled(CType(pSubjectObj, Visio.Window))
                        Exit Select

                    Case VisEventCode.WindowOpened

                        ' pSubjectObj is a Visio::Window object
                        RaiseEvent WindowOpened(CType(pSubjectObj, Visio.Window))
                        Exit Select

                    Case VisEventCode.WindowActivated

                        ' pSubjectObj is a Visio::Window object
                        RaiseEvent WindowActivated(CType(pSubjectObj, Visio.Window))
                        Exit Select

                    Case VisEventCode.WindowTurnedToPage

                        ' pSubjectObj is a Visio::Window object
                        RaiseEvent WindowTurnedToPage(CType(pSubjectObj, Visio.Window))
                        Exit Select

                    Case VisEventCode.SelectionChanged

                        ' pSubjectObj is a Visio::Window object
                        RaiseEvent SelectionChanged(CType(pSubjectObj, Visio.Window))
                        Exit Select

                    Case VisEventCode.MouseMove

                        ' pSubjectObj is a Visio::MouseEvent object
                        Dim vme As Visio.MouseEvent = CType(pSubjectObj, Visio.MouseEvent)
                        boolArg = False
                        ' A CancelDefault left True by a handler goes back to Visio as the result,
                        ' which suppresses Visio's own handling of the mouse action.
                        RaiseEvent MouseMove(vme.Button, vme.KeyButtonState, vme.x, vme.y, vme.Window, boolArg)
                        Return boolArg

                    Case VisEventCode.MouseDown

                        ' pSubjectObj is a Visio::MouseEvent object
                        Dim vme As Visio.MouseEvent = CType(pSubjectObj, Visio.MouseEvent)
                        boolArg = False
                        RaiseEvent MouseDown(vme.Button, vme.KeyButtonState, vme.x, vme.y, vme.Window, boolArg)
                        Return boolArg

                    Case VisEventCode.MouseUp

                        ' pSubjectObj is a Visio::MouseEvent object
                        Dim vme As Visio.MouseEvent = CType(pSubjectObj, Visio.MouseEvent)
                        boolArg = False
                        RaiseEvent MouseUp(vme.Button, vme.KeyButtonState, vme.x, vme.y, vme.Window, boolArg)
                        Return boolArg

                    Case VisEventCode.SelectionAdded

                        ' pSubjectObj is a Visio::Selection object
                        RaiseEvent SelectionAdded(CType(pSubjectObj, Visio.Selection))
                        Exit Select

                    Case VisEventCode.BeforeDocumentClose

                        ' pSubjectObj is a Visio::Document object
                        RaiseEvent BeforeDocumentClose(CType(pSubjectObj, Visio.Document))
                        Exit Select

                    Case VisEventCode.DocumentCloseCanceled

                        ' pSubjectObj is a Visio::Document object
                        RaiseEvent DocumentCloseCanceled(CType(pSubjectObj, Visio.Document))
                        Exit Select

                    Case VisEventCode.DocumentCreated

                        ' pSubjectObj is a Visio::Document object
                        RaiseEvent DocumentCreated(CType(pSubjectObj, Visio.Document))
                        Exit Select

                    Case VisEventCode.DocumentOpened

                        ' pSubjectObj is a Visio::Document object
                        RaiseEvent DocumentOpened(CType(pSubjectObj, Visio.Document))
                        Exit Select

                    Case VisEventCode.QueryCancelDocumentClose

                        ' pSubjectObj is a Visio::Document object
                        boolArg = False
                        ' The document close is cancelled when the flag comes back True, and
                        ' leaving it False lets the close go ahead.
                        RaiseEvent QueryCancelDocumentClose(CType(pSubjectObj, Visio.Document), boolArg)
                        Return boolArg

                    Case VisEventCode.CellChanged

                        ' pSubjectObj is a Visio::Cell object
                        RaiseEvent CellChanged(CType(pSubjectObj, Visio.Cell))
                        Exit Select

                End Select
            Catch ex As Exception

                ' Any exception from a cast, from the ExitScope parsing or from a handler leaves
                ' this method and goes back to the COM caller in Visio.
                Throw ex

            End Try

            ' Reached by every case that uses Exit Select and by codes with no matching Case, so
            ' Visio receives Nothing as the result.
            Return Nothing

        End Function

        ''' <summary>
        ''' These delegates fix each event's signature. Because every delegate is a Sub, the ByRef
        ''' Boolean parameters are the only way a handler can send an answer back to Visio.
        ''' </summary>
        Friend Delegate Sub MarkerEventEventHandler(ByVal app As Visio.Application, ByVal SequenceNum As Integer, ByVal ContextString As String)
        Friend Delegate Sub ExitScopeEventHandler(ByVal app As Visio.Application, ByVal nScopeID As Integer, ByVal bstrDescription As String, ByRef bErrOrCancelled As Boolean)
        Friend Delegate Sub ConnectionAddedEventHandler(ByVal Connects As Visio.Connects)
        Friend Delegate Sub ConnectionDeletedEventHandler(ByVal Connects As Visio.Connects)
        Friend Delegate Sub NoEventPendingEventHandler(ByVal app As Visio.Application)
        Friend Delegate Sub VisioIsIdleEventHandler(ByVal app As Visio.Application)
        Friend Delegate Sub QueryCancelQuitEventHandler(ByVal app As Visio.Application, ByRef Cancel As Boolean)
        Friend Delegate Sub BeforeWindowCloseEventHandler(ByVal Window As Visio.Window)
        Friend Delegate Sub QueryCancelWindowCloseEventHandler(ByVal Window As Visio.Window, ByRef Cancel As Boolean)
        Friend Delegate Sub WindowCloseCanceledEventHandler(ByVal Window As Visio.Window)
        Friend Delegate Sub WindowOpenedEventHandler(ByVal Window As Visio.Window)
        Friend Delegate Sub WindowActivatedEventHandler(ByVal window As Visio.Window)
        Friend Delegate Sub WindowTurnedToPageEventHandler(ByVal window As Visio.Window)
        Friend Delegate Sub SelectionChangedEventHandler(ByVal window As Visio.Window)
        Friend Delegate Sub MouseMoveEventHandler(ByVal Button As Integer, ByVal KeyButtonState As Integer, ByVal x As Double, ByVal y As Double, ByVal window As Visio.Window, ByRef CancelDefault As Boolean)
        Friend Delegate Sub MouseDownEventHandler(ByVal Button As Integer, ByVal KeyButtonState As Integer, ByVal x As Double, ByVal y As Double, ByVal window As Visio.Window, ByRef CancelDefault As Boolean)
        Friend Delegate Sub MouseUpEventHandler(ByVal Button As Integer, ByVal KeyButtonState As Integer, ByVal x As Double, ByVal y As Double, ByVal window As Visio.Window, ByRef CancelDefault As Boolean)
        Friend Delegate Sub SelectionAddedEventHandler(ByVal selection As Visio.Selection)
        Friend Delegate Sub BeforeDocumentCloseEventHandler(ByVal doc As Visio.Document)
        Friend Delegate Sub DocumentCloseCanceledEventHandler(ByVal doc As Visio.Document)
        Friend Delegate Sub DocumentCreatedEventHandler(ByVal doc As Visio.Document)
        Friend Delegate Sub DocumentOpenedEventHandler(ByVal doc As Visio.Document)
        Friend Delegate Sub QueryCancelDocumentCloseEventHandler(ByVal doc As Visio.Document, ByRef Cancel As Boolean)
        Friend Delegate Sub CellChangedEventHandler(ByVal Cell As Visio.Cell)


        ''' <summary>
        ''' All events are Friend, so only code in this assembly can add handlers. An event fires
        ''' only after SetEventListening has advised its code on the application.
        ''' </summary>
        Friend Shadows Event MarkerEvent As MarkerEventEventHandler
        Friend Shadows Event BeforeWindowClose As BeforeWindowCloseEventHandler
        Friend Shadows Event ExitScope As ExitScopeEventHandler
        Friend Shadows Event ConnectionAdded As ConnectionAddedEventHandler
        Friend Shadows Event ConnectionDeleted As ConnectionDeletedEventHandler
        Friend Shadows Event NoEventPending As NoEventPendingEventHandler
        Friend Shadows Event VisioIsIdle As VisioIsIdleEventHandler
        Friend Shadows Event QueryCancelQuit As QueryCancelQuitEventHandler
        Friend Shadows Event QueryCancelWindowClose As QueryCancelWindowCloseEventHandler
        Friend Shadows Event WindowCloseCanceled As WindowCloseCanceledEventHandler
        Friend Shadows Event WindowOpened As WindowOpenedEventHandler
        Friend Shadows Event WindowActivated As WindowActivatedEventHandler
        Friend Shadows Event WindowTurnedToPage As WindowTurnedToPageEventHandler
        Friend Shadows Event SelectionChanged As SelectionChangedEventHandler
        Friend Shadows Event MouseMove As MouseMoveEventHandler
        Friend Shadows Event MouseDown As MouseDownEventHandler
        Friend Shadows Event MouseUp As MouseUpEventHandler
        Friend Shadows Event SelectionAdded As SelectionAddedEventHandler
        Friend Shadows Event BeforeDocumentClose As BeforeDocumentCloseEventHandler
        Friend Shadows Event DocumentCreated As DocumentCreatedEventHandler
        Friend Shadows Event DocumentCloseCanceled As DocumentCloseCanceledEventHandler
        Friend Shadows Event DocumentOpened As DocumentOpenedEventHandler
        Friend Shadows Event QueryCancelDocumentClose As QueryCancelDocumentCloseEventHandler
        Friend Shadows Event CellChanged As CellChangedEventHandler

        ''' <summary>
        ''' Shadows hides the base class's VisEventCode, which holds only visEvtAdd, so within this
        ''' class the name refers to this list. These Short values are what SetEventListening passes
        ''' to AddAdvise and what VisEventProc matches on.
        ''' </summary>
        Friend Shadows Enum VisEventCode As Short
            MarkerEvent = 4352
            ExitScope = 203
            ConnectionAdded = -32512
            ConnectionDeleted = 16640
            NoEventPending = 4608
            VisioIsIdle = 5120
            QueryCancelQuit = 204
            BeforeWindowClose = 16385
            QueryCancelWindowClose = 706
            WindowCloseCanceled = 707
            WindowOpened = -32767
            WindowActivated = 4224
            WindowTurnedToPage = 704
            SelectionChanged = 701
            MouseMove = 710
            MouseDown = 709
            MouseUp = 711
            KeyDown = 712
            KeyUp = 714
            KeyPress = 713
            SelectionAdded = 902
            BeforeDocumentClose = 16386
            DocumentCreated = 1
            DocumentCloseCanceled = 10
            DocumentOpened = 2
            QueryCancelDocumentClose = 9
            CellChanged = 10240
        End Enum


        ''' <summary>
        ''' Calling this twice with the same code leaves exactly one subscription, and passing False
        ''' only removes any existing one, so the method serves as both subscribe and unsubscribe.
        ''' </summary>
        Friend Overrides Sub SetEventListening(ByVal eventCode As Short, ByVal isListening As Boolean)

            Dim evnt As Visio.Event

            If mEvents.Contains(eventCode) = True Then

                evnt = CType(mEvents(eventCode), Visio.Event)
                ' Deleting the old Visio.Event stops its notifications. Removing its entry keeps
                ' Hashtable.Add below from throwing ArgumentException on a duplicate key.
                evnt.Delete()
                mEvents.Remove(eventCode)

            End If

            If isListening = True Then

                ' AddAdvise registers this object as the sink, so Visio delivers notifications for
                ' the code to VisEventProc.
                evnt = CType(CType(mVisObject, Visio.Application).EventList, Visio.EventList).AddAdvise(eventCode, Me, "", "")
                ' Storing the returned Event under its code lets a later call here, or the base
                ' class's Dispose, find and delete it.
                mEvents.Add(eventCode, evnt)

            End If

        End Sub

    End Class
End Namespace
