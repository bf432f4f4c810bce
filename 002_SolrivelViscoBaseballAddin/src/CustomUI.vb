' Registers and unregisters a ribbon for each Visio document, keeping the ribbon object in a
' dictionary keyed by document so CustomUIStop can find what CustomUIStart registered. Start
' checks the dictionary, builds a ViscoRibbon for application versions 14 and later, and registers
' it for drawing mode. Stop casts the stored entry back and unregisters it. On older versions
' neither call changes anything: nothing is stored, so Stop returns early.
Option Explicit On
Option Strict On
Imports Microsoft.Office.Interop

''' <summary>
''' VisioソリューションのRibbonを制御するクラス
''' </summary>
''' <remarks>
''' </remarks>
Friend Class CustomUI

    ''' <summary>
    ''' Holds only documents whose ribbon was registered; CustomUIStart adds entries and
    ''' CustomUIStop removes them.
    ''' </summary>
    Private mDocumentMenuObjects As Generic.Dictionary(Of Visio.Document, Object)

    Friend Sub New()
        mDocumentMenuObjects = New Generic.Dictionary(Of Visio.Document, Object)()
    End Sub

    ''' <summary>
    ''' リボンメニューの制御
    ''' </summary>
    ''' <param name="targetDocument">操作中のVisio図面</param>
    Friend Sub CustomUIStart(ByVal targetDocument As Visio.Document)
        ' A second start for the same document returns here, so this method never registers a
        ' ribbon twice for one document.
        If mDocumentMenuObjects.ContainsKey(targetDocument) Then
            Exit Sub
        End If

        Dim vis_app As Visio.Application = targetDocument.Application

        Dim vis_ver As Integer = CInt(vis_app.Version)
        ' Visio2010以降は、リボンXUIに切換
        If vis_ver >= 14 Then
            Dim vis_ribbon As Object = loadRibbon(vis_app)

            vis_app.RegisterRibbonX(vis_ribbon, targetDocument, Visio.VisRibbonXModes.visRXModeDrawing, "Visco for Baseball")

            mDocumentMenuObjects.Add(targetDocument, vis_ribbon)
        End If
        Return
    End Sub

    Friend Sub CustomUIStop(ByVal targetDocument As Visio.Document)
        If Not mDocumentMenuObjects.ContainsKey(targetDocument) Then
            Exit Sub
        End If

        Dim vis_app As Visio.Application = targetDocument.Application

        Dim vis_ver As Integer = CInt(vis_app.Version)
        ' Visio2010以降は、リボンXUIに切換
        If vis_ver >= 14 Then
            ' The cast holds because the stored value always comes from loadRibbon.
            Dim vis_ribbon As ViscoRibbon = CType(mDocumentMenuObjects(targetDocument), ViscoRibbon)

            vis_app.UnregisterRibbonX(vis_ribbon, targetDocument)

            mDocumentMenuObjects.Remove(targetDocument)
        End If

        Return
    End Sub

    Private Function loadRibbon(ByVal visApp As Visio.Application) As ViscoRibbon
        Return New ViscoRibbon(visApp)
    End Function

End Class
