Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography

Module Module_Internet

#Region "Module Public Variables"
    '
    '   URLS
    '
    Private Const WEB_UpdateURL As String = "http://www.tvcatalog-host.example/data/version.txt"    'newest version, first line
    Private Const WEB_MD5URL As String = "http://www.tvcatalog-host.example/data/md5.txt?version="  'published MD5 of an executable version
    '
    '   STATE
    '
    Public WEB_Proxy As WebProxy = Nothing              'proxy built by init_Proxy; Nothing = direct
    Public WEB_Error_Proxy As Boolean = False           'last failure was proxy related
    Private Const WEB_Timeout As Integer = 15000        'request timeout in ms

#End Region 'module public variables

#Region "proxy"

    'build the proxy used by the WEB_ functions from the settings
    Public Sub init_Proxy()
        WEB_Proxy = Nothing
        If Config_Read("proxy", "", False) <> "Y" Then Exit Sub
        Try
            ' The address may come with or without scheme ("http://127.0.0.1" or "127.0.0.1").
            Dim my_Address As String = Trim(Config_Read("proxyAddress", "", False))
            If Not my_Address.Contains("://") Then my_Address = "http://" & my_Address
            Dim my_Uri As New UriBuilder(my_Address)
            If Trim(Config_Read("proxyPort", "", False)) <> "" Then my_Uri.Port = Convert.ToInt32(Trim(Config_Read("proxyPort", "", False)))
            Dim my_Proxy As New WebProxy(my_Uri.Uri)
            ' User and password are stored encrypted by Form_Config.
            If Config_Read("proxyUser", "", False) <> "" Then
                my_Proxy.Credentials = New NetworkCredential(my_Decrypt(Config_Read("proxyUser", "", False), Nothing), my_Decrypt(Config_Read("proxyPassword", "", False), Nothing))
            End If
            WEB_Proxy = my_Proxy
        Catch ex As Exception
            ' A wrong address leaves the requests direct.
            Update_LOG("ERROR [init_Proxy] wrong proxy settings: " & ex.Message, False, "", False)
        End Try
    End Sub

#End Region '   proxy

#Region "requests"

    '   WEB FUNCTIONS - all return Nothing on failure
    '   -----------------------------------------

    'get a page as text
    Public Function WEB_Get(ByVal my_URL As String, ByVal my_B1 As Boolean, ByVal my_B2 As Boolean, ByVal my_B3 As Boolean, ByVal my_B4 As Boolean, ByVal my_B5 As Boolean, ByVal my_B6 As Boolean, ByVal my_S As String) As String
        ' The flags and my_S have no effect: every call gets the same plain GET.
        Dim my_Bytes() As Byte = WEB_Request(my_URL, Nothing)
        If my_Bytes Is Nothing Then Return Nothing
        ' A byte order mark, if any, decides the encoding; otherwise UTF-8.
        Using my_Reader As New StreamReader(New MemoryStream(my_Bytes), Encoding.UTF8, True)
            Return my_Reader.ReadToEnd()
        End Using
    End Function

    'get an xml document as dataset
    Public Function WEB_GetDS(ByVal my_URL As String, ByVal my_P2 As Boolean) As DataSet
        ' my_P2 has no effect.
        Dim my_Bytes() As Byte = WEB_Request(my_URL, Nothing)
        If my_Bytes Is Nothing Then Return Nothing
        Try
            Dim my_DataSet As New DataSet
            my_DataSet.ReadXml(New MemoryStream(my_Bytes))
            Return my_DataSet
        Catch ex As Exception
            Update_LOG("ERROR [WEB_GetDS(" & my_URL & ")] " & ex.Message, False, "", False)
            Return Nothing
        End Try
    End Function

    'download a file: my_Dest "" returns the bytes only; my_DestIsFolder saves as my_Dest & last url segment; else my_Dest is the file
    Public Function WEB_Download(ByVal my_URL As String, ByVal my_Dest As String, ByVal my_DestIsFolder As Boolean, ByVal my_ProgressBar As ProgressBar, ByVal my_B5 As Boolean, ByVal my_B6 As Boolean, Optional ByVal my_B7 As Boolean = False, Optional ByVal my_B8 As Boolean = False, Optional ByVal my_B9 As Boolean = False, Optional ByVal my_B10 As Boolean = True) As Byte()
        ' my_B5 to my_B10 have no effect.
        Dim my_Bytes() As Byte = WEB_Request(my_URL, my_ProgressBar)
        If my_Bytes Is Nothing Then Return Nothing
        If my_Dest Is Nothing OrElse my_Dest = "" Then Return my_Bytes
        Dim my_File As String = my_Dest
        Try
            If my_DestIsFolder Then
                ' "…/series/70001/all/en.zip" is saved as my_Dest & "en.zip".
                Dim my_Uri As New Uri(my_URL)
                my_File = my_Dest & Uri.UnescapeDataString(my_Uri.Segments(my_Uri.Segments.Length - 1))
            End If
            ' The file is written only after the whole download, so a failure leaves no part file.
            File.WriteAllBytes(my_File, my_Bytes)
            Return my_Bytes
        Catch ex As Exception
            Update_LOG("ERROR [WEB_Download(" & my_URL & ")] cannot save [" & my_File & "] " & ex.Message, False, "", False)
            Return Nothing
        End Try
    End Function

    'GET a url through the proxy; the body, or Nothing on failure
    Private Function WEB_Request(ByVal my_URL As String, ByVal my_ProgressBar As ProgressBar) As Byte()
        WEB_Error_Proxy = False
        Try
            If my_ProgressBar IsNot Nothing Then
                my_ProgressBar.Maximum = 100 : my_ProgressBar.Value = 0 : my_ProgressBar.Visible = True
                Application.DoEvents()
            End If
            Dim my_Request As WebRequest = WebRequest.Create(my_URL)
            my_Request.Proxy = WEB_Proxy                            'Nothing: direct, no system proxy
            my_Request.Timeout = WEB_Timeout
            If TypeOf my_Request Is HttpWebRequest Then
                CType(my_Request, HttpWebRequest).ReadWriteTimeout = WEB_Timeout
                CType(my_Request, HttpWebRequest).UserAgent = PRG_Name & "/" & PRG_Version
            End If
            Using my_Response As WebResponse = my_Request.GetResponse()
                Using my_Stream As Stream = my_Response.GetResponseStream()
                    Dim my_Total As Long = my_Response.ContentLength
                    Dim my_Buffer(16383) As Byte
                    Dim my_Read As Integer
                    Using my_Memory As New MemoryStream
                        Do
                            my_Read = my_Stream.Read(my_Buffer, 0, my_Buffer.Length)
                            If my_Read <= 0 Then Exit Do
                            my_Memory.Write(my_Buffer, 0, my_Read)
                            ' The bar moves only when the server tells the length.
                            If my_ProgressBar IsNot Nothing AndAlso my_Total > 0 Then
                                my_ProgressBar.Value = CInt(Math.Min(100, my_Memory.Length * 100 \ my_Total))
                                Application.DoEvents()
                            End If
                        Loop
                        Return my_Memory.ToArray()
                    End Using
                End Using
            End Using
        Catch ex As WebException
            ' Proxy related: the proxy asks for credentials (407), or the proxy cannot be
            ' reached or resolved.
            If TypeOf ex.Response Is HttpWebResponse AndAlso CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.ProxyAuthenticationRequired Then
                WEB_Error_Proxy = True
            ElseIf ex.Status = WebExceptionStatus.ProxyNameResolutionFailure Then
                WEB_Error_Proxy = True
            ElseIf WEB_Proxy IsNot Nothing AndAlso (ex.Status = WebExceptionStatus.ConnectFailure Or ex.Status = WebExceptionStatus.NameResolutionFailure) Then
                WEB_Error_Proxy = True
            End If
            Update_LOG("ERROR [WEB_Request(" & my_URL & ")] " & ex.Status.ToString & ": " & ex.Message & If(WEB_Error_Proxy, " (proxy)", ""), False, "", False)
            Return Nothing
        Catch ex As Exception
            Update_LOG("ERROR [WEB_Request(" & my_URL & ")] " & ex.Message, False, "", False)
            Return Nothing
        Finally
            If my_ProgressBar IsNot Nothing Then
                Try
                    my_ProgressBar.Visible = False
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function

