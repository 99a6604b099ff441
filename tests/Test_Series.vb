Imports Free_TvDB

'   the mirror at start, searching thetvdb (the stand-in) by name or by folder, the preview, adding series, going back online
Public Class Test_Series
    Implements IClassFixture(Of Test_Series.Started_Window)

    '   one started window for the tests that search (the tests that need a start of their own make it)
    Public Class Started_Window
        ''' <summary>
        ''' Each test class gets one fixture instance, so the library is emptied and the window
        ''' started once for the whole class rather than once per test.
        ''' </summary>
        Public Sub New()
            ' Starts from empty data, so the search tests see only what the server answers and no
            ' series added by other classes.
            Fresh_Start()
        End Sub
    End Class

    ''' <summary>
    ''' Taking the fixture is what makes xUnit build it before the first test; the tests then reach
    ''' the window through Main_Window, or start their own.
    ''' </summary>
    Public Sub New(ByVal my_Window As Started_Window)
    End Sub

    '   the result list as "id|language|name"
    Private Function Result_Rows(ByVal my_Main As Form_Main) As String()
        ' The language comes from the Tag of the second column, not from its text, and the name
        ' from the third column, giving rows such as "70001|en|Harbor Lights".
        Return UI(Function() my_Main.ListView_SearchSeries.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & CStr(i.SubItems(1).Tag) & "|" & i.SubItems(2).Text).ToArray)
    End Function

    '   types a name and presses the search button
    Private Function Search(ByVal my_Main As Form_Main, ByVal my_Name As String) As String()
        ' Setting the text on the UI thread and then raising Click runs the same handler a typed
        ' search would.
        UI(Sub() my_Main.TB_SearchSeries.Text = my_Name)
        Raise(my_Main.Button_GetData, "Click")
        Return Result_Rows(my_Main)
    End Function

    Private Function Box_Texts() As List(Of String)
        ' The list is copied on the UI thread, so later message boxes do not change what the
        ' caller asserts on.
        Return UI(Function() MsgBox_Texts.ToList)
    End Function

    <Fact>
    Public Sub Search_And_Add_Writes_The_Series_Files_And_The_Tree()
        ' A fresh start of its own, so the three series files and the single tree entry can only
        ' come from this add.
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001.xml"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001-banners.xml"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001-actors.xml"))
        ' The library database is opened from disk, so the check holds for what was written and
        ' not only for what the window holds in memory.
        Dim my_DB As New Class_XMLDB(Data_Path() & "DB_Data/TvSeriesDB.xml")
        my_DB.DB_Open("", "")
        ' The id query must find the added series; the result length is compared as it stands.
        Assert.True(my_DB.RS_Search("id='70001'"))
        Assert.Equal(2, my_DB.RS_SearchResult.Length)
        ' The first top node is the category and the series hangs under it.
        Assert.Equal("TV Series", UI(Function() my_Main.TreeView_TV.Nodes(0).Text))
        Assert.Contains("Harbor Lights", UI(Function() my_Main.TreeView_TV.Nodes(0).Nodes(0).Text))
    End Sub

    <Fact>
    Public Sub Start_Picks_The_Mirror_And_Saves_It()
        ' Reset_Data clears the stored mirror, so the start below has to ask for one.
        Reset_Data()
        ' Only log lines written after this mark belong to this start.
        Dim my_Mark As Integer = StandIn_Log().Length
        ' The day is built from year, month and day joined as numbers, with no zero padding, the
        ' same way it is compared below.
        Dim my_Day As String = Now.Year & Now.Month & Now.Day
        Dim my_Main = Start_Main()
        Dim my_Config() As String = File.ReadAllLines(Data_Path() & "Config.ini")
        Assert.Contains("mirrorURL=http://www.thetvdb.com", my_Config)
        ' The day is taken both before the start and at the assert, so a start that crosses
        ' midnight still matches one of the two.
        Assert.Contains(my_Config, Function(l) l = "mirrorsLastUpdate=" & my_Day Or l = "mirrorsLastUpdate=" & Now.Year & Now.Month & Now.Day)
        Assert.Contains("GET http://www.thetvdb.com/api/YOUR_TVDB_API_KEY/mirrors.xml -> 200", StandIn_Log().Substring(my_Mark))
        Assert.False(PRG_OFFLINE_Mode)
        Assert.False(UI(Function() my_Main.Label_Offline.Visible))
    End Sub

    <Fact>
    Public Sub Search_By_Name_Lists_The_Matches_Or_Says_Why_Not()
        ' Uses the class's shared window, whose library stays empty.
        Dim my_Main = Main_Window()
        UI(Sub() MsgBox_Texts.Clear())
        Assert.Equal({"70001|en|Harbor Lights", "70002|en|Harbor Patrol"}, Search(my_Main, "harbor"))
        Assert.Empty(Box_Texts)

        ' A name the server knows nothing about gives an empty list and one message box.
        Assert.Empty(Search(my_Main, "Moon Ferry"))
        Assert.Equal({"No series found, please refine your search."}, Box_Texts.ToArray)

        ' spaces only: nothing is asked of the server
        UI(Sub() MsgBox_Texts.Clear())
        ' The mark lets the assert below look only at requests made by the blank search.
        Dim my_Mark As Integer = StandIn_Log().Length
        Search(my_Main, "   ")
        Assert.Equal({"Insert a series to search!"}, Box_Texts.ToArray)
        ' The spaces are cleared from the box as well.
        Assert.Equal("", UI(Function() my_Main.TB_SearchSeries.Text))
        Assert.DoesNotContain("GetSeries.php", StandIn_Log().Substring(my_Mark))
    End Sub

    <Fact>
    Public Sub Scan_Folder_Searches_Each_Series_Folder_Name_Once()
        ' The folders go under a unique temporary root, so no earlier run's folders are counted.
        Dim my_Main = Main_Window()
        Dim my_Root As String = Path.Combine(Path.GetTempPath, "scan" & Guid.NewGuid.ToString("N"))
        ' Harbor.Lights with two season folders inside it, plus Desert.Line.S10: four folders in
        ' all under the root, which the count message below reports.
        Directory.CreateDirectory(Path.Combine(my_Root, "Harbor.Lights", "Harbor.Lights.S01"))
        Directory.CreateDirectory(Path.Combine(my_Root, "Harbor.Lights", "Harbor_Lights_s02"))
        Directory.CreateDirectory(Path.Combine(my_Root, "Desert.Line.S10"))
        Try
            UI(Sub()
                   MsgBox_Texts.Clear()
                   my_Main.ListView_SearchSeries.Items.Clear()
                   my_Main.FolderBrowserDialog_TV.SelectedPath = my_Root
               End Sub)
            ' Left empty unless the handler ran, so the later NotEqual proves the folder dialog
            ' was shown.
            Dim my_Dialog As String = ""
            ' the folder dialog (each time): the folder is already chosen, the user presses OK
            Dialog_Handler = Function(my_Form)
                                 my_Dialog = my_Form.GetType.FullName
                                 my_Form.DialogResult = DialogResult.OK
                                 Return False
                             End Function
            Dim my_Mark As Integer = StandIn_Log().Length
            ' No to the count: nothing is searched
            MsgBox_Answers.Enqueue(DialogResult.No)
            ' The count question gets the queued No, so the scan stops before any search.
            Raise(my_Main.PB_ScanDir, "Click")
            Assert.NotEqual("", my_Dialog)
            Assert.Empty(Result_Rows(my_Main))
            Assert.DoesNotContain("GetSeries.php", StandIn_Log().Substring(my_Mark))
            MsgBox_Texts.Clear()
            ' No answer is queued this time, so the question is let through and the scan goes on.
            Raise(my_Main.PB_ScanDir, "Click")
            Assert.Equal("Total directories found: 4" & vbCrLf & vbCrLf & "Are you sure do you want to continue?", Box_Texts.Single)
            ' Sorted, because the order of the results follows the order the folders were searched
            ' in.
            Assert.Equal({"70001|en|Harbor Lights", "70003|en|Desert Line"}, Result_Rows(my_Main).OrderBy(Function(r) r).ToArray)
            Assert.True(UI(Function() my_Main.TabControl_Tv.SelectedTab Is my_Main.TabPage_AddSeries))
            Dim my_Searches = StandIn_Log().Substring(my_Mark).Split(CChar(vbLf)).Where(Function(l) l.Contains("GetSeries.php")).ToArray
            ' Four folders, but only two searches: the season folders and their series folder come
            ' to the same name.
            Assert.Equal(2, my_Searches.Length)
        Finally
            ' Cleared so that later tests' dialogs are not answered by this handler.
            Dialog_Handler = Nothing
            Directory.Delete(my_Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Preview_Shows_The_Overview_And_The_Banner()
        Dim my_Main = Main_Window()
        ' The banner is deleted first, so finding it afterwards proves the preview downloaded it.
        Dim my_Banner As String = Data_Path() & "DB_Data/images/graphical/70001-g1.jpg"
        If File.Exists(my_Banner) Then File.Delete(my_Banner)
        Search(my_Main, "harbor")
        ' The mark is taken after the search, so only requests made by the preview are checked.
        Dim my_Mark As Integer = StandIn_Log().Length
        UI(Sub() my_Main.ListView_SearchSeries.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "70001").Selected = True)
        Raise(my_Main.ListView_SearchSeries, "Click")
        Assert.StartsWith("A lighthouse keeper's daughter returns", UI(Function() my_Main.TB_SearchOverview.Text))
        Assert.True(File.Exists(my_Banner))
        Assert.EndsWith("70001-g1.jpg", UI(Function() CStr(my_Main.PB_SearchBanner.Tag)))
        ' The banner must be a loaded picture, not the image of PB_DWL_Banners or PB_NOT_Banners.
        Assert.True(UI(Function() my_Main.PB_SearchBanner.Image IsNot Nothing And my_Main.PB_SearchBanner.Image IsNot my_Main.PB_DWL_Banners.Image And my_Main.PB_SearchBanner.Image IsNot my_Main.PB_NOT_Banners.Image))
        Assert.Contains("GET http://www.thetvdb.com/banners/graphical/70001-g1.jpg -> 200", StandIn_Log().Substring(my_Mark))
    End Sub

    <Fact>
    Public Sub Back_Online_From_The_Offline_Label_Allows_A_Search_Again()
        ' The shared window; the finally block puts the process back online for the tests after
        ' this one.
        Dim my_Main = Main_Window()
        Try
            ' as a failed download leaves the program
            UI(Sub() Offline_Mode(True))
            ' Switching to offline mode also shows the label.
            Assert.True(UI(Function() my_Main.Label_Offline.Visible))
            UI(Sub()
                   MsgBox_Texts.Clear()
                   my_Main.ListView_SearchSeries.Items.Clear()
               End Sub)
            ' While offline the search returns no rows and shows a single message.
            Assert.Empty(Search(my_Main, "desert"))
            Assert.Contains("offline mode", Box_Texts.Single)

            ' A click on the label is the only step between the two searches, so it alone has to
            ' bring the program back online.
            Raise(my_Main.Label_Offline, "Click")
            Assert.False(PRG_OFFLINE_Mode)
            Assert.False(UI(Function() my_Main.Label_Offline.Visible))
            Assert.Equal({"70003|en|Desert Line"}, Search(my_Main, "desert"))
        Finally
            ' the state is kept by the process, not by the window
            UI(Sub() Offline_Mode(False))
        End Try
    End Sub

End Class
