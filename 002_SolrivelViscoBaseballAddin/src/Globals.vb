Friend Class Globals
    ''' <summary>
    ''' Shared and Nothing until assigned; IsMasuShape and IsInningShape depend on it.
    ''' </summary>
    Friend Shared VisLib As Global.Solrivel.visCommon.MyVisioLib

End Class
