' Applies fill, line style, protection, naming and text control handles to one Visio shape held in
' a field, creating a ShapeSheet wrapper for each operation. FillAll and ChangeStyle turn
' RGBColorStruct values into RGB formula strings and recurse through every subshape. For each
' shape they choose foreground or background fill from its current fill pattern.
' AddControlHandleForText may replace the held shape with a new group. It returns a text shape and
' the real control row name, and RemoveControlsHandleForText needs both to undo it.
Imports Microsoft.Office.Interop.Visio
Imports Visio = Microsoft.Office.Interop.Visio

Public Class ShapeUtils
    Implements IDisposable
    ''' <summary>
    ''' Target of every method; AddControlHandleForText can replace it with the group it creates.
    ''' </summary>
    Private MyVisioShape As Microsoft.Office.Interop.Visio.Shape
    ' シェイプユーティリティークラス
#Region "プロパティ"

    ''' <summary>
    ''' Get/Set Shape
    ''' </summary>
    Property Shape() As Visio.Shape
        Get
            Return MyVisioShape
        End Get
        Set(ByVal value As Visio.Shape)
            MyVisioShape = value
        End Set
    End Property

#End Region

#Region "コンストラクタ/デストラクタ"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="visShape">Visioシェイプ</param>
    Public Sub New(ByVal visShape As Visio.Shape)
        MyVisioShape = visShape
    End Sub

    ''' <summary>
    ''' Dispose処理
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Only the reference is dropped; the shape itself is left as it is.
        MyVisioShape = Nothing
    End Sub

#End Region

