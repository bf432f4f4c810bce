Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' 集計ページの成績を、選んだ項目だけテキストファイル(コードページ 932)に出力するフォームクラスです。
''' 出力できたときだけ DialogResult が OK になります。
''' </summary>
Friend Class OutputDataForm

    ''' <summary>
    ''' The document is kept from the constructor so that the totals are read from it when OK is
    ''' pressed.
    ''' </summary>
    Private _visDoc As Visio.Document

    Public Sub New(ByVal doc As Visio.Document)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The default path joins doc.Path with the drawing name without its extension plus .txt.
        ' For example, folder\game1.vsd gives folder\game1.txt.
        _visDoc = doc
        ' 既定の出力先は図面と同じフォルダの「図面名.txt」
        txtFile.Text = IO.Path.Combine(doc.Path, IO.Path.GetFileNameWithoutExtension(doc.Name) & ".txt")
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Using dialog As New SaveFileDialog
                dialog.Title = "保存先ファイルの指定"
                dialog.Filter = "テキストファイル(*.txt)|*.txt"
                ' Starting from the current text lets the dialog open on the chosen file.
                ' RestoreDirectory puts the process's current directory back afterwards.
                dialog.FileName = txtFile.Text
                dialog.RestoreDirectory = True
                ' A cancel leaves the text box unchanged.
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    txtFile.Text = dialog.FileName
                End If
            End Using
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Only an empty or blank path is rejected here. Any other bad path makes the writer
            ' throw, the Catch shows the error, and the form stays open.
            If txtFile.Text.Trim.Length = 0 Then
                MessageBox.Show("出力先のファイルを指定してください。", Constants.MyCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '出力
            Dim total As Total = New TotalPage(_visDoc).GetTotalData()
            ' The totals are rebuilt from the drawing on every press. The five check boxes choose
            ' which sections are written.
            TotalFileHelper.WriteTextFile(total, txtFile.Text, chkTeamAttack.Checked, chkTeamDefense.Checked, _
                                          chkAttack.Checked, chkDefense.Checked, chkPitcher.Checked)

            ' DialogResult becomes OK only after the write has returned without an exception.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

End Class
