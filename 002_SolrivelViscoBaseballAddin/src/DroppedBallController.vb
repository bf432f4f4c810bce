' Handles a ball-count stencil shape dropped onto a score cell: the dropped shape is removed, the
' cell becomes active if the rules allow, and one ball-count record for the configured ball ID is
' applied to the inning.
Imports Solrivel.Visco.BaseballAddin.ViscoStencil
Imports Solrivel.Visco.Baseball
Imports System
Friend Class DroppedBallController
    Inherits DroppedShapeController
    Private _ballId As BallIDs
    Public Sub New(ByVal ballCountShape As Microsoft.Office.Interop.Visio.Shape, ByVal id As BallIDs)
        MyBase.New(ballCountShape)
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

        Dim records As New List(Of PlayRecord)
        Dim i As New InputController(context)
        ' InputBatterBallCount may return no record; AddIfNotNull then leaves the list empty and
        ' nothing is applied.
        Dim rec As PlayRecord = i.InputBatterBallCount(Me._ballId)
        records.AddIfNotNull(rec)
        If records.Count <= 0 Then
            Exit Sub
        End If
        PlayHelper.Operate(currentMasu.Inning, records, context, True, True)

    End Sub
End Class
