Imports System.Xml
Imports Free_TvDB

'   the small windows of the main window (overview, donation, about) and the older main window Form_TvDB
Public Class Test_Windows

    <Fact>
    Public Sub Overview_Shows_The_Series_Overview_And_Its_Season_Poster()
        ' Each test begins from Fresh_Start and uses its returned main window for the clicks
        ' below.
        Dim my_Main = Fresh_Start()
        UI(Sub()
               ' An overview window left open by an earlier test is closed first, so the check
               ' after the next click sees only what that click did.
               If Free_TvDB.My.MyProject.Forms.m_Form_Overview IsNot Nothing Then Free_TvDB.My.MyProject.Forms.m_Form_Overview.Close()
           End Sub)
        ' nothing selected: no window
        Raise(my_Main.PB_Series_Overview, "Click")
        ' With no tree node selected, the click must leave the overview form either never created
        ' or already disposed.
        Assert.True(UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_Overview Is Nothing OrElse Free_TvDB.My.MyProject.Forms.m_Form_Overview.IsDisposed))

        Add_Series("harbor", "70001")
        ' This path goes down four levels from the first root and takes the second child at the
        ' third level, which the poster check below treats as season 2 of the added series.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Main.TreeView_TV.Nodes(0).Nodes(0).Nodes(1).Nodes(0))
        Raise(my_Main.PB_Series_Overview, "Click")
        Dim my_Overview = UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_Overview)
        Dim my_Doc As New XmlDocument
        my_Doc.Load(Data_Path() & "DB_Data/seriesData/70001.xml")
        Assert.True(UI(Function() my_Overview.Visible))
        Assert.Equal(" Harbor Lights - overview", UI(Function() my_Overview.Text))
        ' The expected text is read from the series XML file on disk, not hard-coded, so the
        ' window must show exactly the stored overview.
        Assert.Equal(my_Doc.SelectSingleNode("/Data/Series/Overview").InnerText, UI(Function() my_Overview.TB_Overview.Text))
        ' the banner of the selected season (2), from the season pictures
        Assert.NotNull(UI(Function() my_Overview.PB_Poster.Image))
        Dim my_Poster = UI(Function() CStr(my_Overview.PB_Poster.Tag))
        ' Backslashes are turned into slashes before Path.GetFileName, so the file name is found
        ' whichever separator the stored path uses.
        Assert.Equal("70001-2.jpg", Path.GetFileName(my_Poster.Replace("\", "/")))
        Assert.True(File.Exists(Data_Path() & "DB_Data/images/seasons/70001-2.jpg"))
        UI(Sub() my_Overview.Close())
    End Sub

    <Fact>
    Public Sub Donate_Window_Shows_The_Donation_State()
        ' Recording the log length here and searching only Substring(my_Mark) later keeps requests
        ' from earlier tests out of the check.
        Dim my_Mark = StandIn_Log().Length
        Dim my_Main = Fresh_Start()
        ' the start asked the donation server, which answers "not donated"
        Assert.Contains("GET http://www.tvstats.example/donate.aspx?id=", StandIn_Log().Substring(my_Mark))
        Raise(my_Main.Label_Donate, "Click")
        Dim my_Donate = UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_Donate)
        Assert.True(UI(Function() my_Donate.Visible))
        ' This is the text for the not-donated state, since PRG_Donate is still False at this
        ' point.
        Assert.Equal("Free TvDB is free. If you find it useful, please consider a donation to support its development.", UI(Function() my_Donate.Label_Donate_Text.Text))
        Raise(my_Donate.Button_Close, "Click")
        Assert.True(UI(Function() my_Donate.IsDisposed))
        ' a donation (set by this test only) is thanked
        Try
            ' PRG_Donate is shared state; the Finally block puts it back to False so later tests
            ' again see the not-donated start.
            PRG_Donate = True
            ' This time the window is opened through PB_Donate instead of Label_Donate, so both
            ' click targets are covered.
            Raise(my_Main.PB_Donate, "Click")
            my_Donate = UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_Donate)
            Assert.Equal("Thank you for your donation!", UI(Function() my_Donate.Label_Donate_Text.Text))
            Raise(my_Donate.Button_Close, "Click")
        Finally
            PRG_Donate = False
        End Try
    End Sub

    <Fact>
    Public Sub About_Window_Shows_Name_And_Version()
        Dim my_Main = Fresh_Start()
        Raise(my_Main.Label_About, "Click")
        Dim my_About = UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_About)
        Assert.True(UI(Function() my_About.Visible))
        Assert.Equal(" About Free TvDB", UI(Function() my_About.Text))
        Assert.Equal("Free TvDB", UI(Function() my_About.Label_Name.Text))
        Assert.Equal("Version 0.9.0", UI(Function() my_About.Label_Version.Text))
        Raise(my_About.Button_Close, "Click")
        Assert.True(UI(Function() my_About.IsDisposed))
    End Sub

    <Fact>
    Public Sub Older_Main_Window_Form_TvDB_Starts_With_The_Library()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        ' The main window is closed before the older form is created, but the series added above
        ' stays in the data the older form loads.
        UI(Sub() my_Main.Close())

        ' nothing in the program opens it: only this test does
        Dim my_Mark = StandIn_Log().Length
        Dim my_TvDB As Form_TvDB = Nothing
        ' Clearing MsgBox_Texts here means the Assert.Empty below fails on any message box raised
        ' while Form_TvDB starts.
        MsgBox_Texts.Clear()
        UI(Sub()
               my_TvDB = New Form_TvDB
               my_TvDB.Show()
           End Sub)
        Try
            Assert.True(UI(Function() my_TvDB.Visible))
            ' The image keys must appear in this exact order, and the next line checks that no
            ' images beyond these five were added.
            Assert.Equal({"Category", "Series", "Season", "ToWatch", "Watched"}, UI(Function() my_TvDB.IMG_List.Images.Keys.Cast(Of String).ToArray))
            Assert.Equal(5, UI(Function() my_TvDB.IMG_List.Images.Count))
            ' Assert.Same requires the tree to use the very ImageList instance of the form, not a
            ' copy.
            Assert.Same(UI(Function() my_TvDB.IMG_List), UI(Function() my_TvDB.TreeView_TV.ImageList))
            ' the library in its tree
            Assert.Equal("TV Series", UI(Function() my_TvDB.TreeView_TV.Nodes(0).Text))
            Assert.Equal("Category", UI(Function() my_TvDB.TreeView_TV.Nodes(0).ImageKey))
            Assert.Equal("70001", UI(Function() CStr(my_TvDB.TreeView_TV.Nodes(0).Nodes(0).Tag)))
            Assert.Contains("Harbor Lights", UI(Function() my_TvDB.TreeView_TV.Nodes(0).Nodes(0).Text))
            Assert.Equal("Series", UI(Function() my_TvDB.TreeView_TV.Nodes(0).Nodes(0).ImageKey))
            ' The two child nodes are the series' seasons.
            Assert.Equal(2, UI(Function() my_TvDB.TreeView_TV.Nodes(0).Nodes(0).Nodes.Count))
            Assert.Contains("(1 series", UI(Function() my_TvDB.Text))
            Assert.Equal("Free TvDB v0.9.0", UI(Function() my_TvDB.Label_PRG_Title.Text))
            Assert.Contains("TV Series", UI(Function() my_TvDB.CB_Category.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToList))
            ' its Load checked for updates through the same modules
            Assert.Contains("GET http://www.tvcatalog-host.example/data/version.txt ", StandIn_Log().Substring(my_Mark))
            ' After Load has finished, PRG_Loading must be back to False, and the language must be
            ' set to "en".
            Assert.False(PRG_Loading)
            Assert.Equal("en", TVDB_Language)
            Assert.Empty(MsgBox_Texts)
            ' an episode selected: a left click on its series banner opens the full view
            UI(Sub() my_TvDB.TreeView_TV.SelectedNode = my_TvDB.TreeView_TV.Nodes.Find("70001\1\710101", True)(0))
            Raise(my_TvDB.PB_Series_Banner, "Click")
            ' The full view is found as the one open form with a FixedToolWindow border; Single
            ' throws if there are none or more than one.
            Dim my_View As Form = UI(Function() Application.OpenForms.Cast(Of Form).Single(Function(f) f.FormBorderStyle = FormBorderStyle.FixedToolWindow))
            Assert.Equal("32x24 - Harbor Lights", UI(Function() my_View.Text))
            UI(Sub() my_View.Dispose())
            ' another episode lists its own guest stars: none of 710201's is in the cast file, and
            ' 710101's Tobias Renn is not listed a second time
            UI(Sub() my_TvDB.TreeView_TV.SelectedNode = my_TvDB.TreeView_TV.Nodes.Find("70001\2\710201", True)(0))
            ' The cast list holds exactly these three names in this order, so the guest star
            ' shared with the other episode appears only once.
            Assert.Equal({"Mara Quill", "Tobias Renn", "Ida Voss"}, UI(Function() my_TvDB.ListView_Cast.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray))

            ' a category typed with an apostrophe is saved
            UI(Sub() my_TvDB.CB_Category.Text = "Kids' Corner")
            UI(Sub() my_TvDB.DB_Categories_SaveXML())
            ' The typed apostrophe is expected in the file as the character reference &#96; rather
            ' than as itself.
            Assert.Contains("<category>Kids&#96; Corner</category>", File.ReadAllText(Data_Path() & "DB_Data/Categories.xml"))

            ' a bloopers list once too short hides the boxes; the full one, its thumbnails saved, shows them again
            UI(Sub() my_TvDB.TabControl_Tv.SelectedTab = my_TvDB.TabPage_Bloopers)
            Dim my_Boxes() As PictureBox = UI(Function() {my_TvDB.PB_Bloopers_1, my_TvDB.PB_Bloopers_2, my_TvDB.PB_Bloopers_3, my_TvDB.PB_Bloopers_4, my_TvDB.PB_Bloopers_5, my_TvDB.PB_Bloopers_6})
            ' PRB_DB_BloopersGallery is a private instance field, so it is reached through
            ' reflection with NonPublic and Instance flags.
            Dim my_GalleryField As Reflection.FieldInfo = GetType(Form_TvDB).GetField("PRB_DB_BloopersGallery", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim my_Full As ArrayList = my_GalleryField.GetValue(my_TvDB)
            ' GetRange(0, 2) leaves only the first two gallery entries, too few for the six boxes,
            ' and Rotate_Video_Bloopers must then hide all six.
            UI(Sub() my_GalleryField.SetValue(my_TvDB, my_Full.GetRange(0, 2)))
            UI(Sub() my_TvDB.Rotate_Video_Bloopers())
            Assert.True(UI(Function() my_Boxes.All(Function(p) Not p.Visible)))
            ' Restoring the full list and rotating again must make every box visible with an image
            ' loaded.
            UI(Sub() my_GalleryField.SetValue(my_TvDB, my_Full))
            UI(Sub() my_TvDB.Rotate_Video_Bloopers())
            Assert.True(UI(Function() my_Boxes.All(Function(p) p.Visible And p.Image IsNot Nothing)))
        Finally
            ' Closing in Finally keeps a failed assertion from leaving this form open for the
            ' following tests.
            UI(Sub() my_TvDB.Close())
        End Try
        Assert.True(UI(Function() my_TvDB.IsDisposed))

        ' the main window starts as before afterwards
        my_Main = Fresh_Start()
        ' After the older form has closed, a new start must show the main window with the offline
        ' label hidden.
        Assert.True(UI(Function() my_Main.Visible And Not my_Main.Label_Offline.Visible))
        ' The fresh start shows zero series, so the series added at the top of this test does not
        ' carry over.
        Assert.Contains("(0 series", UI(Function() my_Main.Text))
        Assert.Empty(MsgBox_Texts)
    End Sub

End Class
