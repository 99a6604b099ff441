Imports System.IO
Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

    'Properties
    Private PRV_TreeCategory As String
    ''' <summary>
    ''' These fields are set on the last right-click in the tree and read by the context menu
    ''' handlers.
    ''' </summary>
    Private PRV_TreeSeriesID As String
    Private PRV_TreeSeriesName As String
    Private PRV_TreeSeasonID As String
    'Data
    Public DAT_ImageMenu_Picture As Object

    'Controls

    '*
    '* PB_RND_IMG_Click
    '* show a full size picture
    '*
    Private Sub PB_RND_IMG_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_RND_IMG_1.Click, PB_RND_IMG_2.Click, PB_RND_IMG_3.Click, PB_RND_IMG_4.Click
        Try
            'check if there is an image
            If sender.tag <> "" Then
                'diplay image
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ShowOriginal_Image(CStr(sender.Tag), CStr(sender.tag), False)
                    'show context menu
                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                    ' Kept so the image menu handlers act on the clicked picture, whose Tag holds
                    ' the image file path.
                    DAT_ImageMenu_Picture = sender
                    ' The thumbnail copy entry is shown for these pictures and hidden for the
                    ' search banner.
                    TSM_Copy_ImgTmb.Visible = True
                    ' The 5 pixel offset opens the menu just under the cursor.
                    CMS_Images.Show(Windows.Forms.Cursor.Position.X - 5, Windows.Forms.Cursor.Position.Y - 5)
                End If
            End If
        Catch ex As Exception
            Update_LOG("ERROR [PB_RND_IMG_Click] [" & ex.Message & "]", False)
        End Try
    End Sub

    '*
    '* TSM_CopyEpisodes_Click
    '* copy episodes list to clipboard
    '*
    Private Sub TSM_CopyEpisodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Copy_Episodes_1.Click, TSM_Copy_Episodes_0.Click
        Dim my_DB As Class_XMLDB
        Dim my_ArrayElement As Integer
        Dim my_SeasonNumber As String = ""
        Dim my_EpisodeName As String = ""
        Dim my_EpisodesList As String = ""
        Dim my_EpisodeTemp As String = ""
        Dim my_EpisodeMask As String = ""
        Dim my_EpisodeMask_RemoveSpecialChars As String = ""
        Dim my_EpisodeMask_EpisodeNumberLength As Integer = 2
        Dim my_SeriesName As String = ""
        Dim my_MaskSeparator As String
        'update cursor
        Cursor = Cursors.WaitCursor
        'load config
        my_EpisodeMask = Config_Read("clipboardEpisodesMask", "")
        my_EpisodeMask_RemoveSpecialChars = Config_Read("clipboardEpisodesRemoveSpecialChars", "")
        'load mask separtor
        If Config_Read("clipboardEpisodesMaskSeparator", "") = "_" Then
            my_MaskSeparator = "_"
        ElseIf Config_Read("clipboardEpisodesMaskSeparator", "") = "." Then
            my_MaskSeparator = "."
        Else
            my_MaskSeparator = " "
        End If
        'if file not exists exit sub
        If File.Exists(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml") = False Then
            MessageBox.Show("Error, db " & PRV_TreeSeriesID & ".xml not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            'update cursor
            Cursor = Cursors.Default
            Exit Sub
        End If
        'open episodes db
        my_DB = New Class_XMLDB(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml")
        'open series table
        my_DB.DB_Open("Series", "")
        'open episodes table
        If my_DB.DB_Open("Episode", "") = False Then
            ' Only the Episode table decides whether there is data to list.
            MessageBox.Show("This series has no data available!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'update cursor
            Cursor = Cursors.Default
            Exit Sub
        End If
        'load all episodes for single season or full series
        If PRV_TreeSeasonID <> "" Then
            my_DB.RS_Search("SeasonNumber='" & PRV_TreeSeasonID & "'")
            'load a 3 digit episode number if the season contains over 99 episodes
            If my_DB.RS_SearchResult.Length > 99 Then
                my_EpisodeMask_EpisodeNumberLength = 3
            End If
        Else
            my_DB.RS_Search("seriesid='" & PRV_TreeSeriesID & "'")
        End If
        'get series name replacing special chars if forced by user
        my_SeriesName = PRV_TreeSeriesName
        ' Only the exact value "Y" enables replacement, and only the series name is changed, not
        ' the episode titles.
        If my_EpisodeMask_RemoveSpecialChars = "Y" Then
            my_SeriesName = my_SeriesName.Replace(":", "_").Replace("?", "_").Replace("\", "_").Replace("/", "_").Replace("|", "_")
        End If
        'retrieve episodes
        For my_ArrayElement = 0 To my_DB.RS_SearchResult.Length - 1
            'get season number & display it
            my_SeasonNumber = Read_DSItem(my_DB.RS_SearchResult(my_ArrayElement).Item("SeasonNumber"))
            'get episode name
            my_EpisodeName = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Read_DSItem(my_DB.RS_SearchResult(my_ArrayElement).Item("EpisodeName")))
            'display all episodes
            my_EpisodeTemp = my_EpisodeMask _
            .Replace("<%season>", my_SeasonNumber) _
            .Replace("<%episode>", Strings.Right("00" & Read_DSItem(my_DB.RS_SearchResult(my_ArrayElement).Item("EpisodeNumber")).Trim, my_EpisodeMask_EpisodeNumberLength))
            ' Names and titles go in after the number tokens, so a title containing <%season> or
            ' <%episode> is left as it is.
            my_EpisodeTemp = my_EpisodeTemp _
            .Replace("<%series>", my_SeriesName) _
            .Replace("<%episodetitle>", my_EpisodeName.Trim)
            'replace separator char if forced
            If Not my_MaskSeparator = " " Then
                ' Every space in the built line is replaced, including those inside titles, e.g.
                ' mask "<%series> <%episode>" with "." gives "My.Show.05".
                my_EpisodeTemp = my_EpisodeTemp.Replace(" ", my_MaskSeparator)
            End If
            'add element to list
            my_EpisodesList = my_EpisodesList & my_EpisodeTemp & vbNewLine
        Next
        'copy to clipboard
        If CopyToClipboard(Trim(my_EpisodesList), Me, 10) = False Then
            MessageBox.Show("Cannot copy episodes list to clipboard, please retry.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        'update cursor
        Cursor = Cursors.Default
        my_DB = Nothing
    End Sub

    '*
    '* Delete_Series
    '* delete series [overload]
    '*
    Private Sub Delete_Series(ByVal my_ID As String, Optional ByVal my_Season As String = "", Optional ByVal my_RemoveFromTree As Boolean = False)
        Dim my_CategoryIndex As Integer
        Dim my_SeriesIndex As Integer
        Dim my_SeriesNodeIndex As Integer
        'check if DB is available
        If CheckDBState() = False Then Exit Sub
        'delete series from DB
        If my_RemoveFromTree = False Then
            If my_Season = "" Then
                'full series
                PRV_DB_Series.RS_Delete("id='" & my_ID & "'")
            Else
                'single season
                PRV_DB_Series.RS_Delete("id='" & my_ID & "' and season='" & my_Season & "'")
            End If
            'save XML file
            DB_SaveXML(False)
            'clear fields
            FRM_ClearFields()
        End If
        'remove filter if set
        If FILTER_Text <> "" Then
            ' A set filter is cleared before the tree is searched for the series node.
            PB_Filter_Clear_Click(Nothing, Nothing)
        End If
        'delete series from tree
        'search the category node
        'search the series node
        'remove if matches
        'loop all parent node (category)
        my_CategoryIndex = 0
        my_SeriesIndex = 0
        ' my_SeriesNodeIndex holds the index of the matched series node; -1 means no
        ' series node named my_ID was found.
        my_SeriesNodeIndex = -1
        For my_CategoryIndex = 0 To TreeView_TV.Nodes.Count - 1
            'loop all sub nodes (series)
            For my_SeriesIndex = 0 To TreeView_TV.Nodes(my_CategoryIndex).Nodes.Count - 1
                ' Series nodes are matched by Name against the series id, and only the first match
                ' in any category is used.
                If TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesIndex).Name = my_ID Then
                    my_SeriesNodeIndex = my_SeriesIndex
                    Exit For
                End If
            Next
            ' Leaving the outer loop here keeps my_CategoryIndex on the matched category;
            ' otherwise the For would move it past that category.
            If my_SeriesNodeIndex > -1 Then Exit For
        Next
        'if series found then remove
        If my_SeriesNodeIndex > -1 Then
            If my_Season = "" Then
                'full series
                Do While TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Nodes.Count <> 0
                    TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Nodes(0).Remove()
                Loop
            Else
                'single season
                For my_SeriesIndex = 0 To TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Nodes.Count - 1
                    ' Season nodes are matched by Name against the season value.
                    If TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Nodes(my_SeriesIndex).Name = my_Season Then
                        TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Nodes(my_SeriesIndex).Remove()
                        ' Stop after the first match, since the removal shifts the indexes under a
                        ' loop bound fixed at the start.
                        Exit For
                    End If
                Next
            End If
            'remove parent (series) if no more season nodes
            If TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Nodes.Count = 0 Then
                TreeView_TV.Nodes(my_CategoryIndex).Nodes(my_SeriesNodeIndex).Remove()
            End If
            'remove parent (category) if no more series nodes
            If TreeView_TV.Nodes(my_CategoryIndex).Nodes.Count = 0 Then
                TreeView_TV.Nodes(my_CategoryIndex).Remove()
            End If
        End If
        'jump to add series page
        If my_RemoveFromTree = False Then TabControl_Tv.SelectedTab = TabPage_AddSeries
        'update title
        set_FormTitle()
    End Sub

    '*
    '* TreeView_TV_NodeMouseClick
    '* load series id & season id from clicked node
    '* show context menu with relative options
    '*
    Private Sub TreeView_TV_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView_TV.NodeMouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If e.Node.Tag <> "" Then
                    'reset menu category
                    TSCB_Series.SelectedIndex = 0
                    TSCB_Season.SelectedIndex = 0
                    'load menu data from node tag & path
                    Dim my_NodeID() As String = e.Node.Tag.Split("\")
                    ' Element 0 is the category text and element 1 the series text; this relies on
                    ' the tree path separator being "\" and on names not containing it.
                    Dim my_NodeName() As String = e.Node.FullPath.Split(CChar("\"))
                    'update menu item data
                    If my_NodeID.Length = 1 Then
                        'full series
                        PRV_TreeSeriesID = my_NodeID(0)
                        PRV_TreeCategory = my_NodeName(0)
                        PRV_TreeSeriesName = my_NodeName(1)
                        PRV_TreeSeasonID = ""
                        'update menu captions
                        TSM_Upd_Series.Text = "Update series [" & PRV_TreeSeriesName & "]"
                        TSM_Del_Series.Text = "Delete series [" & PRV_TreeSeriesName & "]"
                    ElseIf my_NodeID.Length = 2 Then
                        'single season
                        PRV_TreeSeriesID = my_NodeID(0)
                        PRV_TreeCategory = my_NodeName(0)
                        PRV_TreeSeriesName = my_NodeName(1)
                        PRV_TreeSeasonID = my_NodeID(1)
                        'update menu captions
                        TSM_Upd_Season.Text = "Update [" & PRV_TreeSeriesName & "] / season [" & PRV_TreeSeasonID & "]"
                        TSM_Del_Season.Text = "Delete [" & PRV_TreeSeriesName & "] / season [" & PRV_TreeSeasonID & "]"
                    End If
                End If
            End If
        Catch ex As Exception
            'reset menu data & ID
            TSCB_Series.SelectedIndex = 0
            PRV_TreeSeriesID = ""
            PRV_TreeSeriesName = ""
            PRV_TreeSeasonID = ""
            PRV_TreeCategory = ""
        End Try
    End Sub

    '*
    '* TSM_Del_Season_Click
    '* ask to confirm before deletion of single season or entire series
    '*
    Private Sub TSM_Del_Season_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Del_Series.Click, TSM_Del_Season.Click
        ' Both menu items share this handler; the branch follows PRV_TreeSeasonID, not the sender.
        ' No is the default button.
        If PRV_TreeSeriesID = "" Then Exit Sub
        If PRV_TreeSeasonID = "" Then
            If MessageBox.Show("Delete [" & PRV_TreeSeriesName & "] from database?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Delete_Series(PRV_TreeSeriesID, "", False)
            End If
        Else
            If MessageBox.Show("Delete [" & PRV_TreeSeriesName & "] season " & PRV_TreeSeasonID & " from database?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Delete_Series(PRV_TreeSeriesID, PRV_TreeSeasonID, False)
            End If
        End If
    End Sub

    '*
    '* TSM_Upd_Series_Click
    '* update single series
    '*
    Private Sub TSM_Upd_Series_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Upd_Series.Click, TSM_Upd_Season.Click
        'load series data from XML
        If Download_Series(PRV_TreeSeriesID, "") = True Then
            'add series to our XML db
            Add_SeriesToDB(PRV_TreeSeriesID, PRV_TreeSeasonID, PRV_TreeCategory)
            'refresh treeview for requested treenode
            Refresh_TvDBTree(PRV_TreeSeriesID, False)
        End If
    End Sub

    '*
    '* TSM_SeasonWatched_Click
    '* mark all episodes as watched
    '*
    Private Sub TSM_SeasonWatched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SeasonWatched.Click
        Dim my_Episodes As String
        Dim my_Index As Integer
        Dim my_CurrentEP As String
        Dim my_DB_Episodes As Class_XMLDB
        ' Needs a season node; a series node leaves the DB unchanged.
        If PRV_TreeSeriesID <> "" And PRV_TreeSeasonID <> "" Then
            If CheckDBState() = False Then Exit Sub
            'load associate series
            If IO.File.Exists(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml") = True Then
                my_CurrentEP = ""
                my_Episodes = ""
                'open episodes db
                my_DB_Episodes = New Class_XMLDB(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml")
                'open table episodes
                my_DB_Episodes.DB_Open("Episode", "")
                'load all episodes for relative season
                my_DB_Episodes.RS_Search("SeasonNumber='" & PRV_TreeSeasonID & "'")
                'list episodes
                For my_Index = 0 To my_DB_Episodes.RS_SearchResult.Length - 1
                    'get episode number
                    my_CurrentEP = Read_DSItem(my_DB_Episodes.RS_SearchResult(my_Index).Item("EpisodeNumber"))
                    'add to the array only if is a single season (no full series)
                    If PRV_TreeSeasonID = "" Then
                        'full series [not implemented]
                    Else
                        'single season
                        my_Episodes = my_Episodes & my_CurrentEP & "|"
                    End If
                Next
                'remove last "|" char
                If my_Episodes <> "" Then my_Episodes = Strings.Left(my_Episodes, my_Episodes.Length - 1)
                'update DB
                If PRV_DB_Series.RS_Search("id='" & PRV_TreeSeriesID & "' and season='" & PRV_TreeSeasonID & "'") = True Then
                    ' Only an exact single match is updated; no match or duplicate rows leave the
                    ' DB unchanged.
                    If PRV_DB_Series.RS_SearchResult.Length = 1 Then
                        PRV_DB_Series.RS_SearchResult(0).Item("watched") = my_Episodes
                        'save database
                        DB_SaveXML(False)
                        'refresh treeview for requested treenode
                        Refresh_TvDBTree(PRV_TreeSeriesID, False)
                    End If
                End If
            End If
        End If
    End Sub

    '*
    '* TSM_SeasonNotWatched_Click
    '* mark all episodes as not watched
    '*
    Private Sub TSM_SeasonNotWatched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SeasonNotWatched.Click
        If PRV_TreeSeriesID <> "" And PRV_TreeSeasonID <> "" Then
            If CheckDBState() = False Then Exit Sub
            If PRV_DB_Series.RS_Search("id='" & PRV_TreeSeriesID & "' and season='" & PRV_TreeSeasonID & "'") = True Then
                If PRV_DB_Series.RS_SearchResult.Length = 1 Then
                    ' An empty watched field means no episode of the season is watched.
                    PRV_DB_Series.RS_SearchResult(0).Item("watched") = ""
                    'save database
                    DB_SaveXML(False)
                    'refresh treeview for requested treenode
                    Refresh_TvDBTree(PRV_TreeSeriesID, False)
                End If
            End If
        End If
    End Sub

    '*
    '* PB_Rotate_Fanart_Click
    '* force rotate fanart image
    '*
    Private Sub PB_Rotate_Fanart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Rotate_Fanart.Click
        Rotate_Fanart_Images(False)
    End Sub

    '*
    '* TSCB_Series_SelectedIndexChanged
    '* apply new series category
    '*
    Private Sub TSCB_Series_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSCB_Series.SelectedIndexChanged
        Dim my_Category As String
        Try
            ' Index 0 is the entry the right-click handler resets to, so only a later choice
            ' applies a category.
            If TSCB_Series.SelectedIndex > 0 And PRV_TreeSeriesID <> "" And TSCB_Series.Text <> "" Then
                my_Category = TSCB_Series.Text
                CMS_Series.Visible = False
                ' The DB is updated first, then the old tree node is removed without touching the
                ' DB, and the refresh rebuilds the series under the new category.
                If Add_SeriesToDB(PRV_TreeSeriesID, "", my_Category) = True Then
                    'delete series from tree
                    Delete_Series(PRV_TreeSeriesID, "", True)
                    'refresh treeview for requested treenode
                    Refresh_TvDBTree(PRV_TreeSeriesID, False)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* TSCB_Season_SelectedIndexChanged
    '* apply new season category
    '*
    Private Sub TSCB_Season_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSCB_Season.SelectedIndexChanged
        Dim my_Category As String
        Try
            If TSCB_Season.SelectedIndex > 0 And PRV_TreeSeriesID <> "" And TSCB_Series.Text <> "" Then
                my_Category = TSCB_Season.Text
                CMS_Season.Visible = False
                ' The whole series is moved (season argument is empty), not just the season.
                If Add_SeriesToDB(PRV_TreeSeriesID, "", my_Category) = True Then
                    'delete series from tree
                    Delete_Series(PRV_TreeSeriesID, "", True)
                    'refresh treeview for requested treenode
                    Refresh_TvDBTree(PRV_TreeSeriesID, False)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* PB_Facebook_Click
    '* Open Facebook url
    '*
    Private Sub PB_Facebook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Facebook.Click
        System.Diagnostics.Process.Start(PRG_Facebook_URL)
    End Sub

    '*
    '* Convert_Language
    '* convert language code in full language string
    '*
    Private Function Convert_Language(ByVal my_LanguageCode As String) As String
        ' Codes are trimmed and upper-cased first; an unknown code comes back in that form, e.g. "
        ' ja " gives "JA".
        my_LanguageCode = Trim(my_LanguageCode).ToUpper()
        Select Case my_LanguageCode
            Case "EN" : Return "English"
            Case "IT" : Return "Italiano"
            Case "FR" : Return "Français"
            Case "DA" : Return "Dansk"
            Case "FI" : Return "Suomeksi"
            Case "NL" : Return "Nederlands"
            Case "DE" : Return "Deutsch"
            Case "ES" : Return "Español"
            Case "PL" : Return "Polski"
            Case "HU" : Return "Magyar"
            Case "TR" : Return "Türkçe"
            Case "PT" : Return "Português"
            Case "SL" : Return "Slovenski"
            Case "HR" : Return "Hrvatski"
            Case "SV" : Return "Svenska"
            Case "NO" : Return "Norsk"
            Case Else : Return my_LanguageCode
        End Select
    End Function

    '*
    '* TSM_Browse_Path_Click
    '* browse to the img path
    '*
    Private Sub TSM_Browse_Path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Browse_Path.Click
        Try
            If DAT_ImageMenu_Picture Is Nothing = False Then
                If DAT_ImageMenu_Picture.tag <> "" Then
                    Process.Start(IO.Path.GetDirectoryName(CStr(DAT_ImageMenu_Picture.tag)) & "\")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* TSM_Copy_ImgTmb_Click
    '* copy clicked image to clipboard
    '*
    Private Sub TSM_Copy_ImgTmb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Copy_ImgTmb.Click
        Try
            If DAT_ImageMenu_Picture Is Nothing = False Then
                ' Passes the stored control itself, unlike the handlers below which use the file
                ' path in Tag.
                CopyToClipboard(DAT_ImageMenu_Picture, Me, CB_Cover)
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* TSM_Copy_Img_Click
    '* copy clicked image to clipboard
    '*
    Private Sub TSM_Copy_Img_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Copy_Img.Click
        Try
            If DAT_ImageMenu_Picture Is Nothing = False Then
                If DAT_ImageMenu_Picture.tag <> "" Then
                    ' Loads the full image from the path in Tag rather than the picture shown.
                    CopyToClipboard(Read_Image(CStr(DAT_ImageMenu_Picture.tag), True), Me, CB_Cover)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* TSM_Copy_Img_File_Click
    '* copy clicked image file to clipboard
    '*
    Private Sub TSM_Copy_Img_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Copy_Img_File.Click
        Try
            If DAT_ImageMenu_Picture Is Nothing = False Then
                If DAT_ImageMenu_Picture.tag <> "" Then
                    ' Copies the path string held in Tag.
                    CopyToClipboard(DAT_ImageMenu_Picture.tag, Me, CB_Cover)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* PB_SearchBanner_Click
    '* show right click context menu
    '*
    Private Sub PB_SearchBanner_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_SearchBanner.Click
        Try
            ' Without an image or path any button shows the no-image menu; with one only the right
            ' button acts.
            If PB_SearchBanner.Image Is Nothing = False And PB_SearchBanner.Tag <> "" Then
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    DAT_ImageMenu_Picture = PB_SearchBanner
                    ' The banner has no separate thumbnail, so that entry is hidden.
                    TSM_Copy_ImgTmb.Visible = False
                    CMS_Images.Show(Windows.Forms.Cursor.Position.X - 5, Windows.Forms.Cursor.Position.Y - 5)
                End If
            Else
                CMS_NoImage.Show(Windows.Forms.Cursor.Position.X - 5, Windows.Forms.Cursor.Position.Y - 5)
            End If
        Catch ex As Exception

        End Try
    End Sub

    '*
    '* PB_CompactDB_Click
    '* Display compact db form
    '*
    Private Sub PB_CompactDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_CompactDB.Click, Label_CompactDB.Click
        ' Compacting is refused while the tree is refreshing or the program is still loading.
        If PRV_TreeRefreshing = True Or PRG_Loading = True Then
            MessageBox.Show("Please wait until DB has finished to load!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        'show compact db form
        My.Forms.Form_CompactDB.Show()
    End Sub

End Class
