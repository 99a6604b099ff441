Imports System.Text.RegularExpressions
Imports Free_TvDB

'   one started window with "Harbor Lights" (70001) and "Harbor Patrol" (70002) added, shared by the browsing tests
Public Class Browse_Fixture
    Implements IDisposable

    Public Sub New()
        Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002")
    End Sub

    '   closes the window, so that none of its timers is still talking to the stand-in when the runner ends
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Close_Main closes the program's default Form_Main and sets it to Nothing, so a later
        ' Start_Main builds a new window. The data folder is left as it is.
        Close_Main()
    End Sub
End Class

'   browsing the library: episode view, cast photos, series/season update, cast gallery, posters and fan art
Public Class Test_Browse
    Implements IClassFixture(Of Browse_Fixture)

#Region "Helpers"

    '   a node of the tree by its Name (series "70001", episode "70001\1\710101"); a season by series + season
    Private Function Tree_Node(ByVal my_Main As Form_Main, ByVal my_Name As String, Optional ByVal my_Season As String = "") As TreeNode
        ' Nodes.Find with True searches every level by the node's Name key. The (0) index throws
        ' when no node matches, so a missing series or episode fails the test here. A season is
        ' then taken from the series node's children by its season key, such as "2".
        Return UI(Function()
                      Dim my_Node As TreeNode = my_Main.TreeView_TV.Nodes.Find(my_Name, True)(0)
                      If my_Season <> "" Then my_Node = my_Node.Nodes(my_Season)
                      Return my_Node
                  End Function)
    End Function

    '   selects a node as the user does (through the category node when it is already selected)
    Private Sub Select_Node(ByVal my_Main As Form_Main, ByVal my_Node As TreeNode)
        UI(Sub()
               ' Setting SelectedNode to the node that is already selected does not raise
               ' AfterSelect again. The selection therefore moves to the first root node first, so
               ' the program sees a real change and rebuilds the view for the target node.
               If my_Main.TreeView_TV.SelectedNode Is my_Node Then my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0)
               my_Main.TreeView_TV.SelectedNode = my_Node
           End Sub)
    End Sub

    '   requests for the series zip of 70001 in the stand-in's log
    Private Function Zip_Requests() As Integer
        Return Regex.Matches(StandIn_Log(), "/series/70001/all/en\.zip").Count
    End Function

    Private Function Ends_With(ByVal my_Path As Object, ByVal my_End As String) As Boolean
        ' Tags can hold Windows paths with backslashes. Turning them into slashes lets one
        ' expected suffix such as "images/actors/80001.jpg" match either form.
        Return CStr(my_Path).Replace("\", "/").EndsWith(my_End)
    End Function

    ''' <summary>
    ''' Each star is matched by reference against the Image object of one of three template boxes,
    ''' in order Star1, Star2, Star0. A star holding any other object, even an identical-looking
    ''' bitmap, is reported as "?".
    ''' </summary>
    Private Function Stars(ByVal my_Main As Form_Main) As String
        ' one letter a star: F full, H half, E empty
        Return UI(Function()
                      Dim my_Text As String = ""
                      For Each my_Star In {my_Main.PB_Star_1, my_Main.PB_Star_2, my_Main.PB_Star_3, my_Main.PB_Star_4, my_Main.PB_Star_5, my_Main.PB_Star_6, my_Main.PB_Star_7, my_Main.PB_Star_8, my_Main.PB_Star_9, my_Main.PB_Star_10}
                          If my_Star.Image Is my_Main.PictureBox_Star1.Image Then
                              my_Text &= "F"
                          ElseIf my_Star.Image Is my_Main.PictureBox_Star2.Image Then
                              my_Text &= "H"
                          ElseIf my_Star.Image Is my_Main.PictureBox_Star0.Image Then
                              my_Text &= "E"
                          Else
                              my_Text &= "?"
                          End If
                      Next
                      Return my_Text
                  End Function)
    End Function

    Private Function Cast_List(ByVal my_Main As Form_Main) As List(Of String)
        ' Each row becomes "name (role)" from the item text and its first subitem, kept in list
        ' order. Assertions on this list therefore check order and repeated actors too.
        Return UI(Function() my_Main.ListView_Cast.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " (" & i.SubItems(1).Text & ")").ToList)
    End Function

#End Region

    <Fact>
    Public Sub Browse_Episode_Shows_Fields_Rating_Pictures_And_Cast()
        Dim my_Main = Main_Window()
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        ' The episode is selected through its node, so the fields below are filled by the
        ' program's own selection handling.
        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710101"))

        Assert.Equal("Harbor Lights", UI(Function() my_Main.TB_Series_Name.Text))
        Assert.Equal("Season 1", UI(Function() my_Main.TB_Series_Season.Text))
        Assert.Equal("Drama, Mystery", UI(Function() my_Main.TB_Series_Genre.Text))
        Assert.Equal("TV-14", UI(Function() my_Main.TB_Series_PG.Text))
        Assert.Equal("Coastline TV", UI(Function() my_Main.TB_Series_Network.Text))
        Assert.Equal("Continuing", UI(Function() my_Main.TB_Series_Status.Text))
        Assert.Equal("1", UI(Function() my_Main.TB_Series_Episode.Text))
        Assert.Equal("The Lamp Keeper", UI(Function() my_Main.TB_Series_Ep_Title.Text))
        Assert.Equal("2009-09-14", UI(Function() my_Main.TB_Series_Aired.Text))
        Assert.Equal("Paul Steen", UI(Function() my_Main.TB_Series_Writer.Text))
        Assert.Equal("Lena Ward", UI(Function() my_Main.TB_Series_Director.Text))
        Assert.Equal("Elena comes home for her father's funeral.", UI(Function() my_Main.TB_Series_Overview.Text))
        Assert.Equal("TheTVDB.com id: 70001", UI(Function() my_Main.TSM_Info.Text))
        Assert.True(UI(Function() my_Main.CK_Watched.Enabled))
        ' The fixture downloaded the series earlier in this run, so the last-update date is
        ' today's, in the yyyy-MM-dd form the label uses.
        Assert.Equal("Info updated: " & Now.ToString("yyyy-MM-dd"), UI(Function() my_Main.Label_UpdateDate.Text))
        ' rating 7.8: seven full stars and a half one
        Assert.Equal("FFFFFFFHEE", Stars(my_Main))
        ' the screenshot, the English graphical banner and the season banner (with its thumbnail)
        Assert.True(Ends_With(UI(Function() my_Main.PB_Series_Screen.Tag), "images/screens/70001/710101.jpg"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/screens/70001/710101.jpg"))
        Assert.True(Ends_With(UI(Function() my_Main.PB_Series_Banner.Tag), "images/graphical/70001-g1.jpg"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/graphical/70001-g1.jpg"))
        Assert.True(Ends_With(UI(Function() my_Main.PB_Series_Season.Tag), "images/seasons/70001-1.jpg"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/seasons/tmb_70001-1.jpg"))
        ' The screenshot must be loaded and must not be the placeholder Image object held by
        ' PB_NOT_Screens.
        Assert.True(UI(Function() my_Main.PB_Series_Screen.Image IsNot Nothing And my_Main.PB_Series_Screen.Image IsNot my_Main.PB_NOT_Screens.Image))
        ' the series actors, then the episode's guest stars (an actor of the series keeps his role)
        Assert.Equal({"Mara Quill (Elena Marsh)", "Tobias Renn (Captain Hale, Narrator)", "Ida Voss (Dr. Nora Pike)", "Ada Finch (Guest star)", "Tobias Renn (Captain Hale, Narrator)"}, Cast_List(my_Main))
        ' Every download for this episode succeeded, so the offline label stays hidden. The last
        ' test shows the opposite case.
        Assert.False(UI(Function() my_Main.Label_Offline.Visible))

        ' another episode of the season: two writers, a whole rating, no guest stars
        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710102"))
        Assert.Equal("Low Tide", UI(Function() my_Main.TB_Series_Ep_Title.Text))
        Assert.Equal("Paul Steen, Rosa Kim", UI(Function() my_Main.TB_Series_Writer.Text))
        ' The whole rating fills eight stars with no half star; 7.8 above gave seven full and one
        ' half.
        Assert.Equal("FFFFFFFFEE", Stars(my_Main))
        ' No guest stars here, so only the three series actors remain. The previous episode's
        ' guests are not carried over.
        Assert.Equal({"Mara Quill (Elena Marsh)", "Tobias Renn (Captain Hale, Narrator)", "Ida Voss (Dr. Nora Pike)"}, Cast_List(my_Main))

        ' season 2: its own banner, rating 7.5 gives no half star, its own guest star
        Select_Node(my_Main, Tree_Node(my_Main, "70001\2\710201"))
        Assert.Equal("Season 2", UI(Function() my_Main.TB_Series_Season.Text))
        Assert.True(Ends_With(UI(Function() my_Main.PB_Series_Season.Tag), "images/seasons/70001-2.jpg"))
        ' A rating of 7.5 gives seven full and three empty stars. Set against 7.8 giving a half
        ' star, this shows a fraction of exactly .5 is not enough for the half star.
        Assert.Equal("FFFFFFFEEE", Stars(my_Main))
        ' The cast list is rebuilt for each episode: season 2's guest appears and the season 1
        ' guest is gone.
        Assert.Contains("Hugo Lamb (Guest star)", Cast_List(my_Main))
        Assert.DoesNotContain("Ada Finch (Guest star)", Cast_List(my_Main))

        ' a season node clears the episode fields
        Select_Node(my_Main, Tree_Node(my_Main, "70001", "2"))
        ' Selecting a season node blanks even the series name, disables the watched box and
        ' empties all ten stars.
        Assert.Equal("", UI(Function() my_Main.TB_Series_Name.Text))
        Assert.Equal("", UI(Function() my_Main.TB_Series_Ep_Title.Text))
        Assert.False(UI(Function() my_Main.CK_Watched.Enabled))
        Assert.Equal("EEEEEEEEEE", Stars(my_Main))
    End Sub

    <Fact>
    Public Sub Browse_Refreshes_Series_Data_Older_Than_Seven_Days()
        ' the library rows were last updated long ago, and automatic updating is off
        Close_Main()
        Dim my_DBFile As String = Data_Path() & "DB_Data/TvSeriesDB.xml"
        ' Every lastupd element in the library file is rewritten to the same old date. [^<]* also
        ' matches an empty element. No window is open during the edit, so the window started below
        ' is the one that reads it.
        File.WriteAllText(my_DBFile, Regex.Replace(File.ReadAllText(my_DBFile), "<lastupd>[^<]*</lastupd>", "<lastupd>2000-01-31</lastupd>"))
        ' TrimEnd then a single line feed makes the appended key start on its own line whether or
        ' not the file ended with one. my_Config is kept so the key can be removed later by
        ' writing it back.
        Dim my_Config As String = File.ReadAllText(Data_Path() & "Config.ini").TrimEnd(vbLf) & vbLf
        File.WriteAllText(Data_Path() & "Config.ini", my_Config & "autoUpdateSeries=N" & vbLf)
        Dim my_Main = Start_Main()
        ' The baseline excludes the zip requests the fixture already made.
        Dim my_Before As Integer = Zip_Requests()

        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710101"))
        Assert.Equal("The Lamp Keeper", UI(Function() my_Main.TB_Series_Ep_Title.Text))
        ' With autoUpdateSeries=N the old date is shown. No zip is requested and the file still
        ' holds the old date.
        Assert.Equal("Info updated: 2000-01-31", UI(Function() my_Main.Label_UpdateDate.Text))
        Assert.Equal(my_Before, Zip_Requests())
        Assert.Contains("<lastupd>2000-01-31</lastupd>", File.ReadAllText(my_DBFile))

        ' automatic updating on (the key removed): the next selection downloads the series again
        File.WriteAllText(Data_Path() & "Config.ini", my_Config)
        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710102"))
        ' Wait_For polls the log on the UI thread every 100 ms for up to 5 seconds. It expects
        ' exactly one new request, not several.
        Assert.True(Wait_For(Function() Zip_Requests() = my_Before + 1, 5))
        Dim my_Today As String = Now.ToString("yyyy-MM-dd")
        ' The library holds one row per season, as the searches by id and season further down
        ' show. So the two rows of 70001 get today's date while the other series keeps the old
        ' one.
        Assert.Equal(2, Regex.Matches(File.ReadAllText(my_DBFile), "<lastupd>" & my_Today & "</lastupd>").Count)
        Assert.Contains("<lastupd>2000-01-31</lastupd>", File.ReadAllText(my_DBFile))
        ' the clicked episode is found again in the rebuilt tree and shown
        Assert.Equal("70001\1\710102", UI(Function() my_Main.TreeView_TV.SelectedNode.Name))
        Assert.Equal("Low Tide", UI(Function() my_Main.TB_Series_Ep_Title.Text))
        Assert.Equal("Info updated: " & my_Today, UI(Function() my_Main.Label_UpdateDate.Text))
        ' now up to date: no further download
        Select_Node(my_Main, Tree_Node(my_Main, "70001\2\710201"))
        ' 710201 belongs to the series just refreshed, which is now dated today, so the count
        ' stays at one over the baseline.
        Assert.Equal(my_Before + 1, Zip_Requests())
        ' the other series, refreshed in turn: its clicked episode is shown again too
        Select_Node(my_Main, Tree_Node(my_Main, "70002\1\720101"))
        Assert.DoesNotContain("2000-01-31", File.ReadAllText(my_DBFile))
        ' Assert.Same checks object identity against a fresh lookup. The selection must point at a
        ' node of the rebuilt tree, not at a node from the old one.
        Assert.Same(Tree_Node(my_Main, "70002\1\720101"), UI(Function() my_Main.TreeView_TV.SelectedNode))
        Assert.Equal("First Watch", UI(Function() my_Main.TB_Series_Ep_Title.Text))
        Assert.Equal("Info updated: " & my_Today, UI(Function() my_Main.Label_UpdateDate.Text))
    End Sub

    <Fact>
    Public Sub Cast_Member_Photo_Shows_From_The_Actors_Folder()
        Dim my_Main = Main_Window()
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710101"))
        ' the cast list is on the Cast tab, above the gallery
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Cast)
        ' Selecting the first cast row is what loads the actor photo into PB_Cast_Actor.
        UI(Sub() my_Main.ListView_Cast.Items(0).Selected = True)
        Assert.True(Ends_With(UI(Function() my_Main.PB_Cast_Actor.Tag), "images/actors/80001.jpg"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/actors/80001.jpg"))
        Assert.True(UI(Function() my_Main.PB_Cast_Actor.Image IsNot my_Main.PB_Blank_Actor.Image))
        ' an actor without a photo (Ida Voss) shows the blank actor
        UI(Sub() my_Main.ListView_Cast.SelectedItems.Clear())
        UI(Sub() my_Main.ListView_Cast.Items(2).Selected = True)
        ' An actor without a photo leaves the tag empty and shows the blank actor Image object.
        Assert.Equal("", UI(Function() CStr(my_Main.PB_Cast_Actor.Tag)))
        Assert.True(UI(Function() my_Main.PB_Cast_Actor.Image Is my_Main.PB_Blank_Actor.Image))
    End Sub

    <Fact>
    Public Sub Update_Series_Or_Season_From_Its_Menu()
        Dim my_Main = Main_Window()
        Dim my_DBFile As String = Data_Path() & "DB_Data/TvSeriesDB.xml"
        Dim my_Actors As String = Data_Path() & "DB_Data/seriesData/70001-actors.xml"
        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710101"))

        ' series menu: the whole series is downloaded again and the selected episode kept
        File.Delete(my_Actors)
        Dim my_Before As Integer = Zip_Requests()
        ' The right click aims the series menu at this node, and the menu text carries the series
        ' name.
        Right_Click_Node(my_Main, Tree_Node(my_Main, "70001"))
        Assert.Equal("Update series [Harbor Lights]", UI(Function() my_Main.TSM_Upd_Series.Text))
        Raise(my_Main.TSM_Upd_Series, "Click")
        Assert.True(Wait_For(Function() Zip_Requests() = my_Before + 1, 5))
        Assert.True(File.Exists(my_Actors))
        Assert.Equal("70001\1\710101", UI(Function() my_Main.TreeView_TV.SelectedNode.Name))

        ' season menu: the series is downloaded again; the library keeps both seasons
        File.Delete(my_Actors)
        Right_Click_Node(my_Main, Tree_Node(my_Main, "70001", "1"))
        Assert.Equal("Update [Harbor Lights] / season [1]", UI(Function() my_Main.TSM_Upd_Season.Text))
        Raise(my_Main.TSM_Upd_Season, "Click")
        ' The season update requests the same series zip, so the count is now two over the
        ' baseline.
        Assert.True(Wait_For(Function() Zip_Requests() = my_Before + 2, 5))
        Assert.True(File.Exists(my_Actors))
        ' The library file is opened here with the program's Class_XMLDB, independently of the
        ' window, to check the rows actually stored.
        Dim my_DB As New Class_XMLDB(my_DBFile)
        my_DB.DB_Open("", "")
        ' The season-1 row keeps its category after the update, and the season-2 row is not
        ' dropped.
        Assert.True(my_DB.RS_Search("id='70001' and season='1' and category='TV Series'"))
        Assert.True(my_DB.RS_Search("id='70001' and season='2'"))
        ' Only the first nine characters of each season node's text are compared, and they are
        ' sorted so the tree's order does not matter.
        Assert.Equal({"Season 01", "Season 02"}, UI(Function() Tree_Node(my_Main, "70001").Nodes.Cast(Of TreeNode).Select(Function(n) Strings.Left(n.Text, 9)).OrderBy(Function(n) n).ToArray))
    End Sub

    <Fact>
    Public Sub Cast_Gallery_Shows_A_Tile_For_Each_Actor_Photo()
        Dim my_Main = Main_Window()
        ' a series node: the cast comes from the series actors; Ida Voss has no photo
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        Select_Node(my_Main, Tree_Node(my_Main, "70001"))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Cast)
        ' Each tile is written as "tag@left,top", with backslashes in the tag turned into slashes,
        ' so both the photo and the position can be checked.
        Dim my_Tiles = UI(Function() my_Main.Panel_Cast.Controls.Cast(Of Control).Select(Function(c) CStr(c.Tag).Replace("\", "/") & "@" & c.Left & "," & c.Top).ToList)
        ' The series has three actors but only two tiles, because Ida Voss has no photo. The
        ' second tile sits to the right of the first on the same row.
        Assert.Equal(2, my_Tiles.Count)
        Assert.Contains(my_Tiles, Function(t) t.EndsWith("images/actors/80001.jpg@2,2"))
        Assert.Contains(my_Tiles, Function(t) t.EndsWith("images/actors/80002.jpg@87,2"))
        ' The counter matches the number of cast rows, not tiles: 3 here and 5 for the episode
        ' below. The label is hidden once loading is done.
        Assert.Equal("Downloading images [03] / [03]", UI(Function() my_Main.Label_Cast_Image.Text))
        Assert.False(UI(Function() my_Main.Label_Cast_Image.Visible))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/actors/80002.jpg"))

        ' an episode: its guest stars join the list (Tobias Renn again gets a tile, Ada Finch none)
        Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710101"))
        ' Selecting an episode brought the Series tab back, so the Cast tab is selected again
        ' before counting tiles.
        Assert.Same(UI(Function() my_Main.TabPage_Series), UI(Function() my_Main.TabControl_Tv.SelectedTab))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Cast)
        Assert.Equal(3, UI(Function() my_Main.Panel_Cast.Controls.Count))
        Assert.Equal("Downloading images [05] / [05]", UI(Function() my_Main.Label_Cast_Image.Text))
        ' The panel's tag holds the series and season of the episode shown, as "70001-1".
        Assert.Equal("70001-1", UI(Function() CStr(my_Main.Panel_Cast.Tag)))
    End Sub

    <Fact>
    Public Sub Posters_Show_Six_A_Page_With_Paging()
        Dim my_Main = Main_Window()
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        Select_Node(my_Main, Tree_Node(my_Main, "70001"))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Posters)
        ' The six boxes are collected on the UI thread, as every control access in these tests is.
        Dim my_Boxes = UI(Function() {my_Main.PB_Posters_1, my_Main.PB_Posters_2, my_Main.PB_Posters_3, my_Main.PB_Posters_4, my_Main.PB_Posters_5, my_Main.PB_Posters_6})
        Assert.Equal("Page [01] / [02]", UI(Function() my_Main.Label_Posters_Page.Text))
        ' The first page fills all six boxes with posters 1 to 6 and saves a tmb_ thumbnail for
        ' each.
        For my_I As Integer = 0 To 5
            Dim my_Box = my_Boxes(my_I)
            Assert.True(Ends_With(UI(Function() my_Box.Tag), "images/posters/70001-" & (my_I + 1) & ".jpg"))
            Assert.True(UI(Function() my_Box.Visible))
            Assert.True(File.Exists(Data_Path() & "DB_Data/images/posters/tmb_70001-" & (my_I + 1) & ".jpg"))
        Next
        ' next page: the seventh poster alone; next again stays there
        Raise(my_Main.Label_Posters_Next, "Click")
        Assert.Equal("Page [02] / [02]", UI(Function() my_Main.Label_Posters_Page.Text))
        Assert.True(Ends_With(UI(Function() my_Main.PB_Posters_1.Tag), "images/posters/70001-7.jpg"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/posters/tmb_70001-7.jpg"))
        ' Seven posters at six a page make two pages, so page 2 shows one poster and hides the
        ' other five boxes.
        Assert.Equal({True, False, False, False, False, False}, UI(Function() my_Boxes.Select(Function(b) b.Visible).ToArray))
        Raise(my_Main.PB_Posters_Next, "Click")
        Assert.Equal("Page [02] / [02]", UI(Function() my_Main.Label_Posters_Page.Text))
        ' back to the first page; previous again stays there
        Raise(my_Main.PB_Posters_Prev, "Click")
        Assert.Equal("Page [01] / [02]", UI(Function() my_Main.Label_Posters_Page.Text))
        Assert.True(Ends_With(UI(Function() my_Main.PB_Posters_6.Tag), "images/posters/70001-6.jpg"))
        Raise(my_Main.Label_Posters_Prev, "Click")
        Assert.Equal("Page [01] / [02]", UI(Function() my_Main.Label_Posters_Page.Text))
        ' An empty status line means no picture download failed; the last test shows the error
        ' text.
        Assert.Equal("", UI(Function() my_Main.Label_Status.Text))
    End Sub

    <Fact>
    Public Sub Fanart_Shows_Six_A_Page_With_Paging()
        Dim my_Main = Main_Window()
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        Select_Node(my_Main, Tree_Node(my_Main, "70001"))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Fanart)
        Dim my_Boxes = UI(Function() {my_Main.PB_Fanart_1, my_Main.PB_Fanart_2, my_Main.PB_Fanart_3, my_Main.PB_Fanart_4, my_Main.PB_Fanart_5, my_Main.PB_Fanart_6})
        Assert.Equal("Page [01] / [02]", UI(Function() my_Main.Label_Fanart_Page.Text))
        For my_I As Integer = 0 To 5
            Dim my_Box = my_Boxes(my_I)
            Assert.True(Ends_With(UI(Function() my_Box.Tag), "images/fanart/70001/70001-" & (my_I + 1) & ".jpg"))
            Assert.True(File.Exists(Data_Path() & "DB_Data/images/fanart/70001/tmb_70001-" & (my_I + 1) & ".jpg"))
        Next
        ' next page: the last two; next again stays there
        Raise(my_Main.PB_Fanart_Next, "Click")
        ' Eight fan art pictures give two pages, and page 2 shows pictures 7 and 8 in the first
        ' two boxes.
        Assert.Equal("Page [02] / [02]", UI(Function() my_Main.Label_Fanart_Page.Text))
        Assert.True(Ends_With(UI(Function() my_Main.PB_Fanart_2.Tag), "images/fanart/70001/70001-8.jpg"))
        Assert.Equal({True, True, False, False, False, False}, UI(Function() my_Boxes.Select(Function(b) b.Visible).ToArray))
        Raise(my_Main.Label_Fanart_Next, "Click")
        Assert.Equal("Page [02] / [02]", UI(Function() my_Main.Label_Fanart_Page.Text))
        Raise(my_Main.Label_Fanart_Prev, "Click")
        Assert.Equal("Page [01] / [02]", UI(Function() my_Main.Label_Fanart_Page.Text))
        Raise(my_Main.PB_Fanart_Prev, "Click")
        Assert.Equal("Page [01] / [02]", UI(Function() my_Main.Label_Fanart_Page.Text))
        ' the posters tab hid the fan art pictures, and back again
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Posters)
        ' Selecting the Posters tab leaves every fan art box hidden.
        Assert.False(UI(Function() my_Boxes.Any(Function(b) b.Visible)))
    End Sub

    <Fact>
    Public Sub Failed_Picture_Downloads_Report_An_Error_And_Only_The_Episode_View_Goes_Offline()
        ' the series data names pictures the server does not have
        Dim my_Files As String() = {"70001.xml", "70001-actors.xml", "70001-banners.xml"}
        ' The original texts are kept so the Finally block can put back the files this test
        ' changes.
        Dim my_Saved As New Dictionary(Of String, String)
        For Each my_File In my_Files
            my_Saved(my_File) = File.ReadAllText(Data_Path() & "DB_Data/seriesData/" & my_File)
        Next
        Dim my_Main = Main_Window()
        Try
            File.WriteAllText(Data_Path() & "DB_Data/seriesData/70001-banners.xml", my_Saved("70001-banners.xml").Replace("posters/70001-7.jpg", "posters/70001-77.jpg"))
            File.WriteAllText(Data_Path() & "DB_Data/seriesData/70001-actors.xml", my_Saved("70001-actors.xml").Replace("<Image>actors/80001.jpg", "<Image>actors/80077.jpg"))
            File.WriteAllText(Data_Path() & "DB_Data/seriesData/70001.xml", my_Saved("70001.xml").Replace("episodes/70001/710103.jpg", "episodes/70001/710177.jpg"))

            ' a poster page where one of its pictures fails
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
            Select_Node(my_Main, Tree_Node(my_Main, "70001"))
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Posters)
            ' Page 2 holds only the renamed poster. Its failed download hides the box and shows
            ' the retry error, while offline mode stays off.
            Raise(my_Main.Label_Posters_Next, "Click")
            Assert.Equal("Page [02] / [02]", UI(Function() my_Main.Label_Posters_Page.Text))
            Assert.Equal("ERROR: Error while downloading some images, please retry", UI(Function() my_Main.Label_Status.Text))
            Assert.False(UI(Function() my_Main.PB_Posters_1.Visible))
            Assert.False(PRG_OFFLINE_Mode)

            ' an actor's photo that fails: the error shows, the program stays online
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
            Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710101"))
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Cast)
            ' The first cast row now names the missing actor photo. The blank actor is shown and
            ' the status reports the failure, but the offline label stays hidden.
            UI(Sub() my_Main.ListView_Cast.Items(0).Selected = True)
            Assert.True(UI(Function() my_Main.PB_Cast_Actor.Image Is my_Main.PB_Blank_Actor.Image))
            Assert.StartsWith("ERROR: cannot download data from ", UI(Function() my_Main.Label_Status.Text))
            Assert.False(UI(Function() my_Main.Label_Offline.Visible))

            ' an episode whose screenshot fails: server unreachable and offline mode
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
            ' Only the failed screenshot switches the program to offline mode, with the
            ' placeholder image and the offline label.
            Select_Node(my_Main, Tree_Node(my_Main, "70001\1\710103"))
            Assert.Equal("Dark Night", UI(Function() my_Main.TB_Series_Ep_Title.Text))
            Assert.True(UI(Function() my_Main.PB_Series_Screen.Image Is my_Main.PB_NOT_Screens.Image))
            Assert.StartsWith("ERROR: cannot download data from ", UI(Function() my_Main.Label_Status.Text))
            Assert.True(UI(Function() my_Main.Label_Offline.Visible))
            Assert.True(PRG_OFFLINE_Mode)
        Finally
            ' The window is shared by the whole class, so whether or not an assertion failed, the
            ' files are restored, the offline label is clicked and the posters go back to page 1.
            For Each my_File In my_Files
                File.WriteAllText(Data_Path() & "DB_Data/seriesData/" & my_File, my_Saved(my_File))
            Next
            Raise(my_Main.Label_Offline, "Click")
            Raise(my_Main.Label_Posters_Prev, "Click")
        End Try
        ' The click on the offline label is expected to have turned offline mode off again, so
        ' later tests start online.
        Assert.False(PRG_OFFLINE_Mode)
    End Sub

End Class
