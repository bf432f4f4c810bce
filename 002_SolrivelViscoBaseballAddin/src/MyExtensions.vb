Imports System.Runtime.CompilerServices

Friend Module MyExtensions
    ''' <summary>
    ''' On an empty list it returns the default of T instead of throwing: Nothing for reference
    ''' types, 0 for Integer.
    ''' </summary>
    <Extension()> _
    Friend Function LastItem(Of T)(ByVal list As List(Of T)) As T
        If list.Count = 0 Then
            Return Nothing
        End If
        Return list.Item(list.Count - 1)
    End Function

    ''' <summary>
    ''' For value types T the check is always true, so every item is added.
    ''' </summary>
    <Extension()> _
    Friend Sub AddIfNotNull(Of T)(ByVal list As List(Of T), ByVal item As T)
        If item IsNot Nothing Then
            list.Add(item)
        End If
    End Sub
End Module
