' Wraps the Event row of a Visio shape's ShapeSheet so callers can read or write four of its
' cells: TheText, EventDblClick, EventXFMod and EventDrop. The constructor looks up the row once
' and keeps it, and every accessor picks one cell from that row and hands it to a shared Routines
' helper. Each cell has four members: a numeric result getter, a formula getter, and two setter
' overloads, where a Double writes a result and a String writes a formula.
Imports Microsoft.Office.Interop.Visio

Public Class Events
    ''' <summary>
    ''' Held for the life of the object and tied to the shape passed to the constructor, so working
    ''' on another shape needs a new instance.
    ''' </summary>
    Private MyVisioRow As Row

    Public Sub New(ByRef visShape As Microsoft.Office.Interop.Visio.Shape)
        ' Only fetches the row; unlike TextTransform, nothing here checks for the row or adds it
        ' first.
        MyVisioRow = visShape.Section(VisSectionIndices.visSectionObject).Row(VisRowIndices.visRowEvent)
    End Sub

    Public Function GetTheTextResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellTheText))
    End Function

    Public Function GetTheTextFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellTheText))
    End Function

    Public Sub SetTheText(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellTheText), value)
    End Sub

    Public Sub SetTheText(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellTheText), value)
    End Sub

    Public Function GetEventDblClickResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellDblClick))
    End Function

    Public Function GetEventDblClickFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellDblClick))
    End Function

    Public Sub SetEventDblClick(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellDblClick), value)
    End Sub

    ''' <summary>
    ''' A String argument selects this overload, so SetEventDblClick("0") goes to SetCellFormula
    ''' while SetEventDblClick(0) goes to SetCellResult.
    ''' </summary>
    Public Sub SetEventDblClick(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellDblClick), value)
    End Sub

    Public Function GetEventXFModResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellXFMod))
    End Function

    Public Function GetEventXFModFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellXFMod))
    End Function

    Public Sub SetEventXFMod(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellXFMod), value)
    End Sub

    Public Sub SetEventXFMod(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellXFMod), value)
    End Sub

    Public Function GetEventDropResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellDrop))
    End Function

    Public Function GetEventDropFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellDrop))
    End Function

    Public Sub SetEventDrop(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visEvtCellDrop), value)
    End Sub

    Public Sub SetEventDrop(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visEvtCellDrop), value)
    End Sub
End Class
