' Searches a remote TV series service by name, lists the matches, shows the overview and banner of
' the selected match, and adds selected series to the local series database. PB_GetData_Click
' clears the list and PRV_SearchData, then searchTVSeries fills both. The hashtable key
' "seriesid-language" is rebuilt from each list item's Text and SubItems(1).Tag, so the click
' handler can find the overview. PB_AddSeries_Click calls Download_Series for each selected item,
' which puts the series XML files in TVDB_PATH_Series. It then calls Add_SeriesToDB, which reads
' the episode file just written and replaces one PRV_DB_Series row per season.
Imports System
Imports System.IO

Imports System.Threading

Imports System.Collections

Imports System.Xml

Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overview text for each search result, keyed by "seriesid-language" (for example "12345-en");
    ''' the same key is recomposed from the list item's Text and SubItems(1).Tag when a row is
    ''' clicked.
    ''' </summary>
    Private PRV_SearchData As Hashtable
    ''' <summary>
    ''' Set to True here only when a search returns no series.
    ''' </summary>
    Private PRV_AlreadySearched As Boolean

#Region "Search Series"

    ' In cerca di una serie tv
    Private Sub PB_GetData_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                Handles PB_GetData.Click

        ' The Finally block resets the cursor and clears the status label on every path, including
        ' the early Exit Sub returns below.
        Try
            ' Searching while the program is still loading only shows the loading message.
            If PRG_Loading = True Then
                ' Il programma e` ancora in caricamento
                show_LoadingMsg()
                Exit Sub
            End If

            ' Elimino eventuali spazi iniziali e finali
            TB_SearchSeries.Text = Trim(TB_SearchSeries.Text)

            ' The text was trimmed just above, so a box holding only spaces counts as empty and
            ' stops the search here.
            If TB_SearchSeries.Text = "" Then
                ' Avviso ed esco immediatamente
                MessageBox.Show("Insert a series to search!", _
                                PRG_Name, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Imposto i messaggi iniziali a video
            Update_Status(TVNET_MsgSearch)

            ' Removes the first item until none are left, emptying the results list before a new
            ' search.
            While ListView_SearchSeries.Items.Count <> 0
                ' Svuoto la lista
                ListView_SearchSeries.Items(0).Remove()
            End While

            ' Cancello i dati dell'ultima ricerca
            PRV_SearchData = New Hashtable

            ' A fresh hashtable was created just above, so keys from the previous search cannot
            ' collide with the new ones. searchTVSeries returns False when no row has a non-empty
            ' seriesid, and also on any exception.
            If searchTVSeries(TB_SearchSeries.Text) = False Then
                ' Only the "en" search language gets the short message; other languages also get a
                ' hint to search by the English title.
                If TVDB_Language = "en" Then
                    MessageBox.Show("No series found, please refine your search.", _
                                    PRG_Name, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("No series found, please refine your search." & vbNewLine & vbNewLine & _
                                    "If you have inserted the series name in your local language, try to search it using the Engligh title." & vbNewLine & vbNewLine & _
                                    "If series data are available also in your language, them will be shown in the result box.", _
                                    PRG_Name, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' Exit Sub still runs the Finally block, so the cursor and status label are reset.
                PRV_AlreadySearched = True
                Exit Sub
            End If

        Catch ex As Exception
            ' Exceptions from the whole handler end up here and are logged.
            Update_LOG("ERROR [PB_GetData_Click] [" & ex.Message & "]", True)

        Finally
            ' searchTVSeries sets the wait cursor, so the cursor is also restored here when that
            ' function exits early.
            Me.Cursor = Cursors.Default
            Lbl_Status.Text = ""

        End Try
    End Sub

    ' Ricerca una serie con il nome passato come argomento
    Private Function searchTVSeries(ByVal my_SeriesName As String) _
                                    As Boolean

        ' Builds the query URL by replacing <search> with the escaped name and <language> with
        ' TVDB_Language. "Doctor Who" becomes "Doctor%20Who" through Uri.EscapeDataString. Returns
        ' True when at least one result row has a series id.
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Inizio scaricando l'immagine
            PB_SearchBanner.Image = PB_DWL_Banners.Image

            ' The DoEvents that follows lets the placeholder banner and the cleared overview
            ' repaint before the blocking web request.
            TB_SearchOverview.Text = ""
            Application.DoEvents()

            Dim DATA_Series As DataSet = WEB_GetDS(TVDB_Mirror & _
                                                   TVDB_QuerySeries.Replace("<search>", Uri.EscapeDataString(my_SeriesName)).Replace("<language>", TVDB_Language), _
                                                   True)
            Dim DATA_Banner As String = ""
            Dim DATA_SeriesName As String = ""
            Dim DATA_FirstAired As String = ""
            Dim DATA_SeriesID As String = ""
            Dim DATA_Language As String = ""
            Dim DATA_Overview As String = ""
            ' Becomes True at the first row with a non-empty seriesid, whether or not that row is
            ' a duplicate.
            Dim SearchResult As Boolean = False

            If Not DATA_Series Is Nothing Then
                ' If the DataSet has tables but none named "Series", Tables("Series") returns
                ' Nothing. Reading .Rows then throws, and the outer Catch returns False.
                If DATA_Series.Tables.Count > 0 Then
                    For Each rigaTab As DataRow In DATA_Series.Tables("Series").Rows
                        ' Each column is read in its own Try so that a missing column gives a
                        ' default value instead of dropping the row. Only the language column
                        ' defaults to "en".
                        Try
                            DATA_SeriesID = Read_DSItem(rigaTab("seriesid"))

                        Catch ex As Exception
                            DATA_SeriesID = ""

                        End Try

                        Try
                            DATA_Overview = Read_DSItem(rigaTab("Overview"))

                        Catch ex As Exception
                            DATA_Overview = ""

                        End Try

                        Try
                            DATA_Language = Read_DSItem(rigaTab("language"))

                        Catch ex As Exception
                            DATA_Language = "en"

                        End Try

                        ' Rows without a series id are skipped completely and never reach the
                        ' list.
                        If DATA_SeriesID <> "" Then
                            SearchResult = True

                            ' A repeated id and language pair is ignored. The same series in two
                            ' languages ("12345-en" and "12345-it") gives two list rows.
                            If PRV_SearchData.ContainsKey(DATA_SeriesID & "-" & DATA_Language) = False Then
                                ' Aggiungo gli overview alla Hashtable
                                PRV_SearchData.Add(DATA_SeriesID & "-" & DATA_Language, DATA_Overview)

                                ' Layout relied on by the click and add handlers: Text holds the
                                ' id and Tag the banner path. SubItems(1) holds the display
                                ' language, with the raw code in its Tag. SubItems(2) holds the
                                ' name and SubItems(3) the first-aired value.
                                Dim WORK_ListViewItem As New ListViewItem

                                WORK_ListViewItem.Text = DATA_SeriesID

                                Try
                                    DATA_Banner = (Read_DSItem(rigaTab("banner")))

                                Catch ex As Exception
                                    DATA_Banner = ""

                                End Try

                                Try
                                    DATA_SeriesName = Read_DSItem(rigaTab("SeriesName"))

                                Catch ex As Exception
                                    DATA_SeriesName = ""

                                End Try

                                Try
                                    DATA_FirstAired = Read_DSItem(rigaTab("FirstAired"))

                                Catch ex As Exception
                                    DATA_FirstAired = ""

                                End Try

                                WORK_ListViewItem.Tag = DATA_Banner
                                WORK_ListViewItem.SubItems.Add(Convert_Language(DATA_Language))
                                WORK_ListViewItem.SubItems.Add(DATA_SeriesName)
                                WORK_ListViewItem.SubItems.Add(DATA_FirstAired)

                                ' The raw language code is kept in the Tag because the visible
                                ' text comes from Convert_Language. The hashtable key and
                                ' Download_Series both need the raw code.
                                WORK_ListViewItem.SubItems(1).Tag = DATA_Language

                                ListView_SearchSeries.Items.Add(WORK_ListViewItem)

                            End If
                            ' Indirizzo visualizzato, refresh
                            Application.DoEvents()
                        End If
                    Next
                End If
            End If

            ' The success path and the Catch path do the same cleanup, so the cursor, banner and
            ' status never stay in the loading state.
            Me.Cursor = Cursors.Default

            ' Pulisco i problemi del download della copertina
            PB_SearchBanner.Image = Nothing
            ' Calling Update_Status with no argument clears the status label.
            Update_Status()

            Return SearchResult

        Catch ex As Exception
            ' The logged message includes the searched name to help diagnose the failure.
            Update_LOG("ERROR [searchTVSeries(" & my_SeriesName & _
                       ")] [" & ex.Message & "]", True)
            Me.Cursor = Cursors.Default

            ' Pulisco i problemi del download della copertina
            PB_SearchBanner.Image = Nothing
            Update_Status()

            Return False

        End Try
    End Function

    ' Selezionato un elemento della ListView
    Private Sub ListView_SearchSeries_Click(ByVal sender As Object, _
                                                           ByVal e As System.EventArgs) _
                                                           Handles ListView_SearchSeries.Click
        ' Shows the stored overview and loads the banner of the first selected item. If nothing is
        ' selected, SelectedItems(0) throws and the Catch below logs it.
        Dim WORK_SelectedItems As ListView.SelectedListViewItemCollection
        Dim WORK_Date As Date
        Dim WORK_String As String

        Try
            WORK_SelectedItems = ListView_SearchSeries.SelectedItems

            ' The key is rebuilt exactly as searchTVSeries built it (id, "-", raw language code).
            ' Any change to one side must be mirrored in the other.
            If PRV_SearchData.Contains(WORK_SelectedItems(0).Text & "-" & _
                                       WORK_SelectedItems(0).SubItems(1).Tag) = True Then
                ' Visualizzo le informazioni relative alla serie selezionata
                TB_SearchOverview.Text = PRV_SearchData(WORK_SelectedItems(0).Text & "-" & _
                                                        WORK_SelectedItems(0).SubItems(1).Tag)
            Else
                ' Non ho descrizione
                TB_SearchOverview.Text = ""

            End If

            ' The item's Tag holds the banner path, which is empty when the search row had no
            ' banner.
            If WORK_SelectedItems(0).Tag <> "" Then
                ' Carico la copertina
                Show_Image(PB_SearchBanner, _
                           TVDB_PATH_Images_Graphical, _
                           WORK_SelectedItems(0).Tag, _
                           TVDB_Mirror & TVDB_Images, _
                           PB_DWL_Banners, _
                           PB_NOT_Banners, _
                           False, _
                           PBAR_SearchBanner, _
                           False)

            Else
                ' Carico l'immagine "non disponibile"
                PB_SearchBanner.Image = PB_NOT_Banners.Image
                ' The empty Tag marks that no real banner is shown.
                PB_SearchBanner.Tag = ""

            End If

            ' TEST inserimento automatico indirizzo YouTube nella clipboard
            If DEV_Youtube = True Then

                ' Development-only behaviour. If the clipboard contains ".be/", the text after it
                ' is combined with the series name and id. For "x.be/abc", InStr gives the 1-based
                ' position of ".be/", and adding 4 skips those four characters to leave "abc". The
                ' clipboard then receives "Name|12345|abc".
                WORK_String = Clipboard.GetText
                WORK_Date = Now

                If InStr(WORK_String, ".be/") > 0 Then
                    WORK_String = Mid(WORK_String, InStr(WORK_String, ".be/") + 4)
                    WORK_String = WORK_SelectedItems(0).SubItems(2).Text & "|" & _
                                  WORK_SelectedItems(0).Text & "|" & _
                                  WORK_String

                    ' Clipboard calls can throw while another process holds the clipboard. The
                    ' loop retries every 250 ms, showing "(*)" on success or "(---)" once ten
                    ' seconds have passed since WORK_Date.
                    Me.Cursor = Cursors.WaitCursor
                    While True
                        Try
                            Clipboard.Clear()
                            Clipboard.SetText(WORK_String)
                            Update_Status("[" & WORK_SelectedItems(0).SubItems(2).Text & _
                                          "] (*)")
                            Exit While

                        Catch ex As Exception
                            Thread.Sleep(250)
                            Application.DoEvents()

                        End Try

                        ' This timeout check is reached only after a failed attempt, because a
                        ' successful attempt leaves the loop with Exit While first.
                        If WORK_Date.AddSeconds(10) < Now Then
                            Update_Status("[" & WORK_SelectedItems(0).SubItems(2).Text & _
                                          "] (---)")
                            Exit While

                        End If

                    End While
                End If
                ' Runs whether or not ".be/" was found, so the cursor is always reset inside the
                ' development block.
                Me.Cursor = Cursors.Default

            End If

        Catch ex As Exception
            Update_LOG("ERROR [ListView_SearchSeries_Click] [" & ex.Message & "]", False)

        End Try
    End Sub

    ' Aggiunge le stagioni della serie al database
    Private Function Add_SeriesToDB(ByVal my_ID As String, _
                                    Optional ByVal my_Season As String = "", _
                                    Optional ByVal my_Category As String = "") _
                                    As Boolean
        ' Reads the episode file TVDB_PATH_Series & id & ".xml" and writes one PRV_DB_Series row
        ' per season, keeping existing watched, location and category values. An empty my_Season
        ' means all seasons. Returns False when the file is missing, the user declines, or nothing
        ' is written.
        Dim WORK_Counter As Integer
        Dim WORK_Found As Boolean
        Dim WORK_Season As String
        Dim WORK_Date As String
        Dim WORK_SeasonFound As Boolean
        Dim WORK_Added As Boolean
        Dim WORK_LastSeason As String = ""

        WORK_Season = ""
        WORK_Found = False
        WORK_SeasonFound = False
        WORK_Added = False

        Dim WORK_MaxEpisode As Integer
        Dim DB_Episodes As Class_XMLDB
        Dim WORK_Category As String
        Dim WORK_Location As String
        Dim WORK_Watched As String

        ' Data dell'ultimo aggiornamento
        WORK_Date = Now.Year & "-" & _
                    Strings.Right("0" & Now.Month, 2) & "-" & _
                    Strings.Right("0" & Now.Day, 2)

        ' The lastupd stamp built just above pads month and day to two digits, so month 3 and day
        ' 5 give yyyy-03-05.
        If File.Exists(TVDB_PATH_Series & my_ID & ".xml") = False Then
            ' Dati della serie non presenti
            Return False
        Else
            DB_Episodes = New Class_XMLDB(TVDB_PATH_Series & my_ID & ".xml")

            ' If no episodes can be read, a Yes answer forces season "0" and a single pass of the
            ' loop. With RS_Data Nothing, that pass takes the season as 0 and matches, so exactly
            ' one season-0 row is written.
            If DB_Episodes.DB_Open("Episode", "") = False Then
                ' Nessun episodio disponibile
                If MessageBox.Show("No data available for this series. Do you want to add it to the database?", _
                                   PRG_Name, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                    Return False
                End If
                my_Season = "0"
                WORK_MaxEpisode = 0
            Else
                ' This is the last valid index into RS_Data, because the loop bound below is
                ' inclusive.
                WORK_MaxEpisode = DB_Episodes.RS_Data.Length - 1
            End If

            DB_Episodes.DB_Open("Episode", "")

            For WORK_Counter = 0 To WORK_MaxEpisode
                If DB_Episodes.RS_Data Is Nothing Then
                    WORK_Season = CStr(0)
                Else
                    WORK_Season = Read_DSItem(DB_Episodes.RS_Data(WORK_Counter)("SeasonNumber"))
                End If

                WORK_Found = False

                ' In all-seasons mode a season is written only when it differs from the previous
                ' episode's season. Seasons 1,1,2,2 write rows for 1 and 2. Seasons 1,2,1 write 1
                ' twice, and the delete-then-add below leaves a single row.
                If my_Season = "" Then
                    ' Aggiungo tutte le stagioni
                    If WORK_Season <> "" And WORK_Season <> WORK_LastSeason Then
                        WORK_Found = True
                    End If
                Else
                    ' Aggiungo solo la stagione richiesta
                    If my_Season = WORK_Season Then
                        ' The first episode of the requested season triggers one write, and
                        ' WORK_SeasonFound then ends the loop at the Exit For below.
                        WORK_Found = True
                        WORK_SeasonFound = True
                    End If
                End If

                If WORK_Found = True Then
                    WORK_Added = True
                    WORK_Watched = ""
                    WORK_Location = ""
                    WORK_Category = ""

                    ' Recupero i dati gia` presenti per la stagione
                    If PRV_DB_Series.RS_Search("id='" & my_ID & "' and season='" & WORK_Season & "'") = True Then
                        ' Existing values are reused only when exactly one row matches. With zero
                        ' or several matches the season starts with empty watched and location
                        ' values.
                        If PRV_DB_Series.RS_SearchResult.Length = 1 Then
                            WORK_Watched = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("watched"))
                            WORK_Location = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("location"))
                            WORK_Category = Read_DSItem(PRV_DB_Series.RS_SearchResult(0)("category"))
                        End If
                    End If

                    ' Category precedence is the argument, then the stored value, then "TV
                    ' Series".
                    If my_Category <> "" Then
                        WORK_Category = my_Category
                    Else
                        If WORK_Category = "" Then WORK_Category = "TV Series"
                    End If

                    ' Sostituisco la stagione nel database
                    PRV_DB_Series.RS_Delete("id='" & my_ID & "' and season='" & WORK_Season & "'")
                    ' The season row was deleted just above, so re-adding a season replaces it
                    ' instead of duplicating it while keeping its user data.
                    PRV_DB_Series.RS_AddNew()
                    PRV_DB_Series.RS_NewDataRow("id") = my_ID
                    PRV_DB_Series.RS_NewDataRow("season") = WORK_Season
                    PRV_DB_Series.RS_NewDataRow("category") = WORK_Category
                    PRV_DB_Series.RS_NewDataRow("watched") = WORK_Watched
                    PRV_DB_Series.RS_NewDataRow("location") = WORK_Location
                    PRV_DB_Series.RS_NewDataRow("lastupd") = WORK_Date
                    PRV_DB_Series.RS_Save()
                End If

                If WORK_SeasonFound = True Then Exit For

                ' Updated after every episode, so the all-seasons comparison always looks at the
                ' directly preceding episode.
                WORK_LastSeason = WORK_Season
            Next

            ' The database is written back to XML only when at least one season row changed.
            If WORK_Added = True Then DB_SaveXML(False)

            Return WORK_Added
        End If
    End Function

    ''' <summary>
    ''' Handles both add buttons. It needs at least one selected result, a non-blank category and
    ''' CheckDBState returning True.
    ''' </summary>
    Private Sub PB_AddSeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_AddSeries.Click, Button_AddSeries.Click
        Dim WORK_SelectedItems As ListView.SelectedListViewItemCollection
        Dim WORK_AnyAdded As Boolean
        Dim WORK_Counter As Integer

        WORK_SelectedItems = ListView_SearchSeries.SelectedItems

        If WORK_SelectedItems.Count = 0 Then
            ' Avviso ed esco immediatamente
            MessageBox.Show("Search and select a series!", _
                            PRG_Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Elimino eventuali spazi iniziali e finali
        CB_Category.Text = Trim(CB_Category.Text)

        If CB_Category.Text = "" Then
            ' Avviso ed esco immediatamente
            MessageBox.Show("Select or enter a category!", _
                            PRG_Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' When CheckDBState returns False, nothing is downloaded and the wait panel is never
        ' shown.
        If CheckDBState() = False Then Exit Sub

        WORK_AnyAdded = False
        GroupBox_Wait.Visible = True

        ' Each selected series is processed independently; a failed download or DB update skips
        ' only that item.
        For WORK_Counter = 0 To WORK_SelectedItems.Count - 1
            Dim WORK_SeriesID As String = WORK_SelectedItems(WORK_Counter).Text
            Dim WORK_SeriesName As String = WORK_SelectedItems(WORK_Counter).SubItems(2).Text
            ' The raw language code comes from the Tag, not the displayed text, so Download_Series
            ' receives a code it can put in the URL.
            Dim WORK_SeriesLanguage As String = Trim(WORK_SelectedItems(WORK_Counter).SubItems(1).Tag)
            Dim TVDB_Category As String = CB_Category.Text
            Dim CheckAddSeries As Boolean = False

            If Download_Series(WORK_SeriesID, WORK_SeriesLanguage) = True Then
                ' Aggiorno il DB
                Update_Status("Updating DB... please wait...")
                ' The active filter is cleared so that the newly added series can appear in the
                ' tree.
                If FILTER_Text <> "" Then
                    ' Pulisco il filtro per poter mostrare la serie dopo "l'aggiunta"
                    PB_Filter_Clear_Click(Nothing, Nothing)
                End If
                ' The season argument is omitted, so every season found in the downloaded episode
                ' file is added under the chosen category.
                CheckAddSeries = Add_SeriesToDB(WORK_SeriesID, , TVDB_Category)
                Update_Status()

                If CheckAddSeries = True Then
                    ' Poiche` qualche utente si lamenta che il programma fallisce l'aggiornamento
                    ' della serie tv, nonostante i file siano stati aggiornati, procedo forzatamente
                    ' a cancellare i file generati dal PRG per procedere ad un riaggiornamento

                    ' Elimino tutti i dati relativi alla singola serie
                    Delete_Series(WORK_SeriesID, "", True)

                    ' Aggiorno lo stato dei dati visualizzati
                    Refresh_TvDBTree(WORK_SeriesID, False)

                    ' Salvo le categorie in XML
                    DB_Categories_SaveXML(False)

                    Update_Status("Series [" & WORK_SeriesName & "] has been added to database")
                    PB_SearchBanner.Image = Nothing
                    TB_SearchOverview.Text = ""
                    WORK_AnyAdded = True

                End If

            End If
        Next

        GroupBox_Wait.Visible = False

        ' The summary message uses the count of selected items.
        If WORK_AnyAdded = True And WORK_SelectedItems.Count > 1 Then
            Update_Status(WORK_SelectedItems.Count & " series added to database")

        End If

        ' The form title is refreshed only when at least one series was added.
        If WORK_AnyAdded = True Then
            ' Aggiorno gli oggetti della form
            set_FormTitle()

        End If
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Sets the status label text. DoEvents lets the label repaint during long synchronous work
    ''' such as downloads, and an empty argument clears it.
    ''' </summary>
    Public Sub Update_Status(Optional ByVal my_Message As String = "")
        ' Update StatusBar
        Lbl_Status.Text = my_Message
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Downloads a series archive into a new temp subfolder, extracts it, and copies
    ''' "&lt;lang&gt;.xml", "actors.xml" and "banners.xml" into TVDB_PATH_Series as id.xml,
    ''' id-actors.xml and id-banners.xml, overwriting older copies. It returns True on success; on
    ''' any failure it logs, shows a message and returns False.
    ''' </summary>
    Public Function Download_Series(ByVal my_SeriesID As String, _
                                    Optional ByVal my_Language As String = "") _
                                    As Boolean
        Dim WORK_Cursor As Cursor

        Try
            ' The caller's cursor is saved and restored on success. The failure path sets the
            ' default cursor instead.
            WORK_Cursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor

            ' Creo un file temporaneo
            Dim RND_folder As Random = New Random()
            ' The folder name joins unpadded date and time parts with a random number up to
            ' 9999999. The trailing backslash lets file names be appended directly.
            Dim WORK_Folder As String = Now.Year & _
                                        Now.Month & _
                                        Now.Day & _
                                        Now.Hour & _
                                        Now.Minute & _
                                        Now.Second & _
                                        Now.Millisecond & _
                                        Math.Floor(RND_folder.NextDouble() * 9999999) & _
                                        "\"

            Try
                Try
                    ' The whole temp root is removed first and any error is ignored; only a
                    ' failure to create the new subfolder aborts the download.
                    If Directory.Exists(DAT_PathTemp) = True Then
                        Directory.Delete(DAT_PathTemp, True)
                    End If

                Catch ex As Exception

                End Try

                Directory.CreateDirectory(DAT_PathTemp & _
                                          WORK_Folder)

            Catch ex As Exception
                Throw New Exception("cannot create temp directory [" & _
                                    DAT_PathTemp & WORK_Folder & "]")

            End Try

            ' Ripristino la lingua principe
            Dim WORK_Language As String = TVDB_Language
            Dim WORK_NOT_Default_Language As Boolean = False

            ' Se non specificata uso la lingua di default
            If my_Language = "" Then my_Language = TVDB_Language

            ' A language differing from TVDB_Language is tried first. With TVDB_Language "en" and
            ' an item tagged "it", the "it" archive is requested, and if WEB_Download returns
            ' Nothing the code falls through to "en".
            If my_Language <> WORK_Language Then
                ' Cerco di scaricare una serie in una determinata lingua
                If WEB_Download(TVDB_Mirror & _
                                TVDB_GetSeries.Replace("<seriesid>", my_SeriesID).Replace("<language>", my_Language), _
                                DAT_PathTemp & WORK_Folder, _
                                True, _
                                Nothing, _
                                False, _
                                False) IsNot Nothing Then
                    ' File scaricato nella lingua specificata
                    WORK_Language = my_Language
                    WORK_NOT_Default_Language = True
                End If
            End If

            ' Language fallback order: the requested language, then TVDB_Language, then
            ' TVDB_DefaultLanguage. Only failure of the last attempt throws.
            If WORK_NOT_Default_Language = False Then
                ' Scarico il file nella lingua principale/di default

                Update_Status("Downloading [" & my_SeriesID & "-" & _
                              TVDB_Language & "] series data... please wait...")

                If WEB_Download(TVDB_Mirror & _
                                TVDB_GetSeries.Replace("<seriesid>", my_SeriesID).Replace("<language>", TVDB_Language), _
                                DAT_PathTemp & WORK_Folder, _
                                True, _
                                Nothing, _
                                False, _
                                False) Is Nothing Then
                    Update_Status("Downloading [" & my_SeriesID & "-" & _
                              TVDB_DefaultLanguage & "] series data... please wait...")

                    ' WORK_Language is switched before the attempt so that the archive and XML
                    ' names looked up below match the language actually downloaded.
                    WORK_Language = TVDB_DefaultLanguage
                    If WEB_Download(TVDB_Mirror & _
                                    TVDB_GetSeries.Replace("<seriesid>", my_SeriesID).Replace("<language>", TVDB_DefaultLanguage), _
                                    DAT_PathTemp & WORK_Folder, _
                                    True, _
                                    Nothing, _
                                    True, _
                                    False) Is Nothing Then
                        ' Non sono riuscito a riscaricare i file
                        Throw New Exception("cannot download series data from " & TVDB_Mirror)
                    End If
                End If
            End If

            ' Decomprimo il file
            Update_Status("Decompressing [" & my_SeriesID & "] series data... please wait...")
            ' The archive is expected as "<lang>.zip" in the temp subfolder, for example "it.zip"
            ' after an "it" download, and is extracted in place.
            If ZIP_Extract_Archive(DAT_PathTemp & _
                              WORK_Folder & WORK_Language & ".zip", _
                              DAT_PathTemp & WORK_Folder) = False Then
                Throw New Exception("cannot decompress series data [" & _
                                    DAT_PathTemp & WORK_Folder & TVDB_Language & ".zip]")
            End If

            ' Copio il file nella cartella del PRG
            If File.Exists(DAT_PathTemp & _
                           WORK_Folder & WORK_Language & _
                           ".xml") = True Then
                ' The main XML is copied only if extraction produced it. When it is absent, no
                ' error is raised here.
                Try
                    File.Copy(DAT_PathTemp & WORK_Folder & WORK_Language & ".xml", _
                              TVDB_PATH_Series & my_SeriesID & ".xml", _
                              True)

                Catch ex As Exception
                    Throw New Exception("cannot copy series data [" & _
                                        DAT_PathTemp & WORK_Folder & TVDB_Language & ".xml] in [" & _
                                        TVDB_PATH_Series & my_SeriesID & ".xml" & _
                                        "] error: " & ex.Message)
                End Try
            End If

            ' The actors file is optional: it is copied only when the archive contained it.
            If File.Exists(DAT_PathTemp & _
                           WORK_Folder & "actors.xml") = True Then
                Try
                    File.Copy(DAT_PathTemp & WORK_Folder & "actors.xml", _
                              TVDB_PATH_Series & my_SeriesID & "-actors.xml", _
                              True)

                Catch ex As Exception
                    Throw New Exception("cannot copy actors data [" & _
                                        DAT_PathTemp & WORK_Folder & "actors.xml] in [" & _
                                        TVDB_PATH_Series & my_SeriesID & "-actors.xml" & _
                                        "] error: " & ex.Message)
                End Try
            End If

            ' The banners file is optional in the same way as the actors file.
            If File.Exists(DAT_PathTemp & _
                           WORK_Folder & "banners.xml") = True Then
                Try
                    File.Copy(DAT_PathTemp & WORK_Folder & "banners.xml", _
                              TVDB_PATH_Series & my_SeriesID & "-banners.xml", _
                              True)

                Catch ex As Exception
                    Throw New Exception("cannot copy banners data [" & _
                                        DAT_PathTemp & WORK_Folder & "banners.xml] in [" & _
                                        TVDB_PATH_Series & my_SeriesID & "-banners.xml" & _
                                        "] error: " & ex.Message)
                End Try
            End If

            ' Only the success path reaches this restore of the saved cursor.
            Me.Cursor = WORK_Cursor

            Update_Status()
            Return True

        Catch ex As Exception
            ' The error is both logged and shown, and the caller receives False so it skips the
            ' database update for this series.
            Update_LOG("ERROR [Download_Series] [" & ex.Message & "]", False)
            MessageBox.Show("FATAL ERROR: " & ex.Message)
            Me.Cursor = Cursors.Default

            Update_Status()
            Return False

        End Try
    End Function

#End Region

End Class
