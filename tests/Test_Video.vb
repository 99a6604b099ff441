Imports System.ComponentModel
Imports System.Reflection
Imports Free_TvDB

'   the online video lists, the opening theme of a series, the YouTube search, the opening-theme and bloopers galleries
Public Class Test_Video

    ''' <summary>
    ''' Ten video ids: eight in the TV series list and two in the anime list, which makes the "Total
    ''' video indexed: 10" checked in Assert_Lists_Filled.
    ''' </summary>
    Private Const VIDEO_Gallery As String = "HLopening01|HLseason2op|DLopening01|CCopening01|MFopening01|GOopening01|NSopening01|PTopening01|SLopening01|KAopening01"
    ''' <summary>
    ''' Six bloopers ids, as many as there are bloopers boxes.
    ''' </summary>
    Private Const VIDEO_Bloopers As String = "HLbloopers1|HLbloopers2|HPgagreel01|DLouttakes1|CCbloopers1|MFbloopers1"

    <Fact>
    Public Sub Video_Lists_Download_At_Start_And_Again_From_The_Indexed_Labels()
        ' Reset_Data leaves no stamp and no lists, so the start has to download them.
        Reset_Data()
        ' Log offsets taken before an action limit each check to the requests that action made.
        Dim my_From As Long = Log_Size("standin.log")
        Dim my_Main = Start_Main()

        ' at start: the stamp, then the zip (no stamp stored yet); both lists saved, the stamp kept
        Dim my_Log As String = Wait_Log("standin.log", my_From, "freetvdb-data.zip")
        Assert.Contains("GET http://www.tvcatalog-host.example/data/freetvdb-data.txt -> 200", my_Log)
        Assert.Contains("GET http://www.tvcatalog-host.example/data/freetvdb-data.zip -> 200", my_Log)
        ' Both files start with their header line; the later test shows a file without it is
        ' rejected.
        Assert.StartsWith("#freetvdb.video#", File.ReadAllText(Data_Path() & "DB_Data/Video.txt"))
        Assert.StartsWith("#freetvdb.bloopers#", File.ReadAllText(Data_Path() & "DB_Data/Bloopers.txt"))
        ' The stamp read from the server is stored in the settings.
        Assert.Contains("videoLastUpdate=2024-03-01", File.ReadAllText(Data_Path() & "Config.ini"))
        Assert_Lists_Filled(my_Main)
        ' The second item of the TV series list is the second-season video of Harbor Lights.
        Assert.Equal("HLseason2op", UI(Function() CStr(my_Main.ListView_VGallery_TVSeries.Items(1).Tag)))
        ' The anime list shows series names in list order.
        Assert.Equal({"Star Lantern", "Kite Academy"}, UI(Function() my_Main.ListView_VGallery_Anime.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray))

        ' "download again" with the stamp unchanged: the stamp is asked, nothing downloaded again
        ' (nor the thumbnails already saved)
        Dim my_Saved() As String = Directory.GetFiles(Data_Path() & "DB_Data/images/youtube").Select(Function(f) Path.GetFileNameWithoutExtension(f)).ToArray
        ' Fifteen equals the nine gallery boxes plus the six bloopers boxes.
        Assert.Equal(15, my_Saved.Length)
        my_From = Log_Size("standin.log")
        Raise(my_Main.Label_VideoGallery_Indexed, "Click")
        ' Waiting only for the stamp request, since no zip request is expected to follow.
        my_Log = Wait_Log("standin.log", my_From, "freetvdb-data.txt", 300)
        Assert.Contains("freetvdb-data.txt", my_Log)
        Assert.DoesNotContain("freetvdb-data.zip", my_Log)
        ' No thumbnail already on disk is asked for again, in the same "/vi/id/" path form as the
        ' thumbnail requests in the developer check.
        Assert.All(my_Saved, Sub(t) Assert.DoesNotContain("/vi/" & t & "/", my_Log))
        Assert_Lists_Filled(my_Main)

        ' a local list without its header (stamp unchanged): not used, the user is told
        File.WriteAllText(Data_Path() & "DB_Data/Video.txt", "Harbor Lights|70001|HLopening01" & vbLf)
        ' The list is cleared so that only the message from this click is checked.
        MsgBox_Texts.Clear()
        Raise(my_Main.Label_VideoGallery_Indexed, "Click")
        Assert.Contains("Incorrect video list format", MsgBox_Texts)
        ' The label both reports the bad format and remains the way to download the list again.
        Assert.Equal("Incorrect video list format - Click here to download again the video list", UI(Function() my_Main.Label_VideoGallery_Indexed.Text))
        Assert.Equal(0, UI(Function() my_Main.ListView_VGallery_TVSeries.Items.Count))
        ' The bloopers list comes from its own file and is still read.
        Assert.Equal("Total video indexed: 6 (updated on 2024-02-15)", UI(Function() my_Main.Label_Bloopers_Indexed.Text))

        ' a stored stamp older than the server's: the lists are downloaded again and the stamp saved
        File.WriteAllText(Data_Path() & "Config.ini", File.ReadAllText(Data_Path() & "Config.ini").Replace("videoLastUpdate=2024-03-01", "videoLastUpdate=2024-01-01"))
        ' The stored stamp was set older than the server's, so this click must download again.
        my_From = Log_Size("standin.log")
        ' The bloopers label starts the same download as the video gallery label.
        Raise(my_Main.Label_Bloopers_Indexed, "Click")
        Assert.Contains("GET http://www.tvcatalog-host.example/data/freetvdb-data.zip -> 200", Wait_Log("standin.log", my_From, "freetvdb-data.zip"))
        Assert.StartsWith("#freetvdb.video#", File.ReadAllText(Data_Path() & "DB_Data/Video.txt"))
        ' The stamp is saved back from the server's value.
        Assert.Contains("videoLastUpdate=2024-03-01", File.ReadAllText(Data_Path() & "Config.ini"))
        Assert_Lists_Filled(my_Main)
    End Sub

    <Fact>
    Public Sub Opening_Theme_Tab_Shows_The_Indexed_Video_Of_The_Selected_Season()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        ' Clearing the selection makes the video tab show its state for no series.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = Nothing)
        ' The tab is selected after the tree is cleared, so it opens with nothing selected.
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Video)

        ' nothing selected
        Assert.Equal("Opening theme", UI(Function() my_Main.Label_Video_Series.Text))
        ' With no series selected the YouTube search cannot start.
        Assert.False(UI(Function() my_Main.Button_Find_YouTube_Video.Enabled))

        ' season 2 has its own video ("70001-2")
        Dim my_Series As TreeNode = UI(Function() my_Main.TreeView_TV.Nodes(0).Nodes("70001"))
        ' Season nodes are named by their number under the series node, which is named by its id.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Series.Nodes("2"))
        Assert.Equal("Harbor Lights (season 2) - opening theme", UI(Function() my_Main.Label_Video_Series.Text))
        Assert.Equal("Opening theme video - YouTube URL: http://youtu.be/HLseason2op", UI(Function() my_Main.Label_Video_URL.Text))
        Assert.Equal("http://youtu.be/HLseason2op", UI(Function() CStr(my_Main.Label_Video_URL.Tag)))
        Assert.True(UI(Function() my_Main.Button_Find_YouTube_Video.Enabled And my_Main.Button_Find_YouTube_Bloopers.Enabled))
        ' The button keeps "id|name" of the series for its search.
        Assert.Equal("70001|Harbor Lights", UI(Function() CStr(my_Main.Button_Find_YouTube_Video.Tag)))
        ' An indexed video is found, so no YouTube search results are shown.
        Assert.False(UI(Function() my_Main.Panel_YouTube_Opening.Visible))

        ' season 1 has none of its own: the series' video ("70001"), shown without a season
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Series.Nodes("1"))
        ' The label has no season when the series' own video is used.
        Assert.Equal("Harbor Lights - opening theme", UI(Function() my_Main.Label_Video_Series.Text))
        Assert.Equal("http://youtu.be/HLopening01", UI(Function() CStr(my_Main.Label_Video_URL.Tag)))

        ' a category is no series: nothing is played and the window is not left busy
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        ' The category node is selected while another tab is shown, and the video tab is opened
        ' after.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0))
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Video)
        Assert.False(UI(Function() my_Main.Button_Find_YouTube_Video.Enabled))
        ' The video tab must not leave the busy state on when it finds no series.
        Assert.False(PRG_Busy)
    End Sub

    <Fact>
    Public Sub Series_Without_Opening_Theme_Searches_YouTube_And_Plays_A_Found_Video()
        Dim my_Main = Fresh_Start()
        ' Harbor Patrol has no video in the lists, which sends it to the YouTube search.
        Add_Series("harbor", "70002")
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Video)
        ' Only requests after selecting the series are checked.
        Dim my_From As Long = Log_Size("standin.log")

        ' no video indexed for 70002: the opening theme is searched on YouTube, three pages
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0).Nodes("70002"))
        ' The third page is the last one asked, so waiting for it waits for the whole search.
        Dim my_Log As String = Wait_Log("standin.log", my_From, "search_query=Harbor+Patrol+opening&page=3")
        For my_Page As Integer = 1 To 3
            Assert.Contains("GET http://www.youtube.com/results?search_query=Harbor+Patrol+opening&page=" & my_Page & " -> 200", my_Log)
        Next
        Assert.Equal("Harbor Patrol - opening theme", UI(Function() my_Main.Label_Video_Series.Text))
        Assert.Equal("These are the most related video found on YouTube (search keywords: Harbor Patrol opening) - click to view:", UI(Function() my_Main.Label_YouTube_Opening.Text))
        ' The close button is shown together with the results panel.
        Assert.True(UI(Function() my_Main.Panel_YouTube_Opening.Visible And my_Main.PB_Close_YT_Video.Visible))

        ' thumbnails in a row: the opening first, then the other titles holding the series' words
        Dim my_Thumbs As List(Of PictureBox) = UI(Function() my_Main.Panel_YouTube_Opening_Video.Controls.OfType(Of PictureBox).OrderBy(Function(p) p.Left).ToList)
        ' Ids are taken from the first field of each thumbnail's Tag, sorted by their left edge.
        Assert.Equal({"HPopening01", "HLopening01", "HLfanvideo1", "HPgagreel01", "HPtrailer01", "HLseason2op", "HLthemefull", "HLbloopers1", "HLbloopers2"},
                     my_Thumbs.Select(Function(p) CStr(p.Tag).Split("|"c)(0)).ToArray)
        ' A thumbnail's Tag is "id|title".
        Assert.Equal("HPopening01|Harbor Patrol opening credits", UI(Function() CStr(my_Thumbs(0).Tag)))
        Assert.Equal("Harbor Patrol opening credits", Tooltip_Of(my_Thumbs(0)))
        ' The tooltip keeps the title as it is, quotes included.
        Assert.Equal("Harbor Lights & Harbor Patrol ""crossover"" fan video", Tooltip_Of(my_Thumbs(2)))
        ' Each thumbnail has an image and is 66 pixels wide.
        Assert.True(UI(Function() my_Thumbs.All(Function(p) p.Image IsNot Nothing And p.Width = 66)))
        ' The third thumbnail's left edge pins down the spacing of the row.
        Assert.Equal(142, UI(Function() my_Thumbs(2).Left))
        ' Thumbnails are saved by video id.
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/youtube/HPopening01.jpg"))

        ' a click on a thumbnail plays it; the close button hides the panel
        Raise(my_Thumbs(3), "MouseClick")
        ' Playing a thumbnail puts its title, from its Tag, into the series label.
        Assert.Equal("Harbor Patrol gag reel bloopers", UI(Function() my_Main.Label_Video_Series.Text))
        Raise(my_Main.PB_Close_YT_Video, "Click")
        Assert.False(UI(Function() my_Main.Panel_YouTube_Opening.Visible))

        ' the two buttons: bloopers videos, related videos
        my_From = Log_Size("standin.log")
        Raise(my_Main.Button_Find_YouTube_Bloopers, "Click")
        ' The bloopers button searches only its first page, with "bloopers" added to the name.
        Assert.Contains("search_query=Harbor+Patrol+bloopers&page=1", Wait_Log("standin.log", my_From, "search_query=Harbor+Patrol+bloopers&page=1"))
        Assert.True(UI(Function() my_Main.Panel_YouTube_Opening.Visible))
        Assert.Equal("These are the most related video found on YouTube (search keywords: Harbor Patrol bloopers) - click to view:", UI(Function() my_Main.Label_YouTube_Opening.Text))
        Assert.StartsWith("HPgagreel01|", UI(Function() CStr(my_Main.Panel_YouTube_Opening_Video.Controls.OfType(Of PictureBox).OrderBy(Function(p) p.Left).First.Tag)))
        ' After the bloopers search the label shows the series name alone.
        Assert.Equal("Harbor Patrol", UI(Function() my_Main.Label_Video_Series.Text))

        my_From = Log_Size("standin.log")
        Raise(my_Main.Button_Find_YouTube_Video, "Click")
        ' The related-videos search uses the name alone.
        Assert.Contains("search_query=Harbor+Patrol&page=1", Wait_Log("standin.log", my_From, "search_query=Harbor+Patrol&page=1"))
        Assert.Equal("These are the most related video found on YouTube (search keywords: Harbor Patrol) - click to view:", UI(Function() my_Main.Label_YouTube_Opening.Text))
    End Sub

    <Fact>
    Public Sub YouTube_Search_In_Another_Language_Also_Searches_The_Localized_Name()
        Reset_Data()
        ' Changing the series language to Italian is what leads to the second, localized search.
        File.WriteAllText(Data_Path() & "Config.ini", File.ReadAllText(Data_Path() & "Config.ini").Replace("seriesLanguage=en", "seriesLanguage=it"))
        Dim my_Main = Start_Main()
        Add_Series("harbor", "70001")
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Video)
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0).Nodes("70001"))

        ' related videos: the series page gives the Italian name, searched after the English one
        Dim my_From As Long = Log_Size("standin.log")
        Raise(my_Main.Button_Find_YouTube_Video, "Click")
        ' The last page of the Italian search is waited for, as it is the last request.
        Dim my_Log As String = Wait_Log("standin.log", my_From, "search_query=Luci+del+Porto&page=3")
        ' The series page is read to get the name in the chosen language.
        Assert.Contains("GET http://www.thetvdb.com/?tab=series&id=70001 -> 200", my_Log)
        Assert.Contains("search_query=Harbor+Lights&page=1", my_Log)
        ' All three English pages come before the first Italian page.
        Assert.True(my_Log.IndexOf("search_query=Harbor+Lights&page=3") < my_Log.IndexOf("search_query=Luci+del+Porto&page=1"))
        Dim my_Thumbs As List(Of PictureBox) = UI(Function() my_Main.Panel_YouTube_Opening_Video.Controls.OfType(Of PictureBox).ToList)
        ' Results of both searches end up in the same panel.
        Assert.Contains("HLitsigla01|Luci del Porto sigla iniziale", my_Thumbs.Select(Function(p) CStr(p.Tag)))
        Assert.Contains("HLopening01|Harbor Lights Opening Theme", my_Thumbs.Select(Function(p) CStr(p.Tag)))
    End Sub

    <Fact>
    Public Sub Gallery_Shows_Nine_Opening_Themes_Plays_One_And_Shuffles()
        Reset_Data()
        ' The check file is deleted first, so its absence at the end shows the disclaimer click
        ' wrote nothing.
        If File.Exists(Data_Path() & "videolistcheck.txt") Then File.Delete(Data_Path() & "videolistcheck.txt")
        Dim my_Main = Start_Main()
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_VideoGallery)
        Dim my_Gallery() As String = VIDEO_Gallery.Split("|"c)
        ' The nine gallery boxes, in order.
        Dim my_Boxes() As PictureBox = UI(Function() {my_Main.PB_Youtube_1, my_Main.PB_Youtube_2, my_Main.PB_Youtube_3, my_Main.PB_Youtube_4, my_Main.PB_Youtube_5, my_Main.PB_Youtube_6, my_Main.PB_Youtube_7, my_Main.PB_Youtube_8, my_Main.PB_Youtube_9})

        ' nine different videos of the list, each with its thumbnail saved
        Dim my_Shown() As String = UI(Function() my_Boxes.Select(Function(p) CStr(p.Tag)).ToArray)
        ' Nine boxes, each with a different id of the ten-video list.
        Assert.Equal(9, my_Shown.Distinct.Count)
        Assert.All(my_Shown, Sub(t) Assert.Contains(t, my_Gallery))
        Assert.True(UI(Function() my_Boxes.All(Function(p) p.Visible And p.Image IsNot Nothing)))
        ' Each shown thumbnail is saved under its id.
        Assert.All(my_Shown, Sub(t) Assert.True(File.Exists(Data_Path() & "DB_Data/images/youtube/" & t & ".jpg")))

        ' a thumbnail or a list item plays the video
        Dim my_Status As List(Of String) = Record_Status(my_Main)
        Raise(my_Boxes(2), "Click")
        Assert.Contains("Loading video, please wait...", my_Status)
        my_Status.Clear()
        ' Selecting a list item is enough to start the video, with no click.
        UI(Sub() my_Main.ListView_VGallery_Anime.Items(1).Selected = True)
        Assert.Contains("Loading video, please wait...", my_Status)

        ' every video of the list comes up in some shuffle
        Dim my_Seen As New HashSet(Of String)(my_Shown)
        ' At most 40 shuffles, stopping as soon as all ten ids have been seen.
        For my_I As Integer = 1 To 40
            If my_Seen.Count = my_Gallery.Length Then Exit For
            Raise(my_Main.PB_Rotate_Videos, "Click")
            my_Shown = UI(Function() my_Boxes.Select(Function(p) CStr(p.Tag)).ToArray)
            ' Each shuffle still shows nine different videos.
            Assert.Equal(9, my_Shown.Distinct.Count)
            my_Seen.UnionWith(my_Shown)
        Next
        Assert.Equal(my_Gallery.OrderBy(Function(t) t), my_Seen.OrderBy(Function(t) t))

        ' the dead-video check is for developers only (DEV_Youtube not set)
        Raise(my_Main.Label_VideoGallery_Disclaimer, "Click")
        ' Without DEV_Youtube the disclaimer click writes no check file.
        Assert.False(File.Exists(Data_Path() & "videolistcheck.txt"))
    End Sub

    <Fact>
    Public Sub Bloopers_Show_Six_Videos_Play_One_And_Shuffle()
        Dim my_Main = Fresh_Start()
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Bloopers)
        Dim my_Boxes() As PictureBox = UI(Function() {my_Main.PB_Bloopers_1, my_Main.PB_Bloopers_2, my_Main.PB_Bloopers_3, my_Main.PB_Bloopers_4, my_Main.PB_Bloopers_5, my_Main.PB_Bloopers_6})
        ' Sorted, so the boxes are compared with the list as a set, whatever their order.
        Dim my_Bloopers() As String = VIDEO_Bloopers.Split("|"c).OrderBy(Function(t) t).ToArray

        ' six bloopers in the list: all six shown
        Assert.Equal(my_Bloopers, UI(Function() my_Boxes.Select(Function(p) CStr(p.Tag)).OrderBy(Function(t) t).ToArray))
        Assert.True(UI(Function() my_Boxes.All(Function(p) p.Visible And p.Image IsNot Nothing)))

        Dim my_Status As List(Of String) = Record_Status(my_Main)
        ' A click on a bloopers box plays its video.
        Raise(my_Boxes(4), "Click")
        Assert.Contains("Loading video, please wait...", my_Status)
        my_Status.Clear()
        UI(Sub() my_Main.ListView_Bloopers.Items(2).Selected = True)
        Assert.Contains("Loading video, please wait...", my_Status)

        Raise(my_Main.PB_Rotate_Bloopers, "Click")
        ' Six bloopers and six boxes: a shuffle can only reorder them.
        Assert.Equal(my_Bloopers, UI(Function() my_Boxes.Select(Function(p) CStr(p.Tag)).OrderBy(Function(t) t).ToArray))
        Assert.True(UI(Function() my_Boxes.All(Function(p) p.Visible And p.Image IsNot Nothing)))

        ' a list too short for the six boxes hides them; the full list, its thumbnails saved, shows them again
        Dim my_GalleryField As FieldInfo = GetType(Form_Main).GetField("PRB_DB_BloopersGallery", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The full list is kept to be put back afterwards.
        Dim my_Full As ArrayList = my_GalleryField.GetValue(my_Main)
        ' GetRange(0, 2) leaves two bloopers, fewer than the six boxes.
        UI(Sub() my_GalleryField.SetValue(my_Main, my_Full.GetRange(0, 2)))
        Raise(my_Main.PB_Rotate_Bloopers, "Click")
        ' With too short a list, every box is hidden.
        Assert.True(UI(Function() my_Boxes.All(Function(p) Not p.Visible)))
        UI(Sub() my_GalleryField.SetValue(my_Main, my_Full))
        ' Putting the full list back and shuffling again shows all six boxes.
        Raise(my_Main.PB_Rotate_Bloopers, "Click")
        Assert.True(UI(Function() my_Boxes.All(Function(p) p.Visible And p.Image IsNot Nothing)))
    End Sub

    <Fact>
    Public Sub Developer_Check_Lists_Dead_Videos_Of_Both_Lists()
        ' local lists with the server's stamp: kept as they are; one dead video in each
        Reset_Data("DEV_Youtube=Y" & vbLf & "videoLastUpdate=2024-03-01" & vbLf)
        ' Both check files are deleted, so the files read below are written by this test.
        For Each my_File In {"videolistcheck.txt", "videolistcheck_bloopers.txt"}
            If File.Exists(Data_Path() & my_File) Then File.Delete(Data_Path() & my_File)
        Next
        ' The folder is made before the lists are written into it.
        Directory.CreateDirectory(Data_Path() & "DB_Data")
        ' The stamp line matches the stored stamp, so these lists are kept; the dead video is the
        ' second line.
        File.WriteAllText(Data_Path() & "DB_Data/Video.txt", "#freetvdb.video#" & vbLf & "#freetvdb.lastupdate#2024-03-01" & vbLf &
                          "Harbor Lights|70001|HLopening01" & vbLf & "Lost Reel|70099|DEADvideo01" & vbLf)
        ' The bloopers list has one live and one dead video.
        File.WriteAllText(Data_Path() & "DB_Data/Bloopers.txt", "#freetvdb.bloopers#" & vbLf & "#freetvdb.lastupdate#2024-02-15" & vbLf &
                          "Harbor Lights bloopers (season 1)|70001|HLbloopers1" & vbLf & "Harbor Patrol lost reel|70002|DEADblooper" & vbLf)
        Try
            Dim my_From As Long = Log_Size("standin.log")
            Dim my_Main = Start_Main()
            Assert.True(DEV_Youtube)
            ' Only the stamp is asked; the zip is not downloaded.
            Assert.DoesNotContain("freetvdb-data.zip", Wait_Log("standin.log", my_From, "freetvdb-data.txt", 300))
            ' Two videos in the hand-written list.
            Assert.Equal("Total video indexed: 2 (updated on 2024-03-01)", UI(Function() my_Main.Label_VideoGallery_Indexed.Text))
            ' too few videos for the galleries: their thumbnails are hidden
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_VideoGallery)
            ' Two videos, fewer than the nine gallery boxes.
            Assert.False(UI(Function() my_Main.PB_Youtube_1.Visible))
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Bloopers)
            ' Two bloopers, fewer than the six boxes.
            Assert.False(UI(Function() my_Main.PB_Bloopers_1.Visible))

            ' every thumbnail asked again, the dead one reported
            my_From = Log_Size("standin.log")
            Raise(my_Main.Label_VideoGallery_Disclaimer, "Click")
            ' The wait ends at the dead video, the last line of the list.
            Dim my_Log As String = Wait_Log("standin.log", my_From, "DEADvideo01")
            Assert.Contains("GET http://i2.ytimg.com/vi/HLopening01/default.jpg -> 200", my_Log)
            ' The dead video's thumbnail answers 404.
            Assert.Contains("GET http://i2.ytimg.com/vi/DEADvideo01/default.jpg -> 404", my_Log)
            ' Only the dead video is written to the check file, with its id and "@reload@" as its
            ' title.
            Assert.Equal({"<yt>DEADvideo01</yt><id>70099</id><title>@reload@</title>"}, File.ReadAllLines(Data_Path() & "videolistcheck.txt"))

            Raise(my_Main.Label_Bloopers_Disclaimer, "Click")
            ' The bloopers check file starts with a "<bloopers>" line, then the dead entry in the
            ' same form.
            Assert.Equal({"<bloopers>", "<yt>DEADblooper</yt><id>70002</id><title>@reload@</title>"}, File.ReadAllLines(Data_Path() & "videolistcheck_bloopers.txt"))
        Finally
            DEV_Youtube = False                 'read from the settings only when set: as a new run of the program
        End Try
    End Sub

#Region "Helpers"

    Private Sub Assert_Lists_Filled(ByVal my_Main As Form_Main)
        ' Eight TV series and two anime videos, ten in all, as the gallery label counts.
        Assert.Equal(8, UI(Function() my_Main.ListView_VGallery_TVSeries.Items.Count))
        Assert.Equal(2, UI(Function() my_Main.ListView_VGallery_Anime.Items.Count))
        Assert.Equal(6, UI(Function() my_Main.ListView_Bloopers.Items.Count))
        ' The column headers show the counts of their lists.
        Assert.Equal("8 opening themes", UI(Function() my_Main.ColumnHeader_Video_TV.Text))
        Assert.Equal("2 opening themes", UI(Function() my_Main.ColumnHeader_Video_Anime.Text))
        Assert.Equal("6 video", UI(Function() my_Main.ColumnHeader_Bloopers.Text))
        ' The labels give the count and the stamp of each list.
        Assert.Equal("Total video indexed: 10 (updated on 2024-03-01)", UI(Function() my_Main.Label_VideoGallery_Indexed.Text))
        Assert.Equal("Total video indexed: 6 (updated on 2024-02-15)", UI(Function() my_Main.Label_Bloopers_Indexed.Text))
    End Sub

    '   the texts the status label takes from now on
    Private Function Record_Status(ByVal my_Main As Form_Main) As List(Of String)
        ' The list is filled from the UI thread as the label changes; the handler is never
        ' removed, so it keeps recording for the life of the window.
        Dim my_Texts As New List(Of String)
        ' The handler is added on the UI thread, where the label's events are raised.
        UI(Sub() AddHandler my_Main.Label_Status.TextChanged, Sub() my_Texts.Add(my_Main.Label_Status.Text))
        Return my_Texts
    End Function

    '   the tooltip text a control was given (the program keeps no reference to its ToolTip)
    Private Function Tooltip_Of(ByVal my_Control As Control) As String
        ' Runs on the UI thread, where the control and its handlers are read.
        Return UI(Function()
                      ' the key of the MouseEnter handlers, where the ToolTip hooks in (Mono's name, then .NET's)
                      Dim my_Field As FieldInfo = If(GetType(Control).GetField("MouseEnterEvent", BindingFlags.NonPublic Or BindingFlags.Static), GetType(Control).GetField("EventMouseEnter", BindingFlags.NonPublic Or BindingFlags.Static))
                      ' The event key is a static field, so it is read with no instance.
                      Dim my_Key As Object = my_Field.GetValue(Nothing)
                      ' The protected Events list of Component holds the control's handlers by
                      ' key.
                      Dim my_Events As EventHandlerList = GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(my_Control, Nothing)
                      ' No MouseEnter handler means no tooltip.
                      If my_Events(my_Key) Is Nothing Then Return Nothing
                      For Each my_Handler In my_Events(my_Key).GetInvocationList
                          ' The handler whose target is a ToolTip gives the ToolTip that holds the
                          ' control's text.
                          If TypeOf my_Handler.Target Is ToolTip Then Return CType(my_Handler.Target, ToolTip).GetToolTip(my_Control)
                      Next
                      ' Handlers exist, but none belongs to a ToolTip.
                      Return Nothing
                  End Function)
    End Function

#End Region

End Class
