' Wraps one Visio stencil, or the active drawing itself, selected by a StencilIDs value, and turns
' numeric master IDs into master objects. The constructor resolves the document once through
' getStencil; each Master call then maps the ID to a Japanese master name with masterName and
' looks that name up in the stored document's Masters. The enum values serve as those numeric IDs,
' so their values must match the Case numbers in masterName. Lookup failures show a message box
' and return Nothing instead of throwing. A shared helper also converts batter-box IDs into play
' records.
Imports visio = Microsoft.Office.Interop.Visio

Imports Solrivel.Visco.Baseball

Friend Class ViscoStencil
    Private MyApp As visio.Application
    ''' <summary>
    ''' Resolved once in the constructor and Nothing when the stencil could not be found or opened,
    ''' in which case every later lookup falls into the message-box path.
    ''' </summary>
    Private MyStencil As visio.Document
    ''' <summary>
    ''' Selects both the file name in stencilName and the name table in masterName.
    ''' </summary>
    Private MyID As StencilIDs

    ''' <summary>
    ''' Each value selects one stencil file, except Document, which points at the active drawing.
    ''' </summary>
    Public Enum StencilIDs
        [BatterBox] = 1
        [ScoreMark]
        [Etc]
        [Document]
    End Enum

    ''' <summary>
    ''' Values 1 to 19 are the BatterBox master IDs and must match the Case numbers in masterName;
    ''' BallIdToRecordType accepts only some of them.
    ''' </summary>
    Public Enum BallIDs
        [Batter] = 1
        [StrikeLooking]
        [StrikeSwing]
        [Foul]
        [Ball]
        [BallIntentional]
        [Kakeen]
        [HomeRun]
        [BuntSwing]
        [BuntFoul]
        [DeadBall]
        [Runaway]
        [Balk]
        [Interfere]
        [InfieldFly]
        [FoulAttack]
        [MissOrder]
        [DefInterfere]
        [SODoublePlay]
    End Enum

    ''' <summary>
    ''' Values 1 to 48 are the ScoreMark master IDs matched by value in masterName; Master can
    ''' redirect StruckOut (16) to StruckOutK (46).
    ''' </summary>
    Public Enum MarkIDs
        [Out1] = 1
        [Out2]
        [Out3]
        [Score]
        [Leave]
        [Change]
        [BatterNo]
        [DefenseNo]
        [SmallDefenseNo]
        [BaseLine]
        [AdvanceArrow]
        [InfieldHit]
        [BuntHit]
        [ContinueLine]
        [ContinueCuv]
        [StruckOut]
        [FourBall]
        [Keien]
        [DeadBall]
        [BuntFailure]
        [Runaway]
        [Timing]
        [Steal]
        [WildPitch]
        [PassBall]
        [Balk]
        [Obstruction]
        [Interfere]
        [StrikeLooking]
        [StrikeSwing]
        [Foul]
        [Ball]
        [BallIntentional]
        [BuntSwing]
        [BuntFoul]
        [FoulAttack]
        [MissOrder]
        [Batter]
        [Pitcher]
        [BlueLine]
        [RedLine]
        [PinchRunner]
        [GameSet]
        [SmallBatu]
        [BigBatu]
        [StruckOutK]
        [FoulError]
        [TieBreakRunner]
    End Enum

    ''' <summary>
    ''' Master IDs 1 to 5 of the Etc stencil.
    ''' </summary>
    Public Enum EtcIDs
        [Eraser] = 1
        [Comment]
        [DoublePlay]
        [TriplePlay]
        [DoubleSteal]
    End Enum

    ''' <summary>
    ''' No value from 8 to 12 is defined, and TeamName to YobiConnector are pinned to 13 to 15 to
    ''' match the Case numbers in masterName.
    ''' </summary>
    Public Enum DocIDs
        [InningTotal] = 1
        [OrderInfo]
        [DefenseTotal]
        [BattingTotal]
        [StartInningNum]
        [InningNum]
        [Masu]
        [TeamName] = 13
        [YobiPlayer] = 14
        [YobiConnector] = 15
    End Enum

    ''' <summary>
    ''' The application and ID are stored before getStencil runs because getStencil reads both.
    ''' </summary>
    Public Sub New(ByVal visApp As visio.Application, ByVal id As StencilIDs)
        Me.MyApp = visApp
        Me.MyID = id
        Me.MyStencil = getStencil()
    End Sub

    Public ReadOnly Property StencilDocument() As visio.Document
        Get
            Return Me.MyStencil
        End Get
    End Property

    ''' <summary>
    ''' Returns the first shape of the master; any failure, including a Nothing master from the
    ''' lookup, lands in the Catch and returns Nothing after a message box.
    ''' </summary>
    Public Function MasterShape(ByVal masterId As Integer) As visio.Shape
        Try
            Dim mast As visio.Master = Me.Master(masterId)
            Return mast.Shapes(1)
        Catch
            MessageBox.Show(Me.stencilName + "にあるマスタシェイプが見つかりません。" + vbCrLf + _
                            "処理を中断します。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' When the global StrikeOutMark setting is 1, a StruckOut request on the ScoreMark stencil is
    ''' swapped for StruckOutK, so ID 16 resolves to master 46; other IDs pass through unchanged.
    ''' The And operators evaluate all three tests.
    ''' </summary>
    Public Function Master(ByVal masterId As Integer) As visio.Master
        If MyID = StencilIDs.ScoreMark And masterId = ViscoStencil.MarkIDs.StruckOut And Globals2.g_Settings.StrikeOutMark = 1 Then
            masterId = ViscoStencil.MarkIDs.StruckOutK
        End If
        Dim name As String = Me.masterName(masterId)
        Return Me.Master(name)
    End Function

    ''' <summary>
    ''' A name the stencil lacks, including the fallback masterName returns for unmapped IDs, or a
    ''' Nothing stencil makes the Masters access throw and ends here with a message box and Nothing.
    ''' </summary>
    Private Function Master(ByVal masterName As String) As visio.Master
        Try
            Dim masters As visio.Masters = Me.MyStencil.Masters
            Return masters(masterName)
        Catch
            MessageBox.Show(Me.stencilName + "にあるマスタシェイプが見つかりません。" + vbCrLf + _
                            "処理を中断します。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' ステンシルファイルを開く
    ''' </summary>
    Private Function getStencil() As visio.Document
        Dim st As String = Me.stencilName()
        Dim stencil As visio.Document
        Try
            ' The Document ID never opens a file: it takes whatever drawing is active when the
            ' object is constructed.
            If MyID = StencilIDs.Document Then
                stencil = MyApp.ActiveDocument
            Else
                ' Documents(name) finds a stencil that is already open; when it is not open the
                ' indexer throws and the Catch opens it docked by file name.
                stencil = MyApp.Documents(st)
            End If
        Catch
            Try
                stencil = MyApp.Documents.OpenEx(st, visio.VisOpenSaveArgs.visOpenDocked)
            Catch
                ' If opening also fails, the constructor stores Nothing.
                MessageBox.Show(st + "が見つかりません。" + vbCrLf + _
                                   "処理を中断します。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return Nothing
            End Try
        End Try
        Return stencil
    End Function
    ''' <summary>
    ''' Returns Nothing for an ID outside the enum.
    ''' </summary>
    Private Function stencilName() As String
        Select Case MyID
            Case StencilIDs.BatterBox
                Return "Solrivel.ViscoBBAddin.バッターボックス.vss"
            Case StencilIDs.ScoreMark
                Return "Solrivel.ViscoBBAddin.スコア記号.vss"
            Case StencilIDs.Etc
                Return "Solrivel.ViscoBBAddin.修正・追記.vss"
            Case StencilIDs.Document
                Return "図面ステンシル"
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' IDs are the enum values of the current stencil; an ID with no Case, such as 8 to 12 on the
    ''' Document stencil or any ScoreMark ID above 48, falls through to the final return and then
    ''' fails in the Master lookup.
    ''' </summary>
    Private Function masterName(ByVal masterId As Integer) As String
        Select Case Me.MyID
            Case StencilIDs.BatterBox
                Select Case masterId
                    Case 1 : Return "打席ナビ"
                    Case 2 : Return "ストライク（見逃し）"
                    Case 3 : Return "ストライク（空振り）"
                    Case 4 : Return "ファウル"
                    Case 5 : Return "ボール"
                    Case 6 : Return "ボール（敬遠）"
                    Case 7 : Return "カキーン"
                    Case 8 : Return "ホームラン"
                    Case 9 : Return "バント失敗（空振り）"
                    Case 10 : Return "バント失敗（ファウル）"
                    Case 11 : Return "デッドボール"
                    Case 12 : Return "振り逃げ"
                    Case 13 : Return "ボーク"
                    ' Cases 15 and 14 are listed out of order but match by value: 14 is Interfere
                    ' and 15 is InfieldFly.
                    Case 15 : Return "インフィールドフライ"
                    Case 14 : Return "打撃妨害"
                    Case 16 : Return "反則打球"
                    Case 17 : Return "打順間違い"
                    Case 18 : Return "守備妨害"
                    Case 19 : Return "三振ゲッツー"
                End Select
            Case StencilIDs.ScoreMark
                Select Case masterId
                    Case 1 : Return "１アウト"
                    Case 2 : Return "２アウト"
                    Case 3 : Return "３アウト"
                    Case 4 : Return "得点"
                    Case 5 : Return "残塁"
                    Case 6 : Return "チェンジ"
                    Case 7 : Return "打者番号"
                    Case 8 : Return "守備番号"
                    Case 9 : Return "小さい守備番号"
                    Case 10 : Return "塁線"
                    Case 11 : Return "進塁矢印"
                    Case 12 : Return "内野安打"
                    Case 13 : Return "バントヒット"
                    Case 14 : Return "継続線"
                    Case 15 : Return "継続曲線"
                    Case 16 : Return "三振"
                    Case 17 : Return "四球"
                    Case 18 : Return "敬遠"
                    Case 19 : Return "死球"
                    Case 20 : Return "スリーバント失敗"
                    Case 21 : Return "振り逃げ"
                    Case 22 : Return "タイミング"
                    Case 23 : Return "スチール"
                    Case 24 : Return "暴投"
                    Case 25 : Return "捕手後逸"
                    Case 26 : Return "ボーク"
                    Case 27 : Return "走塁妨害"
                    Case 28 : Return "打撃妨害"
                    Case 29 : Return "ストライク（見逃し）"
                    Case 30 : Return "ストライク（空振り）"
                    Case 31 : Return "ファウル"
                    Case 32 : Return "ボール"
                    Case 33 : Return "ボール（敬遠）"
                    Case 34 : Return "バント失敗（空振り）"
                    Case 35 : Return "バント失敗（ファウル）"
                    Case 36 : Return "反則打球"
                    Case 37 : Return "打順間違い"
                    Case 38 : Return "代打"
                    Case 39 : Return "投手交代"
                    Case 40 : Return "交代線青"
                    Case 41 : Return "交代線赤"
                    Case 42 : Return "代走"
                    Case 43 : Return "ゲームセット"
                    Case 44 : Return "小さい×"
                    Case 45 : Return "大きい×"
                    Case 46 : Return "三振K"
                    Case 47 : Return "ファウルフライ失策"
                    Case 48 : Return "タイブレークによる出塁"
                End Select
            Case StencilIDs.Etc
                Select Case masterId
                    Case 1 : Return "スコアの削除"
                    Case 2 : Return "コメント"
                    Case 3 : Return "ダブルプレイ"
                    Case 4 : Return "トリプルプレイ"
                    Case 5 : Return "ダブルスチール"
                End Select
            Case StencilIDs.Document
                Select Case masterId
                    Case 1 : Return "イニング集計"
                    Case 2 : Return "打席情報"
                    Case 3 : Return "守備集計"
                    Case 4 : Return "打撃集計"
                    Case 5 : Return "開始イニング"
                    Case 6 : Return "イニング数"
                    Case 7 : Return "マス"
                    Case 13 : Return "チーム名"
                    Case 14 : Return "予備選手"
                    Case 15 : Return "予備コネクタ"
                End Select
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Only the twelve IDs listed have a record type; Batter, Kakeen, HomeRun, Runaway, InfieldFly,
    ''' DefInterfere and SODoublePlay reach Case Else and throw ArgumentException, so callers must
    ''' filter those first.
    ''' </summary>
    Friend Shared Function BallIdToRecordType(ByVal ballId As BallIDs) As PlayRecordType
        Select Case ballId
            Case BallIDs.Balk
                Return PlayRecordType.Balk
            Case BallIDs.Ball
                Return PlayRecordType.Ball
            Case BallIDs.BallIntentional
                Return PlayRecordType.BallIntentional
            Case BallIDs.BuntFoul
                Return PlayRecordType.BuntFoul
            Case BallIDs.BuntSwing
                Return PlayRecordType.BuntSwing
            Case BallIDs.DeadBall
                Return PlayRecordType.DeadBall
            Case BallIDs.Foul
                Return PlayRecordType.Foul
            Case BallIDs.FoulAttack
                Return PlayRecordType.FoulAttack
            ' Interfere maps to PlayRecordType.Interfere, the type of the same name.
            Case BallIDs.Interfere
                Return PlayRecordType.Interfere
            Case BallIDs.MissOrder
                Return PlayRecordType.MissOrder
            Case BallIDs.StrikeLooking
                Return PlayRecordType.StrikeLooking
            Case BallIDs.StrikeSwing
                Return PlayRecordType.StrikeSwing
            Case Else
                Throw New ArgumentException("Cannot convert specified ballId.")
        End Select
    End Function

    ''' <summary>
    ''' Builds a fresh record of the mapped type; unsupported IDs throw from BallIdToRecordType
    ''' before any record is generated.
    ''' </summary>
    Friend Shared Function BallIdToRecord(ByVal ballId As BallIDs) As PlayRecord
        Dim type As PlayRecordType = ViscoStencil.BallIdToRecordType(ballId)
        Return PlayRecordHelper.GeneratePlayRecord(type)
    End Function
End Class
