Imports Microsoft.Office.Interop.Visio

''' <summary>
''' Represents the text field properties of a shape.
''' </summary>
Public Class TextFields

    ' Private data elements
    Private MyVisioRow As Row

    ''' <summary>
    ''' Creates a new object based on the first row of the Text Fields section on the passed shape.
    ''' A text field is added to the shape when the row does not exist yet.
    ''' </summary>
    ''' <param name="visShape">The shape to use as the source of the Text Fields section to use.</param>
    Public Sub New(ByRef visShape As Shape)
        ' A third argument of 0 lets a row inherited from a master count as existing. Only a shape
        ' with no field row at all gets a new field here.
        If Not visShape.RowExists(VisSectionIndices.visSectionTextField, VisRowIndices.visRowField, VisExistsFlags.visExistsAnywhere) Then
            ' Adding a field is what creates the Text Fields row. Without it, the Row lookup below
            ' has no row to return. This also writes into the shape's text, so constructing the
            ' object is not read-only.
            visShape.Characters.AddCustomField("", 0)
        End If
        ' The row is looked up once and kept. Every accessor acts on this first field row only,
        ' and any further field rows on the shape cannot be reached through this object.
        MyVisioRow = visShape.Section(VisSectionIndices.visSectionTextField).Row(VisRowIndices.visRowField)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the Value cell.
    ''' </summary>
    ''' <returns>A double containing the Value cell result.</returns>
    Public Function GetValueResult() As Double
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldCell))
    End Function

    ''' <summary>
    ''' Retrieves the text or the formula of the Value cell.
    ''' NOTE: Set valueIsText to False to retrieve the formula instead of the text.
    ''' </summary>
    ''' <returns>A string containing the Value cell text or formula.</returns>
    Public Function GetValueFormula(Optional ByVal valueIsText As Boolean = True) As String
        ' With the default argument this returns the displayed text, not the formula, despite the
        ' method name. Pass False to get the formula.
        If valueIsText = True Then
            Return GetCellText(MyVisioRow.Cell(VisCellIndices.visFieldCell))
        Else
            Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldCell))
        End If
    End Function

    ''' <summary>
    ''' Sets the value of the Value cell.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the Value cell.</param>
    Public Sub SetValue(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldCell), value)
    End Sub

    ''' <summary>
    ''' Sets the text or the formula of the Value cell.
    ''' NOTE: Set valueIsText to False to assign a formula instead of text.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the Value cell.</param>
    Public Sub SetValue(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        ' A String argument always picks this overload, not the Double one. By default that string
        ' goes down the text path, so pass False to write it as a formula instead.
        If valueIsText = True Then
            SetCellText(MyVisioRow.Cell(VisCellIndices.visFieldCell), value)
        Else
            SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldCell), value)
        End If
    End Sub

    ''' <summary>
    ''' Retrieves the value of the Format cell.
    ''' </summary>
    ''' <returns>A double containing the Format cell result.</returns>
    Public Function GetFormatResult() As Double
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldFormat))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the Format cell.
    ''' </summary>
    ''' <returns>A string containing the Format cell formula.</returns>
    Public Function GetFormatFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldFormat))
    End Function

    ''' <summary>
    ''' Sets the Format cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the Format cell.</param>
    Public Sub SetFormat(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldFormat), value)
    End Sub

    ''' <summary>
    ''' Sets the Format cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the Format cell.</param>
    Public Sub SetFormat(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldFormat), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the Calendar cell.
    ''' </summary>
    ''' <returns>A byte containing the Calendar cell result.</returns>
    Public Function GetCalendarResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255. A Calendar cell
        ' holding anything else cannot come back unchanged here, so read the formula instead.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldCalendar))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the Calendar cell.
    ''' </summary>
    ''' <returns>A string containing the Calendar cell formula.</returns>
    Public Function GetCalendarFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldCalendar))
    End Function

    ''' <summary>
    ''' Sets the Calendar cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">A byte containing the value to assign to the Calendar cell.</param>
    Public Sub SetCalendar(ByVal value As Byte)
        ' Only values from 0 to 255 can be written through this overload. Any other value needs
        ' the String overload.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldCalendar), value)
    End Sub

    ''' <summary>
    ''' Sets the Calendar cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the Calendar cell.</param>
    Public Sub SetCalendar(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldCalendar), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ObjectKind cell.
    ''' </summary>
    ''' <returns>A byte containing the ObjectKind cell result.</returns>
    Public Function GetObjectKindResult() As Byte
        ' The same Byte limit applies: only whole results from 0 to 255 fit.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldObjectKind))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ObjectKind cell.
    ''' </summary>
    ''' <returns>A string containing the ObjectKind cell formula.</returns>
    Public Function GetObjectKindFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldObjectKind))
    End Function

    ''' <summary>
    ''' Sets the ObjectKind cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">A byte containing the value to assign to the ObjectKind cell.</param>
    Public Sub SetObjectKind(ByVal value As Byte)
        ' Only values from 0 to 255 can be written this way. Use the String overload for anything
        ' else.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFieldObjectKind), value)
    End Sub

    ''' <summary>
    ''' Sets the ObjectKind cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ObjectKind cell.</param>
    Public Sub SetObjectKind(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFieldObjectKind), value)
    End Sub

End Class
