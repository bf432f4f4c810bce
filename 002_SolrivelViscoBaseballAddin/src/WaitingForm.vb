''' <summary>
''' 集計の間だけ表示する待機中のフォームクラスです。呼び出し元が Show、Refresh、Dispose します。
''' </summary>
Friend Class WaitingForm

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

End Class
