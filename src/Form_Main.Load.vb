' Prepares the main window at startup: it resolves and creates the on-disk data folders, seeds
' missing or empty XML databases, restores the saved window size and position, and loads the tree,
' lists and settings before the user works with the form. Control runs in one pass, and it stops
' early when the rights check fails. Otherwise it builds paths, opens the series database, picks a
' normal or a fixed small-screen layout, shows the form, and then runs network, backup, fanart,
' language and update steps. PRG_Loading is raised for the whole sequence and cleared on each path
' out. PRG_Exit is checked last, whichever branch ran.
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    'FORM

    Private Sub Form_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' PRG_Loading stays True until either the no-rights exit or the point where the wait panel
        ' is cleared near the end.
        Init_PRG_Data(Application.ExecutablePath) : PRG_Loading = True

        ' Every folder path here is built by plain concatenation and ends in a backslash, so later
        ' code can append a file name directly; this depends on DAT_Path itself ending in a
        ' separator.
        DAT_PathTemp = DAT_Path & "tempData\"

        ' Both tables are created empty here, before any of the refresh steps below can fill them.
        PRV_DB_VideoHT = New Hashtable : PRV_DB_VideoBloopersHT = New Hashtable

        ' The admin check must run before the branch below, which reads PRG_AdminRights.
        Me.Text = PRG_Name : Me.Cursor = Cursors.WaitCursor : TreeView_TV.Nodes.Clear() : Admin_Rights_Check()

        ' Without rights, no folder or database file is touched; the loading flag is cleared and
        ' the application is asked to exit.
        If PRG_AdminRights = False Then
            PRG_Loading = False : Application.Exit()
        Else
            TVDB_PATH = DAT_Path & "DB_Data\"

            ' Each folder is created only when missing, so repeated starts leave existing data in
            ' place.
            If (IO.Directory.Exists(TVDB_PATH) = False) Then IO.Directory.CreateDirectory(TVDB_PATH)
            If (IO.Directory.Exists(DAT_Path & "BackupDB") = False) Then IO.Directory.CreateDirectory(DAT_Path & "BackupDB")

            TVDB_PATH_Series = TVDB_PATH & "seriesData\"
            If (IO.Directory.Exists(TVDB_PATH_Series) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Series)

            TVDB_PATH_Images = TVDB_PATH & "images\"
            TVDB_PATH_Images_IMDB = TVDB_PATH_Images & "imdb\" : TVDB_PATH_Images_Graphical = TVDB_PATH_Images & "graphical\"
            TVDB_PATH_Images_Poster = TVDB_PATH_Images & "posters\" : TVDB_PATH_Images_Fanart = TVDB_PATH_Images & "fanart\"
            TVDB_PATH_Images_Season = TVDB_PATH_Images & "seasons\" : TVDB_PATH_Images_Screen = TVDB_PATH_Images & "screens\"
            TVDB_PATH_Images_Actor = TVDB_PATH_Images & "actors\" : TVDB_PATH_Images_Youtube = TVDB_PATH_Images & "youtube\"
            TVDB_PATH_ActiveWallpaperDir = TVDB_PATH & "windowsWallpaper\"

            ' The image parent folder is checked before its subfolders, and each cache folder
            ' exists before any download tries to write into it.
            If (IO.Directory.Exists(TVDB_PATH_Images) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images)
            If (IO.Directory.Exists(TVDB_PATH_Images_IMDB) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_IMDB)
            If (IO.Directory.Exists(TVDB_PATH_Images_Graphical) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Graphical)
            If (IO.Directory.Exists(TVDB_PATH_Images_Poster) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Poster)
            If (IO.Directory.Exists(TVDB_PATH_Images_Fanart) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Fanart)
            If (IO.Directory.Exists(TVDB_PATH_Images_Season) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Season)
            If (IO.Directory.Exists(TVDB_PATH_Images_Screen) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Screen)
            If (IO.Directory.Exists(TVDB_PATH_Images_Actor) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Actor)
            If (IO.Directory.Exists(TVDB_PATH_Images_Youtube) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_Images_Youtube)
            If (IO.Directory.Exists(TVDB_PATH_ActiveWallpaperDir) = False) Then IO.Directory.CreateDirectory(TVDB_PATH_ActiveWallpaperDir)

            ' Only the two XML files are seeded below; the Video and Bloopers text files get paths
            ' here but no creation step.
            PRV_DBFile_Series = TVDB_PATH & "TvSeriesDB.xml"
            PRV_DBFile_Categories = TVDB_PATH & "Categories.xml"
            PRV_DBFile_Video = TVDB_PATH & "Video.txt"
            PRV_DBFile_Bloopers = TVDB_PATH & "Bloopers.txt"

            ' A missing or zero-length series file is rewritten by DB_SaveXML(True) first, so the
            ' Class_XMLDB opened below is not handed an absent or empty file.
            If IO.File.Exists(PRV_DBFile_Series) = False Then
                DB_SaveXML(True)
            Else
                If FileLen(PRV_DBFile_Series) = 0 Then DB_SaveXML(True)
            End If

            ' The categories file follows the same rule: it is rewritten when missing or zero
            ' bytes long.
            If IO.File.Exists(PRV_DBFile_Categories) = False Then
                DB_Categories_SaveXML(True, False)
            Else
                If FileLen(PRV_DBFile_Categories) = 0 Then DB_Categories_SaveXML(True, False)
            End If

            PRV_DB_Series = New Class_XMLDB(PRV_DBFile_Series)

            ' The YouTube parser flag is reset on every start.
            TVDB_YouTube_Parser.YT_Initialized = False : setSkinBG()

            PB_Blank_Actor.Visible = False
            PictureBox_Star0.Visible = False : PictureBox_Star1.Visible = False : PictureBox_Star2.Visible = False

            ' The wait panel stays up through the whole load and is called again with an empty
            ' message once loading is done.
            Panel_Wait.Location = New Point(500, 150) : Show_Wait_Panel("Initializing software")
            Panel_YouTube_Opening.Location = New Point(6, 376) : Label_PRG_Title.Text = PRG_Name & " v" & PRG_Version

            ' The form stays hidden while its size and layout are worked out, and the later Show
            ' call reveals it.
            Me.Visible = False : FRM_ClearFields(True) : FRM_ClearAddSeries()

            Dim formW As Integer, formH As Integer, formX As Integer, formY As Integer

            ' A non-numeric saved value makes Convert.ToInt32 throw, and the Catch only resets the
            ' size, so a position already applied is kept.
            Try
                ' Both width and height must be saved, or else the default 930x690 is used; And
                ' evaluates both reads even when the first is empty.
                If Config_Read("formW", "", False) <> "" And Config_Read("formH", "", False) <> "" Then
                    formW = Convert.ToInt32(Config_Read("formW", "", False))
                    formH = Convert.ToInt32(Config_Read("formH", "", False))

                    ' If either dimension is too large, both take the full working area. For
                    ' example, a saved 1200x800 on a 1280x720 area fails on height and becomes
                    ' 1280x720.
                    If ((formW > Screen.PrimaryScreen.WorkingArea.Width) Or (formH > Screen.PrimaryScreen.WorkingArea.Height)) Then
                        formW = Screen.PrimaryScreen.WorkingArea.Width
                        formH = Screen.PrimaryScreen.WorkingArea.Height
                    End If
                Else
                    formW = 930 : formH = 690
                End If

                ' The position is restored only when both X and Y are saved; otherwise the
                ' designer's start position applies.
                If Config_Read("formX", "", False) <> "" And Config_Read("formY", "", False) <> "" Then
                    formX = Convert.ToInt32(Config_Read("formX", "", False))
                    formY = Convert.ToInt32(Config_Read("formY", "", False))

                    ' These clamps use formW/formH, the size applied further down outside netbook
                    ' mode; netbook mode clamps again for its own size.
                    If formX > Screen.PrimaryScreen.WorkingArea.Width - formW Then formX = Screen.PrimaryScreen.WorkingArea.Width - formW
                    If formY > Screen.PrimaryScreen.WorkingArea.Height - formH Then formY = Screen.PrimaryScreen.WorkingArea.Height - formH

                    ' The lower bounds run after the upper clamps, so a form as wide as the
                    ' screen, or wider, ends at 0, and a saved X of -50 also becomes 0.
                    If formX < 0 Then formX = 0
                    If formY < 0 Then formY = 0

                    ' Manual start position is needed for the Location set next to be honoured
                    ' when the form is shown.
                    Me.StartPosition = FormStartPosition.Manual
                    Me.Location = New Point(formX, formY)
                End If
            Catch myException As Exception
                ' Only the size falls back to the 930x690 default here.
                formW = 930 : formH = 690
            End Try


            ' Small-screen mode applies when the working area is under 700 pixels high or the
            ' forceNetbookRes setting is "Y". Setting the minimum and maximum to the same 930x565
            ' stops the user from resizing.
            If (Screen.PrimaryScreen.WorkingArea.Height < 700) Or Config_Read("forceNetbookRes", "", False) = "Y" Then
                ListView_VGallery_TVSeries.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                Me.MaximumSize = New Size(930, 565) : Me.MinimumSize = New Size(930, 565)

                Me.Size = Me.MaximumSize

                ' The position is clamped again against this fixed size. For example, with a
                ' working height of 600 and a saved Y of 200, the bound is 600-565=35, so Y
                ' becomes 35.
                If Me.Location.X > (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) Then Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Me.Location.Y)
                If Me.Location.Y > (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) Then Me.Location = New Point(Me.Location.X, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
                If Me.Location.X < 0 Then Me.Location = New Point(0, Me.Location.Y)
                If Me.Location.Y < 0 Then Me.Location = New Point(Me.Location.X, 0)

                ' The random image boxes and the fanart rotation box are hidden to free space in
                ' the shorter window.
                PB_RND_IMG_1.Visible = False : PB_RND_IMG_2.Visible = False
                PB_RND_IMG_3.Visible = False : PB_RND_IMG_4.Visible = False : PB_Rotate_Fanart.Visible = False

                ' The tab control is moved up to y=5 and cut to 455 pixels high to fit the
                ' 565-pixel window.
                TabControl_Tv.Location = New Point(TabControl_Tv.Location.X, 5) : TabControl_Tv.Size = New Size(TabControl_Tv.Size.Width, 455)
                Label_Line_Video.Visible = False : Label_Video_Disclaimer.Visible = False
                Label_EpOverview.Size = New Size(355, Label_EpOverview.Size.Height)

                'Series Tab
                PB_Series_Screen.Location = New Point(PB_Series_Screen.Location.X, TB_Series_Network.Location.Y + 23)
                ' The screenshot's progress bar sits 98 pixels below the top of the screenshot,
                ' which is placed 23 pixels under the network field.
                PBAR_Screen.Location = New Point(PBAR_Screen.Location.X, PB_Series_Screen.Location.Y + 98)

                'Posters Tab
                PB_Posters_1.Location = New Point(PB_Posters_1.Location.X + 12, 0) : PB_Posters_2.Location = New Point(PB_Posters_2.Location.X, 0)
                ' The outer poster columns move 12 pixels toward the middle, and the top row is
                ' moved to y=0.
                PB_Posters_3.Location = New Point(PB_Posters_3.Location.X - 12, 0)
                ' Each poster's progress bar sits 2 pixels in from its left edge and 198 pixels
                ' below its top.
                PBAR_Posters_1.Location = New Point(PB_Posters_1.Location.X + 2, PB_Posters_1.Location.Y + 198)
                PBAR_Posters_2.Location = New Point(PB_Posters_2.Location.X + 2, PB_Posters_2.Location.Y + 198)
                PBAR_Posters_3.Location = New Point(PB_Posters_3.Location.X + 2, PB_Posters_3.Location.Y + 198)

                ' The second poster row starts 1 pixel below the bottom of the first, using the
                ' same inward shifts.
                PB_Posters_4.Location = New Point(PB_Posters_4.Location.X + 12, PB_Posters_1.Location.Y + PB_Posters_1.Size.Height + 1)
                PB_Posters_5.Location = New Point(PB_Posters_5.Location.X, PB_Posters_1.Location.Y + PB_Posters_1.Size.Height + 1)
                PB_Posters_6.Location = New Point(PB_Posters_6.Location.X - 12, PB_Posters_1.Location.Y + PB_Posters_1.Size.Height + 1)
                PBAR_Posters_4.Location = New Point(PB_Posters_4.Location.X + 2, PB_Posters_4.Location.Y + 198)
                PBAR_Posters_5.Location = New Point(PB_Posters_5.Location.X + 2, PB_Posters_5.Location.Y + 198)
                PBAR_Posters_6.Location = New Point(PB_Posters_6.Location.X + 2, PB_Posters_6.Location.Y + 198)

                ' The Prev and Next arrows are fixed at x=1 and x=530, given borders and brought
                ' to the front so they draw above the shifted posters.
                PB_Posters_Prev.Location = New Point(1, PB_Posters_Prev.Location.Y) : PB_Posters_Prev.BorderStyle = BorderStyle.FixedSingle : PB_Posters_Prev.BringToFront()
                PB_Posters_Next.Location = New Point(530, PB_Posters_Next.Location.Y) : PB_Posters_Next.BorderStyle = BorderStyle.FixedSingle : PB_Posters_Next.BringToFront()
                Label_Posters_Page.Location = New Point(Label_Posters_Page.Location.X, Label_Posters_Page.Location.Y + 8) : Label_Posters_Page.BorderStyle = BorderStyle.FixedSingle : Label_Posters_Page.BringToFront()
                Label_Posters_Prev.Visible = False : Label_Posters_Next.Visible = False

                'Fanart Tab
                PB_Fanart_1.Location = New Point(PB_Fanart_1.Location.X + 5, 0) : PB_Fanart_2.Location = New Point(PB_Fanart_2.Location.X - 5, 0)
                ' Fanart runs in two columns of three rows; each progress bar sits 2 pixels in and
                ' 130 pixels below its image.
                PBAR_Fanart_1.Location = New Point(PB_Fanart_1.Location.X + 2, PB_Fanart_1.Location.Y + 130)
                PBAR_Fanart_2.Location = New Point(PB_Fanart_2.Location.X + 2, PB_Fanart_2.Location.Y + 130)

                ' Each fanart row starts 1 pixel below the previous row's bottom edge.
                PB_Fanart_3.Location = New Point(PB_Fanart_1.Location.X, PB_Fanart_1.Location.Y + PB_Fanart_1.Size.Height + 1)
                PB_Fanart_4.Location = New Point(PB_Fanart_2.Location.X, PB_Fanart_1.Location.Y + PB_Fanart_1.Size.Height + 1)
                PBAR_Fanart_3.Location = New Point(PB_Fanart_3.Location.X + 2, PB_Fanart_3.Location.Y + 130)
                PBAR_Fanart_4.Location = New Point(PB_Fanart_4.Location.X + 2, PB_Fanart_4.Location.Y + 130)
                PB_Fanart_5.Location = New Point(PB_Fanart_1.Location.X, PB_Fanart_3.Location.Y + PB_Fanart_3.Size.Height + 1)
                PB_Fanart_6.Location = New Point(PB_Fanart_2.Location.X, PB_Fanart_3.Location.Y + PB_Fanart_3.Size.Height + 1)
                PBAR_Fanart_5.Location = New Point(PB_Fanart_5.Location.X + 2, PB_Fanart_5.Location.Y + 130)
                PBAR_Fanart_6.Location = New Point(PB_Fanart_6.Location.X + 2, PB_Fanart_6.Location.Y + 130)

                PB_Fanart_Prev.Location = New Point(1, PB_Fanart_Prev.Location.Y) : PB_Fanart_Prev.BorderStyle = BorderStyle.FixedSingle : PB_Fanart_Prev.BringToFront()
                PB_Fanart_Next.Location = New Point(530, PB_Fanart_Next.Location.Y) : PB_Fanart_Next.BorderStyle = BorderStyle.FixedSingle : PB_Fanart_Next.BringToFront()
                Label_Fanart_Page.Location = New Point(Label_Fanart_Page.Location.X, Label_Fanart_Page.Location.Y + 8) : Label_Fanart_Page.BorderStyle = BorderStyle.FixedSingle : Label_Fanart_Page.BringToFront()
                Label_Fanart_Prev.Visible = False : Label_Fanart_Next.Visible = False

                'Video Gallery Tab
                Label_VideoGallery_Disclaimer.Visible = False : Label_VideoGallery_Indexed.Visible = False : Label_Line_VideoGallery2.Visible = False
                Label_Bloopers_Disclaimer.Visible = False : Label_Bloopers_Indexed.Visible = False : Label_Line_Bloopers.Visible = False
                ' The YouTube thumbnail rows move up 1, 2 and 3 pixels in turn, closing the gaps
                ' between rows.
                PB_Youtube_1.Location = New Point(PB_Youtube_1.Location.X, PB_Youtube_1.Location.Y - 1) : PB_Youtube_2.Location = New Point(PB_Youtube_2.Location.X, PB_Youtube_2.Location.Y - 1) : PB_Youtube_3.Location = New Point(PB_Youtube_3.Location.X, PB_Youtube_3.Location.Y - 1)
                PB_Youtube_4.Location = New Point(PB_Youtube_4.Location.X, PB_Youtube_4.Location.Y - 2) : PB_Youtube_5.Location = New Point(PB_Youtube_5.Location.X, PB_Youtube_5.Location.Y - 2) : PB_Youtube_6.Location = New Point(PB_Youtube_6.Location.X, PB_Youtube_6.Location.Y - 2)
                PB_Youtube_7.Location = New Point(PB_Youtube_7.Location.X, PB_Youtube_7.Location.Y - 3) : PB_Youtube_8.Location = New Point(PB_Youtube_8.Location.X, PB_Youtube_8.Location.Y - 3) : PB_Youtube_9.Location = New Point(PB_Youtube_9.Location.X, PB_Youtube_9.Location.Y - 3)
                ListView_VGallery_TVSeries.Location = New Point(ListView_VGallery_TVSeries.Location.X, ListView_VGallery_TVSeries.Location.Y - 2)

                'Bloopers Tab
                ListView_Bloopers.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                ' The bloopers list is anchored to the top, left and right and fixed at 148 pixels
                ' high, so it does not grow with the form.
                ListView_Bloopers.Size = New Size(ListView_Bloopers.Size.Width, 148)

                'Main Form
                PRG_NetbookMode = True
            Else
                ' Outside small-screen mode, the saved or default size from the block above is
                ' applied.
                Me.Size = New Size(formW, formH)
            End If

            ' The separator label is made 1 pixel high before the form is finally shown.
            Label_Data_Line.Size = New Size(Label_Data_Line.Size.Width, 1) : Me.Show()
            Update_Status("Downloading mirrors list from thetvdb.com - please wait", False)

            If Config_Read("autoEnableProxy", "", False) = "Y" Then
                ' When auto-proxy is on, a failed mirror download that set WEB_Error_Proxy saves
                ' proxy=Y, and a success saves N. A failure without that flag leaves the setting
                ' as it was.
                If WEB_Get(TVDB_Mirrors, False, False, False, False, False, False, "") Is Nothing Then
                    If WEB_Error_Proxy = True Then Config_Save("proxy", "Y", "", False, False)
                Else
                    Config_Save("proxy", "N", "", False, False)
                End If
            End If

            ' init_Proxy runs after the probe, so it reads whichever proxy setting was just saved.
            init_Proxy() : check_ZIPLIB(Label_Wait)

            Refresh_TvDBTree("", False) : Refresh_Categories() : Refresh_Location() : Refresh_VideoList()

            ' Any value other than "N", including an unset one, backs up on every start. "N"
            ' together with backupDBweek="Y" backs up weekly, and any other combination skips the
            ' backup.
            If Config_Read("backupDB", "", False) <> "N" Then
                Backup_Database()
            Else
                If Config_Read("backupDBweek", "", False) = "Y" Then

                    Try
                        Dim backupDBlast As String = Config_Read("backupDBlast", "", False)

                        If backupDBlast = "" Then
                            Backup_Database()
                        Else
                            ' The last backup is stored as three dash-separated numbers read as
                            ' year, month and day. A value that does not parse throws, and the
                            ' empty Catch skips the backup without a message.
                            Dim lastBackupDateArray() As String = backupDBlast.Split("-"c)
                            Dim lastBackupDate As New Date(Convert.ToInt32(lastBackupDateArray(0)), Convert.ToInt32(lastBackupDateArray(1)), Convert.ToInt32(lastBackupDateArray(2)))

                            ' lastBackupDate has no time of day, so the backup runs from the first
                            ' moment of the seventh calendar day after the stored date.
                            If Now() > lastBackupDate.AddDays(7) Then
                                Backup_Database()
                            End If
                        End If
                    Catch myException As Exception
                    End Try

                End If
            End If

            ' The fanart timer ticks every 60000 ms, which is one minute. Rotation starts with
            ' False unless randomFanart is "N", in which case it starts with True.
            Timer_Fanart.Interval = 60000 : If Config_Read("randomFanart", "", False) <> "N" Then Rotate_Fanart_Images(False) Else Rotate_Fanart_Images(True)

            init_Mirrors(True) : set_FormTitle()
            ' This only turns the developer flag on; it is never cleared here.
            If Config_Read("DEV_Youtube", "", False) = "Y" Then DEV_Youtube = True

            ' Both embedded browsers open on the same black placeholder page until a video is
            ' chosen.
            WebBrowser_VideoGallery.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a video</p></body>"
            WebBrowser_Bloopers.DocumentText = "<body style='margin: 0px 0px 0px 0px; background-color:#000000;'><br><br><br><p style='font-size:18px; color:#ffffff; font-family:Arial; text-align:center;'>Select a video</p></body>"

            ' The loading flag is cleared before the language prompt and the update check, so
            ' those steps run as normal, not as startup.
            Show_Wait_Panel("") : PRG_Loading = False

            ' On first run, "en" is saved as the language, so the notice below appears only once.
            If Config_Read("seriesLanguage", "", False) = "" Then
                TVDB_Language = "en" : Config_Save("seriesLanguage", "en", "", False, False)

                my_MsgBox("Free TvDB support multiple series languages!" & vbNewLine & vbNewLine & "You can select your default language in the options.", MessageBoxIcon.Information, False)
            Else
                TVDB_Language = Config_Read("seriesLanguage", "", False)
            End If

            ' The update check, the MD5 check and the donate check run last; the wait cursor set
            ' at the start is restored only after all of them.
            Update_Status("Checking software updates - please wait", False) : PRG_CheckUpdates(False)
            Update_Status("", False) : WEB_Verify_MD5_EXE() : Donate_Check(PRG_Donate_Days) : Me.Cursor = Cursors.Default
        End If

        ' The check runs after both branches, so a PRG_Exit raised by any step above ends the
        ' program here.
        If PRG_Exit = True Then Application.Exit()
    End Sub

End Class
