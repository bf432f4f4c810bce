' Holds shared helpers for the add-in: a count of leading non-zero entries in a nine-slot array, a
' generic failure dialog, folder lookups based on the machine registry and the roaming
' application-data folder, and text checks for Windows Forms controls. The text checks show their
' own warning box and return False on bad text, so callers only need to test the result before
' accepting a value. The install path is read from the registry on every call and is not cached.
Option Strict On

Imports Solrivel.Visco.BaseballAddin.Solrivel.VisioLib
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Module AppTools

    ''' <summary>
    ''' Returns the index of the first zero among the first nine entries, or 9 when none of them is
    ''' zero; for example {4, 7, 0, ...} gives 2. The array must hold at least nine items unless a
    ''' zero appears earlier, or indexing fails.
    ''' </summary>
    Friend Function FlowCount(ByVal flow() As Integer) As Integer
        For index As Integer = 0 To 8
            If flow(index) = 0 Then
                Return index
            End If
        Next
        Return 9
    End Function

    ''' <summary>
    ''' The message text is fixed, so the same warning appears whatever exception is passed.
    ''' </summary>
    Public Sub ShowErrorMessage(ByVal ex As System.Exception)
        MessageBox.Show("Visco for Baseball に必要な情報が変更されたか、あるいは削除されているため、" & ControlChars.Lf & _
                        "正常に処理を実行出来ませんでした。", "Visco for Baseball", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Connect appends PDF file names directly to this value, so the registry entry needs a
    ''' trailing separator for those paths to resolve; the result is empty when the key or value is
    ''' absent.
    ''' </summary>
    Public Function GetSystemFolderPath() As String
        Dim systemFolderPath As String = getInstallPath()

        Return systemFolderPath
    End Function

    Private Function getAssemblyPath() As String
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Gives the directory of the running assembly with a trailing backslash, ready for a file
        ' name to be appended.
        Return System.IO.Path.GetDirectoryName(myAssembly.Location) & "\"
    End Function

    Private Function getInstallPath() As String
        Dim curr64 As RegistryKey = Registry.LocalMachine
        Dim curr As RegistryKey
        Dim path As String = ""

        Dim subKey As String = "SOFTWARE\\Solrivel\\ViscoForBaseball"
        Dim keyName As String = "Path"

        ' Opened read-only; a missing key is not an error here and yields an empty path.
        curr = curr64.OpenSubKey(subKey, False)
        If curr Is Nothing Then Return path

        Try
            ' A missing Path value gives an empty path.
            path = CStr(curr.GetValue(keyName, ""))

        Catch ex As System.Exception
            Throw ex

        Finally
            ' The key is closed both on success and when the exception is rethrown.
            curr.Close()

        End Try
        Return path
    End Function

    Public Function GetLocalAppDataFolder() As String
        ' Uses the roaming ApplicationData folder, with an Solrivel subfolder named after the
        ' caption.
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        ' Only builds the path; nothing here creates the folder.
        appData = System.IO.Path.Combine(appData, String.Format("Solrivel\{0}", Constants.MyCaption))

        Return appData
    End Function

#Region "入力チェックルーチン"
    ''' <summary>
    ''' 入力可能文字をチェック。禁止文字が含まれた場合にはFalse。
    ''' </summary>
    ''' <param name="ctrl">チェック対象のコントロール</param>
    ''' <param name="ctrlDispName">コントロールの表示上の名称</param>
    ''' <param name="invalidChar">許可をしていない文字の種類</param>
    ''' <returns>入力が有効な文字列ならTrue</returns>
    ''' <remarks></remarks>
    Friend Function CheckInput_ContainsInvalidChar(ByVal ctrl As System.Windows.Forms.Control, ByVal ctrlDispName As String, _
                                                        ByVal invalidChar As InvalidChars) As Boolean
        Dim invalidCharStr As Char

        Select Case invalidChar
            Case InvalidChars.Comma
                invalidCharStr = Constants.CommaChar
            Case InvalidChars.DoubleQuotation
                invalidCharStr = Constants.DoubleQuotationChar
        End Select

        ' Contains with a string argument compares ordinally, so only that exact character
        ' matches.
        If ctrl.Text.Contains(CStr(invalidCharStr)) Then
            Dim message As String = ""
            Select Case invalidChar
                Case InvalidChars.Comma
                    message = String.Format("「{0}」にカンマ(,)が含まれています。{1}カンマを含む文字列は設定できません。", ctrlDispName, ControlChars.CrLf)
                Case InvalidChars.DoubleQuotation
                    message = String.Format("「{0}」に二重引用符("")が含まれています。{1}二重引用符を含む文字列は設定できません。", ctrlDispName, ControlChars.CrLf)

            End Select

            MessageBox.Show(message, "無効な文字列", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ' False means the text must not be accepted; the user has already been told why.
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 数字以外の文字をチェック。数字以外が含まれた場合にはFalse
    ''' </summary>
    ''' <param name="ctrl">チェック対象のコントロール</param>
    ''' <param name="ctrlDispName">コントロールの表示上の名称</param>
    ''' <returns>入力が有効な文字列ならTrue</returns>
    ''' <remarks></remarks>
    Friend Function CheckInput_NotNumber(ByVal ctrl As System.Windows.Forms.Control, ByVal ctrlDispName As String) As Boolean

        If ContainsNotNumber(ctrl.Text) Then
            Dim message As String = String.Format("「{0}」に数字以外が含まれています。{1}数字以外を含む文字列は設定できません。", _
                                                  ctrlDispName, ControlChars.CrLf)
            MessageBox.Show(message, "無効な文字列", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 数字以外の文字を含めばTrue
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ContainsNotNumber(s As String) As Boolean
        For Each s0 As Char In s
            ' Only ASCII 0 to 9 pass, so signs, decimal points, spaces and full-width digits all
            ' count as non-numeric; "12a" returns True on reaching 'a'.
            If s0 < "0"c OrElse s0 > "9"c Then
                Return True
            End If
        Next

        ' An empty string has no characters to reject, so it counts as all digits and
        ' CheckInput_NotNumber accepts it.
        Return False
    End Function
#End Region

#Region "入力チェック用列挙体"

    ''' <summary>
    ''' 禁止文字の種類を表す列挙体
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum InvalidChars
        Comma
        DoubleQuotation
    End Enum

#End Region


End Module
