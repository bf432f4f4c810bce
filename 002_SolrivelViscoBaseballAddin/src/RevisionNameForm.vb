''' <summary>
''' 選手交代の記録に残っている選手の背番号と名前を修正するフォームクラスです。
''' 一覧の行は param.Players の順で、呼び出し元は OK のあと lsvPlayers を同じ順で読みます。
''' </summary>
Friend Class RevisionNameForm

    ''' <summary>
    ''' Each player becomes one row, with Number as the item text and Name as sub item 1. The
    ''' handlers below rely on that layout.
    ''' </summary>
    Public Sub New(ByVal param As RevisionNameFormParam)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        For Each player As Baseball.Player In param.Players
            Dim item As New ListViewItem(player.Number)
            item.SubItems.Add(player.Name)
            lsvPlayers.Items.Add(item)
        Next
        If lsvPlayers.Items.Count > 0 Then
            lsvPlayers.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' 選択した行の値を編集欄に表示する
    ''' </summary>
    Private Sub lsvPlayers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvPlayers.SelectedIndexChanged
        ' When the selection is cleared, the edit boxes are disabled but keep their last text.
        Dim selected As Boolean = (lsvPlayers.SelectedItems.Count > 0)
        txtNumber.Enabled = selected
        txtName.Enabled = selected
        If selected Then
            ' Setting Text here raises txt_TextChanged, which writes the same values back to the
            ' selected row.
            txtNumber.Text = lsvPlayers.SelectedItems(0).Text
            txtName.Text = lsvPlayers.SelectedItems(0).SubItems(1).Text
        End If
    End Sub

    ''' <summary>
    ''' 編集欄の変更はすぐに選択中の行へ反映する
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged, txtName.TextChanged
        ' With no row selected, typed text stays only in the box and is written nowhere.
        If lsvPlayers.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = lsvPlayers.SelectedItems(0)
        ' sender picks the column: the number box writes the item text, and the name box writes
        ' sub item 1.
        If sender Is txtNumber Then
            item.Text = txtNumber.Text
        Else
            item.SubItems(1).Text = txtName.Text
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' 記録は「,」区切りなので、区切り文字は使わせない
        For Each item As ListViewItem In lsvPlayers.Items
            ' Every row is checked, not only the selected one. A single comma in any row keeps the
            ' form open.
            If item.Text.Contains(Constants.CommaChar) OrElse item.SubItems(1).Text.Contains(Constants.CommaChar) Then
                MessageBox.Show("背番号と名前には「,」を使用できません。", Constants.MyCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
