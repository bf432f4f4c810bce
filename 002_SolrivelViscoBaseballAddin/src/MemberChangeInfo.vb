''' <summary>
''' Holds one list of changing members for each of two teams, read through the default indexer with
''' index 0 or 1; both lists exist from construction.
''' </summary>
Friend Class MemberChangeInfo
    Private _lists As List(Of Baseball.ChangingMember)()
    Default Public ReadOnly Property ChangingMembers(ByVal teamIndex As Integer) As List(Of Baseball.ChangingMember)
        Get
            ChangingMembers = _lists(teamIndex)
        End Get
    End Property

    Public Sub New()
        ReDim _lists(1)
        Dim i As Integer
        For i = 0 To 1
            _lists(i) = New List(Of Baseball.ChangingMember)
        Next
    End Sub
End Class
