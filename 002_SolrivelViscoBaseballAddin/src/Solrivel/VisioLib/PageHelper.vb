' Wraps Visio page access: it looks up pages by name and batches cell reads, cell writes and shape
' drops so each batch reaches Visio in one call. ResultsHelper collects shape/section/row/cell
' quadruples in parallel lists, and GetResults or SetResults hands them to Page.GetResults or
' Page.SetResults. DropManyHelper collects objects with X/Y positions for Page.DropMany. All
' orders must be placed before the matching call. The lists are never cleared, so a second call
' resends every earlier order.
Imports Visio = Microsoft.Office.Interop.Visio

Namespace Solrivel.VisioLib

  ''' <summary>Reads and writes To/From Visio Window and Document objects.</summary>
  Friend Class PageHelper
    Protected mShapeHelper As ShapeHelper


    ''' <summary>
    ''' Created lazily on first use. It is overridable so a subclass can supply a different
    ''' ShapeHelper.
    ''' </summary>
    Protected Overridable ReadOnly Property ShapeHelper As ShapeHelper
      Get
        If (mShapeHelper Is Nothing) Then mShapeHelper = New ShapeHelper
        Return mShapeHelper
      End Get
    End Property

    ''' <summary>
    ''' Pages.Item raises a COMException when no page has the name. With allowException that is
    ''' wrapped in VisioPageNotFoundException; otherwise Nothing is returned. Null arguments throw
    ''' either way.
    ''' </summary>
    Public Overridable Function GetPage(visDoc As Visio.Document, pageName As String, Optional allowException As Boolean = True) As Visio.Page
      If visDoc Is Nothing Then Throw New ArgumentNullException("visDoc")
      If pageName Is Nothing Then Throw New ArgumentNullException("pageName")
      Try
        Return visDoc.Pages.Item(pageName)
      Catch ex As System.Runtime.InteropServices.COMException
        If (allowException) Then Throw New VisioPageNotFoundException(visDoc, pageName, ex)
        Return Nothing
      End Try
    End Function


