Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Class to simplify reading Visio User-Defined Cell Object in Shape Data subsection of Shape object
''' </summary>
''' <remarks></remarks>
Public Class UserDefinedCells

    Private MyVisioSection As Visio.Section


    Public Sub New(ByRef visShape As Shape)
        ' With 0 as the second argument, a section inherited from the master also counts as
        ' existing, so none is added in that case.
        If NOT (visShape.SectionExists(VisSectionIndices.visSectionUser, VisExistsFlags.visExistsAnywhere)) Then
            ' Constructing this object changes the shape: a missing User section is added even
            ' when the caller only reads.
            visShape.AddSection(VisSectionIndices.visSectionUser)
        End If
        MyVisioSection = visShape.Section(VisSectionIndices.visSectionUser)
    End Sub

    ''' <summary>
    ''' Indexer for get access to the UserDefinedCell collection (integer based)
    ''' </summary>
    ''' <param name="index"></param>
    ''' <value>Index is of the form VisRowIndices.VisRowNr</value>
    ''' <returns>Reference to a UserDefinedCell object</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Row(ByVal index As Short) As UserDefinedCell
        Get
            'check if index is out of range
            If (index >= 0 And index <= MyVisioSection.Count - 1) Then
                Dim myVisioRow As Visio.Row = MyVisioSection.Row(index)
                ' Each call builds a new wrapper, so two lookups of the same row give different
                ' objects. Compare rows, not wrappers.
                Return New UserDefinedCell(myVisioRow)
            End If
            ' An out-of-range index, including any index when the section is empty, returns
            ' Nothing instead of throwing.
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Indexer for get access to the UserDefinedCell collection (string based)
    ''' </summary>
    ''' <param name="name"></param>
    ''' <value>Index is of the form VisRowIndices.VisRowNr</value>
    ''' <returns>Reference to a UserDefinedCell object</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Row(ByVal name As String) As UserDefinedCell
        Get
            For X As Short = 0 To MyVisioSection.Count - 1
                ' The comparison is case-sensitive and the first match wins. A Nothing name never
                ' matches, so the lookup returns Nothing.
                If (MyVisioSection.Row(X).Name.Equals(name)) Then
                    Dim myVisioRow As Visio.Row = MyVisioSection.Row(X)
                    Return New UserDefinedCell(myVisioRow)
                End If
            Next
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Return the number of UserDefinedCell objects contained in the UseDefinedCells subsection
    ''' </summary>
    ''' <returns>short value</returns>
    ''' <remarks></remarks>
    Public Function Count() As Short
        Count = MyVisioSection.Count
    End Function

    ''' <summary>
    ''' Add a new UserDefinedCell object into the Section 
    ''' </summary>
    ''' <returns>UserDefinedCell object (reference)</returns>
    ''' <remarks></remarks>
    Public Function AddRow() As UserDefinedCell
        'Add a new row at the end of the UserDefinedCell subsection
        Dim rowNumber As Short = MyVisioSection.Shape.AddRow(Visio.VisSectionIndices.visSectionUser, Visio.VisRowIndices.visRowLast, Visio.VisRowTags.visTagDefault)
        ' visRowLast appends, and the returned number is the new row's index, which is then used
        ' to fetch the row.
        Dim myVisioRow As Visio.Row = MyVisioSection.Row(rowNumber)
        Return New UserDefinedCell(myVisioRow)
    End Function

    ''' <summary>
    ''' Add a new row with the given name into the Section
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns>UserDefinedCell object (reference)</returns>
    ''' <remarks></remarks>
    Public Function AddNamedRow(ByVal name As String) As UserDefinedCell
        Dim myVisioRow As Visio.Row = AddNamedRowTry(MyVisioSection, name)
        If (Not IsNothing(myVisioRow)) Then
            Return New UserDefinedCell(myVisioRow)
        End If
        ' Returns Nothing when AddNamedRowTry gives no row, so callers must check the result.
        Return Nothing
    End Function

    ''' <summary>
    ''' Delete the given row from the Section 
    ''' </summary>
    ''' <param name="index"></param>
    ''' <remarks></remarks>
    Public Sub DeleteRow(ByVal index As Short)
        ' An out-of-range index is ignored without error. After a deletion, later rows move up one
        ' index, so indices held by callers go stale.
        If (index >= 0 And index <= MyVisioSection.Count - 1) Then
            MyVisioSection.Shape.DeleteRow(VisSectionIndices.visSectionUser, index)
        End If
    End Sub

    ''' <summary>
    ''' Delete the given row by name from the Section 
    ''' </summary>
    ''' <param name="name"></param>
    ''' <remarks></remarks>
    Public Sub DeleteRow(ByVal name As String)
        ' From the last row down, so a delete never shifts a row not yet visited; every row
        ' with this name is removed.
        For X As Short = CShort(MyVisioSection.Count - 1) To 0 Step -1
            If (MyVisioSection.Row(X).Name.Equals(name)) Then
                MyVisioSection.Shape.DeleteRow(VisSectionIndices.visSectionUser, X)
            End If
        Next
    End Sub

End Class
