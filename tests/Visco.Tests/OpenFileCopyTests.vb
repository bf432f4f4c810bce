Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' OpenFileCopy's fnc_blnSetFile: copies a file of the program's folder tree to AppData\folder\, reuses the copy, reports a
''' missing file. Paths are written with backslashes as on Windows (MONO_IOMAP=all under Mono).
''' </summary>
Public Class OpenFileCopyTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID suffix gives each test instance its own folder names, both under the program folder
    ''' and under AppData, so copies from other runs never collide and Dispose can delete the
    ''' folders whole.
    ''' </summary>
    Private ReadOnly _folder As String = "OpenFileCopyTest_" & Guid.NewGuid().ToString("N")
    Private ReadOnly _source As String = Path.Combine(Application.StartupPath, _folder & "_doc", "a.txt")

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts with a fresh source file
        ' holding "original".
        Directory.CreateDirectory(Path.GetDirectoryName(_source))
        File.WriteAllText(_source, "original")
    End Sub

    Private ReadOnly Property CopyPath As String
        Get
            ' The copy lives under AppData, then the folder name given to fnc_blnSetFile, then the
            ' source's path relative to StartupPath. For example, StartupPath\X_doc\a.txt becomes
            ' AppData\X\X_doc\a.txt.
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _folder, _folder & "_doc", "a.txt")
        End Get
    End Property

    Private Function WindowsPath() As String
        ' Literal backslashes are used instead of Path.Combine, so fnc_blnSetFile always receives
        ' a Windows-style path.
        Return Application.StartupPath & "\" & _folder & "_doc\a.txt"
    End Function

    <Fact>
    Public Sub CopiesTheFileUnderAppDataAndReusesTheCopy()
        Dim filePath = WindowsPath(), msg As String = Nothing
        ' The assertions after this call show that fnc_blnSetFile rewrites filePath to point at
        ' the copy, which is why filePath is rebuilt before the second call.
        Assert.True(OpenFile_Copy.modMain.fnc_blnSetFile(filePath, _folder, msg))
        Assert.Equal("original", File.ReadAllText(CopyPath))
        Assert.Equal(CopyPath, filePath.Replace("\", "/"))

        ' 2回目は元ファイルを変えてもコピーをそのまま使う
        File.WriteAllText(_source, "changed")
        filePath = WindowsPath()
        Assert.True(OpenFile_Copy.modMain.fnc_blnSetFile(filePath, _folder, msg))
        ' The copy still reads "original", so once a copy exists the second call does not copy the
        ' changed source again.
        Assert.Equal("original", File.ReadAllText(CopyPath))
        ' On success msg stays Nothing. It only receives text on failure, as in the next test.
        Assert.Null(msg)
    End Sub

    <Fact>
    Public Sub ReportsAMissingFile()
        ' none.txt is never created, so the lookup has to fail.
        Dim filePath = Application.StartupPath & "\" & _folder & "_doc\none.txt", msg As String = Nothing
        Assert.False(OpenFile_Copy.modMain.fnc_blnSetFile(filePath, _folder, msg))
        ' The failure message puts the requested path inside Japanese corner brackets.
        Assert.Equal("「" & filePath & "」が見つかりませんでした。", msg)
    End Sub

    ''' <summary>
    ''' This runs after each test. The AppData root may not exist (the missing-file test makes no
    ''' copy), which is why it is checked before deleting.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Path.GetDirectoryName(_source), True)
        Dim copyRoot = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _folder)
        If Directory.Exists(copyRoot) Then Directory.Delete(copyRoot, True)
    End Sub
End Class
