Imports System.Threading
Imports Free_TvDB

'   the library in the main window: closing, watched marks, storage places, deleting and moving series, copying
'   episode lists, finding series, the episode guide, the gallery searches and the database backup at start
Public Class Test_Library

#Region "helpers"

    '   closes the window and starts the program again on the same data
    Private Function Restart() As Form_Main
        ' The new window reads the same data files the closed one wrote.
        Close_Main()
        Return Start_Main()
    End Function

    '   the tree node on this level (1 series, 2 season, 3 episode) whose Name or Tag is the key:
    '   "70001", "70001\2", "70001\1\710101"
    Private Function Tree_Node(ByVal my_Main As Form_Main, ByVal my_Level As Integer, ByVal my_Key As String) As TreeNode
        ' Searches the flattened tree, filters by depth and then matches the key against Name or
        ' Tag. Gives Nothing when no node matches, which the delete test relies on.
        Return UI(Function() All_Nodes(my_Main.TreeView_TV.Nodes).FirstOrDefault(Function(n) n.Level = my_Level And (n.Name = my_Key Or CStr(n.Tag) = my_Key)))
    End Function

    Private Function All_Nodes(ByVal my_Nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim my_List As New List(Of TreeNode)
        ' Depth-first, so each node is listed before its children and every depth is covered.
        For Each my_Node As TreeNode In my_Nodes
            my_List.Add(my_Node)
            my_List.AddRange(All_Nodes(my_Node.Nodes))
        Next
        Return my_List
    End Function

    Private Sub Select_Node(ByVal my_Main As Form_Main, ByVal my_Node As TreeNode)
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Node)
    End Sub

    '   the rows of the library file (one per series and season) matching the filter
    Private Function Library_Rows(ByVal my_Filter As String) As DataRow()
        ' Opens the library file on disk with a separate reader, so the asserts see what the
        ' window actually saved rather than its memory.
        Dim my_DB As New Class_XMLDB(Data_Path() & "DB_Data/TvSeriesDB.xml")
        Assert.True(my_DB.DB_Open("", ""))
        ' The filter is passed as written, for example id='70001' and season='2'.
        my_DB.RS_Search(my_Filter)
        Return my_DB.RS_SearchResult
    End Function

    Private Function Library_Value(ByVal my_ID As String, ByVal my_Season As String, ByVal my_Field As String) As String
        Dim my_Rows = Library_Rows("id='" & my_ID & "' and season='" & my_Season & "'")
        ' Exactly one row per series and season is required. A missing or duplicated row fails
        ' here instead of returning some other row's field.
        Assert.Single(my_Rows)
        Return my_Rows(0)(my_Field).ToString
    End Function

    Private Function Items_Of(ByVal my_Items As IEnumerable) As List(Of String)
        ' The items are read and converted on the UI thread, since the combo boxes belong to the
        ' window.
        Return UI(Function() my_Items.Cast(Of Object).Select(Function(i) CStr(i)).ToList)
    End Function

#End Region

