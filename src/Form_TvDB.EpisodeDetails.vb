' Shows the details of a series, season or episode picked in the TV tree. It fetches or refreshes
' the cached series XML, then fills the form from the series, episode, banner and actor XML files.
' Each cast entry keeps its image path in the item's Name, which the cast-selection handler uses
' to show the actor picture. It also turns a chosen folder tree into cleaned series names and runs
' one search per distinct name. Enter in the search box starts a search, and the
' PRV_AlreadySearched flag stops the same search from running twice.
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.IO

Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A node name split on "\" gives 1 or 2 parts for series and season nodes, and 3 parts
    ''' (series\season\episode) for an episode, which is the only case that loads full details.
    ''' </summary>
    Private Sub TreeView_TV_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_TV.AfterSelect
        Try
            ' Selection events raised while the tree is being rebuilt are ignored, so the cached
            ' files are not opened or downloaded in the middle of a refresh.
            If PRV_TreeRefreshing = True Then Exit Sub
            If Not IsNothing(TreeView_TV.SelectedNode.Name) Then
                Dim TMP_OldSerie As String
                ' The previous series id is read before FRM_ClearFields, so it can still be
                ' compared with the new one when the tab is chosen further down.
                TMP_OldSerie = TB_Series_Name.Tag
                FRM_ClearFields()
                Dim TMP_SelTypeA As String() = TreeView_TV.SelectedNode.Name.Split("\")
                If TMP_SelTypeA.Length = 1 Or TMP_SelTypeA.Length = 2 Then
                    If TabControl_Tv.SelectedTab Is TabPage_Fanart Or TabControl_Tv.SelectedTab Is TabPage_Posters Or TabControl_Tv.SelectedTab Is TabPage_Video Or TabControl_Tv.SelectedTab Is TabPage_Episodes Then
                        ' TMP_SelTypeA is replaced here by the node Tag's parts, so the 3-part
                        ' check below then tests the Tag rather than the Name.
                        TMP_SelTypeA = e.Node.Tag.Split("\")
                        ' The series id is put in the Tag only for the call to the tab handler, so
                        ' that handler can reload the current tab for this series; the Tag is then
                        ' emptied again.
                        TB_Series_Name.Tag = TMP_SelTypeA(0)
                        TabControl_Tv_SelectedIndexChanged(Nothing, Nothing)
                        TB_Series_Name.Tag = ""
                    End If
                End If

                If TMP_SelTypeA.Length = 3 Then
                    Me.Cursor = Cursors.WaitCursor

                    Dim TMP_Serie As String = TMP_SelTypeA(0)
                    Dim TMP_Season As String = TMP_SelTypeA(1)
                    Dim TMP_Episode As String = TMP_SelTypeA(2)

                    Dim TMP_Watched As String = ""
                    Dim TMP_Location As String = ""
                    Dim TMP_Cast As String = ""
                    Dim TMP_Image As String = ""
                    Dim TMP_Poster As String = ""
                    Dim TMP_Banner As String = ""

                    Dim TMP_Rnd As New Random

                    ' When no local XML exists for the series, it is downloaded and registered in
                    ' the library before anything is read; if the download fails, the handler
                    ' stops.
                    If Not File.Exists(TVDB_PATH_Series & TMP_Serie & ".xml") Then
                        If Download_Series(TMP_Serie, "") Then
                            Add_SeriesToDB(TMP_Serie, "", "")
                            Refresh_TvDBTree(TMP_Serie, False)
                        Else
                            MessageBox.Show("Error, db " & TMP_Serie & ".xml not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    TSM_Info.Text = "TheTVDB.com id: " & TMP_Serie
                    Label_Series.ContextMenuStrip = CMS_Info
                    CK_Watched.Checked = False
                    CK_Watched.Enabled = True

                    ' Row 0 of the Series table holds the series-level fields (status, actors,
                    ' name, genre) read below.
                    Dim db_series As New Class_XMLDB(TVDB_PATH_Series & TMP_Serie & ".xml")
                    db_series.DB_Open("Series", "")

                    Dim TMP_Status As String = Read_DSItem(db_series.RS_Data(0)("Status"))

                    ' Watched list, location and last-update date come from the library record for
                    ' this id and season; if no record matches, those fields stay empty and the
                    ' location controls are not enabled.
                    If PRV_DB_Series.RS_Search("id='" & TMP_Serie & "' and season='" & TMP_Season & "'") Then
                        Dim TMP_LastUpd As String = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("lastupd"))
                        ' Auto-update runs unless the setting is exactly "N". A refresh is skipped
                        ' when the series is ENDED and already has an update date, or when that
                        ' date plus 7 days is still in the future.
                        If Config_Read("autoUpdateSeries", "") <> "N" Then
                            Dim NEED_Update As Boolean = True
                            Try
                                If TMP_Status.ToUpper = "ENDED" And TMP_LastUpd <> "" Then NEED_Update = False
                                If TMP_LastUpd <> "" Then
                                    ' if the info are already at least one week old, update them
                                    Dim TMP_DateUp As New Date(Strings.Left(TMP_LastUpd, 4), Mid(TMP_LastUpd, 6, 2), Mid(TMP_LastUpd, 9, 2))
                                    TMP_DateUp = TMP_DateUp.AddDays(7)
                                    If TMP_DateUp > Now Then NEED_Update = False
                                End If
                            Catch ex As Exception

                            End Try
                            If NEED_Update Then
                                ' The open XML object is dropped before the download rewrites the
                                ' file, and the file is reopened afterwards, so the fields below
                                ' show the refreshed data.
                                db_series = Nothing
                                Label_UpdateDate.Text = "Updating info... please wait!"
                                Application.DoEvents()
                                If Download_Series(TMP_Serie, "") Then
                                    Add_SeriesToDB(TMP_Serie, "", "")
                                    Refresh_TvDBTree(TMP_Serie, False)
                                End If
                                db_series = New Class_XMLDB(TVDB_PATH_Series & TMP_Serie & ".xml")
                                db_series.DB_Open("Series", "")
                            End If
                            ' The library search runs again because the download and registration
                            ' may have rebuilt the records; if the record is gone, the handler
                            ' stops with the DB error.
                            If Not PRV_DB_Series.RS_Search("id='" & TMP_Serie & "' and season='" & TMP_Season & "'") Then
                                MessageBox.Show("Error accessing db: " & PRV_DB_Series.DB_Error, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If

                        TMP_Watched = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("watched"))
                        TMP_Location = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("location"))
                        TMP_LastUpd = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("lastupd"))
                        ' An empty update date is shown as "unknow".
                        If TMP_LastUpd = "" Then TMP_LastUpd = "unknow"
                        Label_UpdateDate.Text = "Info updated: " & TMP_LastUpd
                        CB_Series_Location.Enabled = True
                        CB_Series_Location.Text = TMP_Location
                        PB_Location.Enabled = True
                        PB_Location.Image = PB_Location_C.Image
                    End If

                    ' These PRV_ fields hold the current selection for the other handlers; the
                    ' episode number and id are set once the Episode table is read.
                    PRV_SelectedSeries = TMP_Serie
                    PRV_SelectedSeason = TMP_Season
                    TMP_Cast = Read_DSItem(db_series.RS_Data(0)("Actors"))

                    PRV_SelectedSeries_Name = Read_DSItem(db_series.RS_Data(0)("SeriesName"))
                    PRV_SelectedSeries_Overview = Read_DSItem(db_series.RS_Data(0)("Overview"))

                    TB_Series_Name.Text = PRV_SelectedSeries_Name
                    TB_Series_Name.Tag = TMP_Serie
                    TB_Series_Season.Text = TMP_Season

                    ' Multi-valued fields are stored pipe-separated and shown comma-separated.
                    TB_Series_Genre.Text = Read_DSItem(db_series.RS_Data(0)("Genre")).Replace("|", ", ")
                    TB_Series_PG.Text = Read_DSItem(db_series.RS_Data(0)("ContentRating"))
                    TB_Series_Network.Text = Read_DSItem(db_series.RS_Data(0)("Network"))

                    ' The same object is switched to the Episode table, and the episode is found
                    ' by its id together with the season number.
                    db_series.DB_Open("Episode", "")
                    db_series.RS_Search("id='" & TMP_Episode & "' and SeasonNumber='" & TMP_Season & "'")
                    ' Watched is a pipe list of episode numbers. Wrapping both sides in pipes
                    ' matches whole tokens only: with watched "1|12", episode "2" looks for "|2|"
                    ' in "|1|12|" and is not marked.
                    If InStr("|" & TMP_Watched & "|", "|" & Read_DSItem(db_series.RS_SearchResult(0)("EpisodeNumber")) & "|") > 0 Then CK_Watched.Checked = True

                    ' Guest stars are added to the series actors with a pipe, so the cast list
                    ' built later holds both.
                    TMP_Cast = TMP_Cast & "|" & Read_DSItem(db_series.RS_SearchResult(0)("GuestStars"))

                    TB_Series_Episode.Text = Read_DSItem(db_series.RS_SearchResult(0)("EpisodeNumber"))
                    PRV_SelectedEpisode = Read_DSItem(db_series.RS_SearchResult(0)("EpisodeNumber"))
                    PRV_SelectedEpisodeID = TMP_Episode
                    TB_Series_Ep_Title.Text = Read_DSItem(db_series.RS_SearchResult(0)("EpisodeName"))
                    TB_Series_Aired.Text = Read_DSItem(db_series.RS_SearchResult(0)("FirstAired"))
                    TB_Series_Writer.Text = Read_DSItem(db_series.RS_SearchResult(0)("Writer")).Replace("|", ", ")
                    TB_Series_Director.Text = Read_DSItem(db_series.RS_SearchResult(0)("Director")).Replace("|", ", ")
                    TB_Series_Overview.Text = Read_DSItem(db_series.RS_SearchResult(0)("Overview"))

                    ' Picking another episode of the same series goes back to the Series tab. For
                    ' a new series, the AddSeries and Cast tabs also jump to Series, and any other
                    ' tab is reloaded through its handler.
                    If TMP_OldSerie = TMP_Serie Then
                        TabControl_Tv.SelectedTab = TabPage_Series
                    Else
                        If TabControl_Tv.SelectedTab Is TabPage_AddSeries Or TabControl_Tv.SelectedTab Is TabPage_Cast Then
                            TabControl_Tv.SelectedTab = TabPage_Series
                        Else
                            TabControl_Tv_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    End If
                    ' Focus moves off the tree and pending messages are processed, so the text
                    ' fields are drawn before the slower image and cast loading.
                    Label_About.Focus()
                    Application.DoEvents()

                    ' The rating is scaled by removing the dot, or by appending "0" when there is
                    ' none, then dividing by 10. This avoids culture-dependent decimal parsing:
                    ' "7.5" gives 75/10 = 7.5, and "8" gives 80/10 = 8.
                    Dim TMP_Vote As String = Read_DSItem(db_series.RS_SearchResult(0)("Rating"))
                    Dim TMP_RatingN As Double = 0
                    If TMP_Vote <> "" Then
                        If InStr(TMP_Vote, ".", CompareMethod.Binary) > 0 Then
                            TMP_Vote = TMP_Vote.Replace(".", "")
                        Else
                            TMP_Vote = TMP_Vote & "0"
                        End If
                        TMP_RatingN = Convert.ToDouble(TMP_Vote) / 10
                        ' Star k gets the PictureBox_Star2 image above k-0.5 and the
                        ' PictureBox_Star1 image at k or more; star 1 gets Star2 for any value
                        ' above 0. For 7.5, stars 1-7 get Star1 and star 8 is left as is, because
                        ' 7.5 > 7.5 is false.
                        If TMP_RatingN > 0 Then PB_Star_1.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 1 Then PB_Star_1.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 1.5 Then PB_Star_2.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 2 Then PB_Star_2.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 2.5 Then PB_Star_3.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 3 Then PB_Star_3.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 3.5 Then PB_Star_4.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 4 Then PB_Star_4.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 4.5 Then PB_Star_5.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 5 Then PB_Star_5.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 5.5 Then PB_Star_6.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 6 Then PB_Star_6.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 6.5 Then PB_Star_7.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 7 Then PB_Star_7.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 7.5 Then PB_Star_8.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 8 Then PB_Star_8.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 8.5 Then PB_Star_9.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 9 Then PB_Star_9.Image = PictureBox_Star1.Image
                        If TMP_RatingN > 9.5 Then PB_Star_10.Image = PictureBox_Star2.Image
                        If TMP_RatingN >= 10 Then PB_Star_10.Image = PictureBox_Star1.Image
                    End If

                    Try
                        ' The episode may have no filename column, which then yields an empty
                        ' image name.
                        TMP_Image = Read_DSItem(db_series.RS_SearchResult(0)("filename"))
                    Catch ex As Exception
                        TMP_Image = ""
                    End Try
                    ' The per-series screenshot folder is created before Show_Image so it has
                    ' somewhere to store the file.
                    If Not Directory.Exists(TVDB_PATH_Images_Screen & TMP_Serie) Then
                        Directory.CreateDirectory(TVDB_PATH_Images_Screen & TMP_Serie)
                    End If
                    Show_Image(PB_Series_Screen, TVDB_PATH_Images_Screen & TMP_Serie & "\", TMP_Image, TVDB_Mirror & TVDB_Images, PB_DWL_Screens, PB_NOT_Screens, False, PBAR_Screen, False)

                    ' load Banner-graphical and Season-season posters
                    db_series = New Class_XMLDB(TVDB_PATH_Series & TMP_Serie & "-banners.xml")
                    If db_series.DB_Open("Banner", "") Then
                        ' The filters are tried in order: UI language, then English, then any
                        ' language. The first filter that returns rows supplies the image.
                        Dim TMP_Filters() As String = {" and language='" & TVDB_Language & "'", " and language='en'", ""}
                        Dim TMP_BannerFilter As String = ""
                        TMP_Banner = ""
                        TMP_Poster = ""
                        PRV_SelectedSeries_Poster = ""

                        Try
                            For Each TMP_BannerFilter In TMP_Filters
                                db_series.RS_Search("BannerType='series' and BannerType2='graphical'" & TMP_BannerFilter)
                                If db_series.RS_SearchResult.Length > 0 Then
                                    ' The random index is NextDouble times (count-1), rounded by
                                    ' Convert.ToInt32, so it stays within 0..count-1. With 3 rows
                                    ' it is 0, 1 or 2.
                                    Dim TMP_Pos As Integer = Convert.ToInt32(TMP_Rnd.NextDouble() * (db_series.RS_SearchResult.Length - 1))
                                    Try
                                        TMP_Banner = Read_DSItem(db_series.RS_SearchResult(TMP_Pos)("BannerPath"))
                                    Catch ex As Exception
                                        TMP_Banner = ""
                                    End Try
                                    Exit For
                                End If
                            Next
                            Show_Image(PB_Series_Banner, TVDB_PATH_Images_Graphical, TMP_Banner, TVDB_Mirror & TVDB_Images, PB_DWL_Banners, PB_NOT_Banners, False, PBAR_Banner, False)
                        Catch ex As Exception
                        End Try

                        Try
                            For Each TMP_BannerFilter In TMP_Filters
                                ' Season posters are narrowed to the selected season before the
                                ' same language fallback applies.
                                db_series.RS_Search("BannerType='season' and BannerType2='season' and Season='" & TMP_Season & "'" & TMP_BannerFilter)
                                If db_series.RS_SearchResult.Length > 0 Then
                                    Dim TMP_Pos As Integer = Convert.ToInt32(TMP_Rnd.NextDouble() * (db_series.RS_SearchResult.Length - 1))
                                    Try
                                        TMP_Poster = Read_DSItem(db_series.RS_SearchResult(TMP_Pos)("BannerPath"))
                                    Catch ex As Exception
                                        TMP_Poster = ""
                                    End Try
                                    ' PRV_SelectedSeries_Poster was emptied above and is set only
                                    ' when a poster row is found.
                                    PRV_SelectedSeries_Poster = TMP_Poster
                                    Exit For
                                End If
                            Next
                            Show_Image(PB_Series_Season, TVDB_PATH_Images_Season, TMP_Poster, TVDB_Mirror & TVDB_Images, PB_DWL_Posters, PB_NOT_Seasons, False, PBAR_Season, True)
                        Catch ex As Exception
                        End Try
                    Else
                        PB_Series_Banner.Image = PB_NOT_Banners.Image
                        PB_Series_Season.Image = PB_NOT_Seasons.Image
                    End If

                    ' Empty entries, for example from an empty Actors field before the added pipe,
                    ' are skipped. Only names found in the "-actors.xml" file become list items.
                    Dim TMP_Actors() As String = TMP_Cast.Split("|")
                    Dim TMP_Actor As String = ""
                    Dim TMP_ActorURL As String = ""
                    Dim TMP_ActorRole As String = ""
                    db_series = New Class_XMLDB(TVDB_PATH_Series & TMP_Serie & "-actors.xml")
                    If db_series.DB_Open("Actor", "") Then
                        For Each TMP_Actor In TMP_Actors
                            If TMP_Actor <> "" Then
                                db_series.RS_Search("name='" & TMP_Actor & "'")
                                If db_series.RS_SearchResult IsNot Nothing Then
                                    If db_series.RS_SearchResult.Length > 0 Then
                                        Try
                                            Dim TMP_ActorIT As New ListViewItem
                                            TMP_ActorIT.Text = TMP_Actor
                                            Try
                                                TMP_ActorURL = Read_DSItem(db_series.RS_SearchResult(0)("Image"))
                                            Catch ex As Exception
                                                TMP_ActorURL = ""
                                            End Try
                                            ' The item Name holds the actor image path, which
                                            ' ListView_Cast_SelectedIndexChanged passes to
                                            ' Show_Image. A failure while building one item skips
                                            ' only that actor.
                                            TMP_ActorIT.Name = TMP_ActorURL
                                            Try
                                                TMP_ActorRole = Read_DSItem(db_series.RS_SearchResult(0)("Role")).Replace("|", ", ")
                                            Catch ex As Exception
                                                TMP_ActorRole = ""
                                            End Try
                                            TMP_ActorIT.SubItems.Add(TMP_ActorRole)
                                            ListView_Cast.Items.Add(TMP_ActorIT)
                                            Application.DoEvents()
                                        Catch ex2 As Exception
                                            ' errore -> non faccio nulla!
                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    End If

                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' Any error in the selection path is logged and the wait cursor is reset, so the form
            ' is never left busy.
            Update_LOG("ERROR [TreeView_TV_AfterSelect] [" & ex.Message & "]", False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Shows the selected actor's picture from the path kept in the item Name and records the
    ''' actor's name. With no path, the blank picture is shown and the actor folder is put in the
    ''' Tag.
    ''' </summary>
    Private Sub ListView_Cast_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_Cast.SelectedIndexChanged
        Try
            If ListView_Cast.SelectedItems.Count > 0 Then
                If Not IsNothing(ListView_Cast.SelectedItems(0).Name) Then
                    Show_Image(PB_Cast_Actor, TVDB_PATH_Images_Actor, ListView_Cast.SelectedItems(0).Name, TVDB_Mirror & TVDB_Images, PB_DWL_Posters, PB_Blank_Actor, False, PBAR_Cast, False)
                    PRV_Selected_Actor = ListView_Cast.SelectedItems(0).Text
                Else
                    PB_Cast_Actor.Image = PB_Blank_Actor.Image
                    PB_Cast_Actor.Tag = TVDB_PATH_Images_Actor
                End If
            End If
        Catch ex As Exception
            Update_LOG("ERROR [ListView_Cast_SelectedIndexChanged] [" & ex.Message & "]", False)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Handles both the button and its label. This entry point does nothing while the program is
    ''' still loading, apart from showing the loading message.
    ''' </summary>
    Private Sub PB_ScanDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_ScanDir.Click, Label_ScanDir.Click
        Try
            If PRG_Loading Then
                show_LoadingMsg()
                Exit Sub
            End If
            If FolderBrowserDialog_TV.ShowDialog() = DialogResult.OK Then
                TabControl_Tv.SelectedTab = TabPage_AddSeries
                ' The previous search state and the results list are cleared, so the scan results
                ' are not mixed with earlier searches.
                PRV_SearchData = New Hashtable
                Do Until ListView_SearchSeries.Items.Count = 0
                    ListView_SearchSeries.Items(0).Remove()
                Loop
                Dim Dir_To_Search As String = FolderBrowserDialog_TV.SelectedPath
                Dim JustFolder As String = ""
                Dim TMP_SearchDir As New Hashtable
                Dim TMP_Index As Integer
                If Directory.Exists(Dir_To_Search) Then

                    ' List all the folder inclusa sottocartelle
                    Dim Folder_List() As String = Directory.GetDirectories(Dir_To_Search, "*.*", SearchOption.AllDirectories)

                    ' se non ci sono sottocartelle, ci sono solo file -> devo prendere il nome della directory come search
                    If Folder_List.Length = 0 Then
                        ' A folder with no subfolders is taken to hold episode files directly, so
                        ' its own name becomes the single search term.
                        ReDim Folder_List(0)
                        Folder_List(0) = Path.GetFileName(Dir_To_Search)
                    End If

                    If MessageBox.Show("Total directories found: " & CStr(Folder_List.Length) & vbCrLf & vbCrLf & "Are you sure do you want to continue?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                        Exit Sub
                    End If
                    GroupBox_Wait.Visible = True

                    For Each JustFolder In Folder_List
                        If JustFolder.EndsWith("\") Then JustFolder = Strings.Left(JustFolder, JustFolder.Length - 1)

                        ' Only the text after the last "\" is kept, then dots and underscores
                        ' become spaces, so "Show.Name" becomes "Show Name".
                        If InStr(JustFolder, "\", CompareMethod.Binary) > 0 Then JustFolder = Mid(JustFolder, InStrRev(JustFolder, "\", , CompareMethod.Binary) + 1)
                        JustFolder = JustFolder.Replace(".", " ").Replace("_", " ")
                        ' Season tags are removed from 20 down to 0, so " S20" goes before " S2"
                        ' could strip part of it and leave a stray "0". "Show Name S02" loses "
                        ' S02" and becomes "Show Name".
                        For TMP_Index = 20 To 0 Step -1
                            JustFolder = JustFolder.Replace(" S" & TMP_Index, "").Replace(" s" & TMP_Index, "").Replace(" S0" & TMP_Index, "").Replace(" s0" & TMP_Index, "")
                        Next

                        ' Each cleaned name is searched once. Folders "Show S01" and "Show S02"
                        ' both become "Show" and cause a single search.
                        If Not TMP_SearchDir.ContainsKey(JustFolder) Then
                            Update_Status(JustFolder & ": " & TVNET_MsgDirSearch)
                            searchTVSeries(JustFolder)
                            TMP_SearchDir.Add(JustFolder, JustFolder)
                        End If
                    Next

                    GroupBox_Wait.Visible = False

                    Update_Status("")

                    ' The warning appears only when no search during the loop added a row to
                    ' ListView_SearchSeries.
                    If ListView_SearchSeries.Items.Count = 0 Then
                        MessageBox.Show("No series found! Make sure the directory name respect the real series name (without season number or other special chars)", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Directory not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            ' The wait panel is hidden on error too, so it does not stay on screen after a failed
            ' scan.
            GroupBox_Wait.Visible = False
            Update_LOG("ERROR [PB_ScanDir_Click] [" & ex.Message & "]", False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Enter with non-empty text runs PB_GetData_Click unless PRV_AlreadySearched is set. Any other
    ''' key, or Enter in an empty box, clears the flag so the next Enter searches again.
    ''' </summary>
    Private Sub TB_SearchSeries_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_SearchSeries.KeyUp
        If e.KeyCode = Keys.Enter And TB_SearchSeries.Text <> "" Then
            If Not PRV_AlreadySearched Then PB_GetData_Click(Nothing, Nothing)
        Else
            PRV_AlreadySearched = False
        End If
    End Sub

    ''' <summary>
    ''' A right click also clears the flag, so the next Enter starts a new search.
    ''' </summary>
    Private Sub TB_SearchSeries_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_SearchSeries.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PRV_AlreadySearched = False
        End If
    End Sub

End Class
