Imports Free_TvDB

'   the IMDb pictures tab: the list cache, a page of thumbnails, paging, the stop button
Public Class Test_IMDB

    ''' <summary>
    ''' Cache file for the title tt7000101, the IMDb id that series 70001 carries. The tests read
    ''' it, check its date and age it by rewriting that date.
    ''' </summary>
    Private Const IMDB_Cache As String = "DB_Data/images/imdb/img-tt7000101.xml"

    <Fact>
    Public Sub IMDb_Tab_Caches_The_List_And_Shows_Pages_Of_Thumbnails()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002")
        ' With no node selected, switching to the tab shows the prompt instead of thumbnails.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = Nothing)
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_IMDB_Images)
        Assert.Equal("Select a series to view images!", UI(Function() my_Main.Label_IMDB_Images.Text))

        ' first visit: the media index is read page by page, the list cached, page 1 shown
        Dim my_From As Long = Log_Size("standin.log")
        ' Selecting the series starts the loading. The stop button stays visible until the loading
        ' ends, so its hiding is the sign that the page is complete.
        Select_Series(my_Main, "70001")
        Assert.True(Wait_For(Function() Page_Text(my_Main) = "Page [1] / [2]" And Not my_Main.Button_IMDB_Stop.Visible))
        ' Only log text written after my_From is read, so requests from earlier steps cannot
        ' satisfy the asserts below.
        Dim my_Log As String = Wait_Log("standin.log", my_From, "mediaindex?page=3", 300)
        Assert.Contains("GET http://www.imdb.com/title/tt7000101/mediaindex -> 200", my_Log)
        Assert.Contains("GET http://www.imdb.com/title/tt7000101/mediaindex?page=2 -> 200", my_Log)
        ' Reading stops at page 3, so no fourth index page is asked for.
        Assert.DoesNotContain("mediaindex?page=4", my_Log)

        Dim my_Cache As String = File.ReadAllText(Data_Path() & IMDB_Cache)
        ' The cache stamps today's date as yyyy-MM-dd. The 7-day age check later in this test
        ' compares against this stamp.
        Assert.Contains("<lastupdate>" & Today.ToString("yyyy-MM-dd") & "</lastupdate>", my_Cache)
        ' Split returns one more piece than there are separators, so subtracting 1 counts the
        ' image entries: 23.
        Assert.Equal(23, Split(my_Cache, "<image url=").Length - 1)
        ' The three urls end in "@@", "@" and nothing, and each is cached exactly as read.
        Assert.Contains("<image url=""http://ia.media-imdb.com/images/M/MV5BhLights01@@.jpg""></image>", my_Cache)
        Assert.Contains("<image url=""http://ia.media-imdb.com/images/M/MV5BhLights05@.jpg""></image>", my_Cache)
        Assert.Contains("<image url=""http://ia.media-imdb.com/images/M/MV5BhLights20.jpg""></image>", my_Cache)

        ' 20 thumbnails of 100 x 100, saved next to their pictures
        Assert.Equal(20, Thumbnails(my_Main).Count)
        ' Every PictureBox holds an image of exactly 100 x 100.
        Assert.True(UI(Function() Thumbnails(my_Main).All(Function(p) p.Image IsNot Nothing AndAlso p.Image.Width = 100 And p.Image.Height = 100)))
        Assert.Contains("GET http://ia.media-imdb.com/images/M/MV5BhLights05@.jpg -> 200", my_Log)
        ' The picture is stored in a folder named by the title id, with the "@" of
        ' MV5BhLights05@.jpg dropped from the file name. Its thumbnail sits beside it with a
        ' "tmb_" prefix.
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/imdb/tt7000101/MV5BhLights05.jpg"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/imdb/tt7000101/tmb_MV5BhLights05.jpg"))
        ' The bytes are loaded through a MemoryStream, so no handle stays open on the thumbnail
        ' file while it is checked.
        Using my_Thumb As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(Data_Path() & "DB_Data/images/imdb/tt7000101/tmb_MV5BhLights20.jpg")))
            Assert.Equal(New Size(100, 100), my_Thumb.Size)
        End Using
        ' A label in the panel names the title page the pictures come from.
        Assert.Contains("IMDb images - http://www.imdb.com/title/tt7000101", UI(Function() my_Main.Panel_IMDB_Images.Controls.OfType(Of Label).Select(Function(l) l.Text).ToList))

        ' paging: the last page holds 3; past the end nothing changes; back to page 1
        Raise(Page_Label(my_Main, "N"), "MouseClick")
        ' Page 2 holds the remaining 23 - 20 = 3 thumbnails.
        Assert.Equal("Page [2] / [2]", Page_Text(my_Main))
        Assert.Equal(3, Thumbnails(my_Main).Count)
        ' On the last page "N" changes neither the page text nor the count.
        Raise(Page_Label(my_Main, "N"), "MouseClick")
        Assert.Equal("Page [2] / [2]", Page_Text(my_Main))
        Assert.Equal(3, Thumbnails(my_Main).Count)
        Raise(Page_Label(my_Main, "P"), "MouseClick")
        Assert.Equal("Page [1] / [2]", Page_Text(my_Main))
        Assert.Equal(20, Thumbnails(my_Main).Count)

        ' a series without IMDb id
        Select_Series(my_Main, "70002")
        ' A series with no IMDb id shows the message and leaves no thumbnails in the panel.
        Assert.True(Wait_For(Function() my_Main.Label_IMDB_Images.Visible And my_Main.Label_IMDB_Images.Text = "IMDb ID not found. Cannot download images."))
        Assert.Equal(0, Thumbnails(my_Main).Count)

        ' back within 7 days: the cached list and pictures, nothing asked
        my_From = Log_Size("standin.log")
        Select_Series(my_Main, "70001")
        Assert.True(Wait_For(Function() Page_Text(my_Main) = "Page [1] / [2]" And Not my_Main.Button_IMDB_Stop.Visible))
        Assert.Equal(20, Thumbnails(my_Main).Count)
        ' Everything logged since the offset is read, with no particular text to wait for, and
        ' must hold no request to either host.
        my_Log = Wait_Log("standin.log", my_From, "", 300)
        Assert.DoesNotContain("www.imdb.com", my_Log)
        Assert.DoesNotContain("ia.media-imdb.com", my_Log)

        ' a list older than 7 days is read again
        File.WriteAllText(Data_Path() & IMDB_Cache, File.ReadAllText(Data_Path() & IMDB_Cache).Replace(Today.ToString("yyyy-MM-dd"), "2000-01-01"))
        ' Passing through 70002 first makes the following selection of 70001 a real change of
        ' node, which reloads the tab.
        Select_Series(my_Main, "70002")
        Assert.True(Wait_For(Function() my_Main.Label_IMDB_Images.Text = "IMDb ID not found. Cannot download images."))
        my_From = Log_Size("standin.log")
        Select_Series(my_Main, "70001")
        Assert.True(Wait_For(Function() Page_Text(my_Main) = "Page [1] / [2]" And Not my_Main.Button_IMDB_Stop.Visible))
        ' The aged list is read through to page 3 again and restamped with today's date.
        Assert.Contains("mediaindex?page=3", Wait_Log("standin.log", my_From, "mediaindex?page=3"))
        Assert.Contains("<lastupdate>" & Today.ToString("yyyy-MM-dd") & "</lastupdate>", File.ReadAllText(Data_Path() & IMDB_Cache))
    End Sub

    <Fact>
    Public Sub IMDb_Stop_Button_Stops_Reading_The_List_And_Showing_Thumbnails()
        ' Stop is pressed from event handlers tied to fixed steps of the loading, not from timing,
        ' so each stop lands at a known point.
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002")
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_IMDB_Images)

        ' stop pressed while the first page of the media index is read: no list is cached
        Dim my_Stop As EventHandler = Sub()
                                          ' Runs on every text change of the label, but clicks
                                          ' only while page 1 is announced and the stop button is
                                          ' still shown. Once the loading ends, later text changes
                                          ' do nothing.
                                          If my_Main.Label_IMDB_Images.Text.StartsWith("Downloading images data (page 1)") And my_Main.Button_IMDB_Stop.Visible Then Raise(my_Main.Button_IMDB_Stop, "Click")
                                      End Sub
        UI(Sub() AddHandler my_Main.Label_IMDB_Images.TextChanged, my_Stop)
        Dim my_From As Long = Log_Size("standin.log")
        Select_Series(my_Main, "70001")
        ' Waits until the first index page has been asked for and the loading has ended.
        Assert.True(Wait_For(Function() MediaIndex_Asked(my_From) And Not my_Main.Button_IMDB_Stop.Visible))
        ' The handler is removed at once so that later label changes cannot press stop again.
        UI(Sub() RemoveHandler my_Main.Label_IMDB_Images.TextChanged, my_Stop)
        Dim my_Log As String = Wait_Log("standin.log", my_From, "mediaindex", 300)
        Assert.Contains("GET http://www.imdb.com/title/tt7000101/mediaindex -> 200", my_Log)
        ' A stop during page 1 ends the reading before page 2, and no cache file is written.
        Assert.DoesNotContain("mediaindex?page=2", my_Log)
        Assert.False(File.Exists(Data_Path() & IMDB_Cache))
        Assert.Equal(0, Thumbnails(my_Main).Count)
        ' The stop also leaves PRG_Busy cleared.
        Assert.False(PRG_Busy)

        ' stop pressed when the first thumbnail is shown: the page ends there
        Dim my_StopThumbs As ControlEventHandler = Sub(s, e)
                                                       ' ControlAdded fires as each control enters the
                                                       ' panel. Only a PictureBox triggers the click, so
                                                       ' the page keeps the single thumbnail added first.
                                                       If TypeOf e.Control Is PictureBox And my_Main.Button_IMDB_Stop.Visible Then Raise(my_Main.Button_IMDB_Stop, "Click")
                                                   End Sub
        UI(Sub() AddHandler my_Main.Panel_IMDB_Images.ControlAdded, my_StopThumbs)
        ' Leaving and returning reloads the tab. Since the first stop cached nothing, the list is
        ' read again here.
        Select_Series(my_Main, "70002")
        Select_Series(my_Main, "70001")
        Assert.True(Wait_For(Function() Page_Text(my_Main) = "Page [1] / [2]" And Not my_Main.Button_IMDB_Stop.Visible))
        UI(Sub() RemoveHandler my_Main.Panel_IMDB_Images.ControlAdded, my_StopThumbs)
        Assert.Equal(1, Thumbnails(my_Main).Count)
        ' A stop while thumbnails are drawn still keeps the list that was read completely.
        Assert.True(File.Exists(Data_Path() & IMDB_Cache))

        ' the next page loads in full again
        Raise(Page_Label(my_Main, "N"), "MouseClick")
        Assert.Equal(3, Thumbnails(my_Main).Count)
    End Sub

    <Fact>
    Public Sub IMDb_Title_Without_Pictures_Or_Without_A_Page_Ends_The_Loading()
        ' Covers two ways the loading ends without pictures: a media page with no list, and a
        ' first page that answers 404.
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("harbor", "70002")
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_IMDB_Images)
        Dim my_Series As String = Data_Path() & "DB_Data/seriesData/70001.xml"

        ' a title whose page has no picture list: an empty list is cached and the tab says so
        File.WriteAllText(my_Series, File.ReadAllText(my_Series).Replace("tt7000101", "tt7000102"))
        Select_Series(my_Main, "70001")
        Assert.True(Wait_For(Function() my_Main.Label_IMDB_Images.Text = "No images found on IMDb" And Not my_Main.Button_IMDB_Stop.Visible))
        Assert.False(PRG_Busy)
        ' Even an empty list is cached, as a file holding an images element.
        Assert.Contains("<images>", File.ReadAllText(Data_Path() & "DB_Data/images/imdb/img-tt7000102.xml"))

        ' a title the server does not know: the first page fails, nothing is cached
        File.WriteAllText(my_Series, File.ReadAllText(my_Series).Replace("tt7000102", "tt7000199"))
        ' Passing through 70002 makes the next selection of 70001 reload with the new id.
        Select_Series(my_Main, "70002")
        Dim my_From As Long = Log_Size("standin.log")
        Select_Series(my_Main, "70001")
        ' The 404 on the very first index page ends the loading. The button hides, PRG_Busy clears
        ' and no cache file is made.
        Assert.Contains("tt7000199/mediaindex -> 404", Wait_Log("standin.log", my_From, "tt7000199/mediaindex"))
        Assert.True(Wait_For(Function() Not my_Main.Button_IMDB_Stop.Visible))
        Assert.False(PRG_Busy)
        Assert.False(File.Exists(Data_Path() & "DB_Data/images/imdb/img-tt7000199.xml"))
    End Sub

