Imports Free_TvDB

'   the Options window opened from the main window, and its settings at work in the main window
Public Class Test_Options

    '   opens Options from the main window and returns it (its Load has run)
    Private Function Open_Options(ByVal my_Main As Form_Main) As Form_Config
        ' Reading the My.Forms backing field instead of the Form_Config property gets the window
        ' the click opened without creating a new instance when none exists.
        Raise(my_Main.PB_Config, "Click")
        Return UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_Config)
    End Function

    Private Function Languages(ByVal my_Config As Form_Config) As String()
        ' The items are returned as strings in list order, so they can be compared with an
        ' expected array.
        Return UI(Function() my_Config.CFG_CB_Language.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray)
    End Function

    '   the four proxy text boxes: read-only and grey, or editable and white
    Private Function Proxy_Fields_Locked(ByVal my_Config As Form_Config) As Boolean?
        ' Returns True when all four boxes are read-only and DarkGray and False when all are
        ' editable and White; any mix gives Nothing, which fails both Assert.True and
        ' Assert.False, so a half-applied lock is never taken for either state.
        Return UI(Function()
                      Dim my_Boxes = {my_Config.CFG_TB_Proxy, my_Config.CFG_TB_Proxy_Port, my_Config.CFG_TB_Proxy_User, my_Config.CFG_TB_Proxy_Password}
                      If my_Boxes.All(Function(b) b.ReadOnly And b.BackColor = Color.DarkGray) Then Return True
                      If my_Boxes.All(Function(b) Not b.ReadOnly And b.BackColor = Color.White) Then Return False
                      Return CType(Nothing, Boolean?)
                  End Function)
    End Function

    <Fact>
    Public Sub Options_Show_The_Language_List_And_Every_Stored_Setting()
        ' The log length before the window opens, so Substring(my_Mark) looks only at requests
        ' made from here on.
        Dim my_Mark = StandIn_Log().Length
        Dim my_Main = Fresh_Start("clipboardEpisodesMask=<%series>_<%season>x<%episode>" & vbLf & "clipboardEpisodesMaskSeparator=_" & vbLf &
                                  "backupDB=N" & vbLf & "backupDBweek=Y" & vbLf & "maxBackups=100" & vbLf & "showDBsize=N" & vbLf &
                                  "randomFanart=N" & vbLf & "autoUpdateSeries=N" & vbLf)
        ' The key is appended after start-up but before Options opens, so the window's Load sees
        ' it.
        File.AppendAllText(Data_Path() & "Config.ini", "autoEnableProxy=Y" & vbLf)
        Dim my_Config = Open_Options(my_Main)
        Assert.True(UI(Function() my_Config.Visible))

        ' the languages thetvdb (the stand-in) lists, sorted; the current one selected
        Assert.Contains("/languages.xml", StandIn_Log().Substring(my_Mark))
        ' The list is sorted by code; "en" is selected because it is the current language.
        Assert.Equal({"de - Deutsch", "en - English", "it - Italiano"}, Languages(my_Config))
        Assert.Equal("en - English", UI(Function() CStr(my_Config.CFG_CB_Language.SelectedItem)))
        Assert.True(UI(Function() my_Config.CFG_CB_Language.Enabled And my_Config.Label_Languages.ForeColor <> Color.Red))

        Assert.Equal("<%series>_<%season>x<%episode>", UI(Function() my_Config.CFG_TB_Mask.Text))
        ' The stored "_" maps to index 1; the mask test shows index 2 is ".".
        Assert.Equal(1, UI(Function() my_Config.CFG_CB_Separator.SelectedIndex))
        ' backupDB=N with backupDBweek=Y shows as the weekly box alone, not as disabled.
        Assert.True(UI(Function() my_Config.CFG_CK_Backup_Week.Checked And Not my_Config.CFG_CK_Backup_Startup.Checked And Not my_Config.CFG_CK_Backup_Disabled.Checked))
        Assert.Equal("100", UI(Function() my_Config.CFG_CB_Backup.Text))
        Assert.False(UI(Function() my_Config.CFG_CK_showDBsize.Checked Or my_Config.CFG_CK_RandomFanart.Checked Or my_Config.CFG_CK_AutoUpdate.Checked))
        Assert.True(UI(Function() my_Config.CFG_CK_AutoProxy.Checked And my_Config.CFG_CK_Proxy.Checked))
        Assert.Equal("127.0.0.1", UI(Function() my_Config.CFG_TB_Proxy.Text))
        Assert.Equal(StandIn_Port, UI(Function() my_Config.CFG_TB_Proxy_Port.Text))
        Assert.Equal("", UI(Function() my_Config.CFG_TB_Proxy_User.Text & my_Config.CFG_TB_Proxy_Password.Text))
        Assert.False(Proxy_Fields_Locked(my_Config))
        ' Cancel closes the window without saving anything.
        Raise(my_Config.CFG_PB_Cancel, "Click")
    End Sub

    <Fact>
    Public Sub Options_Save_Writes_Every_Setting_And_The_Main_Window_Follows()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        ' fan art of the series in the cache, then a new start shows four random ones
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0).Nodes(0))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Fanart)
        UI(Sub() my_Main.Close())
        ' The restart is needed because four random images are shown only from fan art already in
        ' the cache.
        my_Main = Start_Main()
        Assert.True(UI(Function() {my_Main.PB_RND_IMG_1, my_Main.PB_RND_IMG_2, my_Main.PB_RND_IMG_3, my_Main.PB_RND_IMG_4}.All(Function(p) p.Visible And p.Image IsNot Nothing)))
        ' showDBsize is on by default, so the title carries the series count and the size.
        Assert.Contains("(1 series / DB size [", UI(Function() my_Main.Text))

        Dim my_Config = Open_Options(my_Main)
        UI(Sub()
               my_Config.CFG_CB_Language.SelectedItem = "de - Deutsch"
               ' Index 1 rewrites the default mask with underscores, which the saved value below
               ' shows.
               my_Config.CFG_CB_Separator.SelectedIndex = 1
               my_Config.CFG_CK_Backup_Disabled.Checked = True
               my_Config.CFG_CB_Backup.SelectedItem = "5"
               my_Config.CFG_CK_showDBsize.Checked = False
               my_Config.CFG_CK_RandomFanart.Checked = False
               my_Config.CFG_CK_AutoUpdate.Checked = False
               ' The proxy user and password are typed as plain text here; they are checked in the
               ' file only in their stored form.
               my_Config.CFG_CK_AutoProxy.Checked = True
               my_Config.CFG_TB_Proxy_User.Text = "bob"
               my_Config.CFG_TB_Proxy_Password.Text = "s3cret"
           End Sub)
        ' closing the window saves
        UI(Sub() my_Config.Close())
        ' The window is disposed, so closing was not refused: a language is selected.
        Assert.True(UI(Function() my_Config.IsDisposed))
        Assert.Empty(MsgBox_Texts)
        Assert.Equal("de", Config_Value("seriesLanguage"))
        Assert.Equal("5", Config_Value("maxBackups"))
        ' The mask is saved as the separator rewrote it, with every space turned into "_".
        Assert.Equal("<%season>x<%episode>_<%series>_-_<%episodetitle>", Config_Value("clipboardEpisodesMask"))
        Assert.Equal("_", Config_Value("clipboardEpisodesMaskSeparator"))
        ' The disabled box writes N to both backup keys.
        Assert.Equal("N", Config_Value("backupDB"))
        Assert.Equal("N", Config_Value("backupDBweek"))
        Assert.Equal("N", Config_Value("showDBsize"))
        Assert.Equal("N", Config_Value("randomFanart"))
        Assert.Equal("N", Config_Value("autoUpdateSeries"))
        Assert.Equal("Y", Config_Value("autoEnableProxy"))
        Assert.Equal("Y", Config_Value("proxy"))
        Assert.Equal("127.0.0.1", Config_Value("proxyAddress"))
        Assert.Equal(StandIn_Port, Config_Value("proxyPort"))
        ' user and password are not stored as typed
        Assert.False(String.IsNullOrEmpty(Config_Value("proxyUser")))
        Assert.DoesNotContain("bob", Config_Value("proxyUser"))
        Assert.DoesNotContain("s3cret", Config_Value("proxyPassword"))

        ' the main window follows: no size in the title, no random fan art, searches in German
        Assert.Equal("Free TvDB v0.9.0", UI(Function() my_Main.Text))
        ' With randomFanart off the four images are both hidden and cleared, and the timer below
        ' stops.
        Assert.True(UI(Function() {my_Main.PB_RND_IMG_1, my_Main.PB_RND_IMG_2, my_Main.PB_RND_IMG_3, my_Main.PB_RND_IMG_4}.All(Function(p) Not p.Visible And p.Image Is Nothing)))
        Assert.False(UI(Function() my_Main.Timer_Fanart.Enabled))
        ' Only the search made after this mark is examined.
        Dim my_Mark = StandIn_Log().Length
        UI(Sub() my_Main.TB_SearchSeries.Text = "desert")
        Raise(my_Main.Button_GetData, "Click")
        ' The search carries language=de with no restart; the trailing space in the expected text
        ' ends the logged address, so "de" is not matched as the start of a longer value.
        Assert.Contains("GetSeries.php?seriesname=desert&language=de ", StandIn_Log().Substring(my_Mark))
        ' The sub-item Tag of each result holds the language it was found in.
        Assert.Contains("de", UI(Function() my_Main.ListView_SearchSeries.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.SubItems(1).Tag)).ToList))

        ' opened again: the saved values, the user and password readable; emptied they are removed
        my_Config = Open_Options(my_Main)
        Assert.Equal("de - Deutsch", UI(Function() CStr(my_Config.CFG_CB_Language.SelectedItem)))
        Assert.True(UI(Function() my_Config.CFG_CK_Backup_Disabled.Checked))
        Assert.Equal("5", UI(Function() my_Config.CFG_CB_Backup.Text))
        ' User and password come back decrypted into the boxes.
        Assert.Equal("bob", UI(Function() my_Config.CFG_TB_Proxy_User.Text))
        Assert.Equal("s3cret", UI(Function() my_Config.CFG_TB_Proxy_Password.Text))
        UI(Sub()
               my_Config.CFG_TB_Proxy_User.Text = ""
               my_Config.CFG_TB_Proxy_Password.Text = ""
               my_Config.CFG_CK_showDBsize.Checked = True
               my_Config.CFG_CK_Backup_Week.Checked = True
               my_Config.CFG_CK_RandomFanart.Checked = True
           End Sub)
        ' CFG_Label_Save saves as CFG_PB_Save does and closes the window.
        Raise(my_Config.CFG_Label_Save, "Click")
        Assert.True(UI(Function() my_Config.IsDisposed))
        ' Emptied fields remove their keys entirely: Config_Value gives Null, not "".
        Assert.Null(Config_Value("proxyUser"))
        Assert.Null(Config_Value("proxyPassword"))
        ' Disabled together with the weekly box checked stores backupDB=N and backupDBweek=Y.
        Assert.Equal("N", Config_Value("backupDB"))
        Assert.Equal("Y", Config_Value("backupDBweek"))
        Assert.Equal("Y", Config_Value("showDBsize"))
        Assert.Contains("(1 series / DB size [", UI(Function() my_Main.Text))
        ' random fan art on again: shown at once
        Assert.Equal("Y", Config_Value("randomFanart"))
        ' Turning random fan art back on shows the images at once and restarts the timer, with no
        ' new start needed.
        Assert.True(UI(Function() {my_Main.PB_RND_IMG_1, my_Main.PB_RND_IMG_2, my_Main.PB_RND_IMG_3, my_Main.PB_RND_IMG_4}.All(Function(p) p.Visible And p.Image IsNot Nothing)))
        Assert.True(UI(Function() my_Main.Timer_Fanart.Enabled))
    End Sub

    <Fact>
    Public Sub Options_Refuse_To_Save_Without_A_Language_And_Cancel_Keeps_The_Settings()
        Dim my_Main = Fresh_Start()
        ' A snapshot of the file, to prove below that neither the refused saves nor Cancel wrote
        ' anything.
        Dim my_Before = File.ReadAllText(Data_Path() & "Config.ini")
        Dim my_Config = Open_Options(my_Main)
        ' nothing stored yet: the defaults
        Assert.Equal("<%season>x<%episode> <%series> - <%episodetitle>", UI(Function() my_Config.CFG_TB_Mask.Text))
        Assert.Equal(0, UI(Function() my_Config.CFG_CB_Separator.SelectedIndex))
        Assert.True(UI(Function() my_Config.CFG_CK_Backup_Startup.Checked And Not my_Config.CFG_CK_Backup_Week.Checked))
        ' With no maxBackups stored the box shows 25.
        Assert.Equal("25", UI(Function() my_Config.CFG_CB_Backup.Text))
        Assert.True(UI(Function() my_Config.CFG_CK_showDBsize.Checked And my_Config.CFG_CK_RandomFanart.Checked And my_Config.CFG_CK_AutoUpdate.Checked))
        Assert.False(UI(Function() my_Config.CFG_CK_AutoProxy.Checked))

        ' no language: Save and closing both refuse, the window stays and nothing is written
        UI(Sub() my_Config.CFG_CB_Language.SelectedIndex = -1)
        ' Save and Close are both refused while no language is selected, each with the same
        ' message, and the window stays open.
        Raise(my_Config.CFG_PB_Save, "Click")
        UI(Sub() my_Config.Close())
        Assert.Equal({"Select a default language!", "Select a default language!"}, MsgBox_Texts)
        Assert.True(UI(Function() my_Config.Visible And Not my_Config.IsDisposed))
        Assert.Equal(my_Before, File.ReadAllText(Data_Path() & "Config.ini"))

        ' Cancel drops the changes
        UI(Sub()
               ' In the sorted list index 0 is "de - Deutsch", so the unchanged TVDB_Language
               ' after Cancel shows the choice was not applied.
               my_Config.CFG_CB_Language.SelectedIndex = 0
               my_Config.CFG_TB_Proxy_Port.Text = "1"
               my_Config.CFG_CK_RandomFanart.Checked = False
           End Sub)
        ' CFG_Label_Cancel closes the window like CFG_PB_Cancel, without saving.
        Raise(my_Config.CFG_Label_Cancel, "Click")
        Assert.True(UI(Function() my_Config.IsDisposed))
        Assert.Equal(my_Before, File.ReadAllText(Data_Path() & "Config.ini"))
        Assert.Equal("en", TVDB_Language)
    End Sub

    <Fact>
    Public Sub Options_Proxy_Fields_Proxy_Test_Update_Check_And_Language_Fallback()
        Dim my_Main = Fresh_Start()
        Dim my_Config = Open_Options(my_Main)

        ' "Use proxy" locks and unlocks the proxy fields
        UI(Sub() my_Config.CFG_CK_Proxy.Checked = False)
        ' Unchecking "Use proxy" locks and greys all four proxy boxes at once; checking it frees
        ' them again.
        Assert.True(Proxy_Fields_Locked(my_Config))
        UI(Sub() my_Config.CFG_CK_Proxy.Checked = True)
        Assert.False(Proxy_Fields_Locked(my_Config))

        ' the proxy test goes through the proxy in the fields (saved first)
        Dim my_Mark = StandIn_Log().Length
        Raise(my_Config.Button_VerifyProxy, "Click")
        Assert.Equal({"Proxy test successful!"}, MsgBox_Texts)
        Assert.Contains("GET http://www.google.com/ ", StandIn_Log().Substring(my_Mark))
        UI(Sub() my_Config.CFG_TB_Proxy_Port.Text = "1")
        Raise(my_Config.Button_VerifyProxy, "Click")
        ' After a failed test the button is enabled again and gets back its caption.
        Assert.Equal("Proxy test failed!", MsgBox_Texts.Last)
        Assert.True(UI(Function() my_Config.Button_VerifyProxy.Enabled And my_Config.Button_VerifyProxy.Text = "Verify proxy settings"))
        ' the update check through it cannot be done
        MsgBox_Texts.Clear()
        Raise(my_Config.Button_CFG_CK_Updates, "Click")
        ' With the proxy refusing, the update check ends in this message and nothing else.
        Assert.Equal({"Cannot check for software updates, verify the log."}, MsgBox_Texts)
        ' Cancel does not undo what the test saved
        Raise(my_Config.CFG_PB_Cancel, "Click")
        ' The port saved by the proxy test stays even though the window was cancelled.
        Assert.Equal("1", Config_Value("proxyPort"))

        ' no answer through that proxy: only English, and a red hint at the proxy
        my_Config = Open_Options(my_Main)
        ' When the language list cannot be fetched, English alone is offered and selected, and the
        ' label turns red to point at the proxy.
        Assert.Equal({"en - English"}, Languages(my_Config))
        Assert.Equal("en - English", UI(Function() CStr(my_Config.CFG_CB_Language.SelectedItem)))
        Assert.Equal("Error downloading languages. Configure your proxy.", UI(Function() my_Config.Label_Languages.Text))
        Assert.Equal(Color.Red, UI(Function() my_Config.Label_Languages.ForeColor))

        ' the right port saved: the proxy is used at once
        UI(Sub() my_Config.CFG_TB_Proxy_Port.Text = StandIn_Port)
        ' Saving the right port applies the proxy at once: the window opened next fetches all
        ' three languages again.
        Raise(my_Config.CFG_PB_Save, "Click")
        Assert.Equal(StandIn_Port, Config_Value("proxyPort"))
        my_Config = Open_Options(my_Main)
        Assert.Equal(3, Languages(my_Config).Length)

        ' checking for updates now: the stand-in's newest version is this one
        my_Mark = StandIn_Log().Length
        MsgBox_Texts.Clear()
        Raise(my_Config.Button_CFG_CK_Updates, "Click")
        ' The update check fetches /data/version.txt and compares it with PRG_Version.
        Assert.Contains("/data/version.txt", StandIn_Log().Substring(my_Mark))
        Assert.Equal({"You are using the latest version of Free TvDB (v0.9.0)."}, MsgBox_Texts)
        Assert.True(UI(Function() my_Config.Button_CFG_CK_Updates.Enabled And my_Config.Button_CFG_CK_Updates.Text = "Check now"))
        ' an older installed version is told of the newer one
        PRG_Version = "0.8.3"
        MsgBox_Texts.Clear()
        Try
            Raise(my_Config.Button_CFG_CK_Updates, "Click")
            ' An older PRG_Version gets the newer number in the message, followed by a blank line
            ' and the version in use.
            Assert.Equal({"A new version of Free TvDB is available: v0.9.0" & vbNewLine & vbNewLine & "You are using v0.8.3."}, MsgBox_Texts)
        Finally
            ' PRG_Version is restored in Finally so that later tests see 0.9.0 even if the check
            ' above fails.
            PRG_Version = "0.9.0"
        End Try
        Raise(my_Config.CFG_PB_Cancel, "Click")
    End Sub

    <Fact>
    Public Sub Options_Episode_Mask_Separator_Default_And_Help()
        Dim my_Main = Fresh_Start("clipboardEpisodesMask=<%series>" & vbLf)
        Dim my_Config = Open_Options(my_Main)
        Assert.Equal("<%series>", UI(Function() my_Config.CFG_TB_Mask.Text))
        Raise(my_Config.Button_Mask_Default, "Click")
        ' The default button brings back the standard mask, whose separator is a space.
        Assert.Equal("<%season>x<%episode> <%series> - <%episodetitle>", UI(Function() my_Config.CFG_TB_Mask.Text))
        ' the separator rewrites every space, underscore and dot
        UI(Sub() my_Config.CFG_CB_Separator.SelectedIndex = 2)
        ' Index 2 turns every space into a dot; the "x" between season and episode is not a
        ' separator and stays.
        Assert.Equal("<%season>x<%episode>.<%series>.-.<%episodetitle>", UI(Function() my_Config.CFG_TB_Mask.Text))
        UI(Sub() my_Config.CFG_CB_Separator.SelectedIndex = 1)
        ' Going from "." to "_" replaces the dots as well, not only spaces.
        Assert.Equal("<%season>x<%episode>_<%series>_-_<%episodetitle>", UI(Function() my_Config.CFG_TB_Mask.Text))
        UI(Sub() my_Config.CFG_CB_Separator.SelectedIndex = 0)
        Assert.Equal("<%season>x<%episode> <%series> - <%episodetitle>", UI(Function() my_Config.CFG_TB_Mask.Text))
        ' the help lists the four placeholders
        Raise(my_Config.Button_Mask_Help, "Click")
        ' The help is a single message with the four placeholders on separate lines.
        Assert.Equal({"<%series> - series name" & vbCrLf & "<%season> - season number" & vbCrLf & "<%episode> - episode number" & vbCrLf & "<%episodetitle> - episode title"}, MsgBox_Texts)

        ' saved with the dot, and shown so again
        UI(Sub() my_Config.CFG_CB_Separator.SelectedIndex = 2)
        ' The padding spaces are added after the separator change, and the saved mask has none, so
        ' Save trims them instead of turning them into dots.
        UI(Sub() my_Config.CFG_TB_Mask.Text = " " & my_Config.CFG_TB_Mask.Text & " ")
        Raise(my_Config.CFG_PB_Save, "Click")
        Assert.Equal("<%season>x<%episode>.<%series>.-.<%episodetitle>", Config_Value("clipboardEpisodesMask"))
        Assert.Equal(".", Config_Value("clipboardEpisodesMaskSeparator"))
        my_Config = Open_Options(my_Main)
        ' The stored "." brings the separator box back to index 2.
        Assert.Equal(2, UI(Function() my_Config.CFG_CB_Separator.SelectedIndex))
        Assert.Equal("<%season>x<%episode>.<%series>.-.<%episodetitle>", UI(Function() my_Config.CFG_TB_Mask.Text))
        Raise(my_Config.CFG_PB_Cancel, "Click")
    End Sub

End Class
