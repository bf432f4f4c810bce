Imports System

Imports Visio = Microsoft.Office.Interop.Visio 

''' <summary>
''' Wraps the Line Format row of one shape's Object section, so every getter and setter here works
''' on that single row.
''' </summary>
Public Class LineFormat
    ''' <summary>
    ''' The row is looked up once in the constructor and reused, so one instance always serves the
    ''' shape it was built with.
    ''' </summary>
    Dim MyVisioRow As Visio.Row
	
    ''' <summary>
    ''' The row lookup runs here, so a shape without a Line Format row fails at construction rather
    ''' than on first use.
    ''' </summary>
    Sub New(ByRef visShape As Visio.Shape)
        MyVisioRow = visShape.Section(Visio.VisSectionIndices.visSectionObject).Row(Visio.VisRowIndices.visRowLine)
    End Sub


    ''' <summary>
    ''' The cell result is narrowed to Byte, so a fractional result is rounded and a result outside
    ''' 0 to 255 makes the conversion fail.
    ''' </summary>
    Public Function GetLinePatternResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLinePattern)) : Return val
    End Function
    ''' <summary>
    ''' The formula text can differ from the result, for example when the cell refers to another
    ''' cell, so use this form to copy a setting that should keep its dependencies.
    ''' </summary>
    Public Function GetLinePatternFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLinePattern))
    End Function
    Public Sub SetLinePattern(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLinePattern), value)
    End Sub
    ''' <summary>
    ''' Visual Basic picks the overload by argument type, so a number such as 2 sets the value while
    ''' the string "2" is written as a formula.
    ''' </summary>
    Public Sub SetLinePattern(ByVal value As String)
        'write the variable out to the Visio cell
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLinePattern), value)
    End Sub

    Public Function GetLineWeightResult() As Double
        Dim val As Double

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineWeight)) : Return val
    End Function
    ''' <summary>
    ''' Pass a unit code to read the weight in known units; the form without one leaves the units to
    ''' Routines.GetCellResult.
    ''' </summary>
    Public Function GetLineWeightResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Dim val As Double

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineWeight), unitCode) : Return val
    End Function
    Public Function GetLineWeightFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineWeight))
    End Function
    ''' <summary>
    ''' When copying a weight, pair this with the getter that takes no unit code, and the unit-coded
    ''' setter with the unit-coded getter, so both ends agree on units.
    ''' </summary>
    Public Sub SetLineWeight(ByVal value As Double)
        'write the variable out to the Visio cell
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineWeight), value)
    End Sub
    Public Sub SetLineWeight(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        'write the variable out to the Visio cell
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineWeight), value, unitCode)
    End Sub
    Public Sub SetLineWeight(ByVal value As String)
        'write the variable out to the Visio cell
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineWeight), value)
    End Sub
 
    ''' <summary>
    ''' A colour result above 255 cannot be held in the Byte return type, so this getter only works
    ''' for colour values from 0 to 255.
    ''' </summary>
    Public Function GetLineColorResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineColor)) : Return val
    End Function
    Public Function GetLineColorFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineColor))
    End Function
    Public Sub SetLineColor(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineColor), value)
    End Sub
    Public Sub SetLineColor(ByVal value As String)
        'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineColor), value)
    End Sub

    Public Function GetLineCapResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndCap)) : Return val
    End Function
    Public Function GetLineCapFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndCap))
    End Function
    Public Sub SetLineCap(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndCap), value)
    End Sub
    Public Sub SetLineCap(ByVal value As String)
        'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndCap), value)
    End Sub

    Public Function GetBeginArrowResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrow)) : Return val
    End Function
    Public Function GetBeginArrowFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrow))
    End Function
    Public Sub SetBeginArrow(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrow), value)
    End Sub
    Public Sub SetBeginArrow(ByVal value As String)
        'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrow), value)
    End Sub

    Public Function GetEndArrowResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrow)) : Return val
    End Function
    Public Function GetEndArrowFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrow))
    End Function
    Public Sub SetEndArrow(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrow), value)
    End Sub
    Public Sub SetEndArrow(ByVal value As String)
        'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrow), value)
    End Sub

	''' <summary>
	''' Transparency is always read and written in percent units at both ends, so a value read here
	''' can be written back unchanged; no overload takes other units.
	''' </summary>
	Public Function GetLineColorTransResult() As Double
        Dim val As Double

        'read the Visio cell into a variable
		val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineColorTrans), Visio.VisUnitCodes.visPercent) : Return val
    End Function
	Public Function GetLineColorTransFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineColorTrans))
	End Function
 	Public Sub SetLineColorTrans(ByVal value As Double)
		'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineColorTrans), value, Visio.VisUnitCodes.visPercent)
	End Sub
 	Public Sub SetLineColorTrans(ByVal value As String)
		'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineColorTrans), value)
	End Sub

    ''' <summary>
    ''' Arrow sizes follow the same Byte narrowing rule as the pattern getter.
    ''' </summary>
    Public Function GetBeginArrowSizeResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrowSize)) : Return val
    End Function
    Public Function GetBeginArrowSizeFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrowSize))
    End Function
    Public Sub SetBeginArrowSize(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrowSize), value)
    End Sub
    Public Sub SetBeginArrowSize(ByVal value As String)
        'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineBeginArrowSize), value)
    End Sub
	
    Public Function GetEndArrowSizeResult() As Byte
        Dim val As Byte

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrowSize)) : Return val
    End Function
    Public Function GetEndArrowSizeFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrowSize))
    End Function
    Public Sub SetEndArrowSize(ByVal value As Byte)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrowSize), value)
    End Sub
    Public Sub SetEndArrowSize(ByVal value As String)
        'write the variable out to the Visio cell
		Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineEndArrowSize), value)
    End Sub
	
    ''' <summary>
    ''' Rounding follows the same unit rules as line weight: use the unit-coded forms together when
    ''' values must round-trip.
    ''' </summary>
    Public Function GetRoundingResult() As Double
        Dim val As Double

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineRounding)) : Return val
    End Function
    Public Function GetRoundingResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Dim val As Double

        'read the Visio cell into a variable
        val = Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineRounding), unitCode) : Return val
    End Function
    Public Function GetRoundingFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineRounding))
    End Function
    ''' <summary>
    ''' As with the other setters, a numeric value writes a result and the String overload below
    ''' writes a formula.
    ''' </summary>
    Public Sub SetRounding(ByVal value As Double)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineRounding), value)
    End Sub
    Public Sub SetRounding(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        'write the variable out to the Visio cell
		Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLineRounding), value, unitCode)
    End Sub
    Public Sub SetRounding(ByVal value As String)
        'write the variable out to the Visio cell
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLineRounding), value)
    End Sub
End Class
