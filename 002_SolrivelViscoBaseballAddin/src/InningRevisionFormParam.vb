''' <summary>
''' Carries a play context, its play records, player form settings and a default batting slot to
''' preselect.
''' </summary>
Friend Class InningRevisionFormParam
    Public Property PlayContext As Baseball.PlayContext
    Public Property Records As List(Of Baseball.PlayRecord)
    Public Property DefaultSelection As TargetBattingOrder
    Public Property PlayerFormSetting As PlayerFormSetting

End Class

''' <summary>
''' Names one batting slot by BattingOrder and RoundedCount, used as DefaultSelection.
''' </summary>
Friend Class TargetBattingOrder
    Public Property BattingOrder As Integer
    Public Property RoundedCount As Integer
End Class
