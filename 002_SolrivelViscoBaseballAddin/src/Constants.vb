''' <summary>
''' Defines the add-in's fixed values: identifiers, user-facing Japanese messages, command strings,
''' page names, file names, runner labels and ribbon control IDs. Command strings are defined once
''' as the CMD_ constants. The nested Commands class re-exposes some of them under shorter names,
''' and CommandToDispName turns some of them into menu display names. MyCaption follows ProductName,
''' so changing ProductName changes both. Every member is a constant except RUNNER_LABELS, which is
''' a shared array field.
''' </summary>
Friend Class Constants
    Public Const AddonName As String = "QueueMarkerEvent"
    ''' <summary>
    ''' TemplateName is SolutionID with ".Template" appended, but it is written out as a literal, so
    ''' changing SolutionID does not update it.
    ''' </summary>
    Public Const SolutionID As String = "Solrivel.ViscoForBaseball2"
    Public Const TemplateName As String = "Solrivel.ViscoForBaseball2.Template"
    Public Const ProductName As String = "Visco for Baseball"
    ''' <summary>
    ''' The RibbonIDs values repeat this name with dots turned into underscores as separate
    ''' literals, so a rename has to edit both places.
    ''' </summary>
    Public Const ProjectName As String = "Solrivel.ViscoBBAddin"
    Public Const ResourceNamespace As String = "Solrivel.Visco.BaseballAddin"
    ''' <summary>
    ''' メッセージボックスの見出しと AppData のフォルダ名に使う名前。
    ''' </summary>
    Public Const MyCaption As String = ProductName
    ''' <summary>
    ''' In the Char literal the doubled quote is an escape, so DoubleQuotationChar holds a single
    ''' double-quote character.
    ''' </summary>
    Public Const CommaChar As Char = ","c
    Public Const DoubleQuotationChar As Char = """"c

    ''' <summary>
    ''' &amp;H8000 stored as a signed Short; in Visio event codes this bit marks an add event.
    ''' </summary>
    Public Const visEvtAdd As Short = -32768

    ''' <summary>
    ''' ChrW(10) and vbLf both insert a line feed in these messages.
    ''' </summary>
    Public Const SYSTEM_ErrorMsg As String = "Visco for Baseball に必要な情報が変更されたか、あるいは削除されているため、" + ChrW(10) + _
                                                "正常に処理を実行出来ませんでした。"
    ''' <summary>
    ''' The two ChrW(10) in a row leave a blank line before the last sentence. The quoted 「スコアの修正」
    ''' is the text CommandToDispName returns for CMD_InningRevision, so renaming one should rename
    ''' the other.
    ''' </summary>
    Public Const PLAY_SystemErrorMsg As String = "入力されたプレイを正常に処理出来ませんでした。" + ChrW(10) + _
                                                       "プログラムの問題か、あるいは Visco for Baseball に必要な情報が変更されている可能性があります。" + ChrW(10) + ChrW(10) + _
                                                       "入力を続ける場合、不整合を防ぐために、「スコアの修正」によりエラーとなっているプレイを削除してください。"
    ''' <summary>
    ''' Also names 「スコアの修正」, which must stay in step with the display name of CMD_InningRevision.
    ''' </summary>
    Public Const PLAY_VarianceMsg As String = "入力されたプレイは、前後のスコアに矛盾があったため処理されませんでした。" + ChrW(10) + _
                                                    "「スコアの修正」にてご確認ください。"

    Public Const DocumentVersionError As String = "この図面は、古いバージョンの Visco for Baseball で作成されています。" + vbLf + "現在の Visco for Baseball のバージョンでは使用できません。"
    Public Const ConfirmationAdvanceMsg As String = "走者の進塁を再入力しますか？"
    Public Const GameSetConditionMsg As String = "試合状況が変わっているため、前回の設定内容を表示できませんでした。" + ChrW(10) + _
                                                       "勝利・敗戦・セーブの設定を再度入力してください。"

    ''' <summary>
    ''' Each CMD_ value is the constant's name without its prefix. For example, CMD_PlayBall is
    ''' "PlayBall". CommandToDispName matches them by exact value.
    ''' </summary>
    Public Const CMD_CreateMenu As String = "CreateMenu"
    Public Const CMD_InputGameInfo As String = "InputGameInfo"
    Public Const CMD_InputPlayer As String = "InputPlayer"
    Public Const CMD_PlayBall As String = "PlayBall"
    Public Const CMD_TieBreak As String = "TieBreak"
    Public Const CMD_GameSet As String = "GameSet"
    Public Const CMD_InningClear As String = "InningClear"
    Public Const CMD_InningRevision As String = "InningRevision"
    Public Const CMD_Totaling As String = "Totaling"
    Public Const CMD_OutputData As String = "OutputData"
    Public Const CMD_FilesTotal As String = "FilesTotal"
    Public Const CMD_Setting As String = "Setting"
    Public Const CMD_Help As String = "Help"
    Public Const CMD_ScoringGuide As String = "ScoringGuide"
    Public Const CMD_VersionInfo As String = "VersionInfo"
    Public Const CMD_DropBallCount As String = "DropBallCount"
    Public Const CMD_DropBallDead As String = "DropBallDead"
    Public Const CMD_DropBatter As String = "DropBatter"
    Public Const CMD_BatterClose As String = "BatterClose"
    Public Const CMD_DropComment As String = "DropComment"
    Public Const CMD_DropEraser As String = "DropEraser"
    Public Const CMD_DropTieBreak As String = "DropTieBreak"
    Public Const CMD_DropGameSet As String = "DropGameSet"
    Public Const CMD_MasuMenu As String = "MasuMenu"
    Public Const CMD_BatterFormMenu As String = "BatterFormMenu"
    Public Const CMD_InningMenu As String = "InningMenu"
    Public Const CMD_ShowThisTeam As String = "ShowThisTeam"
    Public Const CMD_ShowCustProp As String = "ShowCustProp"
    Public Const CMD_RefreshLabel As String = "RefreshLabel"
    Public Const CMD_CloseBatterForm As String = "CloseBatterForm"


    ''' <summary>
    ''' Page names: 先攻 is the team batting first, 後攻 the team batting second, and 集計 the
    ''' summary.
    ''' </summary>
    Public Const PAGE_Senkou As String = "先攻"
    Public Const PAGE_Koukou As String = "後攻"
    Public Const PAGE_Total As String = "集計"
    ''' <summary>
    ''' These are the team page names with "_1" appended, written in full rather than built from
    ''' PAGE_Senkou and PAGE_Koukou, so a rename has to change both.
    ''' </summary>
    Public Const PAGE_SenkouOne As String = "先攻_1"
    Public Const PAGE_KoukouOne As String = "後攻_1"

    ''' <summary>
    ''' These are bare file names with no directory part. FILE_Visco_Info uses a capital I, unlike
    ''' the other csv name.
    ''' </summary>
    Public Const FILE_Visco_Player As String = "visco_player.csv"
    Public Const FILE_Visco_Info As String = "visco_Info.csv"
    Public Const FILE_Visco_Setting As String = "visco_setting.config"
    Public Const FILE_Help As String = "Visco for Baseball 操作マニュアル.pdf"
    Public Const FILE_ScoringGuide As String = "Visco for Baseball スコア入力ガイド.pdf"

    ''' <summary>
    ''' Index 0 to 2 is the runner on first, second and third base.
    ''' </summary>
    Public Shared RUNNER_LABELS() As String = New String() {"一塁走者", "二塁走者", "三塁走者"}


    ''' <summary>
    ''' Returns Nothing for commands with no display name, such as the Drop commands,
    ''' CreateMenu, InningClear and BatterFormMenu.
    ''' </summary>
    Public Shared Function CommandToDispName(ByVal cmd As String) As String
        ' Each Case compares cmd with one CMD_ value. For example, "InningRevision" returns
        ' "スコアの修正", while "DropBatter" matches no Case and falls through to Return Nothing.
        Select Case cmd
            Case CMD_InputGameInfo
                Return "試合情報入力"
            Case CMD_InputPlayer
                Return "スタメン入力"
            Case CMD_PlayBall
                Return "プレイボール"
            Case CMD_TieBreak
                Return "タイブレーク"
            Case CMD_GameSet
                Return "ゲームセット"
            Case CMD_InningRevision
                Return "スコアの修正"
            Case CMD_Totaling
                Return "記録の集計"
            Case CMD_OutputData
                Return "集計データ出力"
            Case CMD_FilesTotal
                Return "複数ファイル集計"
            Case CMD_Setting
                Return "設定"
            Case CMD_Help
                Return "ヘルプ"
            Case CMD_ScoringGuide
                Return "スコア入力ガイド"
            Case CMD_VersionInfo
                Return "バージョン情報"
            Case CMD_MasuMenu
                Return "マスメニュー"
            Case CMD_InningMenu
                Return "イニングメニュー"
            Case CMD_ShowThisTeam
                Return "このチームの成績を表示"
        End Select
        ' Reached for BatterClose, ShowCustProp, RefreshLabel, CloseBatterForm, any unlisted
        ' string and a Nothing argument, which Visual Basic compares as an empty string. Callers
        ' must handle a Nothing result.
        Return Nothing
    End Function

    ''' <summary>
    ''' マーカーイベントの cmd の値。CMD_ 定数と同じ文字列。
    ''' </summary>
    Friend Class Commands
        ''' <summary>
        ''' Each value is the same string as its CMD_ constant. For example, Commands.PlayBall
        ''' equals CMD_PlayBall, which is "PlayBall". It covers 24 of the 30 CMD_ constants and
        ''' leaves out CreateMenu, BatterClose, DropGameSet, BatterFormMenu, RefreshLabel and
        ''' CloseBatterForm.
        ''' </summary>
        Friend Const InputGameInfo As String = CMD_InputGameInfo
        Friend Const InputPlayer As String = CMD_InputPlayer
        Friend Const PlayBall As String = CMD_PlayBall
        Friend Const TieBreak As String = CMD_TieBreak
        Friend Const GameSet As String = CMD_GameSet
        Friend Const InningClear As String = CMD_InningClear
        Friend Const InningRevision As String = CMD_InningRevision
        Friend Const Totaling As String = CMD_Totaling
        Friend Const OutputData As String = CMD_OutputData
        Friend Const FilesTotal As String = CMD_FilesTotal
        Friend Const Setting As String = CMD_Setting
        Friend Const Help As String = CMD_Help
        Friend Const ScoringGuide As String = CMD_ScoringGuide
        Friend Const VersionInfo As String = CMD_VersionInfo
        Friend Const DropBallCount As String = CMD_DropBallCount
        Friend Const DropBallDead As String = CMD_DropBallDead
        Friend Const DropBatter As String = CMD_DropBatter
        Friend Const DropComment As String = CMD_DropComment
        Friend Const DropEraser As String = CMD_DropEraser
        Friend Const DropTieBreak As String = CMD_DropTieBreak
        Friend Const MasuMenu As String = CMD_MasuMenu
        Friend Const InningMenu As String = CMD_InningMenu
        Friend Const ShowThisTeam As String = CMD_ShowThisTeam
        Friend Const ShowCustProp As String = CMD_ShowCustProp
    End Class

    ''' <summary>
    ''' Ribbon control IDs, each prefixed with the project name using underscores.
    ''' </summary>
    Friend Class RibbonIDs
        ''' <summary>
        ''' After the prefix, most IDs end with a CMD_ value, as PlayBall and Totaling do.
        ''' MainGroup, GameSetting, Game, Total and HelpGroup have no CMD_ counterpart.
        ''' </summary>
        Friend Const MainGroup As String = "Solrivel_ViscoBBAddin_MainGroup"
        Friend Const GameSetting As String = "Solrivel_ViscoBBAddin_GameSetting"
        Friend Const InputGameInfo As String = "Solrivel_ViscoBBAddin_InputGameInfo"
        Friend Const InputPlayer As String = "Solrivel_ViscoBBAddin_InputPlayer"
        Friend Const Game As String = "Solrivel_ViscoBBAddin_Game"
        Friend Const PlayBall As String = "Solrivel_ViscoBBAddin_PlayBall"
        Friend Const TieBreak As String = "Solrivel_ViscoBBAddin_TieBreak"
        Friend Const GameSet As String = "Solrivel_ViscoBBAddin_GameSet"
        Friend Const InningClear As String = "Solrivel_ViscoBBAddin_InningClear"
        Friend Const InningRevision As String = "Solrivel_ViscoBBAddin_InningRevision"
        Friend Const Total As String = "Solrivel_ViscoBBAddin_Total"
        Friend Const Totaling As String = "Solrivel_ViscoBBAddin_Totaling"
        Friend Const OutputData As String = "Solrivel_ViscoBBAddin_OutputData"
        Friend Const FilesTotal As String = "Solrivel_ViscoBBAddin_FilesTotal"
        Friend Const Setting As String = "Solrivel_ViscoBBAddin_Setting"
        Friend Const HelpGroup As String = "Solrivel_ViscoBBAddin_HelpGroup"
        Friend Const Help As String = "Solrivel_ViscoBBAddin_Help"
        Friend Const ScoringGuide As String = "Solrivel_ViscoBBAddin_ScoringGuide"
        Friend Const VersionInfo As String = "Solrivel_ViscoBBAddin_VersionInfo"
    End Class
End Class
