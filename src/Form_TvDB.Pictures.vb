' Shows TV-series artwork in the form's picture boxes, fetching a missing image from a remote base
' URL into a local folder and displaying a resized thumbnail whose full-size path is kept in the
' box's Tag. Poster tabs page through a series' poster records six at a time, and every filled
' slot is loaded through Show_Image. Mouse handlers open the full-size file from the clicked box's
' Tag, or record that box in DAT_ImageMenu_Picture and pop up an image menu. The tab-change
' handler works out the selected series, then fills the episodes page, the poster or fanart grid,
' or an embedded opening-theme video for the chosen tab.
Imports System
Imports System.IO
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Series whose poster page count was last computed; Show_Posters resets paging only when a
    ''' different ID arrives.
    ''' </summary>
    Private PRV_Posters_ID As String
    ''' <summary>
    ''' Current poster page, 1-based, clamped by Show_Posters to the range 1 to PRV_Posters_TPage.
    ''' </summary>
    Private PRV_Posters_CPage As Integer
    ''' <summary>
    ''' Total poster pages, the number of poster rows divided by six and rounded up.
    ''' </summary>
    Private PRV_Posters_TPage As Integer
    ''' <summary>
    ''' Passed to ShowOriginal_Image as the title when the actor picture is left-clicked.
    ''' </summary>
    Private PRV_Selected_Actor As String

#End Region 'Properties

#Region "Pictures"

    'user
    Public Sub Show_Image(ByRef my_PictureBox As PictureBox, ByVal my_ImagePath As String, ByVal my_ImageFileURL As String, ByVal my_ImageURL As String, ByRef my_DwlImage As PictureBox, Optional ByRef my_NotImage As PictureBox = Nothing, Optional ByVal my_HideImage As Boolean = False, Optional ByRef my_ProgressBar As ProgressBar = Nothing, Optional ByVal my_CreateThumb As Boolean = True)
        ' An empty relative URL means no image: the box is cleared and either hidden or given the
        ' placeholder, and nothing is read from disk.
        Try
            If my_ImageFileURL = "" Then
                my_PictureBox.Image = Nothing
                my_PictureBox.Tag = ""
                If my_HideImage = True Then
                    my_PictureBox.Visible = False
                Else
                    If my_NotImage Is Nothing = False Then my_PictureBox.Image = my_NotImage.Image
                End If
                Exit Sub
            Else
                my_PictureBox.Visible = True
            End If

            ' Only the part after the last slash names the local file, so "posters/123-1.jpg" is
            ' stored as "123-1.jpg" and its thumbnail as "tmb_123-1.jpg".
            Dim my_FileName As String = my_ImageFileURL.Substring(my_ImageFileURL.LastIndexOf("/") + 1)
            Dim my_ImagePath_Loc As String = ""


            If my_CreateThumb = True Then
                my_ImagePath_Loc = my_ImagePath & "tmb_" & my_FileName
            Else
                my_ImagePath_Loc = my_ImagePath & my_FileName
            End If

            ' Work is needed when either the displayed file or the full-size file is missing; when
            ' thumbnails are off both paths are the same file.
            If File.Exists(my_ImagePath_Loc) = False Or File.Exists(my_ImagePath & my_FileName) = False Then
                ' A full-size file already on disk only needs resizing, scaled to the box's
                ' MaximumSize when one is set, otherwise to its current size.
                If File.Exists(my_ImagePath & my_FileName) = True Then
                    If my_PictureBox.MaximumSize.Width() = 0 Then
                        Resize_Image(my_ImagePath & my_FileName, my_PictureBox.Width, my_PictureBox.Height)
                    Else
                        Resize_Image(my_ImagePath & my_FileName, my_PictureBox.MaximumSize.Width(), my_PictureBox.MaximumSize.Height)
                    End If
                Else
                    Update_Status("Downloading image [" & my_ImageFileURL & "]")
                    If my_DwlImage Is Nothing = False Then
                        my_PictureBox.Image = my_DwlImage.Image
                        ' Lets the download placeholder paint before the download call blocks the
                        ' UI thread.
                        Application.DoEvents()
                    End If

                    Dim my_MousePointer As Cursor = Me.Cursor
                    Me.Cursor = Cursors.WaitCursor
                    ' The full remote URL is the base URL followed by the relative path; the file
                    ' lands in my_ImagePath.
                    WEB_Download(my_ImageURL & my_ImageFileURL, my_ImagePath, True, my_ProgressBar, True, False)
                    Me.Cursor = my_MousePointer

                    my_PictureBox.Image = Nothing
                    If my_CreateThumb = True Then
                        If my_PictureBox.MaximumSize.Width() = 0 Then
                            Resize_Image(my_ImagePath & my_FileName, my_PictureBox.Width, my_PictureBox.Height)
                        Else
                            Resize_Image(my_ImagePath & my_FileName, my_PictureBox.MaximumSize.Width(), my_PictureBox.MaximumSize.Height)
                        End If

                    End If
                    Update_Status("")
                End If
            End If

            If File.Exists(my_ImagePath_Loc) = True Then
                Try
                    ' The box Tag always receives the full-size path, never the thumbnail, so a
                    ' left click opens the original.
                    my_PictureBox.Image = Read_Image(my_ImagePath_Loc, True)
                    my_PictureBox.Tag = my_ImagePath & my_FileName
                    Application.DoEvents()
                Catch ex As Exception
                    Update_LOG("ERROR [Show_Image][" & my_ImagePath_Loc & "]: " & ex.Message, False)
                    Try
                        ' Removing the unreadable full-size file makes the next call find it
                        ' missing and download it again.
                        File.Delete(my_ImagePath & my_FileName)
                    Catch ex1 As Exception
                        Update_LOG("ERROR [Show_Image.Delete][" & my_ImagePath_Loc & "]: " & ex1.Message, False)
                    End Try
                    my_PictureBox.Image = Nothing
                    my_PictureBox.Tag = ""
                End Try

            Else
                my_PictureBox.Image = Nothing
                my_PictureBox.Tag = ""
            End If

            ' After any failure the box ends up hidden when my_HideImage is set, otherwise showing
            ' the placeholder if one was passed.
            If my_PictureBox.Image Is Nothing = True And my_HideImage = True Then
                my_PictureBox.Visible = False
            ElseIf my_PictureBox.Image Is Nothing = True And Not my_NotImage Is Nothing Then
                my_PictureBox.Image = my_NotImage.Image
            End If

            'voir si miniature existe sinon la creer
            'afficher la miniature

            'ajouter tag en memoire de l image grand format associee

        Catch ex As Exception
            Update_LOG("ERROR [Show_Image] [" & ex.Message & "]", False)
        End Try
    End Sub

    ''' <summary>
    ''' Left click opens the stored full-size image; any other button records this box for the image
    ''' menu with the thumbnail-copy item hidden.
    ''' </summary>
    Private Sub PB_Cast_Actor_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Cast_Actor.Click
        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Cast_Actor.Tag(), PRV_Selected_Actor, False)
            Else
                DAT_ImageMenu_Picture = PB_Cast_Actor
                TSM_Copy_ImgTmb.Visible = False
                ' Context menus are opened 5 pixels up and left of the pointer.
                CMS_Images.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub PB_Series_Banner_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Series_Banner.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Series_Banner.Tag(), TB_Series_Name.Text, False)
            Else
                ' The image menu is offered only when a picture is shown and its Tag holds a
                ' full-size path; otherwise the no-image menu appears.
                If PB_Series_Banner.Image Is Nothing = False And PB_Series_Banner.Tag <> "" Then
                    DAT_ImageMenu_Picture = PB_Series_Banner
                    TSM_Copy_ImgTmb.Visible = False
                    CMS_Images.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
                Else
                    CMS_NoImage.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub PB_Series_Season_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Series_Season.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Series_Season.Tag(), TB_Series_Name.Text, False)
            Else
                If PB_Series_Season.Image Is Nothing = False And PB_Series_Season.Tag <> "" Then
                    DAT_ImageMenu_Picture = PB_Series_Season
                    ' Season images, like posters, show the thumbnail-copy menu item; the banner,
                    ' screenshot and actor boxes hide it.
                    TSM_Copy_ImgTmb.Visible = True
                    CMS_Images.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
                Else
                    CMS_NoImage.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub PB_Series_Screen_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Series_Screen.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Series_Screen.Tag(), TB_Series_Ep_Title.Text, False)
            Else
                If PB_Series_Screen.Image Is Nothing = False And PB_Series_Screen.Tag <> "" Then
                    DAT_ImageMenu_Picture = PB_Series_Screen
                    TSM_Copy_ImgTmb.Visible = False
                    CMS_Images.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
                Else
                    CMS_NoImage.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

#Region "Show Posters"

    ''' <summary>
    ''' The series ID comes from TB_Series_Name.Tag when set, else from the first
    ''' backslash-separated part of the selected tree node's Tag.
    ''' </summary>
    Private Sub TabControl_Tv_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl_Tv.SelectedIndexChanged
        Dim my_Selected_SeriesID As String = ""
        Try

            If TB_Series_Name.Tag = "" Then
                Dim my_Split() As String = TreeView_TV.SelectedNode.Tag.Split("\")
                my_Selected_SeriesID = my_Split(0)
            Else
                my_Selected_SeriesID = TB_Series_Name.Tag
            End If

        Catch ex As Exception
            ' Any failure while reading the selection, such as no selected node, is treated as no
            ' series selected.
            my_Selected_SeriesID = ""
        End Try

        If Me.TabControl_Tv.SelectedTab Is Me.TabPage_Episodes Then
            If my_Selected_SeriesID = "" Then
                WebBrowser_Episodes.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#F0F8FF;'><br><p style='font-size:18px; font-family:Arial; text-align:center;'>Select a series!</p></body>"
            Else
                If TreeView_TV.SelectedNode Is Nothing = False Then
                    Dim my_SelectedSeries As String = ""
                    Dim my_SelectedSeason As String = ""
                    ' A stored series and season selection takes precedence over the tree node; a
                    ' node Tag of "123\2" otherwise gives series "123" and season "2".
                    If PRV_SelectedSeries = "" Then
                        Dim my_Split() As String = TreeView_TV.SelectedNode.Tag.Split("\")
                        my_SelectedSeries = my_Split(0)
                        If my_Split.Length = 2 Then my_SelectedSeason = my_Split(1)
                    Else
                        my_SelectedSeries = PRV_SelectedSeries
                        my_SelectedSeason = PRV_SelectedSeason
                    End If

                    generate_EpisodesPage(my_SelectedSeries, my_SelectedSeason)
                End If
            End If


        ElseIf Me.TabControl_Tv.SelectedTab Is Me.TabPage_Posters Then
            ' Entering the posters tab empties and hides the six fanart boxes before the posters
            ' are loaded.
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

            Show_Posters(my_Selected_SeriesID)


        ElseIf Me.TabControl_Tv.SelectedTab Is Me.TabPage_Fanart Then

            ' Entering the fanart tab does the reverse, clearing the six poster boxes.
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

            Show_Fanart(my_Selected_SeriesID)

        ElseIf Me.TabControl_Tv.SelectedTab Is Me.TabPage_Video Then
            Try
                Label_Video_Series.Text = "Opening theme"
                Label_Video_URL.Text = "Youtube URL: ----"
                Label_Video_URL.Tag = ""

                ' A top-level node has no series part in its path, so it counts as no selection.
                If TreeView_TV.SelectedNode IsNot Nothing AndAlso TreeView_TV.SelectedNode.FullPath.Contains("\") Then

                    Dim NodeSplit() As String = TreeView_TV.SelectedNode.Tag.Split("\")
                    Dim PathSplit() As String = TreeView_TV.SelectedNode.FullPath.Split("\")
                    Dim my_VideoSeason As String = ""
                    ' The display name is the second segment of the node's visible path, not of
                    ' its Tag.
                    Dim my_VideoSerie As String = PathSplit(1)
                    Dim my_VideoID As String = ""

                    ' A node Tag without a season part is looked up as season 1.
                    If NodeSplit.Length = 2 Then
                        my_VideoSeason = NodeSplit(1)
                    Else
                        my_VideoSeason = "1"
                    End If

                    ' Lookup order for series "123", season "2": key "123-2", then "123" (season
                    ' dropped from the label), then "123-1".
                    If PRV_DB_VideoHT.ContainsKey(my_Selected_SeriesID & "-" & my_VideoSeason) = True Then
                        my_VideoID = PRV_DB_VideoHT(my_Selected_SeriesID & "-" & my_VideoSeason)
                    ElseIf PRV_DB_VideoHT.ContainsKey(my_Selected_SeriesID) = True Then
                        my_VideoID = PRV_DB_VideoHT(my_Selected_SeriesID)
                        my_VideoSeason = ""
                    End If

                    If my_VideoID = "" Then
                        If PRV_DB_VideoHT.ContainsKey(my_Selected_SeriesID & "-1") = True Then
                            my_VideoID = PRV_DB_VideoHT(my_Selected_SeriesID & "-1")
                        End If
                    End If

                    If my_VideoID <> "" Then
                        If my_VideoSeason = "" Then
                            Label_Video_Series.Text = my_VideoSerie & " - opening theme"
                        Else
                            Label_Video_Series.Text = my_VideoSerie & " (season " & my_VideoSeason & ")" & " - opening theme"
                        End If
                        Label_Video_URL.Text = "Youtube URL: http://youtu.be/" & my_VideoID
                        Label_Video_URL.Tag = "http://youtu.be/" & my_VideoID
                        Label_Video_URL.Visible = True
                        ' With a video the browser is shrunk to leave room for the URL label and
                        ' hosts a 558 by 347 embedded player.
                        WebBrowser_Video.Size = New Point(558, 347)
                        WebBrowser_Video.DocumentText = "<body style='margin: 0px 0px 0px 0px;'><iframe width=""558"" height=""347"" src=""http://www.youtube.com/embed/" & my_VideoID & """ frameborder=""0"" allowfullscreen></iframe></body>"
                    Else
                        Label_Video_Series.Text = "no video available for " & my_VideoSerie
                        Label_Video_URL.Visible = False
                        WebBrowser_Video.Size = New Point(558, 419)
                        WebBrowser_Video.BringToFront()
                        ' The series name is sent Base64-encoded and then URL-escaped, since
                        ' Base64 output can contain "+", "/" and "=".
                        my_VideoSerie = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(my_VideoSerie))
                        WebBrowser_Video.Navigate("http://tvthemes.example/suggest-a-video.html?id=" & my_Selected_SeriesID & "&series=" & Uri.EscapeDataString(my_VideoSerie))
                    End If
                Else
                    Label_Video_URL.Visible = False
                    WebBrowser_Video.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a series!</p></body>"
                End If
            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Reads the series' banner XML, keeps only poster rows and shows the current page of six; an
    ''' empty ID, a failed open or no poster rows leave the boxes and page label unchanged.
    ''' </summary>
    Private Sub Show_Posters(ByVal my_SeriesID As String)

        Try
            If my_SeriesID = "" Then
                Exit Sub
            End If

            Dim my_CurrentPosters(6) As String
            Dim my_DB_Series As New Class_XMLDB(TVDB_PATH_Series & my_SeriesID & "-banners.xml")

            If my_DB_Series.DB_Open("Banner", "") = False Then
                Exit Sub
            End If

            my_DB_Series.RS_Search("BannerType='poster'")

            If my_DB_Series.RS_SearchResult.Length > 0 Then
                If PRV_Posters_ID <> my_SeriesID Then
                    PRV_Posters_ID = my_SeriesID
                    PRV_Posters_CPage = 1
                    ' Example: 13 posters give 13 / 6 = 2.17, floored to 2; the remainder check
                    ' raises it to 3 pages.
                    PRV_Posters_TPage = Math.Floor(my_DB_Series.RS_SearchResult.Length / 6)
                    If my_DB_Series.RS_SearchResult.Length / 6 <> Math.Floor(my_DB_Series.RS_SearchResult.Length / 6) Then
                        PRV_Posters_TPage = Math.Floor(my_DB_Series.RS_SearchResult.Length / 6) + 1
                    End If
                End If

                ' Paging of the same series keeps the current page, pulled back into range if it
                ' drifted past either end.
                If PRV_Posters_CPage > PRV_Posters_TPage Then
                    PRV_Posters_CPage = PRV_Posters_TPage
                ElseIf PRV_Posters_CPage < 1 Then
                    PRV_Posters_CPage = 1
                End If

                Label_Posters_Page.Text = "Page " & PRV_Posters_CPage & "/" & PRV_Posters_TPage

                ' First row index of the page: page 3 starts at row 12.
                Dim my_PStart As Integer = (PRV_Posters_CPage * 6) - 6

                For p = 0 To 5
                    ' Slots past the last row get an empty path, so on page 3 of 13 posters only
                    ' the first box shows an image.
                    If my_PStart + p <= my_DB_Series.RS_SearchResult.Length - 1 Then
                        my_CurrentPosters(p) = Read_DSItem(my_DB_Series.RS_SearchResult(my_PStart + p).Item("BannerPath"))
                    Else
                        my_CurrentPosters(p) = ""
                    End If
                Next

                ' Each slot passes hide-on-empty as True, so an empty slot's box is hidden rather
                ' than showing a placeholder.
                Show_Image(PB_Posters_1, TVDB_PATH_Images_Poster, my_CurrentPosters(0), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_1)
                Show_Image(PB_Posters_2, TVDB_PATH_Images_Poster, my_CurrentPosters(1), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_2)
                Show_Image(PB_Posters_3, TVDB_PATH_Images_Poster, my_CurrentPosters(2), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_3)
                Show_Image(PB_Posters_4, TVDB_PATH_Images_Poster, my_CurrentPosters(3), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_4)
                Show_Image(PB_Posters_5, TVDB_PATH_Images_Poster, my_CurrentPosters(4), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_5)
                Show_Image(PB_Posters_6, TVDB_PATH_Images_Poster, my_CurrentPosters(5), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_6)


            End If


        Catch ex As Exception
            Update_LOG("ERROR Show_Posters: [" & ex.Message & "]", False)
        End Try

    End Sub

    Private Sub PB_Posters_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Posters_1.Click, PB_Posters_2.Click, PB_Posters_3.Click, PB_Posters_4.Click, PB_Posters_5.Click, PB_Posters_6.Click
        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Only boxes holding a full-size path respond to a left click, and that path also
                ' serves as the window title.
                If sender.tag <> "" Then
                    ShowOriginal_Image(sender.Tag(), sender.tag, False)
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                DAT_ImageMenu_Picture = sender
                TSM_Copy_ImgTmb.Visible = True
                CMS_Images.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub PB_Posters_Prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_Posters_Prev.Click, PB_Posters_Prev.Click
        ' Stepping below page 1 is undone and skips the reload, so the shown page stays as it was.
        PRV_Posters_CPage = PRV_Posters_CPage - 1
        If PRV_Posters_CPage < 1 Then
            PRV_Posters_CPage = 1
        Else
            Show_Posters(PRV_Posters_ID)
        End If

    End Sub

    Private Sub PB_Posters_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Posters_Next.Click, Label_Posters_Next.Click
        ' Stepping past the last page is undone the same way, without reloading.
        PRV_Posters_CPage = PRV_Posters_CPage + 1
        If PRV_Posters_CPage > PRV_Posters_TPage Then
            PRV_Posters_CPage = PRV_Posters_TPage
        Else
            Show_Posters(PRV_Posters_ID)
        End If

    End Sub

#End Region

#End Region

End Class
