' Collects the winning and losing pitchers and the save flag at game end and returns them as a
' game-set record. The constructor compares the two teams' scores, fills each combo from the
' matching team's pitcher list and stores the winner index that GameSetData reads later.
Imports Solrivel.Visco.Baseball

Friend Class GameSetForm
    ''' <summary>
    ''' -1 for a tie, 0 when the top team scored more, 1 when the bottom team did.
    ''' </summary>
    Private mWinTeam As Integer

    Public Sub New(ByVal param As GameSetFormParam)
        InitializeComponent()
        ' A blank first entry allows choosing no pitcher, and the later count check depends on it.
        cboSyouri.Items.Add("")
        cboHaisen.Items.Add("")
        If param.TopTeamTokuten = param.BottomTeamTokuten Then
            GroupBox1.Enabled = False
            mWinTeam = -1
        ElseIf param.TopTeamTokuten > param.BottomTeamTokuten Then
            If param.PitcherNames(0) IsNot Nothing Then
                cboSyouri.Items.AddRange(param.PitcherNames(0).ToArray)
                cboHaisen.Items.AddRange(param.PitcherNames(1).ToArray)
            End If
            mWinTeam = 0
        Else
            If param.PitcherNames(0) IsNot Nothing Then
                cboSyouri.Items.AddRange(param.PitcherNames(1).ToArray)
                cboHaisen.Items.AddRange(param.PitcherNames(0).ToArray)
            End If
            mWinTeam = 1
        End If

        ' Only the blank entry remains, so there is nothing to choose.
        If cboSyouri.Items.Count = 1 Then
            GroupBox1.Enabled = False
        Else
            If mWinTeam >= 0 And Not param.GameSetInfo Is Nothing Then
                cboSyouri.SelectedItem = param.GameSetInfo.WinningPitcher
                cboHaisen.SelectedItem = param.GameSetInfo.LosingPitcher
                If param.GameSetInfo.GotSave Then
                    rabSaveOn.Checked = True
                Else
                    rabSaveOff.Checked = True
                End If
            Else
                ' With no earlier game-set info, preselect the first real pitcher after the blank.
                cboSyouri.SelectedIndex = 1
                If cboHaisen.Items.Count > 1 Then cboHaisen.SelectedIndex = 1
            End If
        End If
    End Sub

    ReadOnly Property GameSetData() As PlayRecordGameSetInfo
        Get
            Dim r As New PlayRecordGameSetInfo
            r.WinningTeam = mWinTeam
            ' On a tie, the pitcher and save fields stay unset.
            If mWinTeam >= 0 Then
                r.WinningPitcher = cboSyouri.SelectedItem
                r.LosingPitcher = cboHaisen.SelectedItem
                r.GotSave = rabSaveOn.Checked
            End If
            Return r
        End Get
    End Property
End Class
