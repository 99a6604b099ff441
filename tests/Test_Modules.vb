Imports System.Net
Imports System.Text
Imports Free_TvDB

'   the shared modules the jobs rest on: settings, page parsing, zip, web requests, proxy password, temp folders
Public Class Test_Modules

    '   a clean data folder (the main window closed) and the program's paths, as Init_PRG_Data sets them at start
    Private Sub Clean_Data()
        ' The reset runs before the paths are set, so every test starts from an empty data folder
        ' whatever an earlier test left behind, and then works from the same program paths.
        Reset_Data()
        Init_PRG_Data(Application.ExecutablePath)
    End Sub

    <Fact>
    Public Sub Settings_Round_Trip_Through_Config_Ini_With_Delete()
        Clean_Data()
        ' "proxy" again at the end of the file, after the keys that start with the same letters
        Config_Save("proxy", "", "", True, False)
        ' The call just above, with the fourth argument True, removes any stored proxy key, so
        ' this write adds proxy=N as a new line; reading proxyAddress afterwards must still give
        ' its own value, so a key has to match by its whole name and not by its first letters.
        Config_Save("proxy", "N", "", False, False)
        ' The value holds its own "=", and the read-back below needs it whole, so only the first
        ' "=" of a line can separate key from value.
        Config_Save("exportFile", "C:\TV\list=1.txt", "", False, False)
        Config_Save("lastCategory", "Drama", "", False, False)
        ' A second save of an existing key must replace its line: the Assert.Single checks below
        ' count exactly one lastCategory= line, and the accented text must survive the file.
        Config_Save("lastCategory", "Città", "", False, False)
        Assert.Equal("N", Config_Read("proxy", "", False))
        Assert.Equal("127.0.0.1", Config_Read("proxyAddress", "", False))
        Assert.Equal("C:\TV\list=1.txt", Config_Read("exportFile", "", False))
        Assert.Equal("Città", Config_Read("lastCategory", "", False))
        ' A key that was never saved gives back the default passed as second argument, here "".
        Assert.Equal("", Config_Read("neverSaved", "", False))

        ' The file is read as UTF-8 so that "Città" compares equal; StartsWith("proxy=") cannot
        ' match "proxyAddress=" lines, so Assert.Single counts only the plain proxy key.
        Dim my_Lines() As String = File.ReadAllLines(Data_Path() & "Config.ini", Encoding.UTF8)
        Assert.Single(my_Lines, Function(l) l.StartsWith("lastCategory="))
        Assert.Single(my_Lines, Function(l) l.StartsWith("proxy="))
        Assert.Contains("lastCategory=Città", my_Lines)

        ' an empty proxy value is saved with the delete flag (Form_Config)
        Config_Save("proxyPort", "", "", True, False)
        Assert.Equal("", Config_Read("proxyPort", "", False))
        ' With the delete flag the line is dropped rather than stored empty, and the read falls
        ' back to its "" default; the two reads after it show that removing one key leaves its
        ' neighbours intact.
        Assert.DoesNotContain(File.ReadAllLines(Data_Path() & "Config.ini"), Function(l) l.StartsWith("proxyPort"))
        Assert.Equal("N", Config_Read("proxy", "", False))
        Assert.Equal("Città", Config_Read("lastCategory", "", False))
    End Sub

    <Fact>
    Public Sub Parse_Page_Data_Cut_Walks_A_YouTube_Results_Page_To_Its_End()
        Clean_Data()
        ' init_Proxy builds WEB_Proxy from the freshly reset settings before the first WEB_Get in
        ' this test.
        init_Proxy()
        ' the parser lines, read without cut one after the other as Find_YouTube_Video reads them
        Dim my_Parser As String = WEB_Get(TVDB_VideoUPD, False, False, False, False, True, False, "")
        ' The third argument of Parse_Page_Data is the cut flag: with False, as in each read here,
        ' the source string must stay as it was, which the comparison with my_Copy proves.
        Dim my_Copy As String = my_Parser
        Dim my_QueryURL As String = Parse_Page_Data(my_Parser, "#youtube.parser.queryurl:|#", False, False, False, True)
        Dim my_StartData As String = Parse_Page_Data(my_Parser, "#youtube.parser.startdata:|#", False, False, False, True)
        Dim my_EndData As String = Parse_Page_Data(my_Parser, "#youtube.parser.enddata:|#", False, False, False, True)
        Dim my_EndCheck As String = Parse_Page_Data(my_Parser, "#youtube.parser.enddata.check:|#", False, False, False, True)
        Dim my_VideoURL As String = Parse_Page_Data(my_Parser, "#youtube.parser.videourl:|#", False, False, False, True)
        Dim my_VideoTitle As String = Parse_Page_Data(my_Parser, "#youtube.parser.videotitle:|#", False, False, False, True)
        Assert.Equal(my_Copy, my_Parser)
        Assert.Equal("<ol id=""search-results""", my_StartData)
        Assert.Equal("href", my_EndCheck)

        ' three result pages, as the loop reads them
        Dim my_Found As New List(Of String)
        For my_Page As Integer = 1 To 3
            ' Each page address comes from the query URL by filling %SEARCH% and %PAGE%; page 1,
            ' for example, gives "&page=1".
            Dim my_SearchPage As String = WEB_Get(my_QueryURL.Replace("%SEARCH%", "Harbor+Lights").Replace("%PAGE%", "&page=" & my_Page), False, False, False, False, False, False, "")
            Assert.NotNull(my_SearchPage)
            ' The returned text is thrown away; only the cut matters, which shortens my_SearchPage
            ' so that the link reads below start at the result list.
            Parse_Page_Data(my_SearchPage, my_StartData, True, False, False, True)
            ' my_Turns caps each page at 10 turns, so a parser that never reaches the end marker
            ' fails the test instead of looping for ever.
            Dim my_Turns As Integer = 0
            ' The loop ends once the end marker is present and sits before the next my_EndCheck
            ' text ("href"), that is, when no link is left ahead of the end; the empty-id exit
            ' covers a page without that marker.
            Do
                my_Turns += 1
                Assert.True(my_Turns <= 10, "the loop does not end on page " & my_Page)
                Dim my_Before As String = my_SearchPage
                ' Each cut read consumes the page up to the id it found, so the title read right
                ' after it belongs to the same result and the next turn finds the next link.
                Dim my_ID As String = Parse_Page_Data(my_SearchPage, my_VideoURL, True, False, False, True)
                If my_ID = "" Then
                    ' no further link: the page is left as it was
                    Assert.Equal(my_Before, my_SearchPage)
                    Exit Do
                End If
                ' Trim strips the padding around the title; HTML entities such as &amp; are kept
                ' as they are, as the expected list shows.
                my_Found.Add(my_ID & "|" & Trim(Parse_Page_Data(my_SearchPage, my_VideoTitle, True, False, False, True)))
            Loop Until my_SearchPage.IndexOf(my_EndData) > -1 AndAlso my_SearchPage.IndexOf(my_EndData) < my_SearchPage.IndexOf(my_EndCheck)
        Next
        ' Nine results in page order across the three pages, each as id|title.
        Assert.Equal({"HLopening01|Harbor Lights Opening Theme", "HLseason2op|Harbor Lights - Season 2 Intro", "HLthemefull|Harbor Lights main theme (full version)",
                      "HLbloopers1|Harbor Lights bloopers season 1", "HLbloopers2|Harbor Lights bloopers season 2",
                      "HLfanvideo1|Harbor Lights &amp; Harbor Patrol &quot;crossover&quot; fan video", "HPopening01|Harbor Patrol opening credits",
                      "HPgagreel01|Harbor Patrol gag reel bloopers", "HPtrailer01|Harbor Patrol official trailer"}, my_Found.ToArray)
    End Sub

    <Fact>
    Public Sub Backup_Zip_Of_The_Xml_Files_Unpacks_Into_A_New_Temp_Folder()
        Clean_Data()
        Dim my_DB As String = DAT_Path & "DB_Data\"
        Directory.CreateDirectory(my_DB & "seriesData")
        Directory.CreateDirectory(DAT_Path & "BackupDB")
        File.WriteAllText(my_DB & "TvSeriesDB.xml", "<xml><series><id>70001</id><season>1</season></series></xml>")
        File.WriteAllText(my_DB & "Categories.xml", "<xml><categories><category>Città</category></categories></xml>")
        ' These two files and the one in seriesData must stay out of the archive: the "*.xml" mask
        ' drops the first two, and the unpacked listing below holds no subfolder either.
        File.WriteAllText(my_DB & "notes.txt", "not a library file")
        File.WriteAllText(my_DB & "old.xml.bak", "not a library file")
        File.WriteAllText(my_DB & "seriesData\70001.xml", "<Data></Data>")

        ' as Backup_Database makes it
        Dim my_Zip As String = DAT_Path & "BackupDB\dbSeries_BK_20260101_000000.zip"
        ZIP_Create_Archive(my_Zip, my_DB, "*.xml", "")
        Assert.True(File.Exists(my_Zip))

        ' two work folders: new, distinct, and the first one kept
        Dim my_Temp1 As String = get_Temp_Dir()
        ' A second call must give a different folder, and the first one must still exist
        ' afterwards.
        Dim my_Temp2 As String = get_Temp_Dir()
        Assert.NotEqual("", my_Temp1)
        Assert.NotEqual(my_Temp1, my_Temp2)
        Assert.StartsWith(DAT_PathTemp, my_Temp1)
        Assert.True(Directory.Exists(my_Temp1) And Directory.Exists(my_Temp2))

        ' my_Temp1 is used with file names appended straight to it, so it ends with a path
        ' separator.
        Assert.True(ZIP_Extract_Archive(my_Zip, my_Temp1))
        ' The names are sorted ordinally so that the check does not depend on the order the file
        ' system lists them in.
        Assert.Equal({"Categories.xml", "TvSeriesDB.xml"}, Directory.GetFileSystemEntries(my_Temp1).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray)
        Assert.Equal(File.ReadAllText(my_DB & "Categories.xml"), File.ReadAllText(my_Temp1 & "Categories.xml"))
        Assert.Equal(File.ReadAllText(my_DB & "TvSeriesDB.xml"), File.ReadAllText(my_Temp1 & "TvSeriesDB.xml"))

        ' a download that is not a zip: False, nothing unpacked
        File.WriteAllText(my_Temp2 & "en.zip", "404 Not Found")
        ' Content that is not a zip makes ZIP_Extract_Archive return False rather than throw.
        Assert.False(ZIP_Extract_Archive(my_Temp2 & "en.zip", my_Temp2))
        ' Only the bad download itself is left in the folder: nothing was unpacked beside it.
        Assert.Single(Directory.GetFileSystemEntries(my_Temp2))
    End Sub

    <Fact>
    Public Sub WEB_Get_Gives_Nothing_On_404_And_On_A_Refused_Proxy_Tells_The_Proxy()
        Clean_Data()
        ' The Finally block resets the data and rebuilds the proxy, so later tests do not inherit
        ' the proxy settings saved here.
        Try
            ' the address may be stored with its scheme
            Config_Save("proxyAddress", "http://127.0.0.1", "", False, False)
            ' init_Proxy is called again after each proxy setting change, so that WEB_Proxy
            ' reflects what is stored.
            init_Proxy()
            Assert.NotNull(WEB_Proxy)
            ' The answer text ends with a line break, so it is trimmed before comparing.
            Assert.Equal("0.9.0", Trim(WEB_Get("http://www.tvcatalog-host.example/data/version.txt", False, False, False, False, False, False, "")))

            ' the stand-in answers 404: a failure, not a proxy fault
            Assert.Null(WEB_Get("http://www.thetvdb.com/api/nothing-here.xml", False, False, False, False, False, False, ""))
            ' An HTTP error answer leaves WEB_Error_Proxy False: the flag marks only failures of
            ' the proxy itself.
            Assert.False(WEB_Error_Proxy)
            Assert.Null(WEB_GetDS("http://www.thetvdb.com/api/nothing-here.xml", False))
            ' A failed download returns Nothing and leaves no file in DAT_Path.
            Assert.Null(WEB_Download("http://www.thetvdb.com/banners/graphical/none.jpg", DAT_Path, True, Nothing, False, False, False, False, False, True))
            Assert.False(File.Exists(DAT_Path & "none.jpg"))

            ' nothing listens on the proxy port: a proxy fault (autoEnableProxy, Form_Config's languages)
            Config_Save("proxyPort", "1", "", False, False)
            init_Proxy()
            Assert.Null(WEB_Get(TVDB_Mirrors, False, False, False, False, False, False, ""))
            ' A refused connection to the proxy sets WEB_Error_Proxy, which callers can use to
            ' point at the proxy settings.
            Assert.True(WEB_Error_Proxy)

            ' proxy off: no proxy is built
            Config_Save("proxy", "N", "", False, False)
            init_Proxy()
            ' With proxy=N no proxy object is built at all, so WEB_Proxy is Nothing.
            Assert.Null(WEB_Proxy)
        Finally
            Reset_Data()
            init_Proxy()
        End Try
    End Sub

    <Fact>
    Public Sub Proxy_Password_Is_Stored_Encrypted_And_Given_Back_To_The_Proxy()
        Clean_Data()
        Try
            ' as Form_Config saves them
            Config_Save("proxyUser", my_Encrypt("tv user", Nothing), "", False, False)
            ' Both values are stored as my_Encrypt output, and the checks on the raw file show
            ' that neither plain text reaches Config.ini.
            Config_Save("proxyPassword", my_Encrypt("p@ss=wörd", Nothing), "", False, False)
            Dim my_Config As String = File.ReadAllText(Data_Path() & "Config.ini")
            Assert.DoesNotContain("tv user", my_Config)
            Assert.DoesNotContain("wörd", my_Config)
            Assert.Equal("p@ss=wörd", my_Decrypt(Config_Read("proxyPassword", "", False), Nothing))

            init_Proxy()
            ' init_Proxy decrypts the stored user and password into the credentials of WEB_Proxy;
            ' the cast holds only if those credentials are a NetworkCredential.
            Dim my_Credentials As NetworkCredential = CType(WEB_Proxy.Credentials, NetworkCredential)
            Assert.Equal("tv user", my_Credentials.UserName)
            Assert.Equal("p@ss=wörd", my_Credentials.Password)

            ' a value that my_Encrypt did not make reads as empty
            Assert.Equal("", my_Decrypt("secret", Nothing))
            ' An empty value also decrypts to "", with no exception.
            Assert.Equal("", my_Decrypt("", Nothing))
        Finally
            Reset_Data()
            init_Proxy()
        End Try
    End Sub

End Class
