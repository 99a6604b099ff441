' Runs the main form's series tree context menu and two rotating picture panels. The bloopers
' panel shows six different random gallery entries as YouTube thumbnails, which are cached as JPG
' files on disk. The fanart panel shows up to four local fanart JPGs. Both panels draw their
' indices from Rotate_Fanart_GetRnd, which uses a per-call Hashtable so no index repeats. A
' right-click on a tree node stores the series ID, season, category and name in the PRV_Tree*
' fields, and the menu handlers (copy, delete, update, watched) act on those fields, so the
' right-click must come before any menu action.
Imports System.IO

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Rotate Video Bloopers"

    ''' <summary>
    ''' Fills the six blooper boxes with thumbnails of six distinct gallery entries.
    ''' Rotate_Fanart_GetRnd keeps drawing until it finds an unused index, so six draws need at
    ''' least six entries.
    ''' </summary>
    Public Sub Rotate_Video_Bloopers()
        ' In debug mode the boxes are left exactly as they are.
        If DEBUG_MODE Then Exit Sub

        ' Records the indices already used in this call, so each box gets a different entry.
        Dim my_RND_list As New Hashtable
        Dim my_MaxNumber As Integer
        Dim my_YoutubeID As String = ""

        ' With fewer than six entries all six boxes are hidden, rather than showing a partial set.
        If PRB_DB_BloopersGallery.Count = 0 Or PRB_DB_BloopersGallery.Count < 6 Then
            PB_Bloopers_1.Image = Nothing : PB_Bloopers_1.Tag = "" : PB_Bloopers_1.Visible = False
            PB_Bloopers_2.Image = Nothing : PB_Bloopers_2.Tag = "" : PB_Bloopers_2.Visible = False
            PB_Bloopers_3.Image = Nothing : PB_Bloopers_3.Tag = "" : PB_Bloopers_3.Visible = False
            PB_Bloopers_4.Image = Nothing : PB_Bloopers_4.Tag = "" : PB_Bloopers_4.Visible = False
            PB_Bloopers_5.Image = Nothing : PB_Bloopers_5.Tag = "" : PB_Bloopers_5.Visible = False
            PB_Bloopers_6.Image = Nothing : PB_Bloopers_6.Tag = "" : PB_Bloopers_6.Visible = False
            Exit Sub
        End If
        my_MaxNumber = PRB_DB_BloopersGallery.Count

        ' For example, with 10 entries the draws might give 3, 7, 0 and so on, each one new. If
        ' Show_Youtube_Image returns False, the PB_NOT_Screens placeholder is shown instead.
        my_YoutubeID = CStr(PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
        If Not Show_Youtube_Image(PB_Bloopers_1, my_YoutubeID) Then PB_Bloopers_1.Image = PB_NOT_Screens.Image
        my_YoutubeID = CStr(PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
        If Not Show_Youtube_Image(PB_Bloopers_2, my_YoutubeID) Then PB_Bloopers_2.Image = PB_NOT_Screens.Image
        my_YoutubeID = CStr(PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
        If Not Show_Youtube_Image(PB_Bloopers_3, my_YoutubeID) Then PB_Bloopers_3.Image = PB_NOT_Screens.Image
        my_YoutubeID = CStr(PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
        If Not Show_Youtube_Image(PB_Bloopers_4, my_YoutubeID) Then PB_Bloopers_4.Image = PB_NOT_Screens.Image
        my_YoutubeID = CStr(PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
        If Not Show_Youtube_Image(PB_Bloopers_5, my_YoutubeID) Then PB_Bloopers_5.Image = PB_NOT_Screens.Image
        my_YoutubeID = CStr(PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
        If Not Show_Youtube_Image(PB_Bloopers_6, my_YoutubeID) Then PB_Bloopers_6.Image = PB_NOT_Screens.Image
    End Sub

    ''' <summary>
    ''' Shows one video's thumbnail, reading it from TVDB_PATH_Images_Youtube as &lt;id&gt;.jpg. It
    ''' downloads the thumbnail first when that file is missing or my_ForceDownload is set. It
    ''' returns True once an image is loaded. On False the box's Image and Tag are cleared.
    ''' </summary>
    Public Function Show_Youtube_Image(ByRef my_PictureBox As PictureBox, ByVal my_YoutubeID As String, Optional ByVal my_ForceDownload As Boolean = False) As Boolean
        ' Offline mode reports success without touching the box, so callers keep its old image
        ' instead of the placeholder.
        If PRG_OFFLINE_Mode Then Return True

        Try
            my_PictureBox.Visible = True
            ' Or evaluates both sides, and either condition starts a download. The ID replaces the
            ' <youtubeid> token in the TVDB_YoutubeVideo URL template.
            If Not IO.File.Exists(TVDB_PATH_Images_Youtube & my_YoutubeID & ".jpg") Or my_ForceDownload Then
                Dim my_Data() As Byte = WEB_Download(TVDB_YoutubeVideo.Replace("<youtubeid>", my_YoutubeID), "", False, Nothing, False, True, False, False, False, True)
                If my_Data IsNot Nothing Then
                    ' File.Create overwrites an existing cached file, which is how a forced
                    ' download refreshes it.
                    Dim my_Writer As New BinaryWriter(File.Create(TVDB_PATH_Images_Youtube & my_YoutubeID & ".jpg"))
                    my_Writer.Write(my_Data)
                    my_Writer.Close()
                Else
                    ' The box stays visible but empty; the caller decides whether to substitute a
                    ' placeholder.
                    my_PictureBox.Image = Nothing : my_PictureBox.Tag = ""
                    Update_LOG("Show_Youtube_Image: [" & my_YoutubeID & "] no image?", False, "", False)
                    Return False
                End If
            End If
            my_PictureBox.Image = Read_Image(TVDB_PATH_Images_Youtube & my_YoutubeID & ".jpg", True)
            ' Tag holds the shown video ID; an empty string means the box shows none.
            my_PictureBox.Tag = my_YoutubeID
            Return True

        Catch ex As Exception
            ' Any failure while downloading, writing or reading clears the box, logs the message
            ' and returns False.
            my_PictureBox.Image = Nothing : my_PictureBox.Tag = ""
            Update_LOG("ERROR [Show_Youtube_Image] [" & ex.Message & "]", False, "", False)
            Return False
        End Try
    End Function

