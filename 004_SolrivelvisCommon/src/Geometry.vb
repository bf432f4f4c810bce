' Wraps a Visio shape's geometry sections in three layers. Geometries turns zero-based indexes
' into section numbers counted from visSectionFirstComponent. Geometry wraps one section and its
' first row, which holds the NoFill, NoLine, NoShow and NoSnap flags. GeometrysRow wraps any row
' of a section and its X, Y and A to E cells. All cell access goes through Routines: Result
' getters read internal units or a given unit, Formula getters read the formula text, and setters
' use the Force properties so a value is written even when the cell is guarded. Out-of-range
' indexes give Nothing or are ignored, and after Delete a wrapper's fields are Nothing.
Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Public Class Geometries
    ''' <summary>
    ''' Only the shape reference is stored; GeometryCount is read again on each call, so counts and
    ''' valid indexes follow any sections added or deleted since construction.
    ''' </summary>
    Private MyVisioShape As Visio.Shape

    Public Sub New(ByRef visShape As Visio.Shape)
        MyVisioShape = visShape
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Short) As Geometry
        Get
            ' An out-of-range index returns Nothing instead of throwing. The section number is
            ' visSectionFirstComponent plus the index, as in AddItem and DeleteItem, so index 2 asks
            ' for section 12.
            If (index >= 0) And (index <= MyVisioShape.GeometryCount - 1) Then
                ' Building the Geometry can change the shape, because its constructor adds a first
                ' row when the section has none.
                Return New Geometry(MyVisioShape.Section(CType(CShort(Visio.VisSectionIndices.visSectionFirstComponent) + index, Short)))
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the same count the range checks in Item and DeleteItem use, so valid indexes run
    ''' from 0 to Count() - 1.
    ''' </summary>
    Public Function Count() As Short
        Return MyVisioShape.GeometryCount
    End Function

    ''' <summary>
    ''' Appends a section after the existing geometry sections. For example, with 2 geometries it
    ''' asks for section visSectionFirstComponent + 2, and the Geometry constructor then gives that
    ''' empty section its first row.
    ''' </summary>
    Public Function AddItem() As Geometry
        Dim index As Short, section As Visio.Section

        index = MyVisioShape.GeometryCount
        ' The index returned by AddSection overwrites the requested one, so the section is fetched
        ' by the number Visio actually used.
        index = MyVisioShape.AddSection(CType(CShort(Visio.VisSectionIndices.visSectionFirstComponent) + index, Short))
        section = MyVisioShape.Section(index)
        Return New Geometry(section)
    End Function

    ''' <summary>
    ''' An index outside 0 to GeometryCount - 1 is ignored without an error.
    ''' </summary>
    Public Sub DeleteItem(ByVal index As Short)
        If (index >= 0) And (index <= MyVisioShape.GeometryCount - 1) Then
            MyVisioShape.DeleteSection(CType(Visio.VisSectionIndices.visSectionFirstComponent + index, Short))
        End If
    End Sub
End Class

''' <summary>
''' Wraps one geometry section. The flag cells are read from the cached first row, and the section's
''' other rows are reached through Row.
''' </summary>
Public Class Geometry
    ''' <summary>
    ''' The section whose rows Row, Count, DeleteRow and Delete work on.
    ''' </summary>
    Dim MyVisioSection As Visio.Section
    ''' <summary>
    ''' The first row of the section, cached once in the constructor; every flag accessor reads and
    ''' writes its cells.
    ''' </summary>
    Dim MyVisioRow As Visio.Row

    ''' <summary>
    ''' Makes sure the first row exists before it is cached, so the flag accessors always have a row
    ''' to work on. A new, empty section gets a visTagDefault row here.
    ''' </summary>
    Public Sub New(ByRef section As Visio.Section)
        If section.Shape.RowExists(section.Index, Visio.VisRowIndices.visRowFirst, False) = False Then
            section.Shape.AddRow(section.Index, Visio.VisRowIndices.visRowFirst, Visio.VisRowTags.visTagDefault)
        End If
        MyVisioSection = section
        MyVisioRow = section.Row(Visio.VisRowIndices.visRowFirst)
    End Sub

    ''' <summary>
    ''' Index 0 is the same row that the flag accessors use. Any index outside 0 to Count() - 1
    ''' returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Row(ByVal index As Short) As GeometrysRow
        Get
            If (index >= 0) And (index <= MyVisioSection.Count - 1) Then
                Return New GeometrysRow(MyVisioSection.Row(index))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Function Count() As Short
        Return MyVisioSection.Count
    End Function

    ''' <summary>
    ''' Removes the row through the owning shape by section and row index. Out-of-range indexes are
    ''' ignored.
    ''' </summary>
    Public Sub DeleteRow(ByVal index As Short)
        If (index >= 0) And (index <= MyVisioSection.Count - 1) Then
            MyVisioSection.Shape.DeleteRow(MyVisioSection.Index, index)
        End If
    End Sub

    ' Access Methods
    Public Function GetNoFillResult() As Boolean
        ' The result comes back as an Object and is converted to Boolean, so 0 gives False and any
        ' other value gives True.
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoFill))
    End Function

    Public Function GetNoFillFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoFill))
    End Function

    Public Sub SetNoFill(ByVal value As Boolean)
        ' Routines.SetCellResult writes True as 1 and False as 0, and this replaces any formula in
        ' the cell.
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoFill), value)
    End Sub

    Public Sub SetNoFill(ByVal value As String)
        ' The string is written as a formula, not as text, so it can be an expression or a
        ' reference that Visio evaluates.
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoFill), value)
    End Sub

    Public Function GetNoLineResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoLine))
    End Function

    Public Function GetNoLineFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoLine))
    End Function

    Public Sub SetNoLine(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoLine), value)
    End Sub

    Public Sub SetNoLine(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoLine), value)
    End Sub

    Public Function GetNoShowResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoShow))
    End Function

    Public Function GetNoShowFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoShow))
    End Function

    Public Sub SetNoShow(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoShow), value)
    End Sub

    Public Sub SetNoShow(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoShow), value)
    End Sub

    Public Function GetNoSnapResult() As Boolean
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoSnap))
    End Function

    Public Function GetNoSnapFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoSnap))
    End Function

    Public Sub SetNoSnap(ByVal value As Boolean)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoSnap), value)
    End Sub

    Public Sub SetNoSnap(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visCompNoSnap), value)
    End Sub
    ' Delete
    Public Sub Delete()
        ' Removes the whole section, including every row reached through Row. The fields are
        ' cleared afterwards, so any later call on this object throws instead of touching another
        ' section.
        MyVisioSection.Shape.DeleteSection(MyVisioSection.Index)
        MyVisioRow = Nothing
        MyVisioSection = Nothing
    End Sub