#End Region '   requests

#Region "program checks"

    'check for a newer program version; True when the check completed
    Public Function WEB_CheckUpdate(ByVal my_Background As Boolean, ByVal my_P2 As Object) As Boolean
        ' my_Background True (timer): only the log, a box only when a newer version exists.
        ' my_Background False ("Check now"): the result is always shown. my_P2 is always Nothing.
        Dim my_Answer As String = WEB_Get(WEB_UpdateURL, False, False, False, False, False, False, "")
        Dim my_Newest As String = ""
        If my_Answer IsNot Nothing Then my_Newest = Trim(my_Answer.Replace(vbCr, "").Split(CChar(vbLf))(0))
        Dim my_NewestVer As Version = Nothing
        Dim my_CurrentVer As Version = Nothing
        If my_Newest = "" OrElse Not Version.TryParse(my_Newest, my_NewestVer) OrElse Not Version.TryParse(PRG_Version, my_CurrentVer) Then
            Update_LOG("ERROR [WEB_CheckUpdate] cannot check software updates [" & my_Newest & "]", False, "", False)
            If Not my_Background Then my_MsgBox("Cannot check for software updates, verify the log.", MessageBoxIcon.Error, False)
            Return False
        End If
        If my_NewestVer > my_CurrentVer Then
            Update_LOG("software update: version " & my_Newest & " is available (installed " & PRG_Version & ")", False, "", False)
            my_MsgBox("A new version of " & PRG_Name & " is available: v" & my_Newest & vbNewLine & vbNewLine & "You are using v" & PRG_Version & ".", MessageBoxIcon.Information, False)
        Else
            Update_LOG("software update: version " & PRG_Version & " is up to date", False, "", False)
            If Not my_Background Then my_MsgBox("You are using the latest version of " & PRG_Name & " (v" & PRG_Version & ").", MessageBoxIcon.Information, False)
        End If
        Return True
    End Function

    'compare the MD5 of the running executable with the published one (log only)
    Public Sub WEB_Verify_MD5_EXE()
        Try
            Dim my_Hash As String
            Using my_MD5 As MD5 = MD5.Create()
                my_Hash = BitConverter.ToString(my_MD5.ComputeHash(File.ReadAllBytes(Application.ExecutablePath))).Replace("-", "").ToLower
            End Using
            Dim my_Published As String = WEB_Get(WEB_MD5URL & Uri.EscapeDataString(PRG_Version), False, False, False, False, False, False, "")
            If my_Published Is Nothing Then Exit Sub                        'failure already logged
            my_Published = Trim(my_Published).ToLower
            ' Not a licence check: a mismatch or an unknown version is only logged.
            If my_Published = "" Then
                Update_LOG("executable check: no MD5 published for version " & PRG_Version, False, "", False)
            ElseIf my_Published <> my_Hash Then
                Update_LOG("executable check: MD5 " & my_Hash & " differs from the published " & my_Published, False, "", False)
            End If
        Catch ex As Exception
            Update_LOG("ERROR [WEB_Verify_MD5_EXE] " & ex.Message, False, "", False)
        End Try
    End Sub

#End Region '   program checks

End Module
