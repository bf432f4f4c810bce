' Places a working copy of a file under the user's roaming AppData folder and hands back its path.
' The single function rebuilds the file's path relative to the program's startup folder beneath a
' caller-named subfolder. It reuses a copy already there, or else creates each missing folder and
' copies the original. Results and error text return through the ByRef arguments, so callers read
' strFilePas and strMsg after the call.
Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.Environment
Imports System.Windows.Forms

Module modMain

    Public Function fnc_blnSetFile(ByRef strFilePas As String, ByRef strFolderpas As String, ByRef strMsg As String) As Boolean

        On Error GoTo ErrCatch

        Dim strDst As String
        Dim strAppdataPas, strdataPas As String
        Dim strSplit() As String
        Dim lngCnt As Integer
        Dim blnRet As Boolean = True

        'Appdataフォルダパス取得
        strAppdataPas = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\"

        ' Stripping the startup path keeps the file's subfolders, e.g. C:\App\doc\a.xls becomes
        ' doc\a.xls, and the next step adds the leading backslash.
        strdataPas = strFilePas.Replace(Application.StartupPath, "")

        'strdataPas先頭\指定
        If strdataPas.StartsWith("\") = False Then
            strdataPas = "\" & strdataPas
        End If

        'コピー先パス設定
        strDst = strAppdataPas + strFolderpas + strdataPas

        'ファイルの存在をチェック
        If Dir(strDst) = "" Then
            'セットするファイルのパスが存在しない場合
            'すでにコピー済みでない場合 or strDst の名前が、更新したファイルの場合エラー
            If Dir(strFilePas) <> "" Then
                'オリジナルファイルパスが選択されている場合
                '*************************************
                'PassWork フォルダ生成 → ファイルコピー
                '*************************************
                strSplit = Split(strDst.Replace(strAppdataPas, ""), "\")

                '存在しないフォルダがあれば作成
                For lngCnt = 0 To UBound(strSplit) - 1
                    strAppdataPas = strAppdataPas + strSplit(lngCnt)

                    If Dir(strAppdataPas, FileAttribute.Directory) = "" Then
                        MkDir(strAppdataPas)
                    End If

                    strAppdataPas = strAppdataPas + "\"

                Next lngCnt

                ' After the loop lngCnt equals the last index, so this appends the file name, e.g.
                ' a.xls from the parts X, doc, a.xls.
                strAppdataPas = strAppdataPas + strSplit(lngCnt)
                'ファイルコピー
                FileCopy(strFilePas, strAppdataPas)
                strFilePas = strAppdataPas

                Return blnRet

            Else

                strMsg = strFilePas
                strMsg = "「" & strMsg & "」が見つかりませんでした。"
                Return False

            End If

        Else
            ' An existing copy is reused as it is; the original is not copied again.
            strFilePas = strDst
            Return blnRet
        End If

ErrCatch:
        strMsg = "エラーが発生しました。"
        Return False

    End Function

End Module
