' Batches cell reads into one Page.GetResults call. Each request appends four shorts (shape ID,
' section, row, cell) to a source stream sized for the count passed to the constructor. GetResults
' runs the batch and rewinds the cursor, and GetResult then hands back the values one at a time in
' request order.
Option Explicit On
Option Strict On
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib
Imports Microsoft.Office.Interop.Visio

''' <summary>
''' 0.0: Page.GetResultsの結果返却に使用するヘルパークラス
''' </summary>
''' <remarks>
''' </remarks>
Friend Class GetManyValues
    Private count As Integer
    Private SRCStream As Array
    Private results As Array
    ''' <summary>
    ''' Shared cursor: while building it marks the next request slot, and after GetResults it marks
    ''' the next result to read.
    ''' </summary>
    Private current As Integer

    Public Sub New(ByVal valuesCount As Integer)
        count = valuesCount
        SRCStream = Array.CreateInstance(GetType(Short), 4 * count)
        results = Array.CreateInstance(GetType(Object), count)
        current = 0
    End Sub

    Public Sub GetUserCell(ByVal shapeId As Integer, ByVal rowIndex As Integer)
        SRCStream.SetValue(CShort(shapeId), 4 * current)
        SRCStream.SetValue(CShort(VisSectionIndices.visSectionUser), 4 * current + 1)
        ' The row is relative to the section's first row, so rowIndex 0 is the first row; the
        ' third request (current 2) fills positions 8 to 11.
        SRCStream.SetValue(CShort(VisRowIndices.visRowFirst + rowIndex), 4 * current + 2)
        SRCStream.SetValue(CShort(VisCellIndices.visUserValue), 4 * current + 3)
        current += 1
    End Sub

    Public Sub GetCustProp(ByVal shapeId As Integer, ByVal rowIndex As Integer)
        SRCStream.SetValue(CShort(shapeId), 4 * current)
        SRCStream.SetValue(CShort(VisSectionIndices.visSectionProp), 4 * current + 1)
        SRCStream.SetValue(CShort(VisRowIndices.visRowFirst + rowIndex), 4 * current + 2)
        SRCStream.SetValue(CShort(VisCellIndices.visCustPropsValue), 4 * current + 3)
        current += 1
    End Sub

    Public Function GetResults(ByVal page As Page) As Array
        page.GetResults(SRCStream, 3, Nothing, results)
        current = 0
        Return results
    End Function

    Public Function [GetResult]() As Object
        Dim obj As Object = results.GetValue(current)
        current += 1
        Return obj
    End Function
End Class
