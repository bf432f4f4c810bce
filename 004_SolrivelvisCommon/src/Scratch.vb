' Wraps one row of a Visio shape's Scratch section so callers can read and write its six cells, X,
' Y, A, B, C and D, by name instead of by cell index. Every accessor fetches its cell afresh
' through the held Row and passes it to a shared set of cell helpers, so no cell value is cached
' in this class. Each cell gets the same six members: a plain result getter, a result getter with
' a unit code, a string getter, and the three matching setters. In the string members, a flag
' chooses between the text helper and the formula helper. Delete removes the row from its shape
' and clears the reference, so every other member fails once it has run.
Imports Visio = Microsoft.Office.Interop.Visio

Public Class Scratch

#Region "    Declarations    "
    ''' <summary>
    ''' The only state of the class; every getter and setter reaches its cell through this row, and
    ''' it is Nothing after Delete.
    ''' </summary>
    Private MyVisioRow As Visio.Row
#End Region

#Region "    New For Class   "
    ''' <summary>
    ''' The row is stored as given and is not checked, so passing Nothing only fails later, on the
    ''' first cell access. It should be a row of the Scratch section, because the cell indices used
    ''' below are Scratch columns.
    ''' </summary>
    Public Sub New(ByRef row As Visio.Row)
        MyVisioRow = row
    End Sub
#End Region

#Region "    X Properties    "
    ''' <summary>
    ''' Reads the result with no unit code, leaving the unit choice to the helper.
    ''' </summary>
    Public Function GetXResult() As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX))
    End Function

    ''' <summary>
    ''' Same cell as the overload above, but passes unitCode along so the caller chooses the unit of
    ''' the returned number.
    ''' </summary>
    Public Function GetXResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX), unitCode)
    End Function

    ''' <summary>
    ''' The default is True, so calling GetXFormula() with no argument goes to the text helper, not
    ''' the formula helper. Only an explicit False returns the formula.
    ''' </summary>
    Public Function GetXFormula(Optional ByVal valueIsText As Boolean = True) As String
        If valueIsText Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX))
        End If
    End Function

    ''' <summary>
    ''' VB picks this overload for numeric arguments. For example, SetX(2.5) lands here, while
    ''' SetX("2.5") lands on the String overload below.
    ''' </summary>
    Public Sub SetX(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX), value)
    End Sub

    ''' <summary>
    ''' Writes the number together with a unit code, so the value is interpreted in that unit rather
    ''' than in whatever default the helper uses.
    ''' </summary>
    Public Sub SetX(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX), value, unitCode)
    End Sub

    ''' <summary>
    ''' Like the getter, the default routes to the text helper. For example, SetX("Width*0.5")
    ''' stores text, and SetX("Width*0.5", False) stores it as a formula.
    ''' </summary>
    Public Sub SetX(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        If valueIsText Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchX), value)
        End If
    End Sub
#End Region

#Region "    Y Properties    "
    ''' <summary>
    ''' The Y members repeat the X pattern exactly, differing only in the visScratchY cell index.
    ''' </summary>
    Public Function GetYResult() As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY))
    End Function

    Public Function GetYResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY), unitCode)
    End Function

    Public Function GetYFormula(Optional ByVal valueIsText As Boolean = True) As String
        If valueIsText Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY))
        End If
    End Function

    Public Sub SetY(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY), value)
    End Sub

    Public Sub SetY(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY), value, unitCode)
    End Sub

    Public Sub SetY(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        If valueIsText Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchY), value)
        End If
    End Sub
#End Region

#Region "    A functions    "
    ''' <summary>
    ''' The A, B, C and D regions follow the same six-member pattern as X and Y. Adding a member to
    ''' one cell means adding it to all six to keep them parallel.
    ''' </summary>
    Public Function GetAResult() As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA))
    End Function

    Public Function GetAResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA), unitCode)
    End Function

    Public Function GetAFormula(Optional ByVal valueIsText As Boolean = True) As String
        If valueIsText Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA))
        End If
    End Function

    Public Sub SetA(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA), value)
    End Sub

    Public Sub SetA(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA), value, unitCode)
    End Sub

    Public Sub SetA(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        If valueIsText Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchA), value)
        End If
    End Sub
#End Region

#Region "    B functions    "
    ''' <summary>
    ''' B members use visScratchB; otherwise they are identical to A.
    ''' </summary>
    Public Function GetBResult() As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB))
    End Function

    Public Function GetBResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB), unitCode)
    End Function

    Public Function GetBFormula(Optional ByVal valueIsText As Boolean = True) As String
        If valueIsText Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB))
        End If
    End Function

    Public Sub SetB(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB), value)
    End Sub

    Public Sub SetB(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB), value, unitCode)
    End Sub

    Public Sub SetB(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        If valueIsText Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchB), value)
        End If
    End Sub
#End Region

#Region "    C functions    "
    ''' <summary>
    ''' C members use visScratchC; otherwise they are identical to A.
    ''' </summary>
    Public Function GetCResult() As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC))
    End Function

    Public Function GetCResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC), unitCode)
    End Function

    Public Function GetCFormula(Optional ByVal valueIsText As Boolean = True) As String
        If valueIsText Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC))
        End If
    End Function

    Public Sub SetC(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC), value)
    End Sub

    Public Sub SetC(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC), value, unitCode)
    End Sub

    Public Sub SetC(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        If valueIsText Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchC), value)
        End If
    End Sub
#End Region

#Region "    D functions    "
    ''' <summary>
    ''' D members use visScratchD; otherwise they are identical to A.
    ''' </summary>
    Public Function GetDResult() As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD))
    End Function

    Public Function GetDResult(ByVal unitCode As Visio.VisUnitCodes) As Double
        Return GetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD), unitCode)
    End Function

    Public Function GetDFormula(Optional ByVal valueIsText As Boolean = True) As String
        If valueIsText Then
            Return GetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD))
        Else
            Return GetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD))
        End If
    End Function

    Public Sub SetD(ByVal value As Double)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD), value)
    End Sub

    Public Sub SetD(ByVal value As Double, ByVal unitCode As Visio.VisUnitCodes)
        SetCellResult(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD), value, unitCode)
    End Sub

    Public Sub SetD(ByVal value As String, Optional ByVal valueIsText As Boolean = True)
        If valueIsText Then
            SetCellText(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD), value)
        Else
            SetCellFormula(MyVisioRow.Cell(Visio.VisCellIndices.visScratchD), value)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Removes the wrapped row from the shape's Scratch section. The instance is unusable
    ''' afterwards, so callers must drop it as well.
    ''' </summary>
    Public Sub Delete()
        ' The index is read from the row at call time, not stored at construction, so the row's
        ' current position is the one deleted. Rows after it in the section move up by one.
        MyVisioRow.Shape.DeleteRow(Visio.VisSectionIndices.visSectionScratch, MyVisioRow.Index)
        ' Clearing the field makes any later getter or setter, or a second Delete, fail
        ' immediately instead of touching a row that no longer exists.
        MyVisioRow = Nothing
    End Sub
End Class
