''' <summary>
''' Shows the program's settings, loads them from config storage into the controls when it opens,
''' and writes them back through Config_Save when the user saves. Form_Config_Load maps each key to
''' a control, and missing keys fall to defaults. It also downloads the list of series languages,
''' falling back to English alone if that fails. Save, its label and any attempt to close the window
''' all go through CFG_PB_Save_Click. That handler saves, reapplies the proxy with init_Proxy and
''' disposes the form. The value of showDBsize at load is kept so the main window title is refreshed
''' only when that setting changes.
''' </summary>
Public Class Form_Config

#Region "Form"

    ''' <summary>
    ''' Checked state of CFG_CK_showDBsize at load time; FRM_Config_Save compares it with the
    ''' current state to decide whether Form_Main.set_FormTitle must run.
    ''' </summary>
    Private PRV_CK_DBsize As Boolean

    ''' <summary>
    ''' Every close attempt is cancelled and handled as a Save click. If no language is selected,
    ''' the warning shows and the form stays open because Cancel stays True; otherwise the save
    ''' handler disposes the form.
    ''' </summary>
    Private Sub Form_Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        CFG_PB_Save_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Each setting is read with an empty default, so a missing key takes the Else branch: for
    ''' example, an absent "showDBsize" leaves the box checked, because only "N" unchecks it.
    ''' </summary>
    Private Sub Form_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim my_Value As String
        Dim i As Integer

        'Cerco la maschera di estrazione episodi da clipboard
        If Config_Read("clipboardEpisodesMask", "", False) <> "" Then CFG_TB_Mask.Text = Config_Read("clipboardEpisodesMask", "", False)
        ' Index 0 is space, 1 is underscore and 2 is dot, matching FRM_Config_Save, which stores
        ' "SPACE" for index 0; any other stored value falls back to index 0. Setting SelectedIndex
        ' here fires CB_Separator_SelectedIndexChanged, which rewrites the mask just loaded to use
        ' the chosen separator.
        If Config_Read("clipboardEpisodesMaskSeparator", "", False) = "_" Then
            CFG_CB_Separator.SelectedIndex = 1
        ElseIf Config_Read("clipboardEpisodesMaskSeparator", "", False) = "." Then
            CFG_CB_Separator.SelectedIndex = 2
        Else
            CFG_CB_Separator.SelectedIndex = 0
        End If

        'Backup del database
        CFG_CK_Backup_Disabled.Checked = True
        ' Startup backup is on unless the key is exactly "N", so a missing key enables it; weekly
        ' backup needs an explicit "Y".
        If Config_Read("backupDB", "", False) <> "N" Then CFG_CK_Backup_Startup.Checked = True
        If Config_Read("backupDBweek", "", False) = "Y" Then CFG_CK_Backup_Week.Checked = True

        'Dimensione database
        If Config_Read("showDBsize", "", False) = "N" Then
            CFG_CK_showDBsize.Checked = False
        Else
            CFG_CK_showDBsize.Checked = True
        End If
        ' Taken after the checkbox is set, so the snapshot reflects the stored value or the
        ' default.
        PRV_CK_DBsize = CFG_CK_showDBsize.Checked

        'Rotazione immagini fanart
        If Config_Read("randomFanart", "", False) = "N" Then
            CFG_CK_RandomFanart.Checked = False
        Else
            CFG_CK_RandomFanart.Checked = True
        End If

        'Aggiornamento series automatico
        If Config_Read("autoUpdateSeries", "", False) = "N" Then
            CFG_CK_AutoUpdate.Checked = False
        Else
            CFG_CK_AutoUpdate.Checked = True
        End If

        'Cerco dati proxy
        CFG_TB_Proxy.Text = Config_Read("proxyAddress", "", False)
        CFG_TB_Proxy_Port.Text = Config_Read("proxyPort", "", False)
        ' User and password are stored encrypted by my_Encrypt in FRM_Config_Save; my_Decrypt is
        ' called only when a value exists, and an empty key gives an empty box.
        If Config_Read("proxyUser", "", False) <> "" Then
            CFG_TB_Proxy_User.Text = my_Decrypt(Config_Read("proxyUser", "", False), Nothing)
        Else
            CFG_TB_Proxy_User.Text = ""
        End If
        If Config_Read("proxyPassword", "", False) <> "" Then
            CFG_TB_Proxy_Password.Text = my_Decrypt(Config_Read("proxyPassword", "", False), Nothing)
        Else
            CFG_TB_Proxy_Password.Text = ""
        End If
        ' Proxy fields are editable only when the "proxy" key is "Y"; otherwise they are read-only
        ' and grey.
        If Config_Read("proxy", "", False) = "Y" Then
            CFG_CK_Proxy.Checked = True
            CFGTB_Disable(False)
        Else
            CFGTB_Disable(True)
        End If
        If Config_Read("autoEnableProxy", "", False) = "Y" Then
            CFG_CK_AutoProxy.Checked = True
        Else
            CFG_CK_AutoProxy.Checked = False
        End If

        ' A failure to set the font is only reported through GA_Report_ERR and does not stop
        ' loading.
        Try
            CFG_CB_Separator.Font = New Font("Courier New", 8.25!, FontStyle.Regular, GraphicsUnit.Point)
        Catch ex As Exception
            GA_Report_ERR("Form_Config.CFG_CB_Separator.Font [" & ex.Message & "]")
        End Try

        ' A placeholder item is shown and the combo is disabled; DoEvents lets the window repaint
        ' before the blocking download. Sorted keeps the downloaded "abbreviation - name" entries
        ' in alphabetical order.
        CFG_CB_Language.Items.Clear()
        CFG_CB_Language.Items.Add("Downloading languages...")
        CFG_CB_Language.Enabled = False
        CFG_CB_Language.Sorted = True
        Application.DoEvents()
        Try
            ' Each row of the "Language" table becomes an entry such as "de - Deutsch".
            ' Preselection and saving both take the first two characters of the entry as the
            ' language code.
            Dim ds_Language As DataSet = WEB_GetDS(TVDB_Languages, False)
            CFG_CB_Language.Items.Clear()
            For Each row As DataRow In ds_Language.Tables("Language").Rows
                CFG_CB_Language.Items.Add(row("abbreviation") & " - " & row("name"))
            Next
        Catch ex As Exception
            ' On any failure, the label turns red and the list is reduced to English alone. The
            ' label suggests proxy setup when WEB_Error_Proxy is set; otherwise it names
            ' TVDB_Mirror.
            Label_Languages.ForeColor = Color.Red
            If WEB_Error_Proxy Then Label_Languages.Text = "Error downloading languages. Configure your proxy." Else Label_Languages.Text = "Error downloading languages from " & TVDB_Mirror
            CFG_CB_Language.Items.Clear()
            CFG_CB_Language.Items.Add("en - English")
        End Try
        CFG_CB_Language.Enabled = True
        ' Selects the first entry whose two-character prefix equals TVDB_Language; for example,
        ' "de" matches "de - Deutsch".
        For i = 0 To CFG_CB_Language.Items.Count - 1
            If Strings.Left(CFG_CB_Language.Items(i), 2) = TVDB_Language Then
                CFG_CB_Language.SelectedIndex = i
                Exit For
            End If
        Next
        ' With no match, the combo shows English as text.
        If CFG_CB_Language.SelectedIndex = -1 Then CFG_CB_Language.Text = "en - English"

        ' A missing maxBackups means "25". The value is compared against each item as a string,
        ' and if no item matches, the text is still set to "25".
        my_Value = Config_Read("maxBackups", "", False)
        If my_Value = "" Then my_Value = "25"
        For i = 0 To CFG_CB_Backup.Items.Count - 1
            If CFG_CB_Backup.Items(i) = my_Value Then
                CFG_CB_Backup.SelectedIndex = i
                Exit For
            End If
        Next
        If CFG_CB_Backup.SelectedIndex = -1 Then CFG_CB_Backup.Text = "25"

    End Sub

