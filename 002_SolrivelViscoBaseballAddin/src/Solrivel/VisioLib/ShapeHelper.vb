' Wraps Visio interop calls for finding shapes, reading and writing their ShapeSheet cells, adding
' or removing section rows, and dropping, deleting, retexting and ungrouping shapes. Lookups turn
' a COMException into either a not-found exception or Nothing, depending on the caller's flag. The
' setters share one path: check the cell with CellExists, optionally create its row with
' AddRowToSection, then write with FormulaForce only when the formula actually changes.
' DeleteShape and Ungroup clear LockGroup on ancestor groups through
' unlockContainingShapesLockGroup and restore the saved formulas in a Finally block. The nested
' ResultsHelper queues cell reads or writes first and then runs them as one batched GetResults or
' SetResults call.
Imports System.Runtime.InteropServices
Imports Visio = Microsoft.Office.Interop.Visio


Namespace Solrivel.VisioLib
    ''' <summary>
    ''' Holds no state of its own, and every method is Overridable. A single instance can therefore
    ''' serve any number of shapes, as ResultsHelper does through its lazily created instance.
    ''' </summary>
    Friend Class ShapeHelper

#Region "図形・セル 取得"

        ''' <summary>
        ''' ページ内で指定された名前を持つシェイプを取得します。
        ''' </summary>
        ''' <param name="visPage">The Visio page.</param>
        ''' <param name="shapeName">The name of the shape.</param>
        ''' <param name="allowException">if set to <c>true</c> allow exception.</param>
        ''' <returns>The shape object.</returns>
        Public Overridable Function GetShape(ByVal visPage As Visio.Page, _
                                              ByVal shapeName As String, _
                            Optional ByVal allowException As Boolean = True _
                            ) As Visio.Shape
            If visPage Is Nothing Then
                Throw New ArgumentNullException("visPage")
            End If

            If shapeName Is Nothing Then
                Throw New ArgumentNullException("shapeName")
            End If

            ' Shapes.Item signals an unknown name with a COMException, so the lookup result
            ' depends entirely on this catch.
            Try
                Return visPage.Shapes.Item(shapeName)
            Catch ex As System.Runtime.InteropServices.COMException

                ' With allowException True, the COM error becomes a VisioShapeNotFoundException
                ' that carries the page, the name and the original error. With False, a missing
                ' shape simply yields Nothing.
                If allowException Then
                    Throw New VisioShapeNotFoundException(visPage, shapeName, ex)
                Else
                    Return Nothing
                End If

            End Try
        End Function

        ''' <summary>
        ''' 指定された図形内で指定された名前を持つシェイプを取得します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="shapeName">シェイプ名</param>
        ''' <param name="allowException">例外を許可するか</param>
        ''' <returns>シェイプオブジェクト</returns>
        Public Overridable Function GetShape(ByVal visShape As Visio.Shape, _
                                            ByVal shapeName As String, _
                          Optional ByVal allowException As Boolean = True _
                          ) As Visio.Shape
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If shapeName Is Nothing Then
                Throw New ArgumentNullException("shapeName")
            End If

            ' This searches the given shape's own Shapes collection, which holds the sub-shapes of
            ' a group. It does not search the page.
            Try
                Return visShape.Shapes.Item(shapeName)
            Catch ex As System.Runtime.InteropServices.COMException

                If allowException Then
                    Throw New VisioShapeNotFoundException(visShape, shapeName, ex)
                Else
                    Return Nothing
                End If

            End Try
        End Function

        ''' <summary>
        ''' 選択範囲に含まれるすべてのシェイプの一覧を取得します。
        ''' </summary>
        ''' <param name="visSelection">選択オブジェクト</param>
        ''' <param name="includeSubShapes">下位にシェイプも含めるかどうか</param>
        ''' <returns>シェイプのコレクション</returns>
        Public Overridable Function GetShapesFromSelection(ByVal visSelection As Visio.Selection, _
                                           Optional ByVal includeSubShapes As Boolean = True
                                           ) As List(Of Visio.Shape)
            If visSelection Is Nothing Then
                Throw New ArgumentNullException("visSelection")
            End If

            ' Shapes are copied into a new list, so the caller gets a snapshot that no longer
            ' depends on the selection's iteration mode.
            Dim lResult = New List(Of Visio.Shape)
            ' IterationMode belongs to the Selection object the caller passed in. It is saved here
            ' so the Finally block can put it back even if enumeration fails.
            Dim lOldIterationMode As Integer = visSelection.IterationMode

            Try
                ' With includeSubShapes, only SkipSuper is set, so sub-selected shapes are
                ' enumerated. Otherwise SkipSub is added, and those shapes are left out as well.
                ' The two flags are separate bits, so adding them combines them.
                If includeSubShapes Then
                    visSelection.IterationMode = Visio.VisSelectMode.visSelModeSkipSuper
                Else
                    visSelection.IterationMode = Visio.VisSelectMode.visSelModeSkipSuper _
                                               + Visio.VisSelectMode.visSelModeSkipSub
                End If

                For Each lShape As Visio.Shape In visSelection
                    lResult.Add(lShape)
                Next

                Return lResult
            Finally
                ' Runs on both the normal return and an exception, so the caller's Selection
                ' always gets its original mode back.
                visSelection.IterationMode = lOldIterationMode
            End Try
        End Function

        ''' <summary>
        ''' 指定された図形を含むグループ図形を返します。
        ''' 指定された図形が一番上位の図形である場合は、図形そのものを返します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <returns></returns>
        Public Overridable Function GetRootShape(ByVal visShape As Visio.Shape) As Visio.Shape
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            ' The ancestor list runs from the nearest parent group outward to the topmost group.
            ' Example: shape S inside group G1, which is inside group G2 on the page, gives [G1,
            ' G2].
            Dim lResult = getContainingShapes(visShape)
            ' A shape that sits directly on the page has no containing groups, so it is its own
            ' root.
            If lResult.Count = 0 Then
                Return visShape
            End If

            ' The last entry is the outermost group, so in the S/G1/G2 example this returns G2.
            Return lResult(lResult.Count - 1)
        End Function

        ''' <summary>
        ''' 一意キーの取得を行います。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="remake">一意キーの再作成を行うかどうか</param>
        ''' <returns>一意キー</returns>
        Public Overridable Function GetOrMakeUniqueID(ByVal visShape As Visio.Shape, _
                            Optional ByVal remake As Boolean = False) As String
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            Dim lUniqueID As String

            ' With remake, the existing GUID is deleted first, so the following visGetOrMakeGUID
            ' call has to generate a fresh one. The result of the delete call is overwritten and
            ' never used.
            If remake Then
                lUniqueID = visShape.UniqueID(Visio.VisUniqueIDArgs.visDeleteGUID)
                lUniqueID = visShape.UniqueID(Visio.VisUniqueIDArgs.visGetOrMakeGUID)

            Else
                ' Returns the shape's existing GUID, or creates and stores one if it has none.
                ' Repeated calls without remake therefore return the same value.
                lUniqueID = visShape.UniqueID(Visio.VisUniqueIDArgs.visGetOrMakeGUID)
            End If

            Return lUniqueID
        End Function

        ''' <summary>
        ''' ドキュメント内に存在する一意キーから、該当する図形を返します。
        ''' </summary>
        ''' <param name="uniqueID">図形に定義されている一意キー</param>
        ''' <param name="visDoc">ドキュメント</param>
        ''' <returns>図形オブジェクト</returns>
        Public Overridable Function GetShapeByUniqueID(ByVal uniqueID As String, _
                                                       ByVal visDoc As Visio.Document) As Visio.Shape
            If visDoc Is Nothing Then
                Throw New ArgumentNullException("visDoc")
            End If

            ' Pages are searched in collection order, and the first page with a match wins. The
            ' page overload turns any lookup failure into Nothing, so a miss on one page does not
            ' stop the search.
            For Each lVisPage As Visio.Page In visDoc.Pages
                Dim lVisShape = GetShapeByUniqueID(uniqueID, lVisPage)
                If lVisShape IsNot Nothing Then
                    Return lVisShape
                End If
            Next

            ' Also reached when the document has no pages.
            Return Nothing
        End Function

        ''' <summary>
        ''' ページ内に存在する一意キーから、該当する図形を返します。
        ''' </summary>
        ''' <param name="uniqueID">図形に定義されている一意キー</param>
        ''' <param name="visPage">Visioページオブジェクト</param>
        ''' <returns>図形オブジェクト</returns>
        Public Overridable Function GetShapeByUniqueID(ByVal uniqueID As String, _
                                                       ByVal visPage As Visio.Page) As Visio.Shape
            If visPage Is Nothing Then
                Throw New ArgumentNullException("visPage")
            End If

            Try
                ' The ID is prefixed with an asterisk before it is passed to the Shapes indexer.
                ' Any COMException, including one for an unknown ID, makes the method return
                ' Nothing instead of throwing.
                Return visPage.Shapes("*" + uniqueID)

            Catch ex As COMException
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' 図形オブジェクトからセルオブジェクトを取得します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">取得したいセル名</param>
        ''' <param name="allowException">取得に失敗したとき例外を発生するか</param>
        ''' <returns>セルオブジェクト</returns>
        Public Overridable Function GetCell(ByVal visShape As Visio.Shape, _
                                            ByVal cellName As String, _
                          Optional ByVal allowException As Boolean = True) As Visio.Cell
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            Try
                ' CellsU takes the universal (locale-independent) cell name, so cellName must use
                ' universal names such as "Prop.Name" or "LockDelete".
                Return visShape.CellsU(cellName)

            Catch ex As System.Runtime.InteropServices.COMException
                ' Behaves like GetShape: either a VisioCellNotFoundException wrapping the COM
                ' error, or Nothing when the caller opted out of exceptions.
                If allowException Then
                    Throw New VisioCellNotFoundException(visShape, cellName, ex)
                Else
                    Return Nothing
                End If

            End Try

        End Function

        ''' <summary>
        ''' セルの有無を返します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <returns>セルが存在していたらTrue</returns>
        Public Overridable Function CellExists(ByVal visShape As Visio.Shape, _
                                               ByVal cellName As String) As Boolean
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            ' Existence is read through the shape's indexed property with the cell name and a 0
            ' flag. Any nonzero return counts as present. The other getters and setters rely on
            ' this check before they touch CellsU.
            Return (visShape(cellName, 0) <> 0)
        End Function

        ''' <summary>
        ''' セルの計算結果の文字列表現を返します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <returns>セルの計算結果の文字列表現(セルが存在しない場合は"")</returns>
        Public Overridable Function GetCellResultStr(ByVal visShape As Visio.Shape, _
                                                     ByVal cellName As String) As String
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            ' A missing cell returns an empty string instead of throwing, which lets callers read
            ' optional cells without checking first.
            If CellExists(visShape, cellName) Then
                If visShape.CellsU(cellName).Formula.Length = 0 Then
                    'セルにスクリプトが設定されていない場合は GetCellResultStr をコールすると文字列が'0'になる
                    Return ""
                Else
                    ' ResultStr is called with unit argument 0. CellsU is looked up a second time
                    ' here rather than reusing the earlier cell.
                    Return visShape.CellsU(cellName).ResultStr(0)
                End If
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' セルの計算結果の数値表現を返します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <returns>セルの計算結果の数値表現(セルが存在しない場合は0)</returns>
        Public Overridable Function GetCellResultDbl(ByVal visShape As Visio.Shape, _
                                                     ByVal cellName As String) As Double
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If CellExists(visShape, cellName) Then
                ' ResultIU returns the value in Visio internal units, for example inches for
                ' lengths, regardless of the cell's display units. A missing cell gives 0.0
                ' instead.
                Return visShape.CellsU(cellName).ResultIU()
            Else
                Return 0.0#
            End If
        End Function

        ''' <summary>
        ''' セルに設定されているスクリプトを返します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <returns></returns>
        Public Overridable Function GetCellFormula(ByVal visShape As Visio.Shape, _
                                                   ByVal cellName As String) As String
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If CellExists(visShape, cellName) Then
                Return visShape.CellsU(cellName).Formula
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' セルの計算結果を色表現で返します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <returns>色表現</returns>
        Public Overridable Function GetCellColor(ByVal visShape As Visio.Shape, _
                                                 ByVal cellName As String) As Color
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If CellExists(visShape, cellName) Then
                ' The numeric result is converted to an Integer color index using VB's rounding
                ' conversion. Example: a result of 2.0 gives index 2.
                Dim lColorIndex = CType(GetCellResultDbl(visShape, cellName), Integer)
                Try
                    ' Looks the index up in the document's color table. Any failure here, such as
                    ' an index outside the table, is swallowed, and the method falls through to
                    ' black.
                    Dim lVisColor = visShape.Document.Colors.Item(lColorIndex)
                    Return Color.FromArgb(CType(lVisColor.Red, Integer), _
                                          CType(lVisColor.Green, Integer), _
                                          CType(lVisColor.Blue, Integer))
                Catch ex As Exception

                End Try
            End If

            ' Black is the fallback both when the cell is missing and when the color lookup fails,
            ' so callers cannot tell those cases apart from a real black.
            Return Color.FromArgb(0, 0, 0)
        End Function

#End Region

#Region "図形・セル 設定"

        ''' <summary>
        ''' セルにリテラル文字列をセットします。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <param name="value">設定する値</param>
        ''' <param name="createIf">セルが存在しない場合は作成する</param>
        ''' <exception cref="VisioCellNotFoundException">セルの取得に失敗した場合</exception>
        Public Overridable Sub SetCellResult(ByVal visShape As Visio.Shape, _
                                             ByVal cellName As String, _
                                             ByVal value As String, _
                           Optional ByVal createIf As Boolean = True)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If

            ' When the cell is missing and createIf is set, AddRowToSection creates a row for it.
            ' That helper throws NotSupportedException for names it cannot map to a section.
            If Not CellExists(visShape, cellName) Then
                If createIf Then
                    AddRowToSection(visShape, cellName)
                End If

                ' Checked again after the add attempt. A missing cell with createIf False, or a
                ' row that still does not expose the cell, ends in VisioCellNotFoundException.
                If Not CellExists(visShape, cellName) Then
                    Throw New VisioCellNotFoundException(visShape, cellName, Nothing)
                End If
            End If

            ' Makes the text a quoted string literal by doubling embedded quotes. Example: He said
            ' "hi" becomes "He said ""hi""", so Visio shows the text as-is instead of evaluating
            ' it.
            Dim lFormula = """" + value.Replace("""", """""") + """"
            ' Comparing against the current formula skips writes that would change nothing.
            ' FormulaForce writes even when the cell is protected by a guard.
            If Not lFormula.Equals(visShape.CellsU(cellName).Formula) Then
                visShape.CellsU(cellName).FormulaForce = lFormula
            End If
        End Sub

        ''' <summary>
        ''' セルに数値をセットします。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <param name="value">設定する値</param>
        ''' <param name="createIf">セルが存在しない場合は作成する</param>
        ''' <exception cref="VisioCellNotFoundException">セルの取得に失敗した場合</exception>
        Public Overridable Sub SetCellResult(ByVal visShape As Visio.Shape, _
                                             ByVal cellName As String, _
                                             ByVal value As Double, _
                           Optional ByVal createIf As Boolean = True)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If Not CellExists(visShape, cellName) Then
                If createIf Then
                    AddRowToSection(visShape, cellName)
                End If

                If Not CellExists(visShape, cellName) Then
                    Throw New VisioCellNotFoundException(visShape, cellName, Nothing)
                End If
            End If

            ' The number is written as its ToString text and compared with the existing formula.
            ' Example: 1.5 gives the formula 1.5, so an identical formula is not rewritten.
            Dim lFormula = value.ToString()
            If Not lFormula.Equals(visShape.CellsU(cellName).Formula) Then
                visShape.CellsU(cellName).FormulaForce = lFormula
            End If
        End Sub

        ''' <summary>
        ''' セルにスクリプトをセットします。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <param name="formula">設定するスクリプト</param>
        ''' <param name="createIf">セルが存在しない場合は作成する</param>
        ''' <exception cref="VisioCellNotFoundException">セルの取得に失敗した場合</exception>
        Public Overridable Sub SetCellFormula(ByVal visShape As Visio.Shape, _
                                               ByVal cellName As String, _
                                               ByVal formula As String, _
                             Optional ByVal createIf As Boolean = True)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If formula Is Nothing Then
                Throw New ArgumentNullException("formula")
            End If

            If Not CellExists(visShape, cellName) Then
                If createIf Then
                    AddRowToSection(visShape, cellName)
                End If

                If Not CellExists(visShape, cellName) Then
                    Throw New VisioCellNotFoundException(visShape, cellName, Nothing)
                End If
            End If

            ' The formula is written exactly as given, with no quoting. Example: "Width*2" stays
            ' an expression that Visio evaluates.
            If Not formula.Equals(visShape.CellsU(cellName).Formula) Then
                visShape.CellsU(cellName).FormulaForce = formula
            End If
        End Sub

        ''' <summary>
        ''' セルに色をセットします。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">セル名</param>
        ''' <param name="color">色</param>
        ''' <param name="createIf">セルが存在しない場合は作成する</param>
        ''' <exception cref="VisioCellNotFoundException">セルの取得に失敗した場合</exception>
        Public Overridable Sub SetCellColor(ByVal visShape As Visio.Shape, _
                                            ByVal cellName As String, _
                                            ByVal color As Color, _
                          Optional ByVal createIf As Boolean = True)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            If Not CellExists(visShape, cellName) Then
                If createIf Then
                    AddRowToSection(visShape, cellName)
                End If

                If Not CellExists(visShape, cellName) Then
                    Throw New VisioCellNotFoundException(visShape, cellName, Nothing)
                End If
            End If

            ' Encodes the color as an RGB formula from its red, green and blue bytes and drops the
            ' alpha channel. Example: pure red gives RGB(255,0,0).
            Dim lFormula = String.Format("RGB({0},{1},{2})", _
                                         color.R, color.G, color.B)
            If Not lFormula.Equals(visShape.CellsU(cellName).Formula) Then
                visShape.CellsU(cellName).FormulaForce = lFormula
            End If
        End Sub


