' Builds the window title, colours the tabs, archives the XML series database and loads the online
' video and bloopers lists. The title counts series from the rows already loaded in PRV_DB_Series,
' so that object must be filled before set_FormTitle runs. Refresh_VideoList downloads both lists
' to the local files named by PRV_DBFile_Video and PRV_DBFile_Bloopers. It then rebuilds the
' hashtable, array lists and list views from those files, resets the filter fields and calls the
' rotate routines that show a random entry. Backup_Database zips every XML file of the database
' folder into a timestamped archive after trimming old archives.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Free_TvDB.Module_Functions
Imports Free_TvDB.Module_Internet
Imports Free_TvDB.Module_String

Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

    'GLOBAL VARIABLE
    Private PRV_DB_Series As Class_XMLDB 'Class that handle the I/O to XML DB and its data
    ''' <summary>
    ''' Keyed by the second pipe field of each video line, with the third field as value. A key
    ''' already present is skipped, so the first line wins. The table is rebuilt from scratch on
    ''' every refresh.
    ''' </summary>
    Private PRV_DB_VideoHT As Hashtable 'Hashtable where is loaded the Video DB list
    ''' <summary>
    ''' One third-field value per accepted video line, in file order. Duplicate keys add nothing
    ''' here, so its count matches PRV_DB_VideoHT.
    ''' </summary>
    Private PRB_DB_VideoGallery As ArrayList 'ArrayList that handle the video list
    ''' <summary>
    ''' Unlike the video list, bloopers lines are not checked for duplicates, so every well-formed
    ''' line adds an entry.
    ''' </summary>
    Private PRB_DB_BloopersGallery As ArrayList 'ArrayList that handle the bloopers list
    Private PRV_DBFile_Video As String 'Path to file that contain "list" video DB
    Private PRV_DBFile_Bloopers As String 'Path to file that contain "list" bloopers DB
    ''' <summary>
    ''' These four filter fields are cleared to empty and False on each refresh, so no earlier
    ''' filter state carries over to the newly loaded lists.
    ''' </summary>
    Private FILTER_VG_Last As String
    Private FILTER_VG_Highlight As Boolean
    Private FILTER_Bloopers_Last As String
    Private FILTER_Bloopers_Highlight As Boolean


    'Set form title
    Public Sub set_FormTitle()
        ' Distinct ids are gathered in a hashtable so repeated rows count once. For example, rows
        ' with ids 1, 1, 2 and [INTERNAL_USE] give "2 series".
        Try
            Dim Count As Integer = 0
            Dim series As New Hashtable

            Me.Text = PRG_Name
            If Config_Read("showAssemblyVersion", "") = "Y" Then Me.Text &= " " & Application.ProductVersion
            For Count = 0 To PRV_DB_Series.RS_Data.Length - 1
                If PRV_DB_Series.RS_Data(Count)("id") <> "[INTERNAL_USE]" Then
                    If series.ContainsKey(PRV_DB_Series.RS_Data(Count)("id")) = False Then series.Add(PRV_DB_Series.RS_Data(Count)("id"), PRV_DB_Series.RS_Data(Count)("id"))
                End If
            Next
            ' The placeholder is written first, and DoEvents lets the title repaint before the
            ' size calculation runs. The Replace then swaps the placeholder for the real figure.
            Me.Text &= " (" & series.Count & " series / DB size [<calculating> MB])"
            Application.DoEvents()
            'Calculate DB Size
            Me.Text = Me.Text.Replace("<calculating>", calculate_DBSize())
        Catch ex As Exception
            ' A failure only logs. The title may be left with the series part or the placeholder
            ' still showing.
            Update_LOG("ERROR [set_FormTitle] [" & ex.Message & "]", True)
        End Try
    End Sub

    'Apply BG color to the form
    Public Sub setSkinBG()
        Me.TabPage_AddSeries.BackColor = Color.AliceBlue
        Me.TabPage_Series.BackColor = Color.AliceBlue
        Me.TabPage_Cast.BackColor = Color.AliceBlue
        Me.TabPage_Posters.BackColor = Color.AliceBlue
        Me.TabPage_Fanart.BackColor = Color.AliceBlue
        Me.TabPage_Video.BackColor = Color.AliceBlue
        Me.TabPage_VideoGallery.BackColor = Color.AliceBlue
        Me.BackColor = Color.LightSteelBlue
    End Sub

    'Archive current DB
    Private Sub Backup_Database()
        Dim fileName As String
        Dim Temp_String As String
        Dim maxBK As Integer
        Dim tmpFiles As String()

        Try
            Update_Status("Backup database in progress... please wait...")

            'retrieve the num of max backuped DB version
            Temp_String = Config_Read("maxBackups", "")
            ' Retention rules: an empty setting gives 25, text that is not a number gives 5, and
            ' values below 5 are raised to 5. For example, "3" gives 5, "abc" gives 5 and "40"
            ' stays 40.
            If Temp_String = "" Then
                maxBK = 25
            Else
                Try
                    maxBK = Convert.ToInt32(Temp_String)
                    If maxBK < 5 Then maxBK = 5
                Catch ex As Exception
                    maxBK = 5
                End Try
            End If

            'delete the oldest backuped version
            Try
                ' If the backup folder is missing, GetFiles throws. The error is logged by the
                ' inner Catch and the archive is still attempted.
                tmpFiles = Directory.GetFiles(DAT_Path & "BackupDB\") 'First access time the BK path

                ' The first listed file is deleted until fewer than maxBK files remain. That
                ' leaves room for the new archive, so the folder holds at most maxBK files
                ' afterwards. The folder is re-listed after each delete so the count stays
                ' current.
                While tmpFiles.Length >= maxBK
                    File.Delete(tmpFiles(0))
                    tmpFiles = Directory.GetFiles(DAT_Path & "BackupDB\")
                    Application.DoEvents()
                End While
            Catch ex As Exception
                Update_LOG("ERROR [Backup_Database.FileDelete()]: " & ex.Message, False)
            End Try

            'new backup DB version
            Temp_String = Now.Year & Strings.Right("0" & Now.Month, 2) & Strings.Right("0" & Now.Day, 2) & "_" & Strings.Right("0" & Now.Hour, 2) & Strings.Right("0" & Now.Minute, 2) & Strings.Right("0" & Now.Second, 2)
            fileName = DAT_Path & "BackupDB\" & "dbSeries_BK_" & Temp_String & ".zip"
            ' Archives only the *.xml files of TVDB_PATH into the new zip.
            ZIP_Create_Archive(fileName, TVDB_PATH, "*.xml", "")
            Update_Status("")
        Catch ex As Exception
            Update_LOG("ERROR [Backup_Database] [" & ex.Message & "]", True)
        End Try
    End Sub

    'Refresh video list
    Private Sub Refresh_VideoList()
        Try
            Dim Download As Byte()
            Dim DB_Reader As StreamReader
            Dim Line As String
            Dim validDB As Boolean = False
            Dim data() As String
            Dim LstUpdate As String = ""
            Dim D_error As Boolean = False
            Dim item As ListViewItem
            Dim fileWriter As BinaryWriter
            Dim isAnime As Boolean = False
            Dim validDB_Bloopers As Boolean = False
            Dim data_Bloopers() As String
            Dim LstUpdate_Bloopers As String = ""
            Dim DB_Reader_Bloopers As StreamReader
            Dim Line_Bloopers As String

            Update_Status("Downloading video list - please wait")
            ' TVDB_Video is a zip: its Video.txt becomes the local list.
            Dim tmpVideoDir As String = get_Temp_Dir()
            Download = WEB_Download(TVDB_Video, tmpVideoDir, True, Nothing, False, True)
            If Download IsNot Nothing AndAlso ZIP_Extract_Archive(tmpVideoDir & "freetvdb-data.zip", tmpVideoDir) AndAlso File.Exists(tmpVideoDir & "Video.txt") Then
                ' The old file is replaced only when the zip held the list. After a failure, the
                ' previous local list is still read below.
                File.Copy(tmpVideoDir & "Video.txt", PRV_DBFile_Video, True)
            Else
                D_error = True
            End If

            ' The bloopers list arrives as bytes in memory and is written out as-is, replacing any
            ' previous file. A failed download leaves the old file in place and only sets D_error.
            Download = WEB_Download(TVDB_Bloopers, "", False, Nothing, False, True)
            If Download IsNot Nothing Then
                If File.Exists(PRV_DBFile_Bloopers) Then File.Delete(PRV_DBFile_Bloopers)
                fileWriter = New BinaryWriter(File.Create(PRV_DBFile_Bloopers))
                fileWriter.Write(Download)
                fileWriter.Close()
            Else
                D_error = True
            End If

            ' The views and filters are cleared even when a download failed, because the lists
            ' below are reloaded from whatever local files exist.
            Me.ListView_VGallery_Anime.Items.Clear()
            Me.ListView_VGallery_TVSeries.Items.Clear()
            Me.ListView_Bloopers.Items.Clear()
            Application.DoEvents()
            FILTER_VG_Last = ""
            FILTER_VG_Highlight = False
            FILTER_Bloopers_Last = ""
            FILTER_Bloopers_Highlight = False

            'Init array with db video lists
            PRV_DB_VideoHT = New Hashtable
            PRB_DB_VideoGallery = New ArrayList
            PRB_DB_BloopersGallery = New ArrayList

            'Read Video list
            If File.Exists(PRV_DBFile_Video) Then
                DB_Reader = New StreamReader(PRV_DBFile_Video)

                Line = ""
                While DB_Reader.EndOfStream = False
                    Line = Trim(DB_Reader.ReadLine)
                    If Line = "#freetvdb.video#" Then
                        validDB = True
                    Else
                        If Line <> "" And validDB = True Then
                            If Strings.Left(Line, 21) = "#freetvdb.lastupdate#" Then
                                LstUpdate = Mid(Line, 22)
                            Else
                                If Line = "#anime.list" Then isAnime = True
                                data = Line.Split("|")
                                If data.Length = 3 Then
                                    If PRV_DB_VideoHT.ContainsKey(data(1)) = False Then
                                        PRV_DB_VideoHT.Add(data(1), data(2))
                                        PRB_DB_VideoGallery.Add(data(2))
                                        'Add to GUI the selected theme
                                        item = New ListViewItem
                                        item.Text = data(0)
                                        item.Tag = data(2)
                                        If isAnime = True Then
                                            item.Group = ListView_VGallery_Anime.Groups("ListViewGroup_Anime")
                                            ListView_VGallery_Anime.Items.Add(item)
                                        Else
                                            item.Group = ListView_VGallery_TVSeries.Groups("ListViewGroup_TVSeries")
                                            ListView_VGallery_TVSeries.Items.Add(item)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End While

                DB_Reader.Close()
            End If

            'Read Bloopers list
            If File.Exists(PRV_DBFile_Bloopers) Then
                DB_Reader_Bloopers = New StreamReader(PRV_DBFile_Bloopers)

                Line_Bloopers = ""
                While DB_Reader_Bloopers.EndOfStream = False
                    ' Uses the same format rules as the video list with its own
                    ' "#freetvdb.bloopers#" marker. All entries go to the single bloopers group.
                    Line_Bloopers = Trim(DB_Reader_Bloopers.ReadLine)
                    If Line_Bloopers = "#freetvdb.bloopers#" Then
                        validDB_Bloopers = True
                    Else
                        If Line_Bloopers <> "" And validDB_Bloopers = True Then
                            If Strings.Left(Line_Bloopers, 21) = "#freetvdb.lastupdate#" Then
                                LstUpdate_Bloopers = Mid(Line_Bloopers, 22)
                            Else
                                data_Bloopers = Line_Bloopers.Split("|")
                                If data_Bloopers.Length = 3 Then
                                    PRB_DB_BloopersGallery.Add(data_Bloopers(2))
                                    'Add to GUI the selected theme
                                    item = New ListViewItem
                                    item.Text = data_Bloopers(0)
                                    item.Tag = data_Bloopers(2)
                                    item.Group = ListView_Bloopers.Groups("ListViewGroup_Bloopers")
                                    ListView_Bloopers.Items.Add(item)
                                End If
                            End If
                        End If
                    End If
                End While

                DB_Reader_Bloopers.Close()
            End If

            'Show random video
            Rotate_Video_Gallery()
            Rotate_Video_Bloopers()

            Update_Status("")
            Me.ColumnHeader_Video_Anime.Text = ListView_VGallery_Anime.Items.Count & " opening themes"
            Me.ColumnHeader_Video_TV.Text = ListView_VGallery_TVSeries.Items.Count & " opening themes"
            Me.ColumnHeader_Bloopers.Text = ListView_Bloopers.Items.Count & " video"
            ' The download error is reported after loading, so the user still sees any list kept
            ' from the previous local files.
            If D_error = True Then
                MessageBox.Show("Error downloading video list. Check you firewall / proxy", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' validDB stays False when the file is missing or lacks the marker, so the label then
            ' asks for a new download.
            If validDB = True Then
                Me.Label_Video_Indexed.Text = "Total video indexed: " & PRV_DB_VideoHT.Count & " (updated on " & LstUpdate & ")"
                Me.Label_VideoGallery_Indexed.Text = "Total video indexed: " & PRV_DB_VideoHT.Count & " (updated on " & LstUpdate & ")"
            Else
                Me.Label_Video_Indexed.Text = "Incorrect video list format - Click here to download again the video list"
                Me.Label_VideoGallery_Indexed.Text = "Incorrect video list format - Click here to download again the video list"
            End If
            If validDB_Bloopers = True Then
                Me.Label_Bloopers_Indexed.Text = "Total video indexed: " & PRB_DB_BloopersGallery.Count & " (updated on " & LstUpdate_Bloopers & ")"
            Else
                Me.Label_Bloopers_Indexed.Text = "Incorrect video list format - Click here to download again the video list"
            End If

            ' The format message appears only when a file exists without its marker. Exit Sub
            ' after the video message skips the bloopers check, so at most one message is shown.
            If validDB = False And File.Exists(PRV_DBFile_Video) Then MessageBox.Show("Incorrect video list format", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            If validDB_Bloopers = False And File.Exists(PRV_DBFile_Bloopers) Then MessageBox.Show("Incorrect video list format", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        Catch ex As Exception
            ' Any exception ends the refresh and is logged. The views may then be left partly
            ' filled.
            Update_LOG("ERROR [Refresh_VideoList] [" & ex.Message & "]", True)
        End Try
    End Sub

End Class
