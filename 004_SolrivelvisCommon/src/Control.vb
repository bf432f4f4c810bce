Imports Microsoft.Office.Interop

''' <summary>
''' Wraps one row of the controls section and keeps only that row, so every accessor goes to the cell
''' on each call.
''' </summary>
Public Class Control
    Dim MyVisioRow As Visio.Row

    Public Sub New(ByRef row As Visio.Row)
        MyVisioRow = row
    End Sub

    Public Function GetName() As String
        Return MyVisioRow.Name
    End Function

    ''' <summary>
    ''' A Double argument stores a fixed result; the String overloads store a formula instead, such as
    ''' "Width*0.5".
    ''' </summary>
    Public Sub SetX(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCtlX), value)
    End Sub

    Public Sub SetX(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCtlX), value)
    End Sub

    Public Sub SetY(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCtlY), value)
    End Sub

    Public Sub SetY(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCtlY), value)
    End Sub

    ''' <summary>
    ''' Only rows of the controls section belong here, because Delete addresses that section by the
    ''' row's current index. It then clears the field, so later calls on this instance throw
    ''' NullReferenceException.
    ''' </summary>
    Public Sub Delete()
        MyVisioRow.Shape.DeleteRow(Visio.VisSectionIndices.visSectionControls, MyVisioRow.Index)
        MyVisioRow = Nothing
    End Sub
End Class
