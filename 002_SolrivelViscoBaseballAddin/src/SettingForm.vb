''' <summary>
''' Edits the global g_Settings through a dialog. The constructor copies each setting into its
''' control. The OK handler first runs checkInput, then writes every control back to g_Settings,
''' persists the values with SaveAppSettings, and closes the form with DialogResult OK. Errors in
''' either step go to ShowErrorMessage rather than propagating.
''' </summary>
Friend Class SettingForm
    Public Sub New()
        Try
            InitializeComponent()
            '設定反映
            chkNotSelectDropPoint.Checked = g_Settings.NotSelectDropPoint
            chkAutoAdvance.Checked = g_Settings.AutoAdvance
            chkShowChangeForm.Checked = g_Settings.ShowChangeForm
            chkTouchOut.Checked = g_Settings.TouchOut
            chkForceOut.Checked = g_Settings.ForceOut
            txtTouchOutMark.Text = g_Settings.TouchOutMark
            txtForceOutMark.Text = g_Settings.ForceOutMark
            chkRealTimeTotalize.Checked = g_Settings.RealTimeTotalize
            chkAddSavePoint.Checked = g_Settings.AddSavePoint
            chkYobiConnector.Checked = g_Settings.YobiConnector
            nudInningNum.Value = g_Settings.InningNum
            ' StrikeOutMark 0 selects rabSO and any other value selects rabK, so a stored value
            ' such as 2 is later saved back as 1.
            If g_Settings.StrikeOutMark = 0 Then
                rabSO.Checked = True
            Else
                rabK.Checked = True
            End If
            chkDHSelectableSelect.Checked = g_Settings.DHSelectableSelect
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub

#Region "ボタンコントロール"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            '入力検証
            If Not checkInput() Then Return
            '設定変数に反映
            g_Settings.NotSelectDropPoint = chkNotSelectDropPoint.Checked
            g_Settings.AutoAdvance = chkAutoAdvance.Checked
            g_Settings.ShowChangeForm = chkShowChangeForm.Checked
            g_Settings.TouchOut = chkTouchOut.Checked
            g_Settings.ForceOut = chkForceOut.Checked
            g_Settings.TouchOutMark = txtTouchOutMark.Text
            g_Settings.ForceOutMark = txtForceOutMark.Text
            g_Settings.RealTimeTotalize = chkRealTimeTotalize.Checked
            g_Settings.AddSavePoint = chkAddSavePoint.Checked
            g_Settings.YobiConnector = chkYobiConnector.Checked
            If IsNumeric(nudInningNum.Value) Then
                g_Settings.InningNum = Convert.ToInt32(nudInningNum.Value)
            Else
                g_Settings.InningNum = 9
            End If
            ' The strike-out radio pair is encoded as 0 for rabSO and 1 otherwise, matching the
            ' constructor's test.
            If rabSO.Checked Then
                g_Settings.StrikeOutMark = 0
            Else
                g_Settings.StrikeOutMark = 1
            End If
            g_Settings.DHSelectableSelect = chkDHSelectableSelect.Checked
            ' Saving happens only after every field is assigned, so the stored settings reflect
            ' the whole dialog at once.
            g_Settings.SaveAppSettings()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ShowErrorMessage(ex)
        End Try
    End Sub

#End Region

#Region "入力値検証"

    ''' <summary>
    ''' Returns False at the first mark containing a double quote, so at most one message is shown
    ''' per click, with the touch-out mark checked first.
    ''' </summary>
    Private Function checkInput() As Boolean
        'タッチアウトマーク
        If txtTouchOutMark.Text.IndexOf(Constants.DoubleQuotationChar) > -1 Then
            MessageBox.Show(
                "「タッチアウト記号」に二重引用符(" & Chr(34) & ")が含まれています。" & vbNewLine &
                "二重引用符を含む文字列は設定出来ません。",
                "無効な文字列",
                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End If
        '封殺マーク
        If txtForceOutMark.Text.IndexOf(Constants.DoubleQuotationChar) > -1 Then
            MessageBox.Show(
                "「封殺記号」に二重引用符(" & Chr(34) & ")が含まれています。" & vbNewLine &
                "二重引用符を含む文字列は設定出来ません。",
                "無効な文字列",
                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return False
        End If

        Return True
    End Function

#End Region

End Class
