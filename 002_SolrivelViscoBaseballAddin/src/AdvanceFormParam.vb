''' <summary>
''' Carries the base count, a default batting order and a first-play flag as input to a form.
''' </summary>
Friend Class AdvanceFormParam
    Public Property NumOfBase As Integer
    Public Property DefaultBattingOrder As Integer
    Public Property IsFirstPlay As Boolean
End Class
