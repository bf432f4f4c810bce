Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>The add-in started by the host on a score document: loading, ribbon, commands, old documents.</summary>
Public Class HostTests

    <Fact>
    Public Sub TemplateDocumentRegistersTheRibbonWithItsLabels()
        Using host As New AddinHost()
            Assert.Equal("Visco for Baseball", host.App.RibbonCaption)
            Assert.Same(host.App.ActiveDocument, host.App.RibbonDocument)
            Assert.Contains(host.Window.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)(),
                            Function(i) i.Text = "バージョン情報")

            ' Closing the score document must unregister the ribbon, so RibbonExtensibility
            ' becomes Nothing.
            host.Run("close")
            Assert.Null(host.App.RibbonExtensibility)
        End Using
    End Sub

    <Fact>
    Public Sub RibbonCommandReachesTheAddin()
        Using host As New AddinHost()
            host.Run("click バージョン情報")
            ' The expected version is read from the add-in assembly, so this test follows the
            ' build without edits.
            Assert.Equal("バージョン情報: Visco for Baseball バージョン " &
                         GetType(Solrivel.Visco.BaseballAddin.Connect).Assembly.GetName().Version.ToString(), host.Dialogs.Single())
        End Using
    End Sub

    <Fact>
    Public Sub OlderDocumentIsRefusedWithTheWarning()
        Dim file = TempFile(".vsdx")
        Using host As New AddinHost()
            ' FormulaForce writes the cell even if it is guarded; a version older than the
            ' add-in's makes the reopened document refused.
            host.App.ActiveDocument.DocumentSheet.CellsU("User.ViscoVersion").FormulaForce = """1.9.0"""
            host.Run("save """ & file & """")
            host.Run("close")
            host.Open(file)
            Assert.Null(host.App.RibbonExtensibility)
            Assert.StartsWith("Visco for Baseball: この図面は、古いバージョンの Visco for Baseball で作成されています。", host.Dialogs.Single())
        End Using
        ' The temp file is deleted only after the host has quit and let go of it.
        IO.File.Delete(file)
    End Sub
End Class
