Imports Microsoft.Office.Interop.Visio

''' <summary>
''' Represents the fill and shadow formatting properties of a shape.
''' </summary>
Public Class FillFormat

    ' Private data elements
    Private MyVisioRow As Row

    ''' <summary>
    ''' Creates a new object based on the Fill Format row of the passed shape.
    ''' </summary>
    ''' <param name="visShape">The shape to use as the source of the Fill Format row to use.</param>
    Public Sub New(ByRef visShape As Shape)
        ' The row is taken once, and every accessor below reads and writes this single row of the
        ' shape passed in. Unlike TextFields, nothing is added first; the row is looked up
        ' directly.
        MyVisioRow = visShape.Section(VisSectionIndices.visSectionObject).Row(VisRowIndices.visRowFill)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the FillForegnd cell.
    ''' </summary>
    ''' <returns>A byte containing the FillForegnd cell result.</returns>
    Public Function GetFillForegndResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255. A FillForegnd cell
        ' whose result falls outside that cannot be returned unchanged, so use
        ' GetFillForegndFormula for such cells.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillForegnd))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the FillForegnd cell.
    ''' </summary>
    ''' <returns>A string containing the FillForegnd cell formula.</returns>
    Public Function GetFillForegndFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillForegnd))
    End Function

    ''' <summary>
    ''' Sets the FillForegnd cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">An byte containing the value to assign to the FillForegnd cell.</param>
    Public Sub SetFillForegnd(ByVal value As Byte)
        ' A Byte parameter means only 0 to 255 can be written through this overload. Use the
        ' String overload for values or expressions beyond that.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillForegnd), value)
    End Sub

    ''' <summary>
    ''' Sets the FillForegnd cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the FillForegnd cell.</param>
    Public Sub SetFillForegnd(ByVal value As String)
        ' The string takes the formula path, never the text path. This differs from
        ' TextFields.SetValue, whose String overload defaults to text.
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillForegnd), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the FillForegndTrans cell.
    ''' </summary>
    ''' <returns>A double containing the FillForegndTrans cell result.</returns>
    Public Function GetFillForegndTransResult() As Double
        ' The result is requested in percent units. SetFillForegndTrans writes with the same unit
        ' code, so a value read here can be written back unchanged.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillForegndTrans), VisUnitCodes.visPercent)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the FillForegndTrans cell.
    ''' </summary>
    ''' <returns>A string containing the FillForegndTrans cell formula.</returns>
    Public Function GetFillForegndTransFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillForegndTrans))
    End Function

    ''' <summary>
    ''' Sets the FillForegndTrans cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the FillForegndTrans cell.</param>
    Public Sub SetFillForegndTrans(ByVal value As Double)
        ' This uses the same percent unit code as GetFillForegndTransResult. Changing one without
        ' the other breaks round trips between them.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillForegndTrans), value, VisUnitCodes.visPercent)
    End Sub

    ''' <summary>
    ''' Sets the FillForegndTrans cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the FillForegndTrans cell.</param>
    Public Sub SetFillForegndTrans(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillForegndTrans), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the FillBkgnd cell.
    ''' </summary>
    ''' <returns>A byte containing the FillBkgnd cell result.</returns>
    Public Function GetFillBkgndResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255, as with FillForegnd.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillBkgnd))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the FillBkgnd cell.
    ''' </summary>
    ''' <returns>A string containing the FillBkgnd cell formula.</returns>
    Public Function GetFillBkgndFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillBkgnd))
    End Function

    ''' <summary>
    ''' Sets the FillBkgnd cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">An byte containing the value to assign to the FillBkgnd cell.</param>
    Public Sub SetFillBkgnd(ByVal value As Byte)
        ' Only 0 to 255 can be written this way. Use the String overload for anything else.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillBkgnd), value)
    End Sub

    ''' <summary>
    ''' Sets the FillBkgnd cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the FillBkgnd cell.</param>
    Public Sub SetFillBkgnd(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillBkgnd), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the FillBkgndTrans cell.
    ''' </summary>
    ''' <returns>A double containing the FillBkgndTrans cell result.</returns>
    Public Function GetFillBkgndTransResult() As Double
        ' The result is read in percent units, matching SetFillBkgndTrans so that values
        ' round-trip.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillBkgndTrans), VisUnitCodes.visPercent)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the FillBkgndTrans cell.
    ''' </summary>
    ''' <returns>A string containing the FillBkgndTrans cell formula.</returns>
    Public Function GetFillBkgndTransFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillBkgndTrans))
    End Function

    ''' <summary>
    ''' Sets the FillBkgndTrans cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the FillBkgndTrans cell.</param>
    Public Sub SetFillBkgndTrans(ByVal value As Double)
        ' This must keep the same percent unit code as GetFillBkgndTransResult.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillBkgndTrans), value, VisUnitCodes.visPercent)
    End Sub

    ''' <summary>
    ''' Sets the FillBkgndTrans cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the FillBkgndTrans cell.</param>
    Public Sub SetFillBkgndTrans(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillBkgndTrans), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the FillPattern cell.
    ''' </summary>
    ''' <returns>A byte containing the FillPattern cell result.</returns>
    Public Function GetFillPatternResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255. Read the formula for
        ' any other pattern value.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillPattern))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the FillPattern cell.
    ''' </summary>
    ''' <returns>A string containing the FillPattern cell formula.</returns>
    Public Function GetFillPatternFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillPattern))
    End Function

    ''' <summary>
    ''' Sets the FillPattern cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">A byte containing the value to assign to the FillPattern cell.</param>
    Public Sub SetFillPattern(ByVal value As Byte)
        ' Only 0 to 255 can be written through this overload.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillPattern), value)
    End Sub

    ''' <summary>
    ''' Sets the FillPattern cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the FillPattern cell.</param>
    Public Sub SetFillPattern(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillPattern), value)
    End Sub


    ''' <summary>
    ''' Retrieves the value of the ShdwForegnd cell.
    ''' </summary>
    ''' <returns>A byte containing the ShdwForegnd cell result.</returns>
    Public Function GetShdwForegndResult() As Byte
        ' The Byte return type limits shadow foreground results to whole numbers from 0 to 255.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwForegnd))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShdwForegnd cell.
    ''' </summary>
    ''' <returns>A string containing the ShdwForegnd cell formula.</returns>
    Public Function GetShdwForegndFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwForegnd))
    End Function

    ''' <summary>
    ''' Sets the ShdwForegnd cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">An byte containing the value to assign to the ShdwForegnd cell.</param>
    Public Sub SetShdwForegnd(ByVal value As Byte)
        ' Only 0 to 255 can be written this way. Use the String overload otherwise.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwForegnd), value)
    End Sub

    ''' <summary>
    ''' Sets the ShdwForegnd cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShdwForegnd cell.</param>
    Public Sub SetShdwForegnd(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwForegnd), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShdwForegndTrans cell.
    ''' </summary>
    ''' <returns>A double containing the ShdwForegndTrans cell result.</returns>
    Public Function GetShdwForegndTransResult() As Double
        ' The result is read in percent units, matching SetShdwForegndTrans so values round-trip.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwForegndTrans), VisUnitCodes.visPercent)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShdwForegndTrans cell.
    ''' </summary>
    ''' <returns>A string containing the ShdwForegndTrans cell formula.</returns>
    Public Function GetShdwForegndTransFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwForegndTrans))
    End Function

    ''' <summary>
    ''' Sets the ShdwForegndTrans cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShdwForegndTrans cell.</param>
    Public Sub SetShdwForegndTrans(ByVal value As Double)
        ' This keeps the same percent unit code as GetShdwForegndTransResult.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwForegndTrans), value, VisUnitCodes.visPercent)
    End Sub

    ''' <summary>
    ''' Sets the ShdwForegndTrans cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShdwForegndTrans cell.</param>
    Public Sub SetShdwForegndTrans(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwForegndTrans), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShdwBkgnd cell.
    ''' </summary>
    ''' <returns>A byte containing the ShdwBkgnd cell result.</returns>
    Public Function GetShdwBkgndResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgnd))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShdwBkgnd cell.
    ''' </summary>
    ''' <returns>A string containing the ShdwBkgnd cell formula.</returns>
    Public Function GetShdwBkgndFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgnd))
    End Function

    ''' <summary>
    ''' Sets the ShdwBkgnd cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">An byte containing the value to assign to the ShdwBkgnd cell.</param>
    Public Sub SetShdwBkgnd(ByVal value As Byte)
        ' Only 0 to 255 can be written through this overload.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgnd), value)
    End Sub

    ''' <summary>
    ''' Sets the ShdwBkgnd cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShdwBkgnd cell.</param>
    Public Sub SetShdwBkgnd(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgnd), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShdwBkgndTrans cell.
    ''' </summary>
    ''' <returns>A double containing the ShdwBkgndTrans cell result.</returns>
    Public Function GetShdwBkgndTransResult() As Double
        ' The result is read in percent units, matching SetShdwBkgndTrans.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgndTrans), VisUnitCodes.visPercent)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShdwBkgndTrans cell.
    ''' </summary>
    ''' <returns>A string containing the ShdwBkgndTrans cell formula.</returns>
    Public Function GetShdwBkgndTransFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgndTrans))
    End Function

    ''' <summary>
    ''' Sets the ShdwBkgndTrans cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShdwBkgndTrans cell.</param>
    Public Sub SetShdwBkgndTrans(ByVal value As Double)
        ' This keeps the same percent unit code as GetShdwBkgndTransResult.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgndTrans), value, VisUnitCodes.visPercent)
    End Sub

    ''' <summary>
    ''' Sets the ShdwBkgndTrans cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShdwBkgndTrans cell.</param>
    Public Sub SetShdwBkgndTrans(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwBkgndTrans), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShdwPattern cell.
    ''' </summary>
    ''' <returns>A byte containing the ShdwPattern cell result.</returns>
    Public Function GetShdwPatternResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwPattern))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShdwPattern cell.
    ''' </summary>
    ''' <returns>A string containing the ShdwPattern cell formula.</returns>
    Public Function GetShdwPatternFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwPattern))
    End Function

    ''' <summary>
    ''' Sets the ShdwPattern cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">A byte containing the value to assign to the ShdwPattern cell.</param>
    Public Sub SetShdwPattern(ByVal value As Byte)
        ' Only 0 to 255 can be written through this overload.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwPattern), value)
    End Sub

    ''' <summary>
    ''' Sets the ShdwPattern cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShdwPattern cell.</param>
    Public Sub SetShdwPattern(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwPattern), value)
    End Sub


    ''' <summary>
    ''' Retrieves the value of the ShapeShdwOffsetX cell.
    ''' </summary>
    ''' <returns>A double containing the ShapeShdwOffsetX cell result.</returns>
    Public Function GetShapeShdwOffsetXResult() As Double
        ' No unit code is passed here, so the unit is whatever GetCellResult uses when none is
        ' given. That need not match a unit passed to the other overload. For a round trip, read
        ' and write with the same unitCode overloads.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetX))
    End Function

    ''' <summary>
    ''' Retrieves the value of the ShapeShdwOffsetX cell.
    ''' </summary>
    ''' <param name="unitCode">The units to retrieve the result in.</param>
    ''' <returns>A double containing the ShapeShdwOffsetX cell result.</returns>
    Public Function GetShapeShdwOffsetXResult(ByVal unitCode As VisUnitCodes) As Double
        ' The caller picks the unit. Pass the same code to SetShapeShdwOffsetX to write a value
        ' back unchanged.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetX), unitCode)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShapeShdwOffsetX cell.
    ''' </summary>
    ''' <returns>A string containing the ShapeShdwOffsetX cell formula.</returns>
    Public Function GetShapeShdwOffsetXFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetX))
    End Function

    ''' <summary>
    ''' Sets the ShapeShdwOffsetX cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShapeShdwOffsetX cell.</param>
    Public Sub SetShapeShdwOffsetX(ByVal value As Double)
        ' With no unit code, this write uses the helper's default unit. It pairs with the
        ' unit-less getter, not with a getter called with an explicit unitCode.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetX), value)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwOffsetX cell to the value specified as a double and units specified.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShapeShdwOffsetX cell.</param>
    ''' <param name="unitCode">The units of the value passed into the function.</param>
    Public Sub SetShapeShdwOffsetX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        ' The value is taken to be in unitCode units. A mismatch with the units the caller
        ' actually used scales the offset.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetX), value, unitCode)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwOffsetX cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShapeShdwOffsetX cell.</param>
    Public Sub SetShapeShdwOffsetX(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetX), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShapeShdwOffsetY cell.
    ''' </summary>
    ''' <returns>A double containing the ShapeShdwOffsetY cell result.</returns>
    Public Function GetShapeShdwOffsetYResult() As Double
        ' No unit code is passed, so the helper's default unit applies, as for the X offset. Read
        ' and write with matching overloads.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetY))
    End Function

    ''' <summary>
    ''' Retrieves the value of the ShapeShdwOffsetY cell.
    ''' </summary>
    ''' <param name="unitCode">The units to retrieve the result in.</param>
    ''' <returns>A double containing the ShapeShdwOffsetY cell result.</returns>
    Public Function GetShapeShdwOffsetYResult(ByVal unitCode As VisUnitCodes) As Double
        ' Pass the same code to SetShapeShdwOffsetY for an unchanged round trip.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetY), unitCode)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShapeShdwOffsetY cell.
    ''' </summary>
    ''' <returns>A string containing the ShapeShdwOffsetY cell formula.</returns>
    Public Function GetShapeShdwOffsetYFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetY))
    End Function

    ''' <summary>
    ''' Sets the ShapeShdwOffsetY cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShapeShdwOffsetY cell.</param>
    Public Sub SetShapeShdwOffsetY(ByVal value As Double)
        ' This pairs with the unit-less getter, since both rely on the helper's default unit.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetY), value)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwOffsetY cell to the value specified as a double and units specified.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShapeShdwOffsetY cell.</param>
    ''' <param name="unitCode">The units of the value passed into the function.</param>
    Public Sub SetShapeShdwOffsetY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        ' The value is taken to be in unitCode units.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetY), value, unitCode)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwOffsetY cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShapeShdwOffsetY cell.</param>
    Public Sub SetShapeShdwOffsetY(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwOffsetY), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShapeShdwType cell.
    ''' </summary>
    ''' <returns>A byte containing the ShapeShdwType cell result.</returns>
    Public Function GetShapeShdwTypeResult() As Byte
        ' The Byte return type limits results to whole numbers from 0 to 255. Read the formula for
        ' any other value.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwType))
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShapeShdwType cell.
    ''' </summary>
    ''' <returns>A string containing the ShapeShdwType cell formula.</returns>
    Public Function GetShapeShdwTypeFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwType))
    End Function

    ''' <summary>
    ''' Sets the ShapeShdwType cell to the value specified as a byte.
    ''' </summary>
    ''' <param name="value">A byte containing the value to assign to the ShapeShdwType cell.</param>
    Public Sub SetShapeShdwType(ByVal value As Byte)
        ' Only 0 to 255 can be written through this overload.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwType), value)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwType cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShapeShdwType cell.</param>
    Public Sub SetShapeShdwType(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwType), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShapeShdwObliqueAngle cell.
    ''' </summary>
    ''' <returns>A double containing the ShapeShdwObliqueAngle cell result.</returns>
    Public Function GetShapeShdwObliqueAngleResult() As Double
        ' The angle is read in degrees, not radians. SetShapeShdwObliqueAngle uses the same unit,
        ' so values round-trip.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwObliqueAngle), VisUnitCodes.visDegrees)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShapeShdwObliqueAngle cell.
    ''' </summary>
    ''' <returns>A string containing the ShapeShdwObliqueAngle cell formula.</returns>
    Public Function GetShapeShdwObliqueAngleFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwObliqueAngle))
    End Function

    ''' <summary>
    ''' Sets the ShapeShdwObliqueAngle cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShapeShdwObliqueAngle cell.</param>
    Public Sub SetShapeShdwObliqueAngle(ByVal value As Double)
        ' The value is taken as degrees. Passing radians here gives a far smaller angle than
        ' intended.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwObliqueAngle), value, VisUnitCodes.visDegrees)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwObliqueAngle cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShapeShdwObliqueAngle cell.</param>
    Public Sub SetShapeShdwObliqueAngle(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwObliqueAngle), value)
    End Sub

    ''' <summary>
    ''' Retrieves the value of the ShapeShdwScaleFactor cell.
    ''' </summary>
    ''' <returns>A double containing the ShapeShdwScaleFactor cell result.</returns>
    Public Function GetShapeShdwScaleFactorResult() As Double
        ' The scale factor is read in percent units, matching SetShapeShdwScaleFactor.
        Return GetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwScaleFactor), VisUnitCodes.visPercent)
    End Function

    ''' <summary>
    ''' Retrieves the formula of the ShapeShdwScaleFactor cell.
    ''' </summary>
    ''' <returns>A string containing the ShapeShdwScaleFactor cell formula.</returns>
    Public Function GetShapeShdwScaleFactorFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwScaleFactor))
    End Function

    ''' <summary>
    ''' Sets the ShapeShdwScaleFactor cell to the value specified as a double.
    ''' </summary>
    ''' <param name="value">A double containing the value to assign to the ShapeShdwScaleFactor cell.</param>
    Public Sub SetShapeShdwScaleFactor(ByVal value As Double)
        ' This keeps the same percent unit code as GetShapeShdwScaleFactorResult, so a value read
        ' there can be written back as is.
        SetCellResult(MyVisioRow.Cell(VisCellIndices.visFillShdwScaleFactor), value, VisUnitCodes.visPercent)
    End Sub

    ''' <summary>
    ''' Sets the ShapeShdwScaleFactor cell to the value specified as a string.
    ''' </summary>
    ''' <param name="value">A string containing the value to assign to the ShapeShdwScaleFactor cell.</param>
    Public Sub SetShapeShdwScaleFactor(ByVal value As String)
        ' The string is written as a formula, so it must be an expression the cell accepts rather
        ' than display text.
        SetCellFormula(MyVisioRow.Cell(VisCellIndices.visFillShdwScaleFactor), value)
    End Sub

End Class
