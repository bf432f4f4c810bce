''' <summary>
''' マスの右クリックメニュー。値はマス マスターの Actions が送る /id と同じ。
''' </summary>
Friend Enum MasuMenuType
    Advance = 0
    Out = 1
    PinchHitter = 2
    PinchRunner = 3
    ChangePitcher = 4
    ChangeFielder = 5
    EarnedRuns = 6
    NoDaten = 7
    RivisionName = 8
End Enum

''' <summary>
''' イニングの右クリックメニュー。値は ScorePage.createPage が書く /id と同じ。
''' </summary>
Friend Enum InningMenuType
    SlideLeft = 0
    SlideRight = 1
End Enum

''' <summary>
''' PinchPlayForm の呼び出し元(セーフ・エラーなしのセーフ・アウト・カキーン)。
''' </summary>
Friend Enum PinchType
    Safe
    Safe_NoError
    Out
    Kakeen
End Enum

''' <summary>
''' スコアページの種類。FirstPage と LastPage はチーム番号(0:先攻、1:後攻)と同じ値。
''' </summary>
Friend Enum ScorePageTypes
    FirstPage = 0
    LastPage = 1
    NotScorePage = 2
    BeforeCheck = 3
End Enum
