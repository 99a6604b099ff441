' Searches an online series catalogue by name and fills ListView_SearchSeries with the matches.
' The search term is either one name typed into TB_SearchSeries or each folder name under a chosen
' directory. PB_GetData_Click and PB_ScanDir_Click both reset PRV_SearchData and the list, then
' call searchTVSeries, which appends one row per distinct id and language and stores that row's
' overview in PRV_SearchData. ListView_SearchSeries_Click later rebuilds the same "id-language"
' key from the selected row to show that overview and the banner. Add_SeriesToDB separately copies
' the seasons found in a series' local episode XML into PRV_DB_Series and saves the database only
' when a row was written.
Imports System.IO
Imports System.Threading
Imports Free_TvDB.Module_MyFunctions

Partial Public Class Form_Main

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overview text of each listed result, keyed by series id, a hyphen and the language code (for
    ''' example "12345-en"). It is replaced with a new table at the start of every typed search and
    ''' every directory scan.
    ''' </summary>
    Private PRV_SearchData As System.Collections.Hashtable

#Region " Control Events "

    ''' <summary>
    ''' Clicking either the picture box or its label turns each folder name below the chosen
    ''' directory into a search term and queries each distinct term once. The list ends up holding
    ''' the combined results of all those queries.
    ''' </summary>
    Private Sub PB_ScanDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_ScanDir.Click, Label_ScanDir.Click
        Dim my_Dir As String
        Dim my_Dirs() As String
        Dim my_SearchedDir As Hashtable
        Dim ii As Integer

        Try
            If PRG_Loading Then
                show_Loading_Msg()
                Exit Sub
            End If
            If PRG_OFFLINE_Mode Then
                show_Offline_Msg()
                Exit Sub
            End If

            ' Cancelling the folder dialog leaves the current list and PRV_SearchData untouched,
            ' because everything below runs only after OK.
            If FolderBrowserDialog_TV.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TabControl_Tv.SelectedTab = TabPage_AddSeries
                PRV_SearchData = New Hashtable
                ' searchTVSeries appends rows and never clears the list, so the scan must start
                ' from an empty list.
                While ListView_SearchSeries.Items.Count <> 0
                    ListView_SearchSeries.Items(0).Remove()
                End While

                my_Dir = FolderBrowserDialog_TV.SelectedPath
                my_SearchedDir = New Hashtable
                If Directory.Exists(my_Dir) Then
                    ' AllDirectories returns every nested folder, not only direct children, so
                    ' nested folders are searched under their own cleaned names too. With no
                    ' subfolder at all, the selected folder's own name is the single search term.
                    my_Dirs = Directory.GetDirectories(my_Dir, "*.*", SearchOption.AllDirectories)
                    If my_Dirs.Length = 0 Then
                        ReDim my_Dirs(0)
                        my_Dirs(0) = Path.GetFileName(my_Dir)
                    End If

                    ' Answering No stops here before any query is sent, leaving the list empty.
                    If my_MsgBox("Total directories found: " & my_Dirs.Length & vbCrLf & vbCrLf & "Are you sure do you want to continue?", MessageBoxIcon.Information, True) = DialogResult.No Then Exit Sub

                    Show_Wait_Panel("Reading directories")
                    ' my_Dir is reused as the loop variable, so from here on it no longer holds
                    ' the selected path.
                    For Each my_Dir In my_Dirs
                        ' A trailing backslash is removed first so that the last path segment is
                        ' not empty. Mono lists folders with "/", which counts as "\" here.
                        my_Dir = my_Dir.Replace("/", "\")
                        If my_Dir.EndsWith("\") Then my_Dir = Strings.Left(my_Dir, my_Dir.Length - 1)
                        If InStr(my_Dir, "\") > 0 Then my_Dir = Mid(my_Dir, InStrRev(my_Dir, "\") + 1)

                        ' Dots and underscores become spaces, so "Some.Show.S02" becomes "Some
                        ' Show S02". The season patterns below need that leading space to match.
                        my_Dir = my_Dir.Replace(".", " ").Replace("_", " ")

                        ' Season markers are stripped from 20 down to 0 so that longer numbers go
                        ' first. For "Show S12", ii=12 removes " S12" and leaves "Show"; ascending
                        ' order would let ii=1 remove " S1" first and leave "Show2". A padded "
                        ' S05" is removed by the " S0" & ii form at ii=5.
                        For ii = 20 To 0 Step -1
                            my_Dir = my_Dir.Replace(" S" & ii, "").Replace(" s" & ii, "").Replace(" S0" & ii, "").Replace(" s0" & ii, "")
                        Next

                        ' my_SearchedDir keeps each cleaned name once, so folders "Show S01" and
                        ' "Show S02" cause a single query for "Show". The return value of
                        ' searchTVSeries is ignored here, so a failed query only shows up as
                        ' missing rows.
                        If Not my_SearchedDir.ContainsKey(my_Dir) Then
                            Update_Status(my_Dir & ": " & TVNET_MsgDirSearch, False)
                            searchTVSeries(my_Dir)
                            ' my_Pause(2) runs after every query, spacing out requests while many
                            ' folders are processed.
                            my_Pause(2)
                            my_SearchedDir.Add(my_Dir, my_Dir)
                        End If
                    Next

                    Show_Wait_Panel("")
                    Update_Status("", False)
                    ' Rows are counted only after all queries, so this message appears only when
                    ' no folder produced any match.
                    If ListView_SearchSeries.Items.Count = 0 Then
                        my_MsgBox("No series found! Make sure the directory name respect the real series name (without season number or other special chars)", MessageBoxIcon.Exclamation, False)
                    End If
                Else
                    my_MsgBox("Directory not found!", MessageBoxIcon.Exclamation, False)
                End If
            End If
        Catch ex As Exception
            ' Any error during the scan is logged and reported, and the wait panel is hidden so
            ' the form is not left covered.
            Update_LOG("ERROR [PB_ScanDir_Click] [" & ex.Message & "]", False, "", False)
            GA_Report_ERR("PB_ScanDir_Click [" & ex.Message & "]")
            Show_Wait_Panel("")
        End Try
    End Sub

    ''' <summary>
    ''' Enter searches unless the previous Enter already gave a "no series found" result. Any other
    ''' key, such as an edit to the text, clears PRV_AlreadySearched so that the next Enter searches
    ''' again.
    ''' </summary>
    Private Sub TB_SearchSeries_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TB_SearchSeries.KeyUp

        If e.KeyCode = Keys.Enter And TB_SearchSeries.Text <> "" Then
            If Not PRV_AlreadySearched Then PB_GetData_Click(Nothing, Nothing)
        Else
            PRV_AlreadySearched = False
        End If

    End Sub

    Private Sub TB_SearchSeries_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_SearchSeries.MouseUp
        ' Releasing the right mouse button also clears PRV_AlreadySearched, so the next Enter
        ' searches again even with no key pressed in between.
        If e.Button = Windows.Forms.MouseButtons.Right Then PRV_AlreadySearched = False
    End Sub

    Private Sub PB_GetData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_GetData.Click, Button_GetData.Click
        Dim my_Return As String

        Try
            If PRG_Loading Then
                show_Loading_Msg()
                Exit Sub
            End If
            If PRG_OFFLINE_Mode Then
                show_Offline_Msg()
                Exit Sub
            End If

            ' The trimmed text is written back so the box shows exactly the term that is sent.
            TB_SearchSeries.Text = Trim(TB_SearchSeries.Text)
            If TB_SearchSeries.Text = "" Then
                my_MsgBox("Insert a series to search!", MessageBoxIcon.Exclamation, False)
                Exit Sub
            End If

            Update_Status(TVNET_MsgSearch, False)
            ListView_SearchSeries.Items.Clear()
            ' The list and PRV_SearchData are reset together, so an earlier search's overviews
            ' cannot be shown for new rows.
            PRV_SearchData = New Hashtable

            my_Return = searchTVSeries(TB_SearchSeries.Text)

            ' When searchTVSeries completes, "-" means no row with a series id came back, "" means
            ' at least one row was listed, and "E" means no dataset was received. Only "-" sets
            ' PRV_AlreadySearched, which makes KeyUp skip further Enter presses until the text
            ' changes.
            If my_Return = "-" Then
                If TVDB_Language = "en" Then
                    my_MsgBox("No series found, please refine your search.", MessageBoxIcon.Exclamation, False)
                Else
                    my_MsgBox("No series found, please refine your search." & vbCrLf & vbCrLf & "If you have inserted the series name in your local language, try to search it using the English title." & vbCrLf & vbCrLf & "If series data are available also in your language, them will be shown in the result box.", MessageBoxIcon.Exclamation, False)
                End If

                PRV_AlreadySearched = True
            End If
            ' "E" shows the server-down status; any other result clears the status line.
            If my_Return = "E" Then
                Update_Status(MSG_ServerDown, True)
            Else
                Update_Status("", False)
            End If

        Catch ex As Exception
            Update_LOG("ERROR [PB_GetData_Click] [" & ex.Message & "]", True, "", False)
        Finally
            ' Finally restores the cursor on every exit path, including the early Exit Sub
            ' branches.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Queries the catalogue for one name and appends each new result to ListView_SearchSeries
    ''' without clearing it first, so each caller decides whether results accumulate.
    ''' </summary>
    Private Function searchTVSeries(ByVal my_SeriesName As String) As String
        Dim my_Return As String
        Dim my_ItmImg As String
        Dim my_ItmID As String
        Dim my_ItmName As String
        Dim my_ItmFirstAired As String
        Dim my_ItmOverview As String
        Dim my_VideoMark As String
        Dim my_Lang As String
        Dim V_DS As DataSet
        Dim my_Item As System.Windows.Forms.ListViewItem

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The download placeholder is shown, and DoEvents lets the form repaint before the
            ' blocking web request.
            PB_SearchBanner.Image = PB_DWL_Banners.Image
            TB_SearchOverview.Text = ""
            Application.DoEvents()

            ' The name is URL-escaped before it replaces <search> in the query template, so spaces
            ' or "&" cannot break the query string. <language> receives the current TVDB_Language.
            V_DS = WEB_GetDS(TVDB_Mirror & TVDB_QuerySeries.Replace("<search>", Uri.EscapeDataString(my_SeriesName)).Replace("<language>", TVDB_Language), False)

            ' "-" stays the result unless a row with a non-empty id is met below.
            my_Return = "-"
            my_ItmImg = ""
            my_ItmName = ""
            my_ItmFirstAired = ""
            my_VideoMark = ""
            my_ItmID = ""
            my_Lang = ""
            my_ItmOverview = ""

            ' A Nothing dataset yields "E", while a dataset without tables keeps "-".
            If Not V_DS Is Nothing Then
                If V_DS.Tables.Count > 0 Then

                    For Each my_DataRow As DataRow In V_DS.Tables("Series").Rows
                        ' Each column is read in its own Try, so a row missing a field is still
                        ' listed with an empty value. A missing language column falls back to "en"
                        ' instead, so the key always has a language part.
                        Try
                            my_ItmID = Read_DSItem(my_DataRow.Item("seriesid"), "")
                        Catch
                            my_ItmID = ""
                        End Try

                        Try
                            my_ItmOverview = Read_DSItem(my_DataRow.Item("Overview"), "")
                        Catch
                            my_ItmOverview = ""
                        End Try

                        Try
                            my_Lang = Read_DSItem(my_DataRow.Item("language"), "")
                        Catch
                            my_Lang = "en"
                        End Try

                        ' Rows without an id are skipped and do not change the result.
                        If my_ItmID <> "" Then
                            my_Return = ""
                            my_VideoMark = ""

                            ' elimino i duplicati mantenenedo solo la prima occorrenza
                            If Not PRV_SearchData.ContainsKey(my_ItmID & "-" & my_Lang) Then
                                ' Because the key joins id and language, one series returned in
                                ' two languages gives two rows, such as "12345-en" and "12345-it".
                                ' A repeated id in the same language keeps only its first overview
                                ' and row.
                                PRV_SearchData.Add(my_ItmID & "-" & my_Lang, my_ItmOverview)

                                my_Item = New Windows.Forms.ListViewItem
                                my_Item.Text = my_ItmID

                                Try
                                    my_ItmImg = Read_DSItem(my_DataRow.Item("banner"), "")
                                Catch
                                    my_ItmImg = ""
                                End Try

                                Try
                                    my_ItmName = Read_DSItem(my_DataRow.Item("SeriesName"), "")
                                Catch
                                    my_ItmName = ""
                                End Try

                                Try
                                    my_ItmFirstAired = Read_DSItem(my_DataRow.Item("FirstAired"), "")
                                Catch
                                    my_ItmFirstAired = ""
                                End Try

                                ' With DEBUG_DEV set, a series whose id, or id plus "-1", is
                                ' already in PRV_DB_VideoHT gets " (*)" after its name.
                                ' my_VideoMark is reset for every row above, so the mark never
                                ' carries over to the next row.
                                If DEBUG_DEV Then
                                    If PRV_DB_VideoHT.ContainsKey(my_ItmID) Or PRV_DB_VideoHT.ContainsKey(my_ItmID & "-1") Then my_VideoMark = " (*)"
                                End If

                                ' ListView_SearchSeries_Click relies on this row layout: Text
                                ' holds the id and Tag the banner path. SubItems(1) holds the
                                ' readable language with the raw code in its Tag, SubItems(2) the
                                ' name and SubItems(3) the first-aired value.
                                my_Item.Tag = my_ItmImg
                                my_Item.SubItems.Add(Convert_Language(my_Lang))
                                my_Item.SubItems.Add(my_ItmName & my_VideoMark)
                                my_Item.SubItems.Add(my_ItmFirstAired)
                                my_Item.SubItems(1).Tag = my_Lang

                                ListView_SearchSeries.Items.Add(my_Item)
                            End If
                            ' DoEvents per row keeps the form responsive while large result sets
                            ' are added, but it also lets other events run in the middle of this
                            ' loop.
                            Application.DoEvents()
                        End If
                    Next
                End If
            Else
                my_Return = "E"
            End If

            ' Cursor, banner and status are reset here and again in the Catch, so both exits leave
            ' the form in the same state.
            Me.Cursor = Cursors.Default
            PB_SearchBanner.Image = Nothing
            Update_Status("", False)
            searchTVSeries = my_Return

        Catch ex As Exception
            Update_LOG("ERROR [searchTVSeries(" & my_SeriesName & ")] [" & ex.Message & "]", True, "", False)
            GA_Report_ERR("searchTVSeries [" & ex.Message & "]")
            Me.Cursor = Cursors.Default
            PB_SearchBanner.Image = Nothing
            Update_Status("", False)
            searchTVSeries = False
        End Try
    End Function

    Private Sub ListView_SearchSeries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListView_SearchSeries.Click
        Dim my_SelectedItems As ListView.SelectedListViewItemCollection
        Dim my_StatusText As String
        Dim my_ClipText As String
        Dim my_TimeStart As Date

        Try
            my_SelectedItems = ListView_SearchSeries.SelectedItems

            my_StatusText = ""
            ' With nothing selected there is nothing to show, and this check keeps every (0) index
            ' below valid.
            If my_SelectedItems.Count = 0 Then Exit Sub

            ' With DEV_Youtube set, clipboard text containing ".be/" is cut to the part after it
            ' and rebuilt as "name|id|rest". For example, text ending ".be/abc" with the row
            ' "Show" and id 12345 becomes "Show|12345|abc".
            If DEV_Youtube Then
                my_ClipText = Clipboard.GetText
                my_TimeStart = Now()

                ' Youtube ID here
                If InStr(my_ClipText, ".be/") > 0 Then
                    my_ClipText = Mid(my_ClipText, InStr(my_ClipText, ".be/") + 4)

                    my_ClipText = my_SelectedItems(0).SubItems(2).Text & "|" & my_SelectedItems(0).Text & "|" & my_ClipText

                    Me.Cursor = Cursors.WaitCursor

                    ' Setting the clipboard can throw, so each attempt is retried every 250 ms.
                    ' Once more than 10 seconds have passed since the clipboard was read, the loop
                    ' gives up, and the status shows "(---)" instead of "(*)".
                    While True
                        Try
                            Clipboard.Clear()
                            Clipboard.SetText(my_ClipText)
                            my_StatusText = "[" & my_SelectedItems(0).SubItems(2).Text & "] (*)"
                            Exit While
                        Catch ex As Exception
                            Thread.Sleep(250)
                            Application.DoEvents()
                        End Try

                        If my_TimeStart.AddSeconds(10) < Now() Then
                            my_StatusText = "[" & my_SelectedItems(0).SubItems(2).Text & "] (---)"
                            Exit While
                        End If
                    End While

                    ' " (DUP)" is added when the selected id, or id plus "-1", is already in
                    ' PRV_DB_VideoHT, the same test as the DEBUG_DEV mark in searchTVSeries.
                    If PRV_DB_VideoHT.ContainsKey(my_SelectedItems(0).Text) Or PRV_DB_VideoHT.ContainsKey(my_SelectedItems(0).Text & "-1") Then my_StatusText &= " (DUP)"

                End If
                Me.Cursor = Cursors.Default
            End If

            ' The key is rebuilt from the id in Text and the language code in SubItems(1).Tag, the
            ' same "id-language" form used when the row was added.
            If PRV_SearchData.Contains(my_SelectedItems(0).Text & "-" & my_SelectedItems(0).SubItems(1).Tag) Then
                TB_SearchOverview.Text = PRV_SearchData(my_SelectedItems(0).Text & "-" & my_SelectedItems(0).SubItems(1).Tag)
            Else
                TB_SearchOverview.Text = ""
            End If

            ' A non-empty banner path is loaded through Show_Image. Otherwise the not-available
            ' image is shown and the Tag is cleared.
            If my_SelectedItems(0).Tag <> "" Then
                Show_Image(PB_SearchBanner, TVDB_PATH_Images_Graphical, my_SelectedItems(0).Tag, TVDB_Mirror & TVDB_Images, PB_DWL_Banners, PB_NOT_Banners, False, PBAR_SearchBanner, False, 0, 0, False)
            Else
                PB_SearchBanner.Image = PB_NOT_Banners.Image
                PB_SearchBanner.Tag = ""
            End If

            ' The status line changes only when the clipboard branch produced text.
            If my_StatusText <> "" Then Update_Status(my_StatusText, False)

        Catch ex As Exception
            Update_LOG("ERROR [ListView_SearchSeries_Click] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub


    ''' <summary>
    ''' Writes season rows for series my_ID from its local episode XML into PRV_DB_Series. An empty
    ''' my_Season writes every season, otherwise only the first matching season is written. It
    ''' returns False when the XML file is missing or the user declines, and True only when a row
    ''' was written.
    ''' </summary>
    Private Function Add_SeriesToDB(ByVal my_ID As String, Optional ByVal my_Season As String = "", Optional ByVal my_Category As String = "") As Boolean
        Dim my_Found As Boolean
        Dim my_Seasons As Hashtable
        Dim my_SeasonNumber As String
        Dim my_SW_Found, my_Added As Boolean
        Dim my_Prev_Season As String
        Dim my_MaxEpisode As Integer
        Dim my_DB_Season As String
        Dim ii, my_Index As Integer
        Dim my_DB_Series As Class_XMLDB
        Dim my_MyWatch, my_MyLocation, my_MyCategory, my_MyLastUpdate As String

        my_Prev_Season = ""
        my_SeasonNumber = ""
        my_Seasons = New Hashtable
        my_Found = False
        my_SW_Found = False
        my_Added = False

        ' Each date part is padded to two digits: Right("0" & 3, 2) gives "03", and Right("0" &
        ' 12, 2) takes "12" from "012".
        my_MyLastUpdate = Now.Year & "-" & Strings.Right("0" & Now.Month, 2) & "-" & Strings.Right("0" & Now.Day, 2)

        If Not File.Exists(TVDB_PATH_Series & my_ID & ".xml") Then Return False

        my_DB_Series = New Class_XMLDB(TVDB_PATH_Series & my_ID & ".xml")
        ' When the Episode table cannot be opened, the user may still add the series. It is then
        ' stored as season "0" in a single loop pass.
        If Not my_DB_Series.DB_Open("Episode", "") Then
            If my_MsgBox("No data available for this series. Do you want to add it to the database?", MessageBoxIcon.Information, True) = DialogResult.No Then Exit Function
            my_Season = "0"
            my_MaxEpisode = 0
        Else
            my_MaxEpisode = my_DB_Series.RS_Data.Length - 1
        End If

        my_DB_Series.DB_Open("Episode", "")

        ' my_MaxEpisode is the last row index, so the loop visits every episode row, or runs once
        ' in the no-data case.
        For ii = 0 To my_MaxEpisode

            If my_DB_Series.RS_Data Is Nothing Then
                my_SeasonNumber = "0"
            Else
                my_SeasonNumber = Read_DSItem(my_DB_Series.RS_Data(ii).Item("SeasonNumber"), "")
            End If

            ' Every season number seen, including an empty one, is recorded for the cleanup after
            ' the loop.
            If Not my_Seasons.ContainsKey(my_SeasonNumber) Then my_Seasons.Add(my_SeasonNumber, my_SeasonNumber)
            my_Found = False
            If my_Season = "" Then
                ' With no season requested, a row is handled when its season is non-empty and
                ' differs from the previous row's. Seasons 1,1,2,2 match at the first and third
                ' rows. A season that reappears after another is handled again, and the
                ' delete-then-add below rewrites its single row.
                If Not my_SeasonNumber = "" And Not my_SeasonNumber = my_Prev_Season Then
                    my_Found = True
                End If
            ElseIf (my_Season = my_SeasonNumber) Then
                my_Found = True
                my_SW_Found = True
            End If


            ' A requested-season match sets my_SW_Found, which ends the loop after this pass and
            ' skips the cleanup below.
            If my_Found Then
                my_Added = True

                ' get value for removal
                my_MyWatch = ""
                my_MyLocation = ""
                my_MyCategory = ""
                ' Watched, location and category are carried over only when exactly one existing
                ' row matches; with no match or several matches they start empty.
                If PRV_DB_Series.RS_Search("id='" & my_ID & "' and season='" & my_SeasonNumber & "'") Then
                    If PRV_DB_Series.RS_SearchResult.Length = 1 Then
                        my_MyWatch = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("watched"), "")
                        my_MyLocation = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("location"), "")
                        my_MyCategory = Read_DSItem(PRV_DB_Series.RS_SearchResult(0).Item("category"), "")
                    End If
                End If

                ' A passed category overrides the stored one, and "TV Series" is used when neither
                ' exists.
                If my_Category <> "" Then my_MyCategory = my_Category
                If my_MyCategory = "" Then my_MyCategory = "TV Series"

                ' Deleting before adding keeps at most one row per id and season, however often
                ' this runs.
                PRV_DB_Series.RS_Delete("id='" & my_ID & "' and season='" & my_SeasonNumber & "'")

                PRV_DB_Series.RS_AddNew()
                PRV_DB_Series.RS_NewDataRow.Item("id") = my_ID
                PRV_DB_Series.RS_NewDataRow.Item("season") = my_SeasonNumber
                PRV_DB_Series.RS_NewDataRow.Item("category") = my_MyCategory
                PRV_DB_Series.RS_NewDataRow.Item("watched") = my_MyWatch
                PRV_DB_Series.RS_NewDataRow.Item("location") = my_MyLocation
                PRV_DB_Series.RS_NewDataRow.Item("lastupd") = my_MyLastUpdate
                ' Each new row is saved at once, before the next season is processed.
                PRV_DB_Series.RS_Save()
            End If

            ' --- loop management
            If my_SW_Found Then Exit For
            my_Prev_Season = my_SeasonNumber
        Next

        ' if there are seasons in the database that are not in the xml series data, remove them
        my_Index = 0
        ' Rows for this id whose season is not in my_Seasons are deleted.
        ' After one season was found the loop ended early and my_Seasons is incomplete, so none is deleted.
        If Not my_SW_Found AndAlso PRV_DB_Series.RS_Search("id='" & my_ID & "'") Then
            For my_Index = 0 To PRV_DB_Series.RS_SearchResult.Length - 1
                my_DB_Season = Read_DSItem(PRV_DB_Series.RS_SearchResult(my_Index).Item("season"), "")
                If Not my_Seasons.ContainsKey(my_DB_Season) Then PRV_DB_Series.RS_Delete("id='" & my_ID & "' and season='" & my_DB_Season & "'")
            Next
        End If

        ' DB_SaveXML runs only when at least one season row was added in the loop.
        If my_Added Then DB_SaveXML(False)
        Add_SeriesToDB = my_Added

    End Function


#End Region

End Class
