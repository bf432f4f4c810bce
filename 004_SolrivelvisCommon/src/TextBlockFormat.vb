' Wraps the Text Block Format row of a Visio shape's ShapeSheet so callers can read and write its
' margins, text background, background transparency, text direction, vertical alignment and
' default tab stop without handling section, row and cell indices. The constructor looks up the
' row once and stores it. Every accessor then picks one cell from that stored row by its cell
' index and passes it to the shared helpers GetCellResult, GetCellFormula, SetCellResult or
' SetCellFormula. Each property offers the same kinds of access: read a value, read the formula
' text, write a value, or write a formula. Because the Row reference is kept, an instance stays
' bound to the shape it was built from.
Imports Visio = Microsoft.Office.Interop.Visio
Imports Microsoft.Office.Interop.Visio.VisSectionIndices
Imports Microsoft.Office.Interop.Visio.VisRowIndices
Imports Microsoft.Office.Interop.Visio.VisCellIndices

Public Class TextBlockFormat
    ''' <summary>
    ''' Holds the Text Block Format row of the object section. It is set only in the constructor and
    ''' read by every accessor, so it must be assigned before any get or set is called.
    ''' </summary>
    Dim MyVisioRow As Visio.Row

    ''' <summary>
    ''' The shape is passed ByRef but is never reassigned here; only its row is looked up and
    ''' stored. The imported Visio enumerations let visSectionObject and visRowText be used without
    ''' qualification.
    ''' </summary>
    Sub New(ByRef visShape As Visio.Shape)
        MyVisioRow = visShape.Section(visSectionObject).Row(visRowText)
    End Sub

#Region " Left margin "
    ''' <summary>
    ''' Calls GetCellResult without a unit argument, so the unit is whatever that helper's
    ''' single-argument form uses. Use the overload below when a specific unit is needed.
    ''' </summary>
    Function GetLeftMarginResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkLeftMargin))
    End Function
    ''' <summary>
    ''' Passing a unit code, for example visInches or visCentimeters, asks GetCellResult for the
    ''' margin in that unit.
    ''' </summary>
    Function GetLeftMarginResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkLeftMargin), unitCode)
    End Function
    ''' <summary>
    ''' Returns the cell's formula text rather than its evaluated value, which shows whether the
    ''' margin is computed from other cells.
    ''' </summary>
    Function GetLeftMarginFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkLeftMargin))
    End Function

    ''' <summary>
    ''' Overload resolution picks the setter by argument type. SetLeftMargin(0.1) comes here,
    ''' SetLeftMargin(0.1, visInches) goes to the next overload, and SetLeftMargin("0.1 in") goes to
    ''' the String form, which writes a formula.
    ''' </summary>
    Sub SetLeftMargin(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visTxtBlkLeftMargin), value)
    End Sub
    Sub SetLeftMargin(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visTxtBlkLeftMargin), value, unitCode)
    End Sub
    ''' <summary>
    ''' Passes the string to SetCellFormula, so even a quoted plain number is written as a formula
    ''' rather than as a result.
    ''' </summary>
    Sub SetLeftMargin(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkLeftMargin), value)
    End Sub
#End Region

#Region " Right margin "
    ''' <summary>
    ''' The right, top and bottom margin regions follow the left margin pattern exactly and differ
    ''' only in the cell index they pass.
    ''' </summary>
    Function GetRightMarginResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkRightMargin))
    End Function
    Function GetRightMarginResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkRightMargin), unitCode)
    End Function
    Function GetRightMarginFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkRightMargin))
    End Function

    Sub SetRightMargin(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visTxtBlkRightMargin), value)
    End Sub
    Sub SetRightMargin(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visTxtBlkRightMargin), value, unitCode)
    End Sub
    Sub SetRightMargin(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkRightMargin), value)
    End Sub
#End Region

