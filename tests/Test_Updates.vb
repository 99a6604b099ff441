Imports Free_TvDB

'   the update timer (update check, statistics, donation check)
Public Class Test_Updates

    <Fact>
    Public Sub Update_Timer_Checks_The_Version_Then_Sends_Statistics_And_Checks_Donation()
        Reset_Data()
        ' the donation state as a new run of the program has it
        PRG_Donate = False : PRG_Donate_Last_State = ""
        Dim my_From As Long = Log_Size("standin.log")
        Dim my_LogFrom As Long = Log_Size("FreeTvDB.log")
        Dim my_Main = Start_Main()

        ' at start: the executable check and the donation state
        Dim my_Log As String = Wait_Log("standin.log", my_From, "donate.aspx")
        Assert.Contains("GET http://www.tvcatalog-host.example/data/md5.txt?version=0.9.0 -> 200", my_Log)
        Assert.Contains("GET http://www.tvstats.example/donate.aspx?id=" & Uri.EscapeDataString(Environment.MachineName) & " -> 200", my_Log)
        Assert.Contains("executable check: no MD5 published for version 0.9.0", Read_Log("FreeTvDB.log", my_LogFrom))

        ' first tick (started by PRG_CheckUpdates): the update check, then a tick every 30 s
        Assert.True(UI(Function() my_Main.Timer_Update.Enabled))
        Assert.Contains("GET http://www.tvcatalog-host.example/data/version.txt -> 200", Wait_Log("standin.log", my_From, "version.txt"))
        Assert.True(Wait_For(Function() GLB_Timer_CK_onlyStats))
        Assert.Equal(30000, UI(Function() my_Main.Timer_Update.Interval))
        Assert.True(UI(Function() my_Main.Timer_Update.Enabled))
        Assert.Contains("software update: version 0.9.0 is up to date", Read_Log("FreeTvDB.log", my_LogFrom))
        Assert.DoesNotContain("track.aspx", Read_Log("standin.log", my_From))

        ' the next ticks (raised, not waited for): the statistics hit, the donation asked again, the timer stops
        my_From = Log_Size("standin.log")
        For my_I As Integer = 1 To 6
            If Not UI(Function() my_Main.Timer_Update.Enabled) Then Exit For
            Raise(my_Main.Timer_Update, "Tick")
        Next
        my_Log = Wait_Log("standin.log", my_From, "donate.aspx")
        Assert.Contains("GET http://www.tvstats.example/track.aspx?app=Free%20TvDB&v=0.9.0&event=start&msg= -> 200", my_Log)
        Assert.True(my_Log.IndexOf("track.aspx") < my_Log.IndexOf("donate.aspx"))
        Assert.DoesNotContain("version.txt", my_Log)
        Assert.False(UI(Function() my_Main.Timer_Update.Enabled))
        Assert.False(PRG_Donate)
        Assert.Equal("", PRG_Donate_Last_State)
    End Sub

End Class
