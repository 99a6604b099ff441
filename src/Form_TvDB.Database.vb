' Saves and reloads the program's XML stores and builds the episode page from them. DB_SaveXML
' writes the series records to a temporary file and then copies it over the live series file,
' while DB_Categories_SaveXML rewrites the categories file directly from the category combo.
' Refresh_Categories and Refresh_Location read those stores back to rebuild the combos.
' generate_EpisodesPage reads a series' XML and banner files and turns them into HTML for the
' embedded browser. Every XML file begins with a sentinel record marked for internal use, and
' every reader here skips it.
Imports System.IO
Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

#Region "Program's dbs and db-fields"

    ''' <summary>
    ''' Each method creates this object when it needs it, and Refresh_Categories and the category
    ''' check in DB_Categories_SaveXML set it back to Nothing afterwards, so no open categories db
    ''' is kept between calls.
    ''' </summary>
    Private PRV_DB_Categories As Class_XMLDB                'Will contain the XML db of the Programs'categories
    ''' <summary>
    ''' The same path is opened through Class_XMLDB for reading and overwritten through a
    ''' StreamWriter when the categories are saved.
    ''' </summary>
    Private PRV_DBFile_Categories As String                 'Stores the default db-file for Tv Shows categories

#End Region

#Region "XML Routines"

    ''' <summary>
    ''' Writes the XML file from the db
    ''' </summary>
    Public Function DB_SaveXML(Optional ByVal my_OnlyInitialize As Boolean = False) As Boolean
        ' Any failure inside lands in the Catch below, which clears the saving flag and resets the
        ' cursor so that later saves are not blocked.
        Try
            'If saving then quit
            If PRV_DB_Saving = True Then Return False
            ' Application.DoEvents in the loop below lets other UI events run mid-save, and this
            ' flag makes any nested call return False instead of writing the same temp file twice;
            ' both the success and error paths clear it.
            PRV_DB_Saving = True

            Dim my_Cursor As Cursor = Me.Cursor                                         'Stores the current cursor
            ' The whole db is written to this side file first, and the live file is replaced only
            ' after writing finishes, so an exception part-way leaves the previous db file
            ' untouched.
            Dim my_TmpSaveFile As String = PRV_DBFile_Series & ".tmp"                   'Creates a tmp dbfile
            Me.Cursor = Cursors.WaitCursor                                              'Puts the wait cursor
            ' Removes a temp file left behind by an earlier save, since the temp file is kept
            ' after the copy below.
            If File.Exists(my_TmpSaveFile) = True Then File.Delete(my_TmpSaveFile)      'Deletes the tmp file if pruned
            Dim my_TmpF As New System.IO.StreamWriter(my_TmpSaveFile)                   'Opens the file

            'Destroys the first line and writes an 'undestroyable' line
            If my_OnlyInitialize = False Then PRV_DB_Series.RS_Delete("id='[INTERNAL_USE]'")
            ' The sentinel record is always written first; in normal mode its copy is deleted from
            ' the records beforehand so that the loop does not write it a second time, and in
            ' initialize mode it is the file's only record.
            my_TmpF.WriteLine("<xml>")
            my_TmpF.WriteLine(vbTab & "<!-- DO NOT MODIFY THIS FILE! -->")
            my_TmpF.WriteLine(vbTab & "<series>")
            my_TmpF.WriteLine(vbTab & vbTab & "<id>[INTERNAL_USE]</id>")
            my_TmpF.WriteLine(vbTab & vbTab & "<season>[DO NOT MODIFY!]</season>")
            my_TmpF.WriteLine(vbTab & vbTab & "<category>[DO NOT MODIFY!]</category>")
            my_TmpF.WriteLine(vbTab & vbTab & "<location>[DO NOT MODIFY!]</location>")
            my_TmpF.WriteLine(vbTab & vbTab & "<watched>[DO NOT MODIFY!]</watched>")
            my_TmpF.WriteLine(vbTab & vbTab & "<lastupd>[DO NOT MODIFY!]</lastupd>")
            my_TmpF.WriteLine(vbTab & "</series>")

            'Writes all RS (records in ds) row by row, escaping some html chars
            'and updating tree-pbar value (only when adding a db
            If my_OnlyInitialize = False Then
                PBAR_Tree.Visible = True
                ' Record count used as the denominator of the progress percentage.
                Dim my_DSMaxArraySize As Integer = PRV_DB_Series.RS_Data.Length
                Dim my_i As Integer
                For my_i = 0 To PRV_DB_Series.RS_Data.Length - 1
                    my_TmpF.WriteLine(vbTab & "<series>")
                    ' The id, season, category and location fields go through Parse_DBDataOUT,
                    ' while watched and lastupd are written as stored.
                    my_TmpF.WriteLine(vbTab & vbTab & "<id>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_i).Item("id")) & "</id>")
                    my_TmpF.WriteLine(vbTab & vbTab & "<season>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_i).Item("season")) & "</season>")
                    my_TmpF.WriteLine(vbTab & vbTab & "<category>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_i).Item("category")) & "</category>")
                    my_TmpF.WriteLine(vbTab & vbTab & "<location>" & Parse_DBDataOUT(PRV_DB_Series.RS_Data(my_i).Item("location")) & "</location>")
                    my_TmpF.WriteLine(vbTab & vbTab & "<watched>" & PRV_DB_Series.RS_Data(my_i).Item("watched") & "</watched>")
                    my_TmpF.WriteLine(vbTab & vbTab & "<lastupd>" & PRV_DB_Series.RS_Data(my_i).Item("lastupd") & "</lastupd>")
                    my_TmpF.WriteLine(vbTab & "</series>")
                    Try
                        ' Percent after each record, e.g. with 3 records: floor(100/3)=33,
                        ' floor(200/3)=66, floor(300/3)=100; if the assignment throws, the bar is
                        ' simply set to 100 and the save continues.
                        PBAR_Tree.Value = Math.Floor(((my_i + 1) * 100) / my_DSMaxArraySize)
                        ' Lets the progress bar repaint during a long save; this is also why the
                        ' reentrancy flag is needed.
                        Application.DoEvents()
                    Catch ex As Exception
                        PBAR_Tree.Value = 100
                    End Try
                Next
                ' The bar is only shown while records are being written, so initialize mode never
                ' shows it.
                PBAR_Tree.Visible = False
            End If

            'Closes the file, moves it to the prg directory and restores cursor view
            my_TmpF.WriteLine("</xml>")
            ' The writer must be closed before the copy so the full content is flushed and the
            ' file is no longer locked.
            my_TmpF.Close()
            ' Overwrite is True, so the live series file is replaced in one step from the finished
            ' temp file.
            File.Copy(my_TmpSaveFile, PRV_DBFile_Series, True)
            PRV_DB_Saving = False
            ' Restores whatever cursor was active before the save rather than forcing the default
            ' one.
            Me.Cursor = my_Cursor
            Return True
        Catch ex As Exception
            ' On failure the message points the user to the backup copy, and the cursor falls back
            ' to Default because the saved cursor is declared inside the Try.
            Update_LOG("ERROR [DB_SaveXML] [" & ex.Message & "]")
            MessageBox.Show("FATAL ERROR: cannote save DB. Please close and reopen Free TVDB." & vbCrLf & _
                            "If the db is corrupted, you can recover a copy from the backup directory." & vbCrLf & vbCrLf & _
                            "Error description: " & ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            PRV_DB_Saving = False
            Me.Cursor = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the XML file from the db
    ''' </summary>
    Public Function DB_Categories_SaveXML(Optional ByVal my_OnlyInitialize As Boolean = False) As Boolean

        ' Set only when the typed category is not yet stored, so the combos are rebuilt only when
        ' something was actually added.
        Dim my_NewCategory As Boolean = False
        If my_OnlyInitialize = False Then
            ' An empty category text skips the lookup and leaves lastCategory unchanged.
            If CB_Category.Text <> "" Then
                'Tries to open the db (categories)
                Me.PRV_DB_Categories = New Class_XMLDB(PRV_DBFile_Categories)
                PRV_DB_Categories.DB_Open()
                'If the category is not in the db, then adds it
                PRV_DB_Categories.RS_Search("category='" & CB_Category.Text.Replace("'", "''") & "'")
                ' No match means the category is new; adding it to the combo is what makes it
                ' persist, because the file below is rebuilt from the combo's items. Single quotes
                ' were doubled for the filter, e.g. Grey's becomes 'Grey''s'.
                If PRV_DB_Categories.RS_SearchResult.Length = 0 Then
                    CB_Category.Items.Add(CB_Category.Text)
                    my_NewCategory = True
                End If
                'Releases db and stores the last category saved
                PRV_DB_Categories = Nothing
                ' Read back by Refresh_Categories to preselect this category next time.
                Config_Save("lastCategory", CB_Category.Text)
            End If
        End If

        'Stores the XML file (categories)
        Dim my_Writer As New System.IO.StreamWriter(PRV_DBFile_Categories)
        ' Writes straight over the live categories file with no temp copy, starting with the
        ' sentinel record that Refresh_Categories filters out.
        my_Writer.WriteLine("<xml>")
        my_Writer.WriteLine(vbTab & "<!-- DO NOT MODIFY THIS FILE! -->")
        my_Writer.WriteLine(vbTab & "<categories>")
        my_Writer.WriteLine(vbTab & vbTab & "<category>[INTERNAL_USE_DO_NOT_MODIFY]</category>")
        my_Writer.WriteLine(vbTab & "</categories>")

        'If not first run, stores the categoris already in combo
        If my_OnlyInitialize = False Then
            PRV_DB_Categories = New Class_XMLDB(PRV_DBFile_Categories)
            Dim my_i As Integer
            ' Each combo item becomes its own categories record, in the combo's current order.
            For my_i = 0 To CB_Category.Items.Count - 1
                my_Writer.WriteLine(vbTab & "<categories>")
                my_Writer.WriteLine(vbTab & vbTab & "<category>" & Parse_DBDataOUT(CB_Category.Items(my_i).ToString) & "</category>")
                my_Writer.WriteLine(vbTab & "</categories>")
            Next

            'If not already in the combo, stores the default categories
        Else
            ' First-run branch: seeds the file with nine default categories after the sentinel
            ' record.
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

        'Closes the xml file
        my_Writer.WriteLine("</xml>")
        ' Closing here flushes the file before Refresh_Categories reopens it for reading.
        my_Writer.Close()

        'Refresh the categories in the tree if there is a new cat
        If my_NewCategory = True Then Call Refresh_Categories()
    End Function

    ''' <summary>
    ''' Refresh categories in the form (tscb_series, tscb_season and cb_category)
    ''' </summary>
    Public Sub Refresh_Categories()
        Try
            'Opens the db
            PRV_DB_Categories = New Class_XMLDB(PRV_DBFile_Categories)
            ' Reads the records stored under the categories element written by
            ' DB_Categories_SaveXML.
            PRV_DB_Categories.DB_Open("categories")

            'Clears data in combos
            CB_Category.Items.Clear()
            ' Both toolbar combos get a "Change category:" prompt at index 0, so real categories
            ' start at index 1 in them but at index 0 in CB_Category.
            TSCB_Series.Items.Clear()
            TSCB_Series.Items.Add("Change category:")
            TSCB_Season.Items.Clear()
            TSCB_Season.Items.Add("Change category:")

            'Scrolls the db and adds the categories
            Dim my_i As Integer
            For my_i = 0 To PRV_DB_Categories.RS_Data.Length - 1
                ' Skips the sentinel record so it never shows up as a selectable category.
                If PRV_DB_Categories.RS_Data(my_i).Item("category") <> "[INTERNAL_USE_DO_NOT_MODIFY]" Then
                    CB_Category.Items.Add(PRV_DB_Categories.RS_Data(my_i).Item("category"))
                    TSCB_Series.Items.Add(PRV_DB_Categories.RS_Data(my_i).Item("category"))
                    TSCB_Season.Items.Add(PRV_DB_Categories.RS_Data(my_i).Item("category"))
                End If
            Next
            ' Selecting the prompt item leaves both toolbar combos showing the prompt after a
            ' refresh.
            TSCB_Series.SelectedIndex = 0
            TSCB_Season.SelectedIndex = 0
            PRV_DB_Categories = Nothing
            ' Setting Sorted after filling sorts the items already added.
            CB_Category.Sorted = True

            'Read last used category
            If Config_Read("lastCategory") = "" Then
                ' Fallback category when no last-used value has been saved yet.
                CB_Category.Text = "Tv Series"
            Else
                CB_Category.Text = Config_Read("lastCategory")
            End If

            'Error handling
        Catch ex As Exception
            ' Logged only; if it fails part-way, the combos keep whatever items were added before
            ' the error.
            Update_LOG("ERROR [Refresh_Categories] [" & ex.Message & "]", True)
        End Try
    End Sub

    ''' <summary>
    ''' Refresh labels in locations
    ''' </summary>
    Public Sub Refresh_Location()
        Try
            'Initializes vars
            Dim my_i As Integer
            ' Used to remove duplicates: seeded with the four default locations, so a stored
            ' location equal to one of them is not listed again. Hashtable keys are
            ' case-sensitive, so "library" would still be added next to "Library".
            Dim my_ht As New Hashtable
            Dim my_Item As String = ""

            'Clears data in combobox
            CB_Series_Location.Items.Clear()
            ' The blank first entry lets the user leave the location empty.
            CB_Series_Location.Items.Add("")

            'Adds default locations
            CB_Series_Location.Items.Add("DVD case")
            CB_Series_Location.Items.Add("DVD wallet")
            CB_Series_Location.Items.Add("Library")
            CB_Series_Location.Items.Add("TV bench")

            'With default locations Hashtable
            my_ht.Add("DVD case", "DVD case")
            my_ht.Add("DVD wallet", "DVD wallet")
            my_ht.Add("Library", "Library")
            my_ht.Add("TV bench", "TV bench")

            'In case were called before saving is available to quit
            If File.Exists(PRV_DBFile_Series) = False Then Exit Sub

            'Opens the db
            If PRV_DB_Series.DB_Open(, PRV_DB_Fields) = False Then
                ' Shows the db's own error text and leaves only the default locations in the
                ' combo.
                MessageBox.Show("Cannot open DB! Error:" & vbCrLf & vbCrLf & PRV_DB_Series.DB_Error, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                'Adds location fromdb
                For my_i = 0 To PRV_DB_Series.RS_Data.Length - 1
                    ' The sentinel record holds placeholder text, not a real location, so it is
                    ' skipped.
                    If PRV_DB_Series.RS_Data(my_i).Item("id") <> "[INTERNAL_USE]" Then
                        my_Item = Read_DSItem(PRV_DB_Series.RS_Data(my_i).Item("location"))
                        ' Empty locations are ignored, and each new value is both remembered and
                        ' listed.
                        If my_Item <> "" And Not my_ht.ContainsKey(my_Item) Then
                            my_ht.Add(my_Item, my_Item)
                            CB_Series_Location.Items.Add(my_Item)
                        End If
                    End If
                Next
                ' Clears the text so no location is preselected, then sorts the collected items.
                CB_Series_Location.Text = ""
                CB_Series_Location.Sorted = True
            End If

            'Error handling
        Catch ex As Exception
            Update_LOG("ERROR [Refresh_Location] [" & ex.Message & "]", True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds an HTML page with a banner header and one block per episode for the given series id,
    ''' limited to one season when my_Season is not empty, and shows it in WebBrowser_Episodes.
    ''' </summary>
    Private Sub generate_EpisodesPage(ByVal my_ID As String, ByVal my_Season As String)
        'Initialize vars
        Dim my_html As String = ""
        Dim my_Overview As String = ""
        Dim my_Ris As Integer
        ' Used only to choose between several matching banners.
        Dim my_rndm As New Random
        Dim my_Season_ID As String = ""
        Dim my_Ep_Img As String = ""
        Dim my_Banner_Img As String = ""
        Dim my_Banner_File As String = ""
        Dim my_Ep_Img_File As String = ""

        'Catches event
        Try

            'Gets the banner if available
            If File.Exists(TVDB_PATH_Series & my_ID & ".xml") = False Then
                'Download Series
                If Me.Download_Series(my_ID) = True Then
                    ' Once the series is downloaded it is also added to the db and the tree, and
                    ' rendering continues with the new files.
                    Call Add_SeriesToDB(my_ID)
                    Call Refresh_TvDBTree(my_ID)
                Else
                    ' Without the series XML there is nothing to render, so the method stops here.
                    MessageBox.Show("Error, db " & my_ID & ".xml not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            Dim my_db As New Class_XMLDB(TVDB_PATH_Series & my_ID & "-banners.xml")
            If my_db.DB_Open("Banner") = True Then
                ' Filter suffixes tried in order: preferred language, English, then any language;
                ' the first one that finds a graphical series banner wins.
                Dim my_Searchs() As String = {" and language='" & TVDB_Language & "'", " and language='en'", ""}
                Dim my_Search As String = ""
                Try
                    'Tries banner in the preferred language
                    For Each my_Search In my_Searchs
                        my_db.RS_Search("BannerType='series' and BannerType2='graphical'" & my_Search)
                        If my_db.RS_SearchResult.Length > 0 Then
                            'If there are more banners then randomly selects one
                            my_Ris = my_rndm.NextDouble * (my_db.RS_SearchResult.Length - 1)
                            Try
                                ' If the path cannot be read, the banner stays empty and the
                                ' series name is used as the header instead.
                                my_Banner_Img = Read_DSItem(my_db.RS_SearchResult(my_Ris).Item("BannerPath"))
                            Catch ex As Exception
                                my_Banner_Img = ""
                            End Try
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If

            'Gets the episodes (if any), starts creating the page with the banner
            my_db = New Class_XMLDB(TVDB_PATH_Series & my_ID & ".xml")
            ' The banner tag is a placeholder that is replaced below with either an image or the
            ' series name.
            my_html = "<body style='margin: 0px 0px 0px 0px; background-color:#F0F8FF;'>" & _
                      "<table border='0' style='width:100%;'>" & _
                      "<tr><td style='text-align:center; font-size:18px; font-family:Arial;' " & _
                      "colspan='2'><b><banner></b></td></tr>"
            If my_Banner_Img = "" Then
                ' Without a banner, the header shows the name from the first Series record,
                ' HTML-encoded.
                my_db.DB_Open("Series")
                my_html = my_html.Replace("<banner>", System.Net.WebUtility.HtmlEncode(Read_DSItem(my_db.RS_Data(0).Item("SeriesName"))))
            Else
                'Tries to load local images, if cannot uses remote
                my_Banner_File = Mid(my_Banner_Img, InStrRev(my_Banner_Img, "/") + 1)
                ' The file name is the text after the last '/', e.g. "graphical/abc.jpg" gives
                ' "abc.jpg"; with no '/', InStrRev returns 0 and the whole path is kept.
                If File.Exists(TVDB_PATH_Images_Graphical & my_Banner_File) Then
                    my_html = my_html.Replace("<banner>", "<img src='" & System.Net.WebUtility.HtmlEncode(TVDB_PATH_Images_Graphical & my_Banner_File) & "' width='530' height='98'>")
                Else
                    ' Falls back to the remote image built from the mirror, the images path and
                    ' the banner's stored path.
                    my_html = my_html.Replace("<banner>", "<img src='" & System.Net.WebUtility.HtmlEncode(TVDB_Mirror & TVDB_Images & my_Banner_Img) & "' width='530' height='98'>")
                End If
            End If

            'Shows the episodes
            my_db.DB_Open("Episode")
            'Picks only the selected season
            If my_Season <> "" Then
                ' A season filter matches on SeasonNumber only, while no season selects every
                ' episode of this series id.
                my_db.RS_Search("SeasonNumber='" & my_Season & "'")
            Else
                my_db.RS_Search("seriesid='" & my_ID & "'")
            End If
            ' Guards against a search that produced no result array as well as an empty one.
            If my_db.RS_SearchResult IsNot Nothing AndAlso my_db.RS_SearchResult.Length > 0 Then
                Dim my_i As Integer
                For my_i = 0 To my_db.RS_SearchResult.Length - 1
                    my_Ep_Img_File = Read_DSItem(my_db.RS_SearchResult(my_i).Item("filename"))
                    ' Episodes with no filename show placeholder text instead of an image.
                    If my_Ep_Img_File = "" Then
                        my_Ep_Img = "<i>NO IMAGE</i>"
                    Else
                        my_Ep_Img_File = Mid(my_Ep_Img_File, InStrRev(my_Ep_Img_File, "/") + 1)
                        ' Episode images are looked up in a per-series subfolder named after the
                        ' series id before the remote copy is used.
                        If File.Exists(TVDB_PATH_Images_Screen & my_ID & "\" & my_Ep_Img_File) Then
                            my_Ep_Img = "<img src='" & System.Net.WebUtility.HtmlEncode(TVDB_PATH_Images_Screen & my_ID & "\" & my_Ep_Img_File) & "' width='150' height='83'>"
                        Else
                            my_Ep_Img = "<img src='" & System.Net.WebUtility.HtmlEncode(TVDB_Mirror & TVDB_Images & Read_DSItem(my_db.RS_SearchResult(my_i).Item("filename"))) & "' width='150' height='83'>"
                        End If
                    End If
                    ' A season header is emitted whenever SeasonNumber differs from the previous
                    ' row, so headers are grouped correctly only if the episodes arrive ordered by
                    ' season.
                    If my_Season_ID <> Read_DSItem(my_db.RS_SearchResult(my_i).Item("SeasonNumber")) Then
                        my_Season_ID = Read_DSItem(my_db.RS_SearchResult(my_i).Item("SeasonNumber"))
                        my_html &= "<tr style='height:10px;'><td colspan='2'><hr></td></tr>" & _
                                   "<tr style='height:5px; font-size:20px; font-family:Arial;'>" & _
                                   "<td colspan='2' style='text-align:center;'><b>Season " & System.Net.WebUtility.HtmlEncode(my_Season_ID) & "</b></td></tr>" & _
                                   "<tr style='height:5px;'><td colspan='2'></td></tr>"
                    End If
                    ' Encoded before the empty check, so the placeholder markup added next is not
                    ' escaped.
                    my_Overview = System.Net.WebUtility.HtmlEncode(Read_DSItem(my_db.RS_SearchResult(my_i).Item("Overview")))
                    If my_Overview = "" Then my_Overview = "<i>Episode overview not available</i>"
                    'Creates the episode html code
                    my_html &= "<tr style='font-size:14px; font-family:Arial;'>" & _
                                    "<td colspan='2'><b>" & System.Net.WebUtility.HtmlEncode(Read_DSItem(my_db.RS_SearchResult(my_i).Item("EpisodeNumber"))) & " - " & _
                                    System.Net.WebUtility.HtmlEncode(Read_DSItem(my_db.RS_SearchResult(my_i).Item("EpisodeName"))) & "</b></td>" & _
                                "</tr><tr>" & _
                                    "<td valign='top'>" & my_Ep_Img & "</td>" & _
                                    "<td valign='top' style='font-size:12px; font-family:Arial;'>" & my_Overview & "</td>" & _
                                "</tr><tr style='height:5px;'><td colspan='2'></td></tr>"
                Next
            Else
                ' Shown when the search finds no episodes for the series or season.
                my_html &= "<tr style='text-align:center; font-size:14px; font-family:Arial;'><td colspan='2'><br><b><i>No episodes availables</i></b></td></tr>"
            End If
            ' Assigning DocumentText replaces whatever page the browser showed before.
            WebBrowser_Episodes.DocumentText = my_html & "</table>"

        Catch ex As Exception
            ' Errors are logged only; the browser keeps its previous page.
            Update_LOG("ERROR [generate_EpisodesPage] [" & ex.Message & "]", True)
        End Try
    End Sub
End Class
