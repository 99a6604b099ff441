' Handles housekeeping and UI events for a TV series library form: deleting cached jpg images
' whose series id no longer appears in the series database, toggling an episode's watched state,
' saving a season's location, playing gallery videos in an embedded browser, and highlighting
' search matches in the series tree and the video lists. Edits act on the record picked by the
' PRV_Selected* fields and are refused through CheckDBState while a save is running. The FILTER_*
' fields carry the last search text and first match position between calls. remove_Highlight must
' run before search_Series so that the first-match position starts at -1.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Form_TvDB
  Inherits System.Windows.Forms.Form

#Region " ************* VARIABLES *************************************************************************** "

  '*******************************************************************
  '* VARIABLES
  '*******************************************************************

  Dim PRV_SelectedEpisodeID As String

  ''' <summary>
  ''' Last filter text submitted with Enter; TB_Filter_KeyUp skips the search when it is unchanged,
  ''' and remove_Highlight clears it.
  ''' </summary>
  Dim FILTER_Last As String
  ''' <summary>
  ''' FILTER_PosCat and FILTER_PosName hold the top-level and child indexes of the first tree match,
  ''' with -1 meaning none; search_Series only sets them while FILTER_PosCat is still -1.
  ''' </summary>
  Dim FILTER_PosCat As Integer
  Dim FILTER_PosName As Integer
  ''' <summary>
  ''' Set once a tree search runs, so the next search first clears the previous gold highlights.
  ''' </summary>
  Dim FILTER_Highlight As Boolean

  ''' <summary>
  ''' Indexes of the first highlighted item in the anime and series video lists, -1 when there is no
  ''' match; used to scroll the list to that item.
  ''' </summary>
  Dim FILTER_VG_Anime_Pos As Integer
  Dim FILTER_VG_Series_Pos As Integer

#End Region

#Region " *************  DATABASE ROUTINES ****************************************************************** "


  '/// DatabaseCompact - Remove Missing Files
  Public Sub compactDB_RemoveOrphans()
    ' The database is opened before RS_Data is read and RS_Search is called below.
    PRV_DB_Series.DB_Open("", "")
    Dim Files_Delete_COUNT As Double
    Dim Files_Delete_SIZE As Double

    '/// SET IMAGE FOLDERS ARRAY
    Dim TVDB_ImageFolders() As String = {TVDB_PATH_Images_Fanart, TVDB_PATH_Images_Graphical, TVDB_PATH_Images_Poster, TVDB_PATH_Images_Screen, TVDB_PATH_Images_Season}

    '***************************************
    '* CREATE A HASH - ALL DB SERIES files
    '***************************************

    Dim i_Folder As String = ""
    Dim i_File As String = ""
    Dim f_Files() As String
    Dim f_label As String
    Dim i As Integer
    ' Collects each distinct series id except the "[INTERNAL_USE]" row; the ContainsKey check is
    ' needed because Hashtable.Add throws on a duplicate key.
    Dim f_HashActiveIDs As New Hashtable
    For i = 0 To PRV_DB_Series.RS_Data.Length() - 1

      If PRV_DB_Series.RS_Data(i)("id") <> "[INTERNAL_USE]" Then
        If Not f_HashActiveIDs.ContainsKey(PRV_DB_Series.RS_Data(i)("id")) Then
          f_HashActiveIDs.Add(PRV_DB_Series.RS_Data(i)("id"), PRV_DB_Series.RS_Data(i)("id"))
        End If
      End If

    Next


    '***************************************
    '* REMOVE FILE BASED ON REFERENCE
    '***************************************
    PBAR_Tree.Visible = True
    ' Folders are processed one after another, and the progress bar restarts from zero for each.
    For Each i_Folder In TVDB_ImageFolders


      ' Shows the last segment of the folder's directory name: for a path ending in a separator,
      ' such as C:\db\fanart\, GetDirectoryName gives C:\db\fanart and the text after the last
      ' backslash is "fanart".
      Update_Status("Compacting database... please wait... cleaning [" & Path.GetDirectoryName(i_Folder).Substring(Path.GetDirectoryName(i_Folder).LastIndexOf("\") + 1) & "]")

      ' An error while listing or scanning a folder is logged and the loop moves on to the next
      ' folder.
      Try
        f_Files = Directory.GetFiles(i_Folder, "*.jpg", SearchOption.AllDirectories)

        Dim f_num As Double = 0
        Dim f_tot As Double = f_Files.Length

        For Each i_File In f_Files
          f_num += 1
          f_label = Path.GetFileName(i_File)
          ' Thumbnails carry a "tmb_" prefix, which is stripped so that a thumbnail resolves to
          ' the same series id as its full image.
          If Microsoft.VisualBasic.Left(f_label, 4) = "tmb_" Then f_label = Mid(f_label, 5)

          '/// CHECK IF SERIES HAS IMAGES
          If InStr(f_label, "-") > 0 Then

            ' The text before the first hyphen is taken as the series id; for example,
            ' "tmb_12345-1.jpg" becomes "12345-1.jpg" and then "12345". Files with no hyphen are
            ' never deleted.
            f_label = Microsoft.VisualBasic.Left(f_label, InStr(f_label, "-") - 1)
            '/// DB_SEARCH(ID`,SEASON`,EPISODE`)
            PRV_DB_Series.RS_Search("id='" & f_label & "'")

            ' No record with that id means the image is an orphan; its size and count are added
            ' before it is deleted, and a failed delete is logged without stopping the scan.
            If PRV_DB_Series.RS_SearchResult.Length = 0 Then
              Try
                Files_Delete_SIZE += (New FileInfo(i_File)).Length
                Files_Delete_COUNT += 1
                File.Delete(i_File)
              Catch ex As Exception
                Update_LOG("ERROR [compactDB_RemoveOrphans.(File.Delete)] [" & ex.Message & "]", False)
              End Try
            End If

          End If

          Try
            ' Gives the percentage of files done, rounded down; for example, 3 of 8 files gives
            ' Floor(300 / 8) = 37. Any error setting the value falls back to 100.
            PBAR_Tree.Value = CInt(Math.Floor((f_num * 100) / f_tot))
          Catch ex As Exception
            PBAR_Tree.Value = 100
          End Try

          '/// FORCE REDRAW >> Funzione Bloccante in Inserimento
          Application.DoEvents()

        Next
      Catch ex As Exception
        Update_LOG("ERROR [compactDB_RemoveOrphans] [" & ex.Message & "]", False)
      End Try


    Next
    ' Status text and progress bar are cleared only after every folder has been handled.
    Update_Status("")
    PBAR_Tree.Visible = False

  End Sub

#End Region

#Region " *************  TvDB ********************************************************************************** "

  '/// REMOVE SERIES WATCHED
  Private Sub CK_Watched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CK_Watched.Click

    Dim t_watched As String
    Dim t_watched_new As String
    Dim t_watched_unstring As String()

    Dim t_Ep_Key As String = ""


    Try

      '/// Series Selected
      If PRV_SelectedSeries <> "" And PRV_SelectedSeason <> "" And PRV_SelectedEpisode <> "" Then

        ' While a save is in progress, the checkbox is put back to its state before the click, so
        ' the display keeps matching the stored data.
        If CheckDBState() = False Then
          If CK_Watched.Checked = True Then
            CK_Watched.Checked = False
          Else
            CK_Watched.Checked = True
          End If
          Exit Sub
        End If

        '/// Search in dB
        If PRV_DB_Series.RS_Search("id='" & PRV_SelectedSeries & "' and season='" & PRV_SelectedSeason & "'") = True Then

          ' The stored value is edited only when exactly one season record matches; zero or
          ' several matches leave everything as it is.
          If PRV_DB_Series.RS_SearchResult.Length = 1 Then
            ' The watched field holds the season's watched episode numbers separated by "|".
            t_watched_unstring = Split(Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("watched")), "|")

            t_watched = ""
            t_watched_new = ""
            Dim TOT_watched As Integer = 0
            ' Rebuilds the list without the selected episode, then appends it again only when
            ' checked, so toggling never stores duplicates and blank entries are dropped. For
            ' example, "1|3|5" with episode 3 unchecked becomes "1|5" with TOT_watched = 2.
            For Each t_watched In t_watched_unstring
              If t_watched <> "" Then
                If PRV_SelectedEpisode <> t_watched Then

                  t_watched_new &= t_watched & "|"
                  TOT_watched += 1
                End If
              End If
            Next

            If CK_Watched.Checked = True Then
              t_watched_new &= PRV_SelectedEpisode & "|"
              TOT_watched += 1
            End If

            ' Removes the trailing "|"; when no episode remains, the field is stored as an empty
            ' string.
            If t_watched_new <> "" Then
              t_watched_new = Microsoft.VisualBasic.Left(t_watched_new, t_watched_new.Length() - 1)
            End If


            '/// UPDATE DB
            PRV_DB_Series.RS_SearchResult(0)("watched") = t_watched_new
            ' Persists the updated watched list right away.
            DB_SaveXML(False)

            ' Tree node names use the form series\season\episodeID. When the selected node is this
            ' episode, only that node and its parent are updated in place; otherwise the series
            ' subtree is rebuilt by Refresh_TvDBTree.
            t_Ep_Key = PRV_SelectedSeries & "\" & PRV_SelectedSeason & "\" & PRV_SelectedEpisodeID

            If t_Ep_Key = TreeView_TV.SelectedNode.Name Then

              ' The season caption is rebuilt with a two-digit number. It gets "(not watched)"
              ' when the count is zero, "(x/y ep. watched)" when some are watched, and no suffix
              ' when all are. For example, season 3 with 2 of 10 watched gives "Season 03 (2/10
              ' ep. watched)". The total counts the sibling episode nodes.
              Dim tot_ep As Integer = TreeView_TV.SelectedNode.Parent.Nodes.Count()
              TreeView_TV.SelectedNode.Parent.Text = "Season " & Microsoft.VisualBasic.Right("0" & PRV_SelectedSeason, 2)

              If TOT_watched = 0 Then
                TreeView_TV.SelectedNode.Parent.Text &= " (not watched)"
              Else
                If TOT_watched <> tot_ep Then
                  TreeView_TV.SelectedNode.Parent.Text &= " (" & TOT_watched & "/" & tot_ep & " ep. watched)"
                End If
              End If

              ' The node icon follows the checkbox: "Watched" or "ToWatch" image keys, used both
              ' normally and when selected.
              If CK_Watched.Checked = True Then
                TreeView_TV.SelectedNode.ImageKey = "Watched"
                TreeView_TV.SelectedNode.SelectedImageKey = "Watched"
              Else
                TreeView_TV.SelectedNode.ImageKey = "ToWatch"
                TreeView_TV.SelectedNode.SelectedImageKey = "ToWatch"
              End If


            Else
              Refresh_TvDBTree(PRV_SelectedSeries, False)
            End If

          End If
        End If


      End If

    Catch ex As Exception
      Update_LOG("ERROR [CK_Watched_Click] [" & ex.Message & "]", False)
    End Try

  End Sub

  Private Sub CB_Series_Location_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Series_Location.KeyUp

    ' Typing gives the save button PB_Location_M's image, which it keeps until PB_Location_Click
    ' saves and switches it to PB_Location_C's image.
    PB_Location.Image = PB_Location_M.Image

  End Sub

  '/// SAVE DB LOCATION
  Private Sub PB_Location_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Location.Click

    Dim t_location As String
    Dim add_location As Boolean

    Try
      If PRV_SelectedSeries <> "" And PRV_SelectedSeason <> "" And PRV_SelectedEpisode <> "" Then

        If CheckDBState() = False Then Exit Sub

        '/// Search in dB
        If PRV_DB_Series.RS_Search("id='" & PRV_SelectedSeries & "' and season='" & PRV_SelectedSeason & "'") = True Then

          If PRV_DB_Series.RS_SearchResult.Length = 1 Then

            ' The text is stored even when blank, which clears the season's location; only
            ' non-empty values are offered in the dropdown.
            t_location = (CB_Series_Location.Text)

            '/// UPDATE DB
            PRV_DB_Series.RS_SearchResult(0)("location") = t_location
            DB_SaveXML(False)

            '/// AGGIUNGI ALTRA LOCATION COMBOBOX
            If t_location <> "" Then
              add_location = True
              Dim i As Integer = 0
              ' Exact-match scan so the same location is never added to the dropdown twice.
              For i = 0 To CB_Series_Location.Items.Count - 1
                If CB_Series_Location.Items(i) = t_location Then
                  add_location = False
                  Exit For
                End If
              Next

              If add_location = True Then
                CB_Series_Location.Items.Add(t_location)
              End If

            End If


            PB_Location.Image = PB_Location_C.Image
            ' Moves focus off the combo box once the save is done.
            Label_About.Focus()

          End If
        End If


      End If

    Catch ex As Exception
      Update_LOG("ERROR [PB_Location_Click] [" & ex.Message & "]", False)
    End Try

  End Sub

  Private Sub CB_Series_Location_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Series_Location.MouseClick
    PB_Location.Image = PB_Location_M.Image
  End Sub

  '/// VISUALIZZA VIDEO SERIE
  Private Sub Label_Video_URL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_Video_URL.Click

    Try
      ' The label's Tag holds the target; Process.Start hands it to the shell's default handler,
      ' and an empty Tag does nothing.
      If Label_Video_URL.Tag <> "" Then Process.Start(Label_Video_URL.Tag)
    Catch ex As Exception
      Update_LOG("ERROR [Label_Video_URL_Click] [" & ex.Message & "]", False)
    End Try

  End Sub

  '/// VISUALIZZA NUMERO VIDEO - SERIE
  Private Sub Label_Video_Indexed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_Video_Indexed.Click, Label_VideoGallery_Indexed.Click, Label_Bloopers_Indexed.Click
    Refresh_VideoList()
  End Sub

  '/// CARICA VIDEO YOUTUBE IN WBROWSER
  Private Sub PB_Youtube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_VGallery_Anime.SelectedIndexChanged, PB_Youtube_1.Click, PB_Youtube_4.Click, PB_Youtube_3.Click, PB_Youtube_2.Click, ListView_VGallery_TVSeries.SelectedIndexChanged, PB_Youtube_6.Click, PB_Youtube_5.Click, PB_Youtube_9.Click, PB_Youtube_8.Click, PB_Youtube_7.Click

    Dim youtube_code As String

    Try
      youtube_code = ""
      ' sender is late-bound. For the ListViews, the tag of the first selected item is used. A
      ' control without SelectedItems, or a list with no selection, raises an error here, which
      ' leaves the code empty.
      Try
        youtube_code = sender.selecteditems(0).tag
      Catch ex As Exception
        youtube_code = ""
      End Try

      ' Picture boxes fall back to their own Tag as the video code.
      If youtube_code = "" Then
        Try
          youtube_code = sender.tag
        Catch ex As Exception
          youtube_code = ""
        End Try
      End If

      '/// CARICA VIDEO IN YOUTUBE
      If youtube_code <> "" Then
        Update_Status("Loading video, please wait...")
        ' Builds a page whose only content is a zero-margin 290x195 iframe pointing at the YouTube
        ' embed URL for the code.
        WebBrowser_VideoGallery.DocumentText = "<body style='margin: 0px 0px 0px 0px;'><iframe width=""290"" height=""195"" src=""http://www.youtube.com/embed/" & youtube_code & """ frameborder=""0"" allowfullscreen></iframe></body>"
        Update_Status("")
      End If


    Catch ex As Exception
      Update_LOG("ERROR [PB_Youtube_Click] [" & ex.Message & "]", False)
      Update_Status("")
    End Try

  End Sub

  '/// ROTATE TVDB video list
  Private Sub PB_Rotate_Videos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Rotate_Videos.Click
    Rotate_Video_Gallery()
  End Sub

  ''' <summary>
  ''' Warns and returns False while PRV_DB_Saving is set; callers use this to abort before touching
  ''' the database or the tree.
  ''' </summary>
  Private Function CheckDBState() As Boolean
    If PRV_DB_Saving = True Then
      MessageBox.Show("Currently the database is being saved. Please wait until the operation is completed!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If
    Return True
  End Function

  '/// VISUALIZZA OVERVIEW
  Private Sub PB_Series_Overview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Series_Overview.Click
    If PRV_SelectedSeries_Name <> "" Then

      Form_Overview.Show()
      Form_Overview.Text = " " & PRV_SelectedSeries_Name & " - overview"
      Form_Overview.TB_Overview.Text = PRV_SelectedSeries_Overview

      ' Loads the selected series' poster into the overview form, passing the season image folder
      ' and the mirror-based image URL.
      Show_Image(Form_Overview.PB_Poster, TVDB_PATH_Images_Season, PRV_SelectedSeries_Poster, TVDB_Mirror & TVDB_Images, PB_DWL_Posters, PB_NOT_Seasons, False, Nothing, False)

    End If
  End Sub

  '/// HIGHLIGHT VIDEO RESULT
  Private Sub PB_Search_Highlight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Search_Highlight.Click
    ' Old highlights are cleared first so that the first-match position is reset before the new
    ' search.
    If FILTER_Highlight = True Then remove_Highlight()
    search_Series()
  End Sub

  Private Sub TB_Filter_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Filter.KeyUp
    ' Only Enter with text different from the last submitted filter starts a search.
    If e.KeyCode = Keys.Enter And FILTER_Last <> TB_Filter.Text Then
      If FILTER_Highlight = True Then remove_Highlight()
      FILTER_Last = TB_Filter.Text
      search_Series()
    End If
  End Sub

  Private Sub remove_Highlight()

    Try

      Dim i, j As Integer
      ' Resetting to -1 lets the next search_Series call record its own first match.
      FILTER_PosCat = -1
      FILTER_PosName = -1
      FILTER_Last = ""


      '/// CLEAN PREVIOUS FILTERS
      For i = 0 To TreeView_TV.Nodes.Count - 1
        ' Only second-level nodes are scanned, and only gold ones are reset to white, so nodes
        ' with other colors keep them.
        For j = 0 To TreeView_TV.Nodes(i).Nodes.Count - 1
          If TreeView_TV.Nodes(i).Nodes(j).BackColor = Color.Gold Then TreeView_TV.Nodes(i).Nodes(j).BackColor = Color.White
        Next
      Next

    Catch ex As Exception
      Update_LOG("ERROR [remove_Highlight] [" & ex.Message & "]", False)
    End Try

  End Sub

  Private Sub search_Series()

    Try

      Dim i, j As Integer

      If CheckDBState() = False Then Exit Sub

      ' Searching is refused while the tree is being rebuilt or the program is loading.
      If PRV_TreeRefreshing = True Or PRG_Loading = True Then
        show_LoadingMsg()
        Exit Sub
      End If

      If TreeView_TV.Nodes.Count() = 0 Then
        MessageBox.Show("The database is empty! Add a series first :)", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
      End If

      FILTER_Highlight = True
      TB_Filter.Text = Trim(TB_Filter.Text)
      ' An empty filter after an earlier non-empty search acts as Clear instead of searching.
      If TB_Filter.Text = "" And FILTER_Text <> "" Then
        PB_Filter_Clear_Click(Nothing, Nothing)
        Exit Sub
      End If

      Dim f_filtered As Boolean = False

      '/// APPLY HIGHLIGHT FILTERS
      For i = 0 To TreeView_TV.Nodes.Count() - 1
        For j = 0 To TreeView_TV.Nodes(i).Nodes.Count() - 1
          ' Case-insensitive substring match on node text; the first match is scrolled into view,
          ' and the categories of later matches are expanded.
          If InStr(TreeView_TV.Nodes(i).Nodes(j).Text.ToUpper(), TB_Filter.Text.ToUpper()) > 0 Then
            If f_filtered = False Then
              TreeView_TV.Nodes(i).Nodes(j).EnsureVisible()
            Else
              TreeView_TV.Nodes(i).Expand()
            End If
            TreeView_TV.Nodes(i).Nodes(j).BackColor = Color.Gold
            FILTER_Text = TB_Filter.Text
            If FILTER_PosCat = -1 Then
              FILTER_PosCat = i
              FILTER_PosName = j
            End If
            f_filtered = True
          End If
        Next
      Next

      If f_filtered = False Then
        MessageBox.Show("Series not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Else
        ' Scrolls back to the first recorded match after later expansions may have moved the view.
        TreeView_TV.Nodes(FILTER_PosCat).Nodes(FILTER_PosName).EnsureVisible()
      End If


    Catch ex As Exception
      Update_LOG("ERROR [search_Series] [" & ex.Message & "]", False)
    End Try

  End Sub

  '/// CLEAN - REMOVE HIGHLIGHTED VIDEOS
  Private Sub PB_Filter_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Filter_Clear.Click

    If CheckDBState() = False Then Exit Sub

    If PRV_TreeRefreshing = True Or PRG_Loading = True Then
      show_LoadingMsg()
      Exit Sub
    End If

    ' Clearing uses the same save and loading guards as searching.
    remove_Highlight()
    Exit Sub

  End Sub

  Private Sub remove_ListView_Highlight(ByRef my_ListView As ListView)
    Try
      ' Only gold items are reset, so other item colors are kept.
      For i As Integer = 0 To my_ListView.Items.Count - 1
        If my_ListView.Items(i).BackColor = Color.Gold Then
          my_ListView.Items(i).BackColor = Color.White
        End If
      Next
    Catch ex As Exception
      Update_LOG("ERROR [remove_ListView_Highlight] [" & ex.Message & "]", False)
    End Try
  End Sub

  '/// HIGHLIGHT VIDEO RESULT
  Private Sub PB_Video_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Video_Search.Click
    Try

      Dim j As Integer

      If PRG_Loading = True Then
        show_LoadingMsg()
        Exit Sub
      End If

      ' Searching again for the same text does nothing, so repeated clicks do not re-scan or
      ' re-scroll.
      If FILTER_VG_Last = TB_Video_Search.Text Then Exit Sub

      remove_ListView_Highlight(ListView_VGallery_Anime)
      remove_ListView_Highlight(ListView_VGallery_TVSeries)
      TB_Video_Search.Text = TB_Video_Search.Text.Trim()
      FILTER_VG_Highlight = False
      FILTER_VG_Anime_Pos = -1
      FILTER_VG_Series_Pos = -1
      FILTER_VG_Last = TB_Video_Search.Text
      Dim filter_anime As Boolean = False
      Dim filter_series As Boolean = False

      ' With empty search text the lists are only cleared of highlights; the not-found message
      ' also needs non-empty text.
      If ListView_VGallery_Anime.Items.Count > 0 And FILTER_VG_Last <> "" Then
        For j = 0 To ListView_VGallery_Anime.Items.Count - 1
          If InStr(ListView_VGallery_Anime.Items(j).Text.ToUpper(), FILTER_VG_Last.ToUpper()) > 0 Then
            If FILTER_VG_Anime_Pos = -1 Then FILTER_VG_Anime_Pos = j
            ListView_VGallery_Anime.Items(j).BackColor = Color.Gold
            filter_anime = True
          End If
        Next
      End If

      '/// apply highlighted remove-lister
      If filter_anime = True Then
        Try
          ' Scrolls to the top first, then makes visible the item five past a first match beyond
          ' index 8, so the match appears with rows below it. For example, a match at 12 in 30
          ' items makes item 17 visible. Scrolling errors are ignored.
          ListView_VGallery_Anime.Items(0).EnsureVisible()
          '/// positon anime video
          If FILTER_VG_Anime_Pos > 8 And FILTER_VG_Anime_Pos + 5 < ListView_VGallery_Anime.Items.Count Then
            ListView_VGallery_Anime.Items(FILTER_VG_Anime_Pos + 5).EnsureVisible()
          Else
            ListView_VGallery_Anime.Items(FILTER_VG_Anime_Pos).EnsureVisible()
          End If
        Catch ex As Exception
        End Try
      End If
      '* //////////////////////////////////////////////////

      If ListView_VGallery_TVSeries.Items.Count > 0 And FILTER_VG_Last <> "" Then
        For j = 0 To ListView_VGallery_TVSeries.Items.Count - 1
          If InStr(ListView_VGallery_TVSeries.Items(j).Text.ToUpper(), FILTER_VG_Last.ToUpper()) > 0 Then
            If FILTER_VG_Series_Pos = -1 Then FILTER_VG_Series_Pos = j
            ListView_VGallery_TVSeries.Items(j).BackColor = Color.Gold
            filter_series = True
          End If
        Next
      End If

      '/// apply highlighted remove-lister
      If filter_series = True Then
        Try
          ListView_VGallery_TVSeries.Items(0).EnsureVisible()
          '/// positon series video
          If FILTER_VG_Series_Pos > 9 And FILTER_VG_Series_Pos + 5 < ListView_VGallery_TVSeries.Items.Count Then
            ListView_VGallery_TVSeries.Items(FILTER_VG_Series_Pos + 5).EnsureVisible()
          Else
            ListView_VGallery_TVSeries.Items(FILTER_VG_Series_Pos).EnsureVisible()
          End If
        Catch ex As Exception
        End Try
      End If
      '* //////////////////////////////////////////////////


      '*
      '* MESSAGGIO - NON TROVATO
      '*
      If filter_series = False And filter_anime = False And FILTER_VG_Last <> "" Then
        MessageBox.Show("Video not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If


    Catch ex As Exception
      Update_LOG("ERROR [PB_Video_Search_Click] [" & ex.Message & "]", False)
    End Try


  End Sub

  Private Sub TB_Video_Search_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Video_Search.KeyUp
    ' Enter runs the same search as clicking the search button.
    If e.KeyCode = Keys.Enter Then PB_Video_Search_Click(Nothing, Nothing)
  End Sub

  '/// ROTATE TVDB video list
  Private Sub PB_Rotate_Bloopers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Rotate_Bloopers.Click
    Rotate_Video_Bloopers()
  End Sub


#End Region

End Class
