' Saves the series and category databases as hand-written XML files and rebuilds the category and
' location drop-downs from those files. It also renders an HTML episode list for one series into
' the episodes browser. DB_SaveXML writes every loaded series row to a temporary file and then
' copies it over the real file; the shared PRV_DB_Saving flag keeps saves from overlapping.
' DB_Categories_SaveXML rewrites the categories file from the combo box items, or seeds default
' categories. When the list changed, it calls Refresh_Categories to reload three combo boxes from
' the file it just wrote. generate_EpisodesPage downloads the series first if its XML is missing,
' picks a banner, then adds a season header and one table block per episode.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Web
Imports System.Drawing
Imports System.Windows.Forms
Imports Free_TvDB.Module_TvDB
Imports Free_TvDB.Module_MyFunctions

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "***** DB *****"

    ''' <summary>
    ''' Each use creates this from the categories file instead of keeping it open;
    ''' Refresh_Categories and the add branch set it back to Nothing afterwards.
    ''' </summary>
    Private PRV_DB_Categories As Class_XMLDB

    ''' <summary>
    ''' With my_OnlyInitialize True, only the fixed marker record is written, giving an empty
    ''' database file. Returns False if another save is running or if any step throws.
    ''' </summary>
    Public Function DB_SaveXML(Optional ByVal my_OnlyInitialize As Boolean = False) As Boolean
        Dim my_Writer As StreamWriter = Nothing
        Try
            ' The loop below calls Application.DoEvents, so UI events can call this method again
            ' mid-save; the flag makes that nested call return False instead of writing into the
            ' same temp file.
            If PRV_DB_Saving = True Then Return False
            PRV_DB_Saving = True

            Dim my_SavedCursor As Cursor = Me.Cursor
            ' Writing to a .tmp file and copying it over the real file only after the last line is
            ' written means a failure mid-write leaves the previous database file as it was.
            Dim my_TEMPDBFile_Series As String = PRV_DBFile_Series & ".tmp"

            Me.Cursor = Cursors.WaitCursor
            ' Removes a temp file left behind by an earlier save, since the copy below does not
            ' delete it.
            If File.Exists(my_TEMPDBFile_Series) = True Then File.Delete(my_TEMPDBFile_Series)

            my_Writer = New StreamWriter(my_TEMPDBFile_Series)

            ' The marker row, if present among the loaded rows, is dropped so the loop below does
            ' not write it a second time after the fixed header record.
            If my_OnlyInitialize = False Then
                PRV_DB_Series.RS_Delete("id='[INTERNAL_USE]'")
            End If

            my_Writer.WriteLine("<xml>")
            my_Writer.WriteLine(vbTab & "<!-- DO NOT MODIFY THIS FILE! -->")
            my_Writer.WriteLine(vbTab & "<series>")
            ' This marker record is written first on every save; Refresh_Location and
            ' Refresh_Categories skip rows carrying this marker value.
            my_Writer.WriteLine(vbTab & vbTab & "<id>[INTERNAL_USE]</id>")
            my_Writer.WriteLine(vbTab & vbTab & "<season>[DO NOT MODIFY!]</season>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>[DO NOT MODIFY!]</category>")
            my_Writer.WriteLine(vbTab & vbTab & "<location>[DO NOT MODIFY!]</location>")
            my_Writer.WriteLine(vbTab & vbTab & "<watched>[DO NOT MODIFY!]</watched>")
            my_Writer.WriteLine(vbTab & vbTab & "<lastupd>[DO NOT MODIFY!]</lastupd>")
            my_Writer.WriteLine(vbTab & "</series>")

            If my_OnlyInitialize = False Then
                PBAR_Tree.Visible = True

                Dim my_DB_ItemCount As Integer = PRV_DB_Series.RS_Data.Length
                Dim my_RowIndex As Integer

                For my_RowIndex = 0 To PRV_DB_Series.RS_Data.Length - 1
                    my_Writer.WriteLine(vbTab & "<series>")
                    ' id, season, category and location pass through Parse_DBDataOUT before being
                    ' written, while watched and lastupd are written as stored.
                    my_Writer.WriteLine(vbTab & vbTab & "<id>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_RowIndex)("id")) & "</id>")
                    my_Writer.WriteLine(vbTab & vbTab & "<season>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_RowIndex)("season")) & "</season>")
                    my_Writer.WriteLine(vbTab & vbTab & "<category>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_RowIndex)("category")) & "</category>")
                    my_Writer.WriteLine(vbTab & vbTab & "<location>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_RowIndex)("location")) & "</location>")
                    my_Writer.WriteLine(vbTab & vbTab & "<watched>" & PRV_DB_Series.RS_Data(my_RowIndex)("watched") & "</watched>")
                    my_Writer.WriteLine(vbTab & vbTab & "<lastupd>" & PRV_DB_Series.RS_Data(my_RowIndex)("lastupd") & "</lastupd>")
                    my_Writer.WriteLine(vbTab & "</series>")

                    Try
                        ' Percentage of rows written, rounded down: with 10 rows, after index 4
                        ' the value is Floor(5*100/10) = 50. With zero rows the loop never runs,
                        ' so there is no division by zero.
                        PBAR_Tree.Value = Math.Floor(((my_RowIndex + 1) * 100) / my_DB_ItemCount)
                        ' Lets the form repaint the progress bar during long saves; this is what
                        ' makes the re-entrancy flag necessary.
                        Application.DoEvents()
                    Catch my_Err As Exception
                        ' If setting the value throws, the bar is simply shown as full and saving
                        ' continues.
                        PBAR_Tree.Value = 100
                    End Try
                Next

                PBAR_Tree.Visible = False
            End If

            my_Writer.WriteLine("</xml>")
            ' Closing flushes the buffered text and releases the temp file before it is copied.
            my_Writer.Close()

            ' The True argument overwrites the existing database file.
            File.Copy(my_TEMPDBFile_Series, PRV_DBFile_Series, True)

            PRV_DB_Saving = False
            ' The cursor is restored only on success; the error path below resets it to the
            ' default cursor.
            Me.Cursor = my_SavedCursor

            Return True
        Catch my_Err As Exception
            Update_LOG("ERROR [DB_SaveXML] [" & my_Err.Message & "]", False, "", False)
            GA_Report_ERR("DB_SaveXML [" & my_Err.Message & "]")
            ' The temporary file is released, so the next save can delete it. An error from Close
            ' (the same failed write) is dropped.
            Try
                If my_Writer IsNot Nothing Then my_Writer.Close()
            Catch ex As Exception
            End Try
            ' The user is told to restart; the target file was not overwritten if the error came
            ' before the copy.
            my_MsgBox("FATAL ERROR: cannote save DB. Please close and reopen Free TVDB." & vbCrLf & "If the db is corrupted, you can recover a copy from the backup directory." & vbCrLf & vbCrLf & _
                      "Error description: " & my_Err.Message, MessageBoxIcon.Error, False)
            ' Clearing the flag here keeps a failed save from blocking every later save.
            PRV_DB_Saving = False
            Me.Cursor = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has three modes. Initialize writes the marker plus nine default categories. Delete writes
    ''' every combo item except the current text and clears lastCategory. Otherwise it adds the
    ''' current text to the combo if the file lacks it, stores it as lastCategory, and writes all
    ''' items.
    ''' </summary>
    Public Function DB_Categories_SaveXML(Optional ByVal my_OnlyInitialize As Boolean = False, Optional ByVal my_DeleteCategory As Boolean = False) As Boolean
        Dim my_ToRefresh As Boolean = False
        Dim my_Item As Integer

        If my_OnlyInitialize = False Then
            ' An empty category text in normal mode adds nothing, but the file is still rewritten
            ' from the current combo items below.
            If (CB_Category.Text <> "") And (my_DeleteCategory = False) Then
                PRV_DB_Categories = New Class_XMLDB(PRV_DBFile_Categories)
                PRV_DB_Categories.DB_Open("", "")

                ' Single quotes are doubled so the name can sit inside the quoted filter, e.g.
                ' Kids' Shows becomes 'Kids'' Shows'.
                If PRV_DB_Categories.RS_Search("category='" & CB_Category.Text.Replace("'", "''") & "'") = False Then
                    CB_Category.Items.Add(CB_Category.Text)
                    my_ToRefresh = True
                End If

                PRV_DB_Categories = Nothing
                Config_Save("lastCategory", CB_Category.Text, "", False, False)
            ElseIf my_DeleteCategory = True Then
                Config_Save("lastCategory", "", "", True, False)
                my_ToRefresh = True
            End If
        End If

        ' The categories file is overwritten directly, without the temp-file step DB_SaveXML uses,
        ' and exceptions here reach the caller.
        Dim my_Writer As New StreamWriter(PRV_DBFile_Categories)
        my_Writer.WriteLine("<xml>")
        my_Writer.WriteLine(vbTab & "<!-- DO NOT MODIFY THIS FILE! -->")
        my_Writer.WriteLine(vbTab & "<categories>")
        my_Writer.WriteLine(vbTab & vbTab & "<category>[INTERNAL_USE_DO_NOT_MODIFY]</category>")
        my_Writer.WriteLine(vbTab & "</categories>")

        If my_OnlyInitialize = False Then
            PRV_DB_Categories = New Class_XMLDB(PRV_DBFile_Categories)

            For my_Item = 0 To CB_Category.Items.Count - 1
                ' In delete mode, the item exactly equal to the combo text is left out: with items
                ' Anime and Drama and text Drama, only Anime is written.
                If (my_DeleteCategory = False) Or ((my_DeleteCategory = True) And (CB_Category.Text <> CB_Category.Items(my_Item))) Then
                    my_Writer.WriteLine(vbTab & "<categories>")
                    my_Writer.WriteLine(vbTab & vbTab & "<category>" & Parse_DBDataOUT(CB_Category.Items(my_Item)) & "</category>")
                    my_Writer.WriteLine(vbTab & "</categories>")
                End If
            Next
        Else
            ' Default categories written when the file is first created.
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>TV Series</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Anime</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Cartoons</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Action</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Drama</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Science-Fiction</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Comedy</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Reality</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
            my_Writer.WriteLine(vbTab & "<categories>")
            my_Writer.WriteLine(vbTab & vbTab & "<category>Mini-Series</category>")
            my_Writer.WriteLine(vbTab & "</categories>")
        End If

        my_Writer.WriteLine("</xml>")
        my_Writer.Close()

        ' The combo boxes are reloaded only when an item was added or deleted, reading back the
        ' file just written.
        If my_ToRefresh = True Then Refresh_Categories()
    End Function

    ''' <summary>
    ''' Reads the categories file and refills CB_Category and the two toolstrip combos. The
    ''' toolstrip combos get a placeholder at index 0 that is selected, so real categories start at
    ''' index 1.
    ''' </summary>
    Public Sub Refresh_Categories()
        Dim my_RowIndex As Integer

        Try
            PRV_DB_Categories = New Class_XMLDB(PRV_DBFile_Categories)

            PRV_DB_Categories.DB_Open("categories", "")

            CB_Category.Items.Clear()
            TSCB_Series.Items.Clear()
            TSCB_Series.Items.Add(("Change category:"))
            TSCB_Season.Items.Clear()
            TSCB_Season.Items.Add(("Change category:"))

            For my_RowIndex = 0 To PRV_DB_Categories.RS_Data.Length - 1
                ' Skips the marker record so it never appears as a choice.
                If PRV_DB_Categories.RS_Data(my_RowIndex)("category") <> "[INTERNAL_USE_DO_NOT_MODIFY]" Then
                    CB_Category.Items.Add((PRV_DB_Categories.RS_Data(my_RowIndex)("category")))
                    TSCB_Series.Items.Add((PRV_DB_Categories.RS_Data(my_RowIndex)("category")))
                    TSCB_Season.Items.Add((PRV_DB_Categories.RS_Data(my_RowIndex)("category")))
                End If
            Next
            TSCB_Series.SelectedIndex = 0
            TSCB_Season.SelectedIndex = 0

            PRV_DB_Categories = Nothing

            ' Sorting is switched on after filling, so the combo orders its items alphabetically.
            CB_Category.Sorted = True

            ' Without a saved lastCategory, the combo text falls back to a fixed default name.
            If Config_Read("lastCategory", "", False) = "" Then
                CB_Category.Text = "Tv Series"
            Else
                CB_Category.Text = Config_Read("lastCategory", "", False)
            End If
        Catch my_Err As Exception
            Update_LOG("ERROR [Refresh_Categories] [" & my_Err.Message & "]", True, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the location combo with a blank entry, four fixed locations, and each distinct
    ''' non-empty location found in the series database. This reloads PRV_DB_Series, the same table
    ''' DB_SaveXML writes out.
    ''' </summary>
    Public Sub Refresh_Location()
        Dim my_RowIndex As Integer
        Dim my_ItemLocation As Hashtable
        Dim my_DSItem As String

        Try

            ' The Hashtable tracks names already in the combo; its default key comparison is
            ' case-sensitive, so Shelf and shelf would both be listed.
            my_ItemLocation = New Hashtable
            my_DSItem = ""
            CB_Series_Location.Items.Clear()
            CB_Series_Location.Items.Add("")
            CB_Series_Location.Items.Add(("DVD case"))
            CB_Series_Location.Items.Add(("DVD wallet"))
            CB_Series_Location.Items.Add(("Library"))
            CB_Series_Location.Items.Add(("TV bench"))

            my_ItemLocation.Add(("DVD case"), ("DVD case"))
            my_ItemLocation.Add(("DVD wallet"), ("DVD wallet"))
            my_ItemLocation.Add(("Library"), ("Library"))
            my_ItemLocation.Add(("TV bench"), ("TV bench"))

            ' With no database file yet, the list keeps only the blank entry and the four fixed
            ' locations.
            If File.Exists(PRV_DBFile_Series) = False Then Exit Sub

            If PRV_DB_Series.DB_Open("", PRV_DB_Fields) = False Then
                my_MsgBox("Cannot open DB! Error:" & vbCrLf & vbCrLf & PRV_DB_Series.DB_Error, MessageBoxIcon.Error, False)
                Exit Sub
            End If
            For my_RowIndex = 0 To PRV_DB_Series.RS_Data.Length - 1
                ' Skips the marker record written by DB_SaveXML.
                If (PRV_DB_Series.RS_Data(my_RowIndex)("id") <> "[INTERNAL_USE]") Then
                    my_DSItem = Read_DSItem(PRV_DB_Series.RS_Data(my_RowIndex)("location"), "")
                    ' Two rows stored as Shelf yield one entry, and a row stored as DVD case adds
                    ' nothing because it was seeded above.
                    If (my_DSItem <> "") And Not (my_ItemLocation.ContainsKey(my_DSItem)) Then
                        my_ItemLocation.Add(my_DSItem, my_DSItem)
                        CB_Series_Location.Items.Add((my_DSItem))
                    End If
                End If
            Next
            ' Leaves no location preselected after the refresh.
            CB_Series_Location.Text = ""
            CB_Series_Location.Sorted = True
        Catch my_Err As Exception
            Update_LOG("ERROR [Refresh_Location] [" & my_Err.Message & "]", True, "", False)
        End Try
    End Sub
#End Region

#Region "***** EPISODES TAB *****"

    ''' <summary>
    ''' Builds the episode page for a series, or for one season when my_Season is non-empty, and
    ''' loads it into WebBrowser_Episodes.
    ''' </summary>
    Private Sub generate_EpisodesPage(ByVal my_ID As String, ByVal my_Season As String)
        Try
            Dim my_TBL As String = ""
            Dim my_Director As String = ""
            Dim my_Writer As String = ""
            Dim my_GuestStars As String = ""
            Dim my_FirstAired As String = ""
            Dim my_Overview As String = ""
            Dim my_Random As New Random
            Dim my_Episodes_CurrentSeason As String = ""
            Dim my_Img As String = ""
            Dim my_WebBanner_Path As String = ""
            Dim my_LocalFile As String = ""
            Dim my_ImgName As String = ""
            Dim i As Integer
            Dim my_RandomIndex As Integer
            Dim my_Found As Boolean
            Dim my_DB As Class_XMLDB
            Dim my_WebBanner_Language As String

            ' A series without a local XML is downloaded and added to the database first; if the
            ' download fails, a message is shown and no page is built.
            If File.Exists(TVDB_PATH_Series & my_ID & ".xml") = False Then
                If Download_Series(my_ID, "") = True Then
                    Add_SeriesToDB(my_ID, "", "")

                    Refresh_TvDBTree(my_ID, False)
                Else
                    my_MsgBox("Error, db " & my_ID & ".xml not found!", MessageBoxIcon.Error, False)
                    Exit Sub
                End If
            End If

            my_DB = New Class_XMLDB(TVDB_PATH_Series & my_ID & "-banners.xml")
            If my_DB.DB_Open("Banner", "") = True Then
                Try
                    ' Filters are tried in order: the configured language, then English, then any
                    ' language. The first filter with matches supplies a randomly chosen graphical
                    ' series banner.
                    For Each my_WebBanner_Language In New String() {" and language='" & TVDB_Language & "'", " and language='en'", ""}
                        If my_DB.RS_Search("BannerType='series' and BannerType2='graphical'" & my_WebBanner_Language) = True Then
                            my_RandomIndex = my_Random.Next(my_DB.RS_SearchResult.Length)
                            Try
                                ' An unreadable BannerPath leaves the path empty, which falls back
                                ' to the text title below.
                                my_WebBanner_Path = Read_DSItem(my_DB.RS_SearchResult(my_RandomIndex)("BannerPath"), "")
                            Catch my_Err As Exception
                                my_WebBanner_Path = ""
                            End Try

                            Exit For
                        End If
                    Next
                Catch my_Err As Exception
                End Try
            End If
            my_DB = New Class_XMLDB(TVDB_PATH_Series & my_ID & ".xml")
            my_TBL = "<body style='margin: 0px 0px 0px 0px; background-color:#F0F8FF;'><table border='0' style='width:100%;'><tr><td style='text-align:center; font-size:18px; font-family:Arial;' colspan='2'><b><banner></b></td></tr>"
            ' Without a banner, the title row shows the first series record's SeriesName,
            ' HTML-encoded.
            If my_WebBanner_Path = "" Then
                my_DB.DB_Open("Series", "")
                my_TBL = my_TBL.Replace("<banner>", WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_Data(0)("SeriesName"), "")))
            Else
                ' Keeps only the text after the last slash, e.g. a/b.jpg gives b.jpg. The local
                ' copy is used if present, otherwise the image is loaded from the mirror URL.
                my_ImgName = Mid(my_WebBanner_Path, InStrRev(my_WebBanner_Path, "/") + 1)
                If File.Exists(TVDB_PATH_Images_Graphical & my_ImgName) = True Then
                    my_TBL = my_TBL.Replace("<banner>", "<img src='" & WebUtility.HtmlEncode(TVDB_PATH_Images_Graphical & my_ImgName) & "' width='530' height='98'>")
                Else
                    my_TBL = my_TBL.Replace("<banner>", "<img src='" & WebUtility.HtmlEncode(TVDB_Mirror & TVDB_Images & my_WebBanner_Path) & "' width='530' height='98'>")
                End If
            End If

            my_DB.DB_Open("Episode", "")

            ' A season number limits the list to that season; otherwise every episode with this
            ' seriesid is listed.
            If my_Season <> "" Then
                my_Found = my_DB.RS_Search("SeasonNumber='" & my_Season & "'")
            Else
                my_Found = my_DB.RS_Search("seriesid='" & my_ID & "'")
            End If

            If my_Found = True Then
                For i = 0 To my_DB.RS_SearchResult.Length - 1
                    my_LocalFile = Read_DSItem(my_DB.RS_SearchResult(i)("filename"), "")
                    If my_LocalFile = "" Then
                        my_Img = "<i>NO IMAGE</i>"
                    Else
                        ' Episode images are looked up in a per-series folder under the screen
                        ' image path, then fall back to the mirror URL built from the full stored
                        ' filename.
                        my_LocalFile = Mid(my_LocalFile, InStrRev(my_LocalFile, "/") + 1)

                        If File.Exists(TVDB_PATH_Images_Screen & my_ID & "\" & my_LocalFile) = True Then
                            my_Img = "<img src='" & WebUtility.HtmlEncode(TVDB_PATH_Images_Screen & my_ID & "\" & my_LocalFile) & "' width='150' height='83'>"
                        Else
                            my_Img = "<img src='" & WebUtility.HtmlEncode(TVDB_Mirror & TVDB_Images & Read_DSItem(my_DB.RS_SearchResult(i)("filename"), "")) & "' width='150' height='83'>"
                        End If
                    End If

                    ' A header is added whenever the season differs from the previous row, so
                    ' episodes not grouped by season in file order would get repeated headers.
                    If my_Episodes_CurrentSeason <> Read_DSItem(my_DB.RS_SearchResult(i)("SeasonNumber"), "") Then
                        my_Episodes_CurrentSeason = Read_DSItem(my_DB.RS_SearchResult(i)("SeasonNumber"), "")
                        my_TBL = my_TBL & "<tr style='height:10px;'><td colspan='2'><hr></td></tr><tr style='height:5px; font-size:20px; font-family:Arial;'><td colspan='2' style='text-align:center;'><b>Season " & WebUtility.HtmlEncode(my_Episodes_CurrentSeason) & "</b></td></tr>" & _
                                          "<tr style='height:5px;'><td colspan='2'></td></tr>"
                    End If

                    ' Empty Director, Writer and GuestStars values show as a dash.
                    my_Director = WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("Director"), ", "))
                    If my_Director = "" Then my_Director = "-"

                    my_Writer = WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("Writer"), ", "))
                    If my_Writer = "" Then my_Writer = "-"

                    my_GuestStars = WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("GuestStars"), ", "))
                    If my_GuestStars = "" Then my_GuestStars = "-"

                    my_FirstAired = WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("FirstAired"), ""))
                    ' A non-breaking space keeps the date cell from collapsing when no air date is
                    ' stored.
                    If my_FirstAired = "" Then my_FirstAired = "&nbsp;"

                    my_Overview = WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("Overview"), ""))
                    If my_Overview = "" Then my_Overview = "<i>Episode overview not available</i>"

                    ' Every value taken from the XML is HTML-encoded before insertion; only the
                    ' fixed markup is inserted raw.
                    my_TBL = my_TBL & "<tr style='font-size:14px; font-family:Arial;'><td colspan='2'><table border='0' style='width:100%;'><tr><td style='text-align:left;'><b>" & WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("EpisodeNumber"), "")) & " - " & WebUtility.HtmlEncode(Read_DSItem(my_DB.RS_SearchResult(i)("EpisodeName"), "")) & "</b></td><td style='text-align:right; font-size:10px; font-family:Arial;'><strong>" & my_FirstAired & "</strong></td></tr></table></td></tr>" & _
                                      "<tr><td valign='top'>" & my_Img & "</td><td valign='top' style='font-size:12px; font-family:Arial;'>" & my_Overview & "<br><br><div style='font-size:10px; font-family:Arial;'><strong>Directed by</strong>: " & my_Director & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<strong>Written by</strong>: " & my_Writer & "<br><strong>Guest stars</strong>: " & my_GuestStars & "</div></td></tr>" & _
                                      "<tr style='height:5px;'><td colspan='2'></td></tr>"
                Next
            Else
                ' Shown when the search found no episodes for the series or season.
                my_TBL = my_TBL & "<tr style='text-align:center; font-size:14px; font-family:Arial;'><td colspan='2'><br><b><i>No episodes availables</i></b></td></tr>"
            End If

            ' Only the outer table is closed before the text is handed to the browser control.
            WebBrowser_Episodes.DocumentText = my_TBL & "</table>"
        Catch my_Err As Exception
            ' On any error the failure is logged and reported, and the browser keeps whatever page
            ' it showed before.
            Update_LOG("ERROR [generate_EpisodesPage] [" & my_Err.Message & "]", True, "", False)
            GA_Report_ERR("generate_EpisodesPage [" & my_Err.Message & "]")
        End Try
    End Sub

#End Region

End Class
