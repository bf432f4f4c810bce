''' <summary>
''' Carries a batting order together with a run context as input to a form.
''' </summary>
Friend Class SODoublePlayFormParam
    Public Property BattingOrder As Integer
    Public Property RunContext As Baseball.RunContext

End Class