#Region "closing the window"

    <Fact>
    Public Sub Close_Asks_While_Loading_Refuses_While_Saving_And_Keeps_The_Tree_State()
        ' The window is started by hand here rather than through Fresh_Start, so that a close can
        ' be queued ahead of its loading.
        Reset_Data()
        ' a close asked for as soon as the start lets messages through, answered No
        MsgBox_Answers.Enqueue(DialogResult.No)
        Dim my_Loaded As Boolean = False
        UI(Sub()
               ' Post queues the close on the UI thread before Show runs Load. It is handled at
               ' the first point the start lets messages through, which is while the database is
               ' still initializing.
               SynchronizationContext.Current.Post(Sub(s) Free_TvDB.My.MyProject.Forms.Form_Main.Close(), Nothing)
               AddHandler Free_TvDB.My.MyProject.Forms.Form_Main.Load, Sub() my_Loaded = True
               Free_TvDB.My.MyProject.Forms.Form_Main.Show()
           End Sub)
        Assert.True(Wait_For(Function() my_Loaded, 120))
        Dim my_Main = Main_Window()
        ' The exit question was asked during initializing, and the queued No kept the window open.
        Assert.Contains(MsgBox_Texts, Function(t) t.Contains("initializing the database, are you sure you want to exit?"))
        Assert.True(UI(Function() my_Main.Visible And Not my_Main.IsDisposed))

        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002", "Drama")

        ' a close asked for while the library is being saved (an episode marked watched)
        Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\1\710101"))
        UI(Sub()
               ' BeginInvoke queues the close behind the current call. The watched click then
               ' starts a save, so the close arrives during that save and meets a wait message
               ' instead of a question.
               my_Main.BeginInvoke(New Action(Sub() my_Main.Close()))
               Raise(my_Main.CK_Watched, "Click")
           End Sub)
        Assert.Contains(MsgBox_Texts, Function(t) t.Contains("saving the database, please wait"))
        Assert.True(UI(Function() my_Main.Visible And Not my_Main.IsDisposed))
        ' The save the close interrupted still completed: episode 1 is in the watched list.
        Assert.Equal("1", Library_Value("70001", "1", "watched"))

        ' the tree as the user leaves it: Drama folded, Harbor Lights and its season 1 open, season 2 closed
        UI(Sub()
               Tree_Node(my_Main, 0, "Drama").Collapse()
               Tree_Node(my_Main, 0, "TV Series").Expand()
               Tree_Node(my_Main, 1, "70001").Expand()
               Tree_Node(my_Main, 2, "70001\1").Expand()
               Tree_Node(my_Main, 2, "70001\2").Collapse()
           End Sub)
        ' Closing writes TreeState.xml.
        UI(Sub() my_Main.Close())
        ' Line breaks and tabs are stripped so that whole elements can be matched whatever
        ' indentation the file uses.
        Dim my_State = File.ReadAllText(Data_Path() & "DB_Data/TreeState.xml").Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, "")
        Assert.Contains("<category><name>Drama</name><expanded>0</expanded></category>", my_State)
        ' Seasons are stored under series elements keyed like "70001\1", with 1 for open.
        Assert.Contains("<series><id>70001\1</id><expanded>1</expanded></series>", my_State)

        ' The restarted window reopens exactly the nodes that were open.
        my_Main = Start_Main()
        Assert.False(UI(Function() Tree_Node(my_Main, 0, "Drama").IsExpanded))
        Assert.True(UI(Function() Tree_Node(my_Main, 0, "TV Series").IsExpanded))
        Assert.True(UI(Function() Tree_Node(my_Main, 1, "70001").IsExpanded))
        Assert.True(UI(Function() Tree_Node(my_Main, 2, "70001\1").IsExpanded))
        Assert.False(UI(Function() Tree_Node(my_Main, 2, "70001\2").IsExpanded))
    End Sub

#End Region

#Region "categories"

    <Fact>
    Public Sub Category_Typed_When_Adding_Is_Saved_And_Removing_One_Asks_And_Takes_It_Out_Of_Every_List()
        Dim my_Main = Fresh_Start()
        ' A new category typed while adding a series is written to Categories.xml, joins all three
        ' combo lists, is remembered as lastCategory and becomes the first top node.
        Add_Series("harbor", "70001", "Documentary")
        Dim my_File = Data_Path() & "DB_Data/Categories.xml"
        Assert.Contains("<category>Documentary</category>", File.ReadAllText(my_File))
        Assert.Contains("Documentary", Items_Of(my_Main.CB_Category.Items))
        Assert.Contains("Documentary", Items_Of(my_Main.TSCB_Series.Items))
        Assert.Contains("Documentary", Items_Of(my_Main.TSCB_Season.Items))
        Assert.Contains("lastCategory=Documentary", File.ReadAllText(Data_Path() & "Config.ini"))
        Assert.Equal("Documentary", UI(Function() my_Main.TreeView_TV.Nodes(0).Text))

        ' a second series in a category the file holds does not list it twice
        Add_Series("desert", "70003", "Anime")
        ' Anime is already in the file, so adding a series under it must not write it a second
        ' time.
        Assert.Single(Positions_Of(File.ReadAllText(my_File), "<category>Anime</category>"))

        ' nothing typed: nothing to remove
        UI(Sub() my_Main.CB_Category.Text = "")
        ' With no text there is only a message and no question.
        Raise(my_Main.Button_Remove_Category, "Click")
        Assert.Contains("Select a category to remove", MsgBox_Texts)

        ' the question answered No keeps it
        UI(Sub() my_Main.CB_Category.Text = "Documentary")
        MsgBox_Answers.Enqueue(DialogResult.No)
        Raise(my_Main.Button_Remove_Category, "Click")
        ' The question names the category, and No leaves the file unchanged.
        Assert.Contains("Remove category 'Documentary' ?", MsgBox_Texts)
        Assert.Contains("<category>Documentary</category>", File.ReadAllText(my_File))

        ' answered Yes: gone from the file and from the three lists; the series keep their category
        UI(Sub() my_Main.CB_Category.Text = "Documentary")
        Raise(my_Main.Button_Remove_Category, "Click")
        Dim my_Text = File.ReadAllText(my_File)
        Assert.DoesNotContain("Documentary", my_Text)
        Assert.Contains("<category>Mini-Series</category>", my_Text)
        Assert.Contains("<category>Anime</category>", my_Text)
        Assert.DoesNotContain("Documentary", Items_Of(my_Main.CB_Category.Items))
        Assert.DoesNotContain("Documentary", Items_Of(my_Main.TSCB_Series.Items))
        Assert.DoesNotContain("Documentary", Items_Of(my_Main.TSCB_Season.Items))
        Assert.Contains("Anime", Items_Of(my_Main.TSCB_Season.Items))
        ' After the removal the box falls back to "TV Series" and lastCategory leaves Config.ini.
        ' Library rows keep the removed category as their value.
        Assert.Equal("TV Series", UI(Function() my_Main.CB_Category.Text))
        Assert.DoesNotContain("lastCategory=", File.ReadAllText(Data_Path() & "Config.ini"))
        Assert.Equal("Documentary", Library_Value("70001", "2", "category"))
    End Sub

    Private Function Positions_Of(ByVal my_Text As String, ByVal my_Part As String) As IEnumerable(Of Integer)
        Dim my_Found As New List(Of Integer)
        Dim my_Pos = my_Text.IndexOf(my_Part)
        Do While my_Pos >= 0
            my_Found.Add(my_Pos)
            ' Searching from one past the last hit also finds overlapping copies, for example "aa"
            ' in "aaa" at 0 and 1. The loop ends when IndexOf returns -1.
            my_Pos = my_Text.IndexOf(my_Part, my_Pos + 1)
        Loop
        Return my_Found
    End Function

