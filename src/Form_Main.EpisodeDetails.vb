' Shows the details of whatever node is picked in TreeView_TV. The AfterSelect handler splits the
' node's Name (or Tag) on backslashes into series ID, season and episode ID. It makes sure the
' series XML is on disk, downloading it again when it is missing or older than a week, then
' rebuilds the tree and hands off to select_TV_Node to reselect the same node. For episode nodes
' it fills the text fields, rating stars, screenshot, banner and season poster, then builds the
' cast list with Generate_ListViewCast. Picking a cast row loads that actor's picture. PRG_Busy,
' the wait cursor and PRV_Reselecting_Node are shared with the rest of the form.
Partial Public Class Form_Main

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches only the second, third and fourth tree levels in pre-order, so root nodes are never
    ''' compared. A node matches only when both Name and Tag equal the arguments. It returns True
    ''' after selecting the first match and False when nothing matches. If an exception is logged,
    ''' the function ends without a Return and yields Boolean's default, False.
    ''' </summary>
    Private Function select_TV_Node(ByVal my_NodeName As String, ByVal my_NodeTAG As String) As Boolean
        Try
            For NX As Integer = 0 To TreeView_TV.Nodes.Count - 1
                For NY As Integer = 0 To TreeView_TV.Nodes(NX).Nodes.Count - 1
                    ' Matching by Name and Tag values rather than by node object lets the handler
                    ' find the equivalent node after Refresh_TvDBTree has rebuilt the tree.
                    If TreeView_TV.Nodes(NX).Nodes(NY).Name = my_NodeName And TreeView_TV.Nodes(NX).Nodes(NY).Tag = my_NodeTAG Then
                        ' The flag is raised before SelectedNode changes, because that assignment
                        ' raises AfterSelect again inside this call. After a download, the handler
                        ' clears the flag instead of starting another reselect; it is lowered here
                        ' once the assignment has returned, whether or not that handler downloaded.
                        PRV_Reselecting_Node = True
                        TreeView_TV.SelectedNode = TreeView_TV.Nodes(NX).Nodes(NY)
                        PRV_Reselecting_Node = False
                        Return True
                    End If
                    ' Children are checked only after their parent fails to match, so a matching
                    ' parent wins over any matching descendant.
                    For NZ As Integer = 0 To TreeView_TV.Nodes(NX).Nodes(NY).Nodes.Count - 1
                        If TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ).Name = my_NodeName And TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ).Tag = my_NodeTAG Then
                            PRV_Reselecting_Node = True
                            TreeView_TV.SelectedNode = TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ)
                            PRV_Reselecting_Node = False
                            Return True
                        End If
                        ' The fourth level is the deepest searched; a node below it can never be
                        ' reselected.
                        For NL As Integer = 0 To TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ).Nodes.Count - 1
                            If TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ).Nodes(NL).Name = my_NodeName And TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ).Nodes(NL).Tag = my_NodeTAG Then
                                PRV_Reselecting_Node = True
                                TreeView_TV.SelectedNode = TreeView_TV.Nodes(NX).Nodes(NY).Nodes(NZ).Nodes(NL)
                                PRV_Reselecting_Node = False
                                Return True
                            End If
                        Next
                    Next
                Next
            Next
            ' The AfterSelect caller treats False as "carry on and display the current selection
            ' itself".
            Return False
        Catch ex As Exception
            Update_LOG("ERROR [select_TV_Node(" & my_NodeName & ", " & my_NodeTAG & ")] [" & ex.Message & "]", False, "", False)
            GA_Report_ERR("select_TV_Node(" & my_NodeName & ", " & my_NodeTAG & ") [" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' The handler runs for every selection change, including the nested one raised by
    ''' select_TV_Node. Most exits reset PRG_Busy, and the outer Catch also restores the cursor.
    ''' </summary>
    Private Sub TreeView_TV_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_TV.AfterSelect

        Try
            ' Selection changes while the tree is being rebuilt are ignored entirely.
            If PRV_TreeRefreshing Or TreeView_TV.SelectedNode.Name Is Nothing Then Exit Sub

            ' Name and Tag are captured before any download. Refresh_TvDBTree replaces the nodes,
            ' and these two strings are what select_TV_Node later uses to find the node again.
            Dim my_SelectedItemTAG As String = TreeView_TV.SelectedNode.Tag.ToString
            Dim my_SelectedItemNAME As String = TreeView_TV.SelectedNode.Name

            ' This holds the previously displayed series, read before this run overwrites
            ' TB_Series_Name.Tag further down.
            Dim my_LastSelectedSeries As String = TB_Series_Name.Tag

            Dim my_WatchedList As String = ""
            Dim my_SeasonNumber As String = ""
            Dim my_EpisodeID As String = ""
            Dim my_Filename As String = ""
            Dim my_Actors As String = ""
            Dim my_Availability As String = ""

            Dim my_DB As Class_XMLDB
            Dim my_Status As String = ""

            Dim my_Downloaded As Boolean

            Dim my_BannerIndex As Integer
            Dim my_banner_graphical_IMAGE As String = ""
            Dim my_banner_seasonwide_IMAGE As String = ""

            Dim my_SplitString As String() = Nothing
            Dim my_SelectedSeriesID As String = ""

            Dim my_LastUpd As String = ""
            FRM_ClearFields(False)

            ' Episode nodes carry a three-part Name, for example "12345\2\678", which gives series
            ' 12345, season 2 and episode 678.
            my_SplitString = TreeView_TV.SelectedNode.Name.Split("\")
            ' Series and season nodes have one- or two-part Names, so the clicked node's Tag is
            ' split instead. The later length checks then apply to the Tag's parts.
            If my_SplitString.Length = 1 Or my_SplitString.Length = 2 Then
                my_SplitString = e.Node.Tag.Split("\")
            End If

            my_SelectedSeriesID = my_SplitString(0)

            ' When no series ID is found, the handler leaves without touching PRG_Busy or the
            ' cursor.
            If my_SelectedSeriesID = "" Then
                Exit Sub
            End If

            ' If there is no local series file, the handler stops when offline. Otherwise it
            ' downloads the series, adds it to the database and rebuilds the tree.
            If System.IO.File.Exists(Free_TvDB.Module_TvDB.TVDB_PATH_Series & my_SelectedSeriesID & ".xml") = False Then
                If PRG_OFFLINE_Mode = True Then
                    PRG_Busy = False
                    Exit Sub
                End If
                If Download_Series(my_SelectedSeriesID, "") Then
                    my_Downloaded = Add_SeriesToDB(my_SelectedSeriesID, "", "")
                    Refresh_TvDBTree(my_SelectedSeriesID, False)
                    ' In a nested run started by select_TV_Node, the flag is cleared and display
                    ' continues here. In the outer run, reselecting hands the display to that
                    ' nested run, and this run exits. If reselecting fails, this run goes on to
                    ' display.
                    If my_Downloaded = True And System.IO.File.Exists(Free_TvDB.Module_TvDB.TVDB_PATH_Series & my_SelectedSeriesID & ".xml") Then
                        If PRV_Reselecting_Node = True Then
                            PRV_Reselecting_Node = False
                        Else
                            If select_TV_Node(my_SelectedItemNAME, my_SelectedItemTAG) = True Then
                                PRG_Busy = False
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    ' A failed first download leaves nothing to show.
                    PRG_Busy = False
                    Exit Sub
                End If
            End If

            '-------------------------------------------------------------------
            ' Update data if not updated for more than 7 days
            '-------------------------------------------------------------------
            If PRV_DB_Series.RS_Search("id='" & my_SelectedSeriesID & "'") Then
                ' lastupd is read by position as a yyyy-mm-dd style string: characters 1–4 are the
                ' year, 6–7 the month and 9–10 the day.
                my_LastUpd = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("lastupd"), "")
                ' Auto-refresh is skipped when the autoUpdateSeries setting is "N" or the program
                ' is offline.
                If Config_Read("autoUpdateSeries", "", False) <> "N" And PRG_OFFLINE_Mode = False Then
                    ' The default is True, so an empty lastupd, or one that fails to parse in the
                    ' silent Catch, forces a refresh.
                    Dim doDateUpdate As Boolean = True
                    Try
                        If my_LastUpd <> "" Then
                            Dim lastUpdDate As Date = New Date(Convert.ToInt32(Microsoft.VisualBasic.Left(my_LastUpd, 4)),
                                                               Convert.ToInt32(Microsoft.VisualBasic.Mid(my_LastUpd, 6, 2)),
                                                               Convert.ToInt32(Microsoft.VisualBasic.Mid(my_LastUpd, 9, 2)))
                            ' Example: updated 3 days ago, plus 7, is 4 days ahead, so there is no
                            ' refresh. Updated 10 days ago, plus 7, is 3 days past, so it
                            ' refreshes.
                            lastUpdDate = lastUpdDate.AddDays(7)
                            If lastUpdDate > Now() Then doDateUpdate = False
                        End If
                    Catch ex As Exception
                    End Try
                    If doDateUpdate = True Then
                        Label_UpdateDate.Text = "Updating info... please wait!"
                        ' DoEvents lets the label repaint before the blocking download starts.
                        System.Windows.Forms.Application.DoEvents()
                        If Download_Series(my_SelectedSeriesID, "") Then
                            Dim my_Downloaded2 As Boolean = Add_SeriesToDB(my_SelectedSeriesID, "", "")
                            Refresh_TvDBTree(my_SelectedSeriesID, False)
                            System.Windows.Forms.Application.DoEvents()
                            ' This is the same reselect hand-off as after the first download.
                            If my_Downloaded2 = True Then
                                If PRV_Reselecting_Node = True Then
                                    PRV_Reselecting_Node = False
                                Else
                                    If select_TV_Node(my_SelectedItemNAME, my_SelectedItemTAG) = True Then
                                        PRG_Busy = False
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' For series and season nodes, an open media, episodes or cast tab is reloaded.
            ' TB_Series_Name.Tag holds the series ID only for the duration of that call and is
            ' cleared again.
            If my_SplitString.Length = 1 Or my_SplitString.Length = 2 Then
                If TabControl_Tv.SelectedTab Is TabPage_Fanart Or TabControl_Tv.SelectedTab Is TabPage_Posters Or TabControl_Tv.SelectedTab Is TabPage_Video Or TabControl_Tv.SelectedTab Is TabPage_Episodes Or TabControl_Tv.SelectedTab Is TabPage_IMDB_Images Or TabControl_Tv.SelectedTab Is TabPage_Cast Then
                    TB_Series_Name.Tag = my_SplitString(0)
                    TabControl_Tv_SelectedIndexChanged(Nothing, Nothing)
                    TB_Series_Name.Tag = ""
                End If
            End If

            ' Only three-part episode paths go past this point.
            If my_SplitString.Length <> 3 Then
                PRG_Busy = False
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            PRG_Busy = True
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            my_SeasonNumber = my_SplitString(1)
            my_EpisodeID = my_SplitString(2)

            my_WatchedList = ""
            my_Availability = ""
            my_Actors = ""

            my_Filename = ""
            my_banner_seasonwide_IMAGE = ""
            my_banner_graphical_IMAGE = ""

            Dim my_RND As New Random
            Dim my_ImageFailed As Boolean = False

            ' Switching to a different series also clears the series-level fields. Staying on the
            ' same series keeps them.
            If my_LastSelectedSeries <> my_SelectedSeriesID Then FRM_ClearFields(True)

            TSM_Info.Text = "TheTVDB.com id: " & my_SelectedSeriesID
            TB_Series_Name.ContextMenuStrip = CMS_Info

            CK_Watched.Checked = False
            CK_Watched.Enabled = True

            ' The series file is opened on its Series table first; RS_Data(0) is read as the
            ' series row.
            my_DB = New Class_XMLDB(Free_TvDB.Module_TvDB.TVDB_PATH_Series & my_SelectedSeriesID & ".xml")
            my_DB.DB_Open("Series", "")

            my_Status = Read_DSItem(my_DB.RS_Data(0).Item("Status"), "")

            ' The per-season record holds the pipe-delimited watched list, the storage location
            ' and the last update text.
            If PRV_DB_Series.RS_Search("id='" & my_SelectedSeriesID & "' and season='" & my_SeasonNumber & "'") = True Then
                my_WatchedList = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("watched"), "")
                my_Availability = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("location"), "")
                my_LastUpd = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("lastupd"), "")
                If my_LastUpd = "" Then my_LastUpd = "unknow"
                Label_UpdateDate.Text = "Info updated: " & my_LastUpd
                CB_Series_Location.Enabled = True : CB_Series_Location.Text = my_Availability
                PB_Location.Enabled = True : PB_Location.Image = PB_Location_C.Image
            End If

            PRV_SelectedSeries = my_SelectedSeriesID
            PRV_SelectedSeason = my_SeasonNumber
            PRV_IMDB_ID = Read_DSItem(my_DB.RS_Data(0).Item("IMDB_ID"), "")
            my_Actors = Read_DSItem(my_DB.RS_Data(0).Item("Actors"), "")

            PRV_SelectedSeries_Name = Read_DSItem(my_DB.RS_Data(0).Item("SeriesName"), "")
            PRV_SelectedSeries_Overview = Read_DSItem(my_DB.RS_Data(0).Item("Overview"), "")

            ' This Tag becomes my_LastSelectedSeries on the next selection. TB_Series_Aired.Tag
            ' carries the IMDB id.
            TB_Series_Name.Tag = my_SelectedSeriesID
            TB_Series_Aired.Tag = PRV_IMDB_ID

            TB_Series_Name.Text = PRV_SelectedSeries_Name
            TB_Series_Season.Text = "Season " & my_SeasonNumber
            TB_Series_Genre.Text = Read_DSItem(my_DB.RS_Data(0).Item("Genre"), ", ")
            TB_Series_PG.Text = Read_DSItem(my_DB.RS_Data(0).Item("ContentRating"), "")
            TB_Series_Network.Text = Read_DSItem(my_DB.RS_Data(0).Item("Network"), "")
            TB_Series_Status.Text = my_Status

            ' The same file is reopened on its Episode table. The episode row is found by ID and
            ' season, and any failure reading it falls to the outer Catch.
            my_DB.DB_Open("Episode", "")

            my_DB.RS_Search("id='" & my_EpisodeID & "' and SeasonNumber='" & my_SeasonNumber & "'")

            ' Wrapping both the list and the number in pipes forces an exact match. With a list of
            ' "1|3|10", episode 3 matches "|3|", but episode 30 finds no "|30|".
            If InStr("|" & my_WatchedList & "|", "|" & Read_DSItem(my_DB.RS_SearchResult(0).Item("EpisodeNumber"), "") & "|") > 0 Then CK_Watched.Checked = True
            ' Guest stars are joined with a pipe, so Generate_ListViewCast splits series actors
            ' and guest stars alike.
            my_Actors &= "|" & Read_DSItem(my_DB.RS_SearchResult(0).Item("GuestStars"), "")

            TB_Series_Episode.Text = Read_DSItem(my_DB.RS_SearchResult(0).Item("EpisodeNumber"), "")
            PRV_SelectedEpisode = Read_DSItem(my_DB.RS_SearchResult(0).Item("EpisodeNumber"), "")
            PRV_SelectedEpisodeID = my_EpisodeID

            TB_Series_Ep_Title.Text = Read_DSItem(my_DB.RS_SearchResult(0).Item("EpisodeName"), "")
            TB_Series_Aired.Text = Read_DSItem(my_DB.RS_SearchResult(0).Item("FirstAired"), "")
            TB_Series_Writer.Text = Read_DSItem(my_DB.RS_SearchResult(0).Item("Writer"), ", ")
            TB_Series_Director.Text = Read_DSItem(my_DB.RS_SearchResult(0).Item("Director"), ", ")
            TB_Series_Overview.Text = Read_DSItem(my_DB.RS_SearchResult(0).Item("Overview"), "")

            ' On the same series, the handler jumps to the Series tab. On a new series, it leaves
            ' the AddSeries and Cast tabs for Series, and otherwise reloads whichever tab is open.
            If my_LastSelectedSeries = my_SelectedSeriesID Then
                TabControl_Tv.SelectedTab = TabPage_Series
            Else
                If TabControl_Tv.SelectedTab Is TabPage_AddSeries Or TabControl_Tv.SelectedTab Is TabPage_Cast Then
                    TabControl_Tv.SelectedTab = TabPage_Series
                Else
                    TabControl_Tv_SelectedIndexChanged(Nothing, Nothing)
                End If
            End If

            Label_About.Focus()
            ' The UI repaints here, before the image downloads that follow.
            System.Windows.Forms.Application.DoEvents()

            '-------------------------------------------------------------------
            ' Rating
            '-------------------------------------------------------------------
            Dim my_RatingString As String = Read_DSItem(my_DB.RS_SearchResult(0).Item("Rating"), "")
            ' The rating becomes tenths by removing the point or appending "0", then dividing by
            ' 10. "7.6" becomes "76", which gives 7.6, and "8" becomes "80", which gives 8.
            Dim my_Rating_DB As Double = 0

            If my_RatingString <> "" Then
                If InStr(my_RatingString, ".") > 0 Then
                    my_RatingString = my_RatingString.Replace(".", "")
                Else
                    my_RatingString &= "0"
                End If
                my_Rating_DB = Convert.ToDouble(my_RatingString) / 10
                ' For star k, a value above k−0.5 shows PictureBox_Star2 and a value of at least k
                ' shows PictureBox_Star1. With 7.6, stars 1–7 get Star1, star 8 gets Star2, and
                ' stars 9–10 are left as they were.
                If my_Rating_DB > 0 Then PB_Star_1.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 1 Then PB_Star_1.Image = PictureBox_Star1.Image
                If my_Rating_DB > 1.5 Then PB_Star_2.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 2 Then PB_Star_2.Image = PictureBox_Star1.Image
                If my_Rating_DB > 2.5 Then PB_Star_3.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 3 Then PB_Star_3.Image = PictureBox_Star1.Image
                If my_Rating_DB > 3.5 Then PB_Star_4.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 4 Then PB_Star_4.Image = PictureBox_Star1.Image
                If my_Rating_DB > 4.5 Then PB_Star_5.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 5 Then PB_Star_5.Image = PictureBox_Star1.Image
                If my_Rating_DB > 5.5 Then PB_Star_6.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 6 Then PB_Star_6.Image = PictureBox_Star1.Image
                If my_Rating_DB > 6.5 Then PB_Star_7.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 7 Then PB_Star_7.Image = PictureBox_Star1.Image
                If my_Rating_DB > 7.5 Then PB_Star_8.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 8 Then PB_Star_8.Image = PictureBox_Star1.Image
                If my_Rating_DB > 8.5 Then PB_Star_9.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 9 Then PB_Star_9.Image = PictureBox_Star1.Image
                If my_Rating_DB > 9.5 Then PB_Star_10.Image = PictureBox_Star2.Image
                If my_Rating_DB >= 10 Then PB_Star_10.Image = PictureBox_Star1.Image
            End If

            '-------------------------------------------------------------------
            ' Backdrops / Screens
            '-------------------------------------------------------------------
            Try
                ' The filename column may be missing from an episode, so that case falls back to
                ' an empty name.
                my_Filename = Read_DSItem(my_DB.RS_SearchResult(0).Item("filename"), "")
            Catch ex As Exception
                my_Filename = ""
            End Try
            ' The per-series screen folder must exist before Show_Image can store a download in
            ' it.
            If IO.Directory.Exists(Free_TvDB.Module_TvDB.TVDB_PATH_Images_Screen & my_SelectedSeriesID) = False Then IO.Directory.CreateDirectory(Free_TvDB.Module_TvDB.TVDB_PATH_Images_Screen & my_SelectedSeriesID)
            ' A False result from any Show_Image is gathered in my_ImageFailed and acted on once,
            ' after the cast list is built.
            If Me.Show_Image(PB_Series_Screen, Free_TvDB.Module_TvDB.TVDB_PATH_Images_Screen & my_SelectedSeriesID & "\", my_Filename, Free_TvDB.Module_TvDB.TVDB_Mirror & Free_TvDB.Module_TvDB.TVDB_Images, PB_DWL_Screens, PB_NOT_Screens, False, PBAR_Screen, False, 0, 0, False) = False Then my_ImageFailed = True

            '-------------------------------------------------------------------
            ' Banners
            '-------------------------------------------------------------------
            my_DB = New Class_XMLDB(Free_TvDB.Module_TvDB.TVDB_PATH_Series & my_SelectedSeriesID & "-banners.xml")
            ' Banners come from a separate per-series file. If it cannot be opened, both picture
            ' boxes get placeholders.
            If my_DB.DB_Open("Banner", "") = True Then
                ' The filters are tried in order: the configured language, then English, then any
                ' language. The first filter with hits wins.
                Dim sq_List As String() = {" and language='" & Free_TvDB.Module_TvDB.TVDB_Language & "'", " and language='en'", ""}
                Dim my_sq_check As String = ""
                my_banner_graphical_IMAGE = "" : my_banner_seasonwide_IMAGE = "" : PRV_SelectedSeries_Poster = ""
                Try
                    For i9 As Integer = 0 To sq_List.Length - 1
                        my_sq_check = sq_List(i9)
                        If my_DB.RS_Search("BannerType='series' and BannerType2='graphical'" & my_sq_check) = True Then
                            ' Random.Next(n) returns 0 to n−1, so three hits give index 0, 1 or 2.
                            ' Repeated selections may show different banners.
                            my_BannerIndex = my_RND.Next(my_DB.RS_SearchResult.Length)
                            Try : my_banner_graphical_IMAGE = Read_DSItem(my_DB.RS_SearchResult(my_BannerIndex).Item("BannerPath"), "") : Catch ex As Exception : my_banner_graphical_IMAGE = "" : End Try
                            Exit For
                        End If
                    Next
                    ' Show_Image is called even when no banner was found, in which case it gets an
                    ' empty name.
                    If Me.Show_Image(PB_Series_Banner, Free_TvDB.Module_TvDB.TVDB_PATH_Images_Graphical, my_banner_graphical_IMAGE, Free_TvDB.Module_TvDB.TVDB_Mirror & Free_TvDB.Module_TvDB.TVDB_Images, PB_DWL_Banners, PB_NOT_Banners, False, PBAR_Banner, False, 0, 0, False) = False Then my_ImageFailed = True
                Catch ex As Exception
                End Try
                ' Each banner block swallows its own exceptions, so a failure in one still lets
                ' the season poster and cast list load.
                Try
                    For i9 As Integer = 0 To sq_List.Length - 1
                        my_sq_check = sq_List(i9)
                        ' Season posters use the same language fallback, limited to the selected
                        ' season. The chosen path is kept in PRV_SelectedSeries_Poster.
                        If my_DB.RS_Search("BannerType='season' and BannerType2='season' and Season='" & my_SeasonNumber & "'" & my_sq_check) = True Then
                            my_BannerIndex = my_RND.Next(my_DB.RS_SearchResult.Length)
                            Try : my_banner_seasonwide_IMAGE = Read_DSItem(my_DB.RS_SearchResult(my_BannerIndex).Item("BannerPath"), "") : Catch ex As Exception : my_banner_seasonwide_IMAGE = "" : End Try
                            PRV_SelectedSeries_Poster = my_banner_seasonwide_IMAGE
                            Exit For
                        End If
                    Next
                    If Me.Show_Image(PB_Series_Season, Free_TvDB.Module_TvDB.TVDB_PATH_Images_Season, my_banner_seasonwide_IMAGE, Free_TvDB.Module_TvDB.TVDB_Mirror & Free_TvDB.Module_TvDB.TVDB_Images, PB_DWL_Posters, PB_NOT_Seasons, False, PBAR_Season, True, 0, 0, False) = False Then my_ImageFailed = True
                Catch ex As Exception
                End Try
            Else
                PB_Series_Banner.Image = PB_NOT_Banners.Image
                PB_Series_Season.Image = PB_NOT_Seasons.Image
            End If

            ' The cast list is built from the series Actors field plus this episode's GuestStars.
            Generate_ListViewCast(my_SelectedSeriesID, my_Actors)

            ' Any failed image puts the program into offline mode, which makes the next uncached
            ' selection stop early.
            If my_ImageFailed = True Then
                Update_Status(MSG_ServerDown, True)
                Offline_Mode(True)
            Else
                Update_Status("", False)
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default
            PRG_Busy = False
        Catch ex As Exception
            Update_LOG("ERROR [TreeView_TV_AfterSelect] [" & ex.Message & "]", False, "", False)
            GA_Report_ERR("TreeView_TV_AfterSelect [" & ex.Message & "]")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            PRG_Busy = False
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds ListView_Cast from a pipe-delimited name list. Names found in the series actors
    ''' file get their image path in the item's Name and their roles as a subitem. Unknown names are
    ''' listed as "Guest star" with an empty Name. A name that appears twice is listed twice. If the
    ''' actors file cannot be opened, the list stays empty.
    ''' </summary>
    Private Sub Generate_ListViewCast(ByVal my_SeriesID As String, ByVal my_Actors As String)

        ' Removing index 0 until the count reaches zero empties the list one item at a time.
        Do Until ListView_Cast.Items.Count = 0
            ListView_Cast.Items(0).Remove()
        Loop

        ' The actor picture is reset, so a picture from the previous series never sits beside the
        ' new list.
        PB_Cast_Actor.Image = PB_Blank_Actor.Image
        PB_Cast_Actor.Tag = ""

        Dim my_ActorName As String = ""
        Dim my_Actors_Image As String = ""
        Dim my_Actors_Role As String = ""

        Dim my_Item As System.Windows.Forms.ListViewItem

        Dim my_DB_ACT As Class_XMLDB

        Dim my_Actors_List() As String = Split(my_Actors, "|")

        my_ActorName = ""
        my_Actors_Image = ""
        my_Actors_Role = ""

        my_DB_ACT = New Class_XMLDB(Free_TvDB.Module_TvDB.TVDB_PATH_Series & my_SeriesID & "-actors.xml")
        If my_DB_ACT.DB_Open("Actor", "") = True Then
            For Each my_ActorName In my_Actors_List

                ' Empty entries are skipped, such as the one a blank GuestStars field leaves after
                ' the trailing pipe.
                If my_ActorName <> "" Then
                    my_ActorName = Trim(my_ActorName)
                    If my_DB_ACT.RS_Search("name='" & my_ActorName & "'") = True Then
                        Try
                            my_Item = New System.Windows.Forms.ListViewItem()
                            my_Item.Text = my_ActorName
                            Try : my_Actors_Image = Read_DSItem(my_DB_ACT.RS_SearchResult(0).Item("Image"), "") : Catch ex As Exception : my_Actors_Image = "" : End Try
                            my_Item.Name = my_Actors_Image
                            ' Roles are stored pipe-delimited, so "Hero|Narrator" displays as
                            ' "Hero, Narrator".
                            Try : my_Actors_Role = Read_DSItem(my_DB_ACT.RS_SearchResult(0).Item("Role"), "").Replace("|", ", ") : Catch ex As Exception : my_Actors_Role = "" : End Try
                            my_Item.SubItems.Add(my_Actors_Role)
                            ListView_Cast.Items.Add(my_Item)
                            ' DoEvents after each row lets the list repaint as it grows.
                            System.Windows.Forms.Application.DoEvents()
                        Catch ex As Exception
                        End Try
                    Else
                        ' unknow actor! may be a GuestStar
                        my_Item = New System.Windows.Forms.ListViewItem()
                        my_Item.Text = my_ActorName
                        my_Item.Name = ""
                        my_Item.SubItems.Add("Guest star")
                        ListView_Cast.Items.Add(my_Item)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' When a cast row is selected, the image path stored in the row's Name is loaded into
    ''' PB_Cast_Actor, with PB_Blank_Actor as the fallback. An empty Name is not Nothing, so guest
    ''' star rows also reach Show_Image.
    ''' </summary>
    Private Sub ListView_Cast_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView_Cast.SelectedIndexChanged

        Try
            If ListView_Cast.SelectedItems.Count > 0 Then
                If IsNothing(ListView_Cast.SelectedItems(0).Name) = False Then
                    ' A failure here only updates the status line. Unlike the AfterSelect handler,
                    ' it does not switch to offline mode.
                    If Me.Show_Image(PB_Cast_Actor, Free_TvDB.Module_TvDB.TVDB_PATH_Images_Actor, ListView_Cast.SelectedItems(0).Name, Free_TvDB.Module_TvDB.TVDB_Mirror & Free_TvDB.Module_TvDB.TVDB_Images, PB_DWL_Posters, PB_Blank_Actor, False, PBAR_Cast, False, 0, 0, False) = False Then
                        Update_Status(MSG_ServerDown, True)
                    End If

                    ' PRV_Selected_Actor is updated only on this branch. Otherwise it keeps its
                    ' earlier value.
                    PRV_Selected_Actor = ListView_Cast.SelectedItems(0).Text
                Else
                    ' unknow image
                    PB_Cast_Actor.Image = PB_Blank_Actor.Image
                    PB_Cast_Actor.Tag = ""
                End If
            End If
        Catch ex As Exception
            Update_LOG("ERROR [ListView_Cast_SelectedIndexChanged] [" & ex.Message & "]", False, "", False)
        End Try

    End Sub

End Class
