''' <summary>
''' Carries AdvNum together with a run context as input to a form.
''' </summary>
Friend Class AutoAdvanceFormParam
    Public Property AdvNum As Integer
    Public Property RunContext As Baseball.RunContext

End Class
