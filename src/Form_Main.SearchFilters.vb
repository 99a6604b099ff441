' Provides the search, highlight and helper handlers of the main form. The tree filter paints
' matching second-level nodes gold and scrolls to the first match, and two list-view searches
' (video gallery and bloopers) do the same for list items. Shared fields keep the last query and
' the first match position, so pressing Enter again with the same text does nothing and clearing
' knows what to reset. Further handlers play a bloopers video from an HTML template, blink the
' status label, show a wait panel, and write videos whose image check fails to a text file. Others
' hand off to export, category removal, offline mode and stopping the IMDB work.
Imports System.IO
Imports System.Web.HttpUtility

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    'FILTER

    Private Sub TB_Filter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Filter.KeyUp

        ' FILTER_Last is stored trimmed but compared with the raw box text, so "lost " after
        ' "lost" counts as new text and runs the search again.
        If e.KeyCode = Keys.Enter And FILTER_Last <> TB_Filter.Text Then
            'filter text changed, search!
            If FILTER_Highlight Then
                'remove current highlights
                remove_Highlight()
            End If
            ' This must come after remove_Highlight, because remove_Highlight blanks FILTER_Last
            ' along with the stored match position.
            FILTER_Last = Trim(TB_Filter.Text)
            search_Series()
        End If

    End Sub

    ''' <summary>
    ''' Resets the first-match position to -1 so the next search_Series records a fresh one, and
    ''' blanks FILTER_Last so the next Enter always searches. Only second-level nodes (children of
    ''' each top node) are scanned, and only gold ones are set back to white. FILTER_Highlight and
    ''' FILTER_Text are left unchanged.
    ''' </summary>
    Private Sub remove_Highlight()

        Try

            Dim mi1, mi2 As Integer

            ' -1 means no match recorded yet; search_Series relies on this to keep only the first
            ' hit.
            FILTER_PosCat = -1
            FILTER_PosName = -1
            FILTER_Last = ""
            For mi1 = 0 To TreeView_TV.Nodes.Count - 1
                For mi2 = 0 To TreeView_TV.Nodes(mi1).Nodes.Count - 1
                    If TreeView_TV.Nodes(mi1).Nodes(mi2).BackColor = Color.Gold Then
                        TreeView_TV.Nodes(mi1).Nodes(mi2).BackColor = Color.White
                    End If
                Next
            Next

        Catch ex As Exception
            Update_LOG("ERROR [remove_Highlight] [" & ex.Message & "]", False, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Matches are case-insensitive substrings of child node text. Each match is painted gold, and
    ''' the tree ends scrolled to the first match in tree order.
    ''' </summary>
    Private Sub search_Series()

        Try

            ' Guard order: database state first, then a busy tree or program load, then an empty
            ' tree, each leaving with nothing highlighted.
            If CheckDBState() = False Then
                Exit Sub
            End If

            If PRV_TreeRefreshing Or PRG_Loading Then
                show_Loading_Msg()
                Exit Sub
            End If

            If TreeView_TV.Nodes.Count = 0 Then
                my_MsgBox("The database is empty! Add a tv series :)", MessageBoxIcon.Exclamation, False)
                Exit Sub
            End If

            ' Set before any match is known, so even after "not found" the next changed Enter
            ' calls remove_Highlight.
            FILTER_Highlight = True

            Dim mi1, mi2 As Integer

            TB_Filter.Text = Trim(TB_Filter.Text)
            ' A box cleared after an earlier successful filter becomes a clear request instead of
            ' a search.
            If TB_Filter.Text = "" And FILTER_Text <> "" Then
                PB_Filter_Clear_Click(Nothing, Nothing)
                Exit Sub
            End If

            Dim my_Found As Boolean = False
            For mi1 = 0 To TreeView_TV.Nodes.Count - 1
                For mi2 = 0 To TreeView_TV.Nodes(mi1).Nodes.Count - 1
                    ' InStr is 1-based and returns 0 when absent. Upper-casing both sides makes
                    ' "bad" match "Breaking Bad", since "BAD" is found at position 10 of "BREAKING
                    ' BAD".
                    If InStr(TreeView_TV.Nodes(mi1).Nodes(mi2).Text.ToUpper, TB_Filter.Text.ToUpper) > 0 Then

                        ' Only the first match scrolls the view; later matches just expand their
                        ' top node so they can be seen without moving away.
                        If my_Found = False Then
                            TreeView_TV.Nodes(mi1).Nodes(mi2).EnsureVisible()
                        Else
                            TreeView_TV.Nodes(mi1).Expand()
                        End If

                        TreeView_TV.Nodes(mi1).Nodes(mi2).BackColor = Color.Gold
                        ' Remembers the query that produced highlights; the empty-box check above
                        ' depends on it.
                        FILTER_Text = TB_Filter.Text

                        ' Keeps only the first match, relying on the -1 reset done by
                        ' remove_Highlight.
                        If FILTER_PosCat = -1 Then
                            FILTER_PosCat = mi1
                            FILTER_PosName = mi2
                        End If

                        my_Found = True

                    End If
                Next
            Next

            If Not my_Found Then
                my_MsgBox("Series not found!", MessageBoxIcon.Exclamation, False)
                Exit Sub
            End If

            ' Scrolls back to the first match, since the expansions above may have moved the view.
            TreeView_TV.Nodes(FILTER_PosCat).Nodes(FILTER_PosName).EnsureVisible()

        Catch ex As Exception
            Update_LOG("ERROR [search_Series] [" & ex.Message & "]", False, "", False)
            GA_Report_ERR("search_Series [" & ex.Message & "]")
        End Try

    End Sub

    ''' <summary>
    ''' Also called directly by search_Series with Nothing arguments, so it must not use sender or
    ''' e.
    ''' </summary>
    Private Sub PB_Filter_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Filter_Clear.Click

        If CheckDBState() = False Then
            Exit Sub
        End If

        If PRV_TreeRefreshing Or PRG_Loading Then
            show_Loading_Msg()
            Exit Sub
        End If

        remove_Highlight()

    End Sub

    ''' <summary>
    ''' Resets only gold items to white, leaving other back colours as they are.
    ''' </summary>
    Private Sub remove_ListView_Highlight(ByRef my_ListView As ListView)

        Try

            Dim mi1 As Integer
            For mi1 = 0 To my_ListView.Items.Count - 1
                If my_ListView.Items(mi1).BackColor = Color.Gold Then
                    my_ListView.Items(mi1).BackColor = Color.White
                End If
            Next

        Catch ex As Exception
            Update_LOG("ERROR [remove_ListView_Highlight] [" & ex.Message & "]", False, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Searches both gallery lists with one query, highlighting every matching item and scrolling
    ''' each list toward its first match.
    ''' </summary>
    Private Sub PB_Video_Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Video_Search.Click

        Try

            If PRG_Loading Then
                show_Loading_Msg()
                Exit Sub
            End If

            ' Compares the untrimmed box text with the trimmed stored query, as the tree filter
            ' does.
            If FILTER_VG_Last = TB_Video_Search.Text Then
                Exit Sub
            End If

            remove_ListView_Highlight(ListView_VGallery_Anime)
            remove_ListView_Highlight(ListView_VGallery_TVSeries)

            TB_Video_Search.Text = TB_Video_Search.Text.Trim
            ' Resets both first-match positions to -1 so each loop below records only its first
            ' hit.
            FILTER_VG_Highlight = False
            FILTER_VG_Anime_Pos = -1
            FILTER_VG_Series_Pos = -1
            FILTER_VG_Last = TB_Video_Search.Text

            Dim mi1 As Integer
            Dim my_Found_Anime, my_Found_Series As Boolean
            my_Found_Anime = False : my_Found_Series = False

            ' With an empty query both loops are skipped, so a blank search only clears highlights
            ' and shows no message.
            If ListView_VGallery_Anime.Items.Count > 0 And FILTER_VG_Last <> "" Then

                For mi1 = 0 To ListView_VGallery_Anime.Items.Count - 1
                    If InStr(ListView_VGallery_Anime.Items(mi1).Text.ToUpper, FILTER_VG_Last.ToUpper) > 0 Then

                        If FILTER_VG_Anime_Pos = -1 Then
                            FILTER_VG_Anime_Pos = mi1
                        End If

                        ListView_VGallery_Anime.Items(mi1).BackColor = Color.Gold
                        my_Found_Anime = True

                    End If
                Next

            End If

            ' Scrolls to the top first, then brings a later item into view so the match lands with
            ' items after it. With a match at 12 in 30 items, 12 > 8 and 17 < 30, so item 17 is
            ' shown. With a match at 3, item 3 itself is shown. Scroll errors are ignored.
            If my_Found_Anime Then
                Try
                    ListView_VGallery_Anime.Items(0).EnsureVisible()
                    If FILTER_VG_Anime_Pos > 8 And FILTER_VG_Anime_Pos + 5 < ListView_VGallery_Anime.Items.Count Then
                        ListView_VGallery_Anime.Items(FILTER_VG_Anime_Pos + 5).EnsureVisible()
                    Else
                        ListView_VGallery_Anime.Items(FILTER_VG_Anime_Pos).EnsureVisible()
                    End If
                Catch : End Try
            End If


            If ListView_VGallery_TVSeries.Items.Count > 0 And FILTER_VG_Last <> "" Then

                For mi1 = 0 To ListView_VGallery_TVSeries.Items.Count - 1
                    If InStr(ListView_VGallery_TVSeries.Items(mi1).Text.ToUpper, FILTER_VG_Last.ToUpper) > 0 Then

                        If FILTER_VG_Series_Pos = -1 Then
                            FILTER_VG_Series_Pos = mi1
                        End If

                        ListView_VGallery_TVSeries.Items(mi1).BackColor = Color.Gold
                        my_Found_Series = True

                    End If
                Next

            End If


            If my_Found_Series Then
                Try
                    ListView_VGallery_TVSeries.Items(0).EnsureVisible()
                    ' Same scrolling rule as the anime list, but with a threshold of 9 instead of
                    ' 8.
                    If FILTER_VG_Series_Pos > 9 And FILTER_VG_Series_Pos + 5 < ListView_VGallery_TVSeries.Items.Count Then
                        ListView_VGallery_TVSeries.Items(FILTER_VG_Series_Pos + 5).EnsureVisible()
                    Else
                        ListView_VGallery_TVSeries.Items(FILTER_VG_Series_Pos).EnsureVisible()
                    End If
                Catch : End Try
            End If

            If Not my_Found_Anime And Not my_Found_Series And FILTER_VG_Last <> "" Then
                my_MsgBox("Video not found!", MessageBoxIcon.Exclamation, False)
            End If

        Catch ex As Exception
            Update_LOG("ERROR [PB_Video_Search_Click] [" & ex.Message & "]", False, "", False)
        End Try

    End Sub

    Private Sub TB_Video_Search_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Video_Search.KeyUp

        If e.KeyCode = Keys.Enter Then
            'search video
            PB_Video_Search_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub PB_Rotate_Bloopers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Rotate_Bloopers.Click
        Rotate_Video_Bloopers()
    End Sub

    ''' <summary>
    ''' Same search-and-highlight flow as the gallery search, applied to the single bloopers list.
    ''' </summary>
    Private Sub PB_Bloopers_Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Bloopers_Search.Click

        Try

            If PRG_Loading Then
                show_Loading_Msg()
                Exit Sub
            End If

            If FILTER_Bloopers_Last = TB_Bloopers_Search.Text Then
                Exit Sub
            End If

            remove_ListView_Highlight(ListView_Bloopers)

            TB_Bloopers_Search.Text = TB_Bloopers_Search.Text.Trim
            FILTER_Bloopers_Highlight = False
            FILTER_Bloopers_Pos = -1
            FILTER_Bloopers_Last = TB_Bloopers_Search.Text

            Dim mi1 As Integer
            Dim my_Found As Boolean
            my_Found = False

            If ListView_Bloopers.Items.Count > 0 And FILTER_Bloopers_Last <> "" Then

                For mi1 = 0 To ListView_Bloopers.Items.Count - 1
                    If InStr(ListView_Bloopers.Items(mi1).Text.ToUpper, FILTER_Bloopers_Last.ToUpper) > 0 Then

                        If FILTER_Bloopers_Pos = -1 Then
                            FILTER_Bloopers_Pos = mi1
                        End If

                        ListView_Bloopers.Items(mi1).BackColor = Color.Gold
                        my_Found = True

                    End If
                Next

            End If

            If my_Found Then
                Try
                    ListView_Bloopers.Items(0).EnsureVisible()
                    ' No lower threshold here: a match at 0 in a list of 10 items shows item 5.
                    If FILTER_Bloopers_Pos + 5 < ListView_Bloopers.Items.Count Then
                        ListView_Bloopers.Items(FILTER_Bloopers_Pos + 5).EnsureVisible()
                    Else
                        ListView_Bloopers.Items(FILTER_Bloopers_Pos).EnsureVisible()
                    End If
                Catch : End Try
            End If

            If Not my_Found And FILTER_Bloopers_Last <> "" Then
                my_MsgBox("Video not found!", MessageBoxIcon.Exclamation, False)
            End If

        Catch ex As Exception
            Update_LOG("ERROR [PB_Bloopers_Search_Click] [" & ex.Message & "]", False, "", False)
        End Try

    End Sub

    Private Sub TB_Bloopers_Search_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Bloopers_Search.KeyUp

        If e.KeyCode = Keys.Enter Then
            'search video
            PB_Bloopers_Search_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Handles both the picture boxes and list selection. Late binding reads the first selected
    ''' item's Tag for the list; for a picture box that call throws, and the control's own Tag is
    ''' used instead. When neither gives text, for example when a selection is cleared, nothing
    ''' loads.
    ''' </summary>
    Private Sub PB_Bloopers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        PB_Bloopers_1.Click, PB_Bloopers_2.Click, PB_Bloopers_3.Click, _
        PB_Bloopers_4.Click, PB_Bloopers_5.Click, PB_Bloopers_6.Click, _
        ListView_Bloopers.SelectedIndexChanged

        Try

            Dim t_Video As String = ""
            Try
                'selectedindexchanged
                t_Video = sender.selecteditems(0).tag
            Catch
                t_Video = ""
            End Try

            If t_Video = "" Then
                Try
                    'click
                    t_Video = sender.tag
                Catch
                    t_Video = ""
                End Try
            End If

            If t_Video <> "" Then
                Update_Status("Loading video, please wait...", False)
                ' Fills the %VIDEO%, %WIDTH% and %EIGHT% placeholders of the template and assigns
                ' it as the browser's HTML, giving a 387 by 250 player.
                WebBrowser_Bloopers.DocumentText = TVDB_YouTube_Browser.Replace("%VIDEO%", t_Video).Replace("%WIDTH%", "387").Replace("%EIGHT%", "250")
                Update_Status("", False)
            End If

        Catch ex As Exception
            Update_LOG("ERROR [PB_Bloopers_Click] [" & ex.Message & "]", False, "", False)
            Update_Status("", False)
        End Try

    End Sub

    ''' <summary>
    ''' Blinks the status label: white lasts 500 ms and red lasts 2000 ms. The timer is disabled
    ''' around the interval change so the new interval counts from this tick. Any status image is
    ''' removed.
    ''' </summary>
    Private Sub Timer_Alert_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Alert.Tick

        Timer_Alert.Enabled = False

        Label_Status.Image = Nothing
        If Label_Status.BackColor = Color.Red Then
            Label_Status.BackColor = Color.White
            Timer_Alert.Interval = 500
        Else
            Label_Status.BackColor = Color.Red
            Timer_Alert.Interval = 2000
        End If

        Timer_Alert.Enabled = True

    End Sub

    Private Sub PB_ExportDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_ExportDB.Click, Label_ExportDB.Click

        If PRG_Loading Then
            show_Loading_Msg()
            Exit Sub
        End If

        Form_Export.Show()

    End Sub

    ''' <summary>
    ''' An empty or omitted message hides the panel. DoEvents lets it repaint before the caller
    ''' continues its work on the UI thread.
    ''' </summary>
    Public Sub Show_Wait_Panel(Optional ByVal my_Msg As String = "")

        If my_Msg = "" Then
            Panel_Wait.Visible = False
        Else
            Label_Wait.Text = my_Msg
            Panel_Wait.Visible = True
        End If

        Application.DoEvents()

    End Sub

    Private Sub Label_VideoGallery_Disclaimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_VideoGallery_Disclaimer.Click
        'check not working video
        If Not DEV_Youtube Then Exit Sub

        ' Checks the video gallery list with name lookup turned on; this runs only when
        ' DEV_Youtube is set.
        check_YoutubeVideo_status(PB_Youtube_1, PRB_DB_VideoGallery, True)
    End Sub

    Private Sub Label_Bloopers_Disclaimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Bloopers_Disclaimer.Click
        'check not working video
        If Not DEV_Youtube Then Exit Sub

        check_YoutubeVideo_status(PB_Bloopers_1, PRB_DB_BloopersGallery, True)
    End Sub

    Private Sub check_YoutubeVideo_status(ByRef my_PictureBox As PictureBox, ByVal my_VideoArray As ArrayList, Optional ByVal my_SearchID As Boolean = False)

        Dim t_VideoID As String = ""
        Dim t_Count As Integer = 0
        Dim t_VideoHT As Hashtable

        Dim my_file As StreamWriter
        If my_PictureBox Is PB_Youtube_1 Then
            'video gallery
            t_VideoHT = PRV_DB_VideoHT
            my_file = New StreamWriter(DAT_Path & "videolistcheck.txt", False)
        Else
            'bloopers gallery
            t_VideoHT = PRV_DB_VideoBloopersHT
            my_file = New StreamWriter(DAT_Path & "videolistcheck_bloopers.txt", False)
            my_file.WriteLine("<bloopers>")
        End If

        For Each t_VideoID In my_VideoArray
            t_Count += 1
            ' Progress shows the current count and the total, for example "checking [3][40]".
            Update_Status("checking [" & t_Count & "][" & my_VideoArray.Count & "]", False)

            If Show_Youtube_Image(my_PictureBox, t_VideoID, True) = False Then

                'get the original Name
                Dim t_Name As String = ""
                ' Reverse lookup: hashtable values are IDs and keys are names. The first entry
                ' found wins, and Hashtable order is not defined. A key "Show|2" becomes "Show",
                ' because InStr gives 5 and Left takes 4 characters.
                If my_SearchID Then
                    'search for name and id
                    For Each t_item In t_VideoHT
                        If t_item.value = t_VideoID Then
                            t_Name = t_item.key
                            If t_Name.Contains("|") Then
                                t_Name = Microsoft.VisualBasic.Left(t_Name, InStr(t_Name, "|") - 1)
                            End If
                            Exit For
                        End If
                    Next
                End If

                my_file.WriteLine("<yt>" & t_VideoID & "</yt><id>" & t_Name & "</id><title>@reload@</title>")

            End If
        Next

        ' The file is closed only here, after the loop ends.
        my_file.Close()

    End Sub

    Private Sub Button_Remove_Category_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Remove_Category.Click

        If CB_Category.Text = "" Then
            my_MsgBox("Select a category to remove", MessageBoxIcon.Exclamation, False)
            Exit Sub
        End If

        ' Asks for confirmation first; only a Yes answer reaches the save call.
        If my_MsgBox("Remove category '" & CB_Category.Text & "' ?", MessageBoxIcon.Question, True) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The removal is passed to DB_Categories_SaveXML with these two flags.
        DB_Categories_SaveXML(False, True)

    End Sub

    Private Sub show_Offline_Msg()
        ' The red message it refers to is Label_Offline, whose click calls Offline_Mode(False).
        my_MsgBox("Free TvDB is working in offline mode due to a network error." & vbNewLine & vbNewLine & _
               "To return online click on the red message (above the icons).", MessageBoxIcon.Exclamation, False)
    End Sub

    Private Sub Label_Offline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Offline.Click
        Offline_Mode(False)
    End Sub

    Private Sub Button_IMDB_Stop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_IMDB_Stop.Click
        ' Sets the shared IMDB stop flag. The button is disabled so it cannot be pressed twice,
        ' and DoEvents repaints it at once.
        PRV_IMDB_Stop = True
        Button_IMDB_Stop.Enabled = False
        Application.DoEvents()
    End Sub

End Class