#End Region

#Region "Save/Cancel config"

    ''' <summary>
    ''' Order matters: settings are written first, then init_Proxy applies the new proxy values, and
    ''' only then is the form disposed. A missing language selection aborts the whole save.
    ''' </summary>
    Private Sub CFG_PB_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFG_PB_Save.Click, CFG_Label_Save.Click
        If CFG_CB_Language.SelectedIndex = -1 Then
            MessageBox.Show("Select a default language!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        FRM_Config_Save()
        init_Proxy()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' TVDB_Language is updated before "seriesLanguage" is written, so the new choice is what gets
    ''' stored. Button_VerifyProxy also calls this method, so verifying writes settings even if the
    ''' user cancels afterwards.
    ''' </summary>
    Private Sub FRM_Config_Save()
        If CFG_CB_Language.SelectedIndex > -1 Then
            TVDB_Language = Strings.Left(CFG_CB_Language.Items(CFG_CB_Language.SelectedIndex), 2)
        End If
        Config_Save("maxBackups", CFG_CB_Backup.Text, "", False, False)
        Config_Save("seriesLanguage", TVDB_Language, "", False, False)
        Config_Save("clipboardEpisodesMask", CFG_TB_Mask.Text.Trim, "", False, False)
        ' Index 0 is stored as the word "SPACE"; on load it is not "_" or ".", so it maps back to
        ' index 0.
        If CFG_CB_Separator.SelectedIndex = 0 Then
            Config_Save("clipboardEpisodesMaskSeparator", "SPACE", "", False, False)
        ElseIf CFG_CB_Separator.SelectedIndex = 1 Then
            Config_Save("clipboardEpisodesMaskSeparator", "_", "", False, False)
        Else
            Config_Save("clipboardEpisodesMaskSeparator", ".", "", False, False)
        End If
        ' When backups are disabled, both keys become "N". Otherwise, if both boxes are checked,
        ' the weekly block runs last and wins (backupDB "N", backupDBweek "Y"). If neither box is
        ' checked, nothing is written and the stored values remain.
        If CFG_CK_Backup_Disabled.Checked Then
            Config_Save("backupDB", "N", "", False, False)
            Config_Save("backupDBweek", "N", "", False, False)
        Else
            If CFG_CK_Backup_Startup.Checked Then
                Config_Save("backupDB", "Y", "", False, False)
                Config_Save("backupDBweek", "N", "", False, False)
            End If
            If CFG_CK_Backup_Week.Checked Then
                Config_Save("backupDBweek", "Y", "", False, False)
                Config_Save("backupDB", "N", "", False, False)
            End If
        End If
        ' Form_Main.Rotate_Fanart_Images receives the inverse of the checkbox state.
        If CFG_CK_RandomFanart.Checked Then
            Config_Save("randomFanart", "Y", "", False, False)
            Form_Main.Rotate_Fanart_Images(False)
        Else
            Config_Save("randomFanart", "N", "", False, False)
            Form_Main.Rotate_Fanart_Images(True)
        End If
        If CFG_CK_showDBsize.Checked Then
            Config_Save("showDBsize", "Y", "", False, False)
        Else
            Config_Save("showDBsize", "N", "", False, False)
        End If
        If CFG_CK_AutoUpdate.Checked Then
            Config_Save("autoUpdateSeries", "Y", "", False, False)
        Else
            Config_Save("autoUpdateSeries", "N", "", False, False)
        End If
        If CFG_CK_AutoProxy.Checked Then
            Config_Save("autoEnableProxy", "Y", "", False, False)
        Else
            Config_Save("autoEnableProxy", "N", "", False, False)
        End If
        If CFG_CK_Proxy.Checked Then
            Config_Save("proxy", "Y", "", False, False)
        Else
            Config_Save("proxy", "N", "", False, False)
        End If
        ' An empty field is saved as an empty value with the fourth Config_Save argument set to
        ' True; a non-empty one is encrypted and saved with False. The same pattern applies to
        ' address and port below.
        If CFG_TB_Proxy_User.Text <> "" Then
            Config_Save("proxyUser", my_Encrypt(CFG_TB_Proxy_User.Text, Nothing), "", False, False)
        Else
            Config_Save("proxyUser", "", "", True, False)
        End If
        If CFG_TB_Proxy_Password.Text <> "" Then
            Config_Save("proxyPassword", my_Encrypt(CFG_TB_Proxy_Password.Text, Nothing), "", False, False)
        Else
            Config_Save("proxyPassword", "", "", True, False)
        End If
        If CFG_TB_Proxy.Text <> "" Then
            Config_Save("proxyAddress", CFG_TB_Proxy.Text, "", False, False)
        Else
            Config_Save("proxyAddress", "", "", True, False)
        End If
        If CFG_TB_Proxy_Port.Text <> "" Then
            Config_Save("proxyPort", CFG_TB_Proxy_Port.Text, "", False, False)
        Else
            Config_Save("proxyPort", "", "", True, False)
        End If
        ' The title is rebuilt only when the showDBsize choice differs from the load-time
        ' snapshot, with a wait cursor during the call.
        If PRV_CK_DBsize <> CFG_CK_showDBsize.Checked Then
            Me.Cursor = Cursors.WaitCursor
            Form_Main.set_FormTitle()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Disposes without writing anything, so edits made since the last save or proxy verification
    ''' are dropped.
    ''' </summary>
    Private Sub CFG_PB_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFG_Label_Cancel.Click, CFG_PB_Cancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Only editability and colour change; the field contents are kept and still saved whatever the
    ''' proxy checkbox says.
    ''' </summary>
    Private Sub CFGTB_Disable(ByVal my_Readonly As Boolean)
        CFG_TB_Proxy.ReadOnly = my_Readonly
        CFG_TB_Proxy_Port.ReadOnly = my_Readonly
        CFG_TB_Proxy_User.ReadOnly = my_Readonly
        CFG_TB_Proxy_Password.ReadOnly = my_Readonly
        If my_Readonly Then
            CFG_TB_Proxy.BackColor = Color.DarkGray
            CFG_TB_Proxy_Port.BackColor = Color.DarkGray
            CFG_TB_Proxy_User.BackColor = Color.DarkGray
            CFG_TB_Proxy_Password.BackColor = Color.DarkGray
        Else
            CFG_TB_Proxy.BackColor = Color.White
            CFG_TB_Proxy_Port.BackColor = Color.White
            CFG_TB_Proxy_User.BackColor = Color.White
            CFG_TB_Proxy_Password.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Keeps the editability of the proxy fields in step with the checkbox.
    ''' </summary>
    Private Sub CFG_CK_Proxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CFG_CK_Proxy.CheckedChanged
        If CFG_CK_Proxy.Checked Then CFGTB_Disable(False) Else CFGTB_Disable(True)
    End Sub

#End Region

#Region "Proxy"

    ''' <summary>
    ''' Settings are saved and the proxy reapplied first, so the test request uses what is on
    ''' screen. A Nothing result from WEB_Get counts as failure. The button is disabled while
    ''' DoEvents runs, so a second click cannot start a nested test.
    ''' </summary>
    Private Sub Button_VerifyProxy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_VerifyProxy.Click
        FRM_Config_Save()
        init_Proxy()
        Button_VerifyProxy.Text = "Testing proxy..."
        Button_VerifyProxy.Enabled = False
        Application.DoEvents()
        Dim my_Test As String = "http://www.google.com"
        If WEB_Get(my_Test, False, False, False, False, False, False, "") Is Nothing Then
            MessageBox.Show("Proxy test failed!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Proxy test successful!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Button_VerifyProxy.Text = "Verify proxy settings"
        Button_VerifyProxy.Enabled = True
    End Sub

    ''' <summary>
    ''' The button is disabled and relabelled during WEB_CheckUpdate, and DoEvents repaints it
    ''' before the blocking call.
    ''' </summary>
    Private Sub Button_CFG_CK_Updates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_CFG_CK_Updates.Click
        Button_CFG_CK_Updates.Enabled = False
        Button_CFG_CK_Updates.Text = "Checking..."
        Application.DoEvents()
        WEB_CheckUpdate(False, Nothing)
        Button_CFG_CK_Updates.Text = "Check now"
        Button_CFG_CK_Updates.Enabled = True
    End Sub

#End Region

#Region "Episodes mask"

    ''' <summary>
    ''' Replaces the other two separators in the mask with the chosen one. For example, with index
    ''' 1, "&lt;%season&gt;x&lt;%episode&gt; &lt;%series&gt; - &lt;%episodetitle&gt;" becomes
    ''' "&lt;%season&gt;x&lt;%episode&gt;_&lt;%series&gt;_-_&lt;%episodetitle&gt;".
    ''' </summary>
    Private Sub CB_Separator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFG_CB_Separator.SelectedIndexChanged
        If CFG_CB_Separator.SelectedIndex = 0 Then
            CFG_TB_Mask.Text = CFG_TB_Mask.Text.Replace("_", " ").Replace(".", " ")
        ElseIf CFG_CB_Separator.SelectedIndex = 1 Then
            CFG_TB_Mask.Text = CFG_TB_Mask.Text.Replace(" ", "_").Replace(".", "_")
        ElseIf CFG_CB_Separator.SelectedIndex = 2 Then
            CFG_TB_Mask.Text = CFG_TB_Mask.Text.Replace("_", ".").Replace(" ", ".")
        End If
    End Sub

    ''' <summary>
    ''' Lists the placeholders that the mask may contain.
    ''' </summary>
    Private Sub Button_Mask_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Mask_Help.Click
        MessageBox.Show("<%series> - series name" & vbCrLf & _
                        "<%season> - season number" & vbCrLf & _
                        "<%episode> - episode number" & vbCrLf & _
                        "<%episodetitle> - episode title", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Only the mask text is reset; the separator selection is left as it is.
    ''' </summary>
    Private Sub Button_Mask_Default_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Mask_Default.Click
        CFG_TB_Mask.Text = "<%season>x<%episode> <%series> - <%episodetitle>"
    End Sub

#End Region

End Class
