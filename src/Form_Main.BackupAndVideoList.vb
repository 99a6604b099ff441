' Handles the main form's background update timer, its window title and tab colours, rotating zip
' backups of the XML database, and loading of the video and bloopers lists. The timer works in two
' phases across ticks: it checks for updates first and sends usage stats afterwards, with
' GLB_Timer_CK_onlyStats and GLB_Timer_CK_count carrying state between ticks. Refresh_VideoList
' may download new list files, and it always rebuilds the video and bloopers hashtables, galleries
' and ListViews from the local files. Rotate_Video_Gallery and Rotate_Video_Bloopers are then
' called on the freshly built data.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Threading
Imports System.Web

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Series database whose RS_Data rows are scanned by set_FormTitle to count distinct series
    ''' ids.
    ''' </summary>
    Private PRV_DB_Series As Class_XMLDB

    'logic pieces
    Private PRV_DB_VideoHT As Hashtable 'keys: freetvdb ID
    ''' <summary>
    ''' The key joins field 1 and field 2 of a bloopers line, so one series can hold several clips.
    ''' Only a line that repeats both fields is rejected.
    ''' </summary>
    Private PRV_DB_VideoBloopersHT As Hashtable 'keys: freetvdb ID|bloopers ID
    ''' <summary>
    ''' Holds field 2 of every accepted video line in file order. Refresh_VideoList replaces it with
    ''' a new list on each run.
    ''' </summary>
    Private PRB_DB_VideoGallery As ArrayList 'RnD clips gallery
    ''' <summary>
    ''' Holds field 2 of every accepted bloopers line in file order. It is rebuilt together with
    ''' PRV_DB_VideoBloopersHT.
    ''' </summary>
    Private PRB_DB_BloopersGallery As ArrayList 'Bloopers clips gallery

    ' ###################################################################################
    ' #
    ' #   FORM / UX SETTINGS
    ' #
    ' ###################################################################################

    Public Sub Donate_Set()
    End Sub

    ''' <summary>
    ''' The timer is switched off first so a slow network call cannot overlap the next tick, and
    ''' later ticks run every 30 seconds. If the update check never succeeds, tick 11 switches to
    ''' stats mode. On tick 12 the count is already above 5, so stats are sent and the timer stays
    ''' off.
    ''' </summary>
    Private Sub Timer_Update_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Update.Tick
        Try
            Timer_Update.Enabled = False
            Timer_Update.Interval = 30000
            Dim reActivateTimer As Boolean = True
            GLB_Timer_CK_count += 1

            ' Stats phase. It runs once the network is available, or after more than 5 ticks even
            ' without a network. After that the timer is not re-enabled.
            If GLB_Timer_CK_onlyStats Then
                If My.Computer.Network.IsAvailable Or GLB_Timer_CK_count > 5 Then
                    reActivateTimer = False

                    GA_Track_APP()

                    If Not PRG_Freeware Then
                        ' The donate check runs only when the last stored state is "E" or empty.
                        ' Donate_Set is called only if that check changed PRG_Donate.
                        If PRG_Donate_Last_State = "E" Or PRG_Donate_Last_State = "" Then
                            Dim tmpState As Boolean = PRG_Donate
                            Donate_Check(PRG_Donate_Days)
                            If tmpState <> PRG_Donate Then
                                Donate_Set()
                            End If
                        End If
                    End If '  If Not PRG_Freeware Then
                End If
            Else
                ' Update phase. A True result moves the timer to the stats phase. After more than
                ' 10 unsuccessful ticks it moves there anyway.
                If WEB_CheckUpdate(True, Nothing) Then
                    GLB_Timer_CK_onlyStats = True
                ElseIf GLB_Timer_CK_count > 10 Then
                    GLB_Timer_CK_onlyStats = True
                End If
            End If

            'enable timer
            Timer_Update.Enabled = reActivateTimer
        Catch ex As Exception
            ' On an exception the re-enable step is skipped, so the timer stays disabled from the
            ' start of this tick.
            GA_Report_ERR("Timer_Update_Tick_" & ex.Message)
            Update_LOG("ERROR [Timer_Update_Tick] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    Private Sub Timer_Close_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Close.Tick

    End Sub

    Public Sub set_FormTitle()
        Try
            Dim tmpNum As Integer = 0
            Dim tmpID As Hashtable = New Hashtable

            ' The title is reset from PRG_Title on every call so repeated calls do not pile up
            ' suffixes.
            Me.Text = PRG_Title

            ' Only the value "N" hides the size info. An empty or any other value shows it.
            If Config_Read("showDBsize", "", False) <> "N" Then
                ' The Hashtable is used as a set of ids, and the internal row is skipped. Rows
                ' with ids 5, 5, 9 and [INTERNAL_USE] give a count of 2 series.
                For tmpNum = 0 To PRV_DB_Series.RS_Data.Length - 1
                    If PRV_DB_Series.RS_Data(tmpNum)("id") <> "[INTERNAL_USE]" Then
                        If Not tmpID.ContainsKey(PRV_DB_Series.RS_Data(tmpNum)("id")) Then tmpID.Add(PRV_DB_Series.RS_Data(tmpNum)("id"), PRV_DB_Series.RS_Data(tmpNum)("id"))
                    End If
                Next

                ' A placeholder is shown and DoEvents repaints the title before calculate_DBSize
                ' runs. Replace then swaps in the computed size.
                Me.Text = Me.Text & " (" & tmpID.Count & " series / DB size [<calculating> MB])"
                Application.DoEvents()

                Me.Text = Me.Text.Replace("<calculating>", calculate_DBSize())
            End If

            If DEBUG_MODE Then Me.Text = Me.Text & " *DEBUG_MODE*"
        Catch ex As Exception
            Update_LOG("ERROR [set_FormTitle] [" & ex.Message & "]", True, "", False)
        End Try
    End Sub

    Public Sub setSkinBG()
        TabPage_AddSeries.BackColor = Color.AliceBlue
        TabPage_Series.BackColor = Color.AliceBlue
        TabPage_Cast.BackColor = Color.AliceBlue
        TabPage_Posters.BackColor = Color.AliceBlue
        TabPage_Fanart.BackColor = Color.AliceBlue
        TabPage_Video.BackColor = Color.AliceBlue
        TabPage_VideoGallery.BackColor = Color.AliceBlue

        Me.BackColor = Color.LightSteelBlue
    End Sub

    ' ###################################################################################
    ' #
    ' #   DATABASE BACKUP / VIDEO LIST
    ' #
    ' ###################################################################################

    Private Sub Backup_Database()
        ' Old backups are pruned first to make room, then every *.xml file under TVDB_PATH is
        ' zipped into a timestamped archive, and the time is stored under backupDBlast.
        Try
            Dim zipFile As String, zipFileDATE As String
            Dim maxBK As Integer
            Dim maxBK_txt As String

            Show_Wait_Panel("Database backup...")
            Update_Status("Backup database in progress... please wait...", False)

            ' The setting is read with these rules: empty gives 25, a number below 5 is raised to
            ' 5, and non-numeric text gives 5. So "3" becomes 5, "abc" becomes 5 and "40" stays
            ' 40.
            maxBK_txt = Config_Read("maxBackups", "", False)
            If maxBK_txt = "" Then
                maxBK = 25
            Else
                Try
                    maxBK = Convert.ToInt32(maxBK_txt)
                    If maxBK < 5 Then maxBK = 5
                Catch ex As Exception
                    maxBK = 5
                End Try
            End If

            Dim tmpFiles() As String
            Try
                ' If the backup folder cannot be listed, the error is only logged and the new
                ' archive is still attempted.
                tmpFiles = Directory.GetFiles(DAT_Path & "BackupDB\")
                ' Deletes until fewer than maxBK files remain, counting every file in the folder.
                ' With maxBK 25 and 27 files, three are deleted, and the new archive brings the
                ' total back to 25.
                Do While tmpFiles.Length >= maxBK
                    ' The first file in name order is deleted (the listing itself is not sorted). With
                    ' the zero-padded timestamp names, name order is also age order.
                    Array.Sort(tmpFiles) : File.Delete(tmpFiles(0))
                    tmpFiles = Directory.GetFiles(DAT_Path & "BackupDB\")
                    Application.DoEvents()
                Loop
            Catch ex As Exception
                Update_LOG("ERROR [Backup_Database.FileDelete()]: " & ex.Message, False, "", False)
            End Try


            ' Each part below 10 is padded, so month 3 and second 7 become "03" and "07". This
            ' keeps names the same length, so name order follows time order for the pruning step.
            zipFileDATE = Now.Year & Now.Month.ToString.PadLeft(2, "0") & Now.Day.ToString.PadLeft(2, "0") & "_" & Now.Hour.ToString.PadLeft(2, "0") & Now.Minute.ToString.PadLeft(2, "0") & Now.Second.ToString.PadLeft(2, "0")

            zipFile = DAT_Path & "BackupDB\dbSeries_BK_" & zipFileDATE & ".zip"
            ZIP_Create_Archive(zipFile, TVDB_PATH, "*.xml", "")

            Config_Save("backupDBlast", my_Get_Date(Date.MinValue), "", False, False)
            Update_Status("", False)
        Catch ex As Exception
            Update_LOG("ERROR [Backup_Database] [" & ex.Message & "]", True, "", False)
            GA_Report_ERR("Backup_Database [" & ex.Message & "]")
        End Try
    End Sub

    Private Sub Refresh_VideoList()
        ' Unless offline, a small text file is fetched and its "#last-upd:" value is compared with
        ' the stored videoLastUpdate. The zip is downloaded only when that value differs or the
        ' local video file is missing. The in-memory lists are then rebuilt from the local files,
        ' even offline or after a download error.
        Try
            Dim isVideoUpdated As Boolean = False
            Dim isBloopersUpdated As Boolean = False

            Dim vidGallery_LSTupdate As String = ""
            Dim blpGallery_LSTupdate As String = ""

            Dim isVideoListError As Boolean = False
            Dim isAnime As Boolean = False

            Update_Status("Downloading video list - please wait", False)

            Dim tmpVideoFile As String = ""
            Dim tmpVideoFileZIP As Byte() = Nothing

            Dim tmpVideoDir = get_Temp_Dir()
            ' An empty result means no temp directory. The method exits before anything is
            ' cleared, so the current lists stay shown.
            If tmpVideoDir = "" Then
                my_MsgBox("Cannot create temp directory, verify the log.", MessageBoxIcon.Error, False)
                Update_Status("", False)
                Exit Sub
            End If


            If Not PRG_OFFLINE_Mode Then
                If DEBUG_MODE Then
                    tmpVideoFile = WEB_Get("http://localhost:1958/data/freetvdb-data.txt", False, False, False, False, False, False, "")
                Else
                    tmpVideoFile = WEB_Get(TVDB_VideoUPD, False, False, False, False, False, False, "")
                End If
                ' A Nothing result means the fetch failed. The error is flagged, and the local
                ' files are still loaded below.
                If tmpVideoFile Is Nothing Then
                    isVideoListError = True
                Else
                    If InStr(tmpVideoFile, "#last-upd:") > 0 Then
                        ' Takes the text between the 10-character marker and the next "#". For
                        ' example "x#last-upd:42#y" gives "42".
                        tmpVideoFile = Mid(tmpVideoFile, InStr(tmpVideoFile, "#last-upd:") + 10)
                        tmpVideoFile = VB.Left(tmpVideoFile, InStr(tmpVideoFile, "#") - 1)
                        If (Config_Read("videoLastUpdate", "", False) <> tmpVideoFile) Or Not IO.File.Exists(PRV_DBFile_Video) Then
                            'download video list
                            If DEBUG_MODE Then
                                tmpVideoFileZIP = WEB_Download("http://localhost:1958/data/freetvdb-data.zip", tmpVideoDir, True, Nothing, False, True, False, False, False, True)
                            Else
                                tmpVideoFileZIP = WEB_Download(TVDB_Video, tmpVideoDir, True, Nothing, False, True, False, False, False, True)
                            End If

                            If Not tmpVideoFileZIP Is Nothing Then
                                ' A failed extraction throws to the outer handler. The lists below
                                ' are then not rebuilt and keep their previous contents.
                                If Not ZIP_Extract_Archive(tmpVideoDir & "freetvdb-data.zip", tmpVideoDir) Then Throw New Exception("cannot decompress video list [" & tmpVideoDir & "freetvdb-data.zip]")

                                ' Each list file is copied only if it is present in the archive,
                                ' so a zip without Bloopers.txt leaves the local bloopers file as
                                ' it was.
                                If IO.File.Exists(tmpVideoDir & "Video.txt") Then
                                    Try
                                        If IO.File.Exists(PRV_DBFile_Video) Then IO.File.Delete(PRV_DBFile_Video)
                                        IO.File.Copy(tmpVideoDir & "Video.txt", PRV_DBFile_Video, True)
                                    Catch ex As Exception
                                        Throw New Exception("cannot copy video list [" & tmpVideoDir & "Video.txt] in [" & PRV_DBFile_Video & "] error: " & ex.Message)
                                    End Try
                                End If

                                If IO.File.Exists(tmpVideoDir & "Bloopers.txt") Then
                                    Try
                                        If IO.File.Exists(PRV_DBFile_Bloopers) Then IO.File.Delete(PRV_DBFile_Bloopers)
                                        IO.File.Copy(tmpVideoDir & "Bloopers.txt", PRV_DBFile_Bloopers, True)
                                    Catch ex As Exception
                                        Throw New Exception("cannot copy video list [" & tmpVideoDir & "Bloopers.txt] in [" & PRV_DBFile_Bloopers & "] error: " & ex.Message)
                                    End Try
                                End If

                                ' The marker is saved only after both copies succeed. A thrown
                                ' copy error leaves the old marker, so the next run downloads
                                ' again.
                                Config_Save("videoLastUpdate", tmpVideoFile, "", False, False)
                            Else
                                isVideoListError = True
                            End If
                        End If
                    Else
                        isVideoListError = True
                    End If
                End If
            End If

            ' Views, filters and all four collections are reset before reading, so nothing from an
            ' earlier load survives.
            ListView_VGallery_Anime.Items.Clear()
            ListView_VGallery_TVSeries.Items.Clear()
            ListView_Bloopers.Items.Clear()
            Application.DoEvents()

            FILTER_VG_Last = ""
            FILTER_VG_Highlight = False
            FILTER_Bloopers_Last = ""
            FILTER_Bloopers_Highlight = False

            PRV_DB_VideoHT = New Hashtable
            PRV_DB_VideoBloopersHT = New Hashtable
            PRB_DB_VideoGallery = New ArrayList
            PRB_DB_BloopersGallery = New ArrayList

            If IO.File.Exists(PRV_DBFile_Video) Then
                Dim tmpReader As StreamReader = New StreamReader(PRV_DBFile_Video)

                Dim tmpLine As String = "", tmpLineARR() As String
                Dim tmpListViewItem As ListViewItem
                Do While Not tmpReader.EndOfStream
                    tmpLine = Trim(tmpReader.ReadLine)
                    ' Lines before this header are ignored. The flag also marks the file as
                    ' well-formed for the label and message at the end.
                    If tmpLine = "#freetvdb.video#" Then
                        'skip
                        isVideoUpdated = True
                    ElseIf (tmpLine <> "") And (isVideoUpdated) Then
                        'check for freetvdb server DB upd and save in var
                        If VB.Left(tmpLine, 21) = "#freetvdb.lastupdate#" Then
                            ' The marker is 21 characters, so the date text starts at character
                            ' 22.
                            vidGallery_LSTupdate = Mid(tmpLine, 22)
                        Else
                            'the real dirty job here
                            If tmpLine = "#anime.list" Then isAnime = True
                            tmpLineARR = Split(tmpLine, "|")
                            ' Field 0 is the shown text, field 1 is the key and field 2 is the
                            ' tag. "Title|77|abc" gives key 77, text "Title" and tag "abc". Lines
                            ' with another field count are skipped, and for a repeated key the
                            ' first line wins.
                            If tmpLineARR.Length = 3 Then
                                If Not PRV_DB_VideoHT.ContainsKey(tmpLineARR(1)) Then
                                    PRV_DB_VideoHT.Add(tmpLineARR(1), tmpLineARR(2))
                                    PRB_DB_VideoGallery.Add(tmpLineARR(2))

                                    tmpListViewItem = New ListViewItem
                                    tmpListViewItem.Text = tmpLineARR(0)
                                    tmpListViewItem.Tag = tmpLineARR(2)

                                    If isAnime Then
                                        tmpListViewItem.Group = ListView_VGallery_Anime.Groups("ListViewGroup_Anime")
                                        ListView_VGallery_Anime.Items.Add(tmpListViewItem)
                                    Else
                                        tmpListViewItem.Group = ListView_VGallery_TVSeries.Groups("ListViewGroup_TVSeries")
                                        ListView_VGallery_TVSeries.Items.Add(tmpListViewItem)
                                    End If

                                End If
                            End If
                        End If
                    End If
                Loop

                tmpReader.Close()
            End If

            If IO.File.Exists(PRV_DBFile_Bloopers) Then
                Dim tmpReader As StreamReader = New StreamReader(PRV_DBFile_Bloopers)

                Dim tmpLine As String = "", tmpLineARR() As String
                Dim tmpListViewItem As ListViewItem
                Do While Not tmpReader.EndOfStream
                    tmpLine = Trim(tmpReader.ReadLine)
                    If tmpLine = "#freetvdb.bloopers#" Then
                        'skip
                        isBloopersUpdated = True
                    ElseIf (tmpLine <> "") And (isBloopersUpdated) Then
                        'check for freetvdb server DB upd and save in var
                        If VB.Left(tmpLine, 21) = "#freetvdb.lastupdate#" Then
                            blpGallery_LSTupdate = Mid(tmpLine, 22)
                        Else
                            'the real dirty job here
                            tmpLineARR = tmpLine.Split("|")
                            If tmpLineARR.Length = 3 Then
                                ' Bloopers are keyed on fields 1 and 2 together, unlike videos,
                                ' which are keyed on field 1 alone.
                                If Not PRV_DB_VideoBloopersHT.ContainsKey(tmpLineARR(1) & "|" & tmpLineARR(2)) Then
                                    PRV_DB_VideoBloopersHT.Add(tmpLineARR(1) & "|" & tmpLineARR(2), tmpLineARR(2))
                                    PRB_DB_BloopersGallery.Add(tmpLineARR(2))

                                    tmpListViewItem = New ListViewItem
                                    tmpListViewItem.Text = tmpLineARR(0)
                                    tmpListViewItem.Tag = tmpLineARR(2)
                                    tmpListViewItem.Group = ListView_Bloopers.Groups("ListViewGroup_Bloopers")
                                    ListView_Bloopers.Items.Add(tmpListViewItem)
                                End If
                            End If
                        End If
                    End If
                Loop

                tmpReader.Close()
            End If

            ' Runs after the collections are rebuilt, because these calls follow the freshly
            ' loaded data.
            Rotate_Video_Gallery()
            Rotate_Video_Bloopers()
            Update_Status("", False)
            ' The headers show the counts of ListView items added, which is fewer than the file
            ' lines when lines are skipped or repeated.
            ColumnHeader_Video_Anime.Text = ListView_VGallery_Anime.Items.Count & " opening themes"
            ColumnHeader_Video_TV.Text = ListView_VGallery_TVSeries.Items.Count & " opening themes"
            ColumnHeader_Bloopers.Text = ListView_Bloopers.Items.Count & " video"

            If isVideoListError Then
                Update_Status("cannot download video list. Verify the log for more info.", True)
            End If

            If isVideoUpdated Then
                Label_VideoGallery_Indexed.Text = "Total video indexed: " & PRV_DB_VideoHT.Count & " (updated on " & vidGallery_LSTupdate & ")"
            Else
                Label_VideoGallery_Indexed.Text = "Incorrect video list format - Click here to download again the video list"
            End If

            If isBloopersUpdated Then
                ' The count comes from PRB_DB_BloopersGallery, which equals the number of
                ' hashtable entries because both are added together.
                Label_Bloopers_Indexed.Text = "Total video indexed: " & PRB_DB_BloopersGallery.Count & " (updated on " & blpGallery_LSTupdate & ")"
            Else
                Label_Bloopers_Indexed.Text = "Incorrect video list format - Click here to download again the video list"
            End If

            ' The error box appears only when a list file exists but lacks its header. A missing
            ' file only changes the label.
            If (Not isVideoUpdated And IO.File.Exists(PRV_DBFile_Video)) Or (Not isBloopersUpdated And IO.File.Exists(PRV_DBFile_Bloopers)) Then my_MsgBox("Incorrect video list format", MessageBoxIcon.Error, False)
        Catch ex As Exception
            Update_LOG("ERROR [Refresh_VideoList] [" & ex.Message & "]", True, "", False)
        End Try
    End Sub

End Class
