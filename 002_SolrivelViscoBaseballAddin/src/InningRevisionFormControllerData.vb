' Holds an Inning and its InningRevisionFormParam as two settable properties.
Imports Solrivel.Visco.Baseball

Friend Class InningRevisionFormControllerData
    Public Property Inning As Inning
    Public Property param As InningRevisionFormParam
End Class
