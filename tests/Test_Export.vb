Imports System.Xml
Imports Free_TvDB

'   exporting the library to a text, CSV or XML file, opened from the main window
Public Class Test_Export

    '   the export window the main window opened
    Private Function Export_Window() As Form_Export
        ' read from the project's forms, so the export window must have been opened from the main
        ' window first.
        Return UI(Function() Free_TvDB.My.MyProject.Forms.m_Form_Export)
    End Function

    '   answers the Save dialog as the user does: types the file name and presses Save
    Private Sub Choose_File(ByVal my_Export As Form_Export, ByVal my_File As String, ByRef my_Filter As String)
        Dim my_Seen As String = Nothing
        ' the handler must be set before Select is clicked; it fills the Save dialog as the user
        ' would.
        Dialog_Handler = Function(my_Dialog As Form)
                             ' only controls of exactly type ComboBox count, not classes derived
                             ' from it; the one showing a "*." pattern is the type filter, the
                             ' other takes the file name.
                             Dim my_Combos = my_Dialog.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType Is GetType(ComboBox)).ToList
                             my_Seen = my_Combos.First(Function(c) c.Text.Contains("*.")).Text
                             my_Combos.First(Function(c) Not c.Text.Contains("*.")).Text = my_File
                             my_Dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                             Return True
                         End Function
        Raise(my_Export.Button_Select, "Click")
        ' my_Seen is filled by the handler while Raise runs; if the dialog never appears,
        ' my_Filter is Nothing.
        my_Filter = my_Seen
    End Sub

    '   the episodes of a downloaded series file: season, number, title, overview
    Private Function Episodes(ByVal my_ID As String) As List(Of String())
        Dim my_Doc As New XmlDocument
        my_Doc.Load(Data_Path() & "DB_Data/seriesData/" & my_ID & ".xml")
        ' episodes come in the order of the downloaded file, and the expected exports are built
        ' from them; an episode without one of the four child elements throws here.
        Return my_Doc.SelectNodes("/Data/Episode").Cast(Of XmlNode).Select(Function(e) New String() {
            e("SeasonNumber").InnerText, e("EpisodeNumber").InnerText, e("EpisodeName").InnerText, e("Overview").InnerText}).ToList
    End Function

    Private Function Series_Name(ByVal my_ID As String) As String
        Dim my_Doc As New XmlDocument
        my_Doc.Load(Data_Path() & "DB_Data/seriesData/" & my_ID & ".xml")
        Return my_Doc.SelectSingleNode("/Data/Series/SeriesName").InnerText
    End Function

    <Fact>
    Public Sub Export_Writes_TXT_CSV_And_XML_And_Remembers_The_Last_Choice()
        Dim my_Main = Fresh_Start()
        Add_Series("harbor", "70001")
        Add_Series("desert", "70003", "Drama")
        ' the library as the tree shows it: category, then the series ids under it
        Dim my_Library = UI(Function() my_Main.TreeView_TV.Nodes.Cast(Of TreeNode).Select(Function(c) Tuple.Create(c.Text, c.Nodes.Cast(Of TreeNode).Select(Function(s) CStr(s.Tag)).ToList)).ToList)
        ' two categories, because the second series was added under "Drama".
        Assert.Equal(2, my_Library.Count)

        ' first opening, nothing remembered: TXT and no file
        Raise(my_Main.Label_ExportDB, "Click")
        Dim my_Export = Export_Window()
        ' on a first opening TXT is ticked and no file is set.
        Assert.True(UI(Function() my_Export.Visible And my_Export.RadioButton_TXT.Checked))
        Assert.Equal("", UI(Function() my_Export.TB_File.Text))

        ' TXT, the file chosen in the Save dialog
        Dim my_TXT = Data_Path() & "export_test.txt"
        ' any file left from an earlier run is deleted, so no overwrite question comes up.
        File.Delete(my_TXT)
        Dim my_Filter As String = ""
        Choose_File(my_Export, my_TXT, my_Filter)
        ' the filter the dialog showed matches the chosen format; CSV and XML are checked the same
        ' way below.
        Assert.Equal("Text (*.txt)", my_Filter)
        Assert.Equal(my_TXT, UI(Function() my_Export.TB_File.Text))
        Raise(my_Export.Button_Export, "Click")
        Assert.Contains("Database exported!", MsgBox_Texts)
        Dim my_Expected As New List(Of String)
        For Each my_Category In my_Library
            my_Expected.Add(StrDup(80, "="))
            ' category titles are centred in 80 columns; for "Drama", (80 - 5) / 2 = 37.5 and CInt
            ' rounds half to even, giving 38 spaces.
            my_Expected.Add(Space(CInt((80 - my_Category.Item1.Length) / 2)) & my_Category.Item1)
            my_Expected.Add(StrDup(80, "="))
            my_Expected.Add("")
            For Each my_ID In my_Category.Item2
                my_Expected.Add(Series_Name(my_ID))
                my_Expected.Add("")
                Dim my_Season = ""
                For Each my_Ep In Episodes(my_ID)
                    ' a season heading is written only when the season number changes from the
                    ' previous episode.
                    If my_Ep(0) <> my_Season Then my_Season = my_Ep(0) : my_Expected.Add("    Season " & my_Season)
                    ' the episode number is right-aligned in three places after eight spaces; "1"
                    ' gives ten spaces then "1 - ", as the check below expects.
                    my_Expected.Add(Space(8) & Strings.Right("   " & my_Ep(1), 3) & " - " & my_Ep(2))
                    ' an overview is indented 14 spaces and left out when it is empty.
                    If my_Ep(3) <> "" Then my_Expected.Add(Space(14) & my_Ep(3))
                    my_Expected.Add("")
                Next
                ' each series ends with a rule of 80 dashes and two blank lines.
                my_Expected.AddRange({StrDup(80, "-"), "", ""})
            Next
        Next
        ' carriage returns are stripped, so the file matches whether lines end in CR LF or LF
        ' alone; the file must end with a line break.
        Assert.Equal(String.Join(vbLf, my_Expected) & vbLf, File.ReadAllText(my_TXT).Replace(vbCr, ""))
        ' the fixture must contain this episode, so the layout is known to have been exercised.
        Assert.Contains("          1 - The Lamp Keeper", my_Expected)

        ' CSV: a header and one quoted row per episode
        Dim my_CSV = Data_Path() & "export_test.csv"
        File.Delete(my_CSV)
        UI(Sub() my_Export.RadioButton_CSV.Checked = True)
        Choose_File(my_Export, my_CSV, my_Filter)
        Assert.Equal("CSV (*.csv)", my_Filter)
        Raise(my_Export.Button_Export, "Click")
        my_Expected = New List(Of String) From {"""Category"",""Series"",""Season"",""Episode"",""Title"",""Overview"""}
        For Each my_Category In my_Library
            For Each my_ID In my_Category.Item2
                For Each my_Ep In Episodes(my_ID)
                    ' one row per episode, every value wrapped in double quotes and joined with
                    ' commas.
                    my_Expected.Add(String.Join(",", {my_Category.Item1, Series_Name(my_ID), my_Ep(0), my_Ep(1), my_Ep(2), my_Ep(3)}.Select(Function(v) """" & v & """")))
                Next
            Next
        Next
        ' the final line break is trimmed so that splitting gives no empty last row.
        Assert.Equal(my_Expected, File.ReadAllText(my_CSV).Replace(vbCr, "").TrimEnd(vbLf).Split(vbLf))

        ' XML: one <data> per episode, texts escaped (an apostrophe comes back as a backtick)
        Dim my_XML = Data_Path() & "export_test.xml"
        File.Delete(my_XML)
        UI(Sub() my_Export.RadioButton_XML.Checked = True)
        Choose_File(my_Export, my_XML, my_Filter)
        Assert.Equal("XML (*.xml)", my_Filter)
        Raise(my_Export.Button_Export, "Click")
        Dim my_Doc As New XmlDocument
        my_Doc.Load(my_XML)
        ' each data element becomes its six child texts joined with "|", in a fixed order; a
        ' missing child throws.
        Dim my_Rows = my_Doc.SelectNodes("/tvdbdata/data").Cast(Of XmlNode).Select(Function(d) String.Join("|", {"category", "series", "season", "episode", "episodetitle", "episodeoverview"}.Select(Function(n) d(n).InnerText))).ToList
        my_Expected.Clear()
        For Each my_Category In my_Library
            For Each my_ID In my_Category.Item2
                For Each my_Ep In Episodes(my_ID)
                    ' apostrophes are expected back as backticks, in every field.
                    my_Expected.Add(String.Join("|", {my_Category.Item1, Series_Name(my_ID), my_Ep(0), my_Ep(1), my_Ep(2), my_Ep(3)}.Select(Function(v) v.Replace("'", "`"))))
                Next
            Next
        Next
        Assert.Equal(my_Expected, my_Rows)
        ' at least one overview has an apostrophe, so the backtick rule is really exercised.
        Assert.Contains(my_Rows, Function(r) r.Contains("father`s funeral"))

        ' the last choice is remembered and restored
        Assert.Equal("xml", Config_Value("exportFormat"))
        Assert.Equal(my_XML, Config_Value("exportFile"))
        Raise(my_Export.Button_Close, "Click")
        Assert.True(UI(Function() my_Export.IsDisposed))
        Raise(my_Main.PB_ExportDB, "Click")
        my_Export = Export_Window()
        ' reopening restores the XML choice and the file of the last export.
        Assert.True(UI(Function() my_Export.RadioButton_XML.Checked And Not my_Export.RadioButton_TXT.Checked))
        Assert.Equal(my_XML, UI(Function() my_Export.TB_File.Text))
        Raise(my_Export.Button_Close, "Click")
        For Each my_File In {my_TXT, my_CSV, my_XML}
            File.Delete(my_File)
        Next
    End Sub

    <Fact>
    Public Sub Export_Refuses_An_Empty_Library_And_Asks_Before_Overwriting()
        Dim my_Main = Fresh_Start()
        Dim my_File = Data_Path() & "export_test_old.txt"
        File.Delete(my_File)

        ' an empty library: nothing written
        Raise(my_Main.PB_ExportDB, "Click")
        Dim my_Export = Export_Window()
        ' the file name is typed straight into the box, with no Save dialog.
        UI(Sub() my_Export.TB_File.Text = my_File)
        Raise(my_Export.Button_Export, "Click")
        ' the empty library message is the only message shown, and nothing is written.
        Assert.Equal({"Nothing to export: the database is empty!"}, MsgBox_Texts)
        Assert.False(File.Exists(my_File))
        Raise(my_Export.Button_Close, "Click")

        ' an existing file: No keeps it, Yes overwrites it
        Add_Series("harbor", "70002")
        File.WriteAllText(my_File, "old content")
        Raise(my_Main.PB_ExportDB, "Click")
        my_Export = Export_Window()
        ' spaces around the name are trimmed, as the check on the box below shows.
        UI(Sub() my_Export.TB_File.Text = "  " & my_File & "  ")
        MsgBox_Texts.Clear()
        ' the queued No answers the overwrite question, so the old file must stay as it was.
        MsgBox_Answers.Enqueue(DialogResult.No)
        Raise(my_Export.Button_Export, "Click")
        ' the question names the file only, without its folder.
        Assert.Equal({"The file export_test_old.txt already exists. Overwrite?"}, MsgBox_Texts)
        Assert.Equal("old content", File.ReadAllText(my_File))
        Assert.Equal(my_File, UI(Function() my_Export.TB_File.Text))
        ' the second click has no answer queued; this time the file is replaced by the export.
        Raise(my_Export.Button_Export, "Click")
        Assert.Contains("Database exported!", MsgBox_Texts)
        Assert.Contains("Harbor Patrol", File.ReadAllText(my_File))
        Assert.DoesNotContain("old content", File.ReadAllText(my_File))
        ' after the export, the buttons are enabled again and the wait panel is hidden.
        Assert.True(UI(Function() my_Export.Button_Export.Enabled And my_Export.Button_Close.Enabled And Not my_Main.Panel_Wait.Visible))

        ' no file name; then a series whose data file is missing stops the export with an error
        UI(Sub() my_Export.TB_File.Text = " ")
        MsgBox_Texts.Clear()
        Raise(my_Export.Button_Export, "Click")
        Assert.Equal({"Select a file!"}, MsgBox_Texts)
        ' the series data file is deleted while the series is still in the tree.
        File.Delete(Data_Path() & "DB_Data/seriesData/70002.xml")
        UI(Sub() my_Export.TB_File.Text = my_File)
        Raise(my_Export.Button_Export, "Click")
        Assert.Contains("Error cannot export: db 70002.xml not found!", MsgBox_Texts)
        Assert.DoesNotContain("Database exported!", MsgBox_Texts)
        ' the earlier export of Harbor Patrol is not left in the file, even though the export
        ' failed.
        Assert.DoesNotContain("Harbor Patrol", File.ReadAllText(my_File))
        Raise(my_Export.Button_Close, "Click")
        File.Delete(my_File)
    End Sub

End Class
