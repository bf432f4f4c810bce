' Opens an inning revision form from a selection or from a shape dropped onto a cell. MenuProc and
' DropProc find the inning, plus a cell's ID when there is one, and pass them to InningRevision.
' InningRevision rejects an inning whose StartMasuID is 0 and otherwise asks the form controller
' given at construction to add a form; without a cell, the batting order is Nothing.
Imports Solrivel.visCommon
Imports Solrivel.Visco.Baseball

Friend Class InningRevisionController

    Private _formController As InningRevisionFormController

    Public Sub New(ByVal formController As InningRevisionFormController)
        Me._formController = formController
    End Sub

    Public Sub MenuProc(ByVal selection As Microsoft.Office.Interop.Visio.Selection)

        Dim masu As Masu = ViscoShapeHelper.GetMasuFromSelection(selection)
        Dim inning As Inning = ViscoShapeHelper.GetInningFromSelection(selection)
        Dim noBattingOrder As Integer? = Nothing

        ' When the selection yields both a cell and an inning, the cell wins and its ID becomes
        ' the batting order.
        If Not masu Is Nothing Then
            InningRevision(masu.Inning, masu.ID)
        ElseIf Not inning Is Nothing Then
            InningRevision(inning, noBattingOrder)
        Else
            System.Windows.Forms.MessageBox.Show("マスまたはイニングを選択して実行してください。", "スコアの修正", _
                System.Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Information)
        End If

    End Sub

    Public Sub DropProc(ByVal shape As Microsoft.Office.Interop.Visio.Shape)

        ' The containing cell is looked up before the dropped shape is deleted, because
        ' ContainingShape cannot be read from a deleted shape; the dropped shape is removed even
        ' when it was not on a cell.
        Dim masu As Masu = ViscoShapeHelper.GetMasuIfShapeIsMasu(shape.ContainingShape)
        shape.Delete()
        If Not masu Is Nothing Then
            InningRevision(masu.Inning, masu.ID)
        End If

    End Sub

    Public Sub InningRevision(ByVal inning As Inning, ByVal battingOrder As Integer?)
        If inning.StartMasuID = 0 Then
            System.Windows.Forms.MessageBox.Show("このイニングにはスコアが入力されていません。", "スコアの修正", _
                System.Windows.Forms.MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If

        ' With no form controller, a scored inning is accepted and nothing more happens.
        If Not Me._formController Is Nothing Then
            Me._formController.AddForm(inning, battingOrder)
        End If
    End Sub

End Class
