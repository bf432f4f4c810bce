Imports Microsoft.Office.Interop
Imports Solrivel.visCommon
Imports Xunit

''' <summary>
''' 004's MenuUtils builds a document's custom menus and toolbars.
''' </summary>
Public Class MenuUtilsTests
    ''' <summary>
    ''' Each test gets its own Visio application and blank document, so menus and toolbars built in
    ''' one test cannot show up in another.
    ''' </summary>
    Private ReadOnly _app As New Visio.Application()
    Private ReadOnly _doc As Visio.Document = _app.Documents.Add("")

    <Fact>
    Public Sub CustomMenu_AddsTopMenuWithItemToTheDocumentOrTheApplication()
        Dim utils As New MenuUtils(_app, _doc)
        ' StartCreateCustomMenu and EndCreateCustomMenu bracket the edit. By default the finished
        ' menus land in the document's CustomMenus, as the reads below show.
        utils.StartCreateCustomMenu()
        Dim top As Visio.Menu = utils.AddTopMenu("Visco")
        utils.AddChildMenu(top.MenuItems, "試合情報入力", "試合情報入力", "Visco", "/cmd=InputGameInfo")
        ' Asking for a caption that has no top menu gives -1.
        Assert.Equal(-1, utils.GetTopMenuIndex("なし"))
        utils.EndCreateCustomMenu()

        Dim menus As Visio.Menus = _doc.CustomMenus.MenuSets.ItemAtID(Visio.VisUIObjSets.visUIObjSetDrawing).Menus
        ' The new top menu is appended last in the drawing-window menu set, and its child item
        ' carries the add-on arguments.
        Dim visco As Visio.Menu = menus(menus.Count - 1)
        Assert.Equal("Visco", visco.Caption)
        Assert.Equal("/cmd=InputGameInfo", visco.MenuItems(0).AddOnArgs)
        ' The first menu that was already there stays enabled after the custom menu is added.
        Assert.True(menus(0).Enabled)

        ' without a document the application's menus are edited
        utils = New MenuUtils(_app, Nothing)
        utils.StartCreateCustomMenu()
        utils.AddTopMenu("Visco")
        ' With Nothing as the document, passing eMenuSetKind.Application sends the menus to
        ' _app.CustomMenus instead.
        utils.EndCreateCustomMenu(MenuUtils.eMenuSetKind.Application)
        menus = _app.CustomMenus.MenuSets.ItemAtID(Visio.VisUIObjSets.visUIObjSetDrawing).Menus
        Assert.Equal("Visco", menus(menus.Count - 1).Caption)
    End Sub

    <Fact>
    Public Sub CustomToolbar_AddsOneButtonPerAddOnCommand()
        Dim utils As New MenuUtils(_app, _doc)
        utils.CreateCustomToolbar("Visco", "集計", "Visco", "/cmd=Totaling", 5)
        ' The identical second call must not add a second button: the toolbar still holds exactly
        ' one item for the same command.
        utils.CreateCustomToolbar("Visco", "集計", "Visco", "/cmd=Totaling", 5)

        Dim bars As Visio.Toolbars = _doc.CustomToolbars.ToolbarSets.ItemAtID(Visio.VisUIObjSets.visUIObjSetDrawing).Toolbars
        Dim bar As Visio.Toolbar = bars(bars.Count - 1)
        Assert.Equal("Visco", bar.Caption)
        Assert.Equal(1, bar.ToolbarItems.Count)
        ' The last argument of CreateCustomToolbar becomes the button's FaceID.
        Assert.Equal(5, bar.ToolbarItems(0).FaceID)
        Assert.True(bar.ToolbarItems(0).Enabled)
    End Sub
End Class
