Imports Microsoft.Office.Interop
Imports Solrivel.visCommon
Imports Xunit

''' <summary>
''' 004's ShapeSheet wrappers read and write a shape's cells, section by section.
''' </summary>
Public Class ShapeSheetTests
    ''' <summary>
    ''' Each test gets a fresh 20 mm x 10 mm rectangle, and the expected numbers below are derived
    ''' from those sizes.
    ''' </summary>
    Private ReadOnly _shape As Visio.Shape = NewShape()
    Private ReadOnly _sheet As New ShapeSheet(_shape)

    <Fact>
    Public Sub Transform_WritesUnitsAndFormulas()
        Dim t As ShapeTransform = _sheet.ShapeTransform
        ' When a unit code is given, the value is written and read in that unit. Without one,
        ' results come back in internal inches, which is why MM appears in the expected values.
        t.SetPinX(30, Visio.VisUnitCodes.visMillimeters)
        t.SetWidth("Height*3")
        t.SetAngle(90)
        Assert.Equal(30, t.GetPinXResult(Visio.VisUnitCodes.visMillimeters), 6)
        ' "Height*3" evaluates to 3 x 10 mm = 30 mm. It is returned in inches because no unit is
        ' passed.
        Assert.Equal(30 * MM, t.GetWidthResult(), 6)
        Assert.Equal(90, t.GetAngleResult(), 6)
        ' A bare number for the angle is stored as a formula in degrees.
        Assert.Equal("90 deg", _shape.Cells("Angle").Formula)
    End Sub

    <Fact>
    Public Sub UserDefinedCells_AddFindAndDeleteRows()
        Dim users As UserDefinedCells = _sheet.UserDefinedCells
        ' A string value is written as a quoted formula, while GetValueFormula returns it without
        ' quotes.
        users.AddNamedRow("ShapeKind").SetValue("Masu")
        users.AddRow().SetValue(3.5)
        Assert.Equal("Masu", users.Row("ShapeKind").GetValueFormula())
        Assert.Equal("""Masu""", _shape.Cells("User.ShapeKind").Formula)
        ' Row(1S) addresses by index: the unnamed row sits after ShapeKind at index 0.
        Assert.Equal(3.5, users.Row(1S).GetValueResult())
        users.DeleteRow("ShapeKind")
        Assert.Equal(1S, users.Count())
        ' Deleting ShapeKind moves the unnamed row up to index 0, and it keeps its value of 3.5.
        Assert.Equal(3.5, _shape.CellsSRC(Visio.VisSectionIndices.visSectionUser, 0, 0).ResultIU)
    End Sub

    <Fact>
    Public Sub CustomProperties_ValueFormulaReadsOtherRows()
        Dim props As CustomProperties = _sheet.CustomProperties
        props.AddNamedRow("Anda").SetValue(25.0)
        props.AddNamedRow("Dasuu").SetValue(80.0)
        Dim rate As CustomProperty = props.AddNamedRow("DaRitu")
        ' False writes the text as a formula instead of a quoted string. Worked example: 25 / 80 =
        ' 0.3125, then x1000 + 0.5 = 313, INT gives 313, and /1000 = 0.313.
        rate.SetValue("IF(Prop.Dasuu>0,INT((Prop.Anda/Prop.Dasuu)*1000+0.5)/1000,0)", False)
        rate.SetLabel("打率")
        Assert.Equal(0.313, rate.GetValueResult(), 6)
        Assert.Equal("打率", props.Row("DaRitu").GetLabel())
    End Sub

    <Fact>
    Public Sub Actions_RowHoldsActionMenuAndFlags()
        Dim acts As Actions = _sheet.Actions
        Dim act As Action = acts.AddRow()
        act.SetAction("RUNADDONWARGS(""QueueMarkerEvent"",""/cmd=InningMenu /id=0"")")
        act.SetMenu("スコアを左へ移動")
        act.SetChecked(True)
        ' The row is found again by the name GetName generated for it.
        Assert.Equal("スコアを左へ移動", acts.Row(act.GetName()).GetMenu())
        Assert.True(act.GetCheckedResult())
        Assert.StartsWith("RUNADDONWARGS(", _shape.Cells("Actions." & act.GetName() & ".Action").Formula)
        act.Delete()
        Assert.Equal(0S, acts.Count())
    End Sub

    <Fact>
    Public Sub Controls_RowPositionFollowsItsFormula()
        Dim ctrls As Controls = _sheet.Controls
        ' "Width*0.5" gives 10 mm on the 20 mm shape. The row reached as index 0 is named Row_1.
        ctrls.AddRow().SetX("Width*0.5")
        ctrls(0S).SetY(2 * MM)
        Assert.Equal(10 * MM, _shape.Cells("Controls.Row_1").ResultIU, 6)
        Assert.Equal(2 * MM, _shape.Cells("Controls.Row_1.Y").ResultIU, 6)
        ctrls.Item(0).Delete()
        Assert.Equal(0S, ctrls.Count())
    End Sub

    <Fact>
    Public Sub ConnectionPoints_RowReadsBack()
        Dim pts As ConnectionPoints = _sheet.ConnectionPoints
        Dim pt As ConnectionPoint = pts.AddRow()
        pt.SetX(0.5)
        pt.SetY("Height")
        ' Y = "Height" evaluates to 10 mm, and the first row appears as Connections.X1.
        Assert.Equal(10 * MM, pts(0S).GetYResult(), 6)
        Assert.Equal(0.5, _shape.Cells("Connections.X1").ResultIU)
    End Sub

    <Fact>
    Public Sub Scratchies_RowHoldsTextAndFormulas()
        Dim scratch As Scratch = _sheet.Scratchies.AddRow()
        ' False stores a formula: 2 x 20 mm = 40 mm. SetB without the flag stores plain text,
        ' which reads back unquoted.
        scratch.SetA("Width*2", False)
        scratch.SetB("memo")
        Assert.Equal(40 * MM, scratch.GetAResult(), 6)
        Assert.Equal("memo", _sheet.Scratchies(0S).GetBFormula())
    End Sub

    <Fact>
    Public Sub Protection_LocksAreCellsOfTheShape()
        Dim p As Protection = _sheet.Protection
        p.SetLockTextEdit(True)
        Assert.True(p.GetLockTextEditResult())
        ' True is stored in the lock cell as 1, and locks that were never set read back as False.
        Assert.Equal(1, _shape.Cells("LockTextEdit").ResultIU)
        Assert.False(p.GetLockDeleteResult())
    End Sub

    <Fact>
    Public Sub Miscellaneous_CommentAndFlags()
        Dim misc As Miscellaneous = _sheet.Miscellaneous
        misc.SetComment("DH")
        misc.SetHideText(True)
        Assert.Equal("DH", misc.GetComment())
        Assert.True(misc.GetHideTextResult())
        ' A quote inside the text stays part of it.
        misc.SetComment("代打 ""DH""")
        ' Reading back the same text shows that embedded quotes survive the quoting done on write.
        Assert.Equal("代打 ""DH""", misc.GetComment())
    End Sub

    <Fact>
    Public Sub FillAndLine_FormatCells()
        _sheet.FillFormat.SetFillPattern(CByte(1))
        _sheet.FillFormat.SetFillForegnd("RGB(255,153,0)")
        _sheet.LineFormat.SetLineWeight(1.2, Visio.VisUnitCodes.visPoints)
        Assert.Equal(1, _sheet.FillFormat.GetFillPatternResult())
        Assert.Equal("RGB(255,153,0)", _shape.Cells("FillForegnd").Formula)
        Assert.Equal(1.2, _sheet.LineFormat.GetLineWeightResult(Visio.VisUnitCodes.visPoints), 6)
    End Sub

    <Fact>
    Public Sub CharacterAndTextBlock_SizesInPoints()
        _sheet.Character.SetSize(12, Visio.VisUnitCodes.visPoints)
        _sheet.TextBlockFormat.SetTopMargin(0)
        ' 12 pt is stored as 12/72 inch internally, and reads back as 12 when points are
        ' requested.
        Assert.Equal(12 / 72, _shape.Cells("Char.Size").ResultIU, 6)
        Assert.Equal(12, _sheet.Character.GetSizeResult(Visio.VisUnitCodes.visPoints), 6)
        Assert.Equal(0, _sheet.TextBlockFormat.GetTopMarginResult())
    End Sub

    <Fact>
    Public Sub TextFields_AddsAFieldAndReadsItsValue()
        Dim fields As TextFields = _sheet.TextFields
        ' The first field row is written with the text as a quoted formula, as the raw check on
        ' row 0 shows.
        fields.SetValue("DH")
        Assert.Equal("DH", fields.GetValueFormula())
        Assert.Equal("""DH""", _shape.CellsSRC(Visio.VisSectionIndices.visSectionTextField, 0, 0).Formula)
    End Sub

    <Fact>
    Public Sub TextTransform_AddsItsRow()
        Dim txt As TextTransform = _sheet.TextTransform
        txt.SetTxtAngle(90)
        Assert.Equal(90, txt.GetTxtAngleResult(), 6)
        ' Setting the angle creates the text transform row, so the cell now exists.
        Assert.NotEqual(0S, _shape.CellExistsU("TxtAngle", 0))
    End Sub

    <Fact>
    Public Sub Geometries_FlagsRowsAndSections()
        Dim geos As Geometries = _sheet.Geometries
        geos(0S).SetNoFill(True)
        Assert.True(geos(0S).GetNoFillResult())
        ' In geometry section 0 of the rectangle, row 2 has the X formula "Width", which gives 20
        ' mm. Changing the row type to MoveTo leaves that formula in place.
        Assert.Equal(20 * MM, geos(0S)(2S).GetXResult(), 6)
        geos(0S)(2S).SetRowType(Visio.VisRowTags.visTagMoveTo)
        Assert.Equal(Visio.VisRowTags.visTagMoveTo, geos(0S)(2S).GetRowType())
        Assert.Equal("Width", geos(0S)(2S).GetXFormula())
        ' AddItem appends a second geometry section, and DeleteItem(0) then removes the original
        ' one.
        geos.AddItem()
        Assert.Equal(2S, geos.Count())
        geos.DeleteItem(0)
        Assert.Equal(1S, geos.Count())
    End Sub

    <Fact>
    Public Sub GroupProperties_OnlyForGroups()
        ' A plain shape has no group properties, so the wrapper returns Nothing. After Group(), a
        ' ShapeSheet built on the new group does have them.
        Assert.Null(_sheet.GroupProperties())
        Dim group As New ShapeSheet(_shape.Group())
        group.GroupProperties.SetSelectMode(CByte(2))
        Assert.Equal(2, group.GroupProperties.GetSelectModeResult())
    End Sub

    <Fact>
    Public Sub Events_HoldTheDropFormula()
        _sheet.Events.SetEventDrop("RUNADDONWARGS(""QueueMarkerEvent"",""/cmd=DropBatter"")")
        Assert.Equal("RUNADDONWARGS(""QueueMarkerEvent"",""/cmd=DropBatter"")", _shape.Cells("EventDrop").Formula)
    End Sub

    <Fact>
    Public Sub OneDEndPoints_OnlyForOneDShapes()
        Assert.Null(_sheet.OneDEndPoints())
        ' Adding the 1D transform row gives the rectangle begin and end cells, so OneDEndPoints
        ' stops returning Nothing.
        _shape.AddRow(Visio.VisSectionIndices.visSectionObject, Visio.VisRowIndices.visRowXForm1D, 0)
        Dim ends As OneDEndPoints = _sheet.OneDEndPoints()
        ends.SetBeginX(5, Visio.VisUnitCodes.visMillimeters)
        ends.SetEndX("BeginX*2")
        ' EndX = BeginX*2 = 2 x 5 mm = 10 mm.
        Assert.Equal(10 * MM, ends.GetEndXResult(), 6)
    End Sub
End Class
