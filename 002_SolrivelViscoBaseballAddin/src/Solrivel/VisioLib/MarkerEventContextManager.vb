' Builds MarkerEventContext objects for one Visio application and solution ID. CreateContext gives
' a new context with the ID stored under the "sid" key, and ContextFromString parses a context
' string back into a context.
Namespace Solrivel.VisioLib
  ''' <summary>Provides To Marker Event SolutionID To Marker Event Context(V1.4) </summary>
  Friend Class MarkerEventContextManager
    Protected Const KEY_SID As String = "sid"

    Protected mSolutionID As String
    Protected mVisApp As Microsoft.Office.Interop.Visio.Application


    Public Sub New(visApp As Microsoft.Office.Interop.Visio.Application, sid As String)
      If visApp Is Nothing Then Throw New ArgumentNullException("visApp")
      If sid Is Nothing Then Throw New ArgumentNullException(KEY_SID)

      mVisApp = visApp
      mSolutionID = sid
    End Sub


    Public Overridable ReadOnly Property SolutionID As String
      Get
        Return mSolutionID
      End Get
    End Property

    ''' <summary>Creates MarkerEventContext And embed Solution ID</summary>
    Public Overridable Function CreateContext() As MarkerEventContext
      Dim result As New MarkerEventContext(mVisApp, mSolutionID)
      result.SetValue(KEY_SID, mSolutionID)

      Return result
    End Function

    Public Overridable Function ContextFromString(contextString As String) As MarkerEventContext
      Dim result As New MarkerEventContext(mVisApp, mSolutionID)

      ' The string is parsed only when it contains "/sid=<id> " with a trailing space. For
      ' example, ID "A1" needs "/sid=A1 ". Any other string, including null or empty, yields an
      ' unparsed context, so strings carrying another solution's ID are not loaded.
      If (String.IsNullOrEmpty(contextString) OrElse Not contextString.Contains(String.Format("/{0}={1} ", KEY_SID, mSolutionID))) Then
        Return result
      End If

      result.InitializeParameters(contextString)
      Return result
    End Function

  End Class

End Namespace
