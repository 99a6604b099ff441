' Event handlers and helpers for the main form: image context-menu actions, series and season
' combo selections, removal of orphaned cached images, per-season watched and location edits, and
' the video gallery. The handlers share form state set elsewhere: PRV_DB_Series, the in-memory
' series table queried through RS_Search and RS_SearchResult; the PRV_Selected* fields naming the
' current series, season and episode; and DAT_ImageMenu_Picture, whose Tag holds an image file
' path. Edits change the matched season row in memory and then call DB_SaveXML. CheckDBState
' blocks edits while PRV_DB_Saving is set. Compaction first collects the active series IDs and
' their IMDB IDs, then deletes cached images that match none of them.
#Region " Imports "

Imports System.IO
Imports System.Globalization.CultureInfo

#End Region

Partial Public Class Form_Main
	Inherits System.Windows.Forms.Form

#Region " TSCB Series "

	''' <summary>
	''' Index 0 of the combo is never acted on. Any other selection re-adds the tree's current
	''' series to the DB under the chosen text, and only if that add returns True does it delete the
	''' old entry and refresh the tree.
	''' </summary>
	Private Sub TSCB_Series_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSCB_Series.SelectedIndexChanged
		Try
			If TSCB_Series.SelectedIndex > 0 And PRV_TreeSeriesID <> "" And TSCB_Series.Text <> "" Then
				Show_Wait_Panel("Updating DB...")
				Dim selText As String = TSCB_Series.Text
				CMS_Series.Visible = False
				' The delete runs only after a successful add, so a failed add leaves the current
				' entry in place.
				If Add_SeriesToDB(PRV_TreeSeriesID, "", selText) Then
					Delete_Series(PRV_TreeSeriesID, "", True)
					Refresh_TvDBTree(PRV_TreeSeriesID, False)
				End If
				Show_Wait_Panel("")
			End If
		Catch ex As Exception
			' ignore errors
		End Try
	End Sub

	''' <summary>
	''' Works like the series combo handler, but is driven by the season combo and hides the season
	''' menu; it still passes the selected text to Add_SeriesToDB.
	''' </summary>
	Private Sub TSCB_Season_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSCB_Season.SelectedIndexChanged
		Try
			If TSCB_Season.SelectedIndex > 0 And PRV_TreeSeriesID <> "" And TSCB_Season.Text <> "" Then
				Show_Wait_Panel("Updating DB...")
				Dim selText As String = TSCB_Season.Text
				CMS_Season.Visible = False
				If Add_SeriesToDB(PRV_TreeSeriesID, "", selText) Then
					Delete_Series(PRV_TreeSeriesID, "", True)
					Refresh_TvDBTree(PRV_TreeSeriesID, False)
				End If
				Show_Wait_Panel("")
			End If
		Catch ex As Exception
			' ignore errors
		End Try
	End Sub

#End Region

#Region " TSM "

	''' <summary>
	''' The code is trimmed and upper-cased before matching, so " it " gives "Italiano". An unknown
	''' code comes back in that normalised form, so "ja" gives "JA".
	''' </summary>
	Private Function Convert_Language(ByVal my_LanguageCode As String) As String
		' convert language code in language name
		my_LanguageCode = Trim(my_LanguageCode).ToUpper
		Select Case my_LanguageCode
			Case "EN"
				Return "English"
			Case "IT"
				Return "Italiano"
			Case "FR"
				Return "Français"
			Case "DA"
				Return "Dansk"
			Case "FI"
				Return "Suomeksi"
			Case "NL"
				Return "Nederlands"
			Case "DE"
				Return "Deutsch"
			Case "ES"
				Return "Español"
			Case "PL"
				Return "Polski"
			Case "HU"
				Return "Magyar"
			Case "TR"
				Return "Türkçe"
			Case "PT"
				Return "Português"
			Case "SL"
				Return "Slovenski"
			Case "HR"
				Return "Hrvatski"
			Case "SV"
				Return "Svenska"
			Case "NO"
				Return "Norsk"
			Case Else
				Return my_LanguageCode
		End Select
	End Function

	''' <summary>
	''' Opens the folder that contains the image named in the Tag, adding a trailing backslash to
	''' the directory, through the shell's default handler.
	''' </summary>
	Private Sub TSM_Browse_Path_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Browse_Path.Click
		Try
			If DAT_ImageMenu_Picture IsNot Nothing Then
				If DAT_ImageMenu_Picture.tag <> "" Then
					Process.Start(Path.GetDirectoryName(DAT_ImageMenu_Picture.tag) & "\")
				End If
			End If
		Catch ex As Exception
			' ignore errors
		End Try
	End Sub

	''' <summary>
	''' Passes the picture object itself. TSM_Copy_Img instead reloads the image from the Tag path,
	''' and TSM_Copy_Img_File passes the path string.
	''' </summary>
	Private Sub TSM_Copy_ImgTmb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Copy_ImgTmb.Click
		Try
			If DAT_ImageMenu_Picture IsNot Nothing Then
				CopyToClipboard(DAT_ImageMenu_Picture, Me, CB_Cover)
			End If
		Catch ex As Exception
			' ignore errors
		End Try
	End Sub

	Private Sub TSM_Copy_Img_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Copy_Img.Click
		Try
			If DAT_ImageMenu_Picture IsNot Nothing Then
				If DAT_ImageMenu_Picture.tag <> "" Then
					CopyToClipboard(Read_Image(DAT_ImageMenu_Picture.tag, True), Me, CB_Cover)
				End If
			End If
		Catch ex As Exception
			' ignore errors
		End Try
	End Sub

	Private Sub TSM_Copy_Img_File_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Copy_Img_File.Click
		Try
			If DAT_ImageMenu_Picture IsNot Nothing Then
				If DAT_ImageMenu_Picture.tag <> "" Then
					CopyToClipboard(DAT_ImageMenu_Picture.tag, Me, CB_Cover)
				End If
			End If
		Catch ex As Exception
			' ignore errors
		End Try
	End Sub

	''' <summary>
	''' Shared by two menu items. A sender whose Tag is "C" passes False as the last argument to
	''' Set_Wallpaper; any other sender passes True. Both write to the same file name.
	''' </summary>
	Private Sub TSM_Set_Wallpaper_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSM_Set_Wallpaper.Click, TSM_Set_Wallpaper_Crop.Click
		If DAT_ImageMenu_Picture IsNot Nothing Then
			If DAT_ImageMenu_Picture.tag <> "" Then
				Update_Status("Setting wallpaper... please wait...", False)
				Show_Wait_Panel("Setting wallpaper")
				Dim r As Boolean
				If sender.tag = "C" Then
					r = Set_Wallpaper(DAT_ImageMenu_Picture.tag, "tvdbWallpaper.bmp", False)
				Else
					r = Set_Wallpaper(DAT_ImageMenu_Picture.tag, "tvdbWallpaper.bmp", True)
				End If
				Update_Status("", False)
				Show_Wait_Panel("")
				' The error box appears only after the status text and wait panel have been
				' cleared.
				If r = False Then MessageBox.Show("Cannot set this image as wallpaper. Verify the log.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		End If
	End Sub

#End Region

#Region " Compact database "

	''' <summary>
	''' Compaction is refused while the tree is refreshing or the program is loading; otherwise the
	''' compact form's default instance is shown.
	''' </summary>
	Private Sub PB_CompactDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_CompactDB.Click, Label_CompactDB.Click
		If PRV_TreeRefreshing Or PRG_Loading Then
			my_MsgBox("Please wait until DB has finished to load!", MessageBoxIcon.Exclamation, False)
			Exit Sub
		End If

		' show compact DB form
		Form_CompactDB.Show()

	End Sub

	''' <summary>
	''' Builds a Hashtable with series IDs as keys and IMDB IDs as values, then sweeps six image
	''' folders. In the IMDB folder, each subdirectory is named by an IMDB ID and is removed, along
	''' with its img-&lt;id&gt;.xml file, when no value matches that name. In the other folders,
	''' each .jpg name found recursively is reduced to a series ID and deleted when no key matches
	''' it.
	''' </summary>
	Public Sub compactDB_RemoveOrphans()

		' open DB if not reading it ...
		PRV_DB_Series.DB_Open("", "")

		Dim my_FileCount As Double
		Dim my_Folders() As String = { _
		TVDB_PATH_Images_Fanart, _
		TVDB_PATH_Images_Graphical, _
		TVDB_PATH_Images_Poster, _
		TVDB_PATH_Images_Screen, _
		TVDB_PATH_Images_Season, _
		TVDB_PATH_Images_IMDB}
		Dim my_Folder As String = ""
		Dim my_FilesIn() As String
		Dim my_File As String = ""
		Dim my_FileName As String
		Dim my_ActiveIDs As New Hashtable
		Dim DB_SeriesID As String = ""
		Dim DB_IMDB_ID As String = ""
		Dim DB_XML As Class_XMLDB
		Dim my_FolderFiles() As String
		Dim my_DeletedCount As Double
		Dim my_Counter As Double
		Dim my_i As Integer

		' get all active series (anyway they are series names, not IDs) and their IMDB id
		For my_i = 0 To PRV_DB_Series.RS_Data.Length - 1
			DB_SeriesID = PRV_DB_Series.RS_Data(my_i)("id")
			' The "[INTERNAL_USE]" row is skipped, so it never counts as an active series.
			If DB_SeriesID <> "[INTERNAL_USE]" Then
				' A series can appear on several rows, one per season, and Hashtable.Add throws on
				' a duplicate key, so only the first row adds the series.
				If Not my_ActiveIDs.ContainsKey(DB_SeriesID) Then
					DB_IMDB_ID = ""
					If File.Exists(TVDB_PATH_Series & DB_SeriesID & ".xml") Then
						DB_XML = New Class_XMLDB(TVDB_PATH_Series & DB_SeriesID & ".xml")
						DB_XML.DB_Open("Series", "")
						' The IMDB ID comes from the first row of the series' own XML "Series"
						' table. If there is no XML file, the value stays "".
						DB_IMDB_ID = Read_DSItem(DB_XML.RS_Data(0)("IMDB_ID"), "")
					End If
					my_ActiveIDs.Add(DB_SeriesID, DB_IMDB_ID)
				End If
			End If
		Next

		' show wait panel
		PBAR_Tree.Visible = True
		' search for images existing in any main folder
		For Each my_Folder In my_Folders

			' For a folder path ending in a backslash, GetDirectoryName drops that backslash and
			' the substring keeps the last segment, so "C:\data\fanart\" shows as "fanart".
			Update_Status("Compacting database... please wait... cleaning [" & Path.GetDirectoryName(my_Folder).Substring(Path.GetDirectoryName(my_Folder).LastIndexOf("\") + 1) & "]", False)

			' A failure here, such as a missing folder, is logged and the loop moves on to the
			' next folder.
			Try
				' if is imdb folder search for directories
				If TVDB_PATH_Images_IMDB = my_Folder Then
					' The IMDB folder holds one directory per ID, so only the top-level
					' directories are listed.
					my_FilesIn = Directory.GetDirectories(my_Folder)
				Else
					my_FilesIn = Directory.GetFiles(my_Folder, "*.jpg", SearchOption.AllDirectories)
				End If

				' start counter for current foler
				my_Counter = 0

				' calculate all forder files in current image folder
				my_FileCount = my_FilesIn.Length

				For Each my_File In my_FilesIn
					my_Counter += 1

					' get filename
					my_FileName = Path.GetFileName(my_File)

					If TVDB_PATH_Images_IMDB = my_Folder Then
						' if not active remove it
						If Not my_ActiveIDs.ContainsValue(my_FileName) Then

							' addedd info about directories deleted
							my_FolderFiles = Directory.GetFiles(my_File, "*.*", SearchOption.AllDirectories)
							' The files are counted before the directory is removed.
							my_DeletedCount += my_FolderFiles.Length

							Try
								Directory.Delete(my_File, True)
							Catch ex As Exception
								Update_LOG("ERROR [compactDB_RemoveOrphans.(Dir.Delete)] [" & ex.Message & "]", False, "", False)
							End Try

							' The XML file is removed even if the directory delete failed.
							Try
								' delete xml file
								If File.Exists(TVDB_PATH_Images_IMDB & "img-" & my_FileName & ".xml") Then File.Delete(TVDB_PATH_Images_IMDB & "img-" & my_FileName & ".xml")
							Catch ex As Exception
								Update_LOG("ERROR [compactDB_RemoveOrphans.(File.Delete)] [" & ex.Message & "]", False, "", False)
							End Try
						End If
					Else
						' if is thumbnail remove prefix
						If Strings.Left(my_FileName, 4) = "tmb_" Then my_FileName = Mid(my_FileName, 5)

						' removing size suffix
						If InStr(my_FileName, "-") > 0 Then
							' InStr is 1-based. "tmb_12345-2.jpg" becomes "12345-2.jpg" after the
							' prefix is stripped; InStr then gives 6 and Left keeps 5 characters,
							' "12345". Names without "-" are never deleted.
							my_FileName = Strings.Left(my_FileName, InStr(my_FileName, "-") - 1)

							' remove file
							If Not my_ActiveIDs.ContainsKey(my_FileName) Then
								Try
									my_DeletedCount += 1
									File.Delete(my_File)
								Catch ex As Exception
									Update_LOG("ERROR [compactDB_RemoveOrphans.(File.Delete)] [" & ex.Message & "]", False, "", False)
								End Try
							End If

						End If
					End If

					' update progress bar
					Try
						' Progress counts up within the current folder: file 3 of 8 gives
						' Floor(300/8) = 37. If setting the value fails, it falls back to 100.
						PBAR_Tree.Value = Convert.ToInt32(Math.Floor((my_Counter * 100) / my_FileCount))
					Catch ex As Exception
						PBAR_Tree.Value = 100
					End Try

					' work events to refresh progress bar visible
					Application.DoEvents()

				Next

			Catch ex As Exception
				Update_LOG("ERROR [compactDB_RemoveOrphans] [" & ex.Message & "]", False, "", False)
			End Try

		Next

		' Clears the status text once every folder has been processed.
		Update_Status("", False)

		' nascondo wait panel
		PBAR_Tree.Visible = False

	End Sub

#End Region

#Region " Watched / Location "

	''' <summary>
	''' Each season row stores its watched episodes as one "|"-separated string. The list is rebuilt
	''' without the selected episode, which is then appended only if the box is checked, so an
	''' episode never appears twice. For example, "1|3|5" becomes "1|5" when episode 3 is unchecked,
	''' and "1|3|5|6" when episode 6 is checked.
	''' </summary>
	Private Sub CK_Watched_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CK_Watched.Click
		Try
			If PRV_SelectedSeries <> "" And PRV_SelectedSeason <> "" And PRV_SelectedEpisode <> "" Then

				' check if DB is saving
				If Not CheckDBState() Then
					' return to previous state
					If CK_Watched.Checked = True Then
						' The click has already toggled Checked, so it is flipped back to show
						' that nothing was saved.
						CK_Watched.Checked = False
					Else
						CK_Watched.Checked = True
					End If
					Exit Sub
				End If

				' delete watched episode list
				If PRV_DB_Series.RS_Search("id='" & PRV_SelectedSeries & "' and season='" & PRV_SelectedSeason & "'") Then
					' Only a single matching season row is edited; zero or several matches leave
					' the data untouched.
					If PRV_DB_Series.RS_SearchResult.Length = 1 Then
						' instantiate rs object stored in memory
						Dim my_watched() As String = Split(Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("watched"), ""), "|")
						Dim my_el As String = ""
						Dim my_watchedList As String = ""

						For Each my_el In my_watched
							If my_el <> "" Then
								' add watched element
								If PRV_SelectedEpisode <> my_el Then
									my_watchedList &= my_el & "|"
								End If
							End If
						Next

						' now if is checked add this episode to watched episode list
						If CK_Watched.Checked Then
							' add this episode to the list of watched shows
							my_watchedList &= PRV_SelectedEpisode & "|"
						End If

						' remove last | char if exists
						If my_watchedList <> "" Then my_watchedList = Strings.Left(my_watchedList, my_watchedList.Length - 1)

						' save value
						PRV_DB_Series.RS_SearchResult(0)("watched") = my_watchedList

						' Persists the in-memory change before the tree is updated.
						DB_SaveXML(False)

						' get current saved item relative path string
						Dim my_ItemOnTree As String = PRV_SelectedSeries & "\" & PRV_SelectedSeason & "\" & PRV_SelectedEpisodeID

						' check if season is expanded
						If my_ItemOnTree = TreeView_TV.SelectedNode.Name Then
							' If the saved episode is the selected tree node, its season node is
							' updated in place; otherwise the whole series tree is refreshed. The
							' selected node's icon is still the old one, so it is left out of the
							' count and the box's new state is added. With 10 episodes, 4 others
							' watched and the box checked, the label reads "Season 03 (5/10 ep.
							' watched)"; when every episode is watched, no suffix is added.
							Dim my_total As Integer = TreeView_TV.SelectedNode.Parent.Nodes.Count
							' Counted on the episode nodes, as the tree does: untitled episodes in the list have none.
							Dim my_WatchedCount As Integer = TreeView_TV.SelectedNode.Parent.Nodes.Cast(Of TreeNode).Count(Function(n) n IsNot TreeView_TV.SelectedNode AndAlso n.ImageKey = "Watched") + If(CK_Watched.Checked, 1, 0)

							' update "season xx" text label
							TreeView_TV.SelectedNode.Parent.Text = "Season " & Strings.Right("0" & PRV_SelectedSeason, 2)

							' ckeck if all episodes are watched
							If my_WatchedCount = 0 Then
								' all not readed
								TreeView_TV.SelectedNode.Parent.Text &= " (not watched)"
							ElseIf my_WatchedCount <> my_total Then
								' some readed
								TreeView_TV.SelectedNode.Parent.Text &= " (" & my_WatchedCount & "/" & my_total & " ep. watched)"
							End If

							' The node's icon changes only after the count, which relied on
							' excluding this node.
							If CK_Watched.Checked Then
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
			Update_LOG("ERROR [CK_Watched_Click] [" & ex.Message & "]", False, "", False)
			GA_Report_ERR("CK_Watched_Click [" & ex.Message & "]")
		End Try
	End Sub


	''' <summary>
	''' Typing in the location box switches the save icon to PB_Location_M's image; a successful
	''' save sets it to PB_Location_C's image.
	''' </summary>
	Private Sub CB_Series_Location_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Series_Location.KeyUp
		PB_Location.Image = PB_Location_M.Image
	End Sub

	''' <summary>
	''' Saves the location text to the selected season row, including an empty value. After saving,
	''' a non-empty value is added to the dropdown unless an identical item is already there.
	''' </summary>
	Private Sub PB_Location_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Location.Click
		Dim my_Stored As String
		Try
			If PRV_SelectedSeries <> "" And PRV_SelectedSeason <> "" And PRV_SelectedEpisode <> "" Then

				' check if DB is saving
				If Not CheckDBState() Then Exit Sub

				' update entry
				If PRV_DB_Series.RS_Search("id='" & PRV_SelectedSeries & "' and season='" & PRV_SelectedSeason & "'") Then
					If PRV_DB_Series.RS_SearchResult.Length = 1 Then
						' instantiate stored value
						my_Stored = CB_Series_Location.Text

						' save value and stored info
						PRV_DB_Series.RS_SearchResult(0)("location") = my_Stored

						DB_SaveXML(False)

						' aggiunta per aggiungere ai valori riportati quello inserito
						If my_Stored <> "" Then
							Dim my_Add As Boolean = True
							For my_i As Integer = 0 To CB_Series_Location.Items.Count - 1
								If CB_Series_Location.Items(my_i) = my_Stored Then
									my_Add = False
									Exit For
								End If
							Next
							If my_Add Then CB_Series_Location.Items.Add(my_Stored)
						End If

						' change icon of "Save" link
						PB_Location.Image = PB_Location_C.Image

						' change focus to unselect "Location" textbox
						Label_About.Focus()
					End If
				End If

			End If
		Catch ex As Exception
			Update_LOG("ERROR [PB_Location_Click] [" & ex.Message & "]", False, "", False)
			GA_Report_ERR("PB_Location_Click [" & ex.Message & "]")
		End Try

	End Sub


	''' <summary>
	''' Same icon switch as KeyUp, for mouse clicks in the box.
	''' </summary>
	Private Sub CB_Series_Location_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Series_Location.MouseClick
		PB_Location.Image = PB_Location_M.Image
	End Sub


#End Region

#Region " Video "

	''' <summary>
	''' The label's Tag holds the address to open; an empty Tag does nothing.
	''' </summary>
	Private Sub Label_Video_URL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_Video_URL.Click
		Try
			If Label_Video_URL.Tag <> "" Then Process.Start(Label_Video_URL.Tag)
		Catch ex As Exception
			Update_LOG("ERROR [Label_Video_URL_Click] [" & ex.Message & "]", False, "", False)
		End Try
	End Sub

	Private Sub Label_Video_Indexed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_VideoGallery_Indexed.Click, Label_Bloopers_Indexed.Click
		Refresh_VideoList()
	End Sub

	''' <summary>
	''' Shared by nine picture boxes and two list views. The late-bound SelectedItems(0).Tag read
	''' works only for a list view with a selection; otherwise it throws and the sender's own Tag is
	''' used. The resulting video ID and a fixed size of 290 by 195 fill the placeholders in the
	''' HTML template shown by the browser control.
	''' </summary>
	Private Sub PB_Youtube_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Youtube_1.Click, PB_Youtube_2.Click, PB_Youtube_3.Click, PB_Youtube_4.Click, PB_Youtube_5.Click, PB_Youtube_6.Click, PB_Youtube_7.Click, PB_Youtube_8.Click, PB_Youtube_9.Click, ListView_VGallery_TVSeries.SelectedIndexChanged, ListView_VGallery_Anime.SelectedIndexChanged
		Try
			Dim my_VideoID As String = ""
			Try
				my_VideoID = CType(sender.selecteditems(0).tag, String) ' seleziona determinato tmb
			Catch ex As Exception
				my_VideoID = ""
			End Try
			If my_VideoID = "" Then
				Try
					my_VideoID = CType(sender.tag, String) ' seleziona lo youtube di tutte le serie tv
				Catch ex As Exception
					my_VideoID = ""
				End Try
			End If
			If my_VideoID <> "" Then
				Update_Status("Loading video, please wait...", False)
				WebBrowser_VideoGallery.DocumentText = TVDB_YouTube_Browser.Replace("%VIDEO%", my_VideoID).Replace("%WIDTH%", "290").Replace("%EIGHT%", "195")
				Update_Status("", False)
			End If
		Catch ex As Exception
			Update_LOG("ERROR [PB_Youtube_Click] [" & ex.Message & "]", False, "", False)
			Update_Status("", False)
		End Try
	End Sub

	Private Sub PB_Rotate_Videos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Rotate_Videos.Click
		Rotate_Video_Gallery()
	End Sub

#End Region

#Region " DB state "

	''' <summary>
	''' Returns False and warns the user while a save is in progress; callers abandon their edit
	''' when it returns False.
	''' </summary>
	Private Function CheckDBState() As Boolean
		' check if DB is saving
		If PRV_DB_Saving Then
			my_MsgBox("Currently the database is being saved. Please wait until the operation is completed!", MessageBoxIcon.Exclamation, False)
			Return False
		End If
		Return True
	End Function

#End Region

#Region " Overview "

	''' <summary>
	''' Opens the overview form only when a series name is selected, then fills its title and text
	''' and loads the series poster into it.
	''' </summary>
	Private Sub PB_Series_Overview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Series_Overview.Click
		If PRV_SelectedSeries_Name = "" Then
			' articolo non presente
		Else

			Form_Overview.Show()
			Form_Overview.Text = " " & PRV_SelectedSeries_Name & " - overview"
			Form_Overview.TB_Overview.Text = PRV_SelectedSeries_Overview
			Show_Image(Form_Overview.PB_Poster, TVDB_PATH_Images_Season, PRV_SelectedSeries_Poster, TVDB_Mirror & TVDB_Images, PB_DWL_Posters, PB_NOT_Seasons, False, Nothing, False, 0, 0, False)

		End If
	End Sub

#End Region

#Region " Search "

	''' <summary>
	''' Any active highlight filter is removed first, so the new search starts without it.
	''' </summary>
	Private Sub PB_Search_Highlight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Search_Highlight.Click
		If Me.FILTER_Highlight Then
			' removing filter
			remove_Highlight()
		End If

		' now searching...
		search_Series()
	End Sub

#End Region

End Class
