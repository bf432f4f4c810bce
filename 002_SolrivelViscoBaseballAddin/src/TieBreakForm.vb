' A dialog edits tie-break settings: an out count of 0, 1 or 2, which bases are occupied, and a
' mark string, prefilled from the shared g_Settings values. On OK the input is validated and the
' choices are written back to g_Settings and saved. The record then gets the Masu's ID and is
' passed to PlayHelper.Operate before the form closes. Whenever the form closes, the Closed
' handler may undo the Masu's activation.
Option Strict Off
Option Explicit On

Imports Solrivel.Visco.Baseball

Friend Class TieBreakForm
    Private MyMasu As Masu
    ''' <summary>
    ''' When True, closing the form may deactivate MyMasu and clear its inning's IDs.
    ''' </summary>
    Private MyValidCancel As Boolean

    Public Sub New(targetMasu As Masu, validCancel As Boolean)
        InitializeComponent()
        Me.MyMasu = targetMasu
        Me.MyValidCancel = validCancel

        ' デフォルト値設定
        Dim tieBreak As New Visco.Baseball.PlayRecordTiebreak
        tieBreak.OutCount = g_Settings.TieBreakOutCount
        tieBreak.Base1 = g_Settings.TieBreakBase1
        tieBreak.Base2 = g_Settings.TieBreakBase2
        tieBreak.Base3 = g_Settings.TieBreakBase3
        tieBreak.Mark = g_Settings.TieBreakMark
        ' The setter pushes these defaults into the controls, and the getter reads them back, so
        ' the controls are the only storage.
        Me.TieBreakData = tieBreak
    End Sub

    Private Function validateInput() As Boolean
        ' Trims the text in place, so the empty check and the saved mark both use the trimmed
        ' value; for example " X " becomes "X".
        txtMark.Text = txtMark.Text.Trim

        If txtMark.Text = "" Then
            MessageBox.Show("記号が入力されていません。", "未入力", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' Each rejection shows a message and returns False, so the form stays open for correction.
        If txtMark.Text.Contains(",") Then
            MessageBox.Show("記号にカンマ(,)が含まれています。" & vbCrLf & "カンマを含む文字列は設定出来ません。", _
                       "無効な文字列", _
                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        If txtMark.Text.Contains("""") Then
            MessageBox.Show("記号に二重引用符("")が含まれています。" & vbCrLf & "二重引用符を含む文字列は設定出来ません。", _
                       "無効な文字列", _
                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    Public Property TieBreakData As Visco.Baseball.PlayRecordTiebreak
        Get
            Dim tieBreak As New PlayRecordTiebreak
            tieBreak.OutCount = Me.OutCount
            tieBreak.Base1 = chkBase1.Checked
            tieBreak.Base2 = chkBase2.Checked
            tieBreak.Base3 = chkBase3.Checked
            tieBreak.Mark = txtMark.Text
            Return tieBreak
        End Get
        Set(value As Visco.Baseball.PlayRecordTiebreak)
            Me.OutCount = value.OutCount
            chkBase1.Checked = value.Base1
            chkBase2.Checked = value.Base2
            chkBase3.Checked = value.Base3
            txtMark.Text = value.Mark
        End Set
    End Property


    ''' <summary>
    ''' Any value other than 1 or 2 selects rabOut0; for example, setting 5 reads back as 0.
    ''' </summary>
    Private Property OutCount As Integer
        Get
            If rabOut1.Checked Then
                Return 1
            ElseIf rabOut2.Checked Then
                Return 2
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If value = 1 Then
                rabOut1.Checked = True
            ElseIf value = 2 Then
                rabOut2.Checked = True
            Else
                rabOut0.Checked = True
            End If
        End Set
    End Property

    Private Sub btnOK_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnOK.Click
        Try
            If Not validateInput() Then
                Return
            End If

            ' Settings are saved before Operate runs, so they persist even if Operate throws; the
            ' catch then shows the error and the form stays open.
            Dim tiebreak As Visco.Baseball.PlayRecordTiebreak = Me.TieBreakData
            g_Settings.TieBreakOutCount = tiebreak.OutCount
            g_Settings.TieBreakBase1 = tiebreak.Base1
            g_Settings.TieBreakBase2 = tiebreak.Base2
            g_Settings.TieBreakBase3 = tiebreak.Base3
            g_Settings.TieBreakMark = tiebreak.Mark
            g_Settings.SaveAppSettings()

            tiebreak.BattingOrder = MyMasu.ID
            PlayHelper.Operate(Me.MyMasu, tiebreak, True, True)
            Me.Close()

        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

    Private Sub TieBreakForm_Closed(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Closed
        Try
            ' Me.Close after OK also raises Closed, so these checks decide whether the Masu is
            ' reset: cancel must be allowed, Shape.Stat must not be 2, and the inning's RecordNum
            ' must be 0.
            If Not IsNothing(Me.MyMasu) _
                    And Me.MyValidCancel _
                    AndAlso Me.MyMasu.Shape.Stat <> 2 _
                    AndAlso Me.MyMasu.Inning.RecordNum = 0 Then
                Me.MyMasu.Active = False
                Me.MyMasu.Inning.ActiveMasuID = 0
                Me.MyMasu.Inning.StartMasuID = 0
            End If
        Catch ex As Exception
            AppTools.ShowErrorMessage(ex)
        End Try
    End Sub

End Class
