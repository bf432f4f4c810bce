' Handles a play shape dropped onto a score cell: after the drop is removed and the cell
' activated, InputBatter turns the ball ID into play records for the current context, applied
' together.
Imports Solrivel.Visco.BaseballAddin.ViscoStencil
Imports Solrivel.Visco.Baseball
Imports System
Friend Class DroppedPlayController
    Inherits DroppedShapeController
    Private _ballId As BallIDs
    Public Sub New(ByVal ballDeadShape As Microsoft.Office.Interop.Visio.Shape, ByVal id As BallIDs)
        MyBase.New(ballDeadShape)
        Me._ballId = id
    End Sub
    Public Sub DropProc()
        Dim currentMasu As Masu = GetMasuAndDeleteDroppedShape()
        If currentMasu Is Nothing Then
            Exit Sub
        End If
        If Not ActivateMasuIfCan(currentMasu) Then
            Exit Sub
        End If
        currentMasu.Shape.Application.ActiveWindow.DeselectAll()

        Dim context As PlayContext = PlayContextHelper.GetPlayContext(currentMasu.Inning)
        Dim i As New InputController(context)
        Dim records As List(Of PlayRecord) = i.InputBatter(Me._ballId, Nothing)
        ' An empty list means no play was produced, so only activation and the shape deletion
        ' remain.
        If records.Count <= 0 Then
            Exit Sub
        End If
        PlayHelper.Operate(currentMasu.Inning, records, context, True, True)
    End Sub
End Class
