' Acts as the COM add-in entry point that Visio loads through IDTExtensibility2. OnConnection
' keeps the host application, builds the shared library object and listens only for document open
' and create events. The first time a template document with an accepted version appears, it also
' subscribes to marker and before-close events, loads settings and creates the two form
' controllers, guarded by _stillActivated; every such document then starts the custom UI. Marker
' events carry a context string that is parsed, version-checked, wrapped in an undo scope and
' dispatched by command name through procCommand, with canProcCommand filtering commands while the
' revision dialog is open.
Option Strict On

Imports Extensibility
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib.Event
Imports Solrivel.Visco.BaseballAddin.Solrivel.visCommon.Vis.BaseCommon


''' <summary>
'''   Connect クラス。
''' </summary>
<Guid("1c0a0988-4481-4d37-9b00-202ef52449a7"), ProgIdAttribute("Solrivel.ViscoBBAddin.Connect")>
Public Class Connect
	Implements IDTExtensibility2

    ''' <summary>
    ''' Host application, set in OnConnection and cleared in OnDisconnection; procCommand and the
    ''' Finally of the marker handler use it directly.
    ''' </summary>
    Private _visApp As Microsoft.Office.Interop.Visio.Application

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to its events once OnConnection
    ''' assigns it.
    ''' </summary>
    Private WithEvents _visAppEventListener As VisAppEventListener

    Private _customUI As CustomUI
    ''' <summary>
    ''' Set after the first accepted template document has run the one-time setup, so later
    ''' documents do not subscribe events or create controllers again.
    ''' </summary>
    Private _stillActivated As Boolean
    ''' <summary>
    ''' Nothing until that one-time setup; marker events are subscribed in the same step, so the
    ''' marker handler and closeBattingNavi can rely on both controllers existing.
    ''' </summary>
    Private _battingNaviController As BattingNaviFormController
    Private _inningRevisionController As InningRevisionFormController


    ''' <summary>
    '''   Connect オブジェクトのインスタンスを初期化。
    ''' </summary>
    Public Sub New()
        ' Created here so it exists before any document event calls its start or stop methods.
        _customUI = New CustomUI()
    End Sub

#Region "Interface implementations"
    ''' <summary>
    '''   ホストからの通知を実装。
    ''' </summary>
    Public Sub OnAddInsUpdate(ByRef custom As Array) Implements IDTExtensibility2.OnAddInsUpdate
    End Sub

    ''' <summary>
    '''   ホストからの通知を実装。
    ''' </summary>
    Sub OnBeginShutdown(ByRef custom As Array) Implements IDTExtensibility2.OnBeginShutdown
    End Sub

    ''' <summary>
    '''   ホストからの通知を実装。
    ''' </summary>
    Sub OnConnection(ByVal app As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, _
             ByRef custom As Array) Implements IDTExtensibility2.OnConnection
        ' Any failure is only reported in a message box; the host still treats the add-in as
        ' connected.
        Try
            ' WindowsフォームでVisualStyle(テーマ)を有効にする
            System.Windows.Forms.Application.EnableVisualStyles()

            _visApp = CType(app, Microsoft.Office.Interop.Visio.Application)

            Globals.VisLib = New MyVisioLib(_visApp)

            ' Cleared at startup; the marker handler purges the undo list whenever other code sets
            ' this flag.
            g_NeedsPurgeUndo = False

            'アプリケーションのイベントに対し、処理を登録
            _visAppEventListener = New VisAppEventListener(_visApp)
            ' Only open and create events at first; marker events are added later, once a template
            ' document is seen.
            _visAppEventListener.SetEventListening(VisAppEventListener.VisEventCode.DocumentOpened, True)
            _visAppEventListener.SetEventListening(VisAppEventListener.VisEventCode.DocumentCreated, True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visco for Baseball(OnConnection)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    '''   ホストからの通知を実装。
    ''' </summary>
    Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As System.Array) _
        Implements IDTExtensibility2.OnDisconnection

        Try
            'メンバを破棄
            If Not _battingNaviController Is Nothing Then
                _battingNaviController.Dispose()
            End If
            If Not _inningRevisionController Is Nothing Then
                _inningRevisionController.Dispose()
            End If

            If Not _visAppEventListener Is Nothing Then
                _visAppEventListener.Dispose()
            End If
        Catch ex As Exception
        Finally
            ' Released even if a Dispose call throws, since the Catch swallows the error.
            _visApp = Nothing
        End Try

    End Sub

    ''' <summary>
    '''   ホストからの通知を実装。
    ''' </summary>
    Sub OnStartupComplete(ByRef custom As Array) Implements IDTExtensibility2.OnStartupComplete
    End Sub
