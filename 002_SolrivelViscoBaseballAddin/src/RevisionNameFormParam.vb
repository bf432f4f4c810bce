''' <summary>
''' Holds the players for a name revision form; the list starts empty rather than Nothing.
''' </summary>
Friend Class RevisionNameFormParam
    Public Property Players As New List(Of Baseball.Player)

End Class
