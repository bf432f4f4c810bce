Friend Class Globals
    ''' <summary>
    ''' Shared and Nothing until assigned; IsMasuShape and IsInningShape depend on it.
    ''' </summary>
    Friend Shared VisLib As Solrivel.visCommon.Vis.BaseCommon.MyVisioLib

End Class

''' <summary>
''' アドイン全体で共有する値。g_Settings、Globals2.g_Settings、G_Settings はすべてここを指す。
''' </summary>
Friend Module Globals2
    ''' <summary>
    ''' 最初の有効な図面を開いたときに読み込む設定(Connect)。それまでは Nothing。
    ''' </summary>
    Friend g_Settings As ViscoSettings
    ''' <summary>
    ''' True にするとマーカーイベント処理の最後に元に戻す履歴を消去する。
    ''' </summary>
    Friend g_NeedsPurgeUndo As Boolean
    ''' <summary>
    ''' 最後にマーカーイベントを受けた図面の User.ViscoVersion。
    ''' </summary>
    Friend g_DocVersion As String
End Module
