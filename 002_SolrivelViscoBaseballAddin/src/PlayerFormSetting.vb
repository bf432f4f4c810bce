''' <summary>
''' Settings shared by player forms: whether the teams are switched, whether DH can be chosen, and a
''' player info CSV path.
''' </summary>
Friend Class PlayerFormSetting
    Public Property TeamIsSwitched As Boolean
    Public Property DHSelectable As Boolean
    Public Property PlayerInfoCsvPath As String
End Class
