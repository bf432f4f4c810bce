Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Class to simplify reading Begin/End line ends of Shape Object in Visio
''' </summary>
''' <remarks></remarks>
Public Class OneDEndPoints

    ''' <summary>
    ''' Held for the object's lifetime. Every getter and setter goes through this row, so values are
    ''' read from the shape when the method is called, not when the object was built.
    ''' </summary>
    Private MyVisioRow As Visio.Row

    ''' <summary>
    ''' constructor - get the Begin/End attributes of the shape
    ''' </summary>
    ''' <param name="visShape"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef visShape As Visio.Shape)
        ' Only 1-D shapes such as connector lines keep their begin and end points in this row. The
        ' row is looked up once here and reused by every member.
        MyVisioRow = visShape.Section(Visio.VisSectionIndices.visSectionObject).Row(Visio.VisRowIndices.visRowXForm1D)
    End Sub

    ''' <summary>
    ''' Get the Visio results for the Beginpoint X
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetBeginXResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginX)

        ' Without a unit code, GetCellResult decides the unit of the number. Pass a unit code when
        ' the caller needs a fixed unit.
        GetBeginXResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio results for the Beginpoint X
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetBeginXResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginX)

        ' The result is converted to the given unit. A begin point one inch from the origin reads
        ' as 25.4 with visMillimeters.
        GetBeginXResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the Beginpoint X
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetBeginXFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginX)

        ' Returns the formula text rather than the evaluated number, so a point driven by a
        ' reference reads as that expression.
        GetBeginXFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the BeginpointX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetBeginX(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginX)

        ' Moves only the begin point while the end point stays put, so the line changes length and
        ' angle.
        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the BeginpointX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetBeginX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginX)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the BeginpointX to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetBeginX(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginX)

        ' The string is parsed as a formula, not shown as text. A reference expression makes the
        ' point follow the referenced cell.
        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the BeginpointY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetBeginYResult() As Double
        Dim myCell As Visio.Cell

        ' Position 1 of the 1-D row, which is BeginY.
        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginY)

        GetBeginYResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the BeginpointY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetBeginYResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginY)

        GetBeginYResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the BeginpointY
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetBeginYFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginY)

        GetBeginYFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the BeginpointY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetBeginY(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginY)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the BeginpointY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetBeginY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginY)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the BeginpointY to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetBeginY(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DBeginY)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the EndpointX
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetEndXResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndX)

        GetEndXResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the EndpointX
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetEndXResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndX)

        GetEndXResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the EndpointX
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetEndXFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndX)

        GetEndXFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the EndpointX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetEndX(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndX)

        ' Moves only the end point while the begin point stays put.
        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the EndpointX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetEndX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndX)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the EndpointX to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetEndX(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndX)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the EndpointY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetEndYResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndY)

        GetEndYResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the EndpointY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetEndYResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndY)

        GetEndYResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the EndpointY
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetEndYFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndY)

        GetEndYFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the EndpointY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetEndY(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndY)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the EndpointY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetEndY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndY)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the EndpointY to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetEndY(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.vis1DEndY)

        SetCellFormula(myCell, value)
    End Sub

End Class
