' Gives read and write access to the Group Properties row of a Visio shape's ShapeSheet, covering
' six cells: SelectMode, DisplayMode, IsTextEditTarget, IsSnapTarget, IsDropTarget and
' DontMoveChildren. The constructor resolves the row once, and each accessor then selects one cell
' and passes it to a Routines helper. Every cell has a result getter, a formula getter and a pair
' of setters, one typed for the value and one taking a String formula. The two mode cells use Byte
' as their typed value and the four flag cells use Boolean.
Imports Microsoft.Office.Interop.Visio

Public Class GroupProperties
    ''' <summary>
    ''' Cached row shared by every accessor; all of them act on the shape given to the constructor.
    ''' </summary>
    Private MyVisioRow As Row

    Public Sub New(ByRef visShape As Shape)
        ' The row is looked up directly, with no RowExists check or AddRow as in TextTransform.
        MyVisioRow = visShape.Section(VisSectionIndices.visSectionObject).Row(VisRowIndices.visRowGroup)
    End Sub

    ''' <summary>
    ''' The Byte return type narrows whatever the helper returns, so only results from 0 to 255 fit.
    ''' </summary>
    Public Function GetSelectModeResult() As Byte
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupSelectMode))
    End Function

    Public Function GetSelectModeFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupSelectMode))
    End Function

    ''' <summary>
    ''' The Byte parameter keeps callers to 0 through 255 before the helper is reached; to write an
    ''' expression instead of a number, use the String overload.
    ''' </summary>
    Public Sub SetSelectMode(ByVal value As Byte)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupSelectMode), value)
    End Sub

    Public Sub SetSelectMode(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupSelectMode), value)
    End Sub

    Public Function GetDisplayModeResult() As Byte
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupDisplayMode))
    End Function

    Public Function GetDisplayModeFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupDisplayMode))
    End Function

    Public Sub SetDisplayMode(ByVal value As Byte)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupDisplayMode), value)
    End Sub

    Public Sub SetDisplayMode(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupDisplayMode), value)
    End Sub

    ''' <summary>
    ''' The helper's result is converted to the Boolean return type, so the caller gets only True or
    ''' False and never the raw number.
    ''' </summary>
    Public Function GetIsTextEditTargetResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupIsTextEditTarget))
    End Function

    Public Function GetIsTextEditTargetFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupIsTextEditTarget))
    End Function

    Public Sub SetIsTextEditTarget(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupIsTextEditTarget), value)
    End Sub

    Public Sub SetIsTextEditTarget(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupIsTextEditTarget), value)
    End Sub

    Public Function GetIsSnapTargetResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupIsSnapTarget))
    End Function

    Public Function GetIsSnapTargetFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupIsSnapTarget))
    End Function

    Public Sub SetIsSnapTarget(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupIsSnapTarget), value)
    End Sub

    Public Sub SetIsSnapTarget(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupIsSnapTarget), value)
    End Sub

    Public Function GetIsDropTargetResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupIsDropTarget))
    End Function

    Public Function GetIsDropTargetFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupIsDropTarget))
    End Function

    Public Sub SetIsDropTarget(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupIsDropTarget), value)
    End Sub

    Public Sub SetIsDropTarget(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupIsDropTarget), value)
    End Sub

    Public Function GetDontMoveChildrenResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupDontMoveChildren))
    End Function

    Public Function GetDontMoveChildrenFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupDontMoveChildren))
    End Function

    Public Sub SetDontMoveChildren(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(VisCellIndices.visGroupDontMoveChildren), value)
    End Sub

    ''' <summary>
    ''' For a string argument VB picks this exact-match overload, so SetDontMoveChildren("TRUE")
    ''' writes a formula instead of converting the text to a Boolean.
    ''' </summary>
    Public Sub SetDontMoveChildren(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(VisCellIndices.visGroupDontMoveChildren), value)
    End Sub
End Class
