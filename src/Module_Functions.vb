Module Module_Functions

#Region "Module Public Variables"
    '
    '   URLS
    '
    Public PRG_Facebook_URL As String = "http://www.facebook.example/tvcatalog"     'Facebook page
    Public WEB_Site_Stats As String = "http://www.tvstats.example/stats.aspx"       'Statistics page
#End Region

#Region "Functions"
    '*
    '* Donate_Verify
    '* donation state kept by Donate_Check (True = donated)
    '*
    Public Function Donate_Verify() As Boolean
        Return PRG_Donate
    End Function
#End Region

End Module