#End Region

#Region "watched"

    <Fact>
    Public Sub Episode_And_Season_Marked_Watched_Change_The_Pictures_The_Season_Text_And_The_Library()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")

        ' episode by episode: 1, 2, then 3 (all), then 1 taken back
        For Each my_Step As String() In New String()() {New String() {"710101", "Season 01 (1/3 ep. watched)", "1"},
                                                        New String() {"710102", "Season 01 (2/3 ep. watched)", "1|2"},
                                                        New String() {"710103", "Season 01", "1|2|3"},
                                                        New String() {"710101", "Season 01 (2/3 ep. watched)", "2|3"}}
            Dim my_Node = Tree_Node(my_Main, 3, "70001\1\" & my_Step(0))
            Select_Node(my_Main, my_Node)
            Assert.True(UI(Function() my_Main.CK_Watched.Enabled))
            Raise(my_Main.CK_Watched, "Click")
            Assert.Equal(my_Step(1), UI(Function() my_Node.Parent.Text))
            Assert.Equal(my_Step(2), Library_Value("70001", "1", "watched"))
        Next
        ' Image keys follow the list: "ToWatch" for unwatched, "Watched" for watched.
        Assert.Equal("ToWatch", UI(Function() Tree_Node(my_Main, 3, "70001\1\710101").ImageKey))
        Assert.Equal("Watched", UI(Function() Tree_Node(my_Main, 3, "70001\1\710102").ImageKey))

        ' the box is put back when a save is running (a click arriving while the storage place is saved)
        Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\1\710101"))
        UI(Sub()
               ' The watched click is queued to run while the location save started by PB_Location
               ' is in progress. It is refused with a message, the box is unchecked and the list
               ' stays "2|3".
               my_Main.BeginInvoke(New Action(Sub() Raise(my_Main.CK_Watched, "Click")))
               Raise(my_Main.PB_Location, "Click")
           End Sub)
        Assert.Contains(MsgBox_Texts, Function(t) t.StartsWith("Currently the database is being saved"))
        Assert.False(UI(Function() my_Main.CK_Watched.Checked))
        Assert.Equal("2|3", Library_Value("70001", "1", "watched"))

        ' the whole season 2 from its menu: every episode number of the season (the untitled 4th too)
        Right_Click_Node(my_Main, Tree_Node(my_Main, 2, "70001\2"))
        Raise(my_Main.TSM_SeasonWatched, "Click")
        Assert.Equal("1|2|3|4", Library_Value("70001", "2", "watched"))
        Assert.Equal("Season 02", UI(Function() Tree_Node(my_Main, 2, "70001\2").Text))
        Assert.All(UI(Function() Tree_Node(my_Main, 2, "70001\2").Nodes.Cast(Of TreeNode).Select(Function(n) n.ImageKey).ToList), Sub(k) Assert.Equal("Watched", k))
        Assert.Equal(3, UI(Function() Tree_Node(my_Main, 2, "70001\2").Nodes.Count))

        ' one taken back: the untitled 4th, not in the tree, does not count towards the text
        Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\2\710201"))
        Raise(my_Main.CK_Watched, "Click")
        ' Unmarking episode 1 leaves "2|3|4". The text counts only the 3 tree nodes, 2 of them
        ' watched, giving "(2/3 ep. watched)".
        Assert.Equal("2|3|4", Library_Value("70001", "2", "watched"))
        Assert.Equal("Season 02 (2/3 ep. watched)", UI(Function() Tree_Node(my_Main, 2, "70001\2").Text))

        Right_Click_Node(my_Main, Tree_Node(my_Main, 2, "70001\2"))
        Raise(my_Main.TSM_SeasonNotWatched, "Click")
        ' "Not watched" empties the list and the text reads "(not watched)".
        Assert.Equal("", Library_Value("70001", "2", "watched"))
        Assert.Equal("Season 02 (not watched)", UI(Function() Tree_Node(my_Main, 2, "70001\2").Text))
        Assert.All(UI(Function() Tree_Node(my_Main, 2, "70001\2").Nodes.Cast(Of TreeNode).Select(Function(n) n.ImageKey).ToList), Sub(k) Assert.Equal("ToWatch", k))

        ' season 2's list edited by hand to "2|13": only whole numbers count (13 is not 1 or 3)
        Dim my_File = Data_Path() & "DB_Data/TvSeriesDB.xml"
        ' The window is closed first so it cannot rewrite the library file during or after the
        ' hand edit.
        Close_Main()
        Dim my_Text = File.ReadAllText(my_File)
        ' The edit is confined to the text from season 2's element to the next </series>, so
        ' season 1's watched list stays as it is.
        Dim my_Pos = my_Text.IndexOf("<season>2</season>")
        Dim my_End = my_Text.IndexOf("</series>", my_Pos)
        File.WriteAllText(my_File, my_Text.Substring(0, my_Pos) & my_Text.Substring(my_Pos, my_End - my_Pos).Replace("<watched></watched>", "<watched>2|13</watched>") & my_Text.Substring(my_End))

        ' after a restart the tree is built from the library file
        my_Main = Start_Main()
        Assert.Equal("Season 01 (2/3 ep. watched)", UI(Function() Tree_Node(my_Main, 2, "70001\1").Text))
        Assert.Equal("ToWatch", UI(Function() Tree_Node(my_Main, 3, "70001\1\710101").ImageKey))
        Assert.Equal("Watched", UI(Function() Tree_Node(my_Main, 3, "70001\1\710103").ImageKey))
        ' "2|13" counts only episode 2, since 13 matches neither 1 nor 3 as a whole number: 1 of 3
        ' watched.
        Assert.Equal("Season 02 (1/3 ep. watched)", UI(Function() Tree_Node(my_Main, 2, "70001\2").Text))
        Assert.Equal("ToWatch", UI(Function() Tree_Node(my_Main, 3, "70001\2\710201").ImageKey))
        Assert.Equal("Watched", UI(Function() Tree_Node(my_Main, 3, "70001\2\710202").ImageKey))
        Assert.Equal("ToWatch", UI(Function() Tree_Node(my_Main, 3, "70001\2\710203").ImageKey))
    End Sub

#End Region

#Region "storage place"

    <Fact>
    Public Sub Storage_Place_Typed_Is_Saved_Listed_Once_And_The_Save_Picture_Returns()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        ' PB_Location switches between these two images: the first while the place matches what is
        ' saved, the second after an edit.
        Assert.NotNull(UI(Function() my_Main.PB_Location_C.Image))
        Assert.NotNull(UI(Function() my_Main.PB_Location_M.Image))

        For Each my_Season In {"1", "2"}
            Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\" & my_Season & "\710" & my_Season & "01"))
            Assert.True(UI(Function() my_Main.PB_Location.Image Is my_Main.PB_Location_C.Image))
            ' The text holds "&" and angle brackets, which XML must escape. Reading it back
            ' unchanged shows they survive the library file.
            UI(Sub() my_Main.CB_Series_Location.Text = "Attic & <shelf>")
            ' Any key released in the box marks the place modified.
            Raise(my_Main.CB_Series_Location, "KeyUp", MouseButtons.None, Keys.F)
            Assert.True(UI(Function() my_Main.PB_Location.Image Is my_Main.PB_Location_M.Image))
            Raise(my_Main.PB_Location, "Click")
            Assert.True(UI(Function() my_Main.PB_Location.Image Is my_Main.PB_Location_C.Image))
            Assert.Equal("Attic & <shelf>", Library_Value("70001", my_Season, "location"))
            ' Saved once for each of the two seasons, yet listed only once.
            Assert.Single(Items_Of(my_Main.CB_Series_Location.Items).Where(Function(i) i = "Attic & <shelf>"))
        Next

        ' a click in the box also marks it modified; another episode of the season shows the place
        Raise(my_Main.CB_Series_Location, "MouseClick")
        Assert.True(UI(Function() my_Main.PB_Location.Image Is my_Main.PB_Location_M.Image))
        ' The place is stored per season, so another episode of season 1 shows it too.
        Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\1\710102"))
        Assert.Equal("Attic & <shelf>", UI(Function() my_Main.CB_Series_Location.Text))

        ' at the next start the stored places join the built-in ones, each once
        my_Main = Restart()
        ' After a restart the stored places are merged with the built-in ones, without duplicates.
        Dim my_Items = Items_Of(my_Main.CB_Series_Location.Items)
        Assert.Single(my_Items.Where(Function(i) i = "Attic & <shelf>"))
        Assert.Contains("DVD case", my_Items)
        Assert.Contains("TV bench", my_Items)
    End Sub

#End Region

#Region "delete and move"

    <Fact>
    Public Sub Delete_A_Season_Then_The_Series_From_The_Tree_Menus()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002", "Drama")

        ' an active highlight is cleared by a delete
        UI(Sub() my_Main.TB_Filter.Text = "harbor")
        ' Enter searches the tree. Both series match "harbor", so 70002 turns gold.
        Raise(my_Main.TB_Filter, "KeyUp", MouseButtons.None, Keys.Enter)
        Assert.Equal(Color.Gold, UI(Function() Tree_Node(my_Main, 1, "70002").BackColor))

        ' season 2, first answered No
        Right_Click_Node(my_Main, Tree_Node(my_Main, 2, "70001\2"))
        ' The first click is answered No. The second click, with no answer queued, deletes.
        MsgBox_Answers.Enqueue(DialogResult.No)
        Raise(my_Main.TSM_Del_Season, "Click")
        Assert.Contains("Delete [Harbor Lights] season 2 from database?", MsgBox_Texts)
        Assert.Equal(2, Library_Rows("id='70001'").Length)
        Raise(my_Main.TSM_Del_Season, "Click")
        Assert.Single(Library_Rows("id='70001'"))
        Assert.Equal("1", Library_Rows("id='70001'")(0)("season").ToString)
        Assert.Null(Tree_Node(my_Main, 2, "70001\2"))
        Assert.NotNull(Tree_Node(my_Main, 2, "70001\1"))
        ' After the delete the Add Series tab is shown and the gold highlight is reset to white.
        Assert.Same(UI(Function() my_Main.TabPage_AddSeries), UI(Function() my_Main.TabControl_Tv.SelectedTab))
        Assert.Equal(Color.White, UI(Function() Tree_Node(my_Main, 1, "70002").BackColor))

        ' the whole series: its rows, its node and its emptied category go; its data files stay
        Right_Click_Node(my_Main, Tree_Node(my_Main, 1, "70001"))
        ' The menu text names the right-clicked series.
        Assert.Equal("Delete series [Harbor Lights]", UI(Function() my_Main.TSM_Del_Series.Text))
        Raise(my_Main.TSM_Del_Series, "Click")
        Assert.Contains("Delete [Harbor Lights] from database?", MsgBox_Texts)
        Assert.Empty(Library_Rows("id='70001'"))
        Assert.Single(Library_Rows("id='70002'"))
        Assert.Null(Tree_Node(my_Main, 1, "70001"))
        ' The "TV Series" category node goes with its last series, while 70002 stays under Drama.
        Assert.Null(Tree_Node(my_Main, 0, "TV Series"))
        Assert.NotNull(Tree_Node(my_Main, 1, "70002"))
        ' The window title's series count drops to 1, and the series' data file is kept.
        Assert.Contains("(1 series", UI(Function() my_Main.Text))
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001.xml"))
    End Sub

    <Fact>
    Public Sub Move_A_Series_To_Another_Category_From_The_Series_And_The_Season_Menus()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002")

        ' watched marks and the storage place go along
        Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\1\710101"))
        Raise(my_Main.CK_Watched, "Click")
        UI(Sub() my_Main.CB_Series_Location.Text = "Library")
        Raise(my_Main.PB_Location, "Click")

        Right_Click_Node(my_Main, Tree_Node(my_Main, 1, "70001"))
        ' Choosing an entry in the menu's combo moves the series at once. Both season rows go,
        ' keeping their watched list and storage place.
        UI(Sub() my_Main.TSCB_Series.SelectedIndex = my_Main.TSCB_Series.Items.IndexOf("Anime"))
        Assert.All(Library_Rows("id='70001'"), Sub(r) Assert.Equal("Anime", r("category").ToString))
        Assert.Equal(2, Library_Rows("id='70001'").Length)
        Assert.Equal("Anime", UI(Function() Tree_Node(my_Main, 1, "70001").Parent.Name))
        Assert.Equal(2, UI(Function() Tree_Node(my_Main, 1, "70001").Nodes.Count))
        Assert.Equal("TV Series", UI(Function() Tree_Node(my_Main, 1, "70002").Parent.Name))
        Assert.Equal("1", Library_Value("70001", "1", "watched"))
        Assert.Equal("Library", Library_Value("70001", "1", "location"))

        ' the season menu moves the whole series; the emptied category goes
        Right_Click_Node(my_Main, Tree_Node(my_Main, 2, "70001\2"))
        ' The season menu's combo moves every row of the series, not just season 2.
        UI(Sub() my_Main.TSCB_Season.SelectedIndex = my_Main.TSCB_Season.Items.IndexOf("Drama"))
        Assert.All(Library_Rows("id='70001'"), Sub(r) Assert.Equal("Drama", r("category").ToString))
        Assert.Equal("Drama", UI(Function() Tree_Node(my_Main, 1, "70001").Parent.Name))
        ' Anime is left empty and its node is removed.
        Assert.Null(Tree_Node(my_Main, 0, "Anime"))
        ' The moved season node rebuilds its text with the watched count.
        Assert.Equal("Season 01 (1/3 ep. watched)", UI(Function() Tree_Node(my_Main, 2, "70001\1").Text))
    End Sub

#End Region

#Region "episode list to the clipboard"

    <Fact>
    Public Sub Copy_Episode_Lists_Of_A_Series_And_A_Season_Through_The_Mask()
        ' The mask is filled per episode and spaces are replaced by the separator. The season is
        ' not padded but the episode number is padded to two digits, and the untitled 4th episode
        ' ends with a bare "_".
        Dim my_Main = Fresh_Start("clipboardEpisodesMask=<%series> <%season>x<%episode> <%episodetitle>" & vbLf & "clipboardEpisodesMaskSeparator=_")
        Add_Series("harbor", "70001")

        Right_Click_Node(my_Main, Tree_Node(my_Main, 1, "70001"))
        Raise(my_Main.TSM_Copy_Episodes_0, "Click")
        ' Splitting on both CRLF and LF accepts either line ending. None keeps empty pieces, so a
        ' trailing line break would fail the comparison.
        Dim my_Lines = UI(Function() Clipboard.GetText()).Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Assert.Equal({"Harbor_Lights_1x01_The_Lamp_Keeper", "Harbor_Lights_1x02_Low_Tide", "Harbor_Lights_1x03_Dark_Night",
                      "Harbor_Lights_2x01_New_Keeper", "Harbor_Lights_2x02_Fog_Bank", "Harbor_Lights_2x03_Signal_Fire", "Harbor_Lights_2x04_"}, my_Lines)

        Right_Click_Node(my_Main, Tree_Node(my_Main, 2, "70001\1"))
        ' The season menu copies only the 3 episodes of season 1.
        Raise(my_Main.TSM_Copy_Episodes_1, "Click")
        my_Lines = UI(Function() Clipboard.GetText()).Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Assert.Equal({"Harbor_Lights_1x01_The_Lamp_Keeper", "Harbor_Lights_1x02_Low_Tide", "Harbor_Lights_1x03_Dark_Night"}, my_Lines)
    End Sub

#End Region

#Region "finding series"

    <Fact>
    Public Sub Find_Series_In_The_Tree_Highlights_Reports_And_Clears()
        Dim my_Main = Fresh_Start()
        UI(Sub() my_Main.TB_Filter.Text = "harbor")
        ' Searching an empty database reports that it is empty instead of searching.
        Raise(my_Main.PB_Search_Highlight, "Click")
        Assert.Contains("The database is empty! Add a tv series :)", MsgBox_Texts)

        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002")
        Add_Series("desert", "70003")

        ' Enter in the filter box searches just as the highlight button does.
        Raise(my_Main.TB_Filter, "KeyUp", MouseButtons.None, Keys.Enter)
        Assert.Equal(Color.Gold, UI(Function() Tree_Node(my_Main, 1, "70001").BackColor))
        Assert.Equal(Color.Gold, UI(Function() Tree_Node(my_Main, 1, "70002").BackColor))
        Assert.NotEqual(Color.Gold, UI(Function() Tree_Node(my_Main, 1, "70003").BackColor))

        ' a new text replaces the highlight
        UI(Sub() my_Main.TB_Filter.Text = "PATROL")
        ' A capitalized "PATROL" still finds 70002, and the previous marks are cleared, so 70001
        ' goes back to white.
        Raise(my_Main.PB_Search_Highlight, "Click")
        Assert.Equal(Color.White, UI(Function() Tree_Node(my_Main, 1, "70001").BackColor))
        Assert.Equal(Color.Gold, UI(Function() Tree_Node(my_Main, 1, "70002").BackColor))

        Raise(my_Main.PB_Filter_Clear, "Click")
        ' Clearing the filter leaves no gold node anywhere in the tree.
        Assert.Empty(UI(Function() All_Nodes(my_Main.TreeView_TV.Nodes).Where(Function(n) n.BackColor = Color.Gold).ToList))

        ' nothing found; Enter again on the same text does not search again
        UI(Sub() my_Main.TB_Filter.Text = "zzz")
        Raise(my_Main.TB_Filter, "KeyUp", MouseButtons.None, Keys.Enter)
        ' A second Enter on unchanged text does not search again, so the message appears only
        ' once.
        Raise(my_Main.TB_Filter, "KeyUp", MouseButtons.None, Keys.Enter)
        Assert.Single(MsgBox_Texts.Where(Function(t) t = "Series not found!"))
    End Sub

#End Region

#Region "episode guide tab"

    <Fact>
    Public Sub Episode_Guide_Tab_For_A_Series_And_A_Season_Logs_No_Error()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        ' Only log text written after this point is examined.
        Dim my_LogStart = Program_Log().Length

        Select_Node(my_Main, Tree_Node(my_Main, 1, "70001"))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Episodes)
        Select_Node(my_Main, Tree_Node(my_Main, 2, "70001\2"))
        Select_Node(my_Main, Tree_Node(my_Main, 3, "70001\1\710102"))
        ' Selecting a series, then a season, then an episode keeps the episode guide tab shown.
        Assert.Same(UI(Function() my_Main.TabPage_Episodes), UI(Function() my_Main.TabControl_Tv.SelectedTab))

        Dim my_Log = Program_Log().Substring(my_LogStart)
        ' None of these method names may appear in new log text while the guide is built for each
        ' selection.
        Assert.DoesNotContain("generate_EpisodesPage", my_Log)
        Assert.DoesNotContain("TabControl_Tv_SelectedIndexChanged", my_Log)
        Assert.DoesNotContain("TreeView_TV_AfterSelect", my_Log)
        Assert.DoesNotContain(MsgBox_Texts, Function(t) t.Contains("ERROR"))
    End Sub

