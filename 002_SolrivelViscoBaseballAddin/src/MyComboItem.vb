''' <summary>
''' Pairs a value of any type with a display label, so code that shows items through ToString
''' displays the label.
''' </summary>
Friend Class MyComboItem(Of T)

    Public Property Value As T

    Public Property Label As String

    Public Sub New(ByVal value As T, ByVal label As String)
        Me.Value = value
        Me.Label = label
    End Sub

    ''' <summary>
    ''' Returns Nothing when Label was passed as Nothing or later cleared.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Label
    End Function
End Class
