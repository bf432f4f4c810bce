Imports Solrivel.Visco.Baseball

''' <summary>
''' 打球の落下点(外野の左右・前後)を選択するフォームクラスです。
''' </summary>
Friend Class DropPointForm

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' 各ボタンの落下点。並びは画面の配置(奥が上)と同じ。
        rabLeftOver.Tag = DropPoint.LeftOver
        rabOver.Tag = DropPoint.Over
        rabRightOver.Tag = DropPoint.RightOver
        rabLeft.Tag = DropPoint.Left
        rabCenter.Tag = DropPoint.Center
        rabRight.Tag = DropPoint.Right
        rabLeftFront.Tag = DropPoint.LeftFront
        rabFront.Tag = DropPoint.Front
        rabRightFront.Tag = DropPoint.RightFront
        ' rabCenter is checked after all the Tags are set, so the form opens with the centre
        ' selected.
        rabCenter.Checked = True
    End Sub

    ''' <summary>
    ''' 選択された落下点。閉じるボタンで閉じた場合も、その時点の選択(既定は中央)を返す。
    ''' </summary>
    Public ReadOnly Property DropPoint() As DropPoint
        Get
            ' Only radio buttons placed directly inside grpDropPoint are searched. A button placed
            ' elsewhere would never be found.
            For Each c As Control In grpDropPoint.Controls
                Dim rab As RadioButton = TryCast(c, RadioButton)
                If rab IsNot Nothing AndAlso rab.Checked Then
                    Return CType(rab.Tag, DropPoint)
                End If
            Next
            ' This is the fallback when no button in the group is checked. The qualified name
            ' Baseball.DropPoint is needed because the property itself is named DropPoint.
            Return Baseball.DropPoint.Center
        End Get
    End Property

End Class
