''' <summary>
''' Bundles what a player form needs: settings, member change mode, team side, batting order,
''' default selection and player lists.
''' </summary>
Friend Class PlayerFormParam
    Public Property Setting As PlayerFormSetting
    Public Property Mode As Baseball.MemberChangeMode
    Public Property IsScored As Boolean
    Public Property IsTop As Boolean
    Public Property BattingOrder As Integer
    Public Property DefaultSelectOrder As Integer
    Public Property PlayerLists As Baseball.PlayerLists
End Class
