Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop

''' <summary>
''' Shared cell helpers used by all wrappers. Every write uses a Force property, so cells whose
''' formulas are guarded are overwritten as well.
''' </summary>
Friend Class Routines

    ' Cell Access
    Friend Shared Function GetCellResult(ByRef visCell As Visio.Cell) As Object
        Try
            Return visCell.ResultIU
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function GetCellResult(ByRef visCell As Visio.Cell, ByVal unitCode As Visio.VisUnitCodes) As Object
        Try
            Return visCell.Result(unitCode)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function GetCellFormula(ByRef visCell As Visio.Cell) As String
        Return visCell.Formula
    End Function

    Friend Shared Function GetCellText(ByRef visCell As Visio.Cell) As String
        Try
            Return visCell.ResultStr(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Sub SetCellResult(ByRef visCell As Visio.Cell, ByVal value As Object)
        Try
            ' Booleans are turned into 1 or 0 explicitly before writing. A Nothing value fails on
            ' GetType and the exception is rethrown.
            If value.GetType.Equals(GetType(Boolean)) Then
                If value = True Then
                    visCell.ResultIUForce = 1
                Else
                    visCell.ResultIUForce = 0
                End If
            Else
                ' Any other value goes to ResultIUForce unchanged and is taken as internal units.
                visCell.ResultIUForce = value
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Shared Sub SetCellResult(ByRef visCell As Visio.Cell, ByVal value As Object, ByVal unitCode As Visio.VisUnitCodes)
        Try
            ' The value is interpreted in unitCode, for example 25.4 with millimetres for one
            ' inch.
            visCell.ResultForce(unitCode) = value
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Shared Sub SetCellFormula(ByRef visCell As Visio.Cell, ByVal value As String)
        Try
            visCell.FormulaForce = value
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Shared Sub SetCellText(ByRef visCell As Visio.Cell, ByVal value As String)
        Try
            ' The text is wrapped in double quotes so Visio stores it as a string literal rather
            ' than evaluating it. For example, abc is written as "abc".
            ' Quote characters inside the text are doubled so they stay part of the literal.
            visCell.FormulaForce = Chr(34) + Replace(value, Chr(34), Chr(34) & Chr(34)) + Chr(34)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' Geometry access
    Friend Shared Sub SetRowName(ByRef visRow As Visio.Row, ByVal name As String)
        Try
            visRow.Name = name

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Shared Function AddNamedRowTry(ByRef visSection As Visio.Section, ByVal name As String) As Visio.Row
        Dim visRowIndex As Short
        Try
            ' AddNamedRow returns the index of the new row, which is used to fetch and return the
            ' row itself.
            visRowIndex = visSection.Shape.AddNamedRow(visSection.Index, name, Visio.VisRowTags.visTagDefault)
            Return visSection.Row(visRowIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Sub SetGeometorysRowType(ByRef visShape As Visio.Shape, ByVal sectionIndex As Short, ByVal rowIndex As Short, ByVal rowType As Visio.VisRowTags)
        Dim formulas As New System.Collections.Generic.List(Of String)
        Dim visRow As Visio.Row
        Dim i As Short
        Try
            ' A row's type cannot be written, so the row is replaced by a new row of that type at the
            ' same index, and the old row's formulas are copied into it cell by cell.
            visRow = visShape.Section(sectionIndex).Row(rowIndex)
            For i = 0 To visRow.Count - 1
                formulas.Add(visRow.Cell(i).Formula)
            Next
            visShape.DeleteRow(sectionIndex, rowIndex)
            visShape.AddRow(sectionIndex, rowIndex, rowType)
            visRow = visShape.Section(sectionIndex).Row(rowIndex)
            For i = 0 To formulas.Count - 1
                visRow.Cell(i).FormulaForce = formulas(i)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
