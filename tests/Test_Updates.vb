Imports Free_TvDB

'   the update timer (update check, statistics, donation check) and the Options' update check and proxy test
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

    <Fact>
    Public Sub Options_Test_The_Proxy_And_Check_For_Updates()
        Dim my_Main = Fresh_Start()
        Raise(my_Main.PB_Config, "Click")
        Dim my_Config As Form_Config = UI(Function() Free_TvDB.My.MyProject.Forms.Form_Config)
        Try
            ' a proxy where nothing listens: the settings are saved first, the test fails
            UI(Sub() my_Config.CFG_TB_Proxy_Port.Text = "1")
            MsgBox_Texts.Clear()
            Raise(my_Config.Button_VerifyProxy, "Click")
            Assert.Equal({"Proxy test failed!"}, MsgBox_Texts)
            Assert.Contains("proxyPort=1" & vbLf, File.ReadAllText(Data_Path() & "Config.ini").Replace(vbCr, ""))
            Assert.Equal("Verify proxy settings", UI(Function() my_Config.Button_VerifyProxy.Text))

            ' the update check through it cannot be done
            MsgBox_Texts.Clear()
            Raise(my_Config.Button_CFG_CK_Updates, "Click")
            Assert.Equal({"Cannot check for software updates, verify the log."}, MsgBox_Texts)

            ' the stand-in as proxy, its address written with the scheme: google answers
            UI(Sub()
                   my_Config.CFG_TB_Proxy.Text = "http://127.0.0.1"
                   my_Config.CFG_TB_Proxy_Port.Text = StandIn_Port
               End Sub)
            MsgBox_Texts.Clear()
            Dim my_From As Long = Log_Size("standin.log")
            Raise(my_Config.Button_VerifyProxy, "Click")
            Assert.Equal({"Proxy test successful!"}, MsgBox_Texts)
            Assert.Contains("GET http://www.google.com/ -> 200", Wait_Log("standin.log", my_From, "www.google.com"))

            ' check for updates: the installed version is the newest
            MsgBox_Texts.Clear()
            my_From = Log_Size("standin.log")
            Raise(my_Config.Button_CFG_CK_Updates, "Click")
            Assert.Equal({"You are using the latest version of Free TvDB (v0.9.0)."}, MsgBox_Texts)
            Assert.Contains("GET http://www.tvcatalog-host.example/data/version.txt -> 200", Wait_Log("standin.log", my_From, "version.txt"))
            Assert.Equal("Check now", UI(Function() my_Config.Button_CFG_CK_Updates.Text))
            Assert.True(UI(Function() my_Config.Button_CFG_CK_Updates.Enabled))

            ' an older installed version is told of the newer one
            PRG_Version = "0.8.3"
            MsgBox_Texts.Clear()
            Raise(my_Config.Button_CFG_CK_Updates, "Click")
            Assert.Equal({"A new version of Free TvDB is available: v0.9.0" & vbNewLine & vbNewLine & "You are using v0.8.3."}, MsgBox_Texts)
        Finally
            PRG_Version = "0.9.0"
            Raise(my_Config.CFG_PB_Cancel, "Click")
        End Try
    End Sub

End Class
