' Builds and refreshes the TV library tree and resets the form's detail and search panels.
' Refresh_TvDBTree reads the library records in PRV_DB_Series, one per series season. For each
' record it loads the series' episode XML and files the season under a category node and a series
' node. A full rebuild clears the tree, sorts it and restores expansion from TreeState.xml, while
' passing a series id rebuilds only that series' seasons in place. FRM_ClearFields and
' FRM_ClearAddSeries reset the selection fields and controls that other parts of the form fill in.
Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Field list passed to PRV_DB_Series.DB_Open each time the tree is refreshed.
    ''' </summary>
    Private PRV_DB_Fields As String
    ''' <summary>
    ''' The PRV_Selected* fields hold the current selection; FRM_ClearFields empties all six of them
    ''' together with the detail controls.
    ''' </summary>
    Private PRV_SelectedSeries As String
    Private PRV_SelectedSeason As String
    Private PRV_SelectedEpisode As String
    Private PRV_SelectedSeries_Name As String
    Private PRV_SelectedSeries_Overview As String
    Private PRV_SelectedSeries_Poster As String
    ''' <summary>
    ''' True while Refresh_TvDBTree is running; it is reset on both the success and the error path
    ''' so it never stays set after a failed refresh.
    ''' </summary>
    Private PRV_TreeRefreshing As Boolean
    ''' <summary>
    ''' Path of the library file; if it does not exist, Refresh_TvDBTree returns at once without
    ''' touching the tree.
    ''' </summary>
    Private PRV_DBFile_Series As String
#End Region

#Region "Form Related"
    ''' <summary>
    ''' With no series id, the whole tree is cleared and rebuilt; with an id, only that series'
    ''' season nodes are replaced, so other branches and their expansion survive. my_ForceUpdate
    ''' downloads every series again before building.
    ''' </summary>
    Private Sub Refresh_TvDBTree(Optional ByVal my_AddSeriesID As String = "", Optional ByVal my_ForceUpdate As Boolean = False)
        If Not System.IO.File.Exists(PRV_DBFile_Series) Then : Exit Sub : End If

        ' This runs before the Try, so a failed open shows the error and leaves the cursor,
        ' progress bar and refresh flag unchanged.
        If Not PRV_DB_Series.DB_Open("", PRV_DB_Fields) Then
            MessageBox.Show("Cannot open DB! Error:" & vbNewLine & vbNewLine & PRV_DB_Series.DB_Error, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            PRV_TreeRefreshing = True
            Me.Cursor = Cursors.WaitCursor
            PBAR_Tree.Visible = True
            PBAR_Tree.Value = 0
            Update_Status("Loading database... please wait...")

            Dim my_CurrentSeriesID As String = ""
            Dim my_Expanded As Boolean = False
            Dim my_ExpandSeason As Boolean = False

            ' A single-series refresh keeps the existing nodes so that it can find and replace
            ' that series' seasons.
            If my_AddSeriesID = "" Then
                TreeView_TV.Nodes.Clear()
            End If

            '=========================================================================================================================='
            If my_ForceUpdate Then
                ' Maps each distinct series id to its category, so a series with several season
                ' records is downloaded only once.
                Dim my_SeriesCategories As New Hashtable
                Dim my_SeriesCategory As String = ""

                For my_DBIndex As Integer = 0 To PRV_DB_Series.RS_Data.Length - 1
                    ' Records with this id are skipped here and in the build loop below; they are
                    ' not series.
                    If PRV_DB_Series.RS_Data(my_DBIndex).Item("id") <> "[INTERNAL_USE]" Then
                        If Not my_SeriesCategories.ContainsKey(PRV_DB_Series.RS_Data(my_DBIndex).Item("id")) Then
                            'Get category of series
                            my_SeriesCategory = Read_DSItem(PRV_DB_Series.RS_Data(my_DBIndex).Item("category"))
                            If my_SeriesCategory = "" Then
                                ' Series without a stored category fall back to "TV Series", the
                                ' same default the build loop uses, so re-adding keeps them in the
                                ' same branch.
                                my_SeriesCategory = "TV Series"
                            End If
                            my_SeriesCategories.Add(PRV_DB_Series.RS_Data(my_DBIndex).Item("id"), my_SeriesCategory)
                        End If
                    End If
                Next

                For Each my_CurrentItem As System.Collections.DictionaryEntry In my_SeriesCategories
                    ' Add_SeriesToDB runs only when the download reports success, passing the
                    ' category collected above.
                    If Download_Series(my_CurrentItem.Key.ToString, "") Then
                        Add_SeriesToDB(my_CurrentItem.Key.ToString, "", my_CurrentItem.Value.ToString)
                    End If
                Next
            End If

            Dim my_MaxRecords As Integer = PRV_DB_Series.RS_Data.Length - 1
            Dim my_CurrentRecord As Integer

            Dim my_CurrentSeason As String = ""
            Dim my_Series As String = ""
            Dim my_Category As String = ""
            Dim my_Watched As String = ""
            Dim my_Episode As String = ""
            Dim my_EpisodeNumber As String = ""
            Dim my_EpisodeStatus As Boolean = False

            Dim my_HashSeries As New Hashtable
            Dim my_HashCategories As New Hashtable

            Dim my_DB_Series As Class_XMLDB = Nothing
            Dim my_LoadedSeriesName As String = ""

            For my_CurrentRecord = 0 To my_MaxRecords
                ' A record is used if it is not internal and either no series id was given or it
                ' matches the requested one.
                If PRV_DB_Series.RS_Data(my_CurrentRecord).Item("id") <> "[INTERNAL_USE]" And (my_AddSeriesID = "" Or my_AddSeriesID = PRV_DB_Series.RS_Data(my_CurrentRecord).Item("id")) Then
                    Dim my_CategoryIndex As Integer = -1
                    Dim my_SeriesIndex As Integer = -1

                    my_Series = PRV_DB_Series.RS_Data(my_CurrentRecord).Item("id")
                    my_CurrentSeason = PRV_DB_Series.RS_Data(my_CurrentRecord).Item("season")

                    my_Category = Read_DSItem(PRV_DB_Series.RS_Data(my_CurrentRecord).Item("category"))
                    my_Watched = Read_DSItem(PRV_DB_Series.RS_Data(my_CurrentRecord).Item("watched"))
                    If my_Category = "" Then
                        my_Category = "TV Series"
                    End If

                    ' In force mode the downloads already happened in the earlier pass, so here
                    ' only the file's presence is checked. A missing file throws, which aborts the
                    ' entire refresh through the outer Catch.
                    If Not System.IO.File.Exists(TVDB_PATH_Series & my_Series & ".xml") Or my_ForceUpdate Then
                        'Data does not exist, download the series data from the internet
                        If Not my_ForceUpdate Then
                            Download_Series(my_Series, "")
                        End If
                        If Not System.IO.File.Exists(TVDB_PATH_Series & my_Series & ".xml") Then
                            Throw New Exception("cannot download series data from " & TVDB_Mirror)
                        End If
                    End If

                    ' The series XML is reopened only when the series id differs from the previous
                    ' record's, so consecutive seasons of one series reuse the loaded episodes.
                    If my_Series <> my_CurrentSeriesID Or IsNothing(my_DB_Series) Then
                        my_DB_Series = New Class_XMLDB(TVDB_PATH_Series & my_Series & ".xml")
                        my_DB_Series.DB_Open("Series", "")
                        ' The name comes from the first "Series" record, and the database is then
                        ' switched to "Episode" records for the season search below.
                        my_LoadedSeriesName = my_DB_Series.RS_Data(0).Item("SeriesName")
                        my_DB_Series.DB_Open("Episode", "")
                    End If

                    ' Narrows the episodes to the current record's season; the result is read
                    ' through RS_SearchResult.
                    my_DB_Series.RS_Search("SeasonNumber='" & my_CurrentSeason & "'")
                    Dim my_Node As New TreeNode

                    '-----Check if category exists-----
                    my_EpisodeStatus = False
                    my_CategoryIndex = -1
                    my_SeriesIndex = -1

                    ' Category nodes are matched by Name, which holds the category text.
                    For a As Integer = 0 To TreeView_TV.Nodes.Count - 1
                        If TreeView_TV.Nodes(a).Name = my_Category Then
                            my_CategoryIndex = a
                            Exit For
                        End If
                    Next
                    If my_CategoryIndex = -1 Then
                        'Add Category
                        my_Node = New TreeNode
                        my_Node.Text = my_Category
                        my_Node.Name = my_Category
                        my_Node.Tag = ""
                        my_Node.ImageKey = "Category"
                        TreeView_TV.Nodes.Add(my_Node)

                        ' After adding, the index is found again by name rather than assumed to be
                        ' the last position.
                        Application.DoEvents()

                        For a As Integer = 0 To TreeView_TV.Nodes.Count - 1
                            If TreeView_TV.Nodes(a).Name = my_Category Then
                                my_CategoryIndex = a
                                Exit For
                            End If
                        Next
                    End If
                    '----------------

                    '-----Check if series exists-----
                    If my_HashSeries.ContainsKey(my_Series) Then
                        my_SeriesIndex = my_HashSeries(my_Series)
                    Else
                        For a As Integer = 0 To TreeView_TV.Nodes(my_CategoryIndex).Nodes.Count - 1
                            If TreeView_TV.Nodes(my_CategoryIndex).Nodes(a).Name = my_Series Then
                                my_SeriesIndex = a
                                my_HashSeries.Add(my_Series, a)
                                Exit For
                            End If
                        Next
                    End If
                    ' A new series node is keyed and tagged by series id; its text is the name
                    ' read from the series XML.
                    If my_SeriesIndex = -1 Then
                        'Add series
                        my_Node = New TreeNode
                        my_Node.Text = my_LoadedSeriesName
                        my_Node.Name = my_Series
                        my_Node.Tag = my_Series
                        my_Node.ImageKey = "Series"
                        my_Node.SelectedImageKey = "Series"
                        my_Node.ContextMenuStrip = CMS_Series
                        TreeView_TV.Nodes(my_CategoryIndex).Nodes.Add(my_Node)

                        For a As Integer = 0 To TreeView_TV.Nodes(my_CategoryIndex).Nodes.Count - 1
                            If TreeView_TV.Nodes(my_CategoryIndex).Nodes(a).Name = my_Series Then
                                my_SeriesIndex = a
                                Exit For
                            End If
                        Next
                    End If

                    ' On a single-series refresh the existing node keeps its place, so its text is
                    ' updated to the currently loaded series name.
                    If my_AddSeriesID <> "" Then
                        If TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Text <> my_LoadedSeriesName Then
                            TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Text = my_LoadedSeriesName
                        End If
                    End If
                    '----------------

                    '-----Check if season exists-----
                    my_ExpandSeason = False
                    ' An existing node for this season is removed and rebuilt, and its expanded
                    ' state is remembered so it can be restored afterwards.
                    For a As Integer = 0 To TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes.Count - 1
                        If TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes(a).Name = my_CurrentSeason Then
                            my_ExpandSeason = TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes(a).IsExpanded
                            TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes(a).Remove()
                            Exit For
                        End If
                    Next

                    '-----Create season-----
                    Dim my_SeasonNode As New TreeNode

                    my_Node = New TreeNode
                    ' Two-digit padding: season "3" becomes "Season 03" and "12" stays "Season
                    ' 12".
                    my_Node.Text = "Season " & Strings.Right("0" & my_CurrentSeason, 2)
                    my_Node.Name = my_CurrentSeason
                    ' The tag "seriesId\season" is what the tree-state restore later matches
                    ' against "id" in TreeState.xml.
                    my_Node.Tag = my_Series & "\" & my_CurrentSeason
                    my_Node.ImageKey = "Season"
                    my_Node.SelectedImageKey = "Season"
                    my_Node.ContextMenuStrip = CMS_Season
                    my_SeasonNode.Nodes.Add(my_Node)
                    '---------------

                    '-----Create episodes-----
                    Dim my_CountWatched As Integer = 0
                    Dim my_CountUnwatched As Integer = 0
                    Dim my_CountTotal As Integer = 0
                    Dim my_Zeros As Integer = 2

                    If Not my_DB_Series.RS_SearchResult Is Nothing Then
                        ' More than 99 episodes in the season switches numbering to three digits
                        ' for every episode of that season.
                        If my_DB_Series.RS_SearchResult.Length > 99 Then
                            my_Zeros = 3
                        End If

                        For a As Integer = 0 To my_DB_Series.RS_SearchResult.Length - 1
                            ' Episodes without a name are neither shown nor counted in the watched
                            ' totals.
                            If Trim(Read_DSItem(my_DB_Series.RS_SearchResult(a).Item("EpisodeName"))) = "" Then
                                'Skip episodes without a name
                                Continue For
                            End If

                            my_Episode = my_Series & "\" & my_CurrentSeason & "\" & Read_DSItem(my_DB_Series.RS_SearchResult(a).Item("id"))
                            my_EpisodeNumber = Read_DSItem(my_DB_Series.RS_SearchResult(a).Item("EpisodeNumber"))

                            my_Node = New TreeNode
                            ' The number is left-padded with zeros and cut to my_Zeros characters:
                            ' with 2, episode "7" gives "Ep. 07"; with 3, it gives "Ep. 007".
                            my_Node.Text = "Ep. " & Strings.Right("00" & Read_DSItem(my_DB_Series.RS_SearchResult(a).Item("EpisodeNumber")), my_Zeros) & " - " & Read_DSItem(my_DB_Series.RS_SearchResult(a).Item("EpisodeName"))
                            my_Node.Name = my_Episode
                            my_Node.Tag = my_Series & "\" & my_CurrentSeason
                            my_CountTotal += 1

                            ' The watched list is pipe-separated episode numbers. Wrapping both
                            ' sides in "|" forces whole-number matches: with "1|3|12", episode 12
                            ' finds "|12|", but episode 2 does not match inside "12".
                            If InStr("|" & my_Watched & "|", "|" & my_EpisodeNumber & "|") > 0 Then
                                my_Node.ImageKey = "Watched"
                                my_Node.SelectedImageKey = "Watched"
                                my_CountWatched += 1
                            Else
                                my_Node.ImageKey = "ToWatch"
                                my_Node.SelectedImageKey = "ToWatch"
                                my_CountUnwatched += 1
                            End If
                            my_Node.ContextMenuStrip = CMS_Season

                            my_SeasonNode.Nodes(0).Nodes.Add(my_Node)
                        Next
                    End If

                    ' When every named episode is watched, or the season has none, the label gets
                    ' no suffix. When none are watched it reads " (not watched)", otherwise for
                    ' example " (3/10 ep. watched)".
                    If my_CountUnwatched = 0 Then

                    ElseIf my_CountWatched = 0 Then
                        my_SeasonNode.Nodes(0).Text &= " (not watched)"
                    Else
                        my_SeasonNode.Nodes(0).Text &= " (" & my_CountWatched & "/" & my_CountTotal & " ep. watched)"
                    End If
                    '----------------

                    If my_SeasonNode.Nodes(0).Nodes.Count > 0 Then
                        TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes.Add(my_SeasonNode.Nodes(0))
                    End If

                    ' Expansion is restored only on a single-series refresh; a full rebuild
                    ' handles expansion through the tree-state file below.
                    If my_AddSeriesID <> "" And my_ExpandSeason Then
                        Try
                            For a As Integer = 0 To TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes.Count - 1
                                If TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes(a).Name = my_CurrentSeason Then
                                    TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Nodes(a).Expand()
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception

                        End Try
                    End If
                End If
                ' This also runs for skipped records, in which case my_Series still holds the
                ' previous record's id.
                my_CurrentSeriesID = my_Series

                If my_AddSeriesID = "" Then
                    Try
                        ' Gives a percentage of records processed: record 5 of 0..10 gives 50. The
                        ' Try swallows any failure here, such as a single record making the
                        ' division 0/0.
                        PBAR_Tree.Value = Math.Floor(my_CurrentRecord * 100 / my_MaxRecords)
                    Catch ex As Exception

                    End Try
                End If
            Next

            ' The sort and the tree-state restore run only after a full rebuild that produced
            ' nodes.
            If my_AddSeriesID = "" And TreeView_TV.Nodes.Count > 0 Then
                PBAR_Tree.Value = 100
                Application.DoEvents()

                ' The tree is sorted before expansion is restored; the restore matches nodes by
                ' name or tag, so their order does not matter.
                TreeView_TV.Sort()

                '=================================================================================================================='
                'Attempt caching of treeview state

                Try
                    Dim my_TreeStateFile As String = TVDB_PATH & "TreeState.xml"
                    ' With no saved state, all category nodes are expanded further down.
                    If Not System.IO.File.Exists(my_TreeStateFile) Then
                        my_Expanded = True
                    Else
                        Dim my_XMLDB As New Class_XMLDB(my_TreeStateFile)
                        my_XMLDB.DB_Open("category", "")

                        'Parse categories in treestate
                        For a As Integer = 0 To TreeView_TV.Nodes.Count - 1
                            ' Categories are matched on their name; a node with no matching entry
                            ' stays collapsed.
                            my_XMLDB.RS_Search("name='" & TreeView_TV.Nodes(a).Name & "'")
                            If my_XMLDB.RS_SearchResult.Length > 0 Then
                                If my_XMLDB.RS_SearchResult(0).Item("expanded") = "1" Then
                                    TreeView_TV.Nodes(a).Expand()
                                End If
                            End If
                        Next

                        ' Series entries are matched on the series id tag, and seasons on the
                        ' "seriesId\season" tag set when each season node was built.
                        my_XMLDB.DB_Open("series", "")

                        'Parse series in treestate
                        For a As Integer = 0 To TreeView_TV.Nodes.Count - 1
                            If TreeView_TV.Nodes(a).Nodes.Count > 0 Then
                                For b As Integer = 0 To TreeView_TV.Nodes(a).Nodes.Count - 1
                                    my_XMLDB.RS_Search("id='" & TreeView_TV.Nodes(a).Nodes(b).Tag & "'")
                                    If my_XMLDB.RS_SearchResult.Length > 0 Then
                                        If my_XMLDB.RS_SearchResult(0).Item("expanded") = "1" Then
                                            TreeView_TV.Nodes(a).Nodes(b).Expand()
                                        End If
                                    End If

                                    If TreeView_TV.Nodes(a).Nodes(b).Nodes.Count > 0 Then
                                        For c As Integer = 0 To TreeView_TV.Nodes(a).Nodes(b).Nodes.Count - 1
                                            my_XMLDB.RS_Search("id='" & TreeView_TV.Nodes(a).Nodes(b).Nodes(c).Tag & "'")
                                            If my_XMLDB.RS_SearchResult.Length > 0 Then
                                                If my_XMLDB.RS_SearchResult(0).Item("expanded") = "1" Then
                                                    TreeView_TV.Nodes(a).Nodes(b).Nodes(c).Expand()
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If

                    ' Scrolls the tree back to its first node after the expansions.
                    If TreeView_TV.Nodes.Count > 0 Then
                        TreeView_TV.Nodes(0).EnsureVisible()
                    End If
                Catch ex As Exception
                    Update_LOG("ERROR [LoadTreeState] [" & ex.Message & "]", False)
                    ' If the saved state cannot be read, the error is logged and the method falls
                    ' back to expanding all categories.
                    my_Expanded = True
                End Try
                '=================================================================================================================='
            End If

            If my_Expanded Then
                For a As Integer = 0 To TreeView_TV.Nodes.Count - 1
                    TreeView_TV.Nodes(a).Expand()
                Next
            End If

            ' Normal completion restores the cursor, hides the progress bar and clears the refresh
            ' flag; the Catch below performs the same reset after an error.
            Me.Cursor = Cursors.Default
            PBAR_Tree.Visible = False
            Update_Status("")

            PRV_TreeRefreshing = False
        Catch ex As Exception
            PRV_TreeRefreshing = False
            PBAR_Tree.Visible = False
            Me.Cursor = Cursors.Default
            Update_Status("")
            ' Errors that abort the refresh, such as a series file that cannot be downloaded, end
            ' up here and are logged.
            Update_LOG("ERROR [RefreshTvDBTree] [" & ex.Message & "]", True)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the add-series search panel: the query and overview text, the result list and the
    ''' banner image. Any error is ignored.
    ''' </summary>
    Public Sub FRM_ClearAddSeries()
        Try
            TB_SearchSeries.Text = ""
            TB_SearchOverview.Text = ""

            ' Items are removed one at a time from index 0 until the list is empty.
            Do Until ListView_SearchSeries.Items.Count = 0
                ListView_SearchSeries.Items(0).Remove()
            Loop

            PB_SearchBanner.Image = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the selection state and every detail control to its empty state; errors are swallowed
    ''' so a partly built form does not stop the reset.
    ''' </summary>
    Public Sub FRM_ClearFields()
        Try
            Label_Series.ContextMenuStrip = Nothing

            PRV_SelectedSeries = ""
            PRV_SelectedSeason = ""
            PRV_SelectedEpisode = ""
            PRV_SelectedSeries_Name = ""
            PRV_SelectedSeries_Overview = ""
            PRV_SelectedSeries_Poster = ""

            TB_Series_Name.Text = ""
            TB_Series_Name.Tag = ""
            TB_Series_Season.Text = ""
            TB_Series_Episode.Text = ""
            TB_Series_Ep_Title.Text = ""
            CK_Watched.Checked = False
            CK_Watched.Enabled = False
            CB_Series_Location.Text = ""
            CB_Series_Location.Enabled = False
            ' The location icon is reset to the image held in PB_Location_C and disabled, along
            ' with the watched checkbox and the location box.
            PB_Location.Image = PB_Location_C.Image
            PB_Location.Enabled = False

            Label_UpdateDate.Text = ""

            TB_Series_Aired.Text = ""
            TB_Series_Writer.Text = ""
            TB_Series_Director.Text = ""
            TB_Series_Genre.Text = ""
            TB_Series_PG.Text = ""
            TB_Series_Network.Text = ""
            TB_Series_Overview.Text = ""

            ' All ten rating stars are set to the empty-star image.
            PB_Star_1.Image = PictureBox_Star0.Image
            PB_Star_2.Image = PictureBox_Star0.Image
            PB_Star_3.Image = PictureBox_Star0.Image
            PB_Star_4.Image = PictureBox_Star0.Image
            PB_Star_5.Image = PictureBox_Star0.Image
            PB_Star_6.Image = PictureBox_Star0.Image
            PB_Star_7.Image = PictureBox_Star0.Image
            PB_Star_8.Image = PictureBox_Star0.Image
            PB_Star_9.Image = PictureBox_Star0.Image
            PB_Star_10.Image = PictureBox_Star0.Image

            PB_Series_Banner.Image = Nothing
            PB_Series_Screen.Image = Nothing
            PB_Series_Season.Image = Nothing

            Do Until ListView_Cast.Items.Count = 0
                ListView_Cast.Items(0).Remove()
            Loop

            PB_Cast_Actor.Image = PB_Blank_Actor.Image
            ' The actor picture tag is reset to the actor image folder.
            PB_Cast_Actor.Tag = TVDB_PATH_Images_Actor

            ' Poster and fanart thumbnails are both cleared and hidden.
            PB_Posters_1.Image = Nothing
            PB_Posters_2.Image = Nothing
            PB_Posters_3.Image = Nothing
            PB_Posters_4.Image = Nothing
            PB_Posters_5.Image = Nothing
            PB_Posters_6.Image = Nothing
            PB_Posters_1.Visible = False
            PB_Posters_2.Visible = False
            PB_Posters_3.Visible = False
            PB_Posters_4.Visible = False
            PB_Posters_5.Visible = False
            PB_Posters_6.Visible = False

            PB_Fanart_1.Image = Nothing
            PB_Fanart_2.Image = Nothing
            PB_Fanart_3.Image = Nothing
            PB_Fanart_4.Image = Nothing
            PB_Fanart_5.Image = Nothing
            PB_Fanart_6.Image = Nothing
            PB_Fanart_1.Visible = False
            PB_Fanart_2.Visible = False
            PB_Fanart_3.Visible = False
            PB_Fanart_4.Visible = False
            PB_Fanart_5.Visible = False
            PB_Fanart_6.Visible = False


            ' Focus moves to the banner and then to Label_About, so no input control keeps focus;
            ' DoEvents then lets the cleared controls repaint.
            PB_Series_Banner.Focus()

            Label_About.Focus()
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