#Region "サブルーチン"
    '--------------------------------------------------------------------
    ' シェイプシートオブジェクト作成
    '--------------------------------------------------------------------
    Function ShapeSheet() As ShapeSheet
        Try
            ' A new wrapper is built over the current shape, so it reflects any replacement by
            ' grouping.
            ShapeSheet = New ShapeSheet(MyVisioShape)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '--------------------------------------------------------------------
    ' シェイプをフィルする
    '--------------------------------------------------------------------
    Sub Fill()
        Dim CurGeometries As Geometries
        Dim visShsh As ShapeSheet

        Try
            visShsh = New ShapeSheet(MyVisioShape)

            CurGeometries = visShsh.Geometries 'geometries
            ' Clears the no-fill flag of the first geometry section only; any further geometry
            ' sections keep their setting.
            CurGeometries(0).SetNoFill(False)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' シェイプ(グループとその配下のシェイプすべて)をフィル
    ''' </summary>
    ''' <param name="fillForegnd">塗りつぶし色</param>
    Public Sub FillAll(ByVal fillForegnd As VisioUtils.RGBColorStruct)
        Try
            ' False means no transparency cell is written; the next overload also writes
            ' transparency, into the same foreground or background cell as the colour.
            FillAllSub(MyVisioShape, RGBStructString(fillForegnd), False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' シェイプ(グループとその配下のシェイプすべて)をフィル
    ''' </summary>
    ''' <param name="fillForegnd">塗りつぶし色</param>
    ''' <param name="fillForegndTrans">透過率</param>
    Public Sub FillAll(ByVal fillForegnd As VisioUtils.RGBColorStruct, ByVal fillForegndTrans As Integer)
        Try
            FillAllSub(MyVisioShape, RGBStructString(fillForegnd), True, fillForegndTrans)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function RGBStructString(ByVal rgbColor As VisioUtils.RGBColorStruct) As String
        ' Builds a formula string, e.g. Red 255, Green 0, Blue 128 gives "RGB(255,0,128)".
        Return "RGB(" & rgbColor.Red & "," & rgbColor.Green & "," & rgbColor.Blue & ")"
    End Function

    Private Sub FillAllSub(ByRef visRootShape As Shape, ByVal fillString As String, ByVal isTransSet As Boolean, Optional ByVal fillTrans As Integer = 0)
        Dim visShsht As ShapeSheet
        Dim visFillFormat As FillFormat
        Dim fillType As Short

        visShsht = New ShapeSheet(visRootShape)
        visFillFormat = visShsht.FillFormat
        ' The pattern is read before any change, so the check below still sees the original value.
        fillType = visFillFormat.GetFillPatternResult()
        ' A pattern of 0 becomes 1 before colouring, but the original 0 still routes the colour to
        ' the foreground.
        If fillType = 0 Then
            visFillFormat.SetFillPattern(CByte(1))
        End If

        ' Patterns 0 and 1 get the colour as foreground; any other, such as 2, keeps its pattern
        ' and gets the colour as background.
        If fillType = 0 Or fillType = 1 Then
            visFillFormat.SetFillForegnd(fillString)
            If isTransSet Then
                visFillFormat.SetFillForegndTrans(fillTrans)
            End If
        Else
            visFillFormat.SetFillBkgnd(fillString)
            If isTransSet Then
                visFillFormat.SetFillBkgndTrans(fillTrans)
            End If
        End If

        Dim vsh As Microsoft.Office.Interop.Visio.Shape
        ' The root shape is filled first, then each subshape with the same arguments; recursion
        ' stops at shapes that have no subshapes.
        For Each vsh In visRootShape.Shapes
            FillAllSub(vsh, fillString, isTransSet, fillTrans)
        Next

    End Sub

    ''' <summary>
    ''' シェイプ(グループ)のスタイルを変更
    ''' </summary>
    ''' <param name="lineColor">線の色</param>
    Sub ChangeStyle(ByVal lineColor As VisioUtils.RGBColorStruct)
        Try
            ' Line colour only: no weight is written and fill is left alone.
            ChangeStyleSub(MyVisioShape, False, False, RGBStructString(lineColor))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' シェイプ(グループ)のスタイルを変更
    ''' </summary>
    ''' <param name="lineColor">線の色</param>
    ''' <param name="lineWeight">線の太さ</param>
    Sub ChangeStyle(ByVal lineColor As VisioUtils.RGBColorStruct, ByVal lineWeight As Integer)

        Try
            ChangeStyleSub(MyVisioShape, True, False, RGBStructString(lineColor), lineWeight)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' シェイプ(グループ)のスタイルを変更
    ''' </summary>
    ''' <param name="lineColor">線の色</param>
    ''' <param name="lineWeight">線の太さ</param>
    ''' <param name="fillForegnd">塗りつぶし色</param>
    Sub ChangeStyle(ByVal lineColor As VisioUtils.RGBColorStruct, ByVal lineWeight As Integer, ByVal fillForegnd As VisioUtils.RGBColorStruct)

        Try
            ChangeStyleSub(MyVisioShape, True, True, RGBStructString(lineColor), lineWeight, RGBStructString(fillForegnd))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '--------------------------------------------------------------------
    ' シェイプのスタイルの変更
    '--------------------------------------------------------------------
    Private Sub ChangeStyleSub(ByRef visRootShape As Shape, ByVal isLineWeightSet As Boolean, ByVal isFillColorSet As Boolean, ByVal lineColor As String, Optional ByVal lineWeight As Integer = 0, Optional ByVal fillColor As String = "")

        Dim visShsh As ShapeSheet
        Dim visLineFormat As LineFormat
        Dim linePtn As Byte
        Dim fillPtn As Byte

        ' 該当シェイプシート（VISIO
        visShsh = New ShapeSheet(visRootShape)
        '　各フォーマット 
        visLineFormat = visShsh.LineFormat
        ' Read before the change below; a pattern of 0 is raised to 1 before the colour is
        ' written.
        linePtn = visLineFormat.GetLinePatternResult()

        If linePtn = 0 Then
            'ラインパターン
            visLineFormat.SetLinePattern(CByte(1))
        End If
        'ライン色
        visLineFormat.SetLineColor(lineColor)

        ' lineWeight is scaled by 0.24 and applied in points, so lineWeight 5 gives 1.2 pt.
        If isLineWeightSet Then
            '    線の太さ
            visLineFormat.SetLineWeight(lineWeight * 0.24, VisUnitCodes.visPoints)
        End If

        If isFillColorSet Then
            ' 塗りつぶしシェイプシートへの操作
            fillPtn = visShsh.FillFormat.GetFillPatternResult()
            ' Follows the same pattern rule as FillAllSub, but never writes transparency.
            If fillPtn = 0 Then
                'パターンの設定 
                visShsh.FillFormat.SetFillPattern(CByte(1))
            End If
            'パターンがコンテナーの透明（０）又は塗りつぶしのない（１）の場合は、fgndにセット
            If fillPtn = 0 Or fillPtn = 1 Then
                'fgndにセット
                visShsh.FillFormat.SetFillForegnd(fillColor)
            Else
                'それ以外の場合
                'bkgndにセット 
                visShsh.FillFormat.SetFillBkgnd(fillColor)
            End If
        End If

        'サブシェイプの処理
        Dim vsh As Microsoft.Office.Interop.Visio.Shape
        ' Each subshape receives the same flags and values, so a group and all its members end
        ' with the same style.
        For Each vsh In visRootShape.Shapes
            ChangeStyleSub(vsh, isLineWeightSet, isFillColorSet, lineColor, lineWeight, fillColor)
        Next

    End Sub

    ''' <summary>
    ''' テキスト表示用コントロールハンドルを追加
    ''' </summary>
    ''' <param name="controlRowName">コントロール名称(戻り値)</param>
    ''' <returns>テキスト表示用の1ポイントシェイプ</returns>
    Public Function AddControlHandleForText(ByRef controlRowName As String) As Microsoft.Office.Interop.Visio.Shape
        Dim visShsht As ShapeSheet
        Dim visControl As Control
        Dim visControls As Controls

        Try
            ' A non-group shape is grouped first and the field then holds the group, so this and
            ' later methods act on the group.
            If MyVisioShape.Type <> VisShapeTypes.visTypeGroup Then

                '最上位のグループ化
                MyVisioShape = MyVisioShape.Group()

            End If

            visShsht = New ShapeSheet(MyVisioShape)

            'テキスト表示用コントロールハンドト名を定数から取得してセットする
            visControls = visShsht.Controls
            ' The name actually given to the row can differ from the one asked for; it is written
            ' back through the ByRef argument because the formulas below and
            ' RemoveControlsHandleForText need it.
            visControl = visControls.AddNamedRow(controlRowName)
            controlRowName = visControl.GetName
            ' The handle starts at the centre of the group.
            visControl.SetX("Width*0.5")
            visControl.SetY("Height*0.5")

            'コントロールにテキスト表示機能を実行させるため、
            'ロック・文字列表示・テキストリンク可能を無効にする
            visShsht.Protection.SetLockTextEdit(False)
            visShsht.Events.SetEventDblClick("OPENTEXTWIN()")        'やりたいイベント書き換えればテキスト以外にも使える
            visShsht.GroupProperties.SetIsTextEditTarget(False)

            '1ポイントシェイプの生成・コントロールハンドルへのリンク・設定
            'テキスト文字列及びコントロールのグループ・テキストロック等の設定を引き継ぐ為テキストリンクを設定する
            Dim strVisGroupShapeID As String
            Dim visTextShape As Microsoft.Office.Interop.Visio.Shape
            ' The group's ID builds cross-sheet references: with ID 12 and row Row_1, PinX becomes
            ' "GUARD(Sheet.12!Controls.Row_1)" and PinY adds ".Y", so dragging the handle moves
            ' the text shape.
            strVisGroupShapeID = CStr(MyVisioShape.ID)
            ' Drawn inside the group; the coordinates are placeholders, since width, height and
            ' pin are replaced by formulas next.
            visTextShape = MyVisioShape.DrawRectangle(0, 0, 1, 1)
            visShsht = New ShapeSheet(visTextShape)
            ' Width grows with the text but never drops below eight characters at the current
            ' size; height is fixed at 0.
            visShsht.ShapeTransform.SetWidth("GUARD(MAX(TEXTWIDTH(TheText),8*Char.Size))")
            visShsht.ShapeTransform.SetHeight(0)
            visShsht.ShapeTransform.SetPinX("GUARD(Sheet." & strVisGroupShapeID & "!Controls." & controlRowName & ")")
            visShsht.ShapeTransform.SetPinY("GUARD(Sheet." & strVisGroupShapeID & "!Controls." & controlRowName & ".Y)")
            ' The text shape takes the group's Angle, multiplied by 1 when exactly one of FlipX
            ' and FlipY is set and by -1 otherwise.
            visShsht.ShapeTransform.SetAngle("IF(BITXOR(Sheet." & strVisGroupShapeID & "!FlipX,Sheet." & strVisGroupShapeID & "!FlipY),1,-1)*Sheet." & strVisGroupShapeID & "!Angle")

            visShsht.LineFormat.SetLinePattern(CByte(0))   '線を表示させない

            visShsht.TextBlockFormat.SetTopMargin(0)    '上部マージンをなくす
            visShsht.TextBlockFormat.SetBottomMargin(0)
            visShsht.TextBlockFormat.SetLeftMargin(0)
            visShsht.TextBlockFormat.SetRightMargin(0)

            '1ポイントのシェイプが背面にあるとそのシェイプのコントロールハンドルが持つ機能を
            '使用できないことが判明した為１ポイントシェイプを最前面へ移動する
            visTextShape.BringToFront()

            ' The caller must keep this shape and the returned row name to pass to
            ' RemoveControlsHandleForText.
            Return visTextShape       '1ポイントシェイプを返す

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 処理対象のシェイプにコントロールハンドルが設定されているかをチェックする
    ''' </summary>
    ''' <returns>設定あり:True</returns>
    Public Function IsControlHandleExist() As Boolean
        Dim visSection As Microsoft.Office.Interop.Visio.Section

        Try
            ' True only when a Controls section exists, local or inherited, and has at least one
            ' row; every other path returns the Boolean default False.
            If MyVisioShape.SectionExists(VisSectionIndices.visSectionControls, VisExistsFlags.visExistsAnywhere) Then

                visSection = MyVisioShape.Section(VisSectionIndices.visSectionControls)
                If visSection.Count > 0 Then

                    Return True

                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' 処理対象のシェイプに設定されているコントロールハンドルを削除する
    ''' </summary>
    ''' <param name="controlRowName">テキスト用コントロールハンドル名</param>
    ''' <param name="textShape">テキスト用１ポイントシェイプ</param>
    Public Sub RemoveControlsHandleForText(ByVal controlRowName As String, ByRef textShape As Microsoft.Office.Interop.Visio.Shape)
        Dim VisControl As Control

        Dim VisControls As Controls
        Dim visShsht As ShapeSheet
        Dim intRowNo As Short

        Try

            visShsht = New ShapeSheet(MyVisioShape)

            VisControls = visShsht.Controls   'コントロール取得 

            '指定された名称のコントロール行を削除
            For intRowNo = 0 To VisControls.Count - 1
                VisControl = VisControls.Item(intRowNo)
                ' Only the first row with a matching name is deleted, and the loop exits at once,
                ' so no row index shifts while it is still iterating; the text shape below is
                ' deleted even if no row matched.
                If VisControl.GetName.Equals(controlRowName) Then
                    VisControl.Delete()
                    Exit For
                End If

            Next

            textShape.Delete()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' シェイプをロック
    ''' </summary>
    ''' <param name="lockDelete">削除ﾛｯｸを含める/含めない</param>
    Public Sub Lock(Optional ByVal lockDelete As Boolean = True)
        Try
            ' The default also sets the delete lock.
            LockSub(True, lockDelete)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' シェイプのロックを解除
    ''' </summary>
    Public Sub Unlock()
        Try
            ' Unlocking clears every listed lock and the delete lock as well.
            LockSub(False, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub LockSub(ByVal [lock] As Boolean, ByVal lockDelete As Boolean)
        ' The same lock flag goes to every listed cell: Lock(False) sets them all True and leaves
        ' the delete lock as it was.
        With (New ShapeSheet(MyVisioShape).Protection)
            .SetLockAspect([lock])
            .SetLockBegin([lock])
            .SetLockCalcWH([lock])
            .SetLockCrop([lock])
            .SetLockCustProp([lock])
            .SetLockEnd([lock])
            .SetLockFormat([lock])
            .SetLockGroup([lock])
            .SetLockHeight([lock])
            .SetLockMoveX([lock])
            .SetLockMoveY([lock])
            .SetLockRotate([lock])
            .SetLockSelect([lock])
            .SetLockTextEdit([lock])
            .SetLockVtxEdit([lock])
            .SetLockWidth([lock])
            ' Locking without lockDelete leaves an existing delete lock in place, and unlocking
            ' always clears it.
            If [lock] Then
                If lockDelete Then
                    .SetLockDelete(True)
                End If
            Else
                .SetLockDelete(False)
            End If
        End With
    End Sub

    ''' <summary>
    ''' シェイプに名前をつける
    ''' </summary>
    ''' <param name="name">シェイプ名</param>
    Public Sub SetName(ByVal name As String)
        Try

            Dim index As Integer = 1

            ' The name is set once, then checked and set again up to three more times, four
            ' assignments in all. Nothing reports whether the final name took.
            MyVisioShape.Name = name

            Do
                If MyVisioShape.Name.Equals(name) Then Exit Do
                MyVisioShape.Name = name
                index = index + 1
            Loop While index <= 3

        Catch ex As Exception

            Throw ex

        End Try
    End Sub

#End Region

End Class
