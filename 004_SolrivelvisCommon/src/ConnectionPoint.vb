' Wraps one row of a shape's Connection Points section and exposes its position, direction and
' type cells either as typed values or as formulas. Each accessor fetches the cell from the stored
' row by a VisCellIndices constant and passes it to a shared helper. Only the X and Y accessors
' have overloads that also forward a VisUnitCodes value; DirX, DirY and Type are read and written
' without one. Delete removes the row from the shape and clears the stored reference, after which
' the wrapper can no longer be used.
Imports Microsoft.Office.Interop

Public Class ConnectionPoint
    Dim MyVisioRow As Visio.Row

    Public Sub New(ByRef row As Visio.Row)
        MyVisioRow = row
    End Sub

    Public Function GetName() As String
        Return MyVisioRow.Name
    End Function

    Public Sub SetName(ByVal name As String)
        SetRowName(MyVisioRow, name)
    End Sub

    Public Function GetXResult() As Double
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctX)))
    End Function

    ''' <summary>
    ''' This overload passes the unit code along with the cell, so the caller names the units of the
    ''' number it gets back.
    ''' </summary>
    Public Function GetXResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctX), unitCode))
    End Function

    Public Function GetXFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctX))
    End Function

    Public Sub SetX(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctX), value)
    End Sub

    Public Sub SetX(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctX), value, unitCode)
    End Sub

    ''' <summary>
    ''' The argument type picks the overload: SetX(0.5) reaches SetCellResult, while
    ''' SetX("Width*0.5") hands the string to SetCellFormula. Y, DirX, DirY and Type work the same
    ''' way.
    ''' </summary>
    Public Sub SetX(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctX), value)
    End Sub

    Public Function GetYResult() As Double
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctY)))
    End Function

    Public Function GetYResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctY), unitCode))
    End Function

    Public Function GetYFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctY))
    End Function

    Public Sub SetY(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctY), value)
    End Sub

    Public Sub SetY(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctY), value, unitCode)
    End Sub

    Public Sub SetY(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctY), value)
    End Sub

    Public Function GetDirXResult() As Double
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirX)))
    End Function

    Public Function GetDirXFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirX))
    End Function

    Public Sub SetDirX(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirX), value)
    End Sub

    Public Sub SetDirX(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirX), value)
    End Sub

    Public Function GetDirYResult() As Double
        Return CDbl(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirY)))
    End Function

    Public Function GetDirYFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirY))
    End Function

    Public Sub SetDirY(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirY), value)
    End Sub

    Public Sub SetDirY(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctDirY), value)
    End Sub

    Public Function GetTypeResult() As Short
        ' CShort rounds a fractional result to the nearest even integer, so 2.5 becomes 2 and 3.5
        ' becomes 4. A result outside -32768 to 32767 throws an OverflowException.
        Return CShort(GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctType)))
    End Function


    Public Function GetTypeFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctType))
    End Function

    Public Sub SetType(ByVal value As Short)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctType), value)
    End Sub

    Public Sub SetType(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCnnctType), value)
    End Sub

    Public Sub Delete()
        ' The row is deleted from the Connection Points section at its current index. The field is
        ' then set to Nothing, so any later call on this wrapper throws a NullReferenceException.
        MyVisioRow.Shape.DeleteRow(Visio.VisSectionIndices.visSectionConnectionPts, MyVisioRow.Index)
        MyVisioRow = Nothing
    End Sub
End Class