#End Region

#Region "Rotate Fanart Images"

    ''' <summary>
    ''' Fills four fanart boxes from the JPG files under TVDB_PATH_Images_Fanart and its subfolders.
    ''' When my_Disable is set or no files qualify, it hides the boxes and the rotate button.
    ''' Timer_Fanart stays enabled in that case unless my_Disable was passed.
    ''' </summary>
    Public Sub Rotate_Fanart_Images(Optional ByVal my_Disable As Boolean = False)
        Try
            ' Netbook mode leaves the panel and the timer untouched.
            If PRG_NetbookMode Then Exit Sub

            ' GetFiles throws if the folder is missing; the Catch below logs that.
            Dim my_Fanart_Files() As String = Directory.GetFiles(TVDB_PATH_Images_Fanart, "*.jpg", SearchOption.AllDirectories)
            Dim my_FileName As String = ""
            Dim my_Path As String = ""
            Dim my_RND_list As New Hashtable
            Dim my_MaxNumber As Integer
            Dim my_JPGImages As New ArrayList

            For Each my_FileName In my_Fanart_Files
                ' InStr returns 0 when "tmb_" is absent. A match anywhere in the full path,
                ' including folder names, excludes the file.
                If InStr(my_FileName, "tmb_") <= 0 Then
                    my_JPGImages.Add(my_FileName)
                End If
            Next

            If my_JPGImages.Count = 0 Or my_Disable Then
                PB_RND_IMG_1.Image = Nothing : PB_RND_IMG_1.Tag = "" : PB_RND_IMG_1.Visible = False
                PB_RND_IMG_2.Image = Nothing : PB_RND_IMG_2.Tag = "" : PB_RND_IMG_2.Visible = False
                PB_RND_IMG_3.Image = Nothing : PB_RND_IMG_3.Tag = "" : PB_RND_IMG_3.Visible = False
                PB_RND_IMG_4.Image = Nothing : PB_RND_IMG_4.Tag = "" : PB_RND_IMG_4.Visible = False
                If my_Disable Then
                    Timer_Fanart.Enabled = False
                Else
                    Timer_Fanart.Enabled = True
                End If
                PB_Rotate_Fanart.Visible = False
                Exit Sub
            End If

            ' With one to four files there is no randomness: box N shows file N-1 in the order
            ' found, and unused boxes are hidden. For example, 3 files fill boxes 1 to 3 and hide
            ' box 4.
            If my_JPGImages.Count < 5 Then
                If my_JPGImages.Count > 3 Then
                    ' The PB_DWL_Fanart picture is set first, and DoEvents repaints it, so a
                    ' loading image shows while Read_Image runs.
                    PB_RND_IMG_4.Image = PB_DWL_Fanart.Image : Application.DoEvents()
                    PB_RND_IMG_4.Image = Read_Image(CStr(my_JPGImages(3)), True)
                    PB_RND_IMG_4.Tag = my_JPGImages(3)
                    PB_RND_IMG_4.Visible = True
                Else
                    PB_RND_IMG_4.Image = Nothing : PB_RND_IMG_4.Tag = "" : PB_RND_IMG_4.Visible = False
                End If

                If my_JPGImages.Count > 2 Then
                    PB_RND_IMG_3.Image = PB_DWL_Fanart.Image : Application.DoEvents()
                    PB_RND_IMG_3.Image = Read_Image(CStr(my_JPGImages(2)), True)
                    PB_RND_IMG_3.Tag = my_JPGImages(2)
                    PB_RND_IMG_3.Visible = True : Application.DoEvents()
                Else
                    PB_RND_IMG_3.Image = Nothing : PB_RND_IMG_3.Tag = "" : PB_RND_IMG_3.Visible = False
                End If

                If my_JPGImages.Count > 1 Then
                    PB_RND_IMG_2.Image = PB_DWL_Fanart.Image : Application.DoEvents()
                    PB_RND_IMG_2.Image = Read_Image(CStr(my_JPGImages(1)), True)
                    PB_RND_IMG_2.Tag = my_JPGImages(1)
                    PB_RND_IMG_2.Visible = True : Application.DoEvents()
                Else
                    PB_RND_IMG_2.Image = Nothing : PB_RND_IMG_2.Tag = "" : PB_RND_IMG_2.Visible = False
                End If

                PB_RND_IMG_1.Image = PB_DWL_Fanart.Image : Application.DoEvents()
                PB_RND_IMG_1.Image = Read_Image(CStr(my_JPGImages(0)), True)
                PB_RND_IMG_1.Tag = my_JPGImages(0)
                PB_RND_IMG_1.Visible = True

            Else
                ' Five or more files: four distinct random indices are drawn. Each path is split
                ' into a folder with a trailing backslash and a file name, which is the form
                ' Show_Image takes.
                my_MaxNumber = my_JPGImages.Count
                my_FileName = CStr(my_JPGImages(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
                my_Path = IO.Path.GetDirectoryName(my_FileName) & "\"
                my_FileName = IO.Path.GetFileName(my_FileName)
                Show_Image(PB_RND_IMG_1, my_Path, my_FileName, "", PB_DWL_Fanart, Nothing, False, Nothing, True, 0, 0, False)

                my_FileName = CStr(my_JPGImages(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
                my_Path = IO.Path.GetDirectoryName(my_FileName) & "\"
                my_FileName = IO.Path.GetFileName(my_FileName)
                Show_Image(PB_RND_IMG_2, my_Path, my_FileName, "", PB_DWL_Fanart, Nothing, False, Nothing, True, 0, 0, False)

                my_FileName = CStr(my_JPGImages(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
                my_Path = IO.Path.GetDirectoryName(my_FileName) & "\"
                my_FileName = IO.Path.GetFileName(my_FileName)
                Show_Image(PB_RND_IMG_3, my_Path, my_FileName, "", PB_DWL_Fanart, Nothing, False, Nothing, True, 0, 0, False)

                my_FileName = CStr(my_JPGImages(Rotate_Fanart_GetRnd(my_RND_list, my_MaxNumber)))
                my_Path = IO.Path.GetDirectoryName(my_FileName) & "\"
                my_FileName = IO.Path.GetFileName(my_FileName)
                Show_Image(PB_RND_IMG_4, my_Path, my_FileName, "", PB_DWL_Fanart, Nothing, False, Nothing, True, 0, 0, False)

            End If

            ' Reached only after images were shown; the button and the timer are switched on again
            ' even if an earlier call disabled them.
            PB_Rotate_Fanart.Visible = True
            Timer_Fanart.Enabled = True

        Catch ex As Exception
            ' On an error the panel stays as it was when the error happened.
            Update_LOG("ERROR [Rotate_Fanart_Images] [" & ex.Message & "]", False, "", False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns a random index from 0 to my_MaxNumber-1 that is not yet a key in my_Hashtable, then
    ''' adds it so later draws with the same table skip it. The caller must keep the table's key
    ''' count below my_MaxNumber, because the loop only ends when it finds a free index.
    ''' </summary>
    Private Function Rotate_Fanart_GetRnd(ByRef my_Hashtable As Hashtable, ByVal my_MaxNumber As Integer) As Integer
        Dim my_Random As New Random
        Dim my_RndNumber As Integer = my_Random.Next(my_MaxNumber)

        Do While my_Hashtable.ContainsKey(my_RndNumber)
            my_RndNumber = my_Random.Next(my_MaxNumber)
        Loop

        my_Hashtable.Add(my_RndNumber, my_RndNumber)

        ' Lets pending UI messages run between draws, so boxes filled by earlier draws can
        ' repaint.
        Application.DoEvents()
        Return my_RndNumber
    End Function