End Class

''' <summary>
''' Wraps a single row of a geometry section. What the A to E cells mean depends on the row type.
''' </summary>
Public Class GeometrysRow
    ''' <summary>
    ''' Section and row index are taken from this row on each call, not stored separately.
    ''' </summary>
    Dim MyVisioRow As Visio.Row

    Public Sub New(ByRef row As Visio.Row)
        MyVisioRow = row
    End Sub

    ' Access Methods
    Public Function GetRowType() As Visio.VisRowTags
        ' The type is looked up through the shape, using the row's current section index and row
        ' index.
        Return MyVisioRow.Shape.RowType(MyVisioRow.ContainingSection.Index, MyVisioRow.Index)
    End Function

    Public Sub SetRowType(ByVal rowType As Visio.VisRowTags)
        ' The row type cannot be written directly. Routines deletes the row, adds a row of the new
        ' type at the same index and copies the old formulas into it cell by cell.
        Routines.SetGeometorysRowType(MyVisioRow.Shape, MyVisioRow.ContainingSection.Index, MyVisioRow.Index, rowType)
    End Sub

    Public Function GetXResult() As Double
        ' Returns the value in Visio internal units, without any unit conversion.
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visX))
    End Function

    Public Function GetXResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        ' Returns the value converted to unitCode, for example visMillimeters.
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visX), unitCode)
    End Function

    Public Function GetXFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visX))
    End Function

    Public Sub SetX(ByVal value As Double)
        ' The value is taken as internal units and forced into the cell, so it replaces any
        ' formula there.
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visX), value)
    End Sub

    Public Sub SetX(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        ' The value is taken in unitCode, so SetX(10, visMillimeters) stores 10 mm.
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visX), value, unitCode)
    End Sub

    Public Sub SetX(ByVal value As String)
        ' The string is stored as a formula, so an expression such as Width*0.5 keeps following
        ' the shape's width.
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visX), value)
    End Sub

    Public Function GetYResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visY))
    End Function

    Public Function GetYResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visY), unitCode)
    End Function

    Public Function GetYFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visY))
    End Function

    Public Sub SetY(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visY), value)
    End Sub

    Public Sub SetY(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visY), value, unitCode)
    End Sub

    Public Sub SetY(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visY), value)
    End Sub

    ''' <summary>
    ''' A to E have no fixed meaning. Their role comes from the row type that GetRowType returns.
    ''' </summary>
    Public Function GetAResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visA))
    End Function

    Public Function GetAResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visA), unitCode)
    End Function

    Public Function GetAFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visA))
    End Function

    Public Sub SetA(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visA), value)
    End Sub

    Public Sub SetA(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visA), value, unitCode)
    End Sub

    Public Sub SetA(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visA), value)
    End Sub

    Public Function GetBResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visB))
    End Function

    Public Function GetBResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visB), unitCode)
    End Function

    Public Function GetBFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visB))
    End Function

    Public Sub SetB(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visB), value)
    End Sub

    Public Sub SetB(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visB), value, unitCode)
    End Sub

    Public Sub SetB(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visB), value)
    End Sub

    Public Function GetCResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visC))
    End Function

    Public Function GetCResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visC), unitCode)
    End Function

    Public Function GetCFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visC))
    End Function

    Public Sub SetC(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visC), value)
    End Sub

    Public Sub SetC(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visC), value, unitCode)
    End Sub

    Public Sub SetC(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visC), value)
    End Sub

    Public Function GetDResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visD))
    End Function

    Public Function GetDResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visD), unitCode)
    End Function

    Public Function GetDFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visD))
    End Function

    Public Sub SetD(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visD), value)
    End Sub

    Public Sub SetD(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visD), value, unitCode)
    End Sub

    Public Sub SetD(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visD), value)
    End Sub

    Public Function GetEResult() As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visE))
    End Function

    Public Function GetEResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return Routines.GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visE), unitCode)
    End Function

    Public Function GetEFormula() As String
        Return Routines.GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visE))
    End Function

    Public Sub SetE(ByVal value As Double)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visE), value)
    End Sub

    Public Sub SetE(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        Routines.SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visE), value, unitCode)
    End Sub

    Public Sub SetE(ByVal value As String)
        Routines.SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visE), value)
    End Sub


    ''' <summary>
    ''' Deletes the row at its current index in its section. The field is cleared so later calls
    ''' throw instead of reaching whatever row now sits at that index.
    ''' </summary>
    Public Sub Delete()
        MyVisioRow.Shape.DeleteRow(MyVisioRow.ContainingSection.Index, MyVisioRow.Index)
        MyVisioRow = Nothing
    End Sub

End Class
