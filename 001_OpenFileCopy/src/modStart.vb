' Launches a file from a per-user working copy. It takes the file path and folder name from the
' last two command-line arguments. It then lets fnc_blnSetFile copy or locate the file under
' AppData and starts a process on the returned path, showing an error box instead when that fails.
Option Strict On
Option Explicit On

Imports System
Imports System.String
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Module modStart

    Sub main()

        Dim strMsg As String
        Dim objPrc As New Process()

        On Error GoTo ErrMsg

        Dim strComLine() As String
        Dim strFilePas, strFolderPas As String

        '=================================================
        'コマンドラインを配列化
        '=================================================
        strComLine = System.Environment.GetCommandLineArgs()

        '=================================================
        'ファイルパス・フォルダパスをセット
        '=================================================
        strFilePas = strComLine(UBound(strComLine) - 1)
        ' GetCommandLineArgs puts the executable first; with no arguments the index -1 raises an
        ' error handled at ErrMsg.
        strFolderPas = strComLine(UBound(strComLine))

        '実行ファイルの変更 2011.06.17
        If fnc_blnSetFile(strFilePas, strFolderPas, strMsg) = False Then

            MessageBox.Show(strMsg, G_STRSYSTEMNAME, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            ' strFilePas now holds the AppData copy path set by fnc_blnSetFile.
            objPrc.StartInfo.FileName = strFilePas

            '=================================================
            '実行
            '=================================================
            objPrc.Start()

        End If
        Exit Sub

ErrMsg:

        strMsg = "エラーが発生しました。"

        MessageBox.Show(strMsg, G_STRSYSTEMNAME, _
        MessageBoxButtons.OK, MessageBoxIcon.Error)

        Exit Sub

    End Sub

End Module
