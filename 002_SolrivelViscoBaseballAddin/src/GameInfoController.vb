' Moves game details between a GameInfo object and a group of Visio shapes, in both directions,
' and lets the user edit them in a dialog. EditGameInfo reads the current values, shows
' GameInfoForm with them, and writes the form's data back only when the dialog returns OK. Reading
' and writing each have a Document overload and a Shape overload. The Document overload finds the
' fixed pages and shapes by name, and the Shape overload does the cell work. The global
' g_DocVersion chooses between two storage layouts for Taikai and Kaisen, so the read and write
' paths must branch the same way or values would be read from cells that were never written.
Imports Solrivel.visCommon
Friend Class GameInfoController

    Public Sub EditGameInfo(ByVal visDoc As Microsoft.Office.Interop.Visio.Document)
        Dim gameInfo As GameInfo
        gameInfo = Me.GetGameInfoFromShape(visDoc)

        ' The form is built from the values just read, so it opens showing what the document
        ' holds; Using disposes it whether or not OK was pressed.
        Using form As New GameInfoForm(gameInfo)
            If form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.SetGameInfoToShape(form.GetDataFromForm(), visDoc)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Looks up the "GameInfo" shape on the page named "先攻_1" and delegates to the Shape overload;
    ''' a missing page or shape name makes the Visio collection lookup throw.
    ''' </summary>
    Public Function GetGameInfoFromShape(ByVal visDoc As Microsoft.Office.Interop.Visio.Document) As GameInfo
        Dim visPage As Microsoft.Office.Interop.Visio.Page = visDoc.Pages("先攻_1")
        Dim infoShape As Microsoft.Office.Interop.Visio.Shape = visPage.Shapes("GameInfo")

        Return GetGameInfoFromShape(infoShape)

    End Function

    ''' <summary>
    ''' Each field comes from a child shape of the given group shape, named after the field, and is
    ''' mostly read from that shape's Row_1 user cell; the date and times, State, Weather and Wind
    ''' come from the custom property Row_1 instead. CBool, CStr and CDate throw if a cell holds
    ''' text they cannot convert.
    ''' </summary>
    Public Function GetGameInfoFromShape(ByVal visShape As Microsoft.Office.Interop.Visio.Shape) As GameInfo

        Dim gameInfo As New GameInfo
        Dim utils As New VisioUtils

        ' OurTeamIsFirst is the only value held on the group shape itself; it is written back as
        ' Boolean.ToString(), "True" or "False", which CBool reads back.
        gameInfo.OurTeamIsFirst = CBool(utils.GetUserCell(visShape, "OurTeamIsFirst", False, True))
        gameInfo.FirstTeam = CStr(utils.GetUserCell(visShape.Shapes("FirstTeam"), "Row_1", True, True))
        gameInfo.LastTeam = CStr(utils.GetUserCell(visShape.Shapes("LastTeam"), "Row_1", True, True))
        gameInfo.FirstManager = CStr(utils.GetUserCell(visShape.Shapes("FirstManager"), "Row_1", True, True))
        gameInfo.LastManager = CStr(utils.GetUserCell(visShape.Shapes("LastManager"), "Row_1", True, True))
        gameInfo.Kaisaibi = CDate(utils.GetCustomProperty(visShape.Shapes("Kaisaibi"), "Row_1"))
        ' Only the time of day is kept, e.g. a stored value of 13:30 becomes a TimeSpan of
        ' 13:30:00; SetGameInfoToShape writes it back as a fraction of a day.
        gameInfo.StartTime = CDate(utils.GetCustomProperty(visShape.Shapes("StartTime"), "Row_1")).TimeOfDay
        gameInfo.EndTime = CDate(utils.GetCustomProperty(visShape.Shapes("EndTime"), "Row_1")).TimeOfDay
        gameInfo.Location = CStr(utils.GetUserCell(visShape.Shapes("Location"), "Row_1", True, True))
        gameInfo.State = CStr(utils.GetCustomProperty(visShape.Shapes("State"), "Row_1"))
        gameInfo.Weather = CStr(utils.GetCustomProperty(visShape.Shapes("Weather"), "Row_1"))
        gameInfo.Wind = CStr(utils.GetCustomProperty(visShape.Shapes("Wind"), "Row_1"))
        gameInfo.Audience = CStr(utils.GetUserCell(visShape.Shapes("Audience"), "Row_1", True, True))
        gameInfo.HomeUmpire = CStr(utils.GetUserCell(visShape.Shapes("HomeUmpire"), "Row_1", True, True))
        gameInfo.BaseUmpire1 = CStr(utils.GetUserCell(visShape.Shapes("BaseUmpire1"), "Row_1", True, True))
        gameInfo.BaseUmpire2 = CStr(utils.GetUserCell(visShape.Shapes("BaseUmpire2"), "Row_1", True, True))
        gameInfo.BaseUmpire3 = CStr(utils.GetUserCell(visShape.Shapes("BaseUmpire3"), "Row_1", True, True))
        gameInfo.LeftUmpire = CStr(utils.GetUserCell(visShape.Shapes("LeftUmpire"), "Row_1", True, True))
        gameInfo.RightUmpire = CStr(utils.GetUserCell(visShape.Shapes("RightUmpire"), "Row_1", True, True))
        gameInfo.BroadCast = CStr(utils.GetUserCell(visShape.Shapes("BroadCast"), "Row_1", True, True))
        gameInfo.Scorer = CStr(utils.GetUserCell(visShape.Shapes("Scorer"), "Row_1", True, True))
        ' g_DocVersion is compared as a string, so "2.0.1" and "2.1.0" take the first branch while
        ' "2.0.0" takes the second. From 2.0.1 on, all four values live in named user cells of the
        ' single "Taikai" shape; earlier layouts keep Taikai and Kaisen in two shapes and store no
        ' labels.
        Select Case g_DocVersion
            Case Is >= "2.0.1"
                gameInfo.Taikai = CStr(utils.GetUserCell(visShape.Shapes("Taikai"), "Taikai", True, True))
                gameInfo.TaikaiLabel = CStr(utils.GetUserCell(visShape.Shapes("Taikai"), "TaikaiLabel", True, True))
                gameInfo.Kaisen = CStr(utils.GetUserCell(visShape.Shapes("Taikai"), "Kaisen", True, True))
                gameInfo.KaisenLabel = CStr(utils.GetUserCell(visShape.Shapes("Taikai"), "KaisenLabel", True, True))
            Case Else
                gameInfo.Taikai = CStr(utils.GetUserCell(visShape.Shapes("Taikai"), "Row_1", True, True))
                ' Older layouts have no stored label, so fixed label text is supplied on read.
                gameInfo.TaikaiLabel = "大会"
                gameInfo.Kaisen = CStr(utils.GetUserCell(visShape.Shapes("Kaisen"), "Row_1", True, True))
                gameInfo.KaisenLabel = "回戦"
        End Select

        Return gameInfo

    End Function

    ''' <summary>
    ''' Gathers the shapes that repeat team and manager names: the "Team" shape on each of the two
    ''' pages and four shapes on "後攻_1". These are passed with the "GameInfo" shape to the overload
    ''' that writes everything.
    ''' </summary>
    Public Sub SetGameInfoToShape(ByVal gameInfo As GameInfo, _
                             ByVal visDoc As Microsoft.Office.Interop.Visio.Document)

        Dim visPageF As Microsoft.Office.Interop.Visio.Page = visDoc.Pages("先攻_1")
        Dim visPageL As Microsoft.Office.Interop.Visio.Page = visDoc.Pages("後攻_1")
        Dim infoShape As Microsoft.Office.Interop.Visio.Shape = visPageF.Shapes("GameInfo")
        ' Index 0 comes from "先攻_1" and receives FirstTeam; index 1 comes from "後攻_1" and receives
        ' LastTeam.
        Dim teamShape(1) As Microsoft.Office.Interop.Visio.Shape
        teamShape(0) = visPageF.Shapes("Team")
        teamShape(1) = visPageL.Shapes("Team")

        ' The overload below writes koukouWaku(0) to koukouWaku(3) as first team, first manager,
        ' last team and last manager, so this order must be kept.
        Dim koukouWaku(3) As Microsoft.Office.Interop.Visio.Shape
        koukouWaku(0) = visPageL.Shapes("TeamF")
        koukouWaku(1) = visPageL.Shapes("TeamFManager")
        koukouWaku(2) = visPageL.Shapes("TeamL")
        koukouWaku(3) = visPageL.Shapes("TeamLManager")

        SetGameInfoToShape(gameInfo, infoShape, teamShape, koukouWaku)

    End Sub

    ''' <summary>
    ''' teamShape must hold at least two shapes and koukouWaku at least four, in the order the
    ''' Document overload sets up.
    ''' </summary>
    Public Sub SetGameInfoToShape(ByVal gameInfo As GameInfo, _
                                  ByVal visShape As Microsoft.Office.Interop.Visio.Shape, _
                                  ByVal teamShape() As Microsoft.Office.Interop.Visio.Shape, _
                                  ByVal koukouWaku() As Microsoft.Office.Interop.Visio.Shape)

        Dim utils As New VisioUtils
        Dim firstTeam As String
        Dim lastTeam As String
        ' The stored team names are captured before any write, because the checks at the end
        ' compare them with the new names; read after the writes below they would always match.
        firstTeam = CStr(utils.GetUserCell(visShape.Shapes("FirstTeam"), "Row_1", True, True))
        lastTeam = CStr(utils.GetUserCell(visShape.Shapes("LastTeam"), "Row_1", True, True))
        utils.SetUserCell(visShape, "OurTeamIsFirst", gameInfo.OurTeamIsFirst.ToString(), False, Nothing, True)
        utils.SetUserCell(visShape.Shapes("FirstTeam"), "Row_1", gameInfo.FirstTeam, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("LastTeam"), "Row_1", gameInfo.LastTeam, True, Nothing, True)

        utils.SetUserCell(visShape.Shapes("FirstManager"), "Row_1", gameInfo.FirstManager, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("LastManager"), "Row_1", gameInfo.LastManager, True, Nothing, True)

        ' The date is embedded as text in a DATEVALUE formula, so its format follows Date.ToString
        ' under the current culture; FormulaForce sets the formula even on a guarded cell.
        visShape.Shapes("Kaisaibi").Cells("Prop.Row_1").FormulaForce = _
            "DATEVALUE(""" & gameInfo.Kaisaibi.ToString() & """)"
        ' TotalDays turns the time into a day fraction, e.g. 13:30 gives 0.5625 and the formula
        ' DATETIME(0.5625); reading it back through CDate(...).TimeOfDay restores 13:30.
        visShape.Shapes("StartTime").Cells("Prop.Row_1").FormulaForce = _
            "DATETIME(" & gameInfo.StartTime.TotalDays & ")"
        visShape.Shapes("EndTime").Cells("Prop.Row_1").FormulaForce = _
            "DATETIME(" & gameInfo.EndTime.TotalDays & ")"

        utils.SetUserCell(visShape.Shapes("Location"), "Row_1", gameInfo.Location, True, Nothing, True)
        utils.SetCustomProperty(visShape.Shapes("State"), "Row_1", gameInfo.State, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
        utils.SetCustomProperty(visShape.Shapes("Weather"), "Row_1", gameInfo.Weather, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
        utils.SetCustomProperty(visShape.Shapes("Wind"), "Row_1", gameInfo.Wind, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)

        utils.SetUserCell(visShape.Shapes("Audience"), "Row_1", gameInfo.Audience, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("HomeUmpire"), "Row_1", gameInfo.HomeUmpire, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("BaseUmpire1"), "Row_1", gameInfo.BaseUmpire1, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("BaseUmpire2"), "Row_1", gameInfo.BaseUmpire2, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("BaseUmpire3"), "Row_1", gameInfo.BaseUmpire3, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("LeftUmpire"), "Row_1", gameInfo.LeftUmpire, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("RightUmpire"), "Row_1", gameInfo.RightUmpire, True, Nothing, True)

        utils.SetUserCell(visShape.Shapes("BroadCast"), "Row_1", gameInfo.BroadCast, True, Nothing, True)
        utils.SetUserCell(visShape.Shapes("Scorer"), "Row_1", gameInfo.Scorer, True, Nothing, True)

        ' The team names also go into plain shape text on both pages, and then into user cells of
        ' the four shapes on "後攻_1".
        teamShape(0).Text = gameInfo.FirstTeam
        teamShape(1).Text = gameInfo.LastTeam

        utils.SetUserCell(koukouWaku(0), "Row_1", gameInfo.FirstTeam, True, Nothing, True)
        utils.SetUserCell(koukouWaku(1), "Row_1", gameInfo.FirstManager, True, Nothing, True)
        utils.SetUserCell(koukouWaku(2), "Row_1", gameInfo.LastTeam, True, Nothing, True)
        utils.SetUserCell(koukouWaku(3), "Row_1", gameInfo.LastManager, True, Nothing, True)

        ' This must match the branch in GetGameInfoFromShape; in the older layout TaikaiLabel and
        ' KaisenLabel are not stored, so edits to them are not kept.
        Select Case g_DocVersion
            Case Is >= "2.0.1"
                utils.SetUserCell(visShape.Shapes("Taikai"), "Taikai", gameInfo.Taikai, True, Nothing, True)
                utils.SetUserCell(visShape.Shapes("Taikai"), "TaikaiLabel", gameInfo.TaikaiLabel, True, Nothing, True)
                utils.SetUserCell(visShape.Shapes("Taikai"), "Kaisen", gameInfo.Kaisen, True, Nothing, True)
                utils.SetUserCell(visShape.Shapes("Taikai"), "KaisenLabel", gameInfo.KaisenLabel, True, Nothing, True)
            Case Else
                utils.SetUserCell(visShape.Shapes("Taikai"), "Row_1", gameInfo.Taikai, True, Nothing, True)
                utils.SetUserCell(visShape.Shapes("Kaisen"), "Row_1", gameInfo.Kaisen, True, Nothing, True)
        End Select

        ' The visible text is rewritten only when the name changed or the shape's LockTextEdit
        ' reads "1"; in both cases the lock is cleared before Text is set. Or does not
        ' short-circuit, so both conditions are always evaluated.
        If firstTeam <> gameInfo.FirstTeam _
            Or visShape.Shapes("FirstTeam").Cells("LockTextEdit").Formula = "1" Then
            visShape.Shapes("FirstTeam").Cells("LockTextEdit").FormulaForce = "0"
            visShape.Shapes("FirstTeam").Text = gameInfo.FirstTeam
            ' A name longer than ten characters gets a size formula that shrinks with its length,
            ' e.g. 12 characters give "(Width*1.68)/12", so the font follows the shape width; ten
            ' characters or fewer use a fixed 18 pt.
            If gameInfo.FirstTeam.Length > 10 Then
                visShape.Shapes("FirstTeam").Cells("Char.Size").FormulaForce = _
                "(Width*1.68)/" & gameInfo.FirstTeam.Length
            Else
                visShape.Shapes("FirstTeam").Cells("Char.Size").FormulaForce = "18 pt"
            End If
        End If

        ' The last team follows the same rewrite and sizing rule as the first team above.
        If lastTeam <> gameInfo.LastTeam _
            Or visShape.Shapes("LastTeam").Cells("LockTextEdit").Formula = "1" Then
            visShape.Shapes("LastTeam").Cells("LockTextEdit").FormulaForce = "0"
            visShape.Shapes("LastTeam").Text = gameInfo.LastTeam
            If gameInfo.LastTeam.Length > 10 Then
                visShape.Shapes("LastTeam").Cells("Char.Size").FormulaForce = _
                "(Width*1.68)/" & gameInfo.LastTeam.Length
            Else
                visShape.Shapes("LastTeam").Cells("Char.Size").FormulaForce = "18 pt"
            End If
        End If

    End Sub


End Class
