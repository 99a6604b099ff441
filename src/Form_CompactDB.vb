''' <summary>
''' Lets the user shrink the program's data. Clicking Compact can first run Form_Main's orphan
''' removal. It then deletes every .jpg file, in subfolders too, under each image folder whose
''' checkbox is ticked. While this runs, the form stays on top, both buttons are disabled and the
''' main form shows a wait panel. These settings are restored at the end. The size label is filled
''' from calculate_DBSize on load and again after compacting.
''' </summary>
Public Class Form_CompactDB

    Private Sub Button_Compact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Compact.Click
        Dim arrayfiles() As String
        Dim file As String
        Dim array_folders As New ArrayList
        Dim folder As String

        folder = ""
        Me.TopMost = True
        Me.Button_Compact.Enabled = False
        Me.Button_Close.Enabled = False
        Form_Main.Show_Wait_Panel("Compacting database")
        Me.Button_Compact.Text = "Compacting..."
        If Me.CK_Remove_Orphans.Checked Then
            Me.Label_DB_Size.Text = "Removing orphans..."
            ' Processes pending messages so the new label text is painted before the orphan
            ' removal holds the UI thread.
            Application.DoEvents()
            Form_Main.compactDB_RemoveOrphans()
        End If
        If Me.CK_Remove_Actors.Checked Then
            array_folders.Add(Module_TvDB.TVDB_PATH_Images_Actor)
        End If
        If Me.CK_Remove_Youtube.Checked Then
            array_folders.Add(Module_TvDB.TVDB_PATH_Images_Youtube)
        End If
        If Me.CK_Remove_Fanart.Checked Then
            array_folders.Add(Module_TvDB.TVDB_PATH_Images_Fanart)
        End If
        If Me.CK_Remove_Posters.Checked Then
            array_folders.Add(Module_TvDB.TVDB_PATH_Images_Poster)
        End If
        If Me.CK_Remove_Seasons.Checked Then
            array_folders.Add(Module_TvDB.TVDB_PATH_Images_Season)
        End If
        If Me.CK_Remove_IMDb.Checked Then
            array_folders.Add(Module_TvDB.TVDB_PATH_Images_IMDB)
        End If

        Me.Label_DB_Size.Text = "Removing images..."


        ' A folder that cannot be listed, such as a missing one, ends in the outer Catch and the
        ' next folder is still processed.
        For Each folder In array_folders
            Try
                arrayfiles = System.IO.Directory.GetFiles(folder, "*.jpg", System.IO.SearchOption.AllDirectories)
                For Each file In arrayfiles
                    ' A file that fails to delete is ignored, so one locked image does not stop
                    ' the rest.
                    Try
                        System.IO.File.Delete(file)
                    Catch ex As Exception
                    End Try
                    ' Pumping messages after each file keeps the window responsive during large
                    ' deletions.
                    Application.DoEvents()
                Next
            Catch ex As Exception
            End Try
        Next

        Form_Main.Show_Wait_Panel("")
        Me.Button_Close.Enabled = True
        Me.Button_Compact.Enabled = True
        Me.Button_Compact.Text = "Compact DB"
        ' Recomputes the size so the label reflects what compacting freed.
        set_LabelDB()
        Form_Main.set_FormTitle()
        Me.TopMost = False
    End Sub

    Private Sub Form_CompactDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        set_LabelDB()
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
    Private Sub set_LabelDB()
        Me.Label_DB_Size.Text = "Current database size: " & calculate_DBSize() & " MB"
    End Sub
End Class
