' Downloads, caches, thumbnails and displays images in picture boxes, and handles clicks on those
' boxes. Show_Image turns an image URL into a local file name and checks any cached copy by
' decoding it. When a file is missing it downloads it (unless offline) and builds a thumbnail with
' Resize_Image, then loads the result into the box and sizes the box. It stores the full-size path
' in the box's Tag, and the click handlers read that Tag to open the original or to pick a context
' menu. A timer polls until a loading flag clears before refreshing the IMDb images.
Imports System.IO
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Get Image function"

    ''' <summary>
    ''' Returns True when the URL is empty or no download failed, and False when WEB_Download
    ''' returned Nothing or an exception escaped. The box can still end up showing the placeholder
    ''' or hidden when the result is True. When offline, my_DownloadOK stays True because no
    ''' download is attempted.
    ''' </summary>
    Public Function Show_Image(ByRef my_PictureBox As PictureBox, ByVal my_ImagePath As String, ByVal my_ImageFileURL As String, ByVal my_ImageURL As String, ByRef my_DwlImage As PictureBox, Optional ByRef my_NotImage As PictureBox = Nothing, Optional ByVal my_HideImage As Boolean = False, Optional ByRef my_ProgressBar As ProgressBar = Nothing, Optional ByVal my_CreateThumb As Boolean = True, Optional ByVal my_ThumbWidth As Integer = 0, Optional ByVal my_ThumbHeight As Integer = 0, Optional ByVal my_isIMDb As Boolean = False) As Boolean
        Try
            ' An empty file URL clears the box and returns without touching the disk; hiding takes
            ' precedence over the placeholder image.
            If my_ImageFileURL = "" Then
                my_PictureBox.Image = Nothing
                my_PictureBox.Tag = ""
                If my_HideImage = True Then
                    my_PictureBox.Visible = False
                ElseIf my_NotImage IsNot Nothing Then
                    my_PictureBox.Image = my_NotImage.Image
                End If
                Return True
            End If

            my_PictureBox.Visible = True

            ' Takes the text after the last "/", so "a/b/poster.jpg" gives "poster.jpg"; with no
            ' slash LastIndexOf is -1 and the whole string is used.
            Dim my_FileName As String = my_ImageFileURL.Substring(my_ImageFileURL.LastIndexOf("/") + 1)

            Dim my_ImagePath_Loc As String = ""
            Dim my_DownloadOK As Boolean = True

            Dim my_Image_W As Integer = 0
            Dim my_Image_H As Integer = 0
            Dim my_imageBitmap As Bitmap

            ' The trailing backslash lets every later path be built by plain concatenation.
            If Not my_ImagePath.EndsWith("\") Then
                my_ImagePath = my_ImagePath & "\"
            End If

            ' With thumbnails, "C:\img\" and "poster.jpg" give "C:\img\tmb_poster.jpg"; without
            ' them the local path is the full-size file itself.
            If my_CreateThumb Then
                my_ImagePath_Loc = my_ImagePath & "tmb_" & my_FileName
            Else
                my_ImagePath_Loc = my_ImagePath & my_FileName
            End If

            If Not Directory.Exists(my_ImagePath) Then Directory.CreateDirectory(my_ImagePath)

            ' Decoding the cached full-size file proves it is a readable image; if decoding
            ' throws, the file is deleted so the download step below fetches it again.
            Try
                If File.Exists(my_ImagePath & my_FileName) = True Then
                    Using my_CheckImage As Image = Read_Image(my_ImagePath & my_FileName, True)
                        my_imageBitmap = New Bitmap(my_CheckImage)
                        my_imageBitmap.Dispose()
                    End Using
                End If
            Catch ex As Exception
                Update_LOG("ERROR [Show_Image.imageBitmapCK(" & my_ImagePath & my_FileName & ")] [" & ex.Message & "]", False, "", False)
                Try
                    File.Delete(my_ImagePath & my_FileName)
                Catch ex_ As Exception
                    Update_LOG("ERROR [Show_Image.imageBitmapCK.DeleteWrongImage(" & my_ImagePath & my_FileName & ")] [" & ex_.Message & "]", False, "", False)
                End Try
            End Try

            Dim FS2 As System.IO.FileStream = Nothing
            Try
                ' A cached IMDb thumbnail whose size differs from the requested one is deleted so
                ' it is rebuilt, e.g. 120x150 cached against 100x150 requested. The stream is
                ' closed before File.Delete because the open handle would block the deletion.
                If my_isIMDb AndAlso File.Exists(my_ImagePath_Loc) = True Then
                    FS2 = New System.IO.FileStream(my_ImagePath_Loc, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    my_imageBitmap = New Bitmap(Drawing.Image.FromStream(FS2))
                    Dim DeleteTh_OK As Boolean = False
                    If my_imageBitmap.Width <> my_ThumbWidth Or my_imageBitmap.Height <> my_ThumbHeight Then
                        DeleteTh_OK = True
                    End If
                    my_imageBitmap.Dispose()
                    my_imageBitmap = Nothing

                    FS2.Close()
                    FS2.Dispose()

                    If DeleteTh_OK Then File.Delete(my_ImagePath_Loc)
                End If
            Catch ex As Exception
                Update_LOG("ERROR [Show_Image.BitmapCK] [" & ex.Message & "]", False, "", False)
                If FS2 IsNot Nothing Then FS2.Close()
            End Try

            ' Runs when the thumbnail or the full file is missing; without thumbnails both paths
            ' are the same, so it reduces to the full file being missing. If only the thumbnail is
            ' missing, thumbnail creation is forced and nothing is downloaded.
            If Not File.Exists(my_ImagePath_Loc) Or Not File.Exists(my_ImagePath & my_FileName) Then
                If File.Exists(my_ImagePath & my_FileName) Then
                    my_CreateThumb = True
                Else
                    Update_Status("Downloading image [" & my_FileName.Replace("@", "") & "]", False)
                    ' DoEvents lets the "downloading" image paint before the blocking download
                    ' starts.
                    If my_DwlImage IsNot Nothing Then
                        my_PictureBox.Image = my_DwlImage.Image
                        Application.DoEvents()
                    End If

                    ' The cursor is saved so it can be restored after the wait cursor, whatever it
                    ' was before.
                    Dim myCursor As Cursor = Me.Cursor
                    Me.Cursor = Cursors.WaitCursor

                    If PRG_OFFLINE_Mode = False Then
                        ' The two calls differ in how the source URL and the destination are
                        ' built: the IMDb call passes the base URL and a full target file path,
                        ' while the other joins base and file URL and passes only the folder.
                        If my_isIMDb = True Then
                            If WEB_Download(my_ImageURL, my_ImagePath & my_ImageFileURL, False, my_ProgressBar, False, False, False, False, False, True) Is Nothing Then my_DownloadOK = False
                        Else
                            If WEB_Download(my_ImageURL & my_ImageFileURL, my_ImagePath, True, my_ProgressBar, False, False, False, False, False, True) Is Nothing Then my_DownloadOK = False
                        End If
                    End If

                    Me.Cursor = myCursor

                    Update_Status("", False)
                End If

                ' The thumbnail is built only when it was requested or forced and no download
                ' failed.
                If my_CreateThumb And my_DownloadOK Then
                    my_PictureBox.Image = Nothing

                    Update_Status("Creating thumbnail [" & my_FileName.Replace("@", "") & "]", False)

                    ' A zero MaximumSize width means no maximum is set, so the target size comes
                    ' from the box or the thumbnail parameters; otherwise the box's MaximumSize
                    ' bounds the resize.
                    If my_PictureBox.MaximumSize.Width = 0 Then
                        Dim my_CropSquare As Boolean = False
                        my_Image_W = my_PictureBox.Width
                        my_Image_H = my_PictureBox.Height
                        ' IMDb thumbnails are cut to exactly ThumbWidth x ThumbHeight, which
                        ' matches the size check that deletes mismatched cached thumbnails.
                        If my_isIMDb Then
                            my_CropSquare = True
                            my_Image_W = my_ThumbWidth
                            my_Image_H = my_ThumbHeight
                        ElseIf my_ThumbWidth > 0 Or my_ThumbHeight > 0 Then
                            Dim my_SourceImage As System.Drawing.Image = Read_Image(my_ImagePath & my_FileName, True)
                            If my_ThumbWidth > 0 Then
                                my_Image_W = my_ThumbWidth
                                my_Image_H = Convert.ToInt32(Math.Floor(my_ThumbWidth * my_SourceImage.Height / my_SourceImage.Width))
                            Else
                                my_Image_H = my_ThumbHeight
                                my_Image_W = Convert.ToInt32(Math.Floor(my_ThumbHeight * my_SourceImage.Width / my_SourceImage.Height))
                            End If
                            my_SourceImage.Dispose()
                            my_SourceImage = Nothing
                            ' The box is resized to the computed thumbnail size before
                            ' Resize_Image writes the file.
                            my_PictureBox.Size = New Size(my_Image_W, my_Image_H)
                        End If
                        Resize_Image(my_ImagePath & my_FileName, my_Image_W, my_Image_H, my_CropSquare)
                    Else
                        Resize_Image(my_ImagePath & my_FileName, my_PictureBox.MaximumSize.Width, my_PictureBox.MaximumSize.Height, False)
                    End If

                    Update_Status("", False)
                End If
            End If

            ' Loads the thumbnail, or the full file when thumbnails are off, and stores the
            ' full-size path in Tag for the click handlers.
            If File.Exists(my_ImagePath_Loc) = True Then
                Try
                    my_PictureBox.Image = Read_Image(my_ImagePath_Loc, True)
                    my_PictureBox.Tag = my_ImagePath & my_FileName
                    ' With thumbnail dimensions the box takes the size of the image actually on
                    ' disk; otherwise the box keeps its current size.
                    If my_ThumbWidth > 0 Or my_ThumbHeight > 0 Then
                        Dim tmpIMG As System.Drawing.Image = Read_Image(my_ImagePath_Loc, True)
                        my_Image_W = tmpIMG.Width
                        my_Image_H = tmpIMG.Height
                        tmpIMG.Dispose()
                        tmpIMG = Nothing
                    Else
                        my_Image_W = my_PictureBox.Size.Width
                        my_Image_H = my_PictureBox.Size.Height
                    End If
                    my_PictureBox.Size = New Size(my_Image_W, my_Image_H)

                    Application.DoEvents()
                Catch ex As Exception
                    ' A load failure deletes the full-size file, so the next call sees it missing
                    ' and downloads it again; the box is then cleared.
                    Update_LOG("ERROR [Show_Image][" & my_ImagePath_Loc & "]: " & ex.Message, False, "", False)
                    Try
                        File.Delete(my_ImagePath & my_FileName)
                    Catch ex_ As Exception
                        Update_LOG("ERROR [Show_Image.Delete][" & my_ImagePath_Loc & "]: " & ex_.Message, False, "", False)
                    End Try

                    my_PictureBox.Image = Nothing
                    my_PictureBox.Tag = ""
                End Try
            Else
                my_PictureBox.Image = Nothing
                my_PictureBox.Tag = ""
            End If

            ' Final fallback when nothing was loaded: hide the box if requested, otherwise show
            ' the placeholder.
            If my_PictureBox.Image Is Nothing And my_HideImage = True Then
                my_PictureBox.Visible = False
            ElseIf my_PictureBox.Image Is Nothing And my_NotImage IsNot Nothing Then
                my_PictureBox.Image = my_NotImage.Image
            End If

            Return my_DownloadOK
        Catch ex As Exception
            Update_LOG("ERROR [Show_Image] [" & ex.Message & "]", False, "", False)
            Return False
        End Try
    End Function

#End Region

#Region "Timer and Picture Handlers"

    ''' <summary>
    ''' Sets the stop flag so a running IMDb load can end. If no load is running, the images for the
    ''' pending ID are shown. Otherwise the stop button is disabled and the timer restarts to poll
    ''' again on the next tick.
    ''' </summary>
    Private Sub Timer_IMDB_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_IMDB.Tick
        Timer_IMDB.Enabled = False

        PRV_IMDB_Stop = True
        If Not PRV_IMDB_Loading Then
            Show_IMDBImages(PRV_IMDB_NewID)
        Else
            Button_IMDB_Stop.Enabled = False
            Timer_IMDB.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A left click opens the original image from the Tag, titled with the series name. Other
    ''' buttons show the full-image menu, with the copy-thumbnail item, only when both an image and
    ''' a Tag exist; otherwise the no-image menu appears. Menus open 5 pixels up and left so the
    ''' cursor lands inside them. Exceptions are swallowed.
    ''' </summary>
    Private Sub PB_Series_Season_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Series_Season.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Series_Season.Tag, TB_Series_Name.Text, False)
            Else
                If Not PB_Series_Season.Image Is Nothing And PB_Series_Season.Tag <> "" Then
                    DAT_ImageMenu_Picture = PB_Series_Season
                    TSM_Copy_ImgTmb.Visible = True
                    TSM_Set_Wallpaper.Visible = False
                    TSM_Set_Wallpaper_Crop.Visible = False
                    TSS_CMS_Images.Visible = False
                    CMS_FullImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                Else
                    CMS_NoImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When the sender is another control, the original's title is the file name from its Tag. A
    ''' non-left click always shows the full-image menu with no image check, and the picture it acts
    ''' on is the sender.
    ''' </summary>
    Private Sub PB_Cast_Actor_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Cast_Actor.Click
        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then
                If sender Is PB_Cast_Actor Then
                    ShowOriginal_Image(PB_Cast_Actor.Tag, PRV_Selected_Actor, False)
                Else
                    ShowOriginal_Image(sender.Tag, Path.GetFileName(sender.Tag), False)
                End If
            Else
                DAT_ImageMenu_Picture = sender
                TSM_Copy_ImgTmb.Visible = False
                TSM_Set_Wallpaper.Visible = False
                TSM_Set_Wallpaper_Crop.Visible = False
                TSS_CMS_Images.Visible = False
                CMS_FullImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the season picture, except the copy-thumbnail item is hidden.
    ''' </summary>
    Private Sub PB_Series_Banner_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Series_Banner.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Series_Banner.Tag, TB_Series_Name.Text, False)
            Else
                If Not PB_Series_Banner.Image Is Nothing And PB_Series_Banner.Tag <> "" Then
                    DAT_ImageMenu_Picture = PB_Series_Banner
                    TSM_Copy_ImgTmb.Visible = False
                    TSM_Set_Wallpaper.Visible = False
                    TSM_Set_Wallpaper_Crop.Visible = False
                    TSS_CMS_Images.Visible = False
                    CMS_FullImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                Else
                    CMS_NoImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the banner handler, with the episode title used as the title for the original image.
    ''' </summary>
    Private Sub PB_Series_Screen_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Series_Screen.Click
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ShowOriginal_Image(PB_Series_Screen.Tag, TB_Series_Ep_Title.Text, False)
            Else
                If Not PB_Series_Screen.Image Is Nothing And PB_Series_Screen.Tag <> "" Then
                    DAT_ImageMenu_Picture = PB_Series_Screen
                    TSM_Copy_ImgTmb.Visible = False
                    TSM_Set_Wallpaper.Visible = False
                    TSM_Set_Wallpaper_Crop.Visible = False
                    TSS_CMS_Images.Visible = False
                    CMS_FullImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                Else
                    CMS_NoImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The image check comes before the button check: with an image, only a right click does
    ''' anything; with no image or an empty Tag, any button opens the no-image menu.
    ''' </summary>
    Private Sub PB_SearchBanner_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_SearchBanner.Click
        Try
            If Not PB_SearchBanner.Image Is Nothing And PB_SearchBanner.Tag <> "" Then
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    DAT_ImageMenu_Picture = PB_SearchBanner
                    TSM_Copy_ImgTmb.Visible = False
                    TSM_Set_Wallpaper.Visible = False
                    TSM_Set_Wallpaper_Crop.Visible = False
                    TSS_CMS_Images.Visible = False
                    CMS_FullImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
                End If
            Else
                CMS_NoImage.Show(System.Windows.Forms.Cursor.Position.X - 5, System.Windows.Forms.Cursor.Position.Y - 5)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
