' Guards closing of the TV database window and, on a normal close, saves the tree's expansion
' state and the window geometry. Closing is refused or confirmed based on the global loading flag
' and the private saving flag. Otherwise the tree is walked three levels deep into an XML-style
' file under TVDB_PATH, and size and position go to Config_Save. A filtered or empty tree leaves
' any existing state file untouched.
Imports System.IO

Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While True, any close attempt is cancelled.
    ''' </summary>
    Private PRV_DB_Saving As Boolean
    ''' <summary>
    ''' Tree state is written only while this equals "".
    ''' </summary>
    Private FILTER_Text As String
    Private PRV_DB_Key As String
    Private PRV_Fanart_ID As String
    Private PRV_Fanart_CPage As Integer
    Private PRV_Fanart_TPage As Integer

    Sub show_LoadingMsg()

        MessageBox.Show("The software is initializing and loading the database!" & vbNewLine & vbNewLine & "Please wait until all the operations are done!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    ''' <summary>
    ''' If the user confirms exit during loading, the handler ends without saving tree state or
    ''' geometry, because all saving sits in the Else branch.
    ''' </summary>
    Private Sub Form_TvDB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If PRG_Loading = True Then
            If MessageBox.Show("The software is initializing the database, are you sure you want to exit? This may cause some errors.", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        Else

            If PRV_DB_Saving = True Then
                ' The Yes/No answer is ignored. The close is cancelled whichever button is
                ' pressed.
                MessageBox.Show("The software is saving the database, please wait until this operation is done!", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                e.Cancel = True
                Exit Sub
            End If

            Dim cat As Integer

            Try

                If TreeView_TV.Nodes.Count > 0 And FILTER_Text = "" Then
                    ' Hiding first and pumping pending messages removes the window from screen
                    ' before the file is written.
                    Me.Hide()
                    Application.DoEvents()

                    Dim xExpanded As String = ""

                    If File.Exists(TVDB_PATH & "TreeState.xml") = True Then
                        File.Delete(TVDB_PATH & "TreeState.xml")
                    End If

                    ' Append is False, so the file is rewritten from scratch even without the
                    ' delete above.
                    Dim treestate As New IO.StreamWriter(TVDB_PATH & "TreeState.xml", False)
                    treestate.WriteLine("<xml>")

                    ' First pass: one category element per root node, keyed by node Name, with
                    ' expanded written as 1 or 0.
                    For cat = 0 To TreeView_TV.Nodes.Count - 1

                        treestate.WriteLine(vbTab & "<category>")
                        treestate.WriteLine(vbTab & vbTab & "<name>" & TreeView_TV.Nodes(cat).Name & "</name>")
                        If TreeView_TV.Nodes(cat).IsExpanded = True Then
                            xExpanded = "1"
                        Else
                            xExpanded = "0"
                        End If
                        treestate.WriteLine(vbTab & vbTab & "<expanded>" & xExpanded & "</expanded>")
                        treestate.WriteLine(vbTab & "</category>")

                    Next

                    ' Second pass: series and their seasons are both written as series elements
                    ' keyed by Tag, flattened in tree order. For example, a series with two
                    ' seasons yields three entries, the series followed by its seasons. Levels
                    ' below seasons are not recorded.
                    For cat = 0 To TreeView_TV.Nodes.Count - 1

                        If TreeView_TV.Nodes(cat).Nodes.Count > 0 Then

                            Dim serie, season As Integer

                            For serie = 0 To TreeView_TV.Nodes(cat).Nodes.Count - 1

                                treestate.WriteLine(vbTab & "<series>")
                                treestate.WriteLine(vbTab & vbTab & "<id>" & TreeView_TV.Nodes(cat).Nodes(serie).Tag & "</id>")
                                If TreeView_TV.Nodes(cat).Nodes(serie).IsExpanded = True Then
                                    xExpanded = "1"
                                Else
                                    xExpanded = "0"
                                End If
                                treestate.WriteLine(vbTab & vbTab & "<expanded>" & xExpanded & "</expanded>")
                                treestate.WriteLine(vbTab & "</series>")

                                If TreeView_TV.Nodes(cat).Nodes(serie).Nodes.Count > 0 Then

                                    For season = 0 To TreeView_TV.Nodes(cat).Nodes(serie).Nodes.Count - 1

                                        treestate.WriteLine(vbTab & "<series>")
                                        treestate.WriteLine(vbTab & vbTab & "<id>" & TreeView_TV.Nodes(cat).Nodes(serie).Nodes(season).Tag & "</id>")
                                        If TreeView_TV.Nodes(cat).Nodes(serie).Nodes(season).IsExpanded = True Then
                                            xExpanded = "1"
                                        Else
                                            xExpanded = "0"
                                        End If
                                        treestate.WriteLine(vbTab & vbTab & "<expanded>" & xExpanded & "</expanded>")
                                        treestate.WriteLine(vbTab & "</series>")

                                    Next

                                End If

                            Next

                        End If

                    Next

                    treestate.WriteLine("</xml>")
                    treestate.Close()

                End If
            Catch ex As Exception
                ' An exception here is logged and the close continues, so geometry below is still
                ' saved.
                Update_LOG("ERROR [saveTreeState] [" & ex.Message & "]", True)
            End Try

            ' In netbook mode only the position is stored, and the saved size stays as it was.
            If PRG_NetbookMode = False Then
                Config_Save("formW", CStr(Me.Size.Width), "", False)
                Config_Save("formH", CStr(Me.Size.Height), "", False)
            End If

            Config_Save("formX", CStr(Me.Location.X), "", False)
            Config_Save("formY", CStr(Me.Location.Y), "", False)

        End If

    End Sub

End Class
