' Supplies Visio's Office ribbon with its XML layout and answers the ribbon's callbacks for
' labels, screen tips, icons, and enabled and visible state. Button presses are not handled
' directly: each known control ID becomes a "cmd" value in a marker event context, and the
' context's string form is queued on the Visio application, so the command runs later through
' Visio's marker event mechanism. The constructor must run before any callback, because it stores
' the application and builds the context manager that every action uses. Callback errors are
' caught and turned into defaults: an empty string, Nothing or False.
Imports Microsoft.Office.Core
Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib

<System.Runtime.InteropServices.ComVisible(True)> _
Public Class ViscoRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    ''' <summary>
    ''' Holds the ribbon object that Office passes to msterRibbon_Load. It stays Nothing until that
    ''' callback has run, and again if the assignment fails.
    ''' </summary>
    Private mVisRibbonUI As Microsoft.Office.Core.IRibbonUI = Nothing
    ''' <summary>
    ''' The Visio application used to read ActiveDocument and to queue marker events. The enabled,
    ''' visible and action callbacks all depend on it being set.
    ''' </summary>
    Private mVisApp As Microsoft.Office.Interop.Visio.Application
    ''' <summary>
    ''' A single manager is shared by all button presses. msterRibbon_Action asks it for a context
    ''' on every click.
    ''' </summary>
    Private mMarkerEventManager As MarkerEventContextManager

    Public Sub New(ByVal visApp As Microsoft.Office.Interop.Visio.Application)
        mVisApp = visApp
        ' The manager is built once from the application and a fixed name string, so every queued
        ' event is created through the same manager.
        mMarkerEventManager = New MarkerEventContextManager(mVisApp, "Solrivel.ViscoForBaseball2")
    End Sub

    ''' <summary>
    ''' イベントに未登録なためだれも呼んでくれない
    ''' </summary>
    Friend ReadOnly Property RibbonUI() As Microsoft.Office.Core.IRibbonUI
        Get
            Return mVisRibbonUI
        End Get
    End Property

    Friend Function GetCustomUI(ByVal RibbonID As String) As String _
        Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        ' Returns the same ribbon XML resource whatever RibbonID is requested. Office binds
        ' callbacks by name, so the callback names in that XML must match the public msterRibbon_
        ' methods of this class.
        Return My.Resources.msterRibbon
    End Function

    ''' <summary>
    ''' 呼ばれる順
    ''' </summary>
    Public Sub msterRibbon_Load(ByVal myRibbonUI As Microsoft.Office.Core.IRibbonUI)
        Try
            ' This callback is the only place that sets mVisRibbonUI.
            mVisRibbonUI = myRibbonUI
        Catch ex As Exception
            mVisRibbonUI = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Labelの取得
    ''' </summary>
    Public Function msterRibbon_GetLabel(ByVal myRibbon As Microsoft.Office.Core.IRibbonControl) As String
        Try
            ' Maps each control ID to its label resource. An ID here must match the ID in the
            ' ribbon XML exactly, or the control falls through to Case Else.
            Select Case myRibbon.Id
                Case "Solrivel_ViscoBBAddin_MainGroup"
                    Return My.Resources.RibbonLabel_MainGroup
                Case "Solrivel_ViscoBBAddin_GameSetting"
                    Return My.Resources.RibbonLabel_GameSetting

                    ' 試合開始メニュー
                Case "Solrivel_ViscoBBAddin_InputGameInfo"
                    Return My.Resources.RibbonLabel_InputGameInfo
                Case "Solrivel_ViscoBBAddin_InputPlayer"
                    Return My.Resources.RibbonLabel_InputPlayer

                    ' 試合中メニュー
                Case "Solrivel_ViscoBBAddin_Game"
                    Return My.Resources.RibbonLabel_Game
                Case "Solrivel_ViscoBBAddin_PlayBall"
                    Return My.Resources.RibbonLabel_PlayBall
                Case "Solrivel_ViscoBBAddin_TieBreak"
                    Return My.Resources.RibbonLabel_TieBreak
                Case "Solrivel_ViscoBBAddin_GameSet"
                    Return My.Resources.RibbonLabel_GameSet
                Case "Solrivel_ViscoBBAddin_InningClear"
                    Return My.Resources.RibbonLabel_InningClear
                Case "Solrivel_ViscoBBAddin_InningRevision"
                    Return My.Resources.RibbonLabel_InningRevision

                    ' 集計メニュー
                Case "Solrivel_ViscoBBAddin_Total"
                    Return My.Resources.RibbonLabel_Total
                Case "Solrivel_ViscoBBAddin_Totaling"
                    Return My.Resources.RibbonLabel_Totaling
                    ' 出力メニュー
                Case "Solrivel_ViscoBBAddin_OutputData"
                    Return My.Resources.RibbonLabel_OutputData
                Case "Solrivel_ViscoBBAddin_FilesTotal"
                    Return My.Resources.RibbonLabel_FilesTotal

                Case "Solrivel_ViscoBBAddin_Setting"
                    Return My.Resources.RibbonLabel_Setting

                    ' ヘルプメニュー
                Case "Solrivel_ViscoBBAddin_HelpGroup"
                    Return My.Resources.RibbonLabel_HelpGroup
                Case "Solrivel_ViscoBBAddin_Help"
                    Return My.Resources.RibbonLabel_Help
                Case "Solrivel_ViscoBBAddin_ScoringGuide"
                    Return My.Resources.RibbonLabel_ScoringGuide
                Case "Solrivel_ViscoBBAddin_VersionInfo"
                    Return My.Resources.RibbonLabel_VersionInfo


                ' Any ID not listed gets an empty label instead of an error. The screen tip
                ' callback reuses this method, so such controls also get an empty tip.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' A failure while reading the ID or a resource also gives an empty label, so the
            ' ribbon still loads.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' ScreenTipの取得
    ''' </summary>
    Public Function msterRibbon_GetScreenTip(ByVal myRibbon As Microsoft.Office.Core.IRibbonControl) As String
        ' Labelと同じ
        Return msterRibbon_GetLabel(myRibbon)
    End Function

    ''' <summary>
    ''' 各メニュー選択時の処理
    ''' </summary>
    Public Sub msterRibbon_Action(ByVal myRibbon As Microsoft.Office.Core.IRibbonControl)
        ' The context is obtained before the Try block. An exception from CreateContext therefore
        ' reaches the caller, while later failures are swallowed by the empty Catch.
        Dim mEventCtx As MarkerEventContext = mMarkerEventManager.CreateContext
        Try
            ' Attaches the document that is active at click time to the context, so the queued
            ' command carries that document along with its "cmd" value.
            mEventCtx.SetDocument(mVisApp.ActiveDocument)

            ' IDs with no case here, such as the group IDs, queue nothing.
            Select Case myRibbon.Id
                Case "Solrivel_ViscoBBAddin_InputGameInfo"
                    mEventCtx.SetValue("cmd", "InputGameInfo")
                    ' For example, pressing the PlayBall button sets cmd to "PlayBall" and queues
                    ' the context's string. Visio then raises its marker event carrying that
                    ' string. The other cases follow the same two steps with their own cmd value.
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_InputPlayer"  '入力選手設定ダイアログの起動
                    mEventCtx.SetValue("cmd", "InputPlayer")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_PlayBall"
                    mEventCtx.SetValue("cmd", "PlayBall")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_TieBreak"
                    mEventCtx.SetValue("cmd", "TieBreak")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_GameSet"
                    mEventCtx.SetValue("cmd", "GameSet")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_InningRevision"
                    mEventCtx.SetValue("cmd", "InningRevision")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_InningClear"
                    mEventCtx.SetValue("cmd", "InningClear")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                    '集計
                Case "Solrivel_ViscoBBAddin_Totaling"
                    ' 集計例
                    mEventCtx.SetValue("cmd", "Totaling")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_OutputData"
                    ' CSVファイル書き出し
                    mEventCtx.SetValue("cmd", "OutputData")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_FilesTotal"
                    ' 集計例
                    mEventCtx.SetValue("cmd", "FilesTotal")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_Setting"
                    ' 設定ダイアログの起動
                    mEventCtx.SetValue("cmd", "Setting")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)

                    '' ヘルプ ''
                    ' ヘルプ
                Case "Solrivel_ViscoBBAddin_Help"
                    mEventCtx.SetValue("cmd", "Help")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                    ' スコアリングガイド
                Case "Solrivel_ViscoBBAddin_ScoringGuide"
                    mEventCtx.SetValue("cmd", "ScoringGuide")
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
                Case "Solrivel_ViscoBBAddin_VersionInfo"
                    ' 情報ダイアログの起動
                    mEventCtx.SetValue("cmd", "VersionInfo")
                    ' Each branch queues exactly one event. A click on a control whose ID has no
                    ' case queues nothing and shows no error.
                    mVisApp.QueueMarkerEvent(mEventCtx.ToString)
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' アイコンの取得
    ''' </summary>
    Public Function msterRibbon_GetImage(ByVal myRibbon As Microsoft.Office.Core.IRibbonControl) As stdole.IPictureDisp
        Try
            Select Case myRibbon.Id
                Case "Solrivel_ViscoBBAddin_Game"
                    ' Only the Game control gets an icon. The icon resource is converted to the
                    ' IPictureDisp type that the ribbon callback must return.
                    Return PictureConverter.IconToPictureDisp(My.Resources.Visco)
                Case Else
                    ' Every other control gets Nothing, which means no custom image.
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' enabled状態の取得
    ''' </summary>
    Public Function msterRibbon_GetEnabled(ByVal myRibbon As Microsoft.Office.Core.IRibbonControl) As Boolean
        Try
            ' The result ignores which control is asked: every control that uses this callback is
            ' enabled exactly when Visio has an active document. An exception while reading
            ' ActiveDocument also yields False.
            If mVisApp.ActiveDocument Is Nothing Then
                Return False
            Else
                ' ドキュメントが開かれているときのみ有効
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' visible状態の取得
    ''' </summary>
    Public Function msterRibbon_GetVisible(ByVal myRibbon As Microsoft.Office.Core.IRibbonControl) As Boolean
        Try
            ' Uses the same test as msterRibbon_GetEnabled, so controls that use this callback are
            ' hidden whenever no document is open. For example, after the last drawing closes, the
            ' next query returns False.
            If mVisApp.ActiveDocument Is Nothing Then
                Return False
            Else
                ' ドキュメントが開かれているときのみ有効
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
