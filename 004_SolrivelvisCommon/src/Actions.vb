' Gives indexed, named and counted access to a shape's Action section and returns a new Action
' wrapper for each row it hands out. The constructor makes sure the section exists. Every later
' member reads the live section, so counts and index bounds follow rows added or deleted since.
Imports Microsoft.Office.Interop

Public Class Actions
    Private MyVisioSection As Visio.Section

    Public Sub New(ByRef visShape As Visio.Shape)

        ' visExistsAnywhere also counts a section inherited from the master, so the section is
        ' added only when the shape has none at all; constructing an Actions object can therefore
        ' change the shape.
        If Not visShape.SectionExists(Visio.VisSectionIndices.visSectionAction, Visio.VisExistsFlags.visExistsAnywhere) Then
            visShape.AddSection(Visio.VisSectionIndices.visSectionAction)
        End If
        MyVisioSection = visShape.Section(Visio.VisSectionIndices.visSectionAction)

    End Sub

    Default Public ReadOnly Property Row(ByVal index As Short) As Action
        Get
            ' An out-of-range index yields Nothing rather than an error: with 3 rows, indices 0 to
            ' 2 return wrappers, while -1 or 3 return Nothing.
            If 0 <= index And index <= (MyVisioSection.Count - 1) Then
                Return New Action(MyVisioSection.Row(index))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Default Public ReadOnly Property Row(ByVal name As String) As Action
        Get
            Dim i As Short
            ' String.Equals compares names case-sensitively, and the first match wins. On an empty
            ' section the upper bound is -1, so the loop never runs and Nothing is returned.
            For i = 0 To (MyVisioSection.Count - 1)
                If MyVisioSection.Row(i).Name.Equals(name) Then
                    Return New Action(MyVisioSection.Row(i))
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Function Count() As Short
        Return MyVisioSection.Count
    End Function

    Public Function AddRow() As Action
        Dim rowIndex As Short
        rowIndex = MyVisioSection.Shape.AddRow(Visio.VisSectionIndices.visSectionAction, Visio.VisRowIndices.visRowLast, Visio.VisRowTags.visTagDefault)
        Return New Action(MyVisioSection.Row(rowIndex))
    End Function

    Public Function AddNamedRow(ByVal name As String) As Action
        Dim newRow As Visio.Row = AddNamedRowTry(MyVisioSection, name)
        ' When AddNamedRowTry gives back Nothing, the If body is skipped and the function ends
        ' with no Return, which in VB yields Nothing.
        If Not IsNothing(newRow) Then
            Return New Action(newRow)
        End If
    End Function

    Public Sub DeleteRow(ByVal index As Short)
        If 0 <= index And index <= (MyVisioSection.Count - 1) Then
            MyVisioSection.Shape.DeleteRow(Visio.VisSectionIndices.visSectionAction, index)
        End If
    End Sub

    Public Sub DeleteRow(ByVal name As String)
        Dim i As Short
        ' The loop runs from the last row down, so a delete never shifts a row not yet visited;
        ' every matching row is removed.
        For i = (MyVisioSection.Count - 1) To 0 Step -1
            If MyVisioSection.Row(i).Name.Equals(name) Then
                MyVisioSection.Shape.DeleteRow(Visio.VisSectionIndices.visSectionAction, i)
            End If
        Next
    End Sub
End Class
