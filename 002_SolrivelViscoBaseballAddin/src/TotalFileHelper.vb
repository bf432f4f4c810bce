' Writes a game's totals to a comma separated text file in code page 932, overwriting any existing
' file. Up to five sections, each switched by an optional flag that defaults to True, are written
' in a fixed order: team batting, team fielding, player batting, player fielding and pitching.
' Each section has a title line, a column header line and one row per team or per player.
Imports Solrivel.Visco.Baseball
Class TotalFileHelper

    Public Shared Sub WriteTextFile(gameTotal As Total, fullPath As String, _
            Optional writeTeamAttack As Boolean = True, _
            Optional writeTeamDefense As Boolean = True, _
            Optional writeAttack As Boolean = True, _
            Optional writeDefense As Boolean = True, _
            Optional writePitcher As Boolean = True)

        ' フォーマット
        Dim writer As New IO.StreamWriter(fullPath, False, Text.Encoding.GetEncoding(932))
        Dim delm As Char = ","c


        ' チーム打撃成績
        If writeTeamAttack Then
            writer.WriteLine("「チーム打撃成績」")
            writer.WriteLine("チーム名,打数,得点,安打,二塁打,三塁打,本塁打,塁打,打点,盗塁,犠打,犠飛,四球,死球,三振,残塁,打率")

            For i As Integer = 0 To 1
                Dim sb As New System.Text.StringBuilder
                sb.Append(gameTotal.Teams(i).Name)
                ' Each row is the name plus the stats object's ToString, so the header columns
                ' after the first line up only if that text is comma separated in header order.
                sb.Append(delm).Append(gameTotal.Teams(i).BattingStats.ToString)
                writer.WriteLine(sb.ToString)
            Next

            ' Team sections end with two blank lines.
            writer.WriteLine()
            writer.WriteLine()
        End If


        ' チーム守備成績
        If writeTeamDefense Then
            writer.WriteLine("「チーム守備成績」")
            writer.WriteLine("チーム名,刺殺,補殺,失策,暴投,捕逸,併殺,守備率")

            For i As Integer = 0 To 1

                Dim sb As New System.Text.StringBuilder
                sb.Append(gameTotal.Teams(i).Name)
                sb.Append(delm).Append(gameTotal.Teams(i).FieldingStats.ToString)
                writer.WriteLine(sb.ToString)
            Next

            writer.WriteLine()
            writer.WriteLine()
        End If

        ' 個人打撃成績
        If writeAttack Then
            writer.WriteLine("「個人打撃成績」")
            writer.WriteLine("名前,背番号,チーム名,試合,打席,打数,得点,安打,二塁打,三塁打,本塁打,塁打,打点,盗塁,盗塁刺,犠打,犠飛,四球,故意四球,死球,三振,併殺打,残塁,打率,長打率,出塁率,得点圏打率,得点圏打数,得点圏安打")

            ' Both teams, indexes 0 and 1, are written, with a blank line after each team's
            ' players and one more after the section.
            For i As Integer = 0 To 1

                For Each p As Player In gameTotal.Teams(i).Players

                    Dim sb As New System.Text.StringBuilder
                    sb.Append(p.Name)
                    ' Name and number come first, then the team name, matching the first three
                    ' header columns.
                    sb.Append(delm).Append(p.Number)
                    sb.Append(delm).Append(gameTotal.Teams(i).Name)
                    sb.Append(delm).Append(p.BattingStats.ToString)
                    writer.WriteLine(sb.ToString)
                Next
                writer.WriteLine()
            Next

            writer.WriteLine()
        End If

        ' 個人守備成績
        If writeDefense Then
            writer.WriteLine("「個人守備成績」")
            writer.WriteLine("名前,背番号,チーム名,試合,守備機会,刺殺,補殺,失策,捕逸,参加人員,守備率")

            ' Same layout as the batting section, with fielding stats in place of batting stats.
            For i As Integer = 0 To 1

                For Each p As Player In gameTotal.Teams(i).Players
                    Dim sb As New System.Text.StringBuilder
                    sb.Append(p.Name)
                    sb.Append(delm).Append(p.Number)
                    sb.Append(delm).Append(gameTotal.Teams(i).Name)
                    sb.Append(delm).Append(p.FieldingStats.ToString)
                    writer.WriteLine(sb.ToString)
                Next
                writer.WriteLine()
            Next

            writer.WriteLine()
        End If

        ' 投手成績
        If writePitcher Then
            writer.WriteLine("「投手成績」")
            writer.WriteLine("名前,背番号,チーム名,試合,完投,交代完了,試合当初,補回試合,無得点勝利,無四球試合,勝利,敗戦,セーブ,セーブポイント,引き分け,打者数,打数,投球数,投球回数,投球回端数,被安打,本塁打,犠打,犠飛,四球,死球,三振,暴投,ボーク,失点,自責点,防御率")

            For i As Integer = 0 To 1
                ' Only the team's Pitchers list is used here, not its full Players list.
                For Each p As Player In gameTotal.Teams(i).Pitchers
                    Dim sb As New System.Text.StringBuilder
                    sb.Append(p.Name)
                    sb.Append(delm).Append(p.Number)
                    sb.Append(delm).Append(gameTotal.Teams(i).Name)
                    sb.Append(delm).Append(p.PitchingStats.ToString)
                    writer.WriteLine(sb.ToString)
                Next
                writer.WriteLine()
            Next

            writer.WriteLine()
        End If

        ' Close flushes the buffered text to the file.
        writer.Close()
    End Sub

End Class
