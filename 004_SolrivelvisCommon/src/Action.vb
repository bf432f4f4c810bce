' Wraps one row of a Visio shape's Action section and exposes each of its cells through getter and
' setter pairs. Every accessor looks up the cell afresh from the stored row by a VisCellIndices
' constant and passes it to a shared helper. Menu, TagName, ButtonFace and SortKey go through
' GetCellText/SetCellText. The Action cell and the raw flag formulas go through
' GetCellFormula/SetCellFormula, and the flag values go through GetCellResult/SetCellResult.
' Actions builds a new wrapper for each lookup, and Delete removes the underlying row and leaves
' the wrapper holding no row.
Imports Microsoft.Office.Interop

Public Class Action
    ''' <summary>
    ''' This is the only state, and every method reads through it, so once Delete has run any
    ''' further call dereferences Nothing and throws.
    ''' </summary>
    Dim MyVisioRow As Visio.Row

    Public Sub New(ByRef row As Visio.Row)
        Me.MyVisioRow = row
    End Sub

    Public Function GetName() As String
        Return Me.MyVisioRow.Name
    End Function

    Public Sub SetName(ByVal name As String)
        SetRowName(Me.MyVisioRow, name)
    End Sub

    Public Function GetMenu() As String
        Return GetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionMenu))
    End Function

    Public Sub SetMenu(ByVal value As String)
        SetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionMenu), value)
    End Sub

    Public Function GetAction() As String
        ' Unlike Menu, the Action cell is read and written as a formula, so the result is the
        ' expression stored in the cell rather than an evaluated value.
        Return GetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionAction))
    End Function

    Public Sub SetAction(ByVal value As String)
        SetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionAction), value)
    End Sub

    Public Function GetCheckedResult() As Boolean
        ' CBool turns the cell's evaluated result into a flag, so a result of 0 reads as False and
        ' 1 as True. GetCheckedFormula returns the expression behind that result.
        Return CBool(GetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionChecked)))
    End Function

    Public Function GetCheckedFormula() As String
        Return GetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionChecked))
    End Function

    ''' <summary>
    ''' The argument type chooses the path: SetChecked(True) writes a value through SetCellResult,
    ''' while SetChecked("TRUE") hands the string to SetCellFormula. Disabled, ReadOnly, Invisible
    ''' and BeginGroup follow the same pattern.
    ''' </summary>
    Public Sub SetChecked(ByVal value As Boolean)
        SetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionChecked), value)
    End Sub

    Public Sub SetChecked(ByVal value As String)
        SetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionChecked), value)
    End Sub

    Public Function GetDisabledResult() As Boolean
        Return CBool(GetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionDisabled)))
    End Function

    Public Function GetDisabledFormula() As String
        Return GetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionDisabled))
    End Function

    Public Sub SetDisabled(ByVal value As Boolean)
        SetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionDisabled), value)
    End Sub

    Public Sub SetDisabled(ByVal value As String)
        SetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionDisabled), value)
    End Sub

    Public Function GetReadOnlyResult() As Boolean
        Return CBool(GetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionReadOnly)))
    End Function

    Public Function GetReadOnlyFormula() As String
        Return GetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionReadOnly))
    End Function

    Public Sub SetReadOnly(ByVal value As Boolean)
        SetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionReadOnly), value)
    End Sub

    Public Sub SetReadOnly(ByVal value As String)
        SetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionReadOnly), value)
    End Sub

    Public Function GetInvisibleResult() As Boolean
        Return CBool(GetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionInvisible)))
    End Function

    Public Function GetInvisibleFormula() As String
        Return GetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionInvisible))
    End Function

    Public Sub SetInvisible(ByVal value As Boolean)
        SetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionInvisible), value)
    End Sub

    Public Sub SetInvisible(ByVal value As String)
        SetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionInvisible), value)
    End Sub

    Public Function GetBeginGroupResult() As Boolean
        Return CBool(GetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionBeginGroup)))
    End Function

    Public Function GetBeginGroupFormula() As String
        Return GetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionBeginGroup))
    End Function

    Public Sub SetBeginGroup(ByVal value As Boolean)
        SetCellResult(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionBeginGroup), value)
    End Sub

    Public Sub SetBeginGroup(ByVal value As String)
        SetCellFormula(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionBeginGroup), value)
    End Sub

    ''' <summary>
    ''' TagName, ButtonFace and SortKey go through the text helpers, like Menu, so each has one
    ''' String getter and setter and no result/formula pair.
    ''' </summary>
    Public Function GetTagName() As String
        Return GetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionTagName))
    End Function

    Public Sub SetTagName(ByVal value As String)
        SetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionTagName), value)
    End Sub

    Public Function GetButtonFace() As String
        Return GetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionButtonFace))
    End Function

    Public Sub SetButtonFace(ByVal value As String)
        SetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionButtonFace), value)
    End Sub

    Public Function GetSortKey() As String
        Return GetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionSortKey))
    End Function

    Public Sub SetSortKey(ByVal value As String)
        SetCellText(Me.MyVisioRow.Cell(Visio.VisCellIndices.visActionSortKey), value)
    End Sub

    Public Sub Delete()
        ' The row is removed from the Action section at its current index. The field is then
        ' cleared, so a later call on this wrapper throws a NullReferenceException.
        Me.MyVisioRow.Shape.DeleteRow(Visio.VisSectionIndices.visSectionAction, Me.MyVisioRow.Index)
        Me.MyVisioRow = Nothing
    End Sub

End Class
