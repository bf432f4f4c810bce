''' <summary>
''' 製品名とアドインのバージョンを表示するフォームクラスです。
''' </summary>
Friend Class VersionInfoForm

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        lblProduct.Text = Constants.ProductName
        ' The version comes from the assembly that contains this form, that is the add-in itself.
        lblVersion.Text = "バージョン " & GetType(VersionInfoForm).Assembly.GetName().Version.ToString()
    End Sub

End Class
