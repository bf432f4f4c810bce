' Keeps one player's per-inning tallies in the custom property rows of the shape named InningTotal
' plus the id on a score page, and mirrors the run count onto a scoreboard shape on the last page.
' For innings up to MaxInning the scoreboard cell is row 0 of ScoreF or ScoreL plus the inning
' number. For later innings every extra inning shares the plain ScoreF or ScoreL shape, whose
' values are kept as a comma list inside a SUM formula. The inningTokuten and inningTokutenZero
' properties hide which of the two storage forms is used.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Visio
Friend Class InningTotal

    Dim MyId As Integer
    Dim MyNum As Integer
    ''' <summary>
    ''' Score page that holds the InningTotal shape; its IsFirst and MaxInning choose the scoreboard
    ''' shape.
    ''' </summary>
    Dim MyScorePage As ScorePage
    Dim MyLastPage As ScorePage
    Dim MyInningTotalShape As Visio.Shape
    Dim MyInningTokutenShape As Visio.Shape
    ''' <summary>
    ''' True when the scoreboard shape holds several extra innings as SUM lists rather than one
    ''' value in row 0.
    ''' </summary>
    Dim MyInnintTokutenShapeIsInvisibleScore As Boolean
    ''' <summary>
    ''' イニング個人集計クラス
    ''' </summary>
    ''' <param name="scorePage">Scoreページオブジェクト</param>
    ''' <param name="id">集計Id</param>
    Public Sub New(ByVal scorePage As ScorePage, ByVal id As Integer, ByVal inningNum As Integer)
        MyScorePage = scorePage
        ' A fresh last-page wrapper is built for each instance, so the scoreboard shape is looked
        ' up once per construction.
        MyLastPage = New ScorePage(MyScorePage.Page.Document, ScorePageTypes.LastPage)
        MyId = id
        MyNum = inningNum
        MyInningTotalShape = MyScorePage.Page.Shapes("InningTotal" & MyId)
        ' With MaxInning 9, innings 1 to 9 map to ScoreF1 to ScoreF9 (or ScoreL), and inning 10 or
        ' later maps to the shared ScoreF or ScoreL shape.
        If MyNum <= scorePage.MaxInning Then
            If MyScorePage.IsFirst Then
                MyInningTokutenShape = MyLastPage.Page.Shapes("ScoreF" & MyNum)
            Else
                MyInningTokutenShape = MyLastPage.Page.Shapes("ScoreL" & MyNum)
            End If
        Else
            If MyScorePage.IsFirst Then
                MyInningTokutenShape = MyLastPage.Page.Shapes("ScoreF")
                MyInnintTokutenShapeIsInvisibleScore = True
            Else
                MyInningTokutenShape = MyLastPage.Page.Shapes("ScoreL")
                MyInnintTokutenShapeIsInvisibleScore = True
            End If
        End If
    End Sub
    Private Sub addValue(ByVal rowIndex As Short)
        ' Reads the current result in internal units and writes it back one higher, so each call
        ' counts one event.
        With MyInningTotalShape.CellsSRC(VisSectionIndices.visSectionProp, rowIndex, VisCellIndices.visCustPropsValue)
            .ResultIU = .ResultIU + 1
        End With
    End Sub
    ''' <summary>安打数を加算する</summary>
    Public Sub AddAnda()
        addValue(0)
    End Sub
    ''' <summary>フォアボール数を加算する</summary>
    Public Sub AddFourBall()
        addValue(1)
    End Sub
    ''' <summary>死球数を加算する</summary>
    Public Sub AddDeadBall()
        addValue(2)
    End Sub
    ''' <summary>失策数を加算する</summary>
    Public Sub AddSissaku()
        addValue(3)
    End Sub
    ''' <summary>得点数を加算する</summary>
    Public Sub AddTokuten()
        ' Row 4 is the player's runs for this inning; the scoreboard total is raised by one as
        ' well, through a read then a write of inningTokuten.
        addValue(4)
        inningTokuten += 1
    End Sub
    ''' <summary>
    ''' 得点数を設定する
    ''' <remarks>
    ''' ・リビルド時に使用<br/>
    ''' ・得点数は個別集計の変化ではないため加算しない
    ''' </remarks>
    ''' </summary>
    Public Sub SetTokuten()
        ' Copies the tallied runs in row 4 straight into the scoreboard cell, replacing its value
        ' instead of adding to it.
        Dim newTokuten As Integer = CInt(MyInningTotalShape.CellsSRC(VisSectionIndices.visSectionProp, 4, VisCellIndices.visCustPropsValue).ResultIU)
        inningTokuten = newTokuten
    End Sub
    ''' <summary>個人打数を加算する</summary>
    Public Sub AddBallCount()
        addValue(5)
    End Sub
    ''' <summary>得点のゼロフラグを設定する</summary>
    Public Sub ShowZero(Optional ByVal show As Boolean = True)
        inningTokutenZero = show
    End Sub
    ''' <summary>
    ''' イニングの個人集計を元に戻す
    ''' </summary>
    Public Sub ClearInningData()
        ' Queues a zero for each of the seven property rows 0 to 6 and writes them with one
        ' SetResults call on the score page, then clears the scoreboard runs and zero flag.
        Dim setValue As New SetManyValues(7)
        Dim id As Integer = MyInningTotalShape.ID
        For i As Short = 0 To 6
            setValue.SetCustProp(id, i, 0)
        Next
        setValue.SetResults(MyScorePage.Page)
        inningTokuten = 0
        inningTokutenZero = False
    End Sub
    Private Property inningTokuten() As Integer
        Get
            If Not MyInningTokutenShape Is Nothing Then
                If MyInnintTokutenShapeIsInvisibleScore Then
                    Dim currTokutens() As String = getInvisibleScoreArray(MyInningTokutenShape)
                    ' Position of this inning in the extra-inning list: with MaxInning 9, inning
                    ' 10 is index 0 and inning 11 is index 1.
                    Dim currIndex As Integer = MyNum - MyScorePage.MaxInning - 1
                    Dim currScore As Integer
                    ' A list too short for this inning, or an entry that is not a number, counts
                    ' as zero runs.
                    If currTokutens.Length > currIndex AndAlso Integer.TryParse(currTokutens(currIndex), currScore) Then
                        Return currScore
                    Else
                        Return 0
                    End If
                Else
                    Return CInt(MyInningTokutenShape.CellsSRC(VisSectionIndices.visSectionProp, 0, VisCellIndices.visCustPropsValue).ResultIU)
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            If Not MyInningTokutenShape Is Nothing Then
                If MyInnintTokutenShapeIsInvisibleScore Then
                    Dim currTokutens() As String = getInvisibleScoreArray(MyInningTokutenShape)
                    Dim currIndex As Integer = MyNum - MyScorePage.MaxInning - 1
                    ' When the list is too short it is grown to reach this inning, so later
                    ' innings can be written before earlier ones.
                    If currTokutens.Length > currIndex Then
                        currTokutens(currIndex) = value.ToString
                    Else
                        ReDim Preserve currTokutens(currIndex)
                        currTokutens(currIndex) = value.ToString
                    End If
                    ' Rewrites the whole list, for example SUM(2,3) when inning 11 is set to 3
                    ' after inning 10 held 2, so the cell also evaluates to the extra-inning
                    ' total.
                    VisLib.ShapeHelper.SetCellFormula(MyInningTokutenShape, "User.InvisibleScore", String.Format("SUM({0})", String.Join(",", currTokutens)), True)
                Else
                    MyInningTokutenShape.CellsSRC(VisSectionIndices.visSectionProp, 0, VisCellIndices.visCustPropsValue).ResultIUForce = value
                End If
            End If
        End Set
    End Property
    Private WriteOnly Property inningTokutenZero() As Boolean
        Set(ByVal value As Boolean)
            If Not MyInningTokutenShape Is Nothing Then
                Dim setValue As Integer
                ' The flag is stored as 1 or 0 in both storage forms.
                If value Then setValue = 1 Else setValue = 0
                If MyInnintTokutenShapeIsInvisibleScore Then
                    Dim currZeros() As String = getInvisibleZeroArray(MyInningTokutenShape)
                    Dim currIndex As Integer = MyNum - MyScorePage.MaxInning - 1
                    If currZeros.Length > currIndex Then
                        currZeros(currIndex) = setValue.ToString
                    Else
                        ReDim Preserve currZeros(currIndex)
                        currZeros(currIndex) = setValue.ToString
                    End If
                    ' Same index and growth rules as the extra-inning run list, kept in the
                    ' separate cell User.InvisibleZero.
                    VisLib.ShapeHelper.SetCellFormula(MyInningTokutenShape, "User.InvisibleZero", String.Format("SUM({0})", String.Join(",", currZeros)), True)
                Else
                    VisLib.ShapeHelper.SetCellFormula(MyInningTokutenShape, "Prop.Zero", setValue.ToString, True)
                End If
            End If
        End Set
    End Property
    Public Shared Function getInvisibleScoreArray(ByVal tokutenShape As Visio.Shape) As String()
        Return getInvisibleValueArray(tokutenShape, "User.InvisibleScore")
    End Function
    Public Shared Function getInvisibleZeroArray(ByVal tokutenShape As Visio.Shape) As String()
        Return getInvisibleValueArray(tokutenShape, "User.InvisibleZero")
    End Function
    ''' <summary>
    ''' Splits a formula of the form SUM(a,b,...) into its text items; a missing cell or any other
    ''' formula gives an empty array.
    ''' </summary>
    Private Shared Function getInvisibleValueArray(ByVal tokutenShape As Visio.Shape, ByVal cellName As String) As String()
        If VisLib.ShapeHelper.CellExists(tokutenShape, cellName) Then
            Dim formulaString As String = VisLib.ShapeHelper.GetCellFormula(tokutenShape, cellName)
            If formulaString.IndexOf("SUM(") = 0 Then
                ' Drops the leading four characters SUM( and the final character, so SUM(2,0) of
                ' length 8 becomes 2,0 and then the items 2 and 0.
                Dim formulaSplitString As String = formulaString.Substring(4, formulaString.Length - 5)
                Return formulaSplitString.Split(","c)
            End If
        End If
        Return New String() {}
    End Function

End Class