#End Region

#Region "Copy Episodes list to clipboard"

    ''' <summary>
    ''' Builds one text line per episode from the configured mask and copies all lines to the
    ''' clipboard. The supported tokens are &lt;%season&gt;, &lt;%episode&gt;, &lt;%series&gt; and
    ''' &lt;%episodetitle&gt;. It uses the PRV_Tree* fields set by the last right-click on the tree.
    ''' </summary>
    Private Sub TSM_CopyEpisodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Copy_Episodes_1.Click, _
                                                                                                    TSM_Copy_Episodes_0.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim my_Index As Integer
            Dim my_ClipboardData As String = ""

            Dim my_dbEpisode As Class_XMLDB
            Dim my_EpisodeName As String = ""
            Dim my_SeasonName As String = ""
            Dim my_Series As String = ""
            Dim my_EpisodeLine As String = ""
            Dim my_RemoveSpecialChars As String
            Dim my_MaskSeparator As String
            Dim my_MaskEpisode As String
            ' Width to which episode numbers are zero-padded.
            Dim numDigits As Integer = 2

            my_MaskEpisode = Config_Read("clipboardEpisodesMask", "", False)
            my_RemoveSpecialChars = Config_Read("clipboardEpisodesRemoveSpecialChars", "", False)
            ' Only "_" or "." are accepted as separators; any other setting keeps spaces.
            If Config_Read("clipboardEpisodesMaskSeparator", "", False) = "_" Then
                my_MaskSeparator = "_"
            ElseIf Config_Read("clipboardEpisodesMaskSeparator", "", False) = "." Then
                my_MaskSeparator = "."
            Else
                my_MaskSeparator = " "
            End If

            If Not IO.File.Exists(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml") Then
                my_MsgBox("Error, db " & PRV_TreeSeriesID & ".xml not found!", MessageBoxIcon.Error, False)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            my_dbEpisode = New Class_XMLDB(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml")
            ' The Series table is opened first, but only the Episode open result is checked.
            my_dbEpisode.DB_Open("Series", "")
            If Not my_dbEpisode.DB_Open("Episode", "") Then
                my_MsgBox("This series has no data available!", MessageBoxIcon.Warning, False)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' With a season selected, only that season's episodes are listed; otherwise the search
            ' matches every episode with the series ID.
            If PRV_TreeSeasonID <> "" Then
                my_dbEpisode.RS_Search("SeasonNumber='" & PRV_TreeSeasonID & "'")
                ' A season with more than 99 episodes widens padding to three digits: "7" becomes
                ' "007", and "123" stays "123".
                If my_dbEpisode.RS_SearchResult.Length > 99 Then numDigits = 3
            Else
                my_dbEpisode.RS_Search("seriesid='" & PRV_TreeSeriesID & "'")
            End If

            my_Series = PRV_TreeSeriesName
            ' "Y" replaces : ? \ / | in the series name with underscores; episode titles are not
            ' changed.
            If my_RemoveSpecialChars = "Y" Then
                my_Series = my_Series.Replace(":", "_").Replace("?", "_").Replace("\", "_").Replace("/", "_").Replace("|", "_")
            End If

            For my_Index = 0 To my_dbEpisode.RS_SearchResult.Length - 1
                my_SeasonName = Read_DSItem(my_dbEpisode.RS_SearchResult(my_Index).Item("SeasonNumber"), "")
                my_EpisodeName = Read_DSItem(my_dbEpisode.RS_SearchResult(my_Index).Item("EpisodeName"), "")
                ' Uses the current culture's title casing, which capitalises each word's first
                ' letter but keeps words that are all capitals.
                my_EpisodeName = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(my_EpisodeName)
                ' Example: the mask "<%series> S<%season>E<%episode>" with season "1" and episode
                ' "7" at two digits gives "... S1E07". The season number itself is never padded.
                my_EpisodeLine = my_MaskEpisode.Replace("<%season>", my_SeasonName).Replace("<%episode>", Strings.Right("00" & (Read_DSItem(my_dbEpisode.RS_SearchResult(my_Index).Item("EpisodeNumber"), "")).Trim, numDigits))
                my_EpisodeLine = my_EpisodeLine.Replace("<%series>", my_Series).Replace("<%episodetitle>", my_EpisodeName.Trim)
                ' Runs after token substitution, so spaces inside the series name and titles are
                ' replaced too: "My Show S1E07" with "." becomes "My.Show.S1E07".
                If my_MaskSeparator <> " " Then
                    my_EpisodeLine = my_EpisodeLine.Replace(" ", my_MaskSeparator)
                End If
                my_ClipboardData &= my_EpisodeLine & vbNewLine
            Next

            ' Trim drops the final newline.
            If Not CopyToClipboard(my_ClipboardData.Trim, Me, 10) Then
                my_MsgBox("Cannot copy episodes list to clipboard, please retry.", MessageBoxIcon.Error, False)
            End If

            Me.Cursor = Cursors.Default
            my_dbEpisode = Nothing

        Catch ex As Exception
            Update_LOG("ERROR [TSM_CopyEpisodes_Click] [" & ex.Message & "]", True, "", False)
            GA_Report_ERR("TSM_CopyEpisodes_Click [" & ex.Message & "]")
        End Try
    End Sub

#End Region

#Region "Delete Series / Season"

    ''' <summary>
    ''' Deletes a whole series (when my_Season is empty) or one season of it from the series
    ''' database and the tree. With my_RemoveFromTree set, the database is untouched and only tree
    ''' nodes go. The tree has category nodes, then series nodes named by series ID, then season
    ''' nodes named by season number.
    ''' </summary>
    Private Sub Delete_Series(ByVal my_ID As String, Optional ByVal my_Season As String = "", Optional ByVal my_RemoveFromTree As Boolean = False)
        If Not CheckDBState() Then Exit Sub
        Try
            Dim my_Index As Integer
            Dim my_Index2 As Integer
            Dim my_SeriesNodeIndex As Integer = -1
            Dim my_SeriesID As String = my_ID
            Dim my_SeasonNumber As String = my_Season

            If my_RemoveFromTree = False Then
                If my_SeasonNumber = "" Then
                    PRV_DB_Series.RS_Delete("id='" & my_SeriesID & "'")
                Else
                    PRV_DB_Series.RS_Delete("id='" & my_SeriesID & "' and season='" & my_SeasonNumber & "'")
                End If
                ' The deletion is saved and the form fields are cleared before the tree is edited.
                DB_SaveXML(False)
                FRM_ClearFields(True)
            End If

            ' An active filter is cleared through its click handler before the tree is searched.
            If FILTER_Text <> "" Then PB_Filter_Clear_Click(Nothing, Nothing)

            my_Index = 0
            my_Index2 = 0
            my_SeriesNodeIndex = -1
            ' Finds the first category holding a child named after the series ID. Exit For leaves
            ' my_Index on that category for the code below. When nothing matches,
            ' my_SeriesNodeIndex stays -1 and the tree is left alone.
            For my_Index = 0 To TreeView_TV.Nodes.Count - 1
                For my_Index2 = 0 To TreeView_TV.Nodes(my_Index).Nodes.Count - 1
                    If TreeView_TV.Nodes(my_Index).Nodes(my_Index2).Name = my_SeriesID Then
                        my_SeriesNodeIndex = my_Index2
                        Exit For
                    End If
                Next
                If my_SeriesNodeIndex > -1 Then
                    Exit For
                End If
            Next

            If my_SeriesNodeIndex > -1 Then
                If my_SeasonNumber = "" Then
                    ' Index 0 is removed repeatedly because each Remove shifts the remaining
                    ' children down.
                    Do While TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Nodes.Count <> 0
                        TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Nodes(0).Remove()
                    Loop
                Else
                    ' Only the first season node with a matching name is removed.
                    For my_Index2 = 0 To TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Nodes.Count - 1
                        If TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Nodes(my_Index2).Name = my_SeasonNumber Then
                            TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Nodes(my_Index2).Remove()
                            Exit For
                        End If
                    Next
                End If
                ' Empty parents are removed upward. Deleting the last season of the only series in
                ' a category removes the season, series and category nodes.
                If TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Nodes.Count = 0 Then
                    TreeView_TV.Nodes(my_Index).Nodes(my_SeriesNodeIndex).Remove()
                End If
                If TreeView_TV.Nodes(my_Index).Nodes.Count = 0 Then
                    TreeView_TV.Nodes(my_Index).Remove()
                End If
            End If

            ' After a real deletion, the view switches to the Add Series tab.
            If my_RemoveFromTree = False Then TabControl_Tv.SelectedTab = TabPage_AddSeries
            set_FormTitle()

        Catch ex As Exception
            Update_LOG("ERROR [Delete_Series] [" & ex.Message & "]", True, "", False)
            GA_Report_ERR("Delete_Series [" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' On right-click, stores the context that the menu items act on. Series nodes carry the Tag
    ''' "seriesID" and season nodes "seriesID\season". Splitting FullPath on backslashes gives the
    ''' category and the series name. Nodes with an empty Tag keep the previous context.
    ''' </summary>
    Private Sub TreeView_TV_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView_TV.NodeMouseClick
        Dim p_Tag() As String
        Dim p_FullPath() As String
        Try
            If e.Button = MouseButtons.Right AndAlso e.Node.Tag <> "" Then
                TSCB_Series.SelectedIndex = 0
                TSCB_Season.SelectedIndex = 0

                p_Tag = Split(CStr(e.Node.Tag), "\")
                p_FullPath = Split(e.Node.FullPath, "\")

                ' At series level the season is cleared, so the menu handlers treat the selection
                ' as the whole series.
                If p_Tag.Length = 1 Then
                    PRV_TreeSeriesID = p_Tag(0)
                    PRV_TreeCategory = p_FullPath(0)
                    PRV_TreeSeriesName = p_FullPath(1)
                    PRV_TreeSeasonID = ""
                    TSM_Upd_Series.Text = "Update series [" & PRV_TreeSeriesName & "]"
                    TSM_Del_Series.Text = "Delete series [" & PRV_TreeSeriesName & "]"

                ElseIf p_Tag.Length = 2 Then
                    PRV_TreeSeriesID = p_Tag(0)
                    PRV_TreeCategory = p_FullPath(0)
                    PRV_TreeSeriesName = p_FullPath(1)
                    PRV_TreeSeasonID = p_Tag(1)
                    TSM_Upd_Season.Text = "Update [" & PRV_TreeSeriesName & "] / season [" & PRV_TreeSeasonID & "]"
                    TSM_Del_Season.Text = "Delete [" & PRV_TreeSeriesName & "] / season [" & PRV_TreeSeasonID & "]"
                End If
            End If

        Catch ex As Exception
            ' On any failure the context is reset, so handlers that check PRV_TreeSeriesID do
            ' nothing.
            TSCB_Series.SelectedIndex = 0
            PRV_TreeSeriesID = "" : PRV_TreeSeriesName = ""
            PRV_TreeSeasonID = "" : PRV_TreeCategory = ""
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both delete items; an empty PRV_TreeSeasonID selects whole-series
    ''' deletion. No is the default answer.
    ''' </summary>
    Private Sub TSM_Del_Season_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Del_Series.Click, _
                                                                                                          TSM_Del_Season.Click
        If PRV_TreeSeriesID <> "" Then
            If PRV_TreeSeasonID = "" Then
                If MessageBox.Show("Delete [" & PRV_TreeSeriesName & "] from database?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Delete_Series(PRV_TreeSeriesID, "", False)
                End If
            Else
                If MessageBox.Show("Delete [" & PRV_TreeSeriesName & "] season " & PRV_TreeSeasonID & " from database?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Delete_Series(PRV_TreeSeriesID, PRV_TreeSeasonID, False)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Update Series / Season"

    ''' <summary>
    ''' Downloads the series again and re-adds it to the database, then rebuilds its tree branch.
    ''' The node selected beforehand is captured by name and tag first, so it can be selected again
    ''' after the refresh.
    ''' </summary>
    Private Sub TSM_Upd_Series_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Upd_Series.Click, _
                                                                                                          TSM_Upd_Season.Click
        Dim my_SelectedNodeName As String = ""
        Dim my_SelectedNodeTag As String = ""
        If TreeView_TV.SelectedNode IsNot Nothing Then
            my_SelectedNodeTag = TreeView_TV.SelectedNode.Tag.ToString()
            my_SelectedNodeName = TreeView_TV.SelectedNode.Name
        End If

        ' Nothing changes unless Download_Series reports success.
        If Download_Series(PRV_TreeSeriesID, "") Then
            Add_SeriesToDB(PRV_TreeSeriesID, PRV_TreeSeasonID, PRV_TreeCategory)
            Refresh_TvDBTree(PRV_TreeSeriesID, False)
            select_TV_Node(my_SelectedNodeName, my_SelectedNodeTag)
            TreeView_TV.Select()
        End If
    End Sub

#End Region

#Region "Set Season Watched/NotWatched"

    ''' <summary>
    ''' Marks every episode of the selected season as watched by storing a pipe-separated list of
    ''' episode numbers, for example "1|2|3", in the season record's watched field. Episodes without
    ''' a number are skipped.
    ''' </summary>
    Private Sub TSM_SeasonWatched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SeasonWatched.Click
        If PRV_TreeSeriesID = "" Or PRV_TreeSeasonID = "" Then Exit Sub
        If Not CheckDBState() Then Exit Sub
        If Not File.Exists(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml") Then Exit Sub

        Dim my_Index As Integer
        Dim my_CurrentEP As String = ""
        Dim my_Watched As String = ""
        Dim my_dbEpisode As New Class_XMLDB(TVDB_PATH_Series & PRV_TreeSeriesID & ".xml")

        my_dbEpisode.DB_Open("Episode", "")
        my_dbEpisode.RS_Search("SeasonNumber='" & PRV_TreeSeasonID & "'")
        For my_Index = 0 To my_dbEpisode.RS_SearchResult.Length - 1
            my_CurrentEP = Read_DSItem(my_dbEpisode.RS_SearchResult(my_Index).Item("EpisodeNumber"), "")
            If my_CurrentEP = "" Then Continue For
            my_Watched &= my_CurrentEP & "|"
        Next
        ' Drops the trailing pipe.
        If my_Watched <> "" Then my_Watched = Strings.Left(my_Watched, my_Watched.Length - 1)

        If PRV_DB_Series.RS_Search("id='" & PRV_TreeSeriesID & "' and season='" & PRV_TreeSeasonID & "'") Then
            ' The record is written only when exactly one season record matches.
            If PRV_DB_Series.RS_SearchResult.Length = 1 Then
                PRV_DB_Series.RS_SearchResult(0).Item("watched") = my_Watched
                DB_SaveXML(False)
                Refresh_TvDBTree(PRV_TreeSeriesID, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty watched list marks the whole season as not watched.
    ''' </summary>
    Private Sub TSM_SeasonNotWatched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SeasonNotWatched.Click
        If PRV_TreeSeriesID = "" Or PRV_TreeSeasonID = "" Then Exit Sub
        If Not CheckDBState() Then Exit Sub

        If PRV_DB_Series.RS_Search("id='" & PRV_TreeSeriesID & "' and season='" & PRV_TreeSeasonID & "'") Then
            If PRV_DB_Series.RS_SearchResult.Length = 1 Then
                PRV_DB_Series.RS_SearchResult(0).Item("watched") = ""
                DB_SaveXML(False)
                Refresh_TvDBTree(PRV_TreeSeriesID, False)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Re-rolls the fanart panel with rotation enabled.
    ''' </summary>
    Private Sub PB_Rotate_Fanart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Rotate_Fanart.Click
        Rotate_Fanart_Images()
    End Sub

End Class
