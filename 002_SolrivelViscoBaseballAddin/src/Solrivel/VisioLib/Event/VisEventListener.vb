' Provides the shared plumbing for Visio event sinks. It holds the wrapped Visio object and a
' table of active Visio.Event subscriptions keyed by event code. Derived classes supply the
' dispatch and subscription logic, and Dispose deletes every subscription.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop


Namespace Solrivel.VisioLib.Event
    ' Base class for handling events
    Public MustInherit Class VisEventListener

        Implements IDisposable, Microsoft.Office.Interop.Visio.IVisEventProc

        Protected mVisObject As Object
        ''' <summary>
        ''' Derived classes fill this in SetEventListening, keying each Visio.Event by its Short
        ''' event code.
        ''' </summary>
        Protected mEvents As Hashtable
        Private mDisposed As Boolean

        Friend Enum VisEventCode As Short
            visEvtAdd = -32768
        End Enum


        Public Sub New(ByVal visObject As Object)

            mVisObject = visObject
            mDisposed = False
            mEvents = New Hashtable

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            Dispose(True)
            GC.SuppressFinalize(Me)

        End Sub


        Private Sub Dispose(ByVal disposing As Boolean)

            Dim visEvent As Visio.Event

            If mDisposed = False Then

                If disposing = True Then

                    ' Deleting each Visio.Event ends its notifications. A second Dispose call
                    ' skips this loop because mDisposed is already True.
                    For Each visEvent In mEvents.Values

                        visEvent.Delete()

                    Next

                    mEvents.Clear()

                End If

            End If

            mDisposed = True

        End Sub

        Friend ReadOnly Property Events() As Hashtable

            Get

                Return mEvents

            End Get

        End Property


        Protected MustOverride Function VisEventProc(ByVal nEventCode As Short, ByVal pSourceObj As Object, ByVal nEventID As Integer, ByVal nEventSeqNum As Integer, ByVal pSubjectObj As Object, ByVal vMoreInfo As Object) As Object Implements Visio.IVisEventProc.VisEventProc

        Friend MustOverride Sub SetEventListening(ByVal eventCode As Short, ByVal isListening As Boolean)

    End Class
End Namespace