#Region "Other helper classes"
    ''' <summary>This class is used To Store operation orders To get/Set several result in the same time. </summary>
    Friend Class ResultsHelper
      Protected mShapeHelper As ShapeHelper

      Protected mPage As Visio.Page
      ''' <summary>
      ''' Holds four Shorts per order (shape ID, section, row, cell), so two orders give eight
      ''' entries against two unit codes.
      ''' </summary>
      Protected mGetSRCStream As List(Of Short)
      Protected mGetUnitCodes As List(Of Object)
      Protected mSetSRCStream As List(Of Short)
      Protected mSetUnitCodes As List(Of Object)
      ''' <summary>
      ''' Holds one value per set order, kept parallel to mSetUnitCodes and to each quadruple in
      ''' mSetSRCStream.
      ''' </summary>
      Protected mSetResults As List(Of Object)

      Public Sub New(page As Visio.Page)
        mPage = page
        mGetSRCStream = New List(Of Short)
        mGetUnitCodes = New List(Of Object)
        mSetSRCStream = New List(Of Short)
        mSetUnitCodes = New List(Of Object)
        mSetResults = New List(Of Object)
      End Sub

      Protected Overridable ReadOnly Property ShapeHelper As ShapeHelper
        Get
          If (mShapeHelper Is Nothing) Then mShapeHelper = New ShapeHelper
          Return mShapeHelper
        End Get
      End Property


      Public Overridable Sub OrderToGet(shapeId As Integer, section As Visio.VisSectionIndices, row As Visio.VisRowIndices, cell As Visio.VisCellIndices, Optional unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)
        ' The Integer shape ID is stored as a Short, so it must fit in that range.
        mGetSRCStream.Add(shapeId)
        mGetSRCStream.Add(section)
        mGetSRCStream.Add(row)
        mGetSRCStream.Add(cell)
        mGetUnitCodes.Add(unitCode)
      End Sub

      Public Overridable Sub OrderToGet(shapeId As Integer, section As Integer, row As Integer, cell As Integer, Optional unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)
        ' Accepts raw index numbers by casting them to the Visio enums and reusing the enum
        ' overload.
        OrderToGet(shapeId, CType(section, Visio.VisSectionIndices), CType(row, Visio.VisRowIndices), CType(cell, Visio.VisCellIndices), unitCode)
      End Sub


      Public Overridable Sub OrderToGet(shape As Visio.Shape, cellName As String, Optional unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)
        ' Resolves the named cell to its section, row and column indices, so the order joins the
        ' same stream as index-based orders.
        Dim cell As Visio.Cell = Me.ShapeHelper.GetCell(shape, cellName, True)
        OrderToGet(shape.ID, cell.Section, cell.Row, cell.Column, unitCode)
      End Sub

      ''' <summary>Gets the results.</summary>
      ''' <param name="flags">Flags that specify the aspects of the result cell to retrieve.</param>
      ''' <returns>The values of each cell.</returns>
      Public Overridable Function GetResults(Optional flags As Visio.VisGetSetArgs = Visio.VisGetSetArgs.visGetFloats) As System.Array
        ' With no orders, an empty Object array is returned and Visio is not called.
        If (mGetUnitCodes.Count = 0) Then Return Array.CreateInstance(GetType(Object), 0)

        Dim result As System.Array = Nothing
        ' Visio fills result through the last argument with one entry per order, in the order the
        ' orders were placed.
        mPage.GetResults(mGetSRCStream.ToArray(), flags, mGetUnitCodes.ToArray(), result)
        Return result
      End Function


      Public Overridable Sub OrderToSet(shapeId As Integer, section As Visio.VisSectionIndices, row As Visio.VisRowIndices, cell As Visio.VisCellIndices, value As Object, Optional unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)
        mSetSRCStream.Add(shapeId)
        mSetSRCStream.Add(section)
        mSetSRCStream.Add(row)
        mSetSRCStream.Add(cell)
        mSetResults.Add(value)
        mSetUnitCodes.Add(unitCode)
      End Sub

      Public Overridable Sub OrderToSet(shapeId As Integer, section As Integer, row As Integer, cell As Integer, value As Object, Optional unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)
        OrderToSet(shapeId, CType(section, Visio.VisSectionIndices), CType(row, Visio.VisRowIndices), CType(cell, Visio.VisCellIndices), value, unitCode)
      End Sub


      Public Overridable Sub OrderToSet(shape As Visio.Shape, cellName As String, value As Object, Optional unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)
        Dim cell As Visio.Cell = Me.ShapeHelper.GetCell(shape, cellName, True)

        OrderToSet(shape.ID, cell.Section, cell.Row, cell.Column, value, unitCode)
      End Sub

      Public Overridable Sub OrderToSetResult(shape As Visio.Shape, cellName As String, value As String)
        Dim cell As Visio.Cell = Me.ShapeHelper.GetCell(shape, cellName, True)
        ' Quotes the text and doubles any inner quotes so the formula is a Visio string literal.
        ' For example, He said "hi" becomes "He said ""hi""". No order is added when the cell
        ' already holds that exact formula.
        Dim formula As String = """" & value.Replace("""", """""") & """"  'As added in String encoding(add 1 as double quotation)
        If (formula.Equals(cell.Formula)) Then Return
        OrderToSet(shape.ID, cell.Section, cell.Row, cell.Column, formula, Visio.VisUnitCodes.visNumber)
      End Sub

      Public Overridable Sub OrderToSetResult(shape As Visio.Shape, cellName As String, value As Double)
        Dim cell As Visio.Cell = Me.ShapeHelper.GetCell(shape, cellName, True)
        ' ToString uses the current culture, so 1.5 gives "1.5" or "1,5" depending on it. The
        ' order is skipped when this text equals the current formula.
        Dim formula As String = value.ToString()
        If (formula.Equals(cell.Formula)) Then Return
        OrderToSet(shape.ID, cell.Section, cell.Row, cell.Column, formula, Visio.VisUnitCodes.visNumber)
      End Sub

      Public Overridable Sub SetResults(Optional setFormulas As Boolean = True, Optional setBlastGuards As Boolean = True, Optional setTestCircular As Boolean = False, Optional setUniversalSyntax As Boolean = False)
        If (mSetUnitCodes.Count = 0) Then Return

        ' Each flag is a distinct bit, so adding them equals combining them with Or. The defaults
        ' give visSetFormulas plus visSetBlastGuards.
        Dim flags As Short
        If setFormulas Then flags += Visio.VisGetSetArgs.visSetFormulas
        If setBlastGuards Then flags += Visio.VisGetSetArgs.visSetBlastGuards
        If setTestCircular Then flags += Visio.VisGetSetArgs.visSetTestCircular
        If setUniversalSyntax Then flags += Visio.VisGetSetArgs.visSetUniversalSyntax

        ' Unlike GetResults, the unit codes come before the values here.
        mPage.SetResults(mSetSRCStream.ToArray(), mSetUnitCodes.ToArray(), mSetResults.ToArray(), flags)
      End Sub

    End Class


    Friend Class DropManyHelper
      Protected mPage As Visio.Page
      Protected mObjToInstance As List(Of Object)
      Protected mXYArray As List(Of Double)

      Public Sub New(page As Visio.Page)
        mPage = page
        mObjToInstance = New List(Of Object)
        mXYArray = New List(Of Double)
      End Sub

      ''' <summary>
      ''' mXYArray holds x,y pairs, so entries 2n and 2n+1 are the position of object n.
      ''' </summary>
      Public Overridable Sub OrderToDrop(objectsToInstance As Object, posX As Double, posY As Double)
        mObjToInstance.Add(objectsToInstance)
        mXYArray.Add(posX)
        mXYArray.Add(posY)
      End Sub

      Public Overridable Function Drop() As Array
        If (mObjToInstance.Count = 0) Then Return Array.CreateInstance(GetType(Object), 0)

        Dim result As System.Array = Nothing
        ' Visio fills result with the IDs of the shapes it creates, in the same order as the
        ' queued objects.
        mPage.DropMany(mObjToInstance.ToArray(), mXYArray.ToArray(), result)
        Return result
      End Function

    End Class

#End Region

  End Class
End Namespace