#Region " Text background "
    ''' <summary>
    ''' Unlike the length cells, the background, direction and vertical alignment accessors use Byte
    ''' for the value and have no unit-code overloads.
    ''' </summary>
    Function GetTextBkgndResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkBkgnd))
    End Function
    Function GetTextBkgndFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkBkgnd))
    End Function

    ''' <summary>
    ''' A Byte argument binds to this overload, and a String argument binds to the formula overload
    ''' below.
    ''' </summary>
    Sub SetTextBkgnd(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visTxtBlkBkgnd), value)
    End Sub
    Sub SetTextBkgnd(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkBkgnd), value)
    End Sub
#End Region

#Region " Top margin "
    Function GetTopMarginResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkTopMargin))
    End Function
    Function GetTopMarginResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkTopMargin), unitCode)
    End Function
    Function GetTopMarginFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkTopMargin))
    End Function

    Sub SetTopMargin(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visTxtBlkTopMargin), value)
    End Sub
    Sub SetTopMargin(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visTxtBlkTopMargin), value, unitCode)
    End Sub
    Sub SetTopMargin(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkTopMargin), value)
    End Sub
#End Region

#Region " Bottom margin "
    Function GetBottomMarginResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkBottomMargin))
    End Function
    Function GetBottomMarginResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkBottomMargin), unitCode)
    End Function
    Function GetBottomMarginFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkBottomMargin))
    End Function

    Sub SetBottomMargin(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visTxtBlkBottomMargin), value)
    End Sub
    Sub SetBottomMargin(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visTxtBlkBottomMargin), value, unitCode)
    End Sub
    Sub SetBottomMargin(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkBottomMargin), value)
    End Sub
#End Region

#Region " Text background transparency "
    ''' <summary>
    ''' Transparency is read and written as a Double and has no unit-code overload.
    ''' </summary>
    Function GetTextBkgndTransResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkBkgndTrans))
    End Function
    Function GetTextBkgndTransFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkBkgndTrans))
    End Function

    Sub SetTextBkgndTrans(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visTxtBlkBkgndTrans), value)
    End Sub
    Sub SetTextBkgndTrans(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkBkgndTrans), value)
    End Sub
#End Region

#Region " Text direction "
    ''' <summary>
    ''' Follows the same Byte-valued pattern as the text background accessors, with no unit
    ''' overloads.
    ''' </summary>
    Function GetTextDirectionResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkDirection))
    End Function
    Function GetTextDirectionFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkDirection))
    End Function

    Sub SetTextDirection(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visTxtBlkDirection), value)
    End Sub
    Sub SetTextDirection(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkDirection), value)
    End Sub
#End Region

#Region " Vertical align "
    Function GetVerticalAlignResult() As Byte
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkVerticalAlign))
    End Function
    Function GetVerticalAlignFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkVerticalAlign))
    End Function

    Sub SetVerticalAlign(ByVal value As Byte)
        SetCellResult(MyVisioRow.Cell(visTxtBlkVerticalAlign), value)
    End Sub
    Sub SetVerticalAlign(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkVerticalAlign), value)
    End Sub
#End Region

#Region " Default tab stop "
    ''' <summary>
    ''' The default tab stop gets the same unit-aware get and set overloads as the margins.
    ''' </summary>
    Function GetDefaultTabStopResult() As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkDefaultTabStop))
    End Function
    Function GetDefaultTabStopResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(visTxtBlkDefaultTabStop), unitCode)
    End Function
    Function GetDefaultTabStopFormula() As String
        Return GetCellFormula(MyVisioRow.Cell(visTxtBlkDefaultTabStop))
    End Function

    Sub SetDefaultTabStop(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(visTxtBlkDefaultTabStop), value)
    End Sub
    Sub SetDefaultTabStop(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(visTxtBlkDefaultTabStop), value, unitCode)
    End Sub
    Sub SetDefaultTabStop(ByVal value As String)
        SetCellFormula(MyVisioRow.Cell(visTxtBlkDefaultTabStop), value)
    End Sub
#End Region

End Class
