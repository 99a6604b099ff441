' Handles tab changes on the TV details tab control and fills whichever page was chosen: IMDB
' images, cast pictures, the episode list, posters, fanart or the opening-theme video. Each branch
' first works from one series ID. That ID comes from TB_Series_Name.Tag, or else from the first
' "\"-separated part of the selected tree node's Tag. PRG_Busy is set for the whole handler and
' cleared before every Exit Sub and at the end. The video branch stores "seriesID|name" in
' Button_Find_YouTube_Video.Tag, and both YouTube buttons read it back, so those buttons only work
' after that branch has run.
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form


    Private Sub TabControl_Tv_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControl_Tv.SelectedIndexChanged

        Dim my_Col As Integer
        Dim my_Row As Integer
        Dim Tag_Series As String = ""

        ' Every Exit Sub below clears this flag first. The Catch blocks fall through to the final
        ' reset.
        PRG_Busy = True

        Try

            ' A non-empty Tag on the name box wins. Otherwise a node Tag such as "12345\2" gives
            ' "12345".
            If TB_Series_Name.Tag = "" Then
                Dim DT_Node() As String = Split(TreeView_TV.SelectedNode.Tag, "\")
                Tag_Series = DT_Node(0)
            Else
                Tag_Series = TB_Series_Name.Tag
            End If

        Catch ex As Exception
            ' Reached when no tree node is selected, because SelectedNode is Nothing. An empty ID
            ' makes each branch show its "select a series" state.
            Tag_Series = ""
        End Try


        If TabControl_Tv.SelectedTab Is TabPage_IMDB_Images Then

            If Tag_Series = "" Then

                ' VB treats a nonzero Integer count as True. The first control is removed on each
                ' pass until the panel is empty.
                While Panel_IMDB_Images.Controls.Count

                    Panel_IMDB_Images.Controls.Remove(Panel_IMDB_Images.Controls(0))
                    Application.DoEvents()

                End While

                Label_IMDB_Images.Visible = True
                Label_IMDB_Images.Text = "Select a series to view images!"
                PRG_Busy = False

                Exit Sub
            End If

            ' A non-empty TB_Series_Aired.Tag is used directly as the IMDB ID. Otherwise IMDB_ID
            ' is read from the first row of the "Series" table in the series XML file.
            If TB_Series_Aired.Tag = "" Then

                If System.IO.File.Exists(TVDB_PATH_Series & Tag_Series & ".xml") Then

                    Dim XMLDB_S As New Class_XMLDB(TVDB_PATH_Series & Tag_Series & ".xml")
                    XMLDB_S.DB_Open("Series", "")

                    PRV_IMDB_ID = Read_DSItem(XMLDB_S.RS_Data(0)("IMDB_ID"), "")

                    XMLDB_S = Nothing
                Else
                    ' DB XML file not present.
                    Label_IMDB_Images.Visible = True
                    Label_IMDB_Images.Text = "DB XML not found!"
                    PRG_Busy = False
                    Exit Sub
                End If
            Else
                PRV_IMDB_ID = TB_Series_Aired.Tag
            End If

            ' PRV_IMDB_NewID holds the last ID handed to Timer_IMDB. Selecting the tab again for
            ' the same series does not re-arm the timer.
            If PRV_IMDB_NewID <> PRV_IMDB_ID Then

                PRV_IMDB_NewID = PRV_IMDB_ID

                Timer_IMDB.Enabled = True

            End If

        ElseIf TabControl_Tv.SelectedTab Is TabPage_Cast Then

            Try

                ' Cache key is the series ID, "-", then the episode text. If it matches the
                ' panel's Tag and the panel already holds pictures, the grid is kept as is.
                Dim Actors_Tag As String = Tag_Series & "-" & TB_Series_Episode.Text

                If Panel_Cast.Tag = Actors_Tag And Panel_Cast.Controls.Count > 0 Then
                    ' same as before.
                    ' do nothing
                Else
                    While Panel_Cast.Controls.Count
                        ' Dispose also takes the box out of the panel.
                        Panel_Cast.Controls(0).Dispose()
                        Application.DoEvents()
                    End While

                    ' The key is stored before the empty-series check, so an empty selection still
                    ' records "-" plus the episode text.
                    Panel_Cast.Tag = Actors_Tag

                    If Tag_Series = "" Then
                        ' No selection
                        PRG_Busy = False
                        Exit Sub
                    End If


                    ' ListView_Cast is rebuilt from the series "Actors" field only when no episode
                    ' is shown. Otherwise the list is used as it already stands.
                    If TB_Series_Episode.Text = "" Then
                        ' only series selected 
                        ' Ignore the episode field
                        Dim XMLDB_S As New Class_XMLDB(TVDB_PATH_Series & Tag_Series & ".xml")
                        XMLDB_S.DB_Open("Series", "")

                        Generate_ListViewCast(Tag_Series, Read_DSItem(XMLDB_S.RS_Data(0)("Actors"), ""))
                    End If

                    ' Starts at -1 so the first increment places the first picture in column 0.
                    ' my_Row starts at its VB default of 0.
                    my_Col = -1

                    ' Scrolling is turned off while pictures are added and turned back on once the
                    ' loop ends.
                    Panel_Cast.AutoScroll = False

                    Label_Cast_Image.Visible = True
                    Show_Wait_Panel("Downloading images")

                    For P = 0 To ListView_Cast.Items.Count - 1

                        ' Right("00" & n, 2) pads the counters to two digits, for example 7
                        ' becomes "07".
                        Label_Cast_Image.Text = "Downloading images [" & Strings.Right("00" & P + 1, 2) & "] / [" & Strings.Right("00" & ListView_Cast.Items.Count, 2) & "]"
                        Application.DoEvents()

                        ' The item Name is passed to Show_Image as the image name. Items with an
                        ' empty Name are skipped and use no grid cell.
                        Dim S_Image As String = ListView_Cast.Items(P).Name

                        If S_Image <> "" Then

                            my_Col = my_Col + 1
                            ' The grid is six columns wide (0 to 5). The seventh picture wraps to
                            ' column 0 of the next row.
                            If my_Col > 5 Then
                                my_Col = 0
                                my_Row = my_Row + 1
                            End If

                            Dim PB As New PictureBox
                            ' Each cell is 83 by 124 with a 2-pixel gap, plus a 2-pixel margin.
                            ' For column 2, row 1: x = 166 + 2 + 4 = 172 and y = 124 + 2 + 2 =
                            ' 128.
                            PB.Location = New Point(((my_Col * 83) + 2 + (my_Col * 2)), ((my_Row * 124) + 2 + (my_Row * 2)))
                            PB.Size = New Size(83, 124)
                            PB.BorderStyle = BorderStyle.FixedSingle
                            PB.SizeMode = PictureBoxSizeMode.StretchImage
                            PB.Cursor = Cursors.Hand
                            PB.SendToBack()

                            Panel_Cast.Controls.Add(PB)

                            Application.DoEvents()

                            ' The click handler is attached only when Show_Image returns True.
                            If Show_Image(PB, TVDB_PATH_Images_Actor, S_Image, TVDB_Mirror & TVDB_Images, PB_DWL_Posters, PB_Blank_Actor, False, PBAR_Cast, False, 0, 0, False) Then
                                AddHandler PB.MouseClick, AddressOf PB_Cast_Actor_Click
                            End If

                            Application.DoEvents()

                        End If

                    Next

                    Show_Wait_Panel("")
                    Label_Cast_Image.Visible = False
                    Panel_Cast.AutoScroll = True
                    Panel_Cast.Refresh()

                End If

            Catch ex As Exception
                ' The error is logged and reported. Execution then continues to the final PRG_Busy
                ' reset.
                Update_LOG("ERROR [TabControl_Tv_SelectedIndexChanged(TabPage_Cast)] [" & ex.Message & "]", False, "", False)
                GA_Report_ERR("TabControl_Tv_SelectedIndexChanged(TabPage_Cast) [" & ex.Message & "]")
            End Try

        ElseIf TabControl_Tv.SelectedTab Is TabPage_Episodes Then

            If Tag_Series = "" Then
                WebBrowser_Episodes.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#F0F8FF;'><br><p style='font-size:18px; font-family:Arial; text-align:center;'>Select a series!</p></body>"
            Else

                If TreeView_TV.SelectedNode Is Nothing Then
                Else

                    Dim S_Series As String = ""
                    Dim S_Season As String = ""

                    ' PRV_SelectedSeries and PRV_SelectedSeason override the tree node. Otherwise
                    ' the season is taken only when the node Tag has exactly two parts, so a
                    ' series-only node passes an empty season.
                    If PRV_SelectedSeries = "" Then
                        Dim DT_Node() As String = Split(TreeView_TV.SelectedNode.Tag, "\")
                        S_Series = DT_Node(0)
                        If DT_Node.Length = 2 Then
                            S_Season = DT_Node(1)
                        End If
                    Else
                        S_Series = PRV_SelectedSeries
                        S_Season = PRV_SelectedSeason
                    End If

                    generate_EpisodesPage(S_Series, S_Season)

                End If

            End If

        ElseIf TabControl_Tv.SelectedTab Is TabPage_Posters Then

            ' Selecting the posters page empties and hides the six fanart boxes before posters are
            ' loaded. The fanart branch below does the reverse.
            PB_Fanart_1.Image = Nothing
            PB_Fanart_1.Visible = False
            PB_Fanart_2.Image = Nothing
            PB_Fanart_2.Visible = False
            PB_Fanart_3.Image = Nothing
            PB_Fanart_3.Visible = False
            PB_Fanart_4.Image = Nothing
            PB_Fanart_4.Visible = False
            PB_Fanart_5.Image = Nothing
            PB_Fanart_5.Visible = False
            PB_Fanart_6.Image = Nothing
            PB_Fanart_6.Visible = False

            Show_Posters(Tag_Series)

        ElseIf TabControl_Tv.SelectedTab Is TabPage_Fanart Then

            PB_Posters_1.Image = Nothing
            PB_Posters_1.Visible = False
            PB_Posters_2.Image = Nothing
            PB_Posters_2.Visible = False
            PB_Posters_3.Image = Nothing
            PB_Posters_3.Visible = False
            PB_Posters_4.Image = Nothing
            PB_Posters_4.Visible = False
            PB_Posters_5.Image = Nothing
            PB_Posters_5.Visible = False
            PB_Posters_6.Image = Nothing
            PB_Posters_6.Visible = False

            Show_Fanart(Tag_Series)

        ElseIf TabControl_Tv.SelectedTab Is TabPage_Video Then

            Try

                Label_Video_Series.Text = "Opening theme"
                Label_Video_URL.Text = "Opening theme video - YouTube URL: ----"
                Label_Video_URL.Tag = ""

                Panel_YouTube_Opening.Visible = False

                Button_Find_YouTube_Video.Enabled = False
                Button_Find_YouTube_Bloopers.Enabled = False

                If TreeView_TV.SelectedNode Is Nothing Then
                    WebBrowser_Video.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a series!</p></body>"
                Else

                    ' The Tag supplies the series ID and season. FullPath supplies the display
                    ' name.
                    Dim DT_Node() As String = Split(TreeView_TV.SelectedNode.Tag, "\")

                    Dim DT_1() As String = Split(TreeView_TV.SelectedNode.FullPath, "\")

                    ' A single-segment FullPath means a root node is selected. The video page then
                    ' asks for a series and stops.
                    If DT_1.Length = 1 Then
                        WebBrowser_Video.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a series!</p></body>"
                        PRG_Busy = False
                        Exit Sub
                    End If

                    Dim V_Season As String = ""
                    ' The series name is the second FullPath segment, the node just below the
                    ' root.
                    Dim V_Series As String = DT_1(1)
                    Dim V_ID As String = ""

                    If DT_Node.Length = 2 Then
                        V_Season = DT_Node(1)
                    Else
                        ' With no season in the node Tag, season "1" is assumed for the lookup.
                        V_Season = "1"
                    End If

                    Button_Find_YouTube_Video.Enabled = True
                    Button_Find_YouTube_Bloopers.Enabled = True

                    ' Stored as "ID|name" for the two YouTube button handlers to split.
                    Button_Find_YouTube_Video.Tag = Tag_Series & "|" & V_Series

                    ' Lookup order, for ID 12345 and season 3: "12345-3", then "12345", then
                    ' "12345-1". A hit on the bare ID clears V_Season so the label shows no
                    ' season.
                    If PRV_DB_VideoHT.ContainsKey(Tag_Series & "-" & V_Season) Then
                        V_ID = PRV_DB_VideoHT(Tag_Series & "-" & V_Season)
                    ElseIf PRV_DB_VideoHT.ContainsKey(Tag_Series) Then
                        V_ID = PRV_DB_VideoHT(Tag_Series)
                        V_Season = ""
                    End If

                    If V_ID = "" Then
                        If PRV_DB_VideoHT.ContainsKey(Tag_Series & "-1") Then
                            V_ID = PRV_DB_VideoHT(Tag_Series & "-1")
                        End If
                    End If

                    WebBrowser_Video.BringToFront()

                    If V_ID <> "" Then

                        Panel_YouTube_Opening.Visible = False
                        If V_Season = "" Then
                            Label_Video_Series.Text = V_Series & " - opening theme"
                        Else
                            Label_Video_Series.Text = V_Series & " (season " & V_Season & ") - opening theme"
                        End If
                        Label_Video_URL.Text = "Opening theme video - YouTube URL: http://youtu.be/" & V_ID
                        Label_Video_URL.Tag = "http://youtu.be/" & V_ID

                        ' The browser template's %VIDEO%, %WIDTH% and %EIGHT% placeholders are
                        ' filled with the video ID and a 558 by 347 player size.
                        WebBrowser_Video.DocumentText = TVDB_YouTube_Browser.Replace("%VIDEO%", V_ID).Replace("%WIDTH%", "558").Replace("%EIGHT%", "347")

                    Else

                        Label_Video_Series.Text = "no video available for " & V_Series
                        Label_Video_URL.Text = "Opening theme video - YouTube URL: ----"

                        ' The series name is UTF-8 encoded, Base64 encoded, then URL-escaped,
                        ' because Base64 can contain "+", "/" and "=".
                        WebBrowser_Stats.Navigate("http://www.tvstats.example/suggestvideo.aspx?id=" & Tag_Series & "&series=" & Uri.EscapeDataString(Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(V_Series))))

                        WebBrowser_Video.DocumentText = "<body style='margin: 0px 0px 0px 0px;' bgcolor='#D5E8F6'><div style='text-align:center; font-size:16px; font-family:Arial;' align='center'><br><br><br>The opening theme for this series is not present in the database.<br><br>The series ID has been recorded.<br>We'll try to find it on YouTube.<br><br>If available, it will be added within one/two weeks.<br><br><br>Now Free TvDB will try to find automatically the opening theme on YouTube.</div></body>"

                        ' Called with True as the third argument. Both button handlers pass False
                        ' there.
                        Find_YouTube_Video(Tag_Series, V_Series, True, False)

                    End If

                End If

            Catch ex As Exception
                Update_LOG("ERROR [TabControl_Tv_SelectedIndexChanged(TabPage_OpTheme)] [" & ex.Message & "]", False, "", False)
                GA_Report_ERR("TabControl_Tv_SelectedIndexChanged(TabPage_OpTheme) [" & ex.Message & "]")
            End Try

        End If

        PRG_Busy = False

    End Sub


    ''' <summary>
    ''' Hides the opening-theme panel. The branch above also hides it each time the video page is
    ''' selected.
    ''' </summary>
    Private Sub PB_Close_YT_Video_Click(sender As Object, e As System.EventArgs) Handles PB_Close_YT_Video.Click

        Panel_YouTube_Opening.Visible = False

    End Sub


    Private Sub Button_Find_YouTube_Video_Click(sender As Object, e As System.EventArgs) Handles Button_Find_YouTube_Video.Click

        Try
            ' The Tag is split on "|" into ID and name. If it was never set, DTA(1) is out of
            ' range and the Catch logs it.
            Dim DTA() As String = Split(Button_Find_YouTube_Video.Tag, "|")
            Find_YouTube_Video(DTA(0), DTA(1), False, False)
        Catch ex As Exception
            Update_LOG("ERROR [Button_Find_YouTube_Video_Click()] [" & ex.Message & "]", True, "", False)
        End Try

    End Sub

    Private Sub Button_Find_YouTube_Bloopers_Click(sender As Object, e As System.EventArgs) Handles Button_Find_YouTube_Bloopers.Click

        Try
            ' Reads the same Tag as the video button. The only difference is True as the last
            ' argument to Find_YouTube_Video.
            Dim DTA() As String = Split(Button_Find_YouTube_Video.Tag, "|")
            Find_YouTube_Video(DTA(0), DTA(1), False, True)
        Catch ex As Exception
            Update_LOG("ERROR [Button_Find_YouTube_Bloopers_Click()] [" & ex.Message & "]", True, "", False)
        End Try

    End Sub

End Class