#End Region

#Region "gallery searches"

    <Fact>
    Public Sub Search_Opening_Themes_And_Bloopers_Highlights_Or_Reports_Not_Found()
        Dim my_Main = Fresh_Start()
        ' All three lists are filled at start, before any search.
        Assert.True(UI(Function() my_Main.ListView_VGallery_TVSeries.Items.Count > 0 And my_Main.ListView_VGallery_Anime.Items.Count > 0 And my_Main.ListView_Bloopers.Items.Count > 0))
        ' Returns the texts of the items whose background is gold.
        Dim my_Gold = Function(my_List As ListView) UI(Function() my_List.Items.Cast(Of ListViewItem).Where(Function(i) i.BackColor = Color.Gold).Select(Function(i) i.Text).ToList)

        UI(Sub() my_Main.TB_Video_Search.Text = "harbor")
        Raise(my_Main.TB_Video_Search, "KeyUp", MouseButtons.None, Keys.Enter)
        ' The order of the gold items is ignored.
        Assert.Equal({"Harbor Lights", "Harbor Lights (season 2)"}, my_Gold(my_Main.ListView_VGallery_TVSeries).OrderBy(Function(t) t))

        ' a new text clears the old marks
        UI(Sub() my_Main.TB_Video_Search.Text = " kite ")
        Raise(my_Main.PB_Video_Search, "Click")
        Assert.Empty(my_Gold(my_Main.ListView_VGallery_TVSeries))
        Assert.Equal({"Kite Academy"}, my_Gold(my_Main.ListView_VGallery_Anime))

        UI(Sub() my_Main.TB_Video_Search.Text = "nothing like it")
        Raise(my_Main.PB_Video_Search, "Click")
        ' A search with no hit shows "Video not found!".
        Assert.Single(MsgBox_Texts.Where(Function(t) t = "Video not found!"))

        UI(Sub() my_Main.TB_Bloopers_Search.Text = "GAG")
        Raise(my_Main.TB_Bloopers_Search, "KeyUp", MouseButtons.None, Keys.Enter)
        ' "GAG" in capitals finds the blooper whose title contains it in lower case.
        Assert.Equal({"Harbor Patrol gag reel"}, my_Gold(my_Main.ListView_Bloopers))

        ' not found once; the same text again is not searched again
        UI(Sub() my_Main.TB_Bloopers_Search.Text = "zzz")
        Raise(my_Main.PB_Bloopers_Search, "Click")
        ' The second click on the same text does not search again, so the message count rises only
        ' from 1 to 2.
        Raise(my_Main.PB_Bloopers_Search, "Click")
        Assert.Equal(2, MsgBox_Texts.Where(Function(t) t = "Video not found!").Count)
        Assert.Empty(my_Gold(my_Main.ListView_Bloopers))
    End Sub

