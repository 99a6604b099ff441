Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices
Imports ICSharpCode.SharpZipLib.Zip

Module Module_MyFunctions

#Region "Module Public Variables"
    '
    '   PROGRAM
    '
    Public PRG_Name As String = "Free TvDB"             'program name (captions, titles)
    Public PRG_Version As String = "0.9.0"              'program version
    Public PRG_Title As String = ""                     'base window title, set by Init_PRG_Data
    '
    '   PROGRAM STATE
    '
    Public PRG_Loading As Boolean = False               'start-up in progress
    Public PRG_Busy As Boolean = False                  'ui busy (fanart rotation skipped)
    ''' <summary>
    ''' Polled by the long loops and at the end of the start-up; set when the main window closes.
    ''' </summary>
    Public PRG_Exit As Boolean = False                  'request to quit
    Public PRG_OFFLINE_Mode As Boolean = False          'offline state, set through Offline_Mode
    Public PRG_NetbookMode As Boolean = False           'small screen layout
    Public PRG_AdminRights As Boolean = False           'data folder writable, set by Admin_Rights_Check
    '
    '   DONATION
    '
    ''' <summary>
    ''' False, so Timer_Update asks the donation state again when the start-up check failed.
    ''' </summary>
    Public PRG_Freeware As Boolean = False              'skips the donation logic
    Public PRG_Donate As Boolean = False                'donation state ("Y" from the donation server)
    Public PRG_Donate_Days As Integer = 30              'days argument of Donate_Check
    Public PRG_Donate_Last_State As String = ""         '"" checked, "E" last check failed
    '
    '   PATHS
    '
    Public DAT_Path As String                           'program data folder, ends with "\"
    Public DAT_PathTemp As String                       'temp root, ends with "\"
    '
    '   DEBUG / DEVELOPER
    '
    Public DEBUG_MODE As Boolean = False                'localhost urls, no gallery rotation
    Public DEBUG_DEV As Boolean = False                 'marks search results already in the video list
    Public DEV_Youtube As Boolean = False               'developer youtube helpers (config DEV_Youtube=Y)
    '
    '   TIMER_UPDATE STATE
    '
    Public GLB_Timer_CK_count As Integer = 0            'Timer_Update tick counter
    Public GLB_Timer_CK_onlyStats As Boolean = False    'Timer_Update phase: False update check, True statistics
    '
    '   CLIPBOARD
    '
    ''' <summary>
    ''' Seconds CopyToClipboard keeps retrying for a cover image, as the inline clipboard loops do.
    ''' </summary>
    Public Const CB_Cover As Integer = 10
    '
    '   PRIVATE
    '
    Private Const MY_ConfigFile As String = "Config.ini"            'settings file in DAT_Path
    Private Const MY_LogFile As String = "FreeTvDB.log"             'log file in DAT_Path
    Private Const MY_CryptKey As String = "tvdb.settings.proxy.credentials"  'built-in key of my_Encrypt/my_Decrypt
    Private MY_TempCleaned As Boolean = False                       'temp root emptied in this run
    Private MY_Random As New Random()                               'random part of the temp folders
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = 1
    Private Const SPIF_SENDWININICHANGE As Integer = 2

    Private Declare Auto Function SystemParametersInfo Lib "user32" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer

#End Region 'module public variables

#Region "program"

    '   PROGRAM DATA
    '   -----------------------------------------

    'initialize program names and data paths
    Public Sub Init_PRG_Data(ByVal my_ExePath As String)
        PRG_Name = "Free TvDB"
        PRG_Version = "0.9.0"
        PRG_Title = PRG_Name & " v" & PRG_Version
        ' The data folder is the folder of the executable. Form_Main sets DAT_PathTemp again to
        ' the same value right after this call.
        DAT_Path = Path.GetDirectoryName(my_ExePath) & "\"
        DAT_PathTemp = DAT_Path & "tempData\"
    End Sub

    'check that the data folder is writable
    Public Sub Admin_Rights_Check()
        Try
            ' A throwaway folder is created and removed in the data folder. A leftover folder from
            ' an earlier run is removed first.
            If Directory.Exists(DAT_Path & "tmpTestAdmRht") Then Directory.Delete(DAT_Path & "tmpTestAdmRht")
            Directory.CreateDirectory(DAT_Path & "tmpTestAdmRht")
            If Directory.Exists(DAT_Path & "tmpTestAdmRht") Then Directory.Delete(DAT_Path & "tmpTestAdmRht")
            PRG_AdminRights = True
        Catch ex As Exception
            PRG_AdminRights = False
            Update_LOG("ERROR [Admin_Rights_Check] " & ex.Message, False, "", False)
            my_MsgBox("ERROR: to run " & PRG_Name & " in this directory, your user must have administrator rights." & vbCrLf & vbCrLf & "To use " & PRG_Name & " with your account, you can copy it to another directory." & vbCrLf & vbCrLf & "Otherwise if you want to use it in this directory, you should start " & PRG_Name & " using 'run as administrator'.", MessageBoxIcon.Error, False)
        End Try
    End Sub

    'start the update timer of the main form
    Public Sub PRG_CheckUpdates(ByVal my_Now As Boolean)
        ' The check itself runs in Form_Main.Timer_Update_Tick, which retries it and then sends the
        ' statistics. my_Now is always False in the callers and is not used.
        If Config_Read("checkUpdate", "", False) <> "N" Then
            Form_Main.Timer_Update.Interval = 1000      'first tick after one second, then the tick sets 30 s
            Form_Main.Timer_Update.Enabled = True
        End If
    End Sub

    'ask the donation server for the donation state
    Public Sub Donate_Check(ByVal my_Days As Integer)
        ' The server decides the state, so my_Days is not used by the check.
        Dim my_Answer As String = WEB_Get("http://www.tvstats.example/donate.aspx?id=" & Uri.EscapeDataString(Environment.MachineName), False, False, False, False, False, False, "")
        If my_Answer Is Nothing Then
            PRG_Donate_Last_State = "E"             'Timer_Update retries on "E"
            Exit Sub
        End If
        PRG_Donate = (my_Answer.Trim.ToUpper = "Y")
        PRG_Donate_Last_State = ""
    End Sub

    'switch offline mode on or off
    Public Sub Offline_Mode(ByVal my_Offline As Boolean)
        PRG_OFFLINE_Mode = my_Offline
        ' The red label is the way back online: its click calls Offline_Mode(False).
        Form_Main.Label_Offline.Visible = my_Offline
        If my_Offline Then Update_LOG("offline mode enabled", False, "", False)
    End Sub

#End Region '   program

#Region "config and log"

    '   SETTINGS - DAT_Path\Config.ini, one key=value per line (UTF-8)
    '   -----------------------------------------

    'read a setting; an unknown key gives ""
    Public Function Config_Read(ByVal my_Key As String, Optional ByVal my_Section As String = "", Optional ByVal my_P3 As Boolean = False) As String
        ' my_Section is always "" and my_P3 always False in the callers; neither changes the read.
        Try
            If Not File.Exists(DAT_Path & MY_ConfigFile) Then Return ""
            For Each my_Line As String In File.ReadAllLines(DAT_Path & MY_ConfigFile, Encoding.UTF8)
                Dim my_Pos As Integer = my_Line.IndexOf("=")
                ' The value is everything after the first "=", so values may hold "=".
                If my_Pos > 0 AndAlso my_Line.Substring(0, my_Pos) = my_Key Then Return my_Line.Substring(my_Pos + 1)
            Next
        Catch ex As Exception
            Update_LOG("ERROR [Config_Read(" & my_Key & ")] " & ex.Message, False, "", False)
        End Try
        Return ""
    End Function

    'write a setting, or remove it with my_Delete
    Public Sub Config_Save(ByVal my_Key As String, ByVal my_Value As String, Optional ByVal my_Section As String = "", Optional ByVal my_Delete As Boolean = False, Optional ByVal my_P5 As Boolean = False)
        ' my_Section is always "" and my_P5 always False in the callers.
        Try
            Dim my_Lines As New List(Of String)
            Dim my_Found As Boolean = False
            If File.Exists(DAT_Path & MY_ConfigFile) Then my_Lines.AddRange(File.ReadAllLines(DAT_Path & MY_ConfigFile, Encoding.UTF8))
            For my_I As Integer = my_Lines.Count - 1 To 0 Step -1
                Dim my_Pos As Integer = my_Lines(my_I).IndexOf("=")
                If my_Pos > 0 AndAlso my_Lines(my_I).Substring(0, my_Pos) = my_Key Then
                    If my_Delete Or my_Found Then
                        my_Lines.RemoveAt(my_I)                         'removed, or a duplicate line
                    Else
                        my_Lines(my_I) = my_Key & "=" & my_Value
                    End If
                    my_Found = True
                End If
            Next
            If Not my_Found And Not my_Delete Then my_Lines.Add(my_Key & "=" & my_Value)
            ' Line breaks would split the value into a second line, so they are dropped.
            File.WriteAllLines(DAT_Path & MY_ConfigFile, my_Lines.Select(Function(l) l.Replace(vbCr, "").Replace(vbLf, "")).ToArray, New UTF8Encoding(False))
        Catch ex As Exception
            Update_LOG("ERROR [Config_Save(" & my_Key & ")] " & ex.Message, False, "", False)
        End Try
    End Sub

    '   LOG - DAT_Path\FreeTvDB.log
    '   -----------------------------------------

    'append a line to the log; my_Show also shows the message
    Public Sub Update_LOG(ByVal my_Message As String, Optional ByVal my_Show As Boolean = False, Optional ByVal my_P3 As String = "", Optional ByVal my_P4 As Boolean = False)
        ' my_P3 is always "" and my_P4 always False in the callers.
        Try
            File.AppendAllText(DAT_Path & MY_LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & my_Message & vbCrLf, New UTF8Encoding(False))
        Catch ex As Exception
            ' A log that cannot be written is not reported anywhere.
        End Try
        If my_Show Then my_MsgBox(my_Message, MessageBoxIcon.Exclamation, False)
    End Sub

#End Region '   config and log

#Region "functions"

    '   MODULE FUNCTIONS
    '   -----------------------------------------

    'message box with the program name as caption
    Public Function my_MsgBox(ByVal my_Text As String, ByVal my_Icon As MessageBoxIcon, ByVal my_YesNo As Boolean) As DialogResult
        If my_YesNo Then
            Return MessageBox.Show(my_Text, PRG_Name, MessageBoxButtons.YesNo, my_Icon)
        Else
            Return MessageBox.Show(my_Text, PRG_Name, MessageBoxButtons.OK, my_Icon)
        End If
    End Function

    'encrypt a text (proxy user and password); Nothing as key means the built-in key
    Public Function my_Encrypt(ByVal my_Text As String, ByVal my_Key As String) As String
        Try
            Using my_AES As Aes = Aes.Create()
                my_AES.Key = my_GetCryptKey(my_Key)
                my_AES.GenerateIV()
                Dim my_Plain() As Byte = Encoding.UTF8.GetBytes(my_Text)
                Dim my_Cipher() As Byte = my_AES.CreateEncryptor().TransformFinalBlock(my_Plain, 0, my_Plain.Length)
                ' The random IV is stored in front of the cipher text, so equal texts give
                ' different strings.
                Dim my_Out(my_AES.IV.Length + my_Cipher.Length - 1) As Byte
                Buffer.BlockCopy(my_AES.IV, 0, my_Out, 0, my_AES.IV.Length)
                Buffer.BlockCopy(my_Cipher, 0, my_Out, my_AES.IV.Length, my_Cipher.Length)
                Return Convert.ToBase64String(my_Out)
            End Using
        Catch ex As Exception
            Update_LOG("ERROR [my_Encrypt] " & ex.Message, False, "", False)
            Return ""
        End Try
    End Function

    'decrypt a text made by my_Encrypt; "" when it cannot be decrypted
    Public Function my_Decrypt(ByVal my_Text As String, ByVal my_Key As String) As String
        Try
            Dim my_In() As Byte = Convert.FromBase64String(my_Text)
            Using my_AES As Aes = Aes.Create()
                my_AES.Key = my_GetCryptKey(my_Key)
                Dim my_IV(my_AES.BlockSize \ 8 - 1) As Byte
                Buffer.BlockCopy(my_In, 0, my_IV, 0, my_IV.Length)
                my_AES.IV = my_IV
                Dim my_Plain() As Byte = my_AES.CreateDecryptor().TransformFinalBlock(my_In, my_IV.Length, my_In.Length - my_IV.Length)
                Return Encoding.UTF8.GetString(my_Plain)
            End Using
        Catch ex As Exception
            Update_LOG("ERROR [my_Decrypt] " & ex.Message, False, "", False)
            Return ""
        End Try
    End Function

    'AES key from a key text
    Private Function my_GetCryptKey(ByVal my_Key As String) As Byte()
        If my_Key Is Nothing OrElse my_Key = "" Then my_Key = MY_CryptKey
        Using my_SHA As SHA256 = SHA256.Create()
            Return my_SHA.ComputeHash(Encoding.UTF8.GetBytes(my_Key))
        End Using
    End Function

    'wait some seconds keeping the ui alive
    Public Sub my_Pause(ByVal my_Seconds As Integer)
        Dim my_End As Date = Now.AddSeconds(my_Seconds)
        Do While Now < my_End
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    'date as yyyy-MM-dd; Date.MinValue means today
    Public Function my_Get_Date(ByVal my_Date As Date) As String
        If my_Date = Date.MinValue Then my_Date = Today
        Return my_Date.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    'create a new temp folder under DAT_PathTemp; "" on failure
    Public Function get_Temp_Dir() As String
        Dim my_Folder As String = ""
        Try
            ' The temp root is emptied only once per run, before this run has made any temp folder.
            ' Later calls keep the folders of downloads that may still be in progress (a download
            ' pumps DoEvents, so another one can start meanwhile).
            If Not MY_TempCleaned Then
                MY_TempCleaned = True
                Try
                    If Directory.Exists(DAT_PathTemp) Then Directory.Delete(DAT_PathTemp, True)
                Catch ex As Exception
                    Update_LOG("ERROR [get_Temp_Dir.Delete(" & DAT_PathTemp & ")] " & ex.Message, False, "", False)
                End Try
            End If
            ' Timestamp plus a random number; taken again if it exists.
            Do
                my_Folder = DAT_PathTemp & Now.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture) & MY_Random.Next(0, 9999999) & "\"
            Loop While Directory.Exists(my_Folder)
            Directory.CreateDirectory(my_Folder)
            Return my_Folder
        Catch ex As Exception
            Update_LOG("ERROR [get_Temp_Dir] cannot create temp directory [" & my_Folder & "] " & ex.Message, False, "", False)
            Return ""
        End Try
    End Function

    'total bytes of a folder and its subfolders
    Public Function get_DirectorySize(ByVal my_Dir As String) As Long
        ' A missing folder throws; calculate_DBSize shows "???" then.
        Dim my_Size As Long = 0
        Dim my_Info As New DirectoryInfo(my_Dir)
        For Each my_File As FileInfo In my_Info.GetFiles()
            my_Size += my_File.Length
        Next
        For Each my_Sub As DirectoryInfo In my_Info.GetDirectories()
            my_Size += get_DirectorySize(my_Sub.FullName)
        Next
        Return my_Size
    End Function

    'load an image without keeping the file locked
    Public Function Read_Image(ByVal my_File As String, ByVal my_InMemory As Boolean) As Image
        ' my_InMemory is always True: the bytes are read with File (so MONO_IOMAP maps the path)
        ' and the image is built from a memory stream, which stays with the image.
        ' A missing or broken file throws.
        Dim my_Bytes() As Byte = File.ReadAllBytes(my_File)
        Return Image.FromStream(New MemoryStream(my_Bytes))
    End Function

    'put a text or an image on the clipboard, retrying up to my_Seconds
    Public Function CopyToClipboard(ByVal my_Data As Object, ByVal my_Owner As Form, ByVal my_Seconds As Integer) As Boolean
        ' A PictureBox gives its image; a String is copied as text; an Image as picture.
        If TypeOf my_Data Is PictureBox Then my_Data = CType(my_Data, PictureBox).Image
        If my_Data Is Nothing Then Return False
        If TypeOf my_Data Is String AndAlso CStr(my_Data) = "" Then Return False
        Dim my_Start As Date = Now
        Dim my_Cursor As Cursor = Nothing
        If my_Owner IsNot Nothing Then my_Cursor = my_Owner.Cursor : my_Owner.Cursor = Cursors.WaitCursor
        Try
            ' Setting the clipboard throws while another process holds it, so this retries every
            ' 250 ms, as the inline clipboard loops of Form_Main do.
            While True
                Try
                    Clipboard.Clear()
                    If TypeOf my_Data Is Image Then
                        Clipboard.SetImage(CType(my_Data, Image))
                    Else
                        Clipboard.SetText(CStr(my_Data))
                    End If
                    Return True
                Catch ex As Exception
                    Threading.Thread.Sleep(250)
                    Application.DoEvents()
                    If my_Start.AddSeconds(my_Seconds) < Now Then
                        Update_LOG("ERROR [CopyToClipboard] " & ex.Message, False, "", False)
                        Return False
                    End If
                End Try
            End While
        Finally
            If my_Owner IsNot Nothing Then my_Owner.Cursor = my_Cursor
        End Try
        Return False
    End Function

    'prepare an image as desktop wallpaper and set it
    Public Function Set_Wallpaper(ByVal my_ImageFile As String, ByVal my_BmpName As String, ByVal my_Fit As Boolean) As Boolean
        Dim my_BmpFile As String = TVDB_PATH_ActiveWallpaperDir & my_BmpName
        Try
            Dim my_Screen As Rectangle = Screen.PrimaryScreen.Bounds
            Using my_Source As Image = Read_Image(my_ImageFile, True)
                Using my_Wallpaper As New Bitmap(my_Screen.Width, my_Screen.Height)
                    Using my_GFX As Graphics = Graphics.FromImage(my_Wallpaper)
                        ' my_Fit True: the whole image fits the screen, with black bars.
                        ' my_Fit False ("crop" menu): the image fills the screen and the overflow
                        ' is cut evenly on both sides.
                        Dim my_ScaleW As Double = my_Screen.Width / my_Source.Width
                        Dim my_ScaleH As Double = my_Screen.Height / my_Source.Height
                        Dim my_Scale As Double = If(my_Fit, Math.Min(my_ScaleW, my_ScaleH), Math.Max(my_ScaleW, my_ScaleH))
                        Dim my_W As Integer = CInt(Math.Round(my_Source.Width * my_Scale))
                        Dim my_H As Integer = CInt(Math.Round(my_Source.Height * my_Scale))
                        my_GFX.Clear(Color.Black)
                        my_GFX.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        my_GFX.DrawImage(my_Source, New Rectangle((my_Screen.Width - my_W) \ 2, (my_Screen.Height - my_H) \ 2, my_W, my_H))
                    End Using
                    ' Saved through a stream: GDI+ paths are not mapped by MONO_IOMAP.
                    Using my_Stream As New FileStream(my_BmpFile, FileMode.Create, FileAccess.Write)
                        my_Wallpaper.Save(my_Stream, Imaging.ImageFormat.Bmp)
                    End Using
                End Using
            End Using
            ' user32 exists on Windows only; elsewhere the call throws and the picture stays
            ' prepared in the wallpaper folder.
            If SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, my_BmpFile, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE) = 0 Then
                Throw New Exception("SystemParametersInfo refused [" & my_BmpFile & "]")
            End If
            Return True
        Catch ex As Exception
            Update_LOG("ERROR [Set_Wallpaper(" & my_ImageFile & ")] " & ex.GetType.Name & ": " & ex.Message, False, "", False)
            Return False
        End Try
    End Function

#End Region '   functions

#Region "zip"

    '   ZIP - SharpZipLib FastZip
    '   -----------------------------------------

    'zip the files of a folder matching a file pattern (not recursive)
    Public Sub ZIP_Create_Archive(ByVal my_ZipFile As String, ByVal my_SourceDir As String, ByVal my_FileFilter As String, ByVal my_DirFilter As String)
        ' Errors are thrown to the caller: Backup_Database then does not store the backup date.
        ' FastZip filters are regular expressions, so the glob ("*.xml") is turned into one.
        Dim my_Zip As New FastZip()
        my_Zip.CreateZip(my_ZipFile, my_SourceDir, False, ZIP_GlobToRegex(my_FileFilter), ZIP_GlobToRegex(my_DirFilter))
    End Sub

    'extract a zip into a folder
    Public Function ZIP_Extract_Archive(ByVal my_ZipFile As String, ByVal my_DestDir As String) As Boolean
        Try
            Dim my_Zip As New FastZip()
            my_Zip.ExtractZip(my_ZipFile, my_DestDir, "")
            Return True
        Catch ex As Exception
            Update_LOG("ERROR [ZIP_Extract_Archive(" & my_ZipFile & ")] " & ex.Message, False, "", False)
            Return False
        End Try
    End Function

    'check that the zip library loads
    Public Function check_ZIPLIB(ByVal my_Label As Label) As Boolean
        Try
            If my_Label IsNot Nothing Then my_Label.Text = "Checking ZIP library..." : Application.DoEvents()
            Dim my_Version As String = ZIP_LibVersion()
            If my_Label IsNot Nothing Then my_Label.Text = "ZIP library " & my_Version & " loaded" : Application.DoEvents()
            Return True
        Catch ex As Exception
            If my_Label IsNot Nothing Then my_Label.Text = "ZIP library not available"
            Update_LOG("ERROR [check_ZIPLIB] ICSharpCode.SharpZipLib cannot be loaded, series data cannot be unpacked: " & ex.Message, True, "", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Kept apart and not inlined: a missing SharpZipLib fails when this method is compiled, which
    ''' happens inside check_ZIPLIB's Try.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function ZIP_LibVersion() As String
        Return GetType(FastZip).Assembly.GetName().Version.ToString()
    End Function

    'glob ("*.xml") to FastZip regular expression; "" stays "" (no filter)
    Private Function ZIP_GlobToRegex(ByVal my_Glob As String) As String
        If my_Glob Is Nothing OrElse my_Glob = "" Then Return ""
        ' FastZip tests the full path, so the pattern is anchored after the last separator and at
        ' the end. For example, "*.xml" gives "(^|[\\/])[^\\/]*\.xml$".
        Dim my_Regex As String = Regex.Escape(my_Glob).Replace("\*", "[^\\/]*").Replace("\?", "[^\\/]")
        Return "(^|[\\/])" & my_Regex & "$"
    End Function

#End Region '   zip

End Module