#End Region

    Private Sub mAppEventListener_MarkerEvent(ByVal app As Microsoft.Office.Interop.Visio.Application, _
                                            ByVal SequenceNum As Integer, ByVal ContextString As String) _
                                            Handles _visAppEventListener.MarkerEvent
        ' Nullable so the Finally only closes an undo scope that was actually opened.
        Dim undoScopeID As Integer? = Nothing

        Try
            'Undoまたはやり直し中は無視
            If app.IsUndoingOrRedoing = False Then

                'Contextが自分の送信したものでなければ終了
                Dim c As MarkerEventContext = Globals.VisLib.MarkerEventContextManager.ContextFromString(ContextString)
                ' Contexts that were not produced by this add-in's context manager are ignored.
                If c.IsValid = True Then
                    'ドキュメントのバージョンをチェック
                    Dim doc As Microsoft.Office.Interop.Visio.Document
                    doc = app.ActiveDocument
                    If doc IsNot Nothing Then
                        ' When there is no active document, the previous g_DocVersion is kept and
                        ' checked instead.
                        g_DocVersion = getViscoDocumentVersion(doc)
                    End If
                    If isValidViscoDocumentVersion(g_DocVersion) = False Then
                        ' Leaving here still runs the Finally, but no undo scope has been opened
                        ' yet, so only the purge check applies.
                        Exit Sub
                    End If

                    'Undoスコープ開始
                    Dim undoCaption As String = Constants.CommandToDispName(c.GetValue("cmd"))
                    ' Commands without a display name run outside any undo scope.
                    If undoCaption IsNot Nothing Then
                        undoScopeID = app.BeginUndoScope(undoCaption)
                    End If

                    Dim isClick As Boolean = True
                    'スコアの修正画面を表示中は、処理できないコマンドをキャンセル
                    If _inningRevisionController.IsShowDialog = True Then _
                                            If canProcCommand(c) = False Then isClick = False

                    If isClick = True Then
                        procCommand(c, doc)
                    End If

                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex)
        Finally
            If undoScopeID.HasValue Then
                ' Passing True commits the scope, so changes made before an exception remain and
                ' can be undone as one step.
                app.EndUndoScope(undoScopeID.Value, True)
            End If

            If g_NeedsPurgeUndo = True Then
                ' The purge runs only after the undo scope above has been closed, so the scope's
                ' open and close stay paired.
                _visApp.PurgeUndo()
                g_NeedsPurgeUndo = False
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 現在のマーカーイベントを処理することが出来るか(現在、該当のコマンド
    ''' を処理するためのダイアログが表示されていないか)チェック
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function canProcCommand(ByVal context As MarkerEventContext) As Boolean
        Dim shp As Visio.Shape

        ' Three outcomes: drop commands remove the dropped shape and refuse, menu commands refuse
        ' with a message, and ShowCustProp, DropComment or any unlisted command is allowed.
        Select Case context.GetValue("cmd")
            Case Constants.Commands.DropBatter, _
                Constants.Commands.DropBallCount, Constants.Commands.DropBallDead, _
                Constants.Commands.DropEraser, Constants.Commands.DropTieBreak
                shp = getShapeFromContext(context)
                ' The drop has already placed the shape on the page, so deleting it reverses the
                ' drop while the revision dialog is open.
                shp.Delete()
                MessageBox.Show("スコアの修正画面を閉じてからドロップしてください。", _
                                Constants.MyCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Case Constants.Commands.InputGameInfo, _
                Constants.Commands.InputPlayer, Constants.Commands.PlayBall, _
                Constants.Commands.GameSet, Constants.Commands.InningRevision, _
                Constants.Commands.InningClear, _
                Constants.Commands.TieBreak, Constants.Commands.Totaling, Constants.Commands.OutputData, Constants.Commands.FilesTotal, _
                Constants.Commands.Setting, Constants.Commands.Help, Constants.Commands.VersionInfo, _
                Constants.Commands.MasuMenu, Constants.Commands.InningMenu, Constants.Commands.ShowThisTeam, _
                Constants.Commands.ScoringGuide
                MessageBox.Show("スコアの修正画面を閉じてから実行してください。", _
                                Constants.MyCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Case Constants.Commands.ShowCustProp, Constants.Commands.DropComment
                'ない
        End Select

        Return True
    End Function

    Private Sub procCommand(ByVal context As MarkerEventContext, ByVal doc As Visio.Document)
        Dim shp As Visio.Shape
        Dim battingNaviDrop As DroppedBattingNaviController

        ' Commands that act on a dropped or clicked shape fetch it from the context; the "id"
        ' value is converted to the enum or index that each command expects.
        Select Case context.GetValue("cmd")
            Case Constants.Commands.DropBallCount
                shp = getShapeFromContext(context)
                Dim ballType As ViscoStencil.BallIDs = _
                 CType(context.GetValue("id"), ViscoStencil.BallIDs)

                Dim onclickController As New DroppedBallController(shp, ballType)

                onclickController.DropProc()
            Case Constants.Commands.DropBallDead
                shp = getShapeFromContext(context)
                Dim ballType As ViscoStencil.BallIDs = _
                 CType(context.GetValue("id"), ViscoStencil.BallIDs)
                Dim droppedPc As New DroppedPlayController(shp, ballType)

                droppedPc.DropProc()
            Case Constants.Commands.DropBatter
                shp = getShapeFromContext(context)
                battingNaviDrop = New DroppedBattingNaviController(shp)
                battingNaviDrop.DropProc(_battingNaviController)

            Case Constants.Commands.MasuMenu
                shp = getShapeFromContext(context)
                Dim menuType As MasuMenuType = _
                 CType(context.GetValue("id"), MasuMenuType)
                Dim masu As Masu = New Masu(shp)

                Dim menuController As New MasuMenuController(masu, menuType)

                menuController.MenuProc()
            Case Constants.Commands.InningMenu
                shp = getShapeFromContext(context)
                Dim menuType As InningMenuType = _
                 CType(context.GetValue("id"), InningMenuType)
                Dim inning As Inning = New Inning(shp)

                Dim menuController As New InningMenuController(inning, menuType)

                menuController.MenuProc()
            Case Constants.Commands.InputGameInfo
                Dim controller As New GameInfoController()
                controller.EditGameInfo(doc)
            Case Constants.Commands.InputPlayer
                Dim controller As New StartingMemberController()
                controller.InputStartingMember(doc)
            Case Constants.Commands.PlayBall
                Dim controller As New PlayBallController(doc)
                controller.PlayBall()
            Case Constants.Commands.GameSet
                Dim controller As New GameSetController(doc)
                controller.MenuProc()
            Case Constants.Commands.TieBreak
                Dim controller As New TieBreakController()
                controller.MenuProc(_visApp.ActiveWindow.Selection)
            Case Constants.Commands.DropTieBreak
                Dim controller As New TieBreakController()
                controller.DropProc(getShapeFromContext(context))
            Case Constants.Commands.InningRevision, Constants.Commands.InningClear
                '訂正メニュー開始
                Me.closeBattingNavi()
                ' The long-lived revision form controller is passed in, so its dialog state stays
                ' visible to canProcCommand.
                Dim controller As New InningRevisionController(_inningRevisionController)
                controller.MenuProc(_visApp.ActiveWindow.Selection)
            Case Constants.Commands.DropEraser
                '訂正メニュー開始
                Me.closeBattingNavi()
                Dim controller As New InningRevisionController(_inningRevisionController)
                controller.DropProc(getShapeFromContext(context))
            Case Constants.Commands.Totaling
                TotalHelper.TotalFromMenu(doc)
            Case Constants.Commands.OutputData
                Dim form As New OutputDataForm(doc)
                Try
                    If form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        MessageBox.Show("集計データを出力しました。", _
                                        Constants.MyCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Finally
                    ' Disposed in Finally so the form is released even when ShowDialog throws.
                    If form IsNot Nothing Then
                        form.Dispose()
                    End If
                End Try
            Case Constants.Commands.FilesTotal
                Dim controller As New TotalFilesController()
                controller.TotalProc(doc)
            Case Constants.Commands.Setting
                Dim form As New SettingForm()
                Try
                    form.ShowDialog()
                Finally
                    If form IsNot Nothing Then
                        form.Dispose()
                    End If
                End Try
            Case Constants.Commands.Help
                ' The file name is appended straight to the registry path; with no registry entry,
                ' only the bare file name is passed to Process.Start.
                System.Diagnostics.Process.Start(GetSystemFolderPath() & "Visco for Baseball 操作マニュアル.pdf")
            Case Constants.Commands.ScoringGuide
                System.Diagnostics.Process.Start(GetSystemFolderPath() & "Visco for Baseball スコア入力ガイド.pdf")
            Case Constants.Commands.VersionInfo
                Dim versionInfoForm As New VersionInfoForm()
                Try
                    versionInfoForm.ShowDialog()
                Finally
                    If versionInfoForm IsNot Nothing Then
                        versionInfoForm.Dispose()
                    End If
                End Try
            Case Constants.Commands.ShowThisTeam
                Dim totalPage As New TotalPage(doc)
                ' Here "id" is an integer index rather than an enum value.
                Dim stackIndex As Integer = CInt(context.GetValue("id"))
                totalPage.ShowThisTeam(stackIndex)
            Case Constants.Commands.ShowCustProp
                ' Makes the shape data window of the active drawing window visible.
                Dim customPropertiesWin As Visio.Window = _visApp.ActiveWindow.Windows.ItemFromID(Visio.VisWinTypes.visWinIDCustomProperty)
                customPropertiesWin.Visible = True
            Case Constants.Commands.DropComment
                shp = getShapeFromContext(context)
                ' Stamps the current date and time in the current culture's default format.
                shp.Text = Now.ToString()
        End Select
    End Sub

    Private Sub mAppEventListener_DocumentOpened(ByVal doc As Microsoft.Office.Interop.Visio.Document) _
        Handles _visAppEventListener.DocumentOpened, _visAppEventListener.DocumentCreated
        Try
            ' Template documents are recognised by the name of the document sheet; other documents
            ' are ignored entirely.
            If doc.DocumentSheet.Name.Equals("Solrivel.ViscoForBaseball2.Template") Then
                Dim version As String = getViscoDocumentVersion(doc)
                If isValidViscoDocumentVersion(version) Then


                    ' The one-time setup runs on the first accepted template, whichever of the
                    ' open or create events fired.
                    If Me._stillActivated = False Then
                        ''まずイベントセット
                        _visAppEventListener.SetEventListening(CShort(Visio.VisEventCodes.visEvtApp Or Visio.VisEventCodes.visEvtMarker),
                                                                True)
                        ' This code is the before-document-close event, which lets CustomUIStop
                        ' run for template documents.
                        _visAppEventListener.SetEventListening(CShort(Visio.VisEventCodes.visEvtDoc Or Visio.VisEventCodes.visEvtDel),
                                                                True)
                        'アドイン動作中に設定を変更することはないので、ここでロード
                        g_Settings = New ViscoSettings()
                        g_Settings.LoadAppSettings()

                        '選手データ登録画面クラスの作成
                        Me._battingNaviController = New BattingNaviFormController(_visApp)

                        '訂正画面クラスの作成
                        Me._inningRevisionController = New InningRevisionFormController(_visApp)
                        Me._stillActivated = True
                    End If

                    'CustomUIを開始
                    Me._customUI.CustomUIStart(doc)
                Else
                    ' The warning is skipped when Visio is hidden, so no dialog appears for an
                    ' invisible instance.
                    If _visApp.Visible = True Then
                        MessageBox.Show("この図面は、古いバージョンの Visco for Baseball で作成されています。" & ControlChars.Lf & _
                            "現在の Visco for Baseball のバージョンでは使用できません。", _
                            Constants.MyCaption, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        Catch ex As Exception
            '特に処理なし
        End Try
    End Sub

    ''' <summary>
    ''' Stops the custom UI for template documents as they close; any error is swallowed.
    ''' </summary>
    Private Sub mAppEventListener_BeforeDocumentClose(ByVal doc As Microsoft.Office.Interop.Visio.Document) _
        Handles _visAppEventListener.BeforeDocumentClose
        Try

            If doc.DocumentSheet.Name.Equals("Solrivel.ViscoForBaseball2.Template") Then
                'CustomUIを停止
                Me._customUI.CustomUIStop(doc)

            End If
        Catch ex As Exception
        End Try
    End Sub

#Region "ヘルパー関数"

    Private Function getViscoDocumentVersion(doc As Microsoft.Office.Interop.Visio.Document) As String
        ' Returns Nothing when the document sheet lacks the User.ViscoVersion cell, and the
        ' version check rejects that.
        If doc.DocumentSheet.CellExistsU("User.ViscoVersion", 0) <> 0 Then
            Return doc.DocumentSheet.CellsU("User.ViscoVersion").ResultStr(0)
        Else
            Return Nothing
        End If
    End Function

    Private Function isValidViscoDocumentVersion(docVersion As String) As Boolean
        ' Compares as text, character by character: "2.1.0" passes, "1.9.9" fails, and Nothing
        ' compares as an empty string and fails.
        Select Case docVersion
            Case Is >= "2.0.0"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Contextから図形を取り出す
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getShapeFromContext(ByVal context As MarkerEventContext) As Visio.Shape
        ' Delegates to the context's own shape lookup.
        Return context.GetShape()
    End Function

    Private Sub closeBattingNavi()
        ' Only closes when a navigation dialog is showing; callers reach this only after the
        ' controllers are created.
        If _battingNaviController.IsShowDialog Then
            _battingNaviController.closeForms()
        End If

    End Sub
#End Region

End Class
