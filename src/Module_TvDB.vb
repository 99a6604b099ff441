Imports System.IO
Imports System.Xml

Module Module_TvDB

#Region "Structures"

    Structure STR_AddSeries             'structure for AddSeries Function
        Public Series_ID As String
        Public Series_Name As String
        Public Series_Language As String
    End Structure

    Structure STR_YT_Parser
        Dim YT_Initialized As Boolean           'video enabled
        Dim YT_queryurl As String               'video web url
        Dim YT_startdata As String              'video startdata
        Dim YT_enddata As String                'video enddata
        Dim YT_enddata_check As String          'video checkdata
        Dim YT_videourl As String               'video stream
        Dim YT_videotitle As String             'video title
    End Structure

#End Region

#Region "Module Public Variables"
    '
    '   BASE SETTINGS
    '
    Public PRG_APIKEY As String = "YOUR_TVDB_API_KEY"                   'FreeTvDB API key
    '
    '   URLS
    '
    Public TVDB_Mirrors As String = "http://www.thetvdb.com/api/" & PRG_APIKEY & "/mirrors.xml"     'FreeTvDB Data Mirrors
    ''' <summary>
    ''' Module fields are initialised once, in order, so these URLs keep the key that PRG_APIKEY
    ''' held at start-up. Changing the key later does not update them.
    ''' </summary>
    Public TVDB_Languages As String = "http://www.thetvdb.com/api/" & PRG_APIKEY & "/languages.xml" 'FreeTvDB Languages
    Public TVDB_Mirror As String = "http://www.thetvdb.com"             'FreeTvDB main Mirror
    Public TVDB_Language As String = "en"                               'FreeTvDB language
    Public TVDB_DefaultLanguage As String = "en"                        'FreeTvDB default language
    Public TVDB_QuerySeries As String = "/api/GetSeries.php?seriesname=<search>&language=<language>"
    ''' <summary>
    ''' The &lt;seriesid&gt; and &lt;language&gt; markers must be replaced before this path is added
    ''' to the mirror URL.
    ''' </summary>
    Public TVDB_GetSeries As String = "/api/" & PRG_APIKEY & "/series/<seriesid>/all/<language>.zip"  'FreeTvDB Get all series*
    Public TVDB_Images As String = "/banners/"                          'FreeTvDB Images Mirror stripped URL
    Public TVDB_Video As String = "http://www.tvcatalog-host.example/data/freetvdb-data.zip" 'Stable Video
    Public TVDB_Bloopers As String = "http://www.tvcatalog-host.example/data/bloopers.txt" 'Bloopers list
    Public TVDB_YoutubeVideo As String = "http://i2.ytimg.com/vi/<youtubeid>/default.jpg"
    '
    '   YouTube Browser
    '
    Public TVDB_YouTube_Browser As String = "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" _
    & " ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" _
    & "<html>" _
    & "<head>" _
    & "<title></title>" _
    & "</head>" _
    & "<body style='margin: 0px 0px 0px 0px;'>" _
    & "<object width=""%WIDTH%"" height=""%EIGHT%""><param name=""movie"" value=""http://www.youtube.com/v/%VIDEO%?version=3&amp;hl=en_EN""></param><param name=""allowFullScreen"" value=""true""></param><param name=""allowscriptaccess"" value=""always""></param><embed src=""http://www.youtube.com/v/%VIDEO%?version=3&amp;hl=en_EN"" type=""application/x-shockwave-flash"" width=""%WIDTH%"" height=""%EIGHT%"" allowscriptaccess=""always"" allowfullscreen=""true""></embed></object>" _
    & "</body>" _
    & "</html>"
    '
    '   Messages & Errors
    '
    Public MSG_ServerDown As String = "cannot download data from " & TVDB_Mirror & " - server unreachable"
    Public MSG_ErrorDwl_Images As String = "Error while downloading some images, please retry"
    '
    '   NET - Messages
    '
    Public TVNET_MsgSearch As String = "Searching series data from thetvdb.com - please wait"
    Public TVNET_MsgDirSearch As String = "searching series data from thetvdb.com - please wait"
    Public TVNET_MsgDownload As String = "Downloading series data from thetvdb.com - please wait"
    Public TVNET_MsgDownloadImg As String = "Downloading images from thetvdb.com - please wait"
    Public TVDB_VideoUPD As String = "http://www.tvcatalog-host.example/data/freetvdb-data.txt"
    '
    '   PATHS
    '
    Public TVDB_PATH As String                      'core db path
    Public TVDB_PATH_Series As String               'core db series db path
    Public TVDB_PATH_Images As String               'core db images db path
    Public TVDB_PATH_Images_IMDB As String          'core db images db ImDb path
    Public TVDB_PATH_Images_Graphical As String     'core db images db Graphical banners path
    Public TVDB_PATH_Images_Season As String        'core db images db Season banners path
    Public TVDB_PATH_Images_Screen As String        'core db images db Season screeshot path
    Public TVDB_PATH_Images_Poster As String        'core db images db Show posterimage path
    Public TVDB_PATH_Images_Fanart As String        'core db images db Show fanart path
    Public TVDB_PATH_Images_Actor As String         'core db images db Actor images path
    Public TVDB_PATH_Images_Youtube As String       'core db images db youtube links
    Public TVDB_PATH_ActiveWallpaperDir As String   'core db active wallpaper path
    Public TVDB_YouTube_Parser As STR_YT_Parser     'youtube parser on/off