#End Region

#Region "database backup at start (Backup_Database)"

    <Fact>
    Public Sub Backup_At_Start_Zips_The_Library_And_Keeps_The_Newest()
        ' maxBackups below 5 counts as 5
        Reset_Data("maxBackups=2")
        Directory.CreateDirectory(Data_Path() & "BackupDB")
        ' Six old backups, one per day, whose names sort in date order.
        For my_Day = 1 To 6
            File.WriteAllText(Data_Path() & "BackupDB/dbSeries_BK_2020010" & my_Day & "_120000.zip", "old")
        Next
        Start_Main()

        Dim my_Files = Directory.GetFiles(Data_Path() & "BackupDB").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToList
        ' 6 old plus 1 new makes 7. The two oldest are removed, leaving the 4 newest old ones and
        ' today's.
        Assert.Equal(5, my_Files.Count)
        Assert.Equal({"dbSeries_BK_20200103_120000.zip", "dbSeries_BK_20200104_120000.zip", "dbSeries_BK_20200105_120000.zip", "dbSeries_BK_20200106_120000.zip"}, my_Files.Take(4))
        Assert.StartsWith("dbSeries_BK_" & Now.ToString("yyyyMMdd"), my_Files(4))
        ' Zip headers hold entry names uncompressed, so the names can be found in the raw bytes
        ' read as ASCII.
        Dim my_Zip = Text.Encoding.ASCII.GetString(File.ReadAllBytes(Data_Path() & "BackupDB/" & my_Files(4)))
        Assert.Contains("TvSeriesDB.xml", my_Zip)
        Assert.Contains("Categories.xml", my_Zip)
        ' Today's date is stored as the last backup.
        Assert.Contains("backupDBlast=" & Now.ToString("yyyy-MM-dd"), File.ReadAllText(Data_Path() & "Config.ini"))
    End Sub

    <Fact>
    Public Sub Weekly_Backup_Waits_A_Week_After_The_Last_One()
        ' Only the weekly backup is on, and the last one was 6 days ago, so nothing is made at
        ' start.
        Fresh_Start("backupDB=N" & vbLf & "backupDBweek=Y" & vbLf & "backupDBlast=" & Now.AddDays(-6).ToString("yyyy-MM-dd"))
        Assert.Empty(Directory.GetFiles(Data_Path() & "BackupDB"))

        ' eight days later a new one is made
        Close_Main()
        ' The window is closed before the date is moved back 8 days, so it cannot write its own
        ' value over the change.
        Config_Save("backupDBlast", Now.AddDays(-8).ToString("yyyy-MM-dd"), "", False, False)
        Start_Main()
        ' More than a week has passed, so exactly one backup is made and backupDBlast becomes
        ' today.
        Assert.Single(Directory.GetFiles(Data_Path() & "BackupDB"))
        Assert.Contains("backupDBlast=" & Now.ToString("yyyy-MM-dd"), File.ReadAllText(Data_Path() & "Config.ini"))
    End Sub

#End Region

End Class
