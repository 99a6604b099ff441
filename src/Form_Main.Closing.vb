' Handles the main window's closing: it refuses or warns while the database is still loading or
' saving. Otherwise, for a user with admin rights, it writes the expanded state of the first three
' tree levels to TreeState.xml and stores the window size and position through Config_Save. It
' reads the shared flags PRG_Loading, PRV_DB_Saving, PRG_AdminRights, PRG_NetbookMode and
' FILTER_Text. On every path that lets the window close it sets PRG_Exit. The loading message
' helper gives a separate warning for when the database is still being prepared.
Imports System.IO

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Functions|Sub"

    ''' <summary>
    ''' Shows a modal warning with only an OK button and changes no state; it returns once the user
    ''' dismisses it.
    ''' </summary>
    Public Sub show_Loading_Msg()
        MessageBox.Show("The software is initializing and loading the database!" & vbNewLine & vbNewLine & "Please wait until all the operations are done!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' The loading check runs first and the saving check second, and each returns early, so nothing
    ''' further down is written while either flag is set.
    ''' </summary>
    Private Sub Form_Main_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        If PRG_Loading = True Then
            ' Answering No keeps the window open. Answering Yes closes it
            ' without saving the tree state or the window settings below.
            If MessageBox.Show("The software is initializing the database, are you sure you want to exit? This may cause some errors.", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                e.Cancel = True
            Else
                PRG_Exit = True                 'the loading ends the program when it returns
            End If
            Exit Sub
        End If

        If PRV_DB_Saving = True Then
            ' The close is cancelled whichever button is pressed, since the answer is not read.
            MessageBox.Show("The software is saving the database, please wait until this operation is done!", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If

        ' Users without admin rights skip the tree and window saving and go straight to setting
        ' PRG_Exit.
        If PRG_AdminRights = True Then
            Try

                ' -----------------------------------------------------------------------------------------------------------------------------------------------
                ' SAVE LIST STATE
                ' -----------------------------------------------------------------------------------------------------------------------------------------------
                If Me.TreeView_TV.Nodes.Count > 0 And FILTER_Text = "" Then
                    Show_Wait_Panel("Saving data...")
                    ' Lets the wait panel paint before the file writing holds the UI thread.
                    Application.DoEvents()

                    Dim Index As Integer
                    Dim Index_Series As Integer
                    Dim Index_Series_Season As Integer
                    Dim xExpanded As String

                    xExpanded = ""

                    If File.Exists(TVDB_PATH & "TreeState.xml") = True Then
                        File.Delete(TVDB_PATH & "TreeState.xml")
                    End If

                    Dim xml_writer As New StreamWriter(TVDB_PATH & "TreeState.xml", False)

                    xml_writer.WriteLine("<xml>")

                    'category
                    For Index = 0 To Me.TreeView_TV.Nodes.Count - 1
                        ' Each top-level node is written with its Name and a 1 or 0 flag for
                        ' whether it is expanded.
                        xml_writer.WriteLine(vbTab & "<category>")
                        xml_writer.WriteLine(vbTab & vbTab & "<name>" & Me.TreeView_TV.Nodes(Index).Name & "</name>")
                        If Me.TreeView_TV.Nodes(Index).IsExpanded = True Then
                            xExpanded = "1"
                        Else
                            xExpanded = "0"
                        End If
                        xml_writer.WriteLine(vbTab & vbTab & "<expanded>" & xExpanded & "</expanded>")
                        xml_writer.WriteLine(vbTab & "</category>")
                    Next

                    ' A second pass writes series and their child nodes as one flat list of series
                    ' elements keyed by node Tag, while categories above are keyed by Name. For
                    ' example, two categories where the first holds one series with two children
                    ' give two category elements, then three series elements in tree order: the
                    ' series, then its two children. Nodes deeper than the third level are not
                    ' written.
                    For Index = 0 To Me.TreeView_TV.Nodes.Count - 1
                        If Me.TreeView_TV.Nodes(Index).Nodes.Count > 0 Then
                            For Index_Series = 0 To Me.TreeView_TV.Nodes(Index).Nodes.Count - 1
                                'series
                                xml_writer.WriteLine(vbTab & "<series>")
                                xml_writer.WriteLine(vbTab & vbTab & "<id>" & Me.TreeView_TV.Nodes(Index).Nodes(Index_Series).Tag & "</id>")
                                If Me.TreeView_TV.Nodes(Index).Nodes(Index_Series).IsExpanded = True Then
                                    xExpanded = "1"
                                Else
                                    xExpanded = "0"
                                End If
                                xml_writer.WriteLine(vbTab & vbTab & "<expanded>" & xExpanded & "</expanded>")
                                xml_writer.WriteLine(vbTab & "</series>")
                                If Me.TreeView_TV.Nodes(Index).Nodes(Index_Series).Nodes.Count > 0 Then
                                    For Index_Series_Season = 0 To Me.TreeView_TV.Nodes(Index).Nodes(Index_Series).Nodes.Count - 1
                                        'series
                                        xml_writer.WriteLine(vbTab & "<series>")
                                        xml_writer.WriteLine(vbTab & vbTab & "<id>" & Me.TreeView_TV.Nodes(Index).Nodes(Index_Series).Nodes(Index_Series_Season).Tag & "</id>")
                                        If Me.TreeView_TV.Nodes(Index).Nodes(Index_Series).Nodes(Index_Series_Season).IsExpanded = True Then
                                            xExpanded = "1"
                                        Else
                                            xExpanded = "0"
                                        End If
                                        xml_writer.WriteLine(vbTab & vbTab & "<expanded>" & xExpanded & "</expanded>")
                                        xml_writer.WriteLine(vbTab & "</series>")
                                    Next
                                End If
                            Next
                        End If
                    Next

                    xml_writer.WriteLine("</xml>")
                    ' Closing the writer flushes the buffered lines to the file.
                    xml_writer.Close()
                    Show_Wait_Panel("Closing...")
                End If

            Catch ex As Exception
                ' Any failure while writing is logged and closing continues, so the window
                ' settings below are still saved.
                Update_LOG("ERROR [saveTreeState] [" & ex.Message & "]", True, "", False)
            End Try

            ' In netbook mode only the position is stored, and the saved width and height are not
            ' updated.
            If PRG_NetbookMode = False Then
                Config_Save("formW", CStr(Size.Width), "", False, False)
                Config_Save("formH", CStr(Size.Height), "", False, False)
            End If
            Config_Save("formX", CStr(Location.X), "", False, False)
            Config_Save("formY", CStr(Location.Y), "", False, False)

        End If
        PRG_Exit = True                         'long loops still running stop

    End Sub

#End Region

End Class