#End Region 'module public variables 

#Region "functions"


    '   MODULE FUNCTIONS
    '   -----------------------------------------

    '   Initialize Mirrors from a directory and seray between verions
    Public Function init_Mirrors(Optional ByVal my_ForceUPD As Boolean = False) As Boolean
        ' Month and day are not zero-padded, so this string is only a marker and not a sortable
        ' date.
        Dim My_LastUpd As String = DateAndTime.Now.Year & CStr(DateAndTime.Now.Month) & CStr(DateAndTime.Now.Day)
        Dim My_WebMirror = Config_Read("mirrorURL", "", False)  'get the data mirro from config
        Dim My_WebFile As String = TVDB_Mirrors                 'mirrors directory file
        Dim My_CoreMirror As Boolean = False                    'found working and global main mirror
        ' In debug mode the mirror list is read from a local server.
        If DEBUG_MODE Then My_WebFile = "http://localhost/test/mirrors.xml" 'in debug mode get files from localdirectory
        ' Mirrors are downloaded only when no refresh date or mirror URL is stored, or when
        ' forced. The stored date is only tested for being empty.
        If Config_Read("mirrorsLastUpdate", "", False) = "" Or My_WebMirror = "" Or my_ForceUPD Then 'need to update the mirros from internet
            Dim my_Dataset As DataSet = WEB_GetDS(My_WebFile, False) 'go web call !
            ' If the mirror list cannot be fetched, the application goes offline and the stored
            ' mirror is left as it is.
            If my_Dataset Is Nothing Then                           'cannot reach the internet host or server down - force offline
                Offline_Mode(True)                                  'quick set to offline
                Return False
            End If '
            For Each my_DataRecord As DataRow In my_Dataset.Tables("Mirror").Rows 'loop through all available mirrorors
                ' The value 7 is compared as a string. Only the first mirror that serves xml,
                ' banners and zip is kept.
                If my_DataRecord("typemask") = "7" Then             'this says is accessible images/xmls =7 (1-xml,2-banners,4-zip)
                    My_WebMirror = my_DataRecord("mirrorpath")      'take the first matching mirror as the main mirror
                    My_CoreMirror = True
                    Exit For
                End If
            Next
            ' If no mirror matches, nothing is saved and False is returned.
            If My_CoreMirror Then                                   'save the data into the config
                Config_Save("mirrorURL", My_WebMirror, "", False, False)
                Config_Save("mirrorsLastUpdate", My_LastUpd, "", False, False)
            End If
        End If
        ' Returns False whenever no download was made, even if a mirror is already stored.
        Return My_CoreMirror
    End Function

    'compute the database size
    Public Function calculate_DBSize() As String
        Try
            Dim my_Dirs() As String = {TVDB_PATH_Series, TVDB_PATH_Images}
            Dim my_Dir As String = ""
            Dim my_DirSZ As Double = 0
            For Each my_Dir In my_Dirs
                my_DirSZ += get_DirectorySize(my_Dir)
            Next
            ' Total bytes of the series and images folders, shown in whole MB with group
            ' separators. For example, 52428800 bytes gives "50".
            Return FormatNumber(((my_DirSZ / 1024) / 1024), 0) ' compute size in MB
        Catch ex As Exception
            ' Any failure, such as a missing folder, gives "???" instead of a size.
            Return "???"
        End Try
    End Function

    'returns the data from an SQLite database
    Public Function Read_DSItem(ByVal my_Object As Object, Optional ByVal my_Separator As String = "") As String
        Try
            If Not my_Object Is Nothing Then
                ' Nothing, DBNull and any conversion error all give an empty string.
                If IsDBNull(my_Object) Then Return "" ' ignore nulls - return empty strings
                Dim my_Return As String = Convert.ToString(my_Object)
                ' Only one leading and one trailing pipe are removed. For example, "|a|b|" gives
                ' "a|b", or "a, b" when the separator is ", ".
                If Left(my_Return, 1) = "|" Then
                    my_Return = Mid(my_Return, 2)   'remove | from beggining
                End If
                If Right(my_Return, 1) = "|" Then
                    my_Return = Mid(my_Return, 1, my_Return.Length - 1) 'remove | from ending
                End If
                ' With an empty separator the inner pipes are kept.
                If Not my_Separator = "" Then       'replace separatprs for arrays
                    my_Return = Replace(my_Return, "|", my_Separator)
                End If
                Return my_Return
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'returns the data file from an SQLite database
    Public Function Read_DSFile(ByVal my_WebFile As Object) As String
        If Not my_WebFile Is Nothing Then
            If Not IsDBNull(my_WebFile) Then
                ' LastIndexOf returns -1 when there is no slash, so the whole string is returned.
                ' For example, "posters/12-1.jpg" gives "12-1.jpg".
                Return my_WebFile.Substring(my_WebFile.LastIndexOf("/") + 1)
            End If
        End If
        Return ""
    End Function

    'removes special characters from text data \ | < >
    Public Function Remove_SpecialCHR(ByVal my_Data As String) As String
        ' Empty input is returned as it is, without trimming.
        If Not my_Data = "" Then
            my_Data = Trim(my_Data)
            my_Data = my_Data.Replace("\", "")
            my_Data = my_Data.Replace("|", "")
            my_Data = my_Data.Replace("<", "")
            my_Data = my_Data.Replace(">", "")
            ' Quotes are turned into backticks rather than removed, so quoted words keep a marker.
            my_Data = my_Data.Replace("""", "`")
            my_Data = my_Data.Replace("'", "`")
        End If
        Return my_Data
    End Function

    'parse the data from active data into the sqlite entity
    Public Function Parse_DBDataOUT(ByVal my_Data As String) As String
        ' Blank input is returned untrimmed and unescaped.
        If Not Trim(my_Data) = "" Then
            my_Data = Trim(my_Data)
            ' Ampersands must be escaped first; otherwise the ampersands in the entities added
            ' below would be escaped again.
            my_Data = my_Data.Replace("&", "&amp;")
            ' CRLF is replaced before a bare LF so a Windows line break becomes one break marker
            ' with no stray CR left over.
            my_Data = my_Data.Replace(vbCrLf, "&lt;br&gt;")
            my_Data = my_Data.Replace(vbLf, "&lt;br&gt;")
            my_Data = my_Data.Replace("\", "&#92;")
            my_Data = my_Data.Replace("|", "&#124;")
            my_Data = my_Data.Replace("<", "&lt;")
            my_Data = my_Data.Replace(">", "&gt;")
            my_Data = my_Data.Replace("""", "&quot;")
            ' Apostrophes and backticks both become &#96;, so after a round trip an apostrophe
            ' comes back as a backtick. For example, "Tom's & Co" is stored as "Tom&#96;s &amp;
            ' Co".
            my_Data = my_Data.Replace("'", "&#96;")
            my_Data = my_Data.Replace("`", "&#96;")
        End If
        Return my_Data
    End Function
    'handle null data entries
    Public Function Parse_DBDataOUT(ByVal my_Data As DBNull) As String
        Return ""
    End Function

    'parse the data from sqlite entity into active data
    Public Function Parse_DBDataIN(ByVal my_Data As String) As String
        If Not my_Data = "" Then   'active nonliteral replacements
            my_Data = Trim(my_Data)
            ' Line breaks come back as LF only, even when they were stored from CRLF.
            my_Data = my_Data.Replace("&lt;br&gt;", vbLf)
            my_Data = my_Data.Replace("&#92;", "\")
            my_Data = my_Data.Replace("&#124;", "|")
            my_Data = my_Data.Replace("&lt;", "<")
            my_Data = my_Data.Replace("&gt;", ">")
            my_Data = my_Data.Replace("&quot;", """")
            my_Data = my_Data.Replace("&#96;", "`")
            ' &amp; is decoded last. Stored "&amp;lt;" must become the literal text "&lt;", and
            ' decoding it earlier would turn that text into "<".
            my_Data = my_Data.Replace("&amp;", "&")
            ' A literal "<br>" in the original text was stored the same way as a line break, so it
            ' also comes back as a newline.
            my_Data = my_Data.Replace("<br>", vbLf) ' into plain text for clearing
        End If
        Return my_Data
    End Function

    'returns the image encoder
    Private Function GetEncoder(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        ' Returns Nothing when no codec matches the format.
        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()
        Dim codec As System.Drawing.Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function

    'resize image to fit width and height
    Public Function Resize_Image(ByVal my_ImageFile As String, ByVal my_Width As Integer, ByVal my_Height As Integer, Optional ByVal my_CropW As Boolean = False) As Boolean
        Try
            ' A missing file still returns True with nothing written. False is returned only when
            ' an exception is logged.
            If File.Exists(my_ImageFile) Then
                Dim my_IMG As New Bitmap(Read_Image(my_ImageFile, True))
                Dim my_Thumb As New Bitmap(my_Width, my_Height)
                Dim my_GFX As Graphics = Graphics.FromImage(my_Thumb)
                '   jpeg Codecs
                Dim myJpgEncoder As System.Drawing.Imaging.ImageCodecInfo
                myJpgEncoder = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
                '   jpeg Parameters for encoder
                Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
                '   origin area coordinates
                Dim my_X As Integer = 0
                Dim my_Y As Integer = 0
                '   origin area size
                Dim my_OrigW As Integer = my_IMG.Width
                Dim my_OrigH As Integer = my_IMG.Height
                '   force mirror cropping single lined in width (top bottom) before resizing
                If my_CropW Then
                    If my_OrigW > my_OrigH Then
                        my_X = Math.Floor((my_OrigW - my_IMG.Height) / 2)
                        my_OrigW = my_IMG.Height
                    Else
                        my_Y = 0
                        my_OrigH = my_OrigW
                    End If
                End If
                '   image resizing
                my_GFX.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                ' The source area is stretched to exactly my_Width x my_Height, so the aspect
                ' ratio is kept only when the target has the same shape.
                my_GFX.DrawImage(my_IMG, New Rectangle(0, 0, my_Width, my_Height), New Rectangle(my_X, my_Y, my_OrigW, my_OrigH), GraphicsUnit.Pixel)
                my_GFX.Dispose()
                '   save jpeg
                myEncoderParameters.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 85L)    '85% jpeg
                ' The thumbnail is written next to the source with a "tmb_" prefix, and the source
                ' file is left untouched.
                Using my_Stream As New FileStream(Path.GetDirectoryName(my_ImageFile) + "\tmb_" & Path.GetFileName(my_ImageFile), FileMode.Create)
                    my_Thumb.Save(my_Stream, myJpgEncoder, myEncoderParameters)
                End Using
                '   release resources
                my_IMG.Dispose()
                my_Thumb.Dispose()
            End If
            Return True
        Catch ex As Exception
            Update_LOG("ERROR [Resize_Image] " & ex.Message, False, "", False)
            Return False
        End Try
    End Function

    'shows full up to 1280x720 images or formats the screen
    Public Function ShowOriginal_Image(ByVal my_ImageFile As String, ByVal my_Title As String, Optional ByVal my_ShowSetWallpaper As Boolean = False) As Boolean
        Try
            ' An empty path is treated as success with no window shown.
            If my_ImageFile = "" Then Return True
            If File.Exists(my_ImageFile) Then
                Dim my_FormImg As New Form
                Dim my_PictureBox As New PictureBox
                my_FormImg.Visible = False                                                  ' hide the form at start
                my_FormImg.ShowInTaskbar = False
                my_FormImg.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                my_FormImg.Text = my_Title                                                  ' insert title
                If my_ShowSetWallpaper Then
                    ' The click handler reads this flag to decide whether the wallpaper menu items
                    ' are shown.
                    my_FormImg.Tag = "Y"
                Else
                    my_FormImg.Tag = "N"
                End If
                my_FormImg.StartPosition = FormStartPosition.Manual
                Application.DoEvents()
                With my_PictureBox
                    .SizeMode = PictureBoxSizeMode.AutoSize
                    .Location = New Point(0, 0)
                    .Cursor = Cursors.Hand
                    ' Mono's AutoSize box draws a JPEG only from a Bitmap copy of it.
                    .Image = New Bitmap(Read_Image(my_ImageFile, True))
                    ' Mono sizes an AutoSize box only once it has a parent, so the size is taken
                    ' from the image here, as .NET's AutoSize does.
                    .Size = .Image.Size
                    .Tag = my_ImageFile
                    ' The size is read after the image is assigned in AutoSize mode and before any
                    ' scaling, so the title shows the original pixel size.
                    my_FormImg.Text = .Width & "x" & .Height & " - " & my_FormImg.Text
                    Dim my_newW As Integer
                    Dim my_newH As Integer
                    ' Fits the image to the working area minus 10 px horizontally and 30 px
                    ' vertically, keeping the aspect ratio. For example, a 3000x1000 image on a
                    ' 1920x1040 area becomes 1910x636.
                    If .Width > Screen.PrimaryScreen.WorkingArea.Width Then  'image is wider than screen - resize to screen
                        my_newW = Screen.PrimaryScreen.WorkingArea.Width - 10
                        my_newH = Math.Floor((my_newW * .Height) / .Width)
                        ' If the width fit still leaves the image too tall, it is refitted by
                        ' height instead.
                        If my_newH + 30 > Screen.PrimaryScreen.WorkingArea.Height Then  'the aspect resize, makes the heitht out of screen
                            my_newH = Screen.PrimaryScreen.WorkingArea.Height - 30
                            my_newW = Math.Floor((my_newH * .Width) / .Height)
                        End If
                        .SizeMode = PictureBoxSizeMode.StretchImage
                        .Width = my_newW
                        .Height = my_newH
                    ElseIf .Height > Screen.PrimaryScreen.WorkingArea.Height Then 'image is bigger than screen - resize to screen
                        my_newH = Screen.PrimaryScreen.WorkingArea.Height - 30
                        my_newW = Math.Floor((my_newH * .Width) / .Height)
                        If my_newW + 10 > Screen.PrimaryScreen.WorkingArea.Width Then  'the aspect resize, makes the width out of screen
                            my_newW = Screen.PrimaryScreen.WorkingArea.Width - 10
                            my_newH = Math.Floor((my_newW * .Height) / .Width)
                        End If
                        .SizeMode = PictureBoxSizeMode.StretchImage
                        .Width = my_newW
                        .Height = my_newH
                    End If
                    ' The extra 18 px of height is added on top of the picture size and the form
                    ' margins.
                    my_FormImg.Size = New Size(.Width + my_FormImg.Margin.Right + my_FormImg.Margin.Left, .Height + my_FormImg.Margin.Top + my_FormImg.Margin.Bottom + 18)

                    '   center the window screen
                    Dim my_window_X As Integer
                    Dim my_window_Y As Integer

                    If my_FormImg.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                        my_window_X = (Screen.PrimaryScreen.WorkingArea.Width - my_FormImg.Width) / 2
                    Else
                        ' A form at least as wide as the working area is placed at X=-3 instead of
                        ' being centred.
                        my_window_X = -3
                    End If
                    If my_FormImg.Height < Screen.PrimaryScreen.WorkingArea.Height Then
                        my_window_Y = (Screen.PrimaryScreen.WorkingArea.Height - my_FormImg.Height) / 2
                    Else
                        my_window_Y = 0
                    End If
                    Application.DoEvents()
                    my_FormImg.Location = New Point(my_window_X, my_window_Y)
                    my_FormImg.Controls.Add(my_PictureBox)
                    ' The window is not modal, so the function returns while the image is still
                    ' shown. The handlers below close it.
                    my_FormImg.Visible = True
                    AddHandler .MouseClick, AddressOf Full_Image_Click
                    AddHandler my_FormImg.KeyUp, AddressOf Full_Image_KeyUp
                End With
                Return True
            Else
                MessageBox.Show("Image [" & my_ImageFile & "] not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            Update_LOG("ERROR [ShowFull_Image(" & my_ImageFile & ")] " & ex.Message, True, "", False)
            Return False
        End Try
    End Function
    'image click events
    Private Sub Full_Image_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Disposes the whole pop-up form, not only the picture.
                sender.parent.dispose()                                   'left click - close
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then         'right click - menu
                If sender.parent.tag = "Y" Then
                    Form_Main.TSS_CMS_Images.Visible = True
                    Form_Main.TSM_Set_Wallpaper.Visible = True
                    Form_Main.TSM_Set_Wallpaper_Crop.Visible = True
                Else
                    Form_Main.TSS_CMS_Images.Visible = False
                    Form_Main.TSM_Set_Wallpaper.Visible = False
                    Form_Main.TSM_Set_Wallpaper_Crop.Visible = False
                End If
                ' Stores the clicked PictureBox so the menu actions know which image to act on.
                Form_Main.DAT_ImageMenu_Picture = sender
                Form_Main.TSM_Copy_ImgTmb.Visible = False                 'hide the copy of fullimage - works on thumbnails only
                Form_Main.CMS_FullImage.Show(Cursor.Position)           'show the copy of fulimage
            End If
        Catch ex As Exception
        End Try
    End Sub
    'image keypress events
    Private Sub Full_Image_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' Escape or Enter closes the pop-up. Errors here are ignored.
            If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Return Then sender.dispose()
        Catch ex As Exception
        End Try
    End Sub

#End Region '   functions 

End Module
