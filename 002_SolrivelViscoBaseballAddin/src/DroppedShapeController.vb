' Base for drop handlers: finds the score cell containing the dropped stencil shape, deletes that
' shape, and decides whether the cell can take input by becoming the inning's active cell.
' Activation may ask the user to move the red frame or remove a recorded game set, and returns
' False whenever input must not proceed.
Imports System.Windows.Forms
Imports Solrivel.Visco.BaseballAddin.ViscoStencil
Imports Solrivel.Visco.Baseball

Friend Class DroppedShapeController
    Private _droppedShape As Microsoft.Office.Interop.Visio.Shape
    Public Sub New(ByVal shape As Microsoft.Office.Interop.Visio.Shape)
        _droppedShape = shape
    End Sub
    Protected Function GetMasuAndDeleteDroppedShape() As Masu
        ' The containing shape is read before Delete; the dropped shape is deleted even when it
        ' did not land on a cell, and Nothing is then returned.
        Dim currentMasu As Masu = ViscoShapeHelper.GetMasuIfShapeIsMasu(_droppedShape.ContainingShape)
        _droppedShape.Delete()
        Return currentMasu
    End Function
    Protected Function ActivateMasuIfCan(ByVal masu As Masu) As Boolean
        If masu.Active Then
            'すでにアクティブな場合は、何もしない
            Return True
        End If
        ' StartMasuID 0 means no cell in this inning has started yet, so the drop cell can become
        ' the start directly.
        If masu.Inning.StartMasuID = 0 Then
            If Me.IsPlayableThinkGameSet(masu) Then
                Me.ActivateMasu(masu)
                Return True
            End If
        Else
            '他のマスに現在の打者が立っている場合は、何もできない。
            If masu.Inning.IsEnd() Then
                'リムーブされてしまった場合などなど
                '   例）パスボール連発で最終打者がリムーブされて出られなくなった。
                '   （パスボールを取り消してまたストライクを入れれば打てるようになるけど
                MessageBox.Show("このイニングは終了しています。" & vbCrLf & "現在このマスにはドロップできません。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf masu.Inning.RecordNum = 0 Then
                ' Only an inning with no records can have its frame moved; Clear(True) resets it
                ' before activation, and navigation forms are queued to refresh.
                If Me.IsPlayableThinkGameSet(masu) Then
                    'その上に実績のないマスの場合は、赤枠を移すことを提案
                    If MessageBox.Show("他の打者が打席に立っています。" & vbCrLf & _
                        "ドロップした場所に赤枠の位置を変更しますか？", "Visco for Baseball", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                        masu.Inning.Clear(True)
                        Me.ActivateMasu(masu)

                        PlayHelper.QueueRefreshBatterForm(masu.Shape.Application)

                        Return True
                    End If
                End If
            Else
                'その上に実績のあるマスの場合は、赤枠を移すことはできない旨を伝達
                MessageBox.Show("他の打者が打席に立っています。" & vbCrLf & "現在このマスにはドロップできません。", "Visco for Baseball", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' 渡されたマスに初期状態の赤枠をセットする。
    ''' </summary>
    ''' <param name="masu">赤枠をセットするマス</param>
    Protected Sub ActivateMasu(ByVal masu As Masu)
        ' Start and active cell IDs both point at this cell so input begins here.
        masu.Active = True
        masu.Inning.StartMasuID = masu.ID
        masu.Inning.ActiveMasuID = masu.ID
    End Sub
    ''' <summary>
    ''' ゲームセット済なら、その後の入力ができないように出来る場合はできない。
    ''' </summary>
    ''' <param name="masu">現在入力を試みているマス</param>
    Private Function IsPlayableThinkGameSet(ByVal masu As Masu) As Boolean
        Dim vd As New ViscoDocument(masu.Shape.Document)
        Dim isi As InningInfo = vd.GetGameSetInningInfo
        If isi Is Nothing Then
            Return True
        End If
        ' Compare <= 0 lets cells in the game-set inning or earlier accept input; for a later
        ' inning this returns False even after the user deletes the game set, so the drop must be
        ' repeated.
        If masu.Inning.InningInfo.Compare(isi) <= 0 Then
            Return True
        End If
        If MessageBox.Show(String.Format("{0}に既にゲームセットが入力されています。{1}対象イニングからゲームセットを削除しますか？", isi.Desctiption, vbLf), "Visco for Baseball", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            Dim cont As New GameSetController(masu.Shape.Document)
            cont.DeleteGameSet(isi.Inning)
        End If
        Return False
    End Function
End Class
