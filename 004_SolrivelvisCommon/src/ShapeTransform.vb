Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Class to simplify reading Visio Shape Transform subsection
''' </summary>
''' <remarks></remarks>
Public Class ShapeTransform

    ''' <summary>
    ''' Held for the object's lifetime. All members read and write the shape's transform cells
    ''' through this row at call time.
    ''' </summary>
    Private MyVisioRow As Visio.Row

    ''' <summary>
    ''' constructor - get the transformation attributes of the shape
    ''' </summary>
    ''' <param name="visShape"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef visShape As Visio.Shape)
        ' The transform row holds pin, size, local pin, angle, flip and resize mode. Every member
        ' picks its cell from this one row.
        MyVisioRow = visShape.Section(Visio.VisSectionIndices.visSectionObject).Row(Visio.VisRowIndices.visRowXFormOut)
    End Sub

    ''' <summary>
    ''' Get the Visio results for the PinX
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetPinXResult() As Double
        Dim myCell As Visio.Cell

        ' PinX is the pin's position in the parent's coordinates (page or group). LocPinX is the
        ' same point measured inside the shape.
        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinX)

        ' Without a unit code, GetCellResult decides the unit of the number. Use the unit overload
        ' when a fixed unit matters.
        GetPinXResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio results for the PinX
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetPinXResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinX)

        GetPinXResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the PinX
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetPinXFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinX)

        ' Returns the formula text. A shape whose position is driven by a guard or reference shows
        ' that expression, not a number.
        GetPinXFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the PinX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetPinX(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinX)

        ' Changing PinX moves the whole shape, because the pin is anchored at PinX and the shape
        ' is laid out around it.
        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the PinX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetPinX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinX)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the PinX to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetPinX(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinX)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the PinY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetPinYResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinY)

        GetPinYResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the PinY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetPinYResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinY)

        GetPinYResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the PinY
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetPinYFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinY)

        GetPinYFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the PinY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetPinY(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinY)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the PinY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetPinY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinY)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the PinY to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetPinY(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormPinY)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the Width
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetWidthResult() As Double
        Dim myCell As Visio.Cell

        ' Width is in the shape's own coordinates, so rotation does not change it. A 2 by 1 shape
        ' turned 90 degrees still reads width 2.
        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormWidth)

        GetWidthResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the Width
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetWidthResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormWidth)

        GetWidthResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the Width
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetWidthFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormWidth)

        GetWidthFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the Width to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetWidth(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormWidth)

        ' The shape grows around its pin when LocPinX is a formula relative to Width. With PinX 5
        ' and LocPinX at half the width, setting the width from 2 to 4 moves the left edge from 4
        ' to 3.
        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the Width to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetWidth(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormWidth)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the Width to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetWidth(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormWidth)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the Height
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetHeightResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormHeight)

        GetHeightResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the Height
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetHeightResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormHeight)

        GetHeightResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the Height
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetHeightFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormHeight)

        GetHeightFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the Height to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeight(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormHeight)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the Height to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeight(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormHeight)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the Height to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeight(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormHeight)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the LocPinX
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetLocPinXResult() As Double
        Dim myCell As Visio.Cell

        ' LocPinX is measured from the shape's own left edge. At half the width, the shape is
        ' centred on PinX.
        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinX)

        GetLocPinXResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the LocPinX
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetLocPinXResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinX)

        GetLocPinXResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the LocPinX
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetLocPinXFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinX)

        GetLocPinXFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the LocPinX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetLocPinX(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinX)

        ' Changing LocPinX while PinX stays fixed moves the shape on the page. With width 2,
        ' changing LocPinX from 1 to 0 puts the left edge on PinX, which shifts the shape right by
        ' 1.
        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the LocPinX to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetLocPinX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinX)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the LocPinX to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetLocPinX(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinX)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the LocPinY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetLocPinYResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinY)

        GetLocPinYResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio result for the LocPinY
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetLocPinYResult(ByVal unitCode As VisUnitCodes) As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinY)

        GetLocPinYResult = GetCellResult(myCell, unitCode)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the LocPinY
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetLocPinYFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinY)

        GetLocPinYFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the LocPinY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetLocPinY(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinY)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the LocPinY to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetLocPinY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinY)

        SetCellResult(myCell, value, unitCode)
    End Sub

    ''' <summary>
    ''' Set the LocPinY to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetLocPinY(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormLocPinY)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the Angle
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Function GetAngleResult() As Double
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormAngle)

        ' Always read in degrees, so there is no unit overload. A quarter turn reads as 90, not
        ' 1.5708.
        GetAngleResult = GetCellResult(myCell, VisUnitCodes.visDegrees)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the Angle
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetAngleFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormAngle)

        GetAngleFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the Angle to a given resulting value
    ''' </summary>
    ''' <param name="value">double</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetAngle(ByVal value As Double)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormAngle)

        ' The value is taken as degrees. A caller passing radians, such as 1.5708, rotates the
        ' shape by only about 1.57 degrees.
        SetCellResult(myCell, value, VisUnitCodes.visDegrees)
    End Sub

    ''' <summary>
    ''' Set the Angle to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetAngle(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormAngle)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the FlipX
    ''' </summary>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Function GetFlipXResult() As Boolean
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipX)

        ' The result is narrowed to Boolean by VB conversion: zero reads as False and any other
        ' number as True.
        GetFlipXResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the FlipX
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetFlipXFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipX)

        GetFlipXFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the FlipX to a given result
    ''' </summary>
    ''' <param name="value">boolean</param>
    ''' <remarks>(values: true or false)</remarks>
    Public Overloads Sub SetFlipX(ByVal value As Boolean)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipX)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the FlipX to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetFlipX(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipX)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the FlipY
    ''' </summary>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Function GetFlipYResult() As Boolean
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipY)

        GetFlipYResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the FlipY
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetFlipYFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipY)

        GetFlipYFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the FlipY to a given result
    ''' </summary>
    ''' <param name="value">boolean</param>
    ''' <remarks>(values: true or false)</remarks>
    Public Overloads Sub SetFlipY(ByVal value As Boolean)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipY)

        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the FlipY to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetFlipY(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormFlipY)

        SetCellFormula(myCell, value)
    End Sub

    ''' <summary>
    ''' Get the Visio result for the ResizeMode
    ''' </summary>
    ''' <returns>short</returns>
    ''' <remarks></remarks>
    Public Function GetResizeModeResult() As Short
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormResizeMode)

        ' Narrowed to Short. VB rounds a fractional result to the nearest even integer at .5 and
        ' throws OverflowException outside -32768 to 32767.
        GetResizeModeResult = GetCellResult(myCell)
    End Function

    ''' <summary>
    ''' Get the Visio formula for the ResizeMode
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shadows Function GetResizeModeFormula() As String
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormResizeMode)

        GetResizeModeFormula = GetCellFormula(myCell)
    End Function

    ''' <summary>
    ''' Set the ResizeMode to a given result
    ''' </summary>
    ''' <param name="value">short</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetResizeMode(ByVal value As Short)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormResizeMode)

        ' Takes a whole number only. For a value that must come from another cell, use the string
        ' overload.
        SetCellResult(myCell, value)
    End Sub

    ''' <summary>
    ''' Set the ResizeMode to a given formula
    ''' </summary>
    ''' <param name="value">string</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetResizeMode(ByVal value As String)
        Dim myCell As Visio.Cell

        myCell = MyVisioRow.Cell(Visio.VisCellIndices.visXFormResizeMode)

        SetCellFormula(myCell, value)
    End Sub

End Class
