Imports Free_TvDB

'   compacting the database, opened from the main window
Public Class Test_Compact

    ''' <summary>
    ''' the root of the picture cache, built with forward slashes; Pictures and the imdb checks
    ''' append a folder or file name to it.
    ''' </summary>
    Private Function Images() As String
        Return Data_Path() & "DB_Data/images/"
    End Function

    '   the pictures (*.jpg) of an image folder, with their sub-folders, relative to it
    Private Function Pictures(ByVal my_Folder As String) As List(Of String)
        ' a folder that does not exist counts as holding no pictures, so a folder that compacting
        ' removes compares as an empty list instead of making GetFiles throw.
        If Not Directory.Exists(Images() & my_Folder) Then Return New List(Of String)
        ' cutting the folder prefix and the leading separator turns
        ' ".../images/posters\70001-1.jpg" into "70001-1.jpg", while pictures in sub-folders keep
        ' their sub-folder name, so the lists taken before and after compacting compare name for
        ' name.
        Return Directory.GetFiles(Images() & my_Folder, "*.jpg", SearchOption.AllDirectories).Select(Function(f) f.Substring((Images() & my_Folder).Length).TrimStart("/"c, "\"c)).ToList
    End Function

    ''' <summary>
    ''' series nodes are the second level of the tree, under the category nodes; First throws if no
    ''' series carries this id in its Tag, so the series must have been added first.
    ''' </summary>
    Private Function Series_Node(ByVal my_Main As Form_Main, ByVal my_ID As String) As TreeNode
        Return UI(Function() my_Main.TreeView_TV.Nodes.Cast(Of TreeNode).SelectMany(Function(c) c.Nodes.Cast(Of TreeNode)).First(Function(s) CStr(s.Tag) = my_ID))
    End Function

    '   shows a series as the user does: its first episode, its posters, fan art, cast and (when asked) IMDb pictures
    Private Sub Browse_Series(ByVal my_Main As Form_Main, ByVal my_ID As String, ByVal my_IMDB As String)
        Dim my_Series = Series_Node(my_Main, my_ID)
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
        ' the first episode of the first season is selected before the series, so the series
        ' selection is a change of node; the series needs at least one season with one episode.
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Series.Nodes(0).Nodes(0))
        UI(Sub() my_Main.TreeView_TV.SelectedNode = my_Series)
        ' the posters, fan art and cast tabs are visited in turn; the tests take their snapshots
        ' of the picture folders only after this walk.
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Posters)
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Fanart)
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Cast)
        ' an empty IMDb id skips the IMDb tab and its wait.
        If my_IMDB <> "" Then
            UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_IMDB_Images)
            ' waits until the panel shows this id, the timer has stopped and the Stop button is
            ' hidden, so the imdb pictures are in place before anything is counted.
            Wait_For(Function() CStr(my_Main.Panel_IMDB_Images.Tag) = my_IMDB And Not my_Main.Timer_IMDB.Enabled And Not my_Main.Button_IMDB_Stop.Visible)
        End If
        UI(Sub() my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series)
    End Sub

    '   opens the series menu on a tree node (right click) and deletes the series, answering Yes
    Private Sub Delete_Series(ByVal my_Main As Form_Main, ByVal my_ID As String)
        Dim my_Node = Series_Node(my_Main, my_ID)
        Right_Click_Node(my_Main, my_Node)
        ' the right click on the node comes first, then the delete item of the menu is clicked
        ' through Raise.
        Raise(my_Main.TSM_Del_Series, "Click")
    End Sub

    Private Function Compact_Window() As Form_CompactDB
        ' read from the project's forms, so it returns the window that the label or picture click
        ' has just opened.
        Return UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_CompactDB)
    End Function

    <Fact>
    Public Sub Compact_Shows_The_Size_And_Removes_The_Pictures_Of_Removed_Series()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("desert", "70003")
        ' both series are browsed with an IMDb id, so each has pictures in every cache folder and
        ' an imdb list.
        Browse_Series(my_Main, "70001", "tt7000101")
        Browse_Series(my_Main, "70003", "tt7000103")
        Dim my_Folders = {"graphical", "posters", "seasons", "fanart", "youtube", "actors"}
        ' snapshot of the six folders, keyed by folder name, taken before the series is removed.
        Dim my_Before = my_Folders.ToDictionary(Function(f) f, Function(f) Pictures(f))
        ' a big cached poster of the series about to be removed
        File.WriteAllBytes(Images() & "posters/70003-9.jpg", New Byte(3 * 1024 * 1024 - 1) {})
        Delete_Series(my_Main, "70003")
        ' the single category now holds one series.
        Assert.Equal(1, UI(Function() my_Main.TreeView_TV.Nodes(0).Nodes.Count))
        Assert.EndsWith("(1 series / DB size [3 MB])", UI(Function() my_Main.Text))

        Raise(my_Main.Label_CompactDB, "Click")
        Dim my_Compact = Compact_Window()
        Assert.Equal("Current database size: 3 MB", UI(Function() my_Compact.Label_DB_Size.Text))
        ' only the orphans: the cache boxes off
        UI(Sub()
               my_Compact.CK_Remove_Orphans.Checked = True
               For Each my_Box In {my_Compact.CK_Remove_Actors, my_Compact.CK_Remove_Youtube, my_Compact.CK_Remove_Fanart, my_Compact.CK_Remove_Posters, my_Compact.CK_Remove_Seasons, my_Compact.CK_Remove_IMDb}
                   my_Box.Checked = False
               Next
           End Sub)
        Raise(my_Compact.Button_Compact, "Click")

        For Each my_Folder In {"graphical", "posters", "seasons", "fanart"}
            ' the series id of a picture, e.g. "tmb_70003-2.jpg" loses "tmb_" and is cut at the
            ' first hyphen, giving "70003".
            Dim my_Key As Func(Of String, String) = Function(f) Path.GetFileName(f).Replace("tmb_", "").Split("-"c)(0)
            ' the removed series must have had pictures in the folder, otherwise the next check
            ' would pass without showing anything.
            Assert.Contains(my_Before(my_Folder), Function(f) my_Key(f) = "70003")
            ' everything not keyed by 70003 must still be there, nothing more; sorting makes the
            ' comparison ignore file order.
            Assert.Equal(my_Before(my_Folder).Where(Function(f) my_Key(f) <> "70003").OrderBy(Function(f) f), Pictures(my_Folder).OrderBy(Function(f) f))
        Next
        For Each my_Folder In {"youtube", "actors"}
            ' the youtube and actor pictures are not touched by orphan removal.
            Assert.Equal(my_Before(my_Folder), Pictures(my_Folder))
        Next
        ' the IMDb pictures and list of the removed series go, the others stay
        Assert.False(Directory.Exists(Images() & "imdb/tt7000103"))
        Assert.False(File.Exists(Images() & "imdb/img-tt7000103.xml"))
        Assert.NotEmpty(Pictures("imdb/tt7000101"))
        Assert.True(File.Exists(Images() & "imdb/img-tt7000101.xml"))

        ' with the 3 MiB poster gone the size drops to 0 MB, both in the window and in the main
        ' title.
        Assert.Equal("Current database size: 0 MB", UI(Function() my_Compact.Label_DB_Size.Text))
        Assert.EndsWith("(1 series / DB size [0 MB])", UI(Function() my_Main.Text))
        ' after compacting, both buttons are enabled again and the Compact button has its own
        ' caption back.
        Assert.True(UI(Function() my_Compact.Button_Compact.Enabled And my_Compact.Button_Close.Enabled And my_Compact.Button_Compact.Text = "Compact DB"))
        Assert.False(UI(Function() my_Main.Panel_Wait.Visible))
        Raise(my_Compact.Button_Close, "Click")
        ' Close disposes the window, not just hides it.
        Assert.True(UI(Function() my_Compact.IsDisposed))
    End Sub

    <Fact>
    Public Sub Compact_Empties_The_Ticked_Picture_Caches()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        ' no IMDb id, so no IMDb pictures are fetched for this test.
        Browse_Series(my_Main, "70001", "")
        Dim my_Kept = {"graphical", "seasons", "fanart"}.ToDictionary(Function(f) f, Function(f) Pictures(f))
        ' every folder must hold pictures first, so an empty folder afterwards proves that
        ' compacting removed them.
        For Each my_Folder In {"actors", "youtube", "posters", "graphical", "seasons", "fanart"}
            Assert.NotEmpty(Pictures(my_Folder))
        Next

        ' this time the window is opened from the picture box instead of the label.
        Raise(my_Main.PB_CompactDB, "Click")
        Dim my_Compact = Compact_Window()
        UI(Sub()
               my_Compact.CK_Remove_Orphans.Checked = False
               my_Compact.CK_Remove_Actors.Checked = True
               my_Compact.CK_Remove_Youtube.Checked = True
               my_Compact.CK_Remove_Posters.Checked = True
               my_Compact.CK_Remove_Fanart.Checked = False
               my_Compact.CK_Remove_Seasons.Checked = False
               my_Compact.CK_Remove_IMDb.Checked = False
           End Sub)
        Raise(my_Compact.Button_Compact, "Click")
        For Each my_Folder In {"actors", "youtube", "posters"}
            Assert.Empty(Pictures(my_Folder))
            ' a ticked cache is emptied, but its folder stays.
            Assert.True(Directory.Exists(Images() & my_Folder))
        Next
        For Each my_Folder In my_Kept.Keys
            Assert.Equal(my_Kept(my_Folder), Pictures(my_Folder))
        Next
        ' only the start of the label is checked; the size itself is not.
        Assert.StartsWith("Current database size: ", UI(Function() my_Compact.Label_DB_Size.Text))
        Raise(my_Compact.Button_Close, "Click")
    End Sub

End Class
