' Wraps layer work in Visio: finding, creating and deleting layers by name, moving shapes into and
' out of layers, and reading or writing layer cells. GetLayer detects a missing layer through the
' COM exception that the collection lookup raises. The shape-based members reach the layer
' collection through the shape's page or, failing that, its master. The cell members take one of
' the Layers.* names from CellNames, convert it to a cell index, and pass it to protected
' overloads that do the actual read or write.
Option Explicit On
Option Strict On
Imports Microsoft.Office.Interop.Visio

Namespace Solrivel.VisioLib
''' <summary>
''' [レイヤ] ヘルパー クラス。
''' </summary>
''' <remarks>
''' </remarks>
Friend Class LayerHelper
    ''' <summary>
    ''' レイヤを取得します。
    ''' </summary>
    ''' <param name="visLayers">レイヤ コレクションの参照。</param>
    ''' <param name="layerName">ネームの一致するレイヤを取得する場合、レイヤのネームを指定。</param>
    ''' <param name="createIf"></param>
    ''' <returns>レイヤの参照。取得されなった場合は <c>null</c> を返します。</returns>
    Public Overridable Function GetLayer(ByVal visLayers As Layers, ByVal layerName As String, _
                                         Optional ByVal createIf As Boolean = False) As Layer

        ' Returns Nothing rather than throwing when the layer is missing and createIf is False, so
        ' callers must check the result.
        If visLayers Is Nothing Then Throw New ArgumentNullException("visLayers")
        If layerName Is Nothing Then Throw New ArgumentNullException("layerName")

        Dim visLayer As Layer

        Try
            ' 検索する名前に該当するレイヤが存在するか確認します。
            ' レイヤ コレクションの項目が見つからない場合は、COMException エラーが発生してしまう。
            visLayer = visLayers.Item(layerName)

        Catch ex As System.Runtime.InteropServices.COMException
            ' With createIf, the missing layer is added under the requested name and returned in
            ' place of the failed lookup.
            If createIf Then
                ' 新しいレイヤを作成します。
                visLayer = visLayers.Add(layerName)
            Else
                visLayer = Nothing
            End If
        End Try

        Return visLayer
    End Function

    ''' <summary>
    ''' レイヤを取得します。
    ''' </summary>
    ''' <param name="visShape">図形の参照。</param>
    ''' <param name="layerName">ネームの一致するレイヤを取得する場合、レイヤのネームを指定。</param>
    ''' <param name="createIf"></param>
    ''' <returns>レイヤの参照。取得されなった場合は <c>null</c> を返します。</returns>
    Public Overridable Function GetLayer(ByVal visShape As Shape, ByVal layerName As String, _
                                         Optional ByVal createIf As Boolean = False) As Layer

        If visShape Is Nothing Then Throw New ArgumentNullException("visShape")
        If layerName Is Nothing Then Throw New ArgumentNullException("layerName")

        ' Page layers are tried first, and a shape inside a master uses the master's layers; a
        ' shape with neither yields Nothing whatever createIf says.
        If Not visShape.ContainingPage Is Nothing Then
            Return GetLayer(visShape.ContainingPage.Layers, layerName, createIf)

        ElseIf Not visShape.ContainingMaster Is Nothing Then
            Return GetLayer(visShape.ContainingMaster.Layers, layerName, createIf)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' レイヤを削除します。
    ''' </summary>
    ''' <param name="visLayers">レイヤ コレクションの参照。</param>
    ''' <param name="layerName">ネームの一致するレイヤを削除する場合、レイヤのネームを指定。</param>
    ''' <param name="deleteShapes">レイヤに関連付けられている図形も同時に削除する場合、<c>true</c> を指定。既定値は <c>false</c>。</param>
    Public Overridable Sub DeleteLayer(ByVal visLayers As Layers, ByVal layerName As String, _
                                       Optional ByVal deleteShapes As Boolean = False)

        If visLayers Is Nothing Then Throw New ArgumentNullException("visLayers")
        If layerName Is Nothing Then Throw New ArgumentNullException("layerName")

        ' Looked up without creating, so deleting a name that does not exist changes nothing
        ' instead of creating a layer and then removing it.
        Dim visLayer As Layer = GetLayer(visLayers, layerName)

        ' The flag passed to Delete is 1 when deleteShapes is True, which also deletes the shapes
        ' assigned to the layer; 0 removes only the layer.
        If Not visLayer Is Nothing Then
            ' 検索する名前に該当するレイヤは存在するとき、レイヤを削除する。

            visLayer.Delete(CShort(IIf(deleteShapes, 1, 0)))
        End If

        Return
    End Sub

    ''' <summary>
    ''' レイヤに図形を追加します。
    ''' </summary>
    ''' <param name="visShape">追加する図形。</param>
    ''' <param name="layerName">追加するレイヤのネーム。該当するレイヤが存在しない場合は、新しいレイヤを作成します。</param>
    ''' <param name="maintainMemberShapesLayerAllocation">グループの場合、グループに含まれる図形を同じレイヤに追加する場合は <c>true</c> を指定。</param>
    ''' <returns>図形が追加されたレイヤ。</returns>
    Public Overridable Function AddShapeToLayer(ByVal visShape As Shape, ByVal layerName As String, _
                                                Optional ByVal maintainMemberShapesLayerAllocation As Boolean = False) As Layer

        ' Creates the layer if needed, then adds the shape. The member flag passed to Layer.Add is
        ' -1 when maintainMemberShapesLayerAllocation is True and 0 otherwise, and matters only
        ' for groups.
        If visShape Is Nothing Then Throw New ArgumentNullException("visShape")
        If layerName Is Nothing Then Throw New ArgumentNullException("layerName")

        ' レイヤを取得する。レイヤが存在しない場合、新しいレイヤを作成する。
        Dim visLayer As Layer = GetLayer(visShape, layerName, True)

        ' レイヤに図形を追加します。
        visLayer.Add(visShape, CShort(IIf(maintainMemberShapesLayerAllocation, -1, 0)))
        ' Returns the layer the shape was added to, which may have just been created.
        Return visLayer
    End Function

    ''' <summary>
    ''' レイヤから図形を削除します。
    ''' </summary>
    ''' <param name="visShape">削除する図形。</param>
    ''' <param name="layerName">対象のレイヤのネーム。</param>
    ''' <param name="notDeleteMember">[レイヤ] パネルに表示されるレイヤのメンバーのリストから図形を削除する場合、<c>true</c> を指定。</param>
    ''' <returns>図形が削除されたレイヤ。</returns>
    Public Overridable Function RemoveShapeFromLayer(ByVal visShape As Shape, ByVal layerName As String, _
                                                        Optional ByVal notDeleteMember As Boolean = False) As Layer

        If visShape Is Nothing Then Throw New ArgumentNullException("visShape")
        If layerName Is Nothing Then Throw New ArgumentNullException("layerName")

        ' レイヤを取得する。
        Dim visLayer As Layer = GetLayer(visShape, layerName, False)

        ' A missing layer makes this a no-op and the method returns Nothing; the flag is -1 when
        ' notDeleteMember is True and 0 otherwise.
        If Not visLayer Is Nothing Then
            visLayer.Remove(visShape, CShort(IIf(notDeleteMember, -1, 0)))
        End If

        Return visLayer
    End Function

    ''' <summary>
    ''' <paramref name="cellName"/> で指定されたセルの値を double 型で返します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="cellName">取得するセルのネームを指定。</param>
    ''' <returns>レイヤのセルの値。</returns>
    Public Overridable Function GetCellResult(ByVal visLayer As Layer, ByVal cellName As String) As Double

        ' Resolves the name first, so an unsupported name throws NotSupportedException before
        ' visLayer is checked for Nothing.
        Dim indiciesLayer As VisCellIndices = layerCellNameToCellIndex(cellName)
        Return GetCellResult(visLayer, indiciesLayer)
    End Function

    ''' <summary>
    ''' <paramref name="column"/> で指定されたセルの値を double 型で返します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="column">取得するセルのセル インデックスを指定。</param>
    ''' <returns>レイヤのセルの値。</returns>
    Protected Overridable Function GetCellResult(ByVal visLayer As Layer, ByVal column As VisCellIndices) As Double

        ' Subclasses can call this with a cell index directly, so the null check lives here rather
        ' than in the name-based overload.
        If visLayer Is Nothing Then Throw New ArgumentNullException("visLayer")

        ' Reads the cell through the Layer indexer and returns its result in internal units, not
        ' in the cell's display units.
        Return visLayer(CShort(column)).ResultIU
    End Function

    ''' <summary>
    ''' <paramref name="cellName"/> で指定されたセルの数式を返します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="cellName">取得するセルのネームを指定。</param>
    ''' <returns>レイヤのセルの数式。</returns>
    Public Overridable Function GetCellFormula(ByVal visLayer As Layer, ByVal cellName As String) As String

        Dim indexCell As VisCellIndices = layerCellNameToCellIndex(cellName)
        Return GetCellFormula(visLayer, indexCell)
    End Function

    ''' <summary>
    ''' <paramref name="column"/> で指定されたセルの数式を返します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="column">取得するセルのセル インデックスを指定。</param>
    ''' <returns>レイヤのセルの数式。</returns>
    Protected Overridable Function GetCellFormula(ByVal visLayer As Layer, ByVal column As VisCellIndices) As String

        If visLayer Is Nothing Then Throw New ArgumentNullException("visLayer")

        ' Returns the cell's formula text as stored, not its evaluated value.
        Return visLayer(CShort(column)).Formula
    End Function

    ''' <summary>
    ''' <paramref name="cellName"/> で指定されたセルの値を double 型で設定します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="cellName">設定するセルのネームを指定。</param>
    ''' <param name="value">設定する値を指定。</param>
    Public Overridable Sub SetCellResult(ByVal visLayer As Layer, ByVal cellName As String, ByVal value As Double)

        Dim indexCell As VisCellIndices = layerCellNameToCellIndex(cellName)
        SetCellResult(visLayer, indexCell, value)
    End Sub

    ''' <summary>
    ''' <paramref name="column"/> で指定されたセルの値を double 型で設定します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="column">設定するセルのセル インデックスを指定。</param>
    ''' <param name="value">設定する値を指定。</param>
    Protected Overridable Sub SetCellResult(ByVal visLayer As Layer, ByVal column As VisCellIndices, ByVal value As Double)

        If visLayer Is Nothing Then Throw New ArgumentNullException("visLayer")

        ' The double becomes formula text in the current culture; for example, 1.0 becomes "1" and
        ' 0.5 becomes "0.5" under a culture that uses a period as the decimal separator. The
        ' comparison below works on that text.
        Dim formula As String = value.ToString()
        ' The cell is written only when the text differs, so setting a value equal to the current
        ' formula causes no write; FormulaForce writes even where the cell formula is guarded.
        If Not formula.Equals(visLayer(CShort(column)).Formula) Then
            visLayer(CShort(column)).FormulaForce = formula
        End If
    End Sub

    ''' <summary>
    ''' <paramref name="cellName"/> で指定されたセルの数式を設定します。
    ''' </summary>
    ''' <param name="cellName">設定するセルのネームを指定。</param>
    ''' <param name="formula">設定する数式を指定。</param>
    Public Overridable Sub SetCellFormula(ByVal visLayer As Layer, ByVal cellName As String, ByVal formula As String)

        Dim indexCell As VisCellIndices = layerCellNameToCellIndex(cellName)
        SetCellFormula(visLayer, indexCell, formula)
    End Sub

    ''' <summary>
    ''' <paramref name="column"/> で指定されたセルの数式を設定します。
    ''' </summary>
    ''' <param name="visLayer">対象のレイヤを指定。</param>
    ''' <param name="column">設定するセルのセル インデックスを指定。</param>
    ''' <param name="formula">設定する数式を指定。</param>
    Protected Overridable Sub SetCellFormula(ByVal visLayer As Layer, ByVal column As VisCellIndices, ByVal formula As String)

        If visLayer Is Nothing Then Throw New ArgumentNullException("visLayer")

        ' Follows the same write-only-on-change rule as the double overload, compared as plain
        ' case-sensitive text, so "=1" and "1" count as different.
        If Not formula.Equals(visLayer(CShort(column)).Formula) Then
            visLayer(CShort(column)).FormulaForce = formula
        End If
    End Sub

    ''' <summary>
    ''' Maps each of the nine Layers.* names in CellNames to a cell index, ignoring case, so
    ''' "layers.visible" matches LayersVisible; every public name-based Get and Set method goes
    ''' through here.
    ''' </summary>
    Protected Overridable Function layerCellNameToCellIndex(ByVal cellName As String) As VisCellIndices

        If CellNames.LayersActive.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormAngle
        If CellNames.LayersColor.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormWidth
        If CellNames.LayersColorTrans.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visFillShdwOffsetX
        If CellNames.LayersGlue.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormResizeMode
        If CellNames.LayersLocked.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormFlipX
        If CellNames.LayersName.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visCellFirst
        If CellNames.LayersPrint.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormLocPinY
        If CellNames.LayersSnap.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormFlipY
        If CellNames.LayersVisible.Equals(cellName, StringComparison.OrdinalIgnoreCase) Then Return VisCellIndices.visXFormLocPinX

        ' Any other name ends here, including a shape cell name such as Width, and Nothing as
        ' well, since none of the comparisons match it.
        Throw New NotSupportedException(String.Format("指定されたセル名 '{0}' は、レイヤのセル インデックスに変換できません。", cellName))
    End Function
End Class
End Namespace
