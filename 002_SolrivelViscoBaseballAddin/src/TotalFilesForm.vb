

''' <summary>
''' A dialog for building a list of files to total and choosing a text file to save the result to.
''' Add opens a multi-select picker and appends paths not yet listed. It also remembers the folder
''' and the filter choice for the next picker. Remove and All Clear edit the list. OK refuses an
''' empty list, then asks for an output path with a save dialog and writes it into txtFile. It
''' closes with DialogResult.OK only after that, so both the list and txtFile hold the user's
''' choices when the form ends.
''' </summary>
Friend Class TotalFilesForm

    ''' <summary>
    ''' MySrcPath starts at the document folder and then follows the last folder picked in Add. Both
    ''' the open and save dialogs start from it.
    ''' </summary>
    Private MyDocPath As String
    Private MySrcPath As String
    Private MyFilterIndex As Integer
    Private MyVisioVersion As String

    ''' <summary>
    ''' Errors during setup are shown by AppTools.ShowErrorMessage rather than thrown to the code
    ''' creating the form.
    ''' </summary>
    Public Sub New(ByVal docPath As String, ByVal visioVersion As String)
        Try
            InitializeComponent()

            MyDocPath = docPath
            MySrcPath = MyDocPath
            MyFilterIndex = 0
            MyVisioVersion = visioVersion

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            '出力
            If lstFullName.Items.Count = 0 Then
                MessageBox.Show("集計するファイルを追加してください。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim dialog As New SaveFileDialog
            With dialog
                .Title = "保存先ファイルの指定"
                .Filter = "テキストファイル(*.txt)|*.txt"
                .InitialDirectory = MySrcPath
                .FileName = "visco_total"
                .CheckFileExists = False
                .RestoreDirectory = True
                ' The dialog is disposed on both paths. Cancelling exits without closing the form,
                ' so the user can keep editing the list and txtFile keeps its old text.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    txtFile.Text = .FileName
                    .Dispose()
                Else
                    .Dispose()
                    Exit Sub
                End If
            End With
            dialog = Nothing

            ' DialogResult is set before Close so the form reports OK to whoever showed it.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllClear.Click
        Try
            lstFullName.Items.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            ' This keeps a neighbour selected after removal. With 3 items, removing index 0 leaves
            ' 2 items and reselects index 0. Removing index 2 leaves 2 items, so index 2 is not
            ' available and index 1 is selected instead. With nothing selected, nIndex is -1 and
            ' nothing happens.
            Dim nIndex As Integer = lstFullName.SelectedIndex
            If nIndex >= 0 Then
                lstFullName.Items.RemoveAt(nIndex)

                If lstFullName.Items.Count > nIndex Then
                    lstFullName.SelectedIndex = nIndex
                ElseIf lstFullName.Items.Count > 0 Then
                    lstFullName.SelectedIndex = nIndex - 1
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim dialog As New OpenFileDialog()
            dialog.Multiselect = True

            dialog.Title = "集計するファイルを選択してください。"
            ' When the version string compares at or above "15.0", .vsdx files are offered
            ' alongside .vsd.
            If MyVisioVersion >= "15.0" Then
                dialog.Filter = "テキストファイル(*.txt)|*.txt|Visio図面(*.vsdx,*.vsd)|*.vsdx;*.vsd"
            Else
                dialog.Filter = "テキストファイル(*.txt)|*.txt|Visio図面(*.vsd)|*.vsd"
            End If
            dialog.FilterIndex = MyFilterIndex

            dialog.InitialDirectory = MySrcPath
            dialog.FileName = ""
            dialog.CheckFileExists = True
            dialog.RestoreDirectory = True

            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If dialog.FileNames.Length > 0 Then
                    Dim fname As String
                    For Each fname In dialog.FileNames
                        ' Duplicates are skipped by exact string match on the full path.
                        If Not lstFullName.Items.Contains(fname) Then
                            'ファイルが存在し、リストにも存在しない場合のみ
                            lstFullName.Items.Add(fname)
                        End If
                    Next
                    ' Holds the last picked file's folder. Later dialogs start from it.
                    MySrcPath = System.IO.Path.GetDirectoryName(dialog.FileNames(dialog.FileNames.Length - 1))
                    ' The chosen filter is reused as the starting filter next time Add is pressed.
                    MyFilterIndex = dialog.FilterIndex
                End If
            End If

            dialog.Dispose()
            dialog = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