#Region "Helpers"

    Private Sub Select_Series(ByVal my_Main As Form_Main, ByVal my_ID As String)
        ' Series nodes are looked up by key under the first top node only. An indexer on a
        ' TreeNodeCollection gives Nothing for an unknown key.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0).Nodes(my_ID))
    End Sub

    '   the stand-in has answered the first media index page
    Private Function MediaIndex_Asked(ByVal my_From As Long) As Boolean
        ' Only text after my_From counts, so an earlier visit's mediaindex request cannot satisfy
        ' the wait.
        Return Read_Log("standin.log", my_From).Contains("mediaindex")
    End Function

    Private Function Thumbnails(ByVal my_Main As Form_Main) As List(Of PictureBox)
        ' Built on the UI thread. ToList gives a snapshot, so controls added later do not change a
        ' list already returned.
        Return UI(Function() my_Main.Panel_IMDB_Images.Controls.OfType(Of PictureBox).ToList)
    End Function

    '   the paging labels: "P" previous, "N" next
    Private Function Page_Label(ByVal my_Main As Form_Main, ByVal my_Tag As String) As Label
        ' First throws when no label carries the tag, so the paging labels must already be drawn.
        Return UI(Function() my_Main.Panel_IMDB_Images.Controls.OfType(Of Label).First(Function(l) CStr(l.Tag) = my_Tag))
    End Function

    Private Function Page_Text(ByVal my_Main As Form_Main) As String
        ' Gives Nothing while no "Page [" label is shown, for example during loading or for a
        ' series without an id. The waits then simply keep polling.
        Return UI(Function() my_Main.Panel_IMDB_Images.Controls.OfType(Of Label).Select(Function(l) l.Text).FirstOrDefault(Function(t) t.StartsWith("Page [")))
    End Function

#End Region

End Class
