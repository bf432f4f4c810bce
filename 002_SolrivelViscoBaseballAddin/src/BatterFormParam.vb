''' <summary>
''' Bundles a play context, player form settings and optional play records to replace; the records
''' default to Nothing.
''' </summary>
Friend Class BatterFormParam
    Public Property PlayContext As Baseball.PlayContext
    Public Property PlayerFormSetting As PlayerFormSetting
    Public Property ReplacePlayRecors As List(Of Baseball.PlayRecord) = Nothing
End Class
