' Runs an inning's SlideLeft or SlideRight for a menu command, then queues the batter form to
' close and retotals the document. MenuProc acts only on a real inning whose StartMasuID is above
' 0. If SlideLeft returns False, MenuProc stops before the follow-up steps. SlideRight's outcome
' is not checked, and any other menu type skips sliding but still runs the follow-up steps.
Imports Solrivel.Visco.Baseball

Friend Class InningMenuController

    Private MyInning As Inning
    Private MyId As InningMenuType

    Public Sub New(ByVal inning As Inning, ByVal id As InningMenuType)
        Me.MyInning = inning
        Me.MyId = id
    End Sub

    Public Sub MenuProc()

        If Me.MyInning.IsInning() Then
            If Me.MyInning.StartMasuID > 0 Then
                Select Case Me.MyId
                    Case InningMenuType.SlideLeft
                        If Not Me.MyInning.SlideLeft Then
                            Exit Sub
                        End If
                    Case InningMenuType.SlideRight
                        Me.MyInning.SlideRight()
                End Select
                PlayHelper.QueueCloseBatterForm(Me.MyInning.Shape.Application)
                TotalHelper.TotalWhenReplay(Me.MyInning.Shape.Document)
            End If
        End If

    End Sub

End Class
