Imports Microsoft.Office.Interop
Imports Solrivel.visCommon
Imports Xunit

''' <summary>
''' 004's ShapeUtils: fill, text control handle, lock and unlock, name.
''' </summary>
Public Class ShapeUtilsTests
    ''' <summary>
    ''' Each test gets a fresh 20 mm x 10 mm rectangle.
    ''' </summary>
    Private ReadOnly _shape As Visio.Shape = NewShape()

    <Fact>
    Public Sub FillAll_ColoursTheGroupAndItsSubShapes()
        Dim group As Visio.Shape = _shape.Group()
        Dim color As New VisioUtils.RGBColorStruct With {.Red = 255, .Green = 0, .Blue = 128}
        ' FillAll is called on the group, but both the group and the rectangle inside it get the
        ' colour and FillPattern 1.
        Call New ShapeUtils(group).FillAll(color, 50)
        For Each s As Visio.Shape In New Visio.Shape() {group, _shape}
            Assert.Equal("RGB(255,0,128)", s.Cells("FillForegnd").Formula)
            Assert.Equal(1, s.Cells("FillPattern").ResultIU)
        Next
    End Sub

    <Fact>
    Public Sub ChangeStyle_SetsOnlyWhatItIsGiven()
        Dim group As Visio.Shape = _shape.Group()
        ' A red fill is set first, so the later ChangeStyle calls can be shown to leave the fill
        ' alone.
        Call New ShapeUtils(group).FillAll(New VisioUtils.RGBColorStruct With {.Red = 255}, 0)
        _shape.Cells("LineWeight").Formula = "2 pt"
        Dim utils As New ShapeUtils(group)
        utils.ChangeStyle(New VisioUtils.RGBColorStruct With {.Blue = 255})
        ' ChangeStyle on the group changes only the sub-shape's line colour. The 2 pt weight stays
        ' because no weight was passed.
        Assert.Equal({"RGB(0,0,255)", "2 pt", "RGB(255,0,0)"}, {"LineColor", "LineWeight", "FillForegnd"}.Select(Function(c) _shape.Cells(c).Formula))
        ' A weight of 5 is 1.2 pt; the fill still stays.
        utils.ChangeStyle(New VisioUtils.RGBColorStruct With {.Blue = 255}, 5)
        Assert.Equal(1.2, _shape.Cells("LineWeight").Result(Visio.VisUnitCodes.visPoints), 6)
        Assert.Equal("RGB(255,0,0)", _shape.Cells("FillForegnd").Formula)
    End Sub

    <Fact>
    Public Sub ControlHandleForText_GroupsTheShapeAndPinsTheTextToTheHandle()
        Dim utils As New ShapeUtils(_shape)
        Dim rowName As String = "TextPos"
        ' On an ungrouped shape, this call wraps the shape in a new group and returns the text
        ' shape. utils.Shape then refers to that group, not to the original rectangle.
        Dim text As Visio.Shape = utils.AddControlHandleForText(rowName)
        Dim group As Visio.Shape = utils.Shape
        Assert.Equal(Visio.VisShapeTypes.visTypeGroup, CType(group.Type, Visio.VisShapeTypes))
        Assert.Same(group, text.ContainingShape)
        Assert.True(utils.IsControlHandleExist())
        ' The text's PinX sits at half the group's width.
        Assert.Equal(group.Cells("Width").ResultIU * 0.5, text.Cells("PinX").ResultIU, 6)
        ' Removing the handle needs both the row name and the text shape. Afterwards only the
        ' original rectangle remains in the group.
        utils.RemoveControlsHandleForText(rowName, text)
        Assert.False(utils.IsControlHandleExist())
        Assert.Equal(1S, group.Shapes.Count)
    End Sub

    <Fact>
    Public Sub LockAndUnlock_SetEveryLockCell()
        Dim utils As New ShapeUtils(_shape)
        ' Lock(False) sets the move locks but leaves LockDelete at 0, while Lock() with no
        ' argument sets LockDelete too.
        utils.Lock(False)
        Assert.Equal(1, _shape.Cells("LockMoveX").ResultIU)
        Assert.Equal(0, _shape.Cells("LockDelete").ResultIU)
        utils.Lock()
        Assert.Equal(1, _shape.Cells("LockDelete").ResultIU)
        utils.Unlock()
        ' The sum is 0 only if Unlock cleared both cells.
        Assert.Equal(0, _shape.Cells("LockDelete").ResultIU + _shape.Cells("LockMoveX").ResultIU)
    End Sub

    <Fact>
    Public Sub SetName_NamesTheShape()
        Call New ShapeUtils(_shape).SetName("Order1")
        ' The name is checked by looking the shape up in its page's Shapes collection.
        Assert.Same(_shape, _shape.ContainingPage.Shapes("Order1"))
    End Sub
End Class
