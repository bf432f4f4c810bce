' Turns the dialog's radio buttons and two combo boxes into a runaway play record; the combo group
' is enabled only while Out is checked, and only an Out result reads it.
Imports Baseball = Solrivel.Visco.Baseball
Imports System.ComponentModel

Friend Class RunawayForm
    Public Sub New()
        Try

            ' この呼び出しは、Windows フォーム デザイナで必要です。
            InitializeComponent()

            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            cboPinch0.SelectedIndex = 1
            ' These defaults mean an Out read without changes adds 2 and 3 to BallFlow.
            cboPinch1.SelectedIndex = 3

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)

        End Try
    End Sub

    Public ReadOnly Property PlayRecord() As Baseball.PlayRecordRunaway
        Get

            Dim Record As New Baseball.PlayRecordRunaway

            If rabWildPitch.Checked Then
                Record.Reason = Baseball.PlayRecordRunaway.ReasonKind.WildPitch
            Else
                Record.Reason = Baseball.PlayRecordRunaway.ReasonKind.PassBall
            End If

            If rabSafe.Checked Then
                Record.Result = Baseball.PlayRecordRunaway.ResultKind.Safe
            Else
                Record.Result = Baseball.PlayRecordRunaway.ResultKind.Out
                ' The first entry is offset by one (selection 0 stores 1); the second is stored
                ' unchanged.
                Record.BallFlow.Add(cboPinch0.SelectedIndex + 1)
                Record.BallFlow.Add(cboPinch1.SelectedIndex)
            End If

            Return Record

        End Get
    End Property


    Private Sub rabOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rabOut.CheckedChanged
        Try

            ' Keeps the combos editable only when PlayRecord will read them.
            grpPinch.Enabled = rabOut.Checked

        Catch ex As Exception

            AppTools.ShowErrorMessage(ex)

        End Try
    End Sub


End Class
