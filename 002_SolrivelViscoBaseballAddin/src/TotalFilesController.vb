' Totals statistics from several game files, either text exports or Visio documents, and writes
' combined team, player and pitcher tables to one text file. TotalProc reads each chosen file into
' three shared lists: text files go straight to readTxt, while readVsd locates the document and
' getTotalFromDoc writes its data to a temporary text file that readTxt then parses. Once every
' file is read, unite merges entries for the same team or player and groups rows by team. Ratios
' are then recalculated and writeTextFile emits the result. writeTextFile writes exactly the
' format readTxt parses, so section titles, header lines and blank-line rules must change
' together.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Friend Class TotalFilesController

    Public Sub TotalProc(doc As Visio.Document)
        ' The dialog gets the active document's folder and the Visio version; its lstFullName list
        ' supplies the input files and txtFile the output path.
        Using frm As New TotalFilesForm(doc.Path, doc.Application.Version)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' DoEvents lets pending window messages run after the dialog closes, before the
                ' waiting form is shown and the long read begins.
                Windows.Forms.Application.DoEvents()
                Using waitingFrm As New WaitingForm
                    waitingFrm.Show()
                    waitingFrm.Refresh()
                    Dim teams As New List(Of Baseball.Team)()
                    Dim players As New List(Of TeamPlayer)
                    Dim pitchers As New List(Of TeamPlayer)
                    Dim nameString As String = ""
                    Dim fileCount As Integer = 0
                    Dim okCount As Integer = 0
                    For Each fullName As String In frm.lstFullName.Items
                        ' An exception raised while reading a file leaves that file out of the
                        ' success count and lists it in the warning.
                        Try
                            ' ToUpper makes the extension check case-insensitive; a file with any
                            ' other extension is neither counted as a success nor listed as a
                            ' failure, though it still adds to fileCount.
                            Dim ext As String = Path.GetExtension(fullName).ToUpper
                            If ext = ".TXT" Then
                                If Me.readTxt(fullName, teams, players, pitchers) Then
                                    okCount += 1
                                Else
                                    nameString &= ControlChars.NewLine & fullName
                                End If
                            ElseIf ext = ".VSD" Or ext = ".VSDX" Then
                                If Me.readVsd(fullName, doc.Application, teams, players, pitchers) Then
                                    okCount += 1
                                Else
                                    nameString &= ControlChars.NewLine & fullName
                                End If
                            End If
                        Catch
                            nameString &= ControlChars.NewLine & fullName
                        End Try
                        fileCount += 1
                    Next
                    ' Merging comes before UpdateRatio so each ratio is computed from the merged
                    ' stats rather than from a single file's figures.
                    Me.unite(teams, players, pitchers)
                    For Each team As Baseball.Team In teams
                        team.BattingStats.UpdateRatio()
                        team.FieldingStats.UpdateRatio()
                    Next
                    For Each pl As TeamPlayer In players
                        pl.BattingStats.UpdateRatio()
                        pl.FieldingStats.UpdateRatio()
                    Next
                    For Each pl As TeamPlayer In pitchers
                        ' Pitching ratios also take the configured innings-per-game value from
                        ' g_Settings.
                        pl.PitchingStats.UpdateRatio(g_Settings.InningNum)
                    Next
                    Me.writeTextFile(frm.txtFile.Text, teams, players, pitchers)
                    waitingFrm.Close()
                    ' The failure list is shown first, then the success count; files with
                    ' unsupported extensions appear in neither message.
                    If nameString.Length > 0 Then
                        MessageBox.Show("以下のファイルを集計出来ませんでした。" & ControlChars.NewLine & nameString, "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    MessageBox.Show(okCount & "試合分のデータを集計しました。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Using

            End If
        End Using

    End Sub


    Private Sub writeTextFile(fullPath As String, teams As List(Of Baseball.Team), players As List(Of TeamPlayer), pitchers As List(Of TeamPlayer))
        ' Code page 932 (Shift-JIS) is used here and in readTxt, so an output file can be fed back
        ' in as input; an existing file is overwritten, not appended to.
        Dim wt As New StreamWriter(fullPath, False, Encoding.GetEncoding(932))
        Dim comma As Char = ","c
        '  team bat
        wt.WriteLine("「チーム打撃成績」")
        wt.WriteLine("チーム名,打数,得点,安打,二塁打,三塁打,本塁打,塁打,打点,盗塁,犠打,犠飛,四球,死球,三振,残塁,打率")
        For ii As Integer = 0 To teams.Count - 1
            Dim team As Baseball.Team = teams.Item(ii)
            Dim sb As New StringBuilder
            sb.Append(team.Name)
            ' A team row is the name followed by the columns BattingStats.ToString emits, which
            ' must match the header above in count and order.
            sb.Append(comma).Append(team.BattingStats.ToString)
            wt.WriteLine(sb.ToString)
        Next
        wt.WriteLine()
        wt.WriteLine()
        ' team def
        wt.WriteLine("「チーム守備成績」")
        wt.WriteLine("チーム名,刺殺,補殺,失策,暴投,捕逸,併殺,守備率")
        For ii As Integer = 0 To teams.Count - 1
            Dim team As Baseball.Team = teams.Item(ii)
            Dim sb As New StringBuilder
            sb.Append(team.Name)
            sb.Append(comma).Append(team.FieldingStats.ToString)
            wt.WriteLine(sb.ToString)
        Next
        wt.WriteLine()
        wt.WriteLine()
        Dim tName As String = Nothing
        '  ps bat
        wt.WriteLine("「個人打撃成績」")
        wt.WriteLine("名前,背番号,チーム名,試合,打席,打数,得点,安打,二塁打,三塁打,本塁打,塁打,打点,盗塁,盗塁刺,犠打,犠飛,四球,故意四球,死球,三振,併殺打,残塁,打率,長打率,出塁率,得点圏打率,得点圏打数,得点圏安打")
        ' A single blank line is written whenever the team name differs from the previous row's.
        ' This relies on unite having grouped players by team, and readTxt reads one blank line as
        ' a team break and two as the section's end.
        For Each player As TeamPlayer In players
            If IsNothing(tName) Then
                tName = player.TeamName
            Else
                If Not player.TeamName.Equals(tName) Then
                    tName = player.TeamName
                    wt.WriteLine()
                End If
            End If
            Dim sb As New StringBuilder
            sb.Append(player.Name)
            sb.Append(comma).Append(player.Number)
            sb.Append(comma).Append(player.TeamName)
            sb.Append(comma).Append(player.BattingStats.ToString)
            wt.WriteLine(sb.ToString)
        Next
        wt.WriteLine()
        wt.WriteLine()
        ' Reset so the next section's first row does not trigger a leading blank line.
        tName = Nothing
        ' ps def
        wt.WriteLine("「個人守備成績」")
        wt.WriteLine("名前,背番号,チーム名,試合,守備機会,刺殺,補殺,失策,捕逸,参加人員,守備率")
        For Each player As TeamPlayer In players
            If IsNothing(tName) Then
                tName = player.TeamName
            Else
                If Not player.TeamName.Equals(tName) Then
                    tName = player.TeamName
                    wt.WriteLine()
                End If
            End If
            Dim sb As New StringBuilder
            sb.Append(player.Name)
            sb.Append(comma).Append(player.Number)
            sb.Append(comma).Append(player.TeamName)
            sb.Append(comma).Append(player.FieldingStats.ToString)
            wt.WriteLine(sb.ToString)
        Next
        wt.WriteLine()
        wt.WriteLine()
        tName = Nothing
        ' ps pitching
        wt.WriteLine("「投手成績」")
        wt.WriteLine("名前,背番号,チーム名,試合,完投,交代完了,試合当初,補回試合,無得点勝利,無四球試合,勝利,敗戦,セーブ,セーブポイント,引き分け,打者数,打数,投球数,投球回数,投球回端数,被安打,本塁打,犠打,犠飛,四球,死球,三振,暴投,ボーク,失点,自責点,防御率")
        For Each player As TeamPlayer In pitchers
            If IsNothing(tName) Then
                tName = player.TeamName
            Else
                If Not player.TeamName.Equals(tName) Then
                    tName = player.TeamName
                    wt.WriteLine()
                End If
            End If
            Dim sb As New StringBuilder
            sb.Append(player.Name)
            sb.Append(comma).Append(player.Number)
            sb.Append(comma).Append(player.TeamName)
            sb.Append(comma).Append(player.PitchingStats.ToString)
            wt.WriteLine(sb.ToString)
        Next
        wt.WriteLine()
        wt.WriteLine()
        wt.Close()
    End Sub


    ''' <summary>
    ''' The lists are ByRef because players and pitchers are replaced with new reordered lists that
    ''' the caller must see.
    ''' </summary>
    Private Sub unite(ByRef teams As List(Of Baseball.Team), ByRef players As List(Of TeamPlayer), ByRef pitchers As List(Of TeamPlayer))
        ' チームは単純に統合
        Dim ii As Integer = 0
        Do While ii < teams.Count
            Dim team As Baseball.Team = teams.Item(ii)
            Dim jj As Integer = ii + 1
            Do While jj < teams.Count
                Dim itemTeam As Baseball.Team = teams.Item(jj)
                If team.Name.Equals(itemTeam.Name) Then
                    team.BattingStats.Merge(itemTeam.BattingStats)
                    team.FieldingStats.Merge(itemTeam.FieldingStats)
                    teams.RemoveAt(jj)
                Else
                    jj += 1
                End If
            Loop
            ii += 1
        Loop
        ' 選手は名前とチームで統合
        ii = 0
        Do While ii < players.Count
            Dim player As TeamPlayer = players.Item(ii)
            Dim jj As Integer = ii + 1
            Do While jj < players.Count
                Dim itemPl As TeamPlayer = players.Item(jj)
                If player.Name.Equals(itemPl.Name) And player.TeamName.Equals(itemPl.TeamName) Then
                    player.BattingStats.Merge(itemPl.BattingStats)
                    player.FieldingStats.Merge(itemPl.FieldingStats)
                    players.RemoveAt(jj)
                Else
                    jj += 1
                End If
            Loop
            ii += 1
        Loop
        ' 投手
        ii = 0
        Do While ii < pitchers.Count
            Dim player As TeamPlayer = pitchers.Item(ii)
            Dim jj As Integer = ii + 1
            Do While jj < pitchers.Count
                Dim itemPitcher As TeamPlayer = pitchers.Item(jj)
                If player.Name.Equals(itemPitcher.Name) And player.TeamName.Equals(itemPitcher.TeamName) Then
                    player.PitchingStats.Merge(itemPitcher.PitchingStats)
                    pitchers.RemoveAt(jj)
                Else
                    jj += 1
                End If
            Loop
            ii += 1
        Loop
        ' 順番を整える
        Dim newList As New List(Of TeamPlayer)()
        Do While players.Count > 0
            Dim teamName As String = players.Item(0).TeamName
            ii = 0
            Do While ii < players.Count
                Dim item As TeamPlayer = players.Item(ii)
                If item.TeamName.Equals(teamName) Then
                    newList.Add(item)
                    players.RemoveAt(ii)
                Else
                    ii += 1
                End If
            Loop
        Loop
        ' Replaces the caller's list through ByRef; the old list has been emptied by the loop
        ' above.
        players = newList
        ' pitcher
        newList = New List(Of TeamPlayer)()
        Do While pitchers.Count > 0
            Dim teamName As String = pitchers.Item(0).TeamName
            ii = 0
            Do While ii < pitchers.Count
                Dim item As TeamPlayer = pitchers.Item(ii)
                If item.TeamName.Equals(teamName) Then
                    newList.Add(item)
                    pitchers.RemoveAt(ii)
                Else
                    ii += 1
                End If
            Loop
        Loop
        pitchers = newList
    End Sub


    ''' <summary>
    ''' Splits off the first comma-separated field and shortens str in place to the rest, so
    ''' repeated calls peel off name, number and team in turn. A row with no comma makes
    ''' Substring(0, -1) throw, and readTxt's Catch turns that into a failed file.
    ''' </summary>
    Private Function pullName(ByRef str As String) As String
        Dim idx As Integer = str.IndexOf(","c)
        Dim name As String = str.Substring(0, idx)
        str = str.Substring(idx + 1)
        Return name
    End Function

    Private Function readTxt(fullPath As String, ByRef teams As List(Of Baseball.Team), ByRef players As List(Of TeamPlayer), ByRef pitchers As List(Of TeamPlayer)) As Boolean
        ' Rows are gathered in local lists and added to the shared lists only if the whole file
        ' parses, so a failing file contributes nothing at all.
        Dim rd As New StreamReader(fullPath, Encoding.GetEncoding(932))
        Dim result As Boolean = True
        Dim itemTeams As New List(Of Baseball.Team)
        Dim itemPlayers As New List(Of TeamPlayer)
        Dim itemPitchers As New List(Of TeamPlayer)
        Try
            ' Peek returns -1 at end of stream. Lines that are not a known section title are
            ' skipped, and so is a whole section whose header line does not match exactly.
            Do While rd.Peek > -1
                Dim lineString As String = rd.ReadLine
                Select Case lineString
                    Case "「チーム打撃成績」"
                        If rd.Peek > -1 Then
                            lineString = rd.ReadLine
                            If lineString.Equals("チーム名,打数,得点,安打,二塁打,三塁打,本塁打,塁打,打点,盗塁,犠打,犠飛,四球,死球,三振,残塁,打率") Then
                                Do While rd.Peek > -1
                                    lineString = rd.ReadLine
                                    ' Team sections end at the first empty line.
                                    If lineString.Length = 0 Then
                                        Exit Do
                                    End If
                                    Dim itemTeam As New Baseball.Team()
                                    itemTeam.Name = Me.pullName(lineString)
                                    itemTeam.BattingStats.FromString(lineString)
                                    itemTeams.Add(itemTeam)
                                Loop
                            End If
                        End If
                    Case "「チーム守備成績」"
                        If rd.Peek > -1 Then
                            lineString = rd.ReadLine
                            If lineString.Equals("チーム名,刺殺,補殺,失策,暴投,捕逸,併殺,守備率") Then
                                Do While rd.Peek > -1
                                    lineString = rd.ReadLine
                                    If lineString.Length = 0 Then
                                        Exit Do
                                    End If
                                    Dim itemTeam As New Baseball.Team()
                                    itemTeam.Name = Me.pullName(lineString)
                                    itemTeam.FieldingStats.FromString(lineString)
                                    itemTeams.Add(itemTeam)
                                Loop
                            End If
                        End If
                    Case "「個人打撃成績」"
                        If rd.Peek > -1 Then
                            lineString = rd.ReadLine
                            If lineString.Equals("名前,背番号,チーム名,試合,打席,打数,得点,安打,二塁打,三塁打,本塁打,塁打,打点,盗塁,盗塁刺,犠打,犠飛,四球,故意四球,死球,三振,併殺打,残塁,打率,長打率,出塁率,得点圏打率,得点圏打数,得点圏安打") Then
                                Do While rd.Peek > -1
                                    lineString = rd.ReadLine
                                    ' Player sections allow one blank line between teams: an empty
                                    ' line is skipped and the next line read, and two in a row end
                                    ' the section. For rows X, blank, Y, blank, blank, both X and
                                    ' Y are read. If the stream ends right after a single blank
                                    ' line, ReadLine returns Nothing and Length throws, which
                                    ' fails the file.
                                    If lineString.Length = 0 Then
                                        lineString = rd.ReadLine
                                        If lineString.Length = 0 Then
                                            Exit Do
                                        End If
                                    End If
                                    Dim pl As New TeamPlayer
                                    pl.Name = pullName(lineString)
                                    pl.Number = pullName(lineString)
                                    pl.TeamName = pullName(lineString)
                                    pl.BattingStats.FromString(lineString)
                                    itemPlayers.Add(pl)
                                Loop
                            End If
                        End If
                    Case "「個人守備成績」"
                        If rd.Peek > -1 Then
                            lineString = rd.ReadLine
                            If lineString.Equals("名前,背番号,チーム名,試合,守備機会,刺殺,補殺,失策,捕逸,参加人員,守備率") Then
                                Do While rd.Peek > -1
                                    lineString = rd.ReadLine
                                    If lineString.Length = 0 Then
                                        lineString = rd.ReadLine
                                        If lineString.Length = 0 Then
                                            Exit Do
                                        End If
                                    End If
                                    Dim pl As New TeamPlayer
                                    pl.Name = pullName(lineString)
                                    pl.Number = pullName(lineString)
                                    pl.TeamName = pullName(lineString)
                                    pl.FieldingStats.FromString(lineString)
                                    itemPlayers.Add(pl)
                                Loop
                            End If
                        End If
                    Case "「投手成績」"
                        If rd.Peek > -1 Then
                            lineString = rd.ReadLine
                            If lineString.Equals("名前,背番号,チーム名,試合,完投,交代完了,試合当初,補回試合,無得点勝利,無四球試合,勝利,敗戦,セーブ,セーブポイント,引き分け,打者数,打数,投球数,投球回数,投球回端数,被安打,本塁打,犠打,犠飛,四球,死球,三振,暴投,ボーク,失点,自責点,防御率") Then
                                Do While rd.Peek > -1
                                    lineString = rd.ReadLine
                                    If lineString.Length = 0 Then
                                        lineString = rd.ReadLine
                                        If lineString.Length = 0 Then
                                            Exit Do
                                        End If
                                    End If
                                    Dim pl As New TeamPlayer
                                    pl.Name = pullName(lineString)
                                    pl.Number = pullName(lineString)
                                    pl.TeamName = pullName(lineString)
                                    pl.PitchingStats.FromString(lineString)
                                    itemPitchers.Add(pl)
                                Loop
                            End If
                        End If
                End Select
            Loop
        Catch
            ' Any exception, including one from FromString, fails the whole file; Finally closes
            ' the reader either way.
            result = False
        Finally
            rd.Close()
        End Try
        If result Then
            teams.AddRange(itemTeams)
            players.AddRange(itemPlayers)
            pitchers.AddRange(itemPitchers)
        End If
        Return result
    End Function


    Private Function readVsd(fullPath As String, app As Visio.Application, ByRef teams As List(Of Baseball.Team), ByRef players As List(Of TeamPlayer), ByRef pitchers As List(Of TeamPlayer)) As Boolean
        Dim result As Boolean = True
        ' A file already open in a Visio window is read from that document directly and left open
        ' and unchanged; FullName must equal fullPath exactly, including case, for this to apply.
        For Each win As Visio.Window In app.Windows
            Dim doc As Visio.Document = win.Document
            If doc.FullName.Equals(fullPath) Then
                result = Me.getTotalFromDoc(doc, teams, players, pitchers)
                Return result
            End If
        Next
        ' Otherwise a hidden copy is opened without a workspace and without being added to the
        ' recent-files list; an exception here propagates to TotalProc, which records the file as
        ' failed.
        Dim document As Visio.Document = app.Documents.OpenEx(fullPath, Visio.VisOpenSaveArgs.visOpenCopy + Visio.VisOpenSaveArgs.visOpenDontList + Visio.VisOpenSaveArgs.visOpenHidden + Visio.VisOpenSaveArgs.visOpenNoWorkspace)
        result = Me.getTotalFromDoc(document, teams, players, pitchers)
        ' Marking the copy as saved lets Close run without a save prompt.
        document.Saved = True
        document.Close()
        Return result
    End Function

    Private Function getTotalFromDoc(doc As Visio.Document, ByRef teams As List(Of Baseball.Team), ByRef players As List(Of TeamPlayer), ByRef pitchers As List(Of TeamPlayer)) As Boolean
        Dim result As Boolean = True
        Try
            ' Visio data is turned into the same text format through a temporary file and parsed
            ' by readTxt, so both kinds of input share one parser and one all-or-nothing failure
            ' rule.
            Dim page As New TotalPage(doc)
            Dim totalData As Total = page.GetTotalData
            Dim tmpPath As String = System.IO.Path.GetTempFileName()
            TotalFileHelper.WriteTextFile(totalData, tmpPath, True, True, True, True, True)
            result = Me.readTxt(tmpPath, teams, players, pitchers)
            ' Deleted only after readTxt has closed its reader on the file.
            System.IO.File.Delete(tmpPath)
        Catch
            result = False
        End Try
        Return result
    End Function
End Class
