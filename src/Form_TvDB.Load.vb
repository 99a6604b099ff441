' Runs once when the main window loads: it checks that the program folder is writable, builds the
' data and image folder tree, makes sure the series and category XML files exist, and loads the
' series database. It then restores the saved window size and position, or switches to a fixed
' compact layout on short screens. The form is shown before the network and refresh steps (proxy,
' mirrors, lists, backup, fanart rotation, update check) so that their status text can be seen.
' Everything after the permission probe runs only when the probe succeeds. PRG_Loading is cleared
' either when the probe fails or near the end of a successful start.
Imports System.IO

Partial Public Class Form_TvDB
   Inherits Form

   ''' <summary>
   ''' Init_PRG_Data runs first, before DAT_Path, PRG_Name and PRG_Version are read below.
   ''' </summary>
   Private Sub Form_TvDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Becomes False only when the folder probe below throws; it gates the entire rest of the
      ' load.
      Dim StartOK As Boolean = True
      Init_PRG_Data(Application.ExecutablePath)

      PRV_DB_VideoHT = New Hashtable
      Me.Text = PRG_Name
      ' The wait cursor goes back to Default only on the successful path, after the startup
      ' network calls have finished.
      Me.Cursor = Cursors.WaitCursor
      Try
         ' Probes write rights by deleting any leftover probe folder, creating it and deleting it
         ' again; any exception from these calls counts as missing rights.
         If IO.Directory.Exists(DAT_Path & "tmpTestAdmRht") = True Then IO.Directory.Delete(DAT_Path & "tmpTestAdmRht")
         IO.Directory.CreateDirectory(DAT_Path & "tmpTestAdmRht")
         If IO.Directory.Exists(DAT_Path & "tmpTestAdmRht") = True Then IO.Directory.Delete(DAT_Path & "tmpTestAdmRht")
      Catch ex As Exception
         StartOK = False
         MessageBox.Show("ERROR: to run " & PRG_Name & " in this directory, your user must have administrator rights." & vbCrLf & vbCrLf & "To use " & PRG_Name & " with your account, you can copy it to another directory." & vbCrLf & vbCrLf & "Otherwise if you want to use it in this directory, you should start " & PRG_Name & " using 'run as administrator'.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
         ' The form is disposed and closed here, and StartOK = False keeps the rest of the method
         ' from touching it afterwards.
         PRG_Loading = False
         Me.Dispose()
         Me.Close()
      End Try
      If StartOK = True Then
         ' DAT_Path is joined without a separator, so every path built here relies on DAT_Path
         ' ending in a backslash.
         TVDB_PATH = DAT_Path & "DB_Data\"
         If IO.Directory.Exists(TVDB_PATH) = False Then IO.Directory.CreateDirectory(TVDB_PATH)
         If IO.Directory.Exists(DAT_Path & "BackupDB") = False Then IO.Directory.CreateDirectory(DAT_Path & "BackupDB")
         TVDB_PATH_Series = TVDB_PATH & "seriesData\"
         If IO.Directory.Exists(TVDB_PATH_Series) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Series)

         ' Only path strings are built here; the matching folders are created in the block that
         ' follows, each one only if it is absent.
         TVDB_PATH_Images = TVDB_PATH & "images\"
         TVDB_PATH_Images_Graphical = TVDB_PATH_Images & "graphical\"
         TVDB_PATH_Images_Poster = TVDB_PATH_Images & "posters\"
         TVDB_PATH_Images_Fanart = TVDB_PATH_Images & "fanart\"
         TVDB_PATH_Images_Season = TVDB_PATH_Images & "seasons\"
         TVDB_PATH_Images_Screen = TVDB_PATH_Images & "screens\"
         TVDB_PATH_Images_Actor = TVDB_PATH_Images & "actors\"
         TVDB_PATH_Images_Youtube = TVDB_PATH_Images & "youtube\"

         If IO.Directory.Exists(TVDB_PATH_Images) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images)
         If IO.Directory.Exists(TVDB_PATH_Images_Graphical) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Graphical)
         If IO.Directory.Exists(TVDB_PATH_Images_Poster) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Poster)
         If IO.Directory.Exists(TVDB_PATH_Images_Fanart) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Fanart)
         If IO.Directory.Exists(TVDB_PATH_Images_Season) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Season)
         If IO.Directory.Exists(TVDB_PATH_Images_Screen) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Screen)
         If IO.Directory.Exists(TVDB_PATH_Images_Actor) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Actor)
         If IO.Directory.Exists(TVDB_PATH_Images_Youtube) = False Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Youtube)

         PRV_DBFile_Series = TVDB_PATH & "TvSeriesDB.xml"
         PRV_DBFile_Categories = TVDB_PATH & "Categories.xml"
         PRV_DBFile_Video = TVDB_PATH & "Video.txt"
         PRV_DBFile_Bloopers = TVDB_PATH & "Bloopers.txt"
         ' A missing or zero-byte series file is rewritten by DB_SaveXML(True) before Class_XMLDB
         ' opens it below, so the loader never gets an absent or empty file.
         If IO.File.Exists(PRV_DBFile_Series) = False Then
            DB_SaveXML(True)
         Else
            If FileLen(PRV_DBFile_Series) = 0 Then DB_SaveXML(True)
         End If
         ' Same rule for the categories file: it is recreated when absent or when FileLen reports
         ' 0 bytes.
         If IO.File.Exists(PRV_DBFile_Categories) = False Then
            DB_Categories_SaveXML(True)
         Else
            If FileLen(PRV_DBFile_Categories) = 0 Then DB_Categories_SaveXML(True)
         End If

         ' This must come after the file checks above; it reads the file that may just have been
         ' written.
         PRV_DB_Series = New Class_XMLDB(PRV_DBFile_Series)

         setSkinBG()
         PB_Blank_Actor.Visible = False
         PictureBox_Star0.Visible = False
         PictureBox_Star1.Visible = False
         PictureBox_Star2.Visible = False
         Label_PRG_Title.Text = PRG_Name & " v" & PRG_Version
         ' The form stays hidden while the layout is adjusted and is shown only after sizing is
         ' done.
         Me.Visible = False
         FRM_ClearFields()
         FRM_ClearAddSeries()
         TreeView_TV.Nodes.Clear()
         Dim FrmH As Integer
         Dim FrmW As Integer
         Try
            ' A saved size is used only when both keys are non-empty. If either side is larger
            ' than the working area, both sides are replaced: a saved 2000x690 on a 1366x728 area
            ' becomes 1366x728.
            If Config_Read("formW", "") <> "" And Config_Read("formH", "") <> "" Then
               FrmW = Convert.ToInt32(Config_Read("formW", ""))
               FrmH = Convert.ToInt32(Config_Read("formH", ""))
               If FrmW > Screen.PrimaryScreen.WorkingArea.Width Or FrmH > Screen.PrimaryScreen.WorkingArea.Height Then
                  FrmW = Screen.PrimaryScreen.WorkingArea.Width
                  FrmH = Screen.PrimaryScreen.WorkingArea.Height
               End If
            Else
               ' Defaults used when no size has been saved.
               FrmW = 930
               FrmH = 690
            End If

            Dim FrmX As Integer
            Dim FrmY As Integer
            ' The saved position is clamped against the size applied further down, FrmW/FrmH.
            ' Negative values become 0, so X = -50 gives X = 0.
            If Config_Read("formX", "") <> "" And Config_Read("formY", "") <> "" Then
               FrmX = Convert.ToInt32(Config_Read("formX", ""))
               FrmY = Convert.ToInt32(Config_Read("formY", ""))
               ' With a working-area width of 1366 and FrmW 930, a saved X of 600 is cut to 436,
               ' so the right edge stays on screen.
               If FrmX > Screen.PrimaryScreen.WorkingArea.Width - FrmW Then FrmX = Screen.PrimaryScreen.WorkingArea.Width - FrmW
               If FrmY > Screen.PrimaryScreen.WorkingArea.Height - FrmH Then FrmY = Screen.PrimaryScreen.WorkingArea.Height - FrmH
               If FrmX < 0 Then FrmX = 0
               If FrmY < 0 Then FrmY = 0
               ' The location is set only when both coordinates were saved; otherwise the form
               ' keeps its designer start position.
               Me.Location = New Point(FrmX, FrmY)
            End If
         Catch ex As Exception
            ' A non-numeric saved value makes Convert.ToInt32 throw; the size falls back to
            ' 930x690, and the location is not set because the assignment comes last in the Try.
            FrmW = 930
            FrmH = 690
         End Try

         'Netbook Mode
         If Screen.PrimaryScreen.WorkingArea.Height < 700 Or Config_Read("forceNetbookRes", "") = "Y" Then
            ' Compact mode starts when the working area is under 700 pixels tall or
            ' forceNetbookRes is "Y". The saved FrmW/FrmH are ignored in this branch.
            ListView_VGallery_TVSeries.Anchor = AnchorStyles.Top Or AnchorStyles.Left

            'Fix for Maximizing bug in Netbook 600x1024
            Me.MaximumSize = New Point(930, 565)
            ' With minimum and maximum both 930x565, the user cannot resize the window in this
            ' mode.
            Me.MinimumSize = New Point(930, 565)

            Me.Size = Me.MaximumSize
            ' The location was clamped earlier against FrmW/FrmH, but the size has since changed,
            ' so it is clamped again against the real size. With a 1024-wide area and width 930,
            ' an X of 200 becomes 94.
            If Me.Location.X > Screen.PrimaryScreen.WorkingArea.Width - Me.Width Then
               Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Me.Location.Y)
            End If
            If Me.Location.Y > Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
               Me.Location = New Point(Me.Location.X, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
            End If
            If Me.Location.X < 0 Then
               Me.Location = New Point(0, Me.Location.Y)
            End If
            If Me.Location.Y < 0 Then
               Me.Location = New Point(Me.Location.X, 0)
            End If

            'this controls must be hidden for smaller screen
            PB_RND_IMG_1.Visible = False
            PB_RND_IMG_2.Visible = False
            PB_RND_IMG_3.Visible = False
            PB_RND_IMG_4.Visible = False
            PB_Rotate_Fanart.Visible = False

            'adjust TvSeries Label line
            TabControl_Tv.Location = New Point(TabControl_Tv.Location.X, 5)
            ' The tab control is moved to Y 5 and given a height of 455 (468 - 13), which fits
            ' inside the 565-pixel window.
            TabControl_Tv.Size = New Point(TabControl_Tv.Size.Width, 468 - 13)
            ' These moves are chained: the line goes 2 pixels under the URL label, then the
            ' disclaimer goes 2 pixels under the line's new position, so their order matters.
            Label_Line_Video.Location = New Point(Label_Line_Video.Location.X, Label_Video_URL.Location.Y + Label_Video_URL.Size.Height + 2)
            Label_Video_Disclaimer.Location = New Point(Label_Video_Disclaimer.Location.X, Label_Line_Video.Location.Y + 2)
            Label_Video_Indexed.Visible = False
            Label_EpOverview.Size = New Point(355, Label_EpOverview.Size.Height)

            ' The screenshot is placed 23 pixels below the network box, and its progress bar 98
            ' pixels below the screenshot.
            PB_Series_Screen.Location = New Point(PB_Series_Screen.Location.X, TB_Series_Network.Location.Y + 23)
            PBAR_Screen.Location = New Point(PBAR_Screen.Location.X, PB_Series_Screen.Location.Y + 98)

            'raise some controls
            PB_Posters_1.Location = New Point(PB_Posters_1.Location.X + 12, 0)
            PB_Posters_2.Location = New Point(PB_Posters_2.Location.X, 0)
            PB_Posters_3.Location = New Point(PB_Posters_3.Location.X - 12, 0)
            ' Each progress bar sits 2 pixels right of and 198 pixels below its poster's new
            ' location, so the posters must be moved first.
            PBAR_Posters_1.Location = New Point(PB_Posters_1.Location.X + 2, PB_Posters_1.Location.Y + 198)
            PBAR_Posters_2.Location = New Point(PB_Posters_2.Location.X + 2, PB_Posters_2.Location.Y + 198)
            PBAR_Posters_3.Location = New Point(PB_Posters_3.Location.X + 2, PB_Posters_3.Location.Y + 198)

            'new position for bottom controls
            PB_Posters_4.Location = New Point(PB_Posters_4.Location.X + 12, PB_Posters_1.Location.Y + PB_Posters_1.Size.Height + 1)
            ' The second row starts one pixel under poster 1's new bottom edge: with poster 1 at Y
            ' 0 and height H, posters 4 to 6 go to Y H+1.
            PB_Posters_5.Location = New Point(PB_Posters_5.Location.X, PB_Posters_1.Location.Y + PB_Posters_1.Size.Height + 1)
            PB_Posters_6.Location = New Point(PB_Posters_6.Location.X - 12, PB_Posters_1.Location.Y + PB_Posters_1.Size.Height + 1)
            PBAR_Posters_4.Location = New Point(PB_Posters_4.Location.X + 2, PB_Posters_4.Location.Y + 198)
            PBAR_Posters_5.Location = New Point(PB_Posters_5.Location.X + 2, PB_Posters_5.Location.Y + 198)
            PBAR_Posters_6.Location = New Point(PB_Posters_6.Location.X + 2, PB_Posters_6.Location.Y + 198)

            'adjust bottom buttons - shift to left
            PB_Posters_Prev.Location = New Point(1, PB_Posters_Prev.Location.Y)
            ' BringToFront keeps the paging buttons and the page label above the moved images,
            ' which may now overlap them.
            PB_Posters_Prev.BorderStyle = BorderStyle.FixedSingle
            PB_Posters_Prev.BringToFront()
            PB_Posters_Next.Location = New Point(530, PB_Posters_Next.Location.Y)
            PB_Posters_Next.BorderStyle = BorderStyle.FixedSingle
            PB_Posters_Next.BringToFront()
            Label_Posters_Page.Location = New Point(Label_Posters_Page.Location.X, Label_Posters_Page.Location.Y + 8)
            Label_Posters_Page.BorderStyle = BorderStyle.FixedSingle
            Label_Posters_Page.BringToFront()
            ' Only the text links are hidden; paging still works through the picture buttons.
            Label_Posters_Prev.Visible = False
            Label_Posters_Next.Visible = False
            'fanart
            'raise some controls
            PB_Fanart_1.Location = New Point(PB_Fanart_1.Location.X + 5, 0)
            ' Fanart becomes three rows of two. Each row is one pixel under the row above, and
            ' each bar sits 130 pixels below its image.
            PB_Fanart_2.Location = New Point(PB_Fanart_2.Location.X - 5, 0)
            PBAR_Fanart_1.Location = New Point(PB_Fanart_1.Location.X + 2, PB_Fanart_1.Location.Y + 130)
            PBAR_Fanart_2.Location = New Point(PB_Fanart_2.Location.X + 2, PB_Fanart_2.Location.Y + 130)
            'new position for bottom controls
            PB_Fanart_3.Location = New Point(PB_Fanart_1.Location.X, PB_Fanart_1.Location.Y + PB_Fanart_1.Size.Height + 1)
            PB_Fanart_4.Location = New Point(PB_Fanart_2.Location.X, PB_Fanart_1.Location.Y + PB_Fanart_1.Size.Height + 1)
            PBAR_Fanart_3.Location = New Point(PB_Fanart_3.Location.X + 2, PB_Fanart_3.Location.Y + 130)
            PBAR_Fanart_4.Location = New Point(PB_Fanart_4.Location.X + 2, PB_Fanart_4.Location.Y + 130)
            ' The third row is placed from the second row's already-updated location.
            PB_Fanart_5.Location = New Point(PB_Fanart_1.Location.X, PB_Fanart_3.Location.Y + PB_Fanart_3.Size.Height + 1)
            PB_Fanart_6.Location = New Point(PB_Fanart_2.Location.X, PB_Fanart_3.Location.Y + PB_Fanart_3.Size.Height + 1)
            PBAR_Fanart_5.Location = New Point(PB_Fanart_5.Location.X + 2, PB_Fanart_5.Location.Y + 130)
            PBAR_Fanart_6.Location = New Point(PB_Fanart_6.Location.X + 2, PB_Fanart_6.Location.Y + 130)

            'adjust bottom buttons - shift to left
            PB_Fanart_Prev.Location = New Point(1, PB_Fanart_Prev.Location.Y)
            PB_Fanart_Prev.BorderStyle = BorderStyle.FixedSingle
            PB_Fanart_Prev.BringToFront()
            PB_Fanart_Next.Location = New Point(530, PB_Fanart_Next.Location.Y)
            PB_Fanart_Next.BorderStyle = BorderStyle.FixedSingle
            PB_Fanart_Next.BringToFront()
            Label_Fanart_Page.Location = New Point(Label_Fanart_Page.Location.X, Label_Fanart_Page.Location.Y + 8)
            Label_Fanart_Page.BorderStyle = BorderStyle.FixedSingle
            Label_Fanart_Page.BringToFront()
            Label_Fanart_Prev.Visible = False
            Label_Fanart_Next.Visible = False


            'VideoGallery tabs
            Label_VideoGallery_Disclaimer.Visible = False
            Label_VideoGallery_Indexed.Visible = False
            Label_Line_VideoGallery2.Visible = False
            'Bloopers Tab
            Label_Bloopers_Disclaimer.Visible = False
            Label_Bloopers_Indexed.Visible = False
            Label_Line_Bloopers.Visible = False

            ' The thumbnails move up 1, 2 or 3 pixels by row (1-3, 4-6, 7-9), which tightens the
            ' gaps between rows.
            PB_Youtube_1.Location = New Point(PB_Youtube_1.Location.X, PB_Youtube_1.Location.Y - 1)
            PB_Youtube_2.Location = New Point(PB_Youtube_2.Location.X, PB_Youtube_2.Location.Y - 1)
            PB_Youtube_3.Location = New Point(PB_Youtube_3.Location.X, PB_Youtube_3.Location.Y - 1)
            PB_Youtube_4.Location = New Point(PB_Youtube_4.Location.X, PB_Youtube_4.Location.Y - 2)
            PB_Youtube_5.Location = New Point(PB_Youtube_5.Location.X, PB_Youtube_5.Location.Y - 2)
            PB_Youtube_6.Location = New Point(PB_Youtube_6.Location.X, PB_Youtube_6.Location.Y - 2)
            PB_Youtube_7.Location = New Point(PB_Youtube_7.Location.X, PB_Youtube_7.Location.Y - 3)
            PB_Youtube_8.Location = New Point(PB_Youtube_8.Location.X, PB_Youtube_8.Location.Y - 3)
            PB_Youtube_9.Location = New Point(PB_Youtube_9.Location.X, PB_Youtube_9.Location.Y - 3)

            ListView_VGallery_TVSeries.Location = New Point(ListView_VGallery_TVSeries.Location.X, ListView_VGallery_TVSeries.Location.Y - 2)

            ' The list is anchored top, left and right, with its height fixed at 148.
            ListView_Bloopers.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            ListView_Bloopers.Size = New Point(ListView_Bloopers.Size.Width, 148)

            ' This flag is set only in this branch; the standard-resolution branch leaves it
            ' untouched.
            PRG_NetbookMode = True
         Else
            'standard res
            Me.Size = New Point(FrmW, FrmH)
         End If
         ' The divider label is forced to a height of 1 pixel in both layouts.
         Label_Data_Line.Size = New Point(Label_Data_Line.Size.Width, 1)

         ' The form is shown before the network calls below, so Update_Status messages are visible
         ' while they run.
         Me.Show()
         Update_Status("Downloading mirrors list from thetvdb.com - please wait")
         If Config_Read("autoEnableProxy", "") = "Y" Then
            ' When a mirrors request returns Nothing, "proxy" is saved as "Y", and otherwise as
            ' "N". This happens before init_Proxy runs.
            If WEB_GetDS(TVDB_Mirrors, False) Is Nothing Then
               Config_Save("proxy", "Y", "", False)
            Else
               Config_Save("proxy", "N", "", False)
            End If
         End If
         init_Proxy()
         init_Mirrors(False)
         Refresh_VideoList()
         Refresh_TvDBTree("", False)
         Refresh_Categories()
         Refresh_Location()


         ' A key that is missing reads as "", which is not "N", so backup, random fanart and
         ' update checking are on unless they are explicitly turned off.
         If Config_Read("backupDB", "") <> "N" Then
            Backup_Database()
         End If

         ' An interval of 60000 milliseconds is one minute.
         Timer_Fanart.Interval = 60000
         If Config_Read("randomFanart", "") <> "N" Then
            ' The argument is True only when randomFanart is saved as "N".
            Rotate_Fanart_Images(False)
         Else
            Rotate_Fanart_Images(True)
         End If

         If Config_Read("checkUpdate", "") <> "N" Then
            Update_Status("Checking software updates - please wait")
            WEB_CheckUpdate(True, Nothing)
         End If

         Update_Status("")
         Me.Cursor = Cursors.Default
         set_FormTitle()

         'Youtube support in DEV stage
         If Config_Read("DEV_Youtube", "") = "Y" Then
            DEV_Youtube = True
         End If

         ' Both browsers start with a black placeholder page until a video is chosen.
         WebBrowser_VideoGallery.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a video</p></body>"
         WebBrowser_Bloopers.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a video</p></body>"

         GroupBox_Wait.Visible = False
         ' Loading is marked finished once the UI is ready, before the language prompt and
         ' donation check.
         PRG_Loading = False

         ' On first run no language is saved, so "en" is stored and the notice appears; after that
         ' the saved value is always read.
         If Config_Read("seriesLanguage", "") = "" Then
            TVDB_Language = "en"
            Config_Save("seriesLanguage", "en", "", False)
            MessageBox.Show("Free TvDB support multiple series languages!" & vbCrLf & vbCrLf & "You can select your default language in the options.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
         Else
            TVDB_Language = Config_Read("seriesLanguage", "")
         End If

         WEB_Verify_MD5_EXE()
         Try
            ' The donate form opens only when the series data exists, has a Length over 10, and
            ' Donate_Verify returns False. Any exception is swallowed so the load still completes.
            If PRV_DB_Series.RS_Data Is Nothing = False Then
               If PRV_DB_Series.RS_Data.Length > 10 Then
                  If Donate_Verify() = False Then
                     Form_Donate.Show()
                  End If
               End If
            End If
         Catch ex As Exception
         End Try

         Try
            ' Spaces are removed from PRG_Name for the query value; navigation errors are ignored.
            WebBrowser_Stats.Navigate(WEB_Site_Stats & "?source=" & PRG_Name.Replace(" ", ""))
         Catch ex As Exception
         End Try
      End If
   End Sub

End Class
