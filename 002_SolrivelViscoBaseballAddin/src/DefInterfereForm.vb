''' <summary>
''' 攻撃側の妨害(守備妨害)で妨害を受けた野手を選択するフォームクラスです。
''' </summary>
Friend Class DefInterfereForm

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        cboFielder.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' 選択された野手の守備位置(1:投手～9:右翼)。FieldPlayer と同じ番号。
    ''' </summary>
    Public ReadOnly Property FielderPos() As Integer
        Get
            Return cboFielder.SelectedIndex + 1
        End Get
    End Property

End Class
