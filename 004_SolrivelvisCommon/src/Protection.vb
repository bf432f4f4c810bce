' Wraps the lock cells of one Visio shape so that callers can read and write each protection flag
' without indexing the ShapeSheet themselves. The constructor finds the shape's lock row once and
' keeps it. Every accessor then picks one cell from that stored row by its VisCellIndices value
' and passes it to a helper in Routines. Each lock has four members: a Boolean read of the cell's
' evaluated result, a String read of its formula, and two SetLock overloads. The Boolean overload
' goes to the result writer and the String overload goes to the formula writer. The only order the
' calls need is that the object is constructed first.
Imports Visio = Microsoft.Office.Interop.Visio

Public Class Protection
    ''' <summary>
    ''' Every member below shares this row. It is set only in the constructor, so an instance stays
    ''' tied to the shape it was built from, and working on another shape means creating a new
    ''' Protection.
    ''' </summary>
    Private MyVisioRow As Visio.Row

    ''' <summary>
    ''' visShape is only read here and never reassigned, so passing it ByRef has no effect on the
    ''' caller's variable. The class keeps the lock row, not the shape itself.
    ''' </summary>
    Sub New(ByRef visShape As Visio.Shape)
        ' All lock cells sit in the visRowLock row of the object section, so this one row serves
        ' every member below.
        MyVisioRow = visShape.Section(Visio.VisSectionIndices.visSectionObject).Row(Visio.VisRowIndices.visRowLock)
    End Sub

#Region " Protection_LockWidth "
    ''' <summary>
    ''' The Cell lookup runs on every call instead of being cached, so each read sees the cell as it
    ''' is now, including changes made in Visio after construction.
    ''' </summary>
    Public Function GetLockWidthResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockWidth))
    End Function
    ''' <summary>
    ''' This returns the text held in the cell, which may be an expression. The Result getter
    ''' returns the evaluated value instead, so the two can differ, for example when the formula
    ''' refers to another cell.
    ''' </summary>
    Public Function GetLockWidthFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockWidth))
    End Function
    ''' <summary>
    ''' Overload resolution chooses the path. SetLockWidth(True) binds here and writes through
    ''' SetCellResult, while SetLockWidth("1") binds to the String overload below and writes the
    ''' text 1 as a formula.
    ''' </summary>
    Public Sub SetLockWidth(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockWidth), value)
    End Sub
    ''' <summary>
    ''' The string is passed on unchanged as formula text. Any check or error for a bad formula
    ''' comes from Routines.SetCellFormula or from Visio, not from this class.
    ''' </summary>
    Public Sub SetLockWidth(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockWidth), value)
    End Sub
#End Region
#Region " Protection_LockHeight "
    ''' <summary>
    ''' This region repeats the LockWidth pattern with only the cell index changed. When copying a
    ''' region to add a lock, change the VisCellIndices member in all four members, because a missed
    ''' one reads or writes a different lock without any error.
    ''' </summary>
    Public Function GetLockHeightResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockHeight))
    End Function
    Public Function GetLockHeightFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockHeight))
    End Function
    Public Sub SetLockHeight(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockHeight), value)
    End Sub
    Public Sub SetLockHeight(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockHeight), value)
    End Sub
#End Region
#Region " Protection_LockMoveX "
    ''' <summary>
    ''' The horizontal and vertical move locks are separate cells. Setting LockMoveX leaves vertical
    ''' movement governed by LockMoveY alone.
    ''' </summary>
    Public Function GetLockMoveXResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveX))
    End Function
    Public Function GetLockMoveXFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveX))
    End Function
    Public Sub SetLockMoveX(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveX), value)
    End Sub
    Public Sub SetLockMoveX(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveX), value)
    End Sub
#End Region
#Region " Protection_LockMoveY "
    Public Function GetLockMoveYResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveY))
    End Function
    Public Function GetLockMoveYFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveY))
    End Function
    Public Sub SetLockMoveY(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveY), value)
    End Sub
    Public Sub SetLockMoveY(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockMoveY), value)
    End Sub
#End Region
#Region " Protection_LockAspect "
    ''' <summary>
    ''' LockAspect is its own cell in this row, and setting it through this class does not write the
    ''' LockWidth or LockHeight cells.
    ''' </summary>
    Public Function GetLockAspectResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockAspect))
    End Function
    Public Function GetLockAspectFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockAspect))
    End Function
    Public Sub SetLockAspect(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockAspect), value)
    End Sub
    Public Sub SetLockAspect(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockAspect), value)
    End Sub
#End Region
#Region " Protection_LockDelete "
    ''' <summary>
    ''' Like every getter here, this returns a Boolean whatever the formula text is. The conversion
    ''' from the cell's value is done entirely by Routines.GetCellResult.
    ''' </summary>
    Public Function GetLockDeleteResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockDelete))
    End Function
    Public Function GetLockDeleteFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockDelete))
    End Function
    Public Sub SetLockDelete(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockDelete), value)
    End Sub
    Public Sub SetLockDelete(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockDelete), value)
    End Sub
#End Region
#Region " Protection_LockBegin "
    ''' <summary>
    ''' LockBegin and LockEnd are separate cells for the begin and end points of a one-dimensional
    ''' shape, so locking both ends takes two independent calls.
    ''' </summary>
    Public Function GetLockBeginResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockBegin))
    End Function
    Public Function GetLockBeginFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockBegin))
    End Function
    Public Sub SetLockBegin(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockBegin), value)
    End Sub
    Public Sub SetLockBegin(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockBegin), value)
    End Sub
