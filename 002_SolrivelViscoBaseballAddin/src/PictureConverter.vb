''' <summary>
''' リボンの画像コールバック用に、アイコンを Office の IPictureDisp に変換する。
''' AxHost の保護されたメソッドを使うためだけの派生クラスで、インスタンスは作らない。
''' </summary>
Friend Class PictureConverter
    Inherits System.Windows.Forms.AxHost

    Private Sub New()
        MyBase.New(String.Empty)
    End Sub

    Public Shared Function IconToPictureDisp(ByVal icon As System.Drawing.Icon) As stdole.IPictureDisp
        Return CType(GetIPictureDispFromPicture(icon.ToBitmap()), stdole.IPictureDisp)
    End Function
End Class
