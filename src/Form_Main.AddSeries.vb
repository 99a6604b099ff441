' Adds the series picked in the search list to the database under a chosen category: it downloads
' each one's data, adds it, then saves the categories and removes the added rows from the search
' list. Download_Series fetches a zipped series package into a temp directory, extracts it and
' copies the series, actors and banners XML into the series folder. Only when it returns True does
' the click handler go on to Add_SeriesToDB. Update_Status reports progress and errors in the
' status label throughout, and PRG_Busy is held True across the add loop.
#Region "Imports"

Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.ComponentModel
Imports Microsoft.VisualBasic

#End Region

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form


    Private Sub PB_AddSeries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PB_AddSeries.Click, Button_AddSeries.Click
        If PRG_OFFLINE_Mode Then Call show_Offline_Msg() : Return

        Dim my_Category As String = ""
        Dim my_CheckedSeries As ListView.CheckedListViewItemCollection = ListView_SearchSeries.CheckedItems
        Dim my_SelectedSeries As ListView.SelectedListViewItemCollection = ListView_SearchSeries.SelectedItems
        ' The array starts with one empty slot at index 0 and items are appended after it. Later
        ' loops therefore skip entries whose Series_ID is Nothing, and Length - 1 is the requested
        ' count: two checked rows give Length 3.
        Dim my_AddSeries(0) As STR_AddSeries

        ' Checked rows take precedence; the selection is used only when nothing is checked.
        If my_CheckedSeries.Count = 0 Then
            If my_SelectedSeries.Count = 0 Then my_MsgBox("Search and select a series!", MessageBoxIcon.Exclamation, False) : Return
            For Each my_Item In my_SelectedSeries
                ' ReDim with upper bound Length grows the array by exactly one element, keeping
                ' the earlier entries.
                ReDim Preserve my_AddSeries(my_AddSeries.Length)
                my_AddSeries(my_AddSeries.Length - 1).Series_ID = my_Item.Text
                my_AddSeries(my_AddSeries.Length - 1).Series_Name = my_Item.SubItems(2).Text
                ' The ID comes from the row text, the language from the Tag of sub-item 1 and the
                ' name from sub-item 2. The same ID and language pair is matched again when rows
                ' are removed after adding.
                my_AddSeries(my_AddSeries.Length - 1).Series_Language = my_Item.SubItems(1).Tag
            Next
        Else
            For Each my_Item In my_CheckedSeries
                ReDim Preserve my_AddSeries(my_AddSeries.Length)
                my_AddSeries(my_AddSeries.Length - 1).Series_ID = my_Item.Text
                my_AddSeries(my_AddSeries.Length - 1).Series_Name = my_Item.SubItems(2).Text
                my_AddSeries(my_AddSeries.Length - 1).Series_Language = my_Item.SubItems(1).Tag
            Next
        End If

        'checking category entry
        CB_Category.Text = Trim(CB_Category.Text) : my_Category = CB_Category.Text
        ' The category is trimmed and written back before this check, so a whitespace-only entry
        ' counts as empty.
        If my_Category = "" Then my_MsgBox("Select or enter a category!", MessageBoxIcon.Exclamation, False) : Return
        If CheckDBState() = False Then Return

        Dim my_AnyAdded As Boolean = False
        Dim my_AddedCount As Integer = 0
        PRG_Busy = True : Dim my_IsAdded As Boolean = False
        For Each my_Item In my_AddSeries
            If my_Item.Series_ID Is Nothing Then Continue For
            my_IsAdded = False
            ' A failed download skips only this series; Download_Series has already logged it and
            ' shown the error.
            If Download_Series(my_Item.Series_ID, my_Item.Series_Language) = False Then Continue For
            Show_Wait_Panel("Updating database")
            Update_Status("Updating DB... please wait...")
            ' Any active filter text is cleared through the filter-clear handler before the series
            ' is added.
            If FILTER_Text <> "" Then PB_Filter_Clear_Click(Nothing, Nothing)
            my_IsAdded = Add_SeriesToDB(my_Item.Series_ID, "", my_Category)
            Update_Status()
            If my_IsAdded = False Then Continue For
            Delete_Series(my_Item.Series_ID, "", True)
            Refresh_TvDBTree(my_Item.Series_ID, False)
            Update_Status("Series [" + my_Item.Series_Name + "] has been added to database") : my_AnyAdded = True : my_AddedCount += 1
        Next : Show_Wait_Panel("Updating database")

        ' The total counts the series added and is shown only when more than one was requested
        ' and at least one was added.
        If my_AnyAdded And my_AddSeries.Length - 1 > 1 Then Update_Status(CStr(my_AddedCount) + " series added to database")
        If my_AnyAdded = True Then
            PB_SearchBanner.Image = Nothing : TB_SearchSeries.Text = "" : TB_SearchOverview.Text = ""

            ' Expansion happens only when the tree holds exactly one top node; any exception while
            ' expanding is ignored.
            If TreeView_TV.Nodes.Count = 1 Then
                Try
                    TreeView_TV.Nodes(0).Expand()
                    ' A single series under the single category is expanded too.
                    If TreeView_TV.Nodes(0).Nodes.Count = 1 Then TreeView_TV.Nodes(0).Nodes(0).Expand()
                Catch ex As Exception

                End Try
            End If

            ' Categories are saved once, after the whole loop, and only if at least one series was
            ' added.
            Call DB_Categories_SaveXML(False, False)
            Call set_FormTitle()

            Try
                For Each my_Item In my_AddSeries
                    If my_Item.Series_ID Is Nothing Then Continue For
                    ' Items.Count - 1 is evaluated once. The Exit For after Remove stops the loop
                    ' from indexing past the shrunken list, so at most one row is removed per
                    ' series.
                    For i = 0 To ListView_SearchSeries.Items.Count - 1
                        If my_Item.Series_ID = ListView_SearchSeries.Items(i).Text And my_Item.Series_Language = ListView_SearchSeries.Items(i).SubItems(1).Tag Then ListView_SearchSeries.Items(i).Remove() : Exit For
                    Next
                Next
            Catch ex As Exception
                Update_LOG("ERROR [PB_AddSeries_Click.RemoveItems] [" + ex.Message + "]", False, "", False)
            End Try
        End If

        Show_Wait_Panel("")

        PRG_Busy = False
    End Sub

    ''' <summary>
    ''' Calling with no arguments clears the label. Error mode enables Timer_Alert and prefixes
    ''' "ERROR: ". Normal mode disables the timer and resets the back colour and image. Any
    ''' exception here is swallowed.
    ''' </summary>
    Public Sub Update_Status(Optional ByVal my_Message As String = "", Optional ByVal my_IsErr As Boolean = False)
        Try
            If my_IsErr = True Then
                ' Error text is cut before its first bracket, so "cannot copy actors data [path]
                ' ..." is shown as "ERROR: cannot copy actors data ".
                If InStr(my_Message, "[") > 0 Then my_Message = Strings.Left(my_Message, InStr(my_Message, "[") - 1)
                Timer_Alert.Enabled = True : Label_Status.Text = "ERROR: " + my_Message
            Else
                Timer_Alert.Enabled = False
                Label_Status.Text = my_Message
                Label_Status.BackColor = Color.Gainsboro
                Label_Status.Image = Label_EpOverview.Image
            End If
            ' DoEvents lets the label repaint while the caller's long synchronous work continues.
            Application.DoEvents()
        Catch ex As Exception : End Try
    End Sub

    ''' <summary>
    ''' Languages are tried in order: the requested one if it differs from TVDB_Language, then
    ''' TVDB_Language, then TVDB_DefaultLanguage. my_Lang records which one succeeded, because the
    ''' zip and XML inside are named after it.
    ''' </summary>
    Public Function Download_Series(ByVal my_SeriesID As String, Optional ByVal my_Language As String = "") As Boolean
        Try
            ' In offline mode nothing is downloaded, but True is still returned, so the caller
            ' goes on to add from the existing local files.
            If PRG_OFFLINE_Mode Then Return True
            Show_Wait_Panel("Downloading series data")
            Dim my_Cur As System.Windows.Forms.Cursor = Cursor : Cursor = Cursors.WaitCursor
            Dim my_TEMP_DIR As String = get_Temp_Dir() : Dim my_Lang As String = TVDB_Language : Dim my_Download As Boolean = False

            If my_TEMP_DIR = "" Then my_MsgBox("Cannot create temp directory, verify the log.", MessageBoxIcon.Error, False) : Show_Wait_Panel("") : Cursor = my_Cur : Return False
            If my_Language = "" Then my_Language = TVDB_Language
            If my_Language <> my_Lang Then
                Dim my_URL As String = TVDB_Mirror + TVDB_GetSeries.Replace("<seriesid>", my_SeriesID).Replace("<language>", my_Language)
                ' A non-Nothing result counts as success; my_Lang switches to that language so
                ' extraction opens its archive.
                If WEB_Download(my_URL, my_TEMP_DIR, True, Nothing, False, False, False, False, False, True) IsNot Nothing Then my_Lang = my_Language : my_Download = True
            End If
            If my_Download = False Then
                Update_Status("Downloading [" + my_SeriesID + "-" + TVDB_Language + "] series data... please wait...")
                Dim my_URL As String = TVDB_Mirror + TVDB_GetSeries.Replace("<seriesid>", my_SeriesID).Replace("<language>", TVDB_Language)
                If WEB_Download(my_URL, my_TEMP_DIR, True, Nothing, False, False, False, False, False, True) Is Nothing Then
                    Update_Status("Downloading [" + my_SeriesID + "-" + TVDB_DefaultLanguage + "] series data... please wait...")
                    my_Lang = TVDB_DefaultLanguage : my_URL = TVDB_Mirror + TVDB_GetSeries.Replace("<seriesid>", my_SeriesID).Replace("<language>", TVDB_DefaultLanguage)
                    ' When both the configured and the default language fail, the program switches
                    ' to offline mode and returns False with the default cursor.
                    If WEB_Download(my_URL, my_TEMP_DIR, True, Nothing, False, False, False, False, False, True) Is Nothing Then Update_Status() : Show_Wait_Panel("") : Offline_Mode(True) : Cursor = Cursors.Default : Return False
                End If
            End If

            Show_Wait_Panel("Decompressing series data")
            Update_Status("Decompressing [" + my_SeriesID + "] series data... please wait...")
            ' Paths are built by plain concatenation, so the temp directory must end with a
            ' separator. With language "de" the archive read is the temp directory plus "de.zip".
            If ZIP_Extract_Archive(my_TEMP_DIR + my_Lang + ".zip", my_TEMP_DIR) = False Then Throw New Exception("cannot decompress series data [" + my_TEMP_DIR + TVDB_Language + ".zip]")
            ' Each of the three files is copied only if the archive produced it, and a missing
            ' file is skipped silently. Copies overwrite existing files, and the series file is
            ' saved by ID, so 12345 becomes 12345.xml.
            If File.Exists(my_TEMP_DIR + my_Lang + ".xml") Then
                Try
                    File.Copy(my_TEMP_DIR + my_Lang + ".xml", TVDB_PATH_Series + my_SeriesID + ".xml", True)
                Catch ex As Exception
                    Throw New Exception("cannot copy series data [" + my_TEMP_DIR + TVDB_Language + ".xml] in [" + TVDB_PATH_Series + my_SeriesID + ".xml] error: " + ex.Message)
                End Try
            End If
            If File.Exists(my_TEMP_DIR + "actors.xml") Then
                Try
                    File.Copy(my_TEMP_DIR + "actors.xml", TVDB_PATH_Series + my_SeriesID + "-actors.xml", True)
                Catch ex As Exception
                    Throw New Exception("cannot copy actors data [" + my_TEMP_DIR + "actors.xml] in [" + TVDB_PATH_Series + my_SeriesID + "-actors.xml] error: " + ex.Message)
                End Try
            End If
            If File.Exists(my_TEMP_DIR + "banners.xml") Then
                Try
                    File.Copy(my_TEMP_DIR + "banners.xml", TVDB_PATH_Series + my_SeriesID + "-banners.xml", True)
                Catch ex As Exception
                    Throw New Exception("cannot copy banners data [" + my_TEMP_DIR + "banners.xml] in [" + TVDB_PATH_Series + my_SeriesID + "-banners.xml] error: " + ex.Message)
                End Try
            End If

            ' The cursor saved at entry is restored only on this success path.
            Cursor = my_Cur : Update_Status() : Show_Wait_Panel("") : Return True
        Catch ex As Exception
            ' The error is logged, reported and shown in the status label; the cursor is then set
            ' to the default rather than restored.
            Update_LOG("ERROR [Download_Series] [" + ex.Message + "]", False, "", False) : GA_Report_ERR("Download_Series [" + ex.Message + "]") : Update_Status(ex.Message, True)
            Cursor = Cursors.Default : Show_Wait_Panel("") : Return False
        End Try
    End Function



End Class
