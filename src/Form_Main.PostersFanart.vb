' Displays a series' poster and fan art images six at a time, opens them on click, and runs a few
' main-form actions: opening other forms, updating all series, rotating fan art on a timer and
' filling a random video gallery. Show_Posters and Show_Fanart read the series' banners XML file,
' filter it by BannerType, and give six image paths per page to Show_Image. The current series,
' page and page count live in the PRV_Posters_* and PRV_Fanart_* fields, so the Prev/Next handlers
' only move the page and call back with the stored series ID. The picture-box click handlers set
' DAT_ImageMenu_Picture and the context menu items before opening the full image or the menu.
Imports System.IO

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Posters"

    Private Sub Show_Posters(ByVal my_SeriesID As String)
        Try

            ' An empty ID returns before any status update, so the status bar keeps whatever it
            ' showed.
            If my_SeriesID = "" Then Exit Sub

            ' Declared with upper bound 6, so there are seven slots, but only indexes 0 to 5 are
            ' filled and passed on.
            Dim _URL(6) As String
            ' Counts Show_Image calls that return False; the count chooses the status message at
            ' the end.
            Dim _DWL_Error As Integer = 0


            '*** Load XML Database
            Dim xDB As New Class_XMLDB(TVDB_PATH_Series & my_SeriesID & "-banners.xml")
            ' If DB_Open returns False the sub returns with page fields and status untouched.
            If Not xDB.DB_Open("Banner", "") Then Exit Sub

            ' The matches are read through RS_SearchResult; its length drives both paging and the
            ' slot loop below.
            xDB.RS_Search("BannerType='poster'")

            '*** Load
            If xDB.RS_SearchResult.Length > 0 Then

                '*** Reset Page
                If PRV_Posters_ID <> my_SeriesID Then
                    ' Page state resets only when the series changes, so redisplaying the same
                    ' series keeps its current page.
                    PRV_Posters_ID = my_SeriesID
                    PRV_Posters_CPage = 1
                    ' This is a ceiling division. With 13 posters, Floor(13/6) is 2, 13/6 is not
                    ' 2, so the next step makes it 3 pages; with 12 posters it stays 2.
                    PRV_Posters_TPage = Math.Floor(xDB.RS_SearchResult.Length / 6)
                    '*** If Not Exact Page
                    If xDB.RS_SearchResult.Length / 6 <> Math.Floor(xDB.RS_SearchResult.Length / 6) Then
                        PRV_Posters_TPage = Math.Floor(xDB.RS_SearchResult.Length / 6) + 1
                    End If
                End If

                '*** Check Range
                If PRV_Posters_CPage > PRV_Posters_TPage Then
                    ' Clamping keeps CPage within 1..TPage so the first index computed below stays
                    ' inside the result array.
                    PRV_Posters_CPage = PRV_Posters_TPage
                ElseIf PRV_Posters_CPage < 1 Then
                    PRV_Posters_CPage = 1
                End If
                ' Both numbers are padded to two digits: page 3 of 12 shows "Page [03] / [12]".
                ' Strings.Right keeps only the last two characters, so a value of 105 would show
                ' as 05.
                Label_Posters_Page.Text = "Page [" & Strings.Right("0" & CStr(PRV_Posters_CPage), 2) & "] / [" & Strings.Right("0" & CStr(PRV_Posters_TPage), 2) & "]"

                '*** Calculate First Element/Last Element
                ' A zero-based slice of six results. Page 1 covers elements 0..5 and page 3 covers
                ' 12..17.
                Dim _First_El As Integer = (PRV_Posters_CPage * 6) - 6

                '*** Fill Download Array
                Dim x As Integer
                ' Slots past the end of the results get "". With 13 posters on page 3, the first
                ' index is 12: slot 0 takes index 12, and slots 1 to 5 are blank.
                For x = 0 To 5
                    If (_First_El + x) <= xDB.RS_SearchResult.Length - 1 Then
                        _URL(x) = Read_DSItem(xDB.RS_SearchResult(_First_El + x).Item("BannerPath"), "")
                    Else
                        _URL(x) = ""
                    End If
                Next

                '*** Reset Pictures
                PB_Posters_1.Image = PB_DWL_Posters.Image
                PB_Posters_2.Image = PB_DWL_Posters.Image
                PB_Posters_3.Image = PB_DWL_Posters.Image
                PB_Posters_4.Image = PB_DWL_Posters.Image
                PB_Posters_5.Image = PB_DWL_Posters.Image
                PB_Posters_6.Image = PB_DWL_Posters.Image

                '*** Download Pictures
                If Not Show_Image(PB_Posters_1, TVDB_PATH_Images_Poster, _URL(0), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_1, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Posters_2, TVDB_PATH_Images_Poster, _URL(1), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_2, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Posters_3, TVDB_PATH_Images_Poster, _URL(2), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_3, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Posters_4, TVDB_PATH_Images_Poster, _URL(3), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_4, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Posters_5, TVDB_PATH_Images_Poster, _URL(4), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_5, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Posters_6, TVDB_PATH_Images_Poster, _URL(5), TVDB_Mirror & TVDB_Images, PB_DWL_Posters, Nothing, True, PBAR_Posters_6, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If

            End If

            ' No poster records leaves the count at 0, which clears the status. Six failures
            ' switch to offline mode and report the server as down; one to five report an image
            ' download error.
            If _DWL_Error = 0 Then
                Update_Status("", False)
            ElseIf _DWL_Error = 6 Then
                Offline_Mode(True)
                Update_Status(MSG_ServerDown, True)
            Else
                Update_Status(MSG_ErrorDwl_Images, True)
            End If

        Catch ex As Exception
            ' On an exception only the log is written; the status bar is not updated.
            Update_LOG("ERROR Show_Posters: [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    Private Sub PB_Images_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Posters_1.Click, PB_Posters_2.Click, PB_Posters_3.Click, PB_Posters_4.Click, PB_Posters_5.Click, PB_Posters_6.Click
        Try
            ' And evaluates both operands. sender.tag is late bound on Object, which needs Option
            ' Strict Off. Right click is handled even when the tag is empty.
            If e.Button = System.Windows.Forms.MouseButtons.Left And sender.tag <> "" Then
                Dim my_ImgName As String = ""

                '*** Try to strip 
                Try
                    ' The tag holds the image path, and GetFileName keeps only the name:
                    ' "C:\img\123-1.jpg" gives "123-1.jpg". If the path cannot be parsed, the
                    ' whole tag is used as the name.
                    my_ImgName = Path.GetFileName(sender.tag)
                Catch ex As Exception
                    my_ImgName = sender.tag
                End Try

                TSM_Copy_ImgTmb.Visible = False
                TSM_Set_Wallpaper.Visible = False
                TSM_Set_Wallpaper_Crop.Visible = False
                TSS_CMS_Images.Visible = False
                ' This field receives True here but the clicked control on right click, so the
                ' context menu code finds the picture box there.
                DAT_ImageMenu_Picture = True
                Call ShowOriginal_Image(sender.tag, my_ImgName, True)
            ElseIf e.Button = MouseButtons.Right Then
                DAT_ImageMenu_Picture = sender
                TSM_Copy_ImgTmb.Visible = True
                TSM_Set_Wallpaper.Visible = False
                TSM_Set_Wallpaper_Crop.Visible = False
                TSS_CMS_Images.Visible = False
                ' The menu opens 5 pixels up and left of the pointer, so the pointer is already
                ' over it. Poster boxes hide both wallpaper items and their separator.
                CMS_FullImage.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Going below page 1 restores the value without redisplaying. From page 1, the value becomes 0
    ''' and then 1 again, with no reload.
    ''' </summary>
    Private Sub PB_Posters_Prev_Click(sender As System.Object, e As System.EventArgs) Handles Label_Posters_Prev.Click, PB_Posters_Prev.Click
        PRV_Posters_CPage = PRV_Posters_CPage - 1
        If PRV_Posters_CPage < 1 Then
            PRV_Posters_CPage = 1
        Else
            ' Reloads using the series stored by the last Show_Posters call; Show_Posters then
            ' clamps the page again.
            Call Show_Posters(PRV_Posters_ID)
        End If
    End Sub

    ''' <summary>
    ''' At the last page the increment is undone and nothing reloads. With TPage 3, page 3 becomes 4
    ''' and then 3 again.
    ''' </summary>
    Private Sub PB_Posters_Next_Click(sender As System.Object, e As System.EventArgs) Handles PB_Posters_Next.Click, Label_Posters_Next.Click
        PRV_Posters_CPage = PRV_Posters_CPage + 1
        If PRV_Posters_CPage > PRV_Posters_TPage Then
            PRV_Posters_CPage = PRV_Posters_TPage
        Else
            Call Show_Posters(PRV_Posters_ID)
        End If
    End Sub


#End Region

#Region "Fanart"

    ''' <summary>
    ''' Pages the same way as Show_Posters, with its own PRV_Fanart_* state. It also makes sure a
    ''' per-series download folder exists and passes PB_DWL_Fanart to Show_Image.
    ''' </summary>
    Private Sub Show_Fanart(ByVal my_SeriesID As String)
        Try

            If my_SeriesID = "" Then Exit Sub

            Dim _URL(6) As String
            Dim _DWL_Error As Integer = 0


            '*** Load XML Database
            Dim xDB As New Class_XMLDB(TVDB_PATH_Series & my_SeriesID & "-banners.xml")
            If Not xDB.DB_Open("Banner", "") Then Exit Sub

            ' Shares the banners file with the poster view; only the BannerType filter differs.
            xDB.RS_Search("BannerType='fanart'")

            '*** Load
            If xDB.RS_SearchResult.Length > 0 Then

                '*** Reset Page
                If PRV_Fanart_ID <> my_SeriesID Then
                    PRV_Fanart_ID = my_SeriesID
                    PRV_Fanart_CPage = 1
                    ' Same ceiling division as the posters: 7 fan art records give Floor(7/6) = 1,
                    ' then 2 pages.
                    PRV_Fanart_TPage = Math.Floor(xDB.RS_SearchResult.Length / 6)
                    '*** If Not Exact Page
                    If xDB.RS_SearchResult.Length / 6 <> Math.Floor(xDB.RS_SearchResult.Length / 6) Then
                        PRV_Fanart_TPage = Math.Floor(xDB.RS_SearchResult.Length / 6) + 1
                    End If
                End If

                '*** Check Range
                If PRV_Fanart_CPage > PRV_Fanart_TPage Then
                    ' Range check, so the first index computed below stays valid for the current
                    ' result count.
                    PRV_Fanart_CPage = PRV_Fanart_TPage
                ElseIf PRV_Fanart_CPage < 1 Then
                    PRV_Fanart_CPage = 1
                End If
                Label_Fanart_Page.Text = "Page [" & Strings.Right("0" & CStr(PRV_Fanart_CPage), 2) & "] / [" & Strings.Right("0" & CStr(PRV_Fanart_TPage), 2) & "]"

                '*** Calculate First Element/Last Element
                Dim _First_El As Integer = (PRV_Fanart_CPage * 6) - 6

                '*** Fill Download Array
                Dim x As Integer
                ' Slot filling as for posters: indexes past the last record become "".
                For x = 0 To 5
                    If (_First_El + x) <= xDB.RS_SearchResult.Length - 1 Then
                        _URL(x) = Read_DSItem(xDB.RS_SearchResult(_First_El + x).Item("BannerPath"), "")
                    Else
                        _URL(x) = ""
                    End If
                Next

                '*** Check Download Folder
                If Not Directory.Exists(TVDB_PATH_Images_Fanart & PRV_Fanart_ID) Then
                    Directory.CreateDirectory(TVDB_PATH_Images_Fanart & PRV_Fanart_ID)
                End If

                '*** Reset Pictures
                PB_Fanart_1.Image = PB_DWL_Posters.Image
                ' The boxes are reset with the poster placeholder image, while Show_Image below
                ' receives PB_DWL_Fanart.
                PB_Fanart_2.Image = PB_DWL_Posters.Image
                PB_Fanart_3.Image = PB_DWL_Posters.Image
                PB_Fanart_4.Image = PB_DWL_Posters.Image
                PB_Fanart_5.Image = PB_DWL_Posters.Image
                PB_Fanart_6.Image = PB_DWL_Posters.Image

                '*** Download Pictures
                If Not Show_Image(PB_Fanart_1, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", _URL(0), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_1, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Fanart_2, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", _URL(1), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_2, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Fanart_3, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", _URL(2), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_3, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Fanart_4, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", _URL(3), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_4, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Fanart_5, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", _URL(4), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_5, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If
                If Not Show_Image(PB_Fanart_6, TVDB_PATH_Images_Fanart & PRV_Fanart_ID & "\", _URL(5), TVDB_Mirror & TVDB_Images, PB_DWL_Fanart, Nothing, True, PBAR_Fanart_6, True, 0, 0, False) Then
                    _DWL_Error = _DWL_Error + 1
                End If


            End If

            ' Same status rules as the posters: 0 failures clear the status, 6 switch to offline
            ' mode, anything else reports a download error.
            If _DWL_Error = 0 Then
                Update_Status("", False)
            ElseIf _DWL_Error = 6 Then
                Offline_Mode(True)
                Update_Status(MSG_ServerDown, True)
            Else
                Update_Status(MSG_ErrorDwl_Images, True)
            End If

        Catch ex As Exception
            ' Exceptions, including from directory creation, are only logged.
            Update_LOG("ERROR Show_Fanart: [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Same bounds handling as the poster buttons, applied to the fan art page fields.
    ''' </summary>
    Private Sub PB_Fanart_Prev_Click(sender As Object, e As EventArgs) Handles Label_Fanart_Prev.Click, PB_Fanart_Prev.Click
        PRV_Fanart_CPage = PRV_Fanart_CPage - 1
        If PRV_Fanart_CPage < 1 Then
            PRV_Fanart_CPage = 1
        Else
            ' Uses the series stored by the last Show_Fanart call, which rechecks the page range.
            Call Show_Fanart(PRV_Fanart_ID)
        End If
    End Sub

    ''' <summary>
    ''' Past the last page the value is restored and the view is not reloaded.
    ''' </summary>
    Private Sub PB_Fanart_Next_Click(sender As Object, e As EventArgs) Handles Label_Fanart_Next.Click, PB_Fanart_Next.Click
        PRV_Fanart_CPage = PRV_Fanart_CPage + 1
        If PRV_Fanart_CPage > PRV_Fanart_TPage Then
            PRV_Fanart_CPage = PRV_Fanart_TPage
        Else
            Call Show_Fanart(PRV_Fanart_ID)
        End If
    End Sub

    ''' <summary>
    ''' Also handles the random image boxes through PB_RND_IMG_Click. Unlike the poster handler, it
    ''' shows both wallpaper items and their separator in the menu.
    ''' </summary>
    Private Sub PB_Fanart_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Fanart_1.Click, PB_Fanart_2.Click, PB_Fanart_3.Click, PB_Fanart_4.Click, PB_Fanart_5.Click, PB_Fanart_6.Click
        Try
            ' As with posters, the empty-tag check applies only to left click; right click opens
            ' the menu for any box.
            If e.Button = System.Windows.Forms.MouseButtons.Left And sender.tag <> "" Then
                Dim my_ImgName As String = ""

                '*** Try to strip 
                Try
                    ' A file name that cannot be split out falls back to the full tag text.
                    my_ImgName = Path.GetFileName(sender.tag)
                Catch ex As Exception
                    my_ImgName = sender.tag
                End Try

                TSM_Copy_ImgTmb.Visible = False
                TSM_Set_Wallpaper.Visible = True
                TSM_Set_Wallpaper_Crop.Visible = True
                TSS_CMS_Images.Visible = True
                DAT_ImageMenu_Picture = True
                Call ShowOriginal_Image(sender.tag, my_ImgName, True)
            ElseIf e.Button = MouseButtons.Right Then
                ' The menu items act on the control stored here.
                DAT_ImageMenu_Picture = sender
                TSM_Copy_ImgTmb.Visible = True
                TSM_Set_Wallpaper.Visible = True
                TSM_Set_Wallpaper_Crop.Visible = True
                TSS_CMS_Images.Visible = True
                CMS_FullImage.Show(Cursor.Position.X - 5, Cursor.Position.Y - 5)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Here an empty tag blocks right click as well, so a random box without an image opens neither
    ''' the full view nor the menu.
    ''' </summary>
    Private Sub PB_RND_IMG_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_RND_IMG_1.Click, PB_RND_IMG_2.Click, PB_RND_IMG_3.Click, PB_RND_IMG_4.Click
        ' The random pictures are fan art: a box with an image opens the same full view and menu,
        ' with the wallpaper items.
        If sender.tag <> "" Then PB_Fanart_Click(sender, e)
    End Sub

#End Region


    ''' <summary>
    ''' Form_Config, Form_Donate and Form_About are used through their default form instances; Show
    ''' opens each one modeless, so the main form stays usable.
    ''' </summary>
    Private Sub PB_Config_Click(sender As Object, e As EventArgs) Handles PB_Config.Click, Label_Config.Click
        Form_Config.Show()
    End Sub

    Private Sub PB_Donate_Click(sender As Object, e As EventArgs) Handles PB_Donate.Click, Label_Donate.Click
        Form_Donate.Show()
    End Sub

    Private Sub PB_About_Click(sender As Object, e As EventArgs) Handles PB_About.Click, Label_About.Click
        Form_About.Show()
    End Sub

    Private Sub PB_UpdateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_UpdateAll.Click, Label_UpdateAll.Click
        ' Refuses to start while the DB is being saved.
        If Not CheckDBState() Then Exit Sub

        ' Answering No exits before any refresh; Yes continues to the full update.
        If MessageBox.Show("Updating all the series in the DB may require some time." & vbCrLf & vbCrLf & _
                        "If you need to update a specific series, select it in the list and right click with the mouse." & vbCrLf & vbCrLf & _
                        "Do you want to continue and update all the series?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The refresh runs on the UI thread, so the wait panel is shown only for its duration.
        Show_Wait_Panel("Updating all series")
        ' The empty first argument is passed together with True; the work happens between showing
        ' and hiding the wait panel.
        Refresh_TvDBTree("", True)
        Show_Wait_Panel("")
    End Sub


    ''' <summary>
    ''' The counter rises on every tick, even while PRG_Busy is set. Rotation happens on the first
    ''' non-busy tick once the count passes 5: normally tick 6, or later if the program was busy
    ''' then.
    ''' </summary>
    Public Sub Timer_Fanart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Fanart.Tick
        Try
            PRV_Timer_Fanart = PRV_Timer_Fanart + 1
            If PRG_Busy Then Exit Sub
            If PRV_Timer_Fanart > 5 Then
                ' The count is reset before rotating, so another rotation needs six more ticks.
                PRV_Timer_Fanart = 0
                Call Rotate_Fanart_Images(False)
            End If
        Catch ex As Exception
            ' Rotation errors are logged so the timer keeps running on later ticks.
            Call Update_LOG("ERROR [Rotate_Fanart_Images] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub


#Region "Video Gallery"
    ''' <summary>
    ''' Fills nine video boxes from PRB_DB_VideoGallery, drawing one index per box, and does nothing
    ''' in DEBUG_MODE.
    ''' </summary>
    Sub Rotate_Video_Gallery()
        If DEBUG_MODE Then Exit Sub

        Dim _Used_Indexes As New HashTable
        Dim _RND As Integer
        Dim _MAX_VALUE As Integer
        Dim _VideoID As String = ""

        ' Any count below 9, including 0, clears and hides all nine boxes. The 9-entry minimum
        ' matches the nine draws below.
        If PRB_DB_VideoGallery.Count = 0 Or PRB_DB_VideoGallery.Count < 9 Then

            PB_Youtube_1.Image = Nothing
            PB_Youtube_1.Tag = ""
            PB_Youtube_1.Visible = False

            PB_Youtube_2.Image = Nothing
            PB_Youtube_2.Tag = ""
            PB_Youtube_2.Visible = False

            PB_Youtube_3.Image = Nothing
            PB_Youtube_3.Tag = ""
            PB_Youtube_3.Visible = False

            PB_Youtube_4.Image = Nothing
            PB_Youtube_4.Tag = ""
            PB_Youtube_4.Visible = False

            PB_Youtube_5.Image = Nothing
            PB_Youtube_5.Tag = ""
            PB_Youtube_5.Visible = False

            PB_Youtube_6.Image = Nothing
            PB_Youtube_6.Tag = ""
            PB_Youtube_6.Visible = False

            PB_Youtube_7.Image = Nothing
            PB_Youtube_7.Tag = ""
            PB_Youtube_7.Visible = False

            PB_Youtube_8.Image = Nothing
            PB_Youtube_8.Tag = ""
            PB_Youtube_8.Visible = False

            PB_Youtube_9.Image = Nothing
            PB_Youtube_9.Tag = ""
            PB_Youtube_9.Visible = False
            Exit Sub
        End If

        ' Rotate_Fanart_GetRnd draws below this bound. With 12 entries, draws range over 0..11.
        _MAX_VALUE = PRB_DB_VideoGallery.Count

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        ' All nine draws pass the same _Used_Indexes table to Rotate_Fanart_GetRnd.
        _VideoID = PRB_DB_VideoGallery(_RND)
        ' When Show_Youtube_Image returns False, the box shows the PB_NOT_Screens image.
        If Not Show_Youtube_Image(PB_Youtube_1, _VideoID, False) Then PB_Youtube_1.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_2, _VideoID, False) Then PB_Youtube_2.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_3, _VideoID, False) Then PB_Youtube_3.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_4, _VideoID, False) Then PB_Youtube_4.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_5, _VideoID, False) Then PB_Youtube_5.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_6, _VideoID, False) Then PB_Youtube_6.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_7, _VideoID, False) Then PB_Youtube_7.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        If Not Show_Youtube_Image(PB_Youtube_8, _VideoID, False) Then PB_Youtube_8.Image = PB_NOT_Screens.Image

        '*** Get Random Img
        _RND = Rotate_Fanart_GetRnd(_Used_Indexes, _MAX_VALUE)
        _VideoID = PRB_DB_VideoGallery(_RND)
        ' The ninth box follows the same pattern; a failure does not stop the other draws, since
        ' each box is handled on its own.
        If Not Show_Youtube_Image(PB_Youtube_9, _VideoID, False) Then PB_Youtube_9.Image = PB_NOT_Screens.Image

    End Sub
#End Region


End Class
