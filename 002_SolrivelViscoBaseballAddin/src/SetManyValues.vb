' Collects many Visio cell writes and sends them in one Page.SetResults call. Each Set method
' appends a four-short entry of shape ID, section, row and cell to the SRC stream, and a value at
' the matching index of the results array, advancing the two counters together. SetResults is
' called last, once every cell has been added.
Imports Microsoft.Office.Interop.Visio

Class SetManyValues
    Private count As Integer
    Private SRCStream As Array
    Private results As Array
    Private cellCnt As Integer
    Private valueCnt As Integer

    Public Sub New(ByVal valuesCount As Integer)
        Me.count = valuesCount
        ' Four shorts per cell: for a count of 3 this gives 12 slots, and the third cell fills
        ' indices 8 to 11. Adding more cells than the constructor count makes SetValue throw.
        Me.SRCStream = Array.CreateInstance(GetType(Short), 4 * count)
        Me.results = Array.CreateInstance(GetType(Object), count)
        Me.cellCnt = 0
        Me.valueCnt = 0
    End Sub

    Public Sub SetSRC(ByVal shapeId As Integer, ByVal section As VisSectionIndices, ByVal row As VisRowIndices, ByVal cell As VisCellIndices, ByVal value As Object)
        Me.SRCStream.SetValue(CShort(shapeId), 4 * Me.cellCnt)
        Me.SRCStream.SetValue(CShort(section), 4 * Me.cellCnt + 1)
        Me.SRCStream.SetValue(CShort(row), 4 * Me.cellCnt + 2)
        Me.SRCStream.SetValue(CShort(cell), 4 * Me.cellCnt + 3)
        Me.cellCnt += 1
        Me.SetValue(value)
    End Sub

    Public Sub SetUserCell(ByVal shapeId As Integer, ByVal rowIndex As Integer, ByVal value As Object)
        Me.SetUserCellSRC(shapeId, rowIndex)
        Me.SetValue(value)
    End Sub

    Private Sub SetUserCellSRC(ByVal shapeId As Integer, ByVal rowIndex As Integer)
        Me.SRCStream.SetValue(CShort(shapeId), 4 * Me.cellCnt)
        Me.SRCStream.SetValue(CShort(VisSectionIndices.visSectionUser), 4 * Me.cellCnt + 1)
        ' The row is an offset from the first User row, so rowIndex 0 targets the first row of the
        ' User section.
        Me.SRCStream.SetValue(CShort(VisRowIndices.visRowUser + rowIndex), 4 * Me.cellCnt + 2)
        Me.SRCStream.SetValue(CShort(VisCellIndices.visUserValue), 4 * Me.cellCnt + 3)
        Me.cellCnt += 1
    End Sub

    Public Sub SetCustProp(ByVal shapeId As Integer, ByVal rowIndex As Integer, ByVal value As Object)
        Me.SetCustPropSRC(shapeId, rowIndex)
        Me.SetValue(value)
    End Sub

    Private Sub SetCustPropSRC(ByVal shapeId As Integer, ByVal rowIndex As Integer)
        Me.SRCStream.SetValue(CShort(shapeId), 4 * Me.cellCnt)
        Me.SRCStream.SetValue(CShort(VisSectionIndices.visSectionProp), 4 * Me.cellCnt + 1)
        ' Same layout as the User case, but it writes the Value cell of the shape data row at that
        ' offset.
        Me.SRCStream.SetValue(CShort(VisRowIndices.visRowProp + rowIndex), 4 * Me.cellCnt + 2)
        Me.SRCStream.SetValue(CShort(VisCellIndices.visCustPropsValue), 4 * Me.cellCnt + 3)
        Me.cellCnt += 1
    End Sub

    Private Sub SetValue(ByVal value As Object)
        Me.results.SetValue(value, Me.valueCnt)
        Me.valueCnt += 1
    End Sub

    Public Sub SetResults(ByVal page As Microsoft.Office.Interop.Visio.Page)
        ' The units array is Nothing and visSetFormulas is passed, so each value is applied as
        ' formula text.
        page.SetResults(Me.SRCStream, Nothing, Me.results, CShort(VisGetSetArgs.visSetFormulas))
    End Sub
End Class
