' Asks whether to stamp the current date and start time into the game info shape on a fixed named
' page, then announces the start of play whatever the answer.
Imports Visio = Microsoft.Office.Interop.Visio

Class PlayBallController
    Private _visDoc As Visio.Document
    Private _viscoDoc As ViscoDocument

    '====================================================
    '   Constructor
    '====================================================

    Sub New(doc As Visio.Document)
        _visDoc = doc
        _viscoDoc = New ViscoDocument(doc)
    End Sub

    '====================================================
    '   Public methods
    '====================================================

    Sub PlayBall()
        If MessageBox.Show("「試合情報」に現在の時刻と日付を設定しますか？", "Visco for Baseball", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim page As Visio.Page = _visDoc.Pages("先攻_1")
            Dim gameInfo As Visio.Shape = page.Shapes("GameInfo")
            gameInfo.Shapes("Kaisaibi").Cells("Prop.Row_1").FormulaForce = "DATEVALUE(""" & DateAndTime.Now.Date.ToString & """)"
            ' The time is written as a fraction of a day with seconds dropped: at 13:30 the
            ' TimeSpan is 13h30m, TotalDays is 0.5625 and the formula becomes DATETIME(0.5625).
            gameInfo.Shapes("StartTime").Cells("Prop.Row_1").FormulaForce = "DATETIME(" & _
                                                                            New TimeSpan(DateAndTime.Now.Hour, DateAndTime.Now.Minute, 0).TotalDays & ")"
        End If

        MessageBox.Show("プレイボール！", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
