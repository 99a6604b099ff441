Module Module_GA

#Region "Module Variables"
    '
    '   URLS
    '
    Private Const GA_StatsURL As String = "http://www.tvstats.example/track.aspx"   'statistics hits

#End Region 'module variables

#Region "functions"

    '   STATISTICS - failures are ignored
    '   -----------------------------------------

    'send an error event
    Public Sub GA_Report_ERR(ByVal my_Message As String)
        GA_Send("error", my_Message)
    End Sub

    'send the program start event
    Public Sub GA_Track_APP()
        GA_Send("start", "")
    End Sub

    'one statistics hit through WEB_Get
    Private Sub GA_Send(ByVal my_Event As String, ByVal my_Message As String)
        Try
            If my_Message Is Nothing Then my_Message = ""
            ' The answer ("OK") is not read; WEB_Get logs a failed hit.
            WEB_Get(GA_StatsURL & "?app=" & Uri.EscapeDataString(PRG_Name) & "&v=" & Uri.EscapeDataString(PRG_Version) & "&event=" & my_Event & "&msg=" & Uri.EscapeDataString(my_Message), False, False, False, False, False, False, "")
        Catch ex As Exception
        End Try
    End Sub

#End Region '   functions

End Module