#End Region

#Region "図形・セル 作成"

        ''' <summary>
        ''' セルを含むセクションに新しい行を挿入します
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">行を追加するセル名</param>
        ''' <returns>追加した行番号</returns>
        Public Overridable Function AddRowToSection(ByVal visShape As Visio.Shape, _
                                                    ByVal cellName As String) As Short
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            Dim lSectionIndex As Short
            Dim lError As Boolean = False
            ' The name is split on dots. The first part selects the section and the second part is
            ' the row name. Example: "Prop.Score" gives section visSectionProp and row "Score".
            ' Any parts after the second are ignored.
            Dim lStrings = cellName.Split("."c)
            Dim lSectionName As String = Nothing
            Dim lRowName As String = Nothing
            Dim lRowIndex As Short = -1
            If lStrings.Length >= 2 Then
                lSectionName = lStrings(0)
                lRowName = lStrings(1)
                ' Section names are matched without regard to case, and only the seven listed
                ' sections are accepted. Anything else is treated as an error.
                If lSectionName.Equals("User", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionUser
                ElseIf lSectionName.Equals("Prop", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionProp
                ElseIf lSectionName.Equals("Controls", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionControls
                ElseIf lSectionName.Equals("Actions", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionAction
                ElseIf lSectionName.Equals("SmartTags", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionSmartTag
                ElseIf lSectionName.Equals("Hyperlink", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionHyperlink
                ElseIf lSectionName.Equals("Connections", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionConnectionPts
                Else
                    lError = True
                End If

            ElseIf lStrings.Length = 1 Then
                ' A name without a dot is accepted only for the listed text-transform cells, which
                ' all live in the fixed TextXForm row of the object section.
                If cellName.Equals("TxtWidth", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtHeight", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtAngle", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtPinX", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtPinY", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtLocPinX", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtLocPinY", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionObject
                    ' A fixed row index marks this case, so the code below uses AddRow instead of
                    ' AddNamedRow. The default of -1 means a named row is needed.
                    lRowIndex = Visio.VisRowIndices.visRowTextXForm
                Else
                    lError = True
                End If

            Else
                lError = True
            End If

            ' Unsupported names are rejected before the shape is touched, so a failed call leaves
            ' no half-created section behind.
            If lError Then
                Throw New NotSupportedException( _
                    String.Format("指定されたセル名 '{0}' は行の追加に対応していません。", _
                                  cellName))
            End If


            '必要に応じてセクションを作成
            If visShape.SectionExists(lSectionIndex, Visio.VisExistsFlags.visExistsAnywhere) = 0 Then
                ' AddRow and AddNamedRow need the section to exist, so it is created first if the
                ' shape has none, either locally or inherited.
                visShape.AddSection(lSectionIndex)
            End If

            ' Returns the index of the new row, either the fixed TextXForm row or a new named row
            ' such as Prop.Score.
            If lRowIndex <> -1 Then
                '行追加
                Return visShape.AddRow(lSectionIndex, lRowIndex, Visio.VisRowTags.visTagDefault)
            Else
                '行追加
                Return visShape.AddNamedRow(lSectionIndex, lRowName, Visio.VisRowTags.visTagDefault)
            End If

        End Function

        ''' <summary>
        ''' セルを含むセクションから行を削除します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="cellName">削除するセル名</param>
        Public Overridable Sub DeleteRowFromSection(ByVal visShape As Visio.Shape, _
                                                    ByVal cellName As String)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            If cellName Is Nothing Then
                Throw New ArgumentNullException("cellName")
            End If

            Dim lSectionIndex As Short
            Dim lError As Boolean = False
            ' Parses the name with the same rules as AddRowToSection, so any name one method
            ' accepts the other accepts too.
            Dim lStrings = cellName.Split("."c)
            Dim lSectionName As String = Nothing
            Dim lRowName As String = Nothing
            Dim lRowIndex As Short = -1
            If lStrings.Length >= 2 Then
                lSectionName = lStrings(0)
                lRowName = lStrings(1)
                If lSectionName.Equals("User", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionUser
                ElseIf lSectionName.Equals("Prop", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionProp
                ElseIf lSectionName.Equals("Controls", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionControls
                ElseIf lSectionName.Equals("Actions", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionAction
                ElseIf lSectionName.Equals("SmartTags", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionSmartTag
                ElseIf lSectionName.Equals("Hyperlink", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionHyperlink
                ElseIf lSectionName.Equals("Connections", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionConnectionPts
                Else
                    lError = True
                End If

            ElseIf lStrings.Length = 1 Then
                If cellName.Equals("TxtWidth", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtHeight", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtAngle", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtPinX", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtPinY", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtLocPinX", StringComparison.OrdinalIgnoreCase) _
                OrElse cellName.Equals("TxtLocPinY", StringComparison.OrdinalIgnoreCase) Then
                    lSectionIndex = Visio.VisSectionIndices.visSectionObject
                    lRowIndex = Visio.VisRowIndices.visRowTextXForm
                Else
                    lError = True
                End If

            Else
                lError = True
            End If

            If lError Then
                Throw New NotSupportedException( _
                    String.Format("指定されたセル名 '{0}' は行の削除に対応していません。", _
                                  cellName))
            End If

            ' For the text-transform cells the fixed row is deleted directly. For named rows, the
            ' row is looked up through the cell and deleted only if the cell exists, so deleting a
            ' missing row is silently a no-op.
            If lRowIndex <> -1 Then
                '行削除
                visShape.DeleteRow(lSectionIndex, lRowIndex)

            ElseIf CellExists(visShape, cellName) Then
                '行削除
                visShape.DeleteRow(lSectionIndex, visShape.CellsU(cellName).Row)
            End If
        End Sub


#End Region

#Region "図形操作"

        ''' <summary>
        ''' ドロップシェイプを行います。
        ''' </summary>
        ''' <param name="visPage">ページオブジェクト</param>
        ''' <param name="dropSource">ドロップ元シェイプ</param>
        ''' <param name="xPos">ドロップする座標 X</param>
        ''' <param name="yPos">ドロップする座標 Y</param>
        ''' <returns></returns>
        Public Overridable Function DropShape(ByVal visPage As Visio.Page, _
                                              ByVal dropSource As Visio.Master, _
                            Optional ByVal xPos As Double = 0.0#, _
                            Optional ByVal yPos As Double = 0.0#) As Visio.Shape
            If visPage Is Nothing Then
                Throw New ArgumentNullException("visPage")
            End If

            If dropSource Is Nothing Then
                Throw New ArgumentNullException("dropSource")
            End If

            ' Drops the master onto the page at the given coordinates and returns the new shape.
            Return visPage.Drop(dropSource, xPos, yPos)
        End Function

        ''' <summary>
        ''' ドロップシェイプを行います。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="dropSource">ドロップ元シェイプ</param>
        ''' <param name="xPos">ドロップする座標 X</param>
        ''' <param name="yPos">ドロップする座標 Y</param>
        ''' <returns></returns>
        Public Overridable Function DropShape(ByVal visShape As Visio.Shape, _
                                              ByVal dropSource As Visio.Master, _
                            Optional ByVal xPos As Double = 0.0#, _
                            Optional ByVal yPos As Double = 0.0#) As Visio.Shape
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visPage")
            End If

            If dropSource Is Nothing Then
                Throw New ArgumentNullException("dropSource")
            End If

            ' Same as the page overload, but the master is dropped into the given shape instead.
            Return visShape.Drop(dropSource, xPos, yPos)
        End Function

        ''' <summary>
        ''' 指定された図形を削除します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        Public Overridable Sub DeleteShape(ByVal visShape As Visio.Shape)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            ' Starts as Nothing, so the Finally block can tell whether the unlock step ran before
            ' anything failed.
            Dim lOriginalLockGroups As Dictionary(Of Visio.Shape, String) = Nothing
            Try
                ' Ancestor groups with LockGroup set would block removing a member. Their lock is
                ' cleared here, and the saved formulas come back in Finally.
                lOriginalLockGroups = unlockContainingShapesLockGroup(visShape)
                ' LockDelete is cleared so the shape's own protection cannot stop the delete. It
                ' is not restored afterwards because the shape no longer exists.
                SetCellResult(visShape, "LockDelete", 0.0#)
                visShape.Delete()

            Finally
                ' Restores only the groups that were actually unlocked, whether or not the delete
                ' succeeded.
                If lOriginalLockGroups IsNot Nothing Then
                    For Each lContainingVisShape In lOriginalLockGroups.Keys
                        SetCellFormula(lContainingVisShape, "LockGroup", lOriginalLockGroups(lContainingVisShape))
                    Next
                End If
            End Try
        End Sub

        ''' <summary>
        ''' 図形に文字を設定します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        ''' <param name="value">設定する値</param>
        Public Overridable Sub SetText(ByVal visShape As Visio.Shape, _
                                       ByVal value As String)
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            ' A Nothing value is treated as clearing the text.
            If value Is Nothing Then
                value = ""
            End If

            ' Text is written only when it differs, which avoids touching LockTextEdit when
            ' nothing would change.
            If Not visShape.Text.Equals(value) Then
                ' The lock formula is saved first, then set to 0 so the text can be changed.
                ' Putting back the saved formula keeps any expression the shape had, not just its
                ' value.
                Dim lLockTextEditFormula = GetCellFormula(visShape, "LockTextEdit")
                SetCellResult(visShape, "LockTextEdit", 0.0#)
                visShape.Text = value
                SetCellFormula(visShape, "LockTextEdit", lLockTextEditFormula)
            End If
        End Sub

        ''' <summary>
        ''' 図形のグループを解除します。
        ''' </summary>
        ''' <param name="visShape">図形オブジェクト</param>
        Public Overridable Function Ungroup(ByVal visShape As Visio.Shape) As List(Of Visio.Shape)
            ' 引数チェック
            If visShape Is Nothing Then
                Throw New ArgumentNullException("visShape")
            End If

            ' Only group shapes can be ungrouped, so any other type is rejected before any state
            ' is changed.
            If visShape.Type <> Visio.VisShapeTypes.visTypeGroup Then
                Throw New ArgumentException("指定された図形はグループ図形ではありません。")
            End If

            Dim lVisApp = visShape.Application
            Dim lVisPage = visShape.ContainingPage
            ' The shape lives either on a page or in a master. Both containers are captured now
            ' because the group object disappears after Ungroup.
            Dim lVisMaster = visShape.ContainingMaster
            Dim lOriginalLockGroups As Dictionary(Of Visio.Shape, String) = Nothing
            ' The current AlertResponse is saved so the Finally block can restore it after alerts
            ' have been suppressed.
            Dim lOlresponse = lVisApp.AlertResponse

            Dim lOrgIDs = New List(Of Integer)

            ' The sub-shape IDs are recorded before ungrouping so the same shapes can be found
            ' again by ID once the group is gone.
            For Each lSubShape As Visio.Shape In visShape.Shapes
                lOrgIDs.Add(lSubShape.ID)
            Next


            Try
                ' A nonzero AlertResponse makes Visio answer any alert during the ungroup
                ' automatically instead of showing a dialog.
                lVisApp.AlertResponse = 1

                lOriginalLockGroups = unlockContainingShapesLockGroup(visShape)
                ' The group's own LockGroup is cleared so Ungroup is not refused. Ancestor groups
                ' have just been unlocked the same way.
                SetCellResult(visShape, "LockGroup", 0.0#)
                visShape.Ungroup()

                Dim lResult = New List(Of Visio.Shape)
                For Each lShapeID As Integer In lOrgIDs
                    ' When ContainingPage is Nothing, the shape belongs to a master, so the IDs
                    ' are resolved in the master's Shapes collection.
                    If lVisPage IsNot Nothing Then
                        lResult.Add(lVisPage.Shapes.ItemFromID(lShapeID))
                    Else
                        lResult.Add(lVisMaster.Shapes.ItemFromID(lShapeID))
                    End If
                Next

                ' The list holds the former members in their original order inside the group.
                Return lResult

            Finally
                ' Ancestor locks and the application's alert setting are both restored even if the
                ' ungroup throws.
                If lOriginalLockGroups IsNot Nothing Then
                    For Each lContainingVisShape In lOriginalLockGroups.Keys
                        SetCellFormula(lContainingVisShape, "LockGroup", lOriginalLockGroups(lContainingVisShape))
                    Next
                End If

                lVisApp.AlertResponse = lOlresponse
            End Try
        End Function
#End Region


#Region "図形操作の補助"

        ''' <summary>
        ''' 引数で指定されたshapeを含む、すべての親グループを含む最上層から順番にListにして返します。
        ''' </summary>
        ''' <param name="shape"></param>
        ''' <returns></returns>
        Protected Overridable Function getContainingShapes(ByVal shape As Visio.Shape) As List(Of Visio.Shape)
            ' Walks upward through ContainingShape until the parent is the page itself. The shape
            ' passed in is never part of the result.
            Dim result = New List(Of Visio.Shape)

            ' Example: S in G1 in G2 on a page adds G1 and then G2, then stops because G2's
            ' container is of page type. The nearest group comes first and the topmost last.
            While shape.ContainingShape.Type <> Visio.VisShapeTypes.visTypePage
                shape = shape.ContainingShape
                result.Add(shape)
            End While

            Return result
        End Function

        ''' <summary>
        ''' 指定された図形が属するグループのうち、徹底制約されているものに対して解除を行い、LockGroupも0に設定します。
        ''' </summary>
        ''' <param name="visShape"></param>
        Protected Overridable Function unlockContainingShapesLockGroup(ByVal visShape As Visio.Shape) As Dictionary(Of Visio.Shape, String)
            ' Maps each ancestor group to its original LockGroup formula so callers can put back
            ' exactly what was there.
            Dim result = New Dictionary(Of Visio.Shape, String)

            For Each containingVisShape In getContainingShapes(visShape)
                ' GetCellResultDbl returns 0 for a missing cell, so groups without the cell and
                ' groups already unlocked are both skipped and left out of the map.
                If GetCellResultDbl(containingVisShape, "LockGroup") <> 0.0# Then
                    ' The formula, not the value, is saved so that a LockGroup driven by an
                    ' expression comes back as that expression.
                    result.Add(containingVisShape, GetCellFormula(containingVisShape, "LockGroup"))
                    SetCellResult(containingVisShape, "LockGroup", 0.0#)
                End If
            Next

            ' Only groups that were actually changed are returned. An empty map means nothing
            ' needs to be restored.
            Return result
        End Function

#End Region

#Region "図形情報の補助"

        ''' <summary>
        ''' 図形情報を作成したり書き込んだりを行い、そのセクションに書き込まれた結果を読み込む簡単にやってくれる補助クラス。
        ''' </summary>
        Friend Class ResultsHelper

            ''' <summary>
            ''' Created only on first use through the ShapeHelper property. It is used only to
            ''' resolve cell names.
            ''' </summary>
            Protected mShapeHelper As ShapeHelper
            Protected mShape As Visio.Shape

            ''' <summary>
            ''' A flat list of section, row and cell triples. Each OrderToGet adds three entries in
            ''' that order, as the Visio SRC stream format expects.
            ''' </summary>
            Protected mGetSRCStream As List(Of Short)
            ''' <summary>
            ''' Holds one unit code per queued triple, so its count equals the number of queued
            ''' reads. GetResults uses that count to detect an empty batch.
            ''' </summary>
            Protected mGetUnitCodes As List(Of Object)

            Protected mSetSRCStream As List(Of Short)
            Protected mSetUnitCodes As List(Of Object)
            ''' <summary>
            ''' The three set lists run in parallel: each OrderToSet adds one triple, one unit code
            ''' and one value. None of the lists is ever cleared, so orders keep adding up across
            ''' calls.
            ''' </summary>
            Protected mSetResults As List(Of Object)

            ''' <summary>
            ''' Binds the helper to a single shape. Every queued read or write targets this shape.
            ''' </summary>
            Public Sub New(ByVal shape As Visio.Shape)
                mShape = shape

                mGetSRCStream = New List(Of Short)
                mGetUnitCodes = New List(Of Object)
                mSetSRCStream = New List(Of Short)
                mSetUnitCodes = New List(Of Object)
                mSetResults = New List(Of Object)
            End Sub

            ''' <summary>
            ''' Lazy so that a subclass can override the property to supply a different ShapeHelper.
            ''' </summary>
            Protected Overridable ReadOnly Property ShapeHelper() As ShapeHelper
                Get
                    If mShapeHelper Is Nothing Then
                        mShapeHelper = New ShapeHelper
                    End If
                    Return mShapeHelper
                End Get
            End Property

#Region "セルの読み込み"

            ''' <summary>
            ''' 読み込む行を指定します。
            ''' </summary>
            ''' <param name="section"></param>
            ''' <param name="row"></param>
            ''' <param name="cell"></param>
            ''' <param name="unitCode"></param>
            Public Overridable Sub OrderToGet( _
                ByVal section As Visio.VisSectionIndices, _
                ByVal row As Visio.VisRowIndices, _
                ByVal cell As Visio.VisCellIndices, _
                Optional ByVal unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)

                mGetSRCStream.Add(CType(section, Short))
                mGetSRCStream.Add(CType(row, Short))
                mGetSRCStream.Add(CType(cell, Short))
                ' Together with the three stream entries this keeps the invariant that the stream
                ' holds exactly three entries per unit code.
                mGetUnitCodes.Add(unitCode)
            End Sub

            ''' <summary>
            ''' 読み込む行を指定します。
            ''' </summary>
            ''' <param name="section"></param>
            ''' <param name="row"></param>
            ''' <param name="cell"></param>
            ''' <param name="unitCode"></param>
            Public Overridable Sub OrderToGet( _
                ByVal section As Integer, _
                ByVal row As Integer, _
                ByVal cell As Integer, _
                Optional ByVal unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)

                ' Converts plain integers to the Visio enum types and delegates to the enum
                ' overload, so all paths queue through one place.
                OrderToGet(CType(section, Visio.VisSectionIndices), _
                           CType(row, Visio.VisRowIndices), _
                           CType(cell, Visio.VisCellIndices), _
                           unitCode)
            End Sub

            ''' <summary>
            ''' 読み込むセルを指定します。
            ''' </summary>
            ''' <param name="cellName"></param>
            Public Overridable Sub OrderToGet( _
                ByVal cellName As String, _
                Optional ByVal unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)

                ' GetCell is called with exceptions allowed, so an unknown name throws
                ' VisioCellNotFoundException immediately instead of failing later in the batch.
                Dim cell = ShapeHelper.GetCell(mShape, cellName)

                ' The named cell is turned into its section, row and column numbers, so the batch
                ' addresses it by position.
                OrderToGet(CInt(cell.Section), CInt(cell.Row), CInt(cell.Column), unitCode)
            End Sub

            ''' <summary>
            ''' 読み込みを行います。
            ''' </summary>
            Public Overridable Function GetResults( _
                Optional ByVal flags As Visio.VisGetSetArgs = Visio.VisGetSetArgs.visGetFloats) As Array

                ' With nothing queued, this returns an empty Object array without calling Visio.
                If mGetUnitCodes.Count = 0 Then
                    Return Array.CreateInstance(GetType(Object), 0)
                End If

                Dim results As Array = Nothing
                ' One call reads every queued cell. The returned array holds one entry per queued
                ' triple, in the order the reads were queued. Because the lists are never cleared,
                ' a second call reads every earlier order again.
                mShape.GetResults(mGetSRCStream.ToArray(), CShort(flags), mGetUnitCodes.ToArray(), results)

                Return results
            End Function

#End Region

#Region "セルの書き込み"

            ''' <summary>
            ''' 書き込む行を指定します。
            ''' </summary>
            ''' <param name="section"></param>
            ''' <param name="row"></param>
            ''' <param name="cell"></param>
            ''' <param name="value"></param>
            ''' <param name="unitCode"></param>
            Public Overridable Sub OrderToSet( _
                ByVal section As Visio.VisSectionIndices, _
                ByVal row As Visio.VisRowIndices, _
                ByVal cell As Visio.VisCellIndices, _
                ByVal value As Object, _
                Optional ByVal unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)

                mSetSRCStream.Add(CType(section, Short))
                mSetSRCStream.Add(CType(row, Short))
                mSetSRCStream.Add(CType(cell, Short))
                ' The value is stored as Object, so it can be a number or a formula string. How
                ' Visio reads it depends on the flags passed to SetResults.
                mSetResults.Add(value)
                mSetUnitCodes.Add(unitCode)
            End Sub

            ''' <summary>
            ''' 書き込む行を指定します。
            ''' </summary>
            ''' <param name="section"></param>
            ''' <param name="row"></param>
            ''' <param name="cell"></param>
            ''' <param name="unitCode"></param>
            Public Overridable Sub OrderToSet( _
                ByVal section As Integer, _
                ByVal row As Integer, _
                ByVal cell As Integer, _
                ByVal value As Object, _
                Optional ByVal unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)

                ' Converts plain integers to the Visio enum types and delegates to the enum
                ' overload.
                OrderToSet(CType(section, Visio.VisSectionIndices), _
                           CType(row, Visio.VisRowIndices), _
                           CType(cell, Visio.VisCellIndices), _
                           value, _
                           unitCode)
            End Sub

            ''' <summary>
            ''' 書き込むセルを指定します。
            ''' </summary>
            ''' <param name="cellName">行を追加するセル名</param>
            Public Overridable Sub OrderToSet( _
                ByVal cellName As String, _
                ByVal value As Object, _
                Optional ByVal unitCode As Visio.VisUnitCodes = Visio.VisUnitCodes.visNumber)

                ' Resolves the name with exceptions allowed, so a missing cell throws right away.
                ' No row is created for it, unlike SetCellResult.
                Dim cell = ShapeHelper.GetCell(mShape, cellName)

                OrderToSet(CInt(cell.Section), CInt(cell.Row), CInt(cell.Column), value, unitCode)
            End Sub

            ''' <summary>
            ''' 結果に文字を固定で書き込むという命令を行います。
            ''' </summary>
            ''' <param name="cellName"></param>
            ''' <param name="value"></param>
            Public Overridable Sub OrderToSetResult(ByVal cellName As String, ByVal value As String)
                Dim cell = ShapeHelper.GetCell(mShape, cellName)

                ' Quotes the text the same way SetCellResult does, so it lands as a string
                ' literal. It is queued as a formula string and only reads as such when SetResults
                ' runs with setFormulas True, which is the default.
                Dim lFormula = """" + value.Replace("""", """""") + """"

                ' Queues the write only when the formula would change, which keeps the batch free
                ' of writes that change nothing.
                If Not lFormula.Equals(cell.Formula) Then
                    OrderToSet(CInt(cell.Section), CInt(cell.Row), CInt(cell.Column), lFormula)
                End If
            End Sub

            ''' <summary>
            ''' 結果に数値を固定で書き込むという命令を行います。
            ''' </summary>
            ''' <param name="cellName"></param>
            ''' <param name="value"></param>
            Public Overridable Sub OrderToSetResult(ByVal cellName As String, ByVal value As Double)
                Dim cell = ShapeHelper.GetCell(mShape, cellName)

                ' Uses the number's ToString text as the formula, with the same skip-if-unchanged
                ' check as the string overload.
                Dim lFormula = value.ToString()

                If Not lFormula.Equals(cell.Formula) Then
                    OrderToSet(CInt(cell.Section), CInt(cell.Row), CInt(cell.Column), lFormula)
                End If
            End Sub

            ''' <summary>
            ''' セルへの書き込みを行います。
            ''' </summary>
            Public Overridable Sub SetResults( _
                Optional ByVal setFormulas As Boolean = True, _
                Optional ByVal setBlastGuards As Boolean = True, _
                Optional ByVal setTestCircular As Boolean = False, _
                Optional ByVal setUniversalSyntax As Boolean = False)

                ' With no writes queued, the method returns without calling Visio.
                If mSetUnitCodes.Count = 0 Then
                    Return
                End If

                ' Starts at 0, and each option adds its own flag bit. Example: the defaults give
                ' visSetFormulas plus visSetBlastGuards, so the values are read as formulas and
                ' written over guarded cells.
                Dim flags As Short

                If setFormulas Then
                    flags += Visio.VisGetSetArgs.visSetFormulas
                End If

                If setBlastGuards Then
                    flags += Visio.VisGetSetArgs.visSetBlastGuards
                End If

                ' When set, Visio checks the batch for circular references instead of writing
                ' blindly.
                If setTestCircular Then
                    flags += Visio.VisGetSetArgs.visSetTestCircular
                End If

                ' When set, formulas are read using universal cell and function names instead of
                ' local ones.
                If setUniversalSyntax Then
                    flags += Visio.VisGetSetArgs.visSetUniversalSyntax
                End If

                ' Writes every queued cell in one call, using the parallel stream, unit and value
                ' arrays in the order they were queued.
                mShape.SetResults(mSetSRCStream.ToArray(), _
                                  mSetUnitCodes.ToArray(), _
                                  mSetResults.ToArray(), _
                                  flags)
            End Sub

#End Region

        End Class

#End Region

    End Class
End Namespace
