Imports Visio = Microsoft.Office.Interop.Visio

Public Class CustomProperties
    Private MyVisioSection As Visio.Section 'Declare the Section Object

#Region "Methods"

    ''' <summary>
    ''' Constructing this adds a property section to the shape when it has none.
    ''' visExistsAnywhere also counts a section inherited from a master, and then no local
    ''' section is added.
    ''' </summary>
    Public Sub New(ByRef visShape As Visio.Shape)
        'Add the section object to the class, when the class is initiated
        If Not visShape.SectionExists(Visio.VisSectionIndices.visSectionProp, Visio.VisExistsFlags.visExistsAnywhere) Then
            visShape.AddSection(Visio.VisSectionIndices.visSectionProp)
        End If
        MyVisioSection = visShape.Section(Visio.VisSectionIndices.visSectionProp)
    End Sub

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing. On an empty section the upper
    ''' bound is -1, so every index does.
    ''' </summary>
    Default Public ReadOnly Property Row(ByVal index As Int16) As CustomProperty
        Get
            'Returns a row at the specified index
            If 0 <= index And index <= MyVisioSection.Count - 1 Then
                Return New CustomProperty(MyVisioSection.Row(index))
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only the first row whose name matches exactly, case included, is returned. Nothing comes
    ''' back when none matches.
    ''' </summary>
    Default Public ReadOnly Property Row(ByVal name As String) As CustomProperty
        Get
            'Returns a row especified by it's name
            For i As Int16 = 0 To MyVisioSection.Count - 1
                If MyVisioSection.Row(i).Name.Equals(name) Then
                    Return New CustomProperty(MyVisioSection.Row(i))
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Function Count() As Int16
        'Returns the number of rows
        Return MyVisioSection.Count
    End Function

    ''' <summary>
    ''' The new row is appended after the last one, and the index Visio returns is used to fetch
    ''' it.
    ''' </summary>
    Public Function AddRow() As CustomProperty
        'Adds a row and returns the row object
        Dim index As Int16
        index = MyVisioSection.Shape.AddRow(Visio.VisSectionIndices.visSectionProp, Visio.VisRowIndices.visRowLast, Visio.VisRowTags.visTagDefault)
        Return New CustomProperty(MyVisioSection.Row(index))
    End Function

    ''' <summary>
    ''' Returns Nothing when AddNamedRowTry yields no row.
    ''' </summary>
    Public Function AddNamedRow(ByVal name As String) As CustomProperty
        Dim row As Visio.Row
        'Adds a row with the specified name and returns the row object
        row = AddNamedRowTry(MyVisioSection, name)
        If Not IsNothing(row) Then
            Return New CustomProperty(row)
        End If
    End Function

    ''' <summary>
    ''' An index out of range is ignored without error.
    ''' </summary>
    Public Sub DeleteRow(ByVal index As Int16)
        'Deletes a row specified by index
        If 0 <= index And index <= MyVisioSection.Count - 1 Then
            MyVisioSection.Shape.DeleteRow(Visio.VisSectionIndices.visSectionProp, index)
        End If
    End Sub

    ''' <summary>
    ''' Walking from the last row down keeps the indexes of unchecked rows stable. With rows A,
    ''' B, B, a forward loop deleting index 1 would shift the second B to index 1 and skip it.
    ''' </summary>
    Public Sub DeleteRow(ByVal name As String)
        'Deletes all rows that match the specified name
        For i As Int16 = CShort(MyVisioSection.Count - 1) To 0 Step -1
            If MyVisioSection.Row(i).Name.Equals(name) Then
                MyVisioSection.Shape.DeleteRow(Visio.VisSectionIndices.visSectionProp, i)
            End If
        Next
    End Sub

#End Region
End Class
