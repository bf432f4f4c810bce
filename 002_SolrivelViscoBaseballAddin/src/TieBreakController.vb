' Starts tie-break entry for a score cell chosen either by selection or by dropping a shape onto
' it; both routes lead to TieBreakProc, which opens the tie-break dialog.
Imports Visio = Microsoft.Office.Interop.Visio

Class TieBreakController
    ''' <summary>
    ''' メニュークリックで実行できる処理
    ''' </summary>
    ''' <param name="selection"></param>
    ''' <remarks></remarks>
    Sub MenuProc(selection As Visio.Selection)
        Dim targetMasu As Masu = ViscoShapeHelper.GetMasuFromSelection(selection)
        If targetMasu IsNot Nothing Then
            TieBreakProc(targetMasu)
        Else
            MessageBox.Show("マスを選択して実行してください。", "タイブレーク", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' マスへのドロップによる実行
    ''' </summary>
    ''' <param name="shape"></param>
    ''' <remarks></remarks>
    Sub DropProc(shape As Visio.Shape)
        Dim targetMasu As Masu = ViscoShapeHelper.GetMasuIfShapeIsMasu(shape.ContainingShape)
        ' The dropped shape is deleted whether or not it landed inside a cell.
        shape.Delete()
        If targetMasu IsNot Nothing Then
            TieBreakProc(targetMasu)
        End If
    End Sub

    Sub TieBreakProc(targetMasu As Masu)
        Dim targetInning As Inning = targetMasu.Inning

        ' Any record other than a tie-break one blocks entry until the inning's score is deleted.
        If targetInning.RecordNumExcludeTieBreak > 0 Then
            MessageBox.Show("このイニングには既にスコアが入力されています。" & vbCrLf & "タイブレークを入力するには、イニングのスコアを削除してから行ってください。", "タイブレーク", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub

        Else
            targetMasu.Shape.Application.ActiveWindow.DeselectAll()
            targetInning.Clear(True)

            Dim activeSet As Boolean = False
            ' An inactive cell is made both the active and the start cell of the inning, and
            ' activeSet tells the form that this happened.
            If targetMasu.Active = False Then
                targetMasu.Active = True
                targetInning.ActiveMasuID = targetMasu.ID
                targetInning.StartMasuID = targetMasu.ID
                activeSet = True
            End If

            Using form As New TieBreakForm(targetMasu, activeSet)
                form.ShowDialog()
            End Using
        End If
    End Sub

End Class
