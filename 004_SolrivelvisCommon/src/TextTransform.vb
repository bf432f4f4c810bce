' Exposes the Text Transform row of a Visio shape's ShapeSheet, which places the text block inside
' the shape through its width, height, angle, pin and local pin. The constructor makes sure the
' row exists, adding it when needed, and then caches it, so every later accessor has a row to work
' on. Most cells come in three forms for both reading and writing: default units, an explicit
' VisUnitCodes unit, or a formula string, all passed to Routines helpers. Angle results are read
' and written only in degrees.
Imports Microsoft.Office.Interop.Visio

Public Class TextTransform
    ''' <summary>
    ''' Cached once the constructor has ensured the row exists; every getter and setter below uses
    ''' it instead of asking the shape again.
    ''' </summary>
    Private MyVisioRow As Row

    Public Sub New(ByRef visShape As Shape)
        ' visExistsAnywhere also counts a row inherited from a master or style, so a local row is
        ' added only when none is reachable at all; this check has to run before the lookup below.
        If Not visShape.RowExists(VisSectionIndices.visSectionObject, VisRowIndices.visRowTextXForm, VisExistsFlags.visExistsAnywhere) Then _
            visShape.AddRow(VisSectionIndices.visSectionObject, VisRowIndices.visRowTextXForm, VisRowTags.visTagDefault)

        ' Fetched after the possible AddRow, so when the shape had no such row the cached row is
        ' the one just created.
        Me.MyVisioRow = visShape.Section(VisSectionIndices.visSectionObject).Row(VisRowIndices.visRowTextXForm)
    End Sub

#Region "Getters"

    ''' <summary>
    ''' No unit argument, so the unit applied is whatever the Routines overload without one uses;
    ''' the next overload lets callers choose.
    ''' </summary>
    Public Function GetTxtWidthResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormWidth))
    End Function

    ''' <summary>
    ''' Passing a unit such as VisUnitCodes.visMillimeters returns the width converted into that
    ''' unit.
    ''' </summary>
    Public Function GetTxtWidthResult(ByVal unitCode As VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormWidth), unitCode)
    End Function

    Public Function GetTxtWidthFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormWidth))
    End Function

    Public Function GetTxtHeightResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormHeight))
    End Function

    Public Function GetTxtHeightResult(ByVal unitCode As VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormHeight), unitCode)
    End Function

    Public Function GetTxtHeightFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormHeight))
    End Function

    ''' <summary>
    ''' The unit is fixed to visDegrees, so a quarter-turn angle comes back as 90 and not as its
    ''' internal radian value of about 1.5708.
    ''' </summary>
    Public Function GetTxtAngleResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormAngle), VisUnitCodes.visDegrees)
    End Function

    Public Function GetTxtAngleFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormAngle))
    End Function

    ''' <summary>
    ''' TxtPinX places the text block's pin in the shape's local coordinates, while TxtLocPinX below
    ''' gives the same point measured inside the text block.
    ''' </summary>
    Public Function GetTxtPinXResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinX))
    End Function

    Public Function GetTxtPinXResult(ByVal unitCode As VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinX), unitCode)
    End Function

    Public Function GetTxtPinXFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormPinX))
    End Function

    Public Function GetTxtPinYResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinY))
    End Function

    Public Function GetTxtPinYResult(ByVal unitCode As VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinY), unitCode)
    End Function

    Public Function GetTxtPinYFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormPinY))
    End Function

    Public Function GetTxtLocPinXResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinX))
    End Function

    Public Function GetTxtLocPinXResult(ByVal unitCode As VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinX), unitCode)
    End Function

    Public Function GetTxtLocPinXFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormLocPinX))
    End Function

    Public Function GetTxtLocPinYResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinY))
    End Function

    Public Function GetTxtLocPinYResult(ByVal unitCode As VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinY), unitCode)
    End Function

    Public Function GetTxtLocPinYFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormLocPinY))
    End Function
#End Region

#Region "Setters"

    ''' <summary>
    ''' The Double overload writes a value in the default unit, the overload with VisUnitCodes
    ''' converts from the given unit, and the String overload stores a formula.
    ''' </summary>
    Public Sub SetTxtWidth(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormWidth), value)
    End Sub

    ''' <summary>
    ''' For example, SetTxtWidth(20, VisUnitCodes.visMillimeters) makes the text block 20 mm wide
    ''' whatever the drawing's units are.
    ''' </summary>
    Public Sub SetTxtWidth(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormWidth), value, unitCode)
    End Sub

    Public Sub SetTxtWidth(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormWidth), value)
    End Sub

    Public Sub SetTxtHeight(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormHeight), value)
    End Sub

    Public Sub SetTxtHeight(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormHeight), value, unitCode)
    End Sub

    Public Sub SetTxtHeight(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormHeight), value)
    End Sub

    ''' <summary>
    ''' The value is always read as degrees, so SetTxtAngle(45) turns the text by an eighth of a
    ''' turn; no overload accepts radians or another unit.
    ''' </summary>
    Public Sub SetTxtAngle(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormAngle), value, VisUnitCodes.visDegrees)
    End Sub

    ''' <summary>
    ''' A formula string skips the degree conversion, so the unit has to be written in the formula
    ''' itself, for example "45 deg".
    ''' </summary>
    Public Sub SetTxtAngle(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormAngle), value)
    End Sub

    Public Sub SetTxtPinX(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinX), value)
    End Sub

    Public Sub SetTxtPinX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinX), value, unitCode)
    End Sub

    Public Sub SetTxtPinX(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormPinX), value)
    End Sub

    Public Sub SetTxtPinY(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinY), value)
    End Sub

    Public Sub SetTxtPinY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormPinY), value, unitCode)
    End Sub

    Public Sub SetTxtPinY(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormPinY), value)
    End Sub

    Public Sub SetTxtLocPinX(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinX), value)
    End Sub

    Public Sub SetTxtLocPinX(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinX), value, unitCode)
    End Sub

    Public Sub SetTxtLocPinX(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormLocPinX), value)
    End Sub

    Public Sub SetTxtLocPinY(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinY), value)
    End Sub

    Public Sub SetTxtLocPinY(ByVal value As Double, ByVal unitCode As VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visXFormLocPinY), value, unitCode)
    End Sub

    Public Sub SetTxtLocPinY(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visXFormLocPinY), value)
    End Sub
#End Region
End Class
