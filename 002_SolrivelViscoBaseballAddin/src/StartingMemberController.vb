' Shows the player form for starting members and, on OK, saves the form settings, writes each
' team's lineup to its score page, queues the batter form refresh and recomputes totals.
Imports Visio = Microsoft.Office.Interop.Visio

Class StartingMemberController

    Sub InputStartingMember(doc As Visio.Document)
        Dim param As New PlayerFormParam

        Dim viscoDoc As New ViscoDocument(doc)
        param.IsScored = viscoDoc.IsScored
        param.Mode = Baseball.MemberChangeMode.StartingMember
        param.PlayerLists = viscoDoc.GetStartingMember
        param.Setting = viscoDoc.GetPlayerFormSetting

        Using form As New PlayerForm(param)
            If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                viscoDoc.SetPlayerFormSetting(param.Setting)
                ' Score pages 0 and 1 each receive the list at the same index from the form.
                For i As Integer = 0 To 1
                    Dim page As New ScorePage(doc, i)
                    page.SetStartingMember(form.PlayerLists(i))
                Next

                ' スタメン入力後は打者ボタン入力へ
                PlayHelper.QueueRefreshBatterForm(doc.Application)

                ' トータル
                TotalHelper.TotalNormal(doc)
            End If
        End Using
    End Sub

End Class
