Imports Microsoft.Office.Interop

Public Class Scratchies
    Private MyVisioSection As Visio.Section

    ''' <summary>
    ''' Adds the scratch section when the shape lacks it, so every later lookup, AddRow and DeleteRow
    ''' has a section to work on.
    ''' </summary>
    Public Sub New(ByRef visShape As Visio.Shape)

        If Not visShape.SectionExists(Visio.VisSectionIndices.visSectionScratch, Visio.VisExistsFlags.visExistsAnywhere) Then
            visShape.AddSection(Visio.VisSectionIndices.visSectionScratch)
        End If
        MyVisioSection = visShape.Section(Visio.VisSectionIndices.visSectionScratch)

    End Sub

    ''' <summary>
    ''' Scratch rows have no names, only indexes. Any index outside 0 to Count - 1 returns Nothing
    ''' rather than throwing.
    ''' </summary>
    Default Public ReadOnly Property Row(ByVal index As Short) As Scratch
        Get
            If 0 <= index And index <= (MyVisioSection.Count - 1) Then
                Return New Scratch(MyVisioSection.Row(index))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Function Count() As Short
        Return MyVisioSection.Count
    End Function

    Public Function AddRow() As Scratch
        Dim rowIndex As Short
        rowIndex = MyVisioSection.Shape.AddRow(Visio.VisSectionIndices.visSectionScratch, Visio.VisRowIndices.visRowLast, Visio.VisRowTags.visTagDefault)
        Return New Scratch(MyVisioSection.Row(rowIndex))
    End Function

    Public Sub DeleteRow(ByVal index As Short)
        If 0 <= index And index <= (MyVisioSection.Count - 1) Then
            MyVisioSection.Shape.DeleteRow(Visio.VisSectionIndices.visSectionScratch, index)
        End If
    End Sub
End Class
