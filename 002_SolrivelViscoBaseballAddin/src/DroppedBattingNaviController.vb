' Handles a batting-navigation shape dropped onto a score cell by removing it, activating the cell
' if allowed and opening a navigation form for that cell's inning.
Imports Solrivel.Visco.BaseballAddin.ViscoStencil
Imports Solrivel.Visco.Baseball

Friend Class DroppedBattingNaviController
    Inherits DroppedShapeController
    Public Sub New(ByVal batterShape As Microsoft.Office.Interop.Visio.Shape)
        MyBase.New(batterShape)
    End Sub
    Public Sub DropProc(ByVal ctl As BattingNaviFormController)
        Dim currentMasu As Masu = GetMasuAndDeleteDroppedShape()
        If currentMasu Is Nothing Then
            Exit Sub
        End If
        If Not ActivateMasuIfCan(currentMasu) Then
            Exit Sub
        End If
        currentMasu.Shape.Application.ActiveWindow.DeselectAll()

        Dim inning As Inning = currentMasu.Inning
        ' With no controller the drop still activates the cell but opens no form.
        If ctl IsNot Nothing Then
            ctl.AddForm(inning)
        End If
    End Sub
End Class
