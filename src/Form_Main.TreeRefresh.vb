' Builds the TV tree view from the series database and the per-series XML files, and resets the
' form's search and detail controls. Refresh_TvDBTree walks the records of PRV_DB_Series, where
' each record carries a series id, one season number, a category and a watched list. For each
' record it loads the series XML, finds or creates the category and series nodes, and builds a
' season node holding that season's episodes. A full rebuild then sorts the tree and restores
' expansion from TreeState.xml, while a single-series refresh only replaces that series' season
' nodes. PRV_TreeRefreshing, the progress bar, the cursor and the status line are set at the start
' and reset on both the normal and the error path.
#Region "Option, Imports"
Option Explicit On

Imports System
Imports System.IO
Imports System.Drawing
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Web
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO.Compression
Imports System.Collections
Imports System.Xml
#End Region '##########################################################################################################

Partial Public Class Form_Main

    Inherits System.Windows.Forms.Form

#Region " Subs and Functions "

    ''' <summary>
    ''' With an empty my_AddSeriesID the whole tree is cleared and rebuilt; with an id, only records
    ''' of that series are processed, existing category and series nodes are reused, and each of its
    ''' seasons is replaced in place. my_ForceUpdate downloads every series again before building.
    ''' </summary>
    Private Sub Refresh_TvDBTree(Optional ByVal my_AddSeriesID As String = "", Optional ByVal my_ForceUpdate As Boolean = False)
        ' Returning before the database is opened leaves the current tree untouched instead of
        ' clearing it.
        If Not File.Exists(PRV_DBFile_Series) Then Exit Sub 'or we get an empty tree
        ' This exit happens before PRV_TreeRefreshing, the cursor and the progress bar are
        ' changed, so nothing needs resetting.
        If Not PRV_DB_Series.DB_Open("", PRV_DB_Fields) Then Module_MyFunctions.my_MsgBox("Cannot open DB! Error:" & vbNewLine & vbNewLine & PRV_DB_Series.DB_Error, MessageBoxIcon.Error, False) : Exit Sub
        Try
            PRV_TreeRefreshing = True
            Me.Cursor = Cursors.WaitCursor
            Me.PBAR_Tree.Visible = True : Me.PBAR_Tree.Value = 0
            Update_Status("Loading database... please wait...", False)
            Dim my_Category As String
            Dim my_SeriesID As String
            Dim my_Season As String
            Dim my_Episode As String
            Dim my_EpisodeTitle As String
            Dim my_EpisodeID As String
            Dim my_Watched As String
            Dim iC As Integer
            Dim [iS] As Integer
            Dim iE As Integer
            Dim iR As Integer
            Dim my_MaxRecords As Integer
            Dim my_SeriesName, my_PreviousSeriesID As String
            Dim my_ExpandSeason As Boolean
            Dim my_Load_TreeError As Boolean
            Dim my_Series_DB As Class_XMLDB
            Dim my_HashSeries As Hashtable
            Dim my_SeriesCategory As String
            Dim mn As DictionaryEntry
            Dim my_Watched_Episodes, my_UnWatched_Episodes, my_Total_Episodes As Integer
            Dim my_display_episode_n As Integer

            my_SeriesName = "" : my_Load_TreeError = False : my_ExpandSeason = False

            ' A partial refresh keeps the existing nodes so the other series stay visible and only
            ' the target series is rebuilt.
            If my_AddSeriesID = "" Then Me.TreeView_TV.Nodes.Clear()
            If my_ForceUpdate Then
                'force update of all series
                my_HashSeries = New Hashtable
                my_SeriesCategory = ""

                ' Builds a set of distinct series ids, because the database holds one record per
                ' season. Records (A,1), (A,2), (B,1) give {A, B}, so each series is downloaded
                ' once, with the category of its first record.
                For iE = 0 To PRV_DB_Series.RS_Data.Length - 1
                    If PRV_DB_Series.RS_Data(iE).Item("id") <> "[INTERNAL_USE]" Then
                        If Not my_HashSeries.ContainsKey(PRV_DB_Series.RS_Data(iE).Item("id")) Then
                            my_SeriesCategory = Read_DSItem(PRV_DB_Series.RS_Data(iE).Item("category"), "")
                            If my_SeriesCategory = "" Then my_SeriesCategory = "TV Series"
                            my_HashSeries.Add(PRV_DB_Series.RS_Data(iE).Item("id"), my_SeriesCategory)
                        End If
                    End If
                Next

                For Each mn In my_HashSeries
                    ' The series is only re-added to the database when the download reports
                    ' success, and the pause spaces out the requests.
                    If Download_Series(CStr(mn.Key), "") Then Add_SeriesToDB(CStr(mn.Key), "", CStr(mn.Value))
                    my_Pause(2)
                Next
            End If
            '####################################################################################################################
            my_MaxRecords = PRV_DB_Series.RS_Data.Length - 1
            my_SeriesID = "" : my_Season = "" : my_Category = ""
            my_Watched = "" : my_EpisodeTitle = "" : my_Episode = "" : my_EpisodeID = ""
            ' From here the hashtable is reused as a cache from series id to that series' child
            ' index under its category node.
            my_HashSeries = New Hashtable
            ' Keeping the open XML and the previous id lets consecutive records of the same series
            ' reuse the loaded file instead of parsing it again.
            my_Series_DB = Nothing : my_PreviousSeriesID = ""

            For iR = 0 To my_MaxRecords
                ' The [INTERNAL_USE] record is never shown. When my_AddSeriesID is set, all other
                ' series are filtered out here.
                If PRV_DB_Series.RS_Data(iR).Item("id") <> "[INTERNAL_USE]" And (my_AddSeriesID = "" Or my_AddSeriesID = PRV_DB_Series.RS_Data(iR).Item("id")) Then
                    [iS] = -1 : iC = -1 : my_SeriesID = CStr(PRV_DB_Series.RS_Data(iR).Item("id"))
                    my_Season = CStr(PRV_DB_Series.RS_Data(iR).Item("season"))
                    my_Category = Read_DSItem(PRV_DB_Series.RS_Data(iR).Item("category"), "") : my_Watched = Read_DSItem(PRV_DB_Series.RS_Data(iR).Item("watched"), "")
                    If my_Category = "" Then my_Category = "TV Series"

                    ' With my_ForceUpdate the download already ran in the loop above, so only the
                    ' existence check is repeated.
                    If Not File.Exists(TVDB_PATH_Series & my_SeriesID & ".xml") Or my_ForceUpdate Then
                        If Not my_ForceUpdate Then Download_Series(my_SeriesID, "") : my_Pause(2) 'try to download the series if not found
                        ' A series whose XML is still missing is logged and skipped. Continue For
                        ' also skips the progress update and the my_PreviousSeriesID assignment at
                        ' the end of the loop.
                        If Not File.Exists(TVDB_PATH_Series & my_SeriesID & ".xml") Then Update_LOG("ERROR [Refresh_TvDBTree.xmlCheck] DB not found: " & TVDB_PATH_Series & my_SeriesID & ".xml", False, "", False) : Continue For
                    End If

                    ' The series name comes from the first row of the Series table. The file is
                    ' then reopened on the Episode table, which the season search below needs.
                    If my_SeriesID <> my_PreviousSeriesID Or IsNothing(my_Series_DB) Then
                        my_Series_DB = New Class_XMLDB(TVDB_PATH_Series & my_SeriesID & ".xml")
                        my_Series_DB.DB_Open("Series", "")
                        my_SeriesName = CStr(my_Series_DB.RS_Data(0).Item("SeriesName"))
                        my_Series_DB.DB_Open("Episode", "") 'all Episode-fields 
                    End If

                    ' Filters the episode rows to this record's season. Its matches are read from
                    ' RS_SearchResult.
                    my_Series_DB.RS_Search("SeasonNumber='" & my_Season & "'")

                    Dim my_Node As New TreeNode
                    iC = -1 : [iS] = -1
                    ' Categories are identified by node Name, which equals the category text.
                    For iE = 0 To TreeView_TV.Nodes.Count - 1
                        If TreeView_TV.Nodes(iE).Name = my_Category Then iC = iE : Exit For
                    Next

                    If iC = -1 Then     'category not present -> add to treeview
                        my_Node = New TreeNode
                        my_Node.Text = my_Category : my_Node.Name = my_Category
                        my_Node.Tag = ""
                        my_Node.ImageKey = "Category"
                        TreeView_TV.Nodes.Add(my_Node)
                        ' The new node's index is found by searching again by name rather than by
                        ' taking it from Add.
                        Application.DoEvents()
                        For iE = 0 To TreeView_TV.Nodes.Count - 1
                            If TreeView_TV.Nodes(iE).Name = my_Category Then iC = iE : Exit For
                        Next
                    End If

                    ' A cache hit skips the child scan. Series created below are not cached, so
                    ' later records of the same series find them by scanning.
                    If my_HashSeries.ContainsKey(my_SeriesID) Then
                        [iS] = Convert.ToInt32(my_HashSeries.Item(my_SeriesID))
                    Else
                        For iE = 0 To TreeView_TV.Nodes.Item(iC).Nodes.Count - 1
                            If TreeView_TV.Nodes.Item(iC).Nodes.Item(iE).Name = my_SeriesID Then
                                [iS] = iE
                                my_HashSeries.Add(my_SeriesID, [iS])
                                Exit For
                            End If
                        Next
                    End If

                    If [iS] = -1 Then 'series not present -> add to treeview
                        my_Node = New TreeNode
                        my_Node.Text = my_SeriesName
                        my_Node.Name = my_SeriesID
                        my_Node.Tag = my_SeriesID
                        my_Node.ImageKey = "Series"
                        my_Node.SelectedImageKey = "Series"
                        my_Node.ContextMenuStrip = CMS_Series
                        TreeView_TV.Nodes.Item(iC).Nodes.Add(my_Node)

                        For iE = 0 To TreeView_TV.Nodes.Item(iC).Nodes.Count - 1
                            If TreeView_TV.Nodes.Item(iC).Nodes.Item(iE).Name = my_SeriesID Then [iS] = iE : Exit For
                        Next
                    End If

                    my_ExpandSeason = False
                    ' On a partial refresh the series text is updated, and an existing node for
                    ' this season is removed after remembering whether it was expanded, so it can
                    ' be rebuilt without duplication.
                    If my_AddSeriesID <> "" Then  'try to re-expand the SeasonNode
                        If TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Text <> my_SeriesName Then TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Text = my_SeriesName
                        For iE = 0 To TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Count - 1 'check if season is already present in treeview
                            If TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Item(iE).Name = my_Season Then
                                my_ExpandSeason = TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Item(iE).IsExpanded
                                TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Item(iE).Remove() : Exit For
                            End If
                        Next
                    End If

                    ' my_SeasonNode is only a container. The real season node is its first child,
                    ' which is moved into the tree later only if it gained episodes.
                    Dim my_SeasonNode As New TreeNode
                    my_Node = New TreeNode
                    ' Season numbers are padded to two digits, e.g. "3" gives "Season 03" and "12"
                    ' stays "Season 12".
                    my_Node.Text = "Season " & Strings.Right("0" & my_Season, 2)
                    my_Node.Name = my_Season
                    ' The season Tag "seriesID\season" is the key used later to look up its saved
                    ' expansion state.
                    my_Node.Tag = my_SeriesID & "\" & my_Season
                    my_Node.ImageKey = "Season"
                    my_Node.SelectedImageKey = "Season"
                    my_Node.ContextMenuStrip = CMS_Season
                    my_SeasonNode.Nodes.Add(my_Node)

                    my_Watched_Episodes = 0 : my_UnWatched_Episodes = 0 : my_Total_Episodes = 0 : my_display_episode_n = 2
                    If Not my_Series_DB.RS_SearchResult Is Nothing Then
                        ' More than 99 matching rows widens the episode padding, e.g. episode "7"
                        ' shows as "Ep. 07" normally but "Ep. 007" when the width is 3.
                        If my_Series_DB.RS_SearchResult.Length > 99 Then my_display_episode_n = 3
                        For iE = 0 To my_Series_DB.RS_SearchResult.Length - 1
                            my_EpisodeTitle = Trim(Read_DSItem(my_Series_DB.RS_SearchResult(iE).Item("EpisodeName"), ""))
                            ' Rows without an episode title produce no node and are not counted in
                            ' the totals.
                            If my_EpisodeTitle <> "" Then
                                ' The node Name is unique per episode (series\season\episode id),
                                ' while the Tag holds only series\season, like the season node.
                                my_EpisodeID = my_SeriesID & "\" & my_Season & "\" & Read_DSItem(my_Series_DB.RS_SearchResult(iE).Item("id"), "")
                                my_Episode = Read_DSItem(my_Series_DB.RS_SearchResult(iE).Item("EpisodeNumber"), "")
                                my_Node = New TreeNode
                                my_Node.Text = "Ep. " & Strings.Right("00" & my_Episode, my_display_episode_n) & " - " & my_EpisodeTitle
                                my_Node.Name = my_EpisodeID : my_Node.Tag = my_SeriesID & "\" & my_Season
                                my_Total_Episodes += 1
                                ' The watched value is a pipe-separated list of episode numbers.
                                ' Wrapping both sides in pipes makes "1" match only a whole entry:
                                ' with "1|3", episode 3 finds "|3|" in "|1|3|", but episode 13
                                ' does not.
                                If InStr("|" & my_Watched & "|", "|" & my_Episode & "|") > 0 Then
                                    my_Node.ImageKey = "Watched" : my_Node.SelectedImageKey = "Watched" : my_Watched_Episodes += 1
                                Else
                                    my_Node.ImageKey = "ToWatch" : my_Node.SelectedImageKey = "ToWatch" : my_UnWatched_Episodes += 1
                                End If
                                my_Node.ContextMenuStrip = CMS_Season
                                my_SeasonNode.Nodes(0).Nodes.Add(my_Node)
                            End If
                        Next
                    End If
                    ' A fully watched season gets no suffix. One with nothing watched gets "(not
                    ' watched)", and a mixed one gets e.g. "(2/10 ep. watched)".
                    If my_UnWatched_Episodes <> 0 Then 'all episodes watched?
                        If my_Watched_Episodes = 0 Then
                            my_SeasonNode.Nodes.Item(0).Text &= " (not watched)"
                        Else
                            my_SeasonNode.Nodes.Item(0).Text &= " (" & my_Watched_Episodes & "/" & my_Total_Episodes & " ep. watched)"
                        End If
                    End If

                    ' A season with no titled episodes is left out of the tree entirely.
                    If my_SeasonNode.Nodes.Item(0).Nodes.Count > 0 Then
                        TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Add(my_SeasonNode.Nodes.Item(0))
                    End If
                    ' The rebuilt season node is found again by its Name (the season number) so
                    ' the earlier expansion can be restored.
                    If my_AddSeriesID <> "" And my_ExpandSeason Then
                        Try
                            For iE = 0 To TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Count - 1 'try to re-expand the SeasonNode
                                If TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Item(iE).Name = my_Season Then
                                    TreeView_TV.Nodes.Item(iC).Nodes.Item([iS]).Nodes.Item(iE).Expand() : Exit For
                                End If
                            Next
                        Catch : End Try
                    End If
                End If
                ' Filtered-out records also reach this line, so the previous id keeps the last
                ' series that was actually processed.
                my_PreviousSeriesID = my_SeriesID
                If my_AddSeriesID = "" Then
                    Try
                        ' Progress is a floor percentage of the record index, e.g. record 5 of max
                        ' index 20 gives 25. With a max index of 0 the division yields a
                        ' non-finite value and the conversion throws, which the empty Catch
                        ' absorbs.
                        Me.PBAR_Tree.Value = Convert.ToInt32(Math.Floor((iR * 100) / my_MaxRecords))
                    Catch : End Try
                End If

            Next
            ' Sorting and restoring expansion only run after a full rebuild. A partial refresh
            ' already re-expanded its own season above.
            If my_AddSeriesID = "" And TreeView_TV.Nodes.Count > 0 Then
                PBAR_Tree.Value = 100 : Application.DoEvents() : TreeView_TV.Sort()

                Try
                    Dim my_DBFile_TreeState As String = TVDB_PATH & "TreeState.xml"
                    ' Without a saved state file the fallback below expands every category.
                    If Not File.Exists(my_DBFile_TreeState) Then
                        my_Load_TreeError = True
                    Else
                        Dim myDataBase_TreeState As New Class_XMLDB(my_DBFile_TreeState)
                        myDataBase_TreeState.DB_Open("category", "")
                        For iC = 0 To TreeView_TV.Nodes.Count - 1
                            ' Categories are matched by Name in the "category" table and expanded
                            ' only when the saved "expanded" value is "1".
                            If myDataBase_TreeState.RS_Search("name='" & TreeView_TV.Nodes(iC).Name & "'") Then If myDataBase_TreeState.RS_SearchResult(0).Item("expanded") = "1" Then TreeView_TV.Nodes(iC).Expand()
                        Next

                        myDataBase_TreeState.DB_Open("series", "")
                        For iC = 0 To TreeView_TV.Nodes.Count - 1
                            If TreeView_TV.Nodes(iC).Nodes.Count > 0 Then
                                For [iS] = 0 To TreeView_TV.Nodes(iC).Nodes.Count - 1
                                    ' Series nodes are matched by their Tag (the series id) in the
                                    ' "series" table.
                                    If myDataBase_TreeState.RS_Search(CStr("id='" & TreeView_TV.Nodes(iC).Nodes([iS]).Tag & "'")) Then If myDataBase_TreeState.RS_SearchResult(0).Item("expanded") = "1" Then TreeView_TV.Nodes(iC).Nodes([iS]).Expand()
                                    ' expand first level seasons
                                    If TreeView_TV.Nodes(iC).Nodes([iS]).Nodes.Count > 0 Then
                                        For iE = 0 To TreeView_TV.Nodes(iC).Nodes([iS]).Nodes.Count - 1
                                            ' Season nodes are looked up in the same "series"
                                            ' table, using their "seriesID\season" Tag as the id.
                                            If myDataBase_TreeState.RS_Search(CStr("id='" & TreeView_TV.Nodes(iC).Nodes([iS]).Nodes(iE).Tag & "'")) Then If myDataBase_TreeState.RS_SearchResult(0).Item("expanded") = "1" Then TreeView_TV.Nodes(iC).Nodes([iS]).Nodes(iE).Expand()
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                    ' Scrolls the tree so its first category is in view.
                    If TreeView_TV.Nodes.Count > 0 Then TreeView_TV.Nodes(0).EnsureVisible()

                Catch ex As Exception
                    Update_LOG("ERROR [LoadTreeState] [" & ex.Message & "]", False, "", False) 'something happened while expanding nodes
                    my_Load_TreeError = True
                End Try
            End If

            ' Used when TreeState.xml is missing or restoring it failed, so the categories still
            ' open with their series visible.
            If my_Load_TreeError Then ' expand categories
                For iE = 0 To TreeView_TV.Nodes.Count - 1
                    Try : TreeView_TV.Nodes(iE).Expand() : Catch : End Try
                Next
            End If
            ' Normal completion restores the cursor, hides the progress bar, clears the status and
            ' releases PRV_TreeRefreshing.
            Me.Cursor = Cursors.Default : Me.PBAR_Tree.Visible = False : Update_Status("", False)
            PRV_TreeRefreshing = False

        Catch ex As Exception
            ' Failures are logged and reported, and the flag, progress bar, cursor and status are reset.
            Update_LOG("ERROR [RefreshTvDBTree(" & my_AddSeriesID & "," & my_ForceUpdate & ")] [" & ex.Message & "]", False, "", False)
            ' Any failure in the build is both logged locally and reported through Module_GA.
            Module_GA.GA_Report_ERR("RefreshTvDBTree(" & my_AddSeriesID & "," & my_ForceUpdate & ") [" & ex.Message & "]")
            PRV_TreeRefreshing = False : PBAR_Tree.Visible = False
            Me.Cursor = Cursors.Default : Update_Status("", False)
        End Try

    End Sub

    ''' <summary>
    ''' Empties the series search box, its overview, the result list and the banner. Any exception
    ''' is swallowed.
    ''' </summary>
    Public Sub FRM_ClearAddSeries()
        'Clear Fields

        Try
            Me.TB_SearchSeries.Text = "" : Me.TB_SearchOverview.Text = "" : ListView_SearchSeries.Items.Clear() : PB_SearchBanner.Image = Nothing
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Resets the current selection and every detail, cast, poster and fanart control to its empty
    ''' state. Any exception is swallowed, so a failure stops the reset partway without being
    ''' reported.
    ''' </summary>
    Public Sub FRM_ClearFields(Optional ByVal my_AlsoDeleteFB As Boolean = True)
        'Clear Fields

        Try

            ' Clearing the selection variables means later handlers see no selected series, season
            ' or episode.
            PRV_SelectedSeries = "" : PRV_SelectedSeason = "" : PRV_SelectedEpisode = "" : PRV_SelectedSeries_Name = "" : PRV_SelectedSeries_Overview = "" : PRV_SelectedSeries_Poster = ""
            TB_Series_Name.Text = "" : Me.TB_Series_Name.Tag = "" : TB_Series_Season.Text = "" : TB_Series_Episode.Text = ""
            ' The watched checkbox and location box are disabled as well as emptied, so they
            ' cannot be edited until something is selected again.
            TB_Series_Ep_Title.Text = "" : CK_Watched.Checked = False : CK_Watched.Enabled = False : CB_Series_Location.Text = "" : CB_Series_Location.Enabled = False
            ' The location picture is reset to the image held by PB_Location_C.
            PB_Location.Image = PB_Location_C.Image : PB_Location.Enabled = False : Label_UpdateDate.Text = ""
            ' All ten rating stars are reset to the PictureBox_Star0 image.
            TB_Series_Aired.Text = "" : Me.TB_Series_Aired.Tag = "" : TB_Series_Writer.Text = "" : TB_Series_Director.Text = "" : TB_Series_Genre.Text = "" : TB_Series_PG.Text = "" : TB_Series_Network.Text = "" : TB_Series_Season.Text = "" : TB_Series_Overview.Text = "" : PB_Star_1.Image = PictureBox_Star0.Image
            PB_Star_2.Image = PictureBox_Star0.Image : PB_Star_3.Image = PictureBox_Star0.Image : PB_Star_4.Image = PictureBox_Star0.Image : PB_Star_5.Image = PictureBox_Star0.Image : PB_Star_6.Image = PictureBox_Star0.Image
            PB_Star_7.Image = PictureBox_Star0.Image : PB_Star_8.Image = PictureBox_Star0.Image : PB_Star_9.Image = PictureBox_Star0.Image
            PB_Star_10.Image = PictureBox_Star0.Image

            PB_Series_Banner.Image = Nothing : PB_Series_Screen.Image = Nothing : PB_Series_Season.Image = Nothing
            ' The cast panel's dynamically added controls are removed, and the actor picture is
            ' reset to the blank-actor image.
            ListView_Cast.Items.Clear() : PB_Cast_Actor.Image = PB_Blank_Actor.Image : PB_Cast_Actor.Tag = "" : Panel_Cast.Tag = "" : Panel_Cast.Controls.Clear()
            'Fanart
            Label_Fanart_Page.Text = "" : Label_Posters_Page.Text = ""
            ' Each of the six poster and six fanart boxes is emptied and hidden, and the page
            ' labels are cleared.
            PB_Posters_1.Image = Nothing : PB_Posters_2.Image = Nothing : PB_Posters_3.Image = Nothing
            PB_Posters_4.Image = Nothing : PB_Posters_5.Image = Nothing : PB_Posters_6.Image = Nothing
            PB_Posters_1.Visible = False : PB_Posters_2.Visible = False : PB_Posters_3.Visible = False
            PB_Posters_4.Visible = False : PB_Posters_5.Visible = False : PB_Posters_6.Visible = False
            PB_Fanart_1.Image = Nothing : PB_Fanart_2.Image = Nothing : PB_Fanart_3.Image = Nothing
            PB_Fanart_4.Image = Nothing : PB_Fanart_5.Image = Nothing : PB_Fanart_6.Image = Nothing
            PB_Fanart_1.Visible = False : PB_Fanart_2.Visible = False : PB_Fanart_3.Visible = False
            PB_Fanart_4.Visible = False : PB_Fanart_5.Visible = False : PB_Fanart_6.Visible = False
            ' Focus is moved onto Label_About, and DoEvents lets the cleared controls repaint
            ' before returning.
            PB_Series_Banner.Focus() : Label_About.Focus() : Application.DoEvents()

        Catch ex As Exception
        End Try

    End Sub

#End Region '##########################################################################################################

End Class
