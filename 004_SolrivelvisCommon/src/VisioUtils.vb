Imports Microsoft.Office.Interop

''' <summary>
''' Reads and writes one user-defined cell or one shape data row of a shape by its row name, and
''' holds the colour structure that ShapeUtils takes.
''' </summary>
Public Class VisioUtils

#Region "構造体"

    ''' <summary>
    ''' RGB色 (各0～255)
    ''' </summary>
    Public Structure RGBColorStruct
        Public Red As Integer
        Public Green As Integer
        Public Blue As Integer
    End Structure

#End Region

#Region "ユーザー定義セル"

    ''' <summary>
    ''' ユーザー定義セルの値を取得
    ''' </summary>
    ''' <param name="visShape">Visioシェイプ</param>
    ''' <param name="rowName">行名(User.の後)</param>
    ''' <param name="valueIsText">True:文字列で取得 / False:計算結果で取得</param>
    ''' <param name="addIfMissing">行が無い場合に追加する</param>
    ''' <returns>値。行が無く追加もしない場合はNothing</returns>
    Public Function GetUserCell(ByVal visShape As Visio.Shape, ByVal rowName As String, ByVal valueIsText As Boolean, ByVal addIfMissing As Boolean) As Object
        Dim cell As UserDefinedCell = getUserRow(visShape, rowName, addIfMissing)

        If IsNothing(cell) Then
            Return Nothing
        End If
        ' A cell without a formula reads as "" rather than the "0" its result would give.
        If valueIsText Then
            If cell.GetValueFormula(False).Length = 0 Then
                Return ""
            End If
            Return cell.GetValueFormula(True)
        End If
        Return cell.GetValueResult()
    End Function

    ''' <summary>
    ''' ユーザー定義セルに値を設定
    ''' </summary>
    ''' <param name="visShape">Visioシェイプ</param>
    ''' <param name="rowName">行名(User.の後)</param>
    ''' <param name="value">値</param>
    ''' <param name="valueIsText">True:文字列として設定 / False:数式として設定("True"など)</param>
    ''' <param name="prompt">プロンプト(Nothingなら変更しない)</param>
    ''' <param name="addIfMissing">行が無い場合に追加する</param>
    Public Sub SetUserCell(ByVal visShape As Visio.Shape, ByVal rowName As String, ByVal value As String, ByVal valueIsText As Boolean, ByVal prompt As Object, ByVal addIfMissing As Boolean)
        Dim cell As UserDefinedCell = getUserRow(visShape, rowName, addIfMissing)

        ' A missing row that is not to be added is left alone, as the wrappers ignore bad indexes.
        If IsNothing(cell) Then
            Return
        End If
        cell.SetValue(value, valueIsText)
        If Not IsNothing(prompt) Then
            cell.SetPrompt(CStr(prompt))
        End If
    End Sub

    Private Function getUserRow(ByVal visShape As Visio.Shape, ByVal rowName As String, ByVal addIfMissing As Boolean) As UserDefinedCell
        Dim cells As New UserDefinedCells(visShape)
        Dim cell As UserDefinedCell = cells.Row(rowName)

        If IsNothing(cell) And addIfMissing Then
            cell = cells.AddNamedRow(rowName)
        End If
        Return cell
    End Function

#End Region

#Region "カスタムプロパティ"

    ''' <summary>
    ''' カスタムプロパティの値を文字列で取得 (日付は現在のカルチャの書式)
    ''' </summary>
    ''' <param name="visShape">Visioシェイプ</param>
    ''' <param name="rowName">行名(Prop.の後)</param>
    ''' <returns>値の文字列。行が無い場合はNothing</returns>
    Public Function GetCustomProperty(ByVal visShape As Visio.Shape, ByVal rowName As String) As Object
        Dim prop As CustomProperty = (New CustomProperties(visShape)).Row(rowName)

        If IsNothing(prop) Then
            Return Nothing
        End If
        If prop.GetValueFormula(False).Length = 0 Then
            Return ""
        End If
        Return prop.GetValueFormula(True)
    End Function

    ''' <summary>
    ''' カスタムプロパティを設定 (Nothingの項目は変更しない)
    ''' </summary>
    ''' <param name="visShape">Visioシェイプ</param>
    ''' <param name="rowName">行名(Prop.の後)</param>
    ''' <param name="value">値 (文字列は文字列として、数値は計算結果として設定)</param>
    ''' <param name="label">ラベル</param>
    ''' <param name="prompt">プロンプト</param>
    ''' <param name="format">書式</param>
    ''' <param name="sortKey">並べ替えキー</param>
    ''' <param name="type">種類</param>
    ''' <param name="invisible">非表示</param>
    ''' <param name="ask">ドロップ時に確認</param>
    ''' <param name="addIfMissing">行が無い場合に追加する</param>
    Public Sub SetCustomProperty(ByVal visShape As Visio.Shape, ByVal rowName As String, ByVal value As Object, _
                                 ByVal label As Object, ByVal prompt As Object, ByVal format As Object, ByVal sortKey As Object, _
                                 ByVal type As Object, ByVal invisible As Object, ByVal ask As Object, ByVal addIfMissing As Boolean)
        Dim props As New CustomProperties(visShape)
        Dim prop As CustomProperty = props.Row(rowName)

        If IsNothing(prop) And addIfMissing Then
            prop = props.AddNamedRow(rowName)
        End If
        If IsNothing(prop) Then
            Return
        End If

        If TypeOf value Is String Then
            prop.SetValue(CStr(value))
        ElseIf Not IsNothing(value) Then
            prop.SetValue(CDbl(value))
        End If
        If Not IsNothing(label) Then prop.SetLabel(CStr(label))
        If Not IsNothing(prompt) Then prop.SetPrompt(CStr(prompt))
        If Not IsNothing(format) Then prop.SetFormat(CStr(format))
        If Not IsNothing(sortKey) Then prop.SetSortKey(CStr(sortKey))
        If Not IsNothing(type) Then prop.SetType(CShort(type))
        If Not IsNothing(invisible) Then prop.SetInvisible(CBool(invisible))
        If Not IsNothing(ask) Then prop.SetAsk(CBool(ask))
    End Sub

#End Region

End Class