#End Region
#Region " Protection_LockEnd "
    ''' <summary>
    ''' This is the end-point counterpart of LockBegin above and is read and written the same way.
    ''' </summary>
    Public Function GetLockEndResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockEnd))
    End Function
    Public Function GetLockEndFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockEnd))
    End Function
    Public Sub SetLockEnd(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockEnd), value)
    End Sub
    Public Sub SetLockEnd(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockEnd), value)
    End Sub
#End Region
#Region " Protection_LockRotate "
    ''' <summary>
    ''' Each setter writes exactly one cell of the lock row. None of them reads or compares the
    ''' current value first, so setting a lock that is already set still performs the write.
    ''' </summary>
    Public Function GetLockRotateResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockRotate))
    End Function
    Public Function GetLockRotateFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockRotate))
    End Function
    Public Sub SetLockRotate(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockRotate), value)
    End Sub
    Public Sub SetLockRotate(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockRotate), value)
    End Sub
#End Region
#Region " Protection_LockCrop "
    ''' <summary>
    ''' Each call does its own Cell lookup on the COM row object, so setting many locks costs one
    ''' lookup per lock rather than one per batch.
    ''' </summary>
    Public Function GetLockCropResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockCrop))
    End Function
    Public Function GetLockCropFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockCrop))
    End Function
    Public Sub SetLockCrop(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockCrop), value)
    End Sub
    Public Sub SetLockCrop(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockCrop), value)
    End Sub
#End Region
#Region " Protection_LockVtxEdit "
    ''' <summary>
    ''' The Formula getters return whatever text Routines.GetCellFormula provides, so a caller
    ''' comparing formulas should not assume any particular spelling of on or off.
    ''' </summary>
    Public Function GetLockVtxEditResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockVtxEdit))
    End Function
    Public Function GetLockVtxEditFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockVtxEdit))
    End Function
    Public Sub SetLockVtxEdit(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockVtxEdit), value)
    End Sub
    Public Sub SetLockVtxEdit(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockVtxEdit), value)
    End Sub
#End Region
#Region " Protection_LockTextEdit "
    ''' <summary>
    ''' A lock expression can be copied between shapes by pairing a Formula getter with the String
    ''' setter. Read from a Protection built on the source shape, then write to one built on the
    ''' target shape.
    ''' </summary>
    Public Function GetLockTextEditResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockTextEdit))
    End Function
    Public Function GetLockTextEditFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockTextEdit))
    End Function
    Public Sub SetLockTextEdit(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockTextEdit), value)
    End Sub
    Public Sub SetLockTextEdit(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockTextEdit), value)
    End Sub
#End Region
#Region " Protection_LockFormat "
    ''' <summary>
    ''' A String overload whose formula references other cells makes this lock follow those cells,
    ''' while the Boolean overload writes through the result helper instead.
    ''' </summary>
    Public Function GetLockFormatResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockFormat))
    End Function
    Public Function GetLockFormatFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockFormat))
    End Function
    Public Sub SetLockFormat(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockFormat), value)
    End Sub
    Public Sub SetLockFormat(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockFormat), value)
    End Sub
#End Region
#Region " Protection_LockGroup "
    ''' <summary>
    ''' This region differs from the others only in its index constant, so edits to the shared
    ''' pattern must be repeated here to keep the members consistent.
    ''' </summary>
    Public Function GetLockGroupResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockGroup))
    End Function
    Public Function GetLockGroupFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockGroup))
    End Function
    Public Sub SetLockGroup(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockGroup), value)
    End Sub
    Public Sub SetLockGroup(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockGroup), value)
    End Sub
#End Region
#Region " Protection_LockCalcWH "
    ''' <summary>
    ''' This follows the same four-member pattern. The Result and Formula getters both read the same
    ''' cell and differ only in which helper interprets it.
    ''' </summary>
    Public Function GetLockCalcWHResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockCalcWH))
    End Function
    Public Function GetLockCalcWHFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockCalcWH))
    End Function
    Public Sub SetLockCalcWH(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockCalcWH), value)
    End Sub
    Public Sub SetLockCalcWH(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockCalcWH), value)
    End Sub
#End Region
#Region " Protection_LockSelect "
    ''' <summary>
    ''' Reading this lock through GetLockSelectResult returns the evaluated value, which can differ
    ''' from the formula text returned just below.
    ''' </summary>
    Public Function GetLockSelectResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockSelect))
    End Function
    Public Function GetLockSelectFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockSelect))
    End Function
    Public Sub SetLockSelect(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockSelect), value)
    End Sub
    Public Sub SetLockSelect(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockSelect), value)
    End Sub
#End Region
#Region " Protection_LockCustProp "
    ''' <summary>
    ''' This is the last region. Any cell of the lock row that does not appear in these regions has
    ''' no accessor in this class and must be reached through Visio directly.
    ''' </summary>
    Public Function GetLockCustPropResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockCustProp))
    End Function
    Public Function GetLockCustPropFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockCustProp))
    End Function
    Public Sub SetLockCustProp(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visLockCustProp), value)
    End Sub
    Public Sub SetLockCustProp(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visLockCustProp), value)
    End Sub
#End Region

End Class
