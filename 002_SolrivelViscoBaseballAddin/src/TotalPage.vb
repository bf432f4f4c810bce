' Moves team totals between a Total object and the shapes of one Visio page, in both directions.
' SetTotalData queues every cell formula into one SetManyValues batch and applies it with a single
' SetResults call. It then stores batters past 30 and pitchers past 10 as user-defined rows on
' child shapes of each TeamAttack shape. GetTotalData queues reads in the same shape and cell
' order, fetches them in one GetResults call and takes the values off one at a time, so the two
' methods must stay in step. The same Batter and Pitcher shapes hold both teams: the team on show
' sits in the top-level shape and the other in its first child, and ShowThisTeam swaps them by
' reading everything and writing it back.
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Every shape is looked up by name, so the page must contain TeamF/TeamL, TeamAttackF/L,
''' TeamDefenseF/L, Batter1 to Batter30, Pitcher1 to Pitcher10, BattersScore and PitchersScore, or
''' the Shapes lookups fail.
''' </summary>
Friend Class TotalPage
    ''' <summary>
    ''' The page every read and write goes to, fixed at construction.
    ''' </summary>
    Dim MyPage As Visio.Page
    Public Sub New(page As Visio.Page)
        MyPage = page
    End Sub
    Public Sub New(doc As Visio.Document)
        ' Finds the page by its name in the document; the lookup fails if the document has no page
        ' of that name.
        MyPage = doc.Pages("集計")
    End Sub
    Public ReadOnly Property Page As Visio.Page
        Get
            Return MyPage
        End Get
    End Property
    ''' <summary>
    ''' Tells which team index, 0 or 1, occupies the top-level Batter and Pitcher shapes;
    ''' GetTotalData and ShowThisTeam rely on it.
    ''' </summary>
    Private ReadOnly Property CurrentTeam As Integer
        Get
            Return MyPage.Shapes("BattersScore").Cells("User.Row_3").ResultIU
        End Get
    End Property
    Public Sub SetTotalData(total As Total, ourTeamIsFirst As Boolean)

        ' Index 0 maps to the F shapes and index 1 to the L shapes, for example TeamAttackF and
        ' TeamDefenseL.
        Dim TeamSide() As String = {"F", "L"}

        Dim shpBatters As Visio.Shape
        Dim team As Baseball.Team
        Dim sCnt As Short

        'SetValueコマンドの集合
        Dim cmds As New SetManyValues(2918)


        Dim teamInt As Integer
        ' teamInt is the index of the team that will sit in the top-level shapes: 0 when our team
        ' is first, otherwise 1.
        If ourTeamIsFirst Then
            teamInt = 0
        Else
            teamInt = 1
        End If

        ' Records the shown side on both score shapes so later reads through CurrentTeam can find
        ' each team's shapes.
        cmds.SetUserCell(MyPage.Shapes("BattersScore").ID, 2, teamInt)
        cmds.SetUserCell(MyPage.Shapes("PitchersScore").ID, 2, teamInt)

        For c = 0 To 1
            ' True exactly when c equals teamInt; that team is written to the top-level Batter and
            ' Pitcher shapes and the other team to their first child shapes.
            Dim sharingPage As Boolean = ((c = 0 And ourTeamIsFirst) Or (c = 1 And Not ourTeamIsFirst))

            team = total.Teams(c)
            Dim sID As Integer = MyPage.Shapes("Team" & TeamSide(c)).ID
            Dim atID As Integer = MyPage.Shapes("TeamAttack" & TeamSide(c)).ID
            Dim dfID As Integer = MyPage.Shapes("TeamDefense" & TeamSide(c)).ID

            ' The name is wrapped in double quotes so the cell formula becomes a string literal
            ' rather than an expression.
            cmds.SetUserCell(sID, 0, """" & team.Name & """")

            With team.BattingStats
                cmds.SetCustProp(atID, 0, """" & team.Name & """")
                cmds.SetCustProp(atID, 1, .Dasuu)
                cmds.SetCustProp(atID, 2, .Tokuten)
                cmds.SetCustProp(atID, 3, .Anda)
                cmds.SetCustProp(atID, 4, .Niruida)
                cmds.SetCustProp(atID, 5, .Sanruida)
                cmds.SetCustProp(atID, 6, .Honruida)
                cmds.SetCustProp(atID, 7, .Ruida)
                cmds.SetCustProp(atID, 8, .Daten)
                cmds.SetCustProp(atID, 9, .Tourui)
                cmds.SetCustProp(atID, 10, .Gida)
                cmds.SetCustProp(atID, 11, .Gihi)
                cmds.SetCustProp(atID, 12, .FourBall)
                cmds.SetCustProp(atID, 13, .DeadBall)
                cmds.SetCustProp(atID, 14, .Sansin)
                cmds.SetCustProp(atID, 15, .Zanrui)


                ' Batting average rounded to three places by INT(x*1000+0.5)/1000, for example 1
                ' hit in 3 at-bats gives 333.33+0.5, INT 333, so 0.333; zero at-bats gives 0
                ' instead of a division error.
                cmds.SetCustProp(atID, 16, "IF(Prop.Dasuu>0,INT((Prop.Anda/Prop.Dasuu)*1000+0.5)/1000,0)")
                cmds.SetCustProp(atID, 17, "TRUE")


            End With

            With team.FieldingStats
                cmds.SetCustProp(dfID, 0, """" & team.Name & """")
                cmds.SetCustProp(dfID, 1, .Sisatu)
                cmds.SetCustProp(dfID, 2, .Hosatu)
                cmds.SetCustProp(dfID, 3, .Sissaku)
                cmds.SetCustProp(dfID, 4, .Boutou)
                cmds.SetCustProp(dfID, 5, .Hoitu)
                cmds.SetCustProp(dfID, 6, .Heisatu)

                ' Fielding rate (PutOut+MakeOut)/(PutOut+MakeOut+Error), rounded to three places;
                ' for example 18 and 6 with 1 error gives 24/25, so 0.96; all zero gives 0.
                cmds.SetCustProp(dfID, 7, "IF(Prop.PutOut+Prop.MakeOut+Prop.Error>0,INT(((Prop.PutOut+Prop.MakeOut)/(Prop.PutOut+Prop.MakeOut+Prop.Error))*1000+0.5)/1000,0)")
                cmds.SetCustProp(dfID, 8, "TRUE")


            End With

            Dim list As List(Of Baseball.Player) = total.Teams(c).Players
            ' There are exactly 30 batter slots per team. Empty slots get a default Player so
            ' values left by an earlier write are overwritten; players past 30 go to the overflow
            ' rows below.
            For d = 0 To 29
                Dim player As Baseball.Player
                If list.Count > d Then
                    player = list(d)
                Else
                    player = New Baseball.Player()
                End If


                Dim shapeID As Integer
                If sharingPage Then
                    ' The shown team writes to the Batter shape itself, the other team to its
                    ' first sub-shape, so both teams share one set of named shapes.
                    shapeID = MyPage.Shapes("Batter" & d + 1).ID
                Else
                    shapeID = MyPage.Shapes("Batter" & d + 1).Shapes(1).ID
                End If

                With player.BattingStats


                    cmds.SetCustProp(shapeID, 0, """" & player.Name & """")
                    cmds.SetCustProp(shapeID, 1, """" & player.Number & """")

                    cmds.SetCustProp(shapeID, 2, .Siai)
                    cmds.SetCustProp(shapeID, 3, .Daseki)
                    cmds.SetCustProp(shapeID, 4, .Dasuu)
                    cmds.SetCustProp(shapeID, 5, .Tokuten)
                    cmds.SetCustProp(shapeID, 6, .Anda)
                    cmds.SetCustProp(shapeID, 7, .Niruida)
                    cmds.SetCustProp(shapeID, 8, .Sanruida)
                    cmds.SetCustProp(shapeID, 9, .Honruida)
                    cmds.SetCustProp(shapeID, 10, .Ruida)
                    cmds.SetCustProp(shapeID, 11, .Daten)
                    cmds.SetCustProp(shapeID, 12, .Tourui)
                    cmds.SetCustProp(shapeID, 13, .Touruisi)
                    cmds.SetCustProp(shapeID, 14, .Gida)
                    cmds.SetCustProp(shapeID, 15, .Gihi)
                    cmds.SetCustProp(shapeID, 16, .FourBall)
                    cmds.SetCustProp(shapeID, 17, .KoiFourBall)
                    cmds.SetCustProp(shapeID, 18, .DeadBall)
                    cmds.SetCustProp(shapeID, 19, .Sansin)
                    cmds.SetCustProp(shapeID, 20, .Heisatuda)
                    cmds.SetCustProp(shapeID, 21, .Zanrui)


                    ' In these formulas Row_n names the property written at index n-1 here: Row_5
                    ' is Dasuu (4), Row_7 is Anda (6), Row_11 is Ruida (10). Both are rounded to
                    ' three places, for example 10 total bases over 8 at-bats gives 1.25.
                    cmds.SetCustProp(shapeID, 22, "IF(Prop.Row_5>0,INT((Prop.Row_7/Prop.Row_5)*1000+0.5)/1000,0)")
                    cmds.SetCustProp(shapeID, 23, "IF(Prop.Row_5>0,INT((Prop.Row_11/Prop.Row_5)*1000+0.5)/1000,0)")
                    ' (Anda+FourBall+DeadBall)/(Dasuu+FourBall+DeadBall+Gihi) from indices 6, 16,
                    ' 18, 4 and 15; for example 3 hits, 1 walk, 0 hit-by-pitch, 10 at-bats and 1
                    ' Gihi gives 4/12, so 0.333.
                    cmds.SetCustProp(shapeID, 24, "IF(Prop.Row_5+Prop.Row_17+Prop.Row_19+Prop.Row_16>0,INT(((Prop.Row_7+Prop.Row_17+Prop.Row_19)/(Prop.Row_5+Prop.Row_17+Prop.Row_19+Prop.Row_16))*1000+0.5)/1000,0)")
                    ' Ratio of TokutenkenAnda (index 27) to TokutenkenDasuu (index 26), written
                    ' just below; 0 when the latter is 0.
                    cmds.SetCustProp(shapeID, 25, "IF(Prop.Row_27>0,INT((Prop.Row_28/Prop.Row_27)*1000+0.5)/1000,0)")

                    cmds.SetCustProp(shapeID, 26, .TokutenkenDasuu)
                    cmds.SetCustProp(shapeID, 27, .TokutenkenAnda)
                    ' A Boolean's ToString gives "True" for slots filled from the list and "False"
                    ' for padding slots.
                    cmds.SetCustProp(shapeID, 29, (d <= list.Count - 1).ToString)
                End With

                With player.FieldingStats
                    cmds.SetCustProp(shapeID, 30, .Siai)
                    cmds.SetCustProp(shapeID, 31, .Syubikikai)
                    cmds.SetCustProp(shapeID, 32, .Sisatu)
                    cmds.SetCustProp(shapeID, 33, .Hosatu)
                    cmds.SetCustProp(shapeID, 34, .Sissaku)
                    cmds.SetCustProp(shapeID, 35, .Hoitu)
                    cmds.SetCustProp(shapeID, 36, .Sankaninzuu)
                    ' Uses Sisatu, Hosatu and Sissaku at indices 32 to 34: (32+33)/(32+33+34),
                    ' rounded to three places.
                    cmds.SetCustProp(shapeID, 37, "IF(Prop.Row_33+Prop.Row_34+Prop.Row_35>0,INT(((Prop.Row_33+Prop.Row_34)/(Prop.Row_33+Prop.Row_34+Prop.Row_35))*1000+0.5)/1000,0)")
                End With
            Next

            list = total.Teams(c).Pitchers
            ' Ten fixed pitcher slots per team, padded with default Players the same way as the
            ' batters.
            For d = 0 To 9
                Dim player As Baseball.Player
                If list.Count > d Then
                    player = list(d)
                Else
                    player = New Baseball.Player()
                End If

                Dim shapeID As Integer
                If sharingPage Then
                    shapeID = MyPage.Shapes("Pitcher" & d + 1).ID
                Else
                    shapeID = MyPage.Shapes("Pitcher" & d + 1).Shapes(1).ID
                End If

                With player.PitchingStats
                    cmds.SetCustProp(shapeID, 0, """" & player.Name & """")
                    cmds.SetCustProp(shapeID, 1, """" & player.Number & """")
                    cmds.SetCustProp(shapeID, 2, .Siai)
                    cmds.SetCustProp(shapeID, 3, .Kantou)
                    cmds.SetCustProp(shapeID, 4, .KoutaiKanryou)
                    cmds.SetCustProp(shapeID, 5, .SiaiTousyo)
                    cmds.SetCustProp(shapeID, 6, .HokaiSiai)
                    cmds.SetCustProp(shapeID, 7, .Mutokuten)
                    cmds.SetCustProp(shapeID, 8, .Musikyuu)

                    cmds.SetCustProp(shapeID, 9, .Syouri)
                    cmds.SetCustProp(shapeID, 10, .Haisen)
                    cmds.SetCustProp(shapeID, 11, .Save)
                    cmds.SetCustProp(shapeID, 12, .SavePoint)
                    cmds.SetCustProp(shapeID, 14, .Hikiwake)
                    cmds.SetCustProp(shapeID, 16, .Dasyasuu)
                    cmds.SetCustProp(shapeID, 17, .Dasuu)
                    cmds.SetCustProp(shapeID, 18, .BallCount)
                    cmds.SetCustProp(shapeID, 19, .ToukyuuKaisuu)
                    cmds.SetCustProp(shapeID, 20, .ToukyuuKaiHasuu)
                    cmds.SetCustProp(shapeID, 21, .Hianda)
                    cmds.SetCustProp(shapeID, 22, .Honruida)
                    cmds.SetCustProp(shapeID, 23, .Gida)
                    cmds.SetCustProp(shapeID, 24, .Gihi)
                    cmds.SetCustProp(shapeID, 25, .FourBall)
                    cmds.SetCustProp(shapeID, 27, .DeadBall)
                    cmds.SetCustProp(shapeID, 28, .Sansin)
                    cmds.SetCustProp(shapeID, 29, .Boutou)
                    cmds.SetCustProp(shapeID, 30, .Balk)
                    cmds.SetCustProp(shapeID, 31, .Sitten)
                    cmds.SetCustProp(shapeID, 32, .Zisekiten)

                    ' Row_33 is Zisekiten (index 32); Row_20 and Row_21 are ToukyuuKaisuu and
                    ' ToukyuuKaiHasuu, combined as outs. For example, with InningNum 9, 2 runs
                    ' over 5 innings plus 1 out gives 2*9*3/16 = 3.375, then 337.5+0.5, INT 338,
                    ' so 3.38.
                    cmds.SetCustProp(shapeID, 33, "IF(Prop.Row_20*3+Prop.Row_21>0,INT(((Prop.Row_33*" & Globals2.g_Settings.InningNum & "*3)/(Prop.Row_20*3+Prop.Row_21))*100+0.5)/100,0)")
                    ' True only for slots taken from the pitcher list, as with the batter flag at
                    ' index 29.
                    cmds.SetCustProp(shapeID, 34, (d <= list.Count - 1).ToString)
                End With
            Next

        Next
        ' Applies every queued command in one call. The count is 2 score cells plus, per team, 1
        ' name, 18 attack, 9 defense, 30 batters x 37 and 10 pitchers x 32 commands (1458), so
        ' 2918 in all, the size the batch was created with.
        cmds.SetResults(MyPage)

        '()内容の設定
        For z = 0 To 1
            team = total.Teams(z)
            shpBatters = MyPage.Shapes("TeamAttack" & TeamSide(z))
            ' The first child of each TeamAttack shape holds one user-defined row per batter
            ' beyond the 30 slots.
            Dim childShape As Visio.Shape = shpBatters.Shapes(1)

            Dim child As Global.Solrivel.visCommon.UserDefinedCells = New Global.Solrivel.visCommon.UserDefinedCells(childShape)
            ' Rows needed = players minus 30, clamped at 0: 34 players need 4 rows, 25 need none.
            sCnt = team.Players.Count - 30

            If sCnt < 0 Then sCnt = 0

            ' Adds or removes rows until the row count equals sCnt, so no rows from a larger
            ' earlier roster remain.
            If child.Count < sCnt Then
                While child.Count < sCnt
                    child.AddRow()
                End While
            Else
                ' Deletes the row at index sCnt repeatedly; this ends only because Count drops
                ' after each Delete.
                While sCnt < child.Count
                    child.Row(sCnt).Delete()
                End While
            End If

            For c = 0 To sCnt - 1
                Dim player As Baseball.Player = team.Players(30 + c)
                ' Row c holds the serialized totals of player 30+c; GetTotalData parses it back
                ' with SetBatterTotalString.
                child.Row(CShort(c)).SetValue(Baseball.PlayerHelper.GetBatterTotalString(player), True)

            Next

            ' The second child holds pitchers beyond the 10 slots, resized by the same rule with
            ' 10 in place of 30.
            childShape = shpBatters.Shapes(2)
            child = New Global.Solrivel.visCommon.UserDefinedCells(childShape)

            sCnt = team.Pitchers.Count - 10
            If sCnt < 0 Then sCnt = 0
            If child.Count < sCnt Then
                While child.Count < sCnt
                    child.AddRow()
                End While
            Else
                While sCnt < child.Count
                    child.Row(sCnt).Delete()
                End While
            End If

            For c = 0 To sCnt - 1
                Dim player As Baseball.Player = team.Pitchers(10 + c)
                child.Row(CShort(c)).SetValue(Baseball.PlayerHelper.GetPitcherTotalString(player), True)

            Next

        Next
    End Sub

    ''' <summary>
    ''' Rebuilds a Total from the page. It reads the slots through one batch, keeps only named slot
    ''' entries, and then appends players parsed from the overflow rows.
    ''' </summary>
    Public Function GetTotalData() As Total

        Dim total As New Total()

        Dim TeamSide() As String = {"F", "L"}
        ' Read once, so both team iterations use the same layout even though this property reads a
        ' shape cell.
        Dim currentTeamID As Integer = CurrentTeam

        'Page.GetResultsコマンドの集合
        Dim cmds As New GetManyValues(2828)


        For c = 0 To 1
            ' Same rule as in SetTotalData, but the shown side comes from the page instead of a
            ' parameter.
            Dim sharingPage As Boolean = ((c = 0 And currentTeamID = 0) Or (c = 1 And currentTeamID = 1))

            Dim sID As Integer = MyPage.Shapes("Team" & TeamSide(c)).ID
            Dim atID As Integer = MyPage.Shapes("TeamAttack" & TeamSide(c)).ID
            Dim dfID As Integer = MyPage.Shapes("TeamDefense" & TeamSide(c)).ID

            ' The team name comes from the Team shape's user cell, not from index 0 of the attack
            ' shape.
            cmds.GetUserCell(sID, 0)

            ' Reads attack indices 1 to 16 in order; index 16 is the formula result, and the name
            ' at 0 and the flag at 17 are not read.
            cmds.GetCustProp(atID, 1)
            cmds.GetCustProp(atID, 2)
            cmds.GetCustProp(atID, 3)
            cmds.GetCustProp(atID, 4)
            cmds.GetCustProp(atID, 5)
            cmds.GetCustProp(atID, 6)
            cmds.GetCustProp(atID, 7)
            cmds.GetCustProp(atID, 8)
            cmds.GetCustProp(atID, 9)
            cmds.GetCustProp(atID, 10)
            cmds.GetCustProp(atID, 11)
            cmds.GetCustProp(atID, 12)
            cmds.GetCustProp(atID, 13)
            cmds.GetCustProp(atID, 14)
            cmds.GetCustProp(atID, 15)
            cmds.GetCustProp(atID, 16)

            ' Reads defense indices 1 to 7, the last being the fielding-rate formula result.
            cmds.GetCustProp(dfID, 1)
            cmds.GetCustProp(dfID, 2)
            cmds.GetCustProp(dfID, 3)
            cmds.GetCustProp(dfID, 4)
            cmds.GetCustProp(dfID, 5)
            cmds.GetCustProp(dfID, 6)
            cmds.GetCustProp(dfID, 7)

            For d = 0 To 29

                Dim shapeID As Integer
                If sharingPage Then
                    shapeID = MyPage.Shapes("Batter" & d + 1).ID
                Else
                    shapeID = MyPage.Shapes("Batter" & d + 1).Shapes(1).ID
                End If

                ' 36 reads per batter: indices 0 to 27 and 30 to 37, skipping 28 and the slot flag
                ' at 29.
                cmds.GetCustProp(shapeID, 0)
                cmds.GetCustProp(shapeID, 1)
                cmds.GetCustProp(shapeID, 2)
                cmds.GetCustProp(shapeID, 3)
                cmds.GetCustProp(shapeID, 4)
                cmds.GetCustProp(shapeID, 5)
                cmds.GetCustProp(shapeID, 6)
                cmds.GetCustProp(shapeID, 7)
                cmds.GetCustProp(shapeID, 8)
                cmds.GetCustProp(shapeID, 9)
                cmds.GetCustProp(shapeID, 10)
                cmds.GetCustProp(shapeID, 11)
                cmds.GetCustProp(shapeID, 12)
                cmds.GetCustProp(shapeID, 13)
                cmds.GetCustProp(shapeID, 14)
                cmds.GetCustProp(shapeID, 15)
                cmds.GetCustProp(shapeID, 16)
                cmds.GetCustProp(shapeID, 17)
                cmds.GetCustProp(shapeID, 18)
                cmds.GetCustProp(shapeID, 19)
                cmds.GetCustProp(shapeID, 20)
                cmds.GetCustProp(shapeID, 21)
                cmds.GetCustProp(shapeID, 22)
                cmds.GetCustProp(shapeID, 23)
                cmds.GetCustProp(shapeID, 24)
                cmds.GetCustProp(shapeID, 25)
                cmds.GetCustProp(shapeID, 26)
                cmds.GetCustProp(shapeID, 27)


                cmds.GetCustProp(shapeID, 30)
                cmds.GetCustProp(shapeID, 31)
                cmds.GetCustProp(shapeID, 32)
                cmds.GetCustProp(shapeID, 33)
                cmds.GetCustProp(shapeID, 34)
                cmds.GetCustProp(shapeID, 35)
                cmds.GetCustProp(shapeID, 36)
                cmds.GetCustProp(shapeID, 37)

            Next

            For d = 0 To 9

                ' Chooses the top-level shape or its first sub-shape by sharingPage, as for
                ' batters.
                Dim shapeID As Integer = MyPage.Shapes("Pitcher" & d + 1).ID
                If sharingPage Then
                    shapeID = MyPage.Shapes("Pitcher" & d + 1).ID
                Else
                    shapeID = MyPage.Shapes("Pitcher" & d + 1).Shapes(1).ID
                End If

                ' 31 reads per pitcher; indices 13, 15, 26 and the flag at 34 are not read,
                ' matching the assignments below.
                cmds.GetCustProp(shapeID, 0)
                cmds.GetCustProp(shapeID, 1)
                cmds.GetCustProp(shapeID, 2)
                cmds.GetCustProp(shapeID, 3)
                cmds.GetCustProp(shapeID, 4)
                cmds.GetCustProp(shapeID, 5)
                cmds.GetCustProp(shapeID, 6)
                cmds.GetCustProp(shapeID, 7)
                cmds.GetCustProp(shapeID, 8)
                cmds.GetCustProp(shapeID, 9)
                cmds.GetCustProp(shapeID, 10)
                cmds.GetCustProp(shapeID, 11)
                cmds.GetCustProp(shapeID, 12)
                cmds.GetCustProp(shapeID, 14)

                cmds.GetCustProp(shapeID, 16)
                cmds.GetCustProp(shapeID, 17)
                cmds.GetCustProp(shapeID, 18)
                cmds.GetCustProp(shapeID, 19)
                cmds.GetCustProp(shapeID, 20)
                cmds.GetCustProp(shapeID, 21)
                cmds.GetCustProp(shapeID, 22)
                cmds.GetCustProp(shapeID, 23)
                cmds.GetCustProp(shapeID, 24)
                cmds.GetCustProp(shapeID, 25)
                cmds.GetCustProp(shapeID, 27)
                cmds.GetCustProp(shapeID, 28)
                cmds.GetCustProp(shapeID, 29)
                cmds.GetCustProp(shapeID, 30)
                cmds.GetCustProp(shapeID, 31)
                cmds.GetCustProp(shapeID, 32)
                cmds.GetCustProp(shapeID, 33)


            Next

        Next

        ' Runs every queued read at once. Per team that is 1 name, 16 attack, 7 defense, 30 x 36
        ' batter and 10 x 31 pitcher reads (1414), so 2828 in all, the size given to the batch.
        Dim values = cmds.GetResults(MyPage)

        For c = 0 To 1
            ' Each GetResult hands back the next value in queue order. Every assignment below must
            ' line up one-for-one with the reads above, and any read added or removed must be
            ' matched here at the same position.
            total.Teams(c).Name = cmds.GetResult

            Dim batting As Baseball.TeamBattingStats = total.Teams(c).BattingStats
            With batting
                .Dasuu = cmds.GetResult
                .Tokuten = cmds.GetResult
                .Anda = cmds.GetResult
                .Niruida = cmds.GetResult
                .Sanruida = cmds.GetResult
                .Honruida = cmds.GetResult
                .Ruida = cmds.GetResult
                .Daten = cmds.GetResult
                .Tourui = cmds.GetResult
                .Gida = cmds.GetResult
                .Gihi = cmds.GetResult
                .FourBall = cmds.GetResult
                .DeadBall = cmds.GetResult
                .Sansin = cmds.GetResult
                .Zanrui = cmds.GetResult
                ' Receives the computed batting average from attack index 16.
                .DaRitu = cmds.GetResult
            End With


            Dim fielding As Baseball.TeamFieldingStats = total.Teams(c).FieldingStats

            With fielding
                .Sisatu = cmds.GetResult
                .Hosatu = cmds.GetResult
                .Sissaku = cmds.GetResult
                .Boutou = cmds.GetResult
                .Hoitu = cmds.GetResult
                .Heisatu = cmds.GetResult
                ' Receives the computed fielding rate from defense index 7.
                .SyubiRitu = cmds.GetResult
            End With

            For d = 0 To 29
                Dim player As New Baseball.Player
                Dim pStats As Baseball.BattingStats = player.BattingStats
                With pStats
                    player.Name = cmds.GetResult
                    player.Number = cmds.GetResult
                    .Siai = cmds.GetResult
                    .Daseki = cmds.GetResult
                    .Dasuu = cmds.GetResult
                    .Tokuten = cmds.GetResult
                    .Anda = cmds.GetResult
                    .Niruida = cmds.GetResult
                    .Sanruida = cmds.GetResult
                    .Honruida = cmds.GetResult
                    .Ruida = cmds.GetResult
                    .Daten = cmds.GetResult
                    .Tourui = cmds.GetResult
                    .Touruisi = cmds.GetResult
                    .Gida = cmds.GetResult
                    .Gihi = cmds.GetResult
                    .FourBall = cmds.GetResult
                    .KoiFourBall = cmds.GetResult
                    .DeadBall = cmds.GetResult
                    .Sansin = cmds.GetResult
                    .Heisatuda = cmds.GetResult
                    .Zanrui = cmds.GetResult
                    ' These four are the formula results at indices 22 to 25, followed by the two
                    ' raw values at 26 and 27.
                    .DaRitu = cmds.GetResult
                    .TyoudaRitu = cmds.GetResult
                    .SyuturuiRitu = cmds.GetResult
                    .TokutenkendaRitu = cmds.GetResult
                    .TokutenkenDasuu = cmds.GetResult
                    .TokutenkenAnda = cmds.GetResult
                End With

                Dim fStats As Baseball.FieldingStats = player.FieldingStats
                With fStats
                    .Siai = cmds.GetResult
                    .Syubikikai = cmds.GetResult
                    .Sisatu = cmds.GetResult
                    .Hosatu = cmds.GetResult
                    .Sissaku = cmds.GetResult
                    .Hoitu = cmds.GetResult
                    .Sankaninzuu = cmds.GetResult
                    .SyubiRitu = cmds.GetResult
                End With
                ' Padding slots were written with an empty name and drop out here; a real player
                ' whose name is empty is dropped as well.
                If player.Name.Length > 0 Then total.Teams(c).Players.Add(player)
            Next


            For d = 0 To 9
                Dim player As New Baseball.Player
                Dim pStats As Baseball.PitchingStats = player.PitchingStats

                With pStats
                    player.Name = cmds.GetResult
                    player.Number = cmds.GetResult
                    .Siai = cmds.GetResult
                    .Kantou = cmds.GetResult
                    .KoutaiKanryou = cmds.GetResult
                    .SiaiTousyo = cmds.GetResult
                    .HokaiSiai = cmds.GetResult
                    .Mutokuten = cmds.GetResult
                    .Musikyuu = cmds.GetResult
                    .Syouri = cmds.GetResult
                    .Haisen = cmds.GetResult
                    .Save = cmds.GetResult
                    .SavePoint = cmds.GetResult
                    .Hikiwake = cmds.GetResult
                    .Dasyasuu = cmds.GetResult
                    .Dasuu = cmds.GetResult
                    .BallCount = cmds.GetResult
                    .ToukyuuKaisuu = cmds.GetResult
                    .ToukyuuKaiHasuu = cmds.GetResult
                    .Hianda = cmds.GetResult
                    .Honruida = cmds.GetResult
                    .Gida = cmds.GetResult
                    .Gihi = cmds.GetResult
                    .FourBall = cmds.GetResult
                    .DeadBall = cmds.GetResult
                    .Sansin = cmds.GetResult
                    .Boutou = cmds.GetResult
                    .Balk = cmds.GetResult
                    .Sitten = cmds.GetResult
                    .Zisekiten = cmds.GetResult
                    .BougyoRitu = cmds.GetResult
                End With
                ' Same empty-name filter as for batters, so only filled pitcher slots enter the
                ' list.
                If player.Name.Length > 0 Then total.Teams(c).Pitchers.Add(player)
            Next

        Next

        '()内容の設定
        For z = 0 To 1
            ' Overflow rows are appended after the slot players, so a roster of more than 30 or 10
            ' keeps the order in which SetTotalData stored it.
            Dim mainShape = MyPage.Shapes("TeamAttack" & TeamSide(z))
            Dim childShape As Visio.Shape = mainShape.Shapes(1)
            Dim ua As New Global.Solrivel.visCommon.UserDefinedCells(childShape)

            For c = 0 To ua.Count - 1
                Dim player As New Baseball.Player
                ' Parses the row's value text, the counterpart of the GetBatterTotalString call in
                ' SetTotalData.
                Baseball.PlayerHelper.SetBatterTotalString(player, ua.Row(CShort(c)).GetValueFormula(True))

                total.Teams(z).Players.Add(player)
            Next
            childShape = mainShape.Shapes(2)
            ua = New Global.Solrivel.visCommon.UserDefinedCells(childShape)
            For c = 0 To ua.Count - 1
                Dim player As New Baseball.Player
                ' Pitcher rows are parsed with SetPitcherTotalString and are added without the
                ' empty-name check used for slots.
                Baseball.PlayerHelper.SetPitcherTotalString(player, ua.Row(CShort(c)).GetValueFormula(True))

                total.Teams(z).Pitchers.Add(player)

            Next

        Next
        Return total

    End Function


    ''' <summary>
    ''' teamCnt is 0 or 1 and names the team to show in the top-level shapes.
    ''' </summary>
    Public Sub ShowThisTeam(teamCnt As Integer)
        ' Nothing to do when that team is already shown, which skips a full read and rewrite of
        ' the page.
        If teamCnt = CurrentTeam Then Exit Sub
        Dim total As Total = GetTotalData()
        ' teamCnt 0 passes True and gives teamInt 0; teamCnt 1 passes False and gives teamInt 1.
        ' The requested team therefore moves into the top-level shapes and the other into the
        ' child shapes.
        SetTotalData(total, teamCnt = 0)

    End Sub
End Class
