' Holds the caption shown on the launcher's error message boxes.
Option Strict On
Option Explicit On

Module modCommonMsg
    Public Const G_STRSYSTEMNAME = "ファイルを開く"        'ｼｽﾃﾑ名称
End Module
