' Manages the form's image galleries: a paged six-slot fanart viewer for one series, four random
' fanart slots filled from the local fanart cache, and random YouTube thumbnail grids for the
' video and bloopers lists. Show_Fanart reads fanart entries from the series' banners XML and
' keeps its paging state in the PRV_Fanart_* fields, which the Prev/Next handlers change before
' calling it again. Timer_Fanart calls Rotate_Fanart_Images on each tick. The video and bloopers
' rotators and the fanart rotator draw distinct indexes through Rotate_Fanart_GetRnd.
' Show_Youtube_Image downloads each thumbnail once and caches it as a jpg.
Imports System.IO

Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form


#Region "Fanart Show - Navigation"

    ''' <summary>
    ''' Shows one page of up to six fanart images for the given series, downloading each into a
    ''' per-series folder when needed. An empty ID, a banners file that fails to open, or no fanart
    ''' entries leave the controls unchanged.
    ''' </summary>
    Private Sub Show_Fanart(ByVal my_SeriesID As String)
        Try
            If my_SeriesID = "" Then Exit Sub
            Dim j As Integer
            Dim Banner(6) As String
            Dim DB_Banner As New Class_XMLDB(TVDB_PATH_Series & my_SeriesID & "-banners.xml")
            If Not DB_Banner.DB_Open("Banner", "") Then Exit Sub

            ' Filters the Banner records to fanart entries only; RS_SearchResult then holds the
            ' matches in the order paging uses.
            DB_Banner.RS_Search("BannerType='fanart'") ': REM ==== Let's search the serie art element with the requested type ====
            If DB_Banner.RS_SearchResult.Length > 0 Then

                ' Paging counters are reset only when the series changes, so repeat calls for the
                ' same series keep the current page that the Prev/Next handlers adjusted.
                If PRV_Fanart_ID <> my_SeriesID Then
                    'REM ==== New SerieID (changed) reset the counters ====
                    PRV_Fanart_ID = my_SeriesID
                    PRV_Fanart_CPage = 1
                    ' Total pages is the ceiling of count/6: for 13 entries, 13/6 is about 2.17,
                    ' so the floor is 2; the next line sees a remainder and raises it to 3.
                    PRV_Fanart_TPage = Math.Floor(DB_Banner.RS_SearchResult.Length / 6)
                    If DB_Banner.RS_SearchResult.Length / 6 <> Math.Floor(DB_Banner.RS_SearchResult.Length / 6) Then _
                        PRV_Fanart_TPage = Math.Floor(DB_Banner.RS_SearchResult.Length / 6) + 1
                End If

                ' Clamps the page into 1..TPage in case the page was pushed out of range before
                ' this call.
                If PRV_Fanart_CPage > PRV_Fanart_TPage Then
                    PRV_Fanart_CPage = PRV_Fanart_TPage
                ElseIf PRV_Fanart_CPage < 1 Then
                    PRV_Fanart_CPage = 1
                End If

                Label_Fanart_Page.Text = "Page " & PRV_Fanart_CPage & "/" & PRV_Fanart_TPage

                ' Zero-based index of the page's first entry: page 3 starts at entry 12.
                Dim StartArray As Integer = (PRV_Fanart_CPage * 6) - 6

                For j = 0 To 5
                    ' Slots past the last entry get an empty name: with 13 entries, page 3 fills
                    ' slot 0 from entry 12 and slots 1 to 5 with "".
                    If StartArray + j <= DB_Banner.RS_SearchResult.Length - 1 Then
                        Banner(j) = Read_DSItem(DB_Banner.RS_SearchResult(StartArray + j).Item("BannerPath"))
                    Else
                        Banner(j) = ""
                    End If
                Next

                ' The per-series folder must exist before Show_Image is given it as the local path
                ' for these files.
                If Not Directory.Exists(TVDB_PATH_Images_Fanart & PRV_Fanart_ID) Then _
                    Directory.CreateDirectory(TVDB_PATH_Images_Fanart & PRV_Fanart_ID)

                ' Each slot gets the local folder, the file name from the BannerPath field, the
                ' mirror's image base as the remote source, and its own progress bar.
                Show_Image(PB_Fanart_1, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", Banner(0), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_1, True)
                Show_Image(PB_Fanart_2, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", Banner(1), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_2, True)
                Show_Image(PB_Fanart_3, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", Banner(2), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_3, True)
                Show_Image(PB_Fanart_4, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", Banner(3), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_4, True)
                Show_Image(PB_Fanart_5, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", Banner(4), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_5, True)
                Show_Image(PB_Fanart_6, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", Banner(5), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_6, True)

            End If

        Catch ex As Exception
            ' Errors are logged and the gallery is left as it was.
            Update_LOG("ERROR Show_Fanart: [" & ex.Message & "]", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the arrow picture and its label.
    ''' </summary>
    Private Sub PB_Fanart_Prev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Fanart_Prev.Click, Label_Fanart_Prev.Click
        PRV_Fanart_CPage = PRV_Fanart_CPage - 1
        ' On the first page the counter is put back to 1 and nothing is redrawn.
        If PRV_Fanart_CPage < 1 Then PRV_Fanart_CPage = 1 : Exit Sub
        Show_Fanart(PRV_Fanart_ID)
    End Sub

    ''' <summary>
    ''' Shared by the arrow picture and its label.
    ''' </summary>
    Private Sub PB_Fanart_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Fanart_Next.Click, Label_Fanart_Next.Click
        PRV_Fanart_CPage = PRV_Fanart_CPage + 1
        ' On the last page the counter is put back to TPage and nothing is redrawn.
        If PRV_Fanart_CPage > PRV_Fanart_TPage Then PRV_Fanart_CPage = PRV_Fanart_TPage : Exit Sub
        Show_Fanart(PRV_Fanart_ID)
    End Sub

    ''' <summary>
    ''' Shared by all six fanart slots; the Tag value of the clicked box is passed to
    ''' ShowOriginal_Image.
    ''' </summary>
    Private Sub PB_Fanart_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Fanart_1.Click, PB_Fanart_2.Click, PB_Fanart_3.Click, PB_Fanart_4.Click, PB_Fanart_5.Click, PB_Fanart_6.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A left click on an empty slot, whose Tag is "", does nothing; Tag is read
                ' late-bound from the sender.
                If sender.tag <> "" Then ShowOriginal_Image(sender.Tag, sender.tag, False)
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right click records the clicked box so the context menu's actions can find it,
                ' then opens the menu 5 pixels above and left of the cursor.
                DAT_ImageMenu_Picture = sender
                TSM_Copy_ImgTmb.Visible = True
                CMS_Images.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
            End If
        Catch ex As Exception
        End Try
    End Sub


#End Region

    Private Sub PB_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Config.Click, Label_Config.Click
        Form_Config.Show()
    End Sub

    Private Sub PB_Donate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Donate.Click
        Form_Donate.Show()
    End Sub

    Private Sub PB_About_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_About.Click, Label_About.Click
        Form_About.Show()
    End Sub

    Private Sub PB_UpdateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_UpdateAll.Click, Label_UpdateAll.Click
        ' Exits early when CheckDBState returns False, leaving the tree untouched.
        If Not CheckDBState() Then Exit Sub 'REM Check if TVDB is free and no other process running

        ' Answering No cancels; Yes refreshes every series.
        If MessageBox.Show("Updating all the series in the DB may require some time." & vbCrLf & vbCrLf & _
                        "If you need to update a specific series, select it in the list and right click with the mouse." & vbCrLf & vbCrLf & _
                        "Do you want to continue and update all the series?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The wait box is shown only for the length of the refresh call.
        GroupBox_Wait.Visible = True
        Refresh_TvDBTree("", True)
        GroupBox_Wait.Visible = False
    End Sub

    Public Sub Timer_Fanart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Fanart.Tick
        Try
            ' Runs with my_Disable False, so on success the timer stays enabled and keeps
            ' rotating.
            Rotate_Fanart_Images(False)
        Catch ex As Exception
            Update_LOG("ERROR [Rotate_Fanart_Images] [" & ex.Message & "]", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills nine thumbnail slots with distinct random entries from PRB_DB_VideoGallery.
    ''' </summary>
    Public Sub Rotate_Video_Gallery()
        Dim UniqueHT As New Hashtable
        Dim RandomNUM As Double
        Dim RandomIMG As String = ""

        ' Fewer than nine entries hides all nine slots; this also keeps the nine unique draws
        ' below possible, since Rotate_Fanart_GetRnd only returns unused indexes.
        If PRB_DB_VideoGallery.Count = 0 Or PRB_DB_VideoGallery.Count < 9 Then
            PB_Youtube_1.Image = Nothing : PB_Youtube_1.Tag = "" : PB_Youtube_1.Visible = False
            PB_Youtube_2.Image = Nothing : PB_Youtube_2.Tag = "" : PB_Youtube_2.Visible = False
            PB_Youtube_3.Image = Nothing : PB_Youtube_3.Tag = "" : PB_Youtube_3.Visible = False
            PB_Youtube_4.Image = Nothing : PB_Youtube_4.Tag = "" : PB_Youtube_4.Visible = False
            PB_Youtube_5.Image = Nothing : PB_Youtube_5.Tag = "" : PB_Youtube_5.Visible = False
            PB_Youtube_6.Image = Nothing : PB_Youtube_6.Tag = "" : PB_Youtube_6.Visible = False
            PB_Youtube_7.Image = Nothing : PB_Youtube_7.Tag = "" : PB_Youtube_7.Visible = False
            PB_Youtube_8.Image = Nothing : PB_Youtube_8.Tag = "" : PB_Youtube_8.Visible = False
            PB_Youtube_9.Image = Nothing : PB_Youtube_9.Tag = "" : PB_Youtube_9.Visible = False
            Exit Sub
        End If

        ' Highest valid index; with 9 entries the draws come from 0 to 8.
        RandomNUM = PRB_DB_VideoGallery.Count - 1
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_1, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_2, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_3, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_4, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_5, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_6, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_7, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_8, RandomIMG)
        RandomIMG = PRB_DB_VideoGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Youtube_9, RandomIMG)
    End Sub

    ''' <summary>
    ''' Same scheme as the video gallery, with six slots taken from PRB_DB_BloopersGallery.
    ''' </summary>
    Public Sub Rotate_Video_Bloopers()
        Dim UniqueHT As New Hashtable
        Dim RandomNUM As Double
        Dim RandomIMG As String = ""

        ' Fewer than six entries hides all six slots, so six distinct indexes always exist.
        If PRB_DB_BloopersGallery.Count = 0 Or PRB_DB_BloopersGallery.Count < 6 Then
            PB_Bloopers_1.Image = Nothing : PB_Bloopers_1.Tag = "" : PB_Bloopers_1.Visible = False
            PB_Bloopers_2.Image = Nothing : PB_Bloopers_2.Tag = "" : PB_Bloopers_2.Visible = False
            PB_Bloopers_3.Image = Nothing : PB_Bloopers_3.Tag = "" : PB_Bloopers_3.Visible = False
            PB_Bloopers_4.Image = Nothing : PB_Bloopers_4.Tag = "" : PB_Bloopers_4.Visible = False
            PB_Bloopers_5.Image = Nothing : PB_Bloopers_5.Tag = "" : PB_Bloopers_5.Visible = False
            PB_Bloopers_6.Image = Nothing : PB_Bloopers_6.Tag = "" : PB_Bloopers_6.Visible = False
            Exit Sub
        End If

        RandomNUM = PRB_DB_BloopersGallery.Count - 1
        RandomIMG = PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Bloopers_1, RandomIMG)
        RandomIMG = PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Bloopers_2, RandomIMG)
        RandomIMG = PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Bloopers_3, RandomIMG)
        RandomIMG = PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Bloopers_4, RandomIMG)
        RandomIMG = PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Bloopers_5, RandomIMG)
        RandomIMG = PRB_DB_BloopersGallery(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
        Show_Youtube_Image(PB_Bloopers_6, RandomIMG)
    End Sub

    ''' <summary>
    ''' Shows the cached thumbnail for one YouTube ID, downloading it first if the cache file does
    ''' not exist.
    ''' </summary>
    Public Sub Show_Youtube_Image(ByRef my_PictureBox As PictureBox, _
                                  ByVal my_YoutubeID As String)
        Try
            my_PictureBox.Visible = True
            If Not File.Exists(TVDB_PATH_Images_Youtube & my_YoutubeID & ".jpg") Then
                ' The ID is substituted into the URL template at its <youtubeid> placeholder.
                Dim BYTE_FILE() As Byte = WEB_Download(TVDB_YoutubeVideo.Replace("<youtubeid>", my_YoutubeID), "", False, Nothing, False, True)
                ' A Nothing result means no download; the slot is cleared and no file is written,
                ' so a later call tries again.
                If BYTE_FILE IsNot Nothing Then
                    Dim DWL_File As New BinaryWriter(File.Create(TVDB_PATH_Images_Youtube & my_YoutubeID & ".jpg"))
                    DWL_File.Write(BYTE_FILE)
                    DWL_File.Close()
                Else
                    my_PictureBox.Image = Nothing
                    my_PictureBox.Tag = ""
                    Update_LOG("Show_Youtube_Image: [" & my_YoutubeID & "] no image?", False)
                    Exit Sub
                End If
            End If

            ' On success the Tag holds the ID; on every failure path it is reset to "".
            my_PictureBox.Image = Read_Image(TVDB_PATH_Images_Youtube & my_YoutubeID & ".jpg", True)
            my_PictureBox.Tag = my_YoutubeID

        Catch ex As Exception
            my_PictureBox.Image = Nothing
            my_PictureBox.Tag = ""
            Update_LOG("ERROR [Show_Youtube_Image] [" & ex.Message & "]", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows four fanart images taken from all cached jpg files. my_Disable True clears the slots
    ''' and stops the timer.
    ''' </summary>
    Public Sub Rotate_Fanart_Images(Optional ByVal my_Disable As Boolean = False)
        Try
            ' In netbook mode nothing is changed, and the timer is not re-enabled from here.
            If PRG_NetbookMode Then Exit Sub

            'REM ==== Starting process for all the INDEX ====
            Dim Files_Fanart As String() = Directory.GetFiles(TVDB_PATH_Images_Fanart, "*.jpg", SearchOption.AllDirectories)

            Dim RandomIMG As String = ""
            Dim RandomPATH As String = ""
            Dim RandomNUM As Double
            Dim UniqueHT As New Hashtable
            Dim RandomALST As New ArrayList

            For Each File_Image As String In Files_Fanart
                RandomIMG = File_Image
                ' Any path containing "tmb_" is skipped, so only full-size images are candidates.
                If InStr(RandomIMG, "tmb_") <= 0 Then RandomALST.Add(RandomIMG)
            Next

            ' With no candidates the slots are hidden but the timer stays on, so images added
            ' later are shown on a later tick.
            If RandomALST.Count = 0 Or my_Disable Then
                PB_RND_IMG_1.Image = Nothing : PB_RND_IMG_1.Tag = "" : PB_RND_IMG_1.Visible = False
                PB_RND_IMG_2.Image = Nothing : PB_RND_IMG_2.Tag = "" : PB_RND_IMG_2.Visible = False
                PB_RND_IMG_3.Image = Nothing : PB_RND_IMG_3.Tag = "" : PB_RND_IMG_3.Visible = False
                PB_RND_IMG_4.Image = Nothing : PB_RND_IMG_4.Tag = "" : PB_RND_IMG_4.Visible = False
                If my_Disable Then Timer_Fanart.Enabled = False Else Timer_Fanart.Enabled = True
                PB_Rotate_Fanart.Visible = False
                Exit Sub
            ElseIf RandomALST.Count < 5 Then
                If RandomALST.Count > 3 Then
                    ' The placeholder image is painted first and DoEvents lets it show before the
                    ' slower Read_Image call replaces it.
                    PB_RND_IMG_4.Image = PB_DWL_Fanart.Image
                    Application.DoEvents()
                    PB_RND_IMG_4.Image = Read_Image(RandomALST.Item(3), True)
                    PB_RND_IMG_4.Tag = RandomALST.Item(3)
                    PB_RND_IMG_4.Visible = True
                Else
                    PB_RND_IMG_4.Image = Nothing
                    PB_RND_IMG_4.Tag = ""
                    PB_RND_IMG_4.Visible = False
                End If
                If RandomALST.Count > 2 Then
                    PB_RND_IMG_3.Image = PB_DWL_Fanart.Image
                    Application.DoEvents()
                    PB_RND_IMG_3.Image = Read_Image(RandomALST.Item(2), True)
                    PB_RND_IMG_3.Tag = RandomALST.Item(2)
                    PB_RND_IMG_3.Visible = True
                    Application.DoEvents()
                Else
                    PB_RND_IMG_3.Image = Nothing
                    PB_RND_IMG_3.Tag = ""
                    PB_RND_IMG_3.Visible = False
                End If
                If RandomALST.Count > 1 Then
                    PB_RND_IMG_2.Image = PB_DWL_Fanart.Image
                    Application.DoEvents()
                    PB_RND_IMG_2.Image = Read_Image(RandomALST.Item(1), True)
                    PB_RND_IMG_2.Tag = RandomALST.Item(1)
                    PB_RND_IMG_2.Visible = True
                    Application.DoEvents()
                Else
                    PB_RND_IMG_2.Image = Nothing
                    PB_RND_IMG_2.Tag = ""
                    PB_RND_IMG_2.Visible = False
                End If
                ' Slot 1 is always filled here, since this branch means at least one file.
                PB_RND_IMG_1.Image = PB_DWL_Fanart.Image
                Application.DoEvents()
                PB_RND_IMG_1.Image = Read_Image(RandomALST.Item(0), True)
                PB_RND_IMG_1.Tag = RandomALST.Item(0)
                PB_RND_IMG_1.Visible = True
            Else
                ' Five or more files: four distinct random indexes from 0 to Count-1.
                RandomNUM = RandomALST.Count - 1

                RandomIMG = RandomALST.Item(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
                ' Show_Image takes folder and file name separately, so the full path is split with
                ' a trailing backslash on the folder.
                RandomPATH = Path.GetDirectoryName(RandomIMG) & "\"
                RandomIMG = Path.GetFileName(RandomIMG)
                ' An empty remote base is passed because these files are already local.
                Show_Image(PB_RND_IMG_1, RandomPATH, RandomIMG, "", PB_DWL_Fanart, Nothing, False, Nothing, True)

                RandomIMG = RandomALST.Item(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
                RandomPATH = Path.GetDirectoryName(RandomIMG) & "\"
                RandomIMG = Path.GetFileName(RandomIMG)
                Show_Image(PB_RND_IMG_2, RandomPATH, RandomIMG, "", PB_DWL_Fanart, Nothing, False, Nothing, True)

                RandomIMG = RandomALST.Item(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
                RandomPATH = Path.GetDirectoryName(RandomIMG) & "\"
                RandomIMG = Path.GetFileName(RandomIMG)
                Show_Image(PB_RND_IMG_3, RandomPATH, RandomIMG, "", PB_DWL_Fanart, Nothing, False, Nothing, True)

                RandomIMG = RandomALST.Item(Rotate_Fanart_GetRnd(UniqueHT, RandomNUM))
                RandomPATH = Path.GetDirectoryName(RandomIMG) & "\"
                RandomIMG = Path.GetFileName(RandomIMG)
                Show_Image(PB_RND_IMG_4, RandomPATH, RandomIMG, "", PB_DWL_Fanart, Nothing, False, Nothing, True)
            End If

            ' Reached only after the slots were filled, so the rotate button shows and the timer
            ' restarts.
            PB_Rotate_Fanart.Visible = True
            Timer_Fanart.Enabled = True
        Catch ex As Exception
            Update_LOG("ERROR [Rotate_Fanart_Images] [" & ex.Message & "]", False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns a random whole number from 0 to my_MaxNumber that is not yet a key in my_Hashtable,
    ''' and records it there. Callers share one table per refresh so each slot gets a different
    ''' index.
    ''' </summary>
    Private Function Rotate_Fanart_GetRnd(ByRef my_Hashtable As Hashtable, ByVal my_MaxNumber As Double) As Double
        Dim r As New Random()
        ' NextDouble lies in [0,1), so with my_MaxNumber 8 the product lies in [0,9) and its floor
        ' in 0..8.
        Dim NumberToUse As Double = Math.Floor(r.NextDouble() * (my_MaxNumber + 1))
        ' Redraws until an unused value appears. The loop ends only while unused values remain,
        ' which is why every caller draws at most Count indexes.
        While my_Hashtable.ContainsKey(NumberToUse)
            NumberToUse = Math.Floor(r.NextDouble() * (my_MaxNumber + 1))
        End While
        my_Hashtable.Add(NumberToUse, NumberToUse)
        ' Lets the UI process messages between draws.
        Application.DoEvents()
        Return NumberToUse
    End Function



End Class
