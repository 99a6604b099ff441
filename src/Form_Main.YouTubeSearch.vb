' Searches YouTube for videos about a TV series and shows them as a row of clickable thumbnails on
' the main form. Find_YouTube_Video first loads scraping markers into the shared
' TVDB_YouTube_Parser, taking them from a downloaded settings page or else from built-in defaults.
' It then reads up to three result pages for the given name, and for the localized name when that
' differs, and keeps titles that match the search words. It builds one PictureBox for each entry
' whose thumbnail loads, with "reference|title" in its Tag. Show_YouTube_Video splits that Tag on
' click to play the video, and Set_Tooltip adds a title tip that is disposed with its box.
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Runtime.InteropServices

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Find You Tube Video"

    ''' <summary>
    ''' Runs on the UI thread and calls Application.DoEvents so the label and cursor repaint during
    ''' the blocking downloads. The two optional flags pick the search suffix and the title rules;
    ''' when both are True, opening wins because it is tested first.
    ''' </summary>
    Private Sub Find_YouTube_Video _
                            (ByVal my_SeriesID As String, _
                             ByVal my_SeriesName As String, _
                             Optional ByVal my_OnlyOpening As Boolean = False, _
                             Optional ByVal my_OnlyBloopers As Boolean = False)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        '----------------

        Dim my_Error As Exception

        Dim my_PictureBox As PictureBox
        Dim my_Value As String
        Dim my_Theme As Boolean
        Dim my_Opening As Boolean
        Dim my_I As Integer

        ' YOUTUBE PARSER
        Try
            ' Markers are fetched at most once per run: YT_Initialized becomes True only when a
            ' query URL was parsed. A failed or empty download leaves it False, so this call uses
            ' the defaults below and the next call tries the download again.
            If TVDB_YouTube_Parser.YT_Initialized = False Then
                Dim my_Parser As String = ""
                my_Parser = WEB_Get(TVDB_VideoUPD, False, False, False, False, True, False, "")
                If IsNothing(my_Parser) = False Then
                    TVDB_YouTube_Parser.YT_queryurl = Parse_Page_Data(my_Parser, "#youtube.parser.queryurl:|#", False, False, False, True)
                    TVDB_YouTube_Parser.YT_startdata = Parse_Page_Data(my_Parser, "#youtube.parser.startdata:|#", False, False, False, True)
                    TVDB_YouTube_Parser.YT_enddata = Parse_Page_Data(my_Parser, "#youtube.parser.enddata:|#", False, False, False, True)
                    TVDB_YouTube_Parser.YT_enddata_check = Parse_Page_Data(my_Parser, "#youtube.parser.enddata.check:|#", False, False, False, True)
                    TVDB_YouTube_Parser.YT_videourl = Parse_Page_Data(my_Parser, "#youtube.parser.videourl:|#", False, False, False, True)
                    TVDB_YouTube_Parser.YT_videotitle = Parse_Page_Data(my_Parser, "#youtube.parser.videotitle:|#", False, False, False, True)
                    If TVDB_YouTube_Parser.YT_queryurl <> "" Then
                        TVDB_YouTube_Parser.YT_Initialized = True
                    End If
                End If
            End If
        Catch ex As Exception
            Update_LOG("ERROR [Find_YouTube_Video.parser]: parser data not found, using default", False, "", False)
            TVDB_YouTube_Parser.YT_Initialized = False
        End Try

        If TVDB_YouTube_Parser.YT_Initialized = False Then

            ' Built-in markers, used whenever the downloaded set was missing or had no query URL;
            ' they overwrite any partial values parsed above.
            TVDB_YouTube_Parser.YT_queryurl = _
                "http://www.youtube.com/results?search_query=%SEARCH%%PAGE%#"
            TVDB_YouTube_Parser.YT_startdata = _
                "<ol id=""search-results"""
            TVDB_YouTube_Parser.YT_enddata = _
                "yt-grid-box playlist"
            TVDB_YouTube_Parser.YT_enddata_check = _
                "href"
            TVDB_YouTube_Parser.YT_videourl = _
                "<div class=""yt-lockup-content"">|data-sessionlink=""|href=""/watch?v=|"""
            TVDB_YouTube_Parser.YT_videotitle = _
                ">|</a>"

        End If

        Try
            ' Disposing each old thumbnail also takes it out of the panel.
            While Panel_YouTube_Opening_Video.Controls.Count > 0 : Panel_YouTube_Opening_Video.Controls(0).Dispose() : End While
            Panel_YouTube_Opening.Visible = True
            PB_Close_YT_Video.Visible = False

            Dim my_Type As String = "related video"
            If my_OnlyOpening = True Then
                my_Type = "opening theme"
            ElseIf my_OnlyBloopers = True Then
                my_Type = "bloopers video"
            End If

            Label_YouTube_Opening.Text = _
                    "Searching " & my_Type & " of this series on YouTube... please wait..."
            Application.DoEvents()

            Dim my_SearchName As String = my_SeriesName
            Dim my_LocalName As String = ""

            ' For a non-English language the series page title gives the localized name, which
            ' drives a second search pass; if it can't be read, my_LocalName falls back to the
            ' given name and the second pass is skipped.
            If TVDB_Language.ToUpper <> "EN" Then
                my_Value = WEB_Get("http://www.thetvdb.com/?tab=series&id=" & my_SeriesID, False, False, False, False, False, False, "")
                If IsNothing(my_Value) = False Then
                    my_LocalName = Parse_Page_Data(my_Value, "<title>|: Series Info<", False, False, False, True)
                End If
            End If

            If my_LocalName = "" Then my_LocalName = my_SearchName

            Dim my_Other_Videos As New ArrayList
            Dim my_Video_Entry As String = ""
            Dim my_Opening_Item As String = ""
            Dim my_Theme_Item As String = ""

            my_Opening = False
            my_Theme = False

            ' SEARCHES

            For my_Item As Integer = 1 To 2
                ' Pass 1 searches the given name; pass 2 runs only when the localized name differs
                ' ignoring case, and then replaces my_SearchName, so both the URL and the word
                ' filter use the localized words.
                If my_Item = 1 Or (my_Item = 2 And my_SearchName.ToUpper <> my_LocalName.ToUpper) Then

                    If my_Item = 2 Then
                        my_SearchName = my_LocalName
                    End If

                    ' Splitting on single spaces means repeated spaces give empty words, which
                    ' rarely satisfy the whole-word test below and so can fail the all-words
                    ' check.
                    Dim my_SearchList As String() = Split(my_SearchName, " ")
                    Dim my_SearchType As String = ""
                    Dim my_SearchUrl As String = ""
                    Dim my_SearchPage As String = ""
                    Dim my_Seen_URLs As Hashtable

                    If my_OnlyOpening = True Then
                        my_SearchType = "+opening"
                    ElseIf my_OnlyBloopers = True Then
                        my_SearchType = "+bloopers"
                    End If

                    ' Duplicate detection is per pass: the table is recreated here, so a video
                    ' returned for both the given and the localized name is listed twice.
                    my_Seen_URLs = New Hashtable

                    For my_Page As Integer = 1 To 3
                        ' Example: name "Doctor Who", opening search, page 2, default query URL
                        ' gives ...search_query=Doctor+Who+opening&page=2#.
                        my_SearchUrl = TVDB_YouTube_Parser.YT_queryurl.Replace( _
                            "%SEARCH%", my_SearchName.Replace(" ", "+") & my_SearchType).Replace( _
                            "%PAGE%", "&page=" & my_Page)
                        my_SearchPage = WEB_Get(my_SearchUrl, False, False, False, False, False, False, "")
                        If IsNothing(my_SearchPage) = False Then

                            Dim my_VideoURL As String = ""
                            Dim my_VideoTitle As String = ""

                            ' SEARCH DATA START
                            Parse_Page_Data(my_SearchPage, TVDB_YouTube_Parser.YT_startdata, True, False, False, True)

                            ' Reads entries until no video URL is parsed, the program is exiting,
                            ' or the end test holds. That test needs the end marker present and
                            ' placed before the first check marker; IndexOf gives -1 for a missing
                            ' check marker, so a page without one never ends the loop that way.
                            Do
                                If PRG_Exit Then
                                    ' Returning here skips the cursor, wait-panel and AutoScroll
                                    ' reset at the end of the method.
                                    Exit Sub
                                End If

                                ' SEARCH VIDEO
                                my_VideoURL = Parse_Page_Data(my_SearchPage, TVDB_YouTube_Parser.YT_videourl, True, False, False, True)
                                If my_VideoURL = "" Then Exit Do

                                ' Each URL is judged once per pass; it is recorded below even when
                                ' its title matches no search word.
                                If my_Seen_URLs.Contains(my_VideoURL) = False Then

                                    ' SEARCH VIDEO TITLE
                                    my_VideoTitle = Trim(Parse_Page_Data(my_SearchPage, TVDB_YouTube_Parser.YT_videotitle, True, False, False, True))
                                    If my_VideoTitle <> "" Then
                                        ' Line breaks, the three listed HTML entities and bold
                                        ' tags are stripped so the title compares word by word and
                                        ' reads cleanly as a tooltip.
                                        my_VideoTitle = my_VideoTitle.Replace(vbCr, "").Replace(vbLf, "")
                                        my_VideoTitle = my_VideoTitle.Replace("&quot;", """").Replace("&amp;", "&").Replace("&#39;", "'")
                                        my_VideoTitle = my_VideoTitle.Replace("<b>", "").Replace("</b>", "")
                                        my_VideoTitle = Trim(my_VideoTitle)
                                    End If

                                    ' SEARCH FILTERING
                                    Dim my_Matched_Words As Integer = 0
                                    For Each my_Word As String In my_SearchList
                                        ' A word counts only as a whole word: at the start
                                        ' followed by a space, at the end after a space, or
                                        ' space-padded inside. Example: "Lost" matches "Lost
                                        ' Opening" but not a title that is just "Lost" or
                                        ' "Lostprophets".
                                        If my_VideoTitle.ToUpper.StartsWith(my_Word.ToUpper & " ") Or _
                                            my_VideoTitle.ToUpper.EndsWith(" " & my_Word.ToUpper) Or _
                                            InStr(my_VideoTitle.ToUpper, " " & my_Word.ToUpper & " ") > 0 Then
                                            my_Matched_Words = my_Matched_Words + 1
                                        End If
                                    Next

                                    ' VIDEO VALIDATION
                                    If my_Matched_Words = my_SearchList.Length And my_OnlyOpening = True Then
                                        If (InStr(my_VideoTitle.ToUpper, "OPENING") > 0 Or _
                                            InStr(my_VideoTitle.ToUpper, "INTRO") > 0) And my_Opening = False Then
                                            my_Opening_Item = my_VideoURL & "|" & my_VideoTitle
                                            my_Opening = True
                                        ElseIf InStr(my_VideoTitle.ToUpper, "THEME") > 0 And my_Theme = False Then
                                            my_Theme_Item = my_VideoURL & "|" & my_VideoTitle
                                            my_Theme = True
                                        Else
                                            my_Other_Videos.Add(my_VideoURL & "|" & my_VideoTitle)
                                        End If
                                    ElseIf my_Matched_Words > 0 Then
                                        my_Other_Videos.Add(my_VideoURL & "|" & my_VideoTitle)
                                    End If
                                    my_Seen_URLs.Add(my_VideoURL, my_VideoURL)
                                End If

                            Loop Until my_SearchPage.IndexOf(TVDB_YouTube_Parser.YT_enddata) > -1 AndAlso _
                                        my_SearchPage.IndexOf(TVDB_YouTube_Parser.YT_enddata) < _
                                        my_SearchPage.IndexOf(TVDB_YouTube_Parser.YT_enddata_check)

                            ' SEARCH DATA END

                        End If
                    Next
                End If
            Next

            Dim my_Video_Array As New ArrayList

            ' Final order: the chosen opening, then the theme, then all other matches in the order
            ' found.
            If my_Opening = True Then my_Video_Array.Add(my_Opening_Item)
            If my_Theme = True Then my_Video_Array.Add(my_Theme_Item)

            For Each my_Video_List_Item In my_Other_Videos
                my_Video_Array.Add(my_Video_List_Item)
            Next

            Panel_YouTube_Opening_Video.AutoScroll = False
            ' my_I is the slot of the last kept thumbnail, so -1 means none yet.
            my_I = -1

            If my_Video_Array.Count > 0 Then
                For Each my_Video_Entry In my_Video_Array
                    ' The count shown is thumbnails kept so far, so the first entry reads (0/N).
                    Show_Wait_Panel("Downloading thumbnails (" & my_I + 1 & "/" & my_Video_Array.Count & ")")
                    Dim my_Array() As String = Split(my_Video_Entry, "|")

                    If PRG_Exit Then
                        Exit Sub
                    End If
                    Application.DoEvents()

                    my_I = my_I + 1

                    my_PictureBox = New PictureBox
                    my_PictureBox.BorderStyle = BorderStyle.FixedSingle
                    my_PictureBox.Cursor = Cursors.Hand
                    my_PictureBox.Size = New System.Drawing.Size(66, 50)
                    my_PictureBox.SizeMode = PictureBoxSizeMode.StretchImage
                    ' Boxes sit 70 pixels apart (66 wide plus a 4 pixel gap): slots 0, 1, 2 land
                    ' at x = 2, 72, 142.
                    my_PictureBox.Location = New Point(2 + (66 * my_I) + (my_I * 4), 1)
                    my_PictureBox.SendToBack()

                    Show_Youtube_Image(my_PictureBox, my_Array(0), False)
                    ' An empty Tag after Show_Youtube_Image counts as a failed thumbnail: the box
                    ' is not added, and my_I steps back so the next entry takes its slot without a
                    ' gap. Kept boxes get the whole entry as Tag for Show_YouTube_Video.
                    If my_PictureBox.Tag <> "" Then
                        my_PictureBox.Tag = my_Video_Entry
                        Set_Tooltip(my_PictureBox, my_Array(1))
                        AddHandler my_PictureBox.MouseClick, AddressOf Show_YouTube_Video
                        Panel_YouTube_Opening_Video.Controls.Add(my_PictureBox)
                    Else
                        my_I = my_I - 1
                    End If
                Next

                Label_YouTube_Opening.Text = "These are the most related video found on YouTube (search keywords: " & my_SeriesName
                Label_Video_Series.Text = my_SeriesName

                If my_OnlyOpening = True Then
                    Label_YouTube_Opening.Text = Label_YouTube_Opening.Text & " opening) - click to view:"
                    Label_Video_Series.Text = Label_Video_Series.Text & " - opening theme"
                ElseIf my_OnlyBloopers = True Then
                    Label_YouTube_Opening.Text = Label_YouTube_Opening.Text & " bloopers) - click to view:"
                Else
                    Label_YouTube_Opening.Text = Label_YouTube_Opening.Text & ") - click to view:"
                End If
            Else
                Label_YouTube_Opening.Text = "No video found on YouTube for this series"
            End If

        Catch my_Error
            ' Any error here is logged and reported; the cleanup below still runs, and thumbnails
            ' added before the error stay.
            Update_LOG("ERROR [Find_YouTube_Video()] [" & my_Error.Message & "]", True, "", False)
            Call GA_Report_ERR("Find_YouTube_Video [" & my_Error.Message & "]")
        End Try

        ' Runs after success or a caught error, but not after a PRG_Exit return.
        Panel_YouTube_Opening_Video.AutoScroll = True
        PB_Close_YT_Video.Visible = True
        Show_Wait_Panel("")
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Click handler for the thumbnails; sender.Tag holds "reference|title". Right and middle
    ''' clicks act only when DEV_Youtube is set; any other click plays the video in
    ''' WebBrowser_Video.
    ''' </summary>
    Private Sub Show_YouTube_Video(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim my_Value As String() = Split(sender.tag, "|")
            Dim my_Err2 As Exception

            Try

                ' SHOW IN CLIP-BOARD WHEN RIGHT CLICK

                If DEV_Youtube = True And e.Button = Windows.Forms.MouseButtons.Right Then
                    Dim my_Text As String = ""
                    Dim my_Result As String = ""
                    Dim my_Start As DateTime
                    ' Button_Find_YouTube_Video.Tag is read as two "|" fields, copied in swapped
                    ' order ahead of the video reference.
                    Dim my_SeriesTag As String() = Split(Button_Find_YouTube_Video.Tag, "|")

                    my_Text = my_SeriesTag(1) & "|" & my_SeriesTag(0) & "|" & my_Value(0)

                    my_Start = Now
                    Me.Cursor = Cursors.WaitCursor

                    ' The clipboard can be held by another process, so SetText is retried every
                    ' 250 ms until it succeeds or 10 seconds pass; the status label then shows (*)
                    ' for success or (---) for timeout.
                    While True

                        Try
                            Clipboard.Clear()
                            Clipboard.SetText(my_Text)
                            my_Result = "[" & my_SeriesTag(1) & "] (*)"
                            Exit While
                        Catch my_Err2
                            Threading.Thread.Sleep(250)
                            Application.DoEvents()
                        End Try

                        If my_Start.AddSeconds(10) < Now Then
                            my_Result = "[" & my_SeriesTag(1) & "] (---)"
                            Exit While
                        End If

                    End While

                    Label_Status.Text = my_Result

                    Me.Cursor = Cursors.Default
                    Exit Sub

                End If

                ' WATCH TRAILER IN BROWSER

                If DEV_Youtube = True And e.Button = Windows.Forms.MouseButtons.Middle Then
                    Process.Start( _
                        "http://www.youtube.com/watch?v=" & my_Value(0))
                    Exit Sub
                End If

            Catch my_Err2
                ' A failure in the developer actions is only logged, and the click then falls
                ' through to play the video.
                Update_LOG("ERROR [Show_YouTube_Video.copytoclip()] [" & my_Err2.Message & "]", False, "", False)
            End Try

            ' The browser template gets the escaped video reference and a fixed 558 by 347 size in
            ' place of its %VIDEO%, %WIDTH% and %EIGHT% placeholders.
            WebBrowser_Video.DocumentText = _
                TVDB_YouTube_Browser.Replace( _
                    "%VIDEO%", Uri.EscapeDataString(my_Value(0))).Replace( _
                    "%WIDTH%", "558").Replace( _
                    "%EIGHT%", "347")


            ' The series label switches from the series name to the clicked video's title.
            Label_Video_Series.Text = my_Value(1)

        Catch my_Err As Exception
            Update_LOG("ERROR [Show_YouTube_Video()] [" & my_Err.Message & "]", False, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Each control gets its own ToolTip; a ReshowDelay of 1 ms makes the next tip appear almost at
    ''' once when the pointer moves between thumbnails.
    ''' </summary>
    Private Sub Set_Tooltip(ByRef my_Object As Object, ByVal my_Msg As String)
        Dim my_ToolTip As New ToolTip
        my_ToolTip.ToolTipIcon = ToolTipIcon.None
        my_ToolTip.ShowAlways = False
        my_ToolTip.UseAnimation = True
        my_ToolTip.UseFading = True
        my_ToolTip.ReshowDelay = 1
        my_ToolTip.SetToolTip(my_Object, my_Msg)
        ' The ToolTip goes with its control.
        AddHandler CType(my_Object, Control).Disposed, Sub() my_ToolTip.Dispose()
    End Sub

#End Region

End Class
