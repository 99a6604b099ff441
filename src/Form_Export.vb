''' <summary>
''' Exports the series database shown in the main form's tree to one text, CSV or XML file chosen by
''' the user. Button_Export_Click checks the input, opens the writer and writes any format header.
''' It then walks the top-level tree nodes as categories and their child nodes as series, passing
''' each child's Tag to export_Series. export_Series reads that series' XML database and returns a
''' formatted block of episode text; a returned "?" means failure and stops both loops. The chosen
''' path and format are saved with Config_Save, and the Load handler restores them the next time the
''' form opens.
''' </summary>
Public Class Form_Export

    Private Sub Form_Export_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim myTempFormat As String

        'LOAD PREVIOUS SET
        myTempFormat = Config_Read("exportFormat", "", False).ToUpper
        If myTempFormat = "CSV" Then
            RadioButton_CSV.Checked = True
        ElseIf myTempFormat = "XML" Then
            RadioButton_XML.Checked = True
        Else
            RadioButton_TXT.Checked = True
        End If
        TB_File.Text = Config_Read("exportFile", "", False)

    End Sub

    Private Sub RadioButton_EXT_MouseClick(sender As System.Object, e As System.EventArgs) Handles RadioButton_TXT.MouseClick, RadioButton_CSV.MouseClick, RadioButton_XML.MouseClick

    End Sub

    Private Sub Button_Export_Click(sender As System.Object, e As System.EventArgs) Handles Button_Export.Click
        Dim myFileWriter As System.IO.StreamWriter = Nothing
        Dim myCategoryName, myFileToExport, myFileFormat As String
        Dim I, K As Integer
        Dim myLastCategory, myText, mySeriesText As String

        Try

            ' Top-level nodes are categories, and their child nodes are series whose Tag is used
            ' as the series ID.
            If Form_Main.TreeView_TV.Nodes.Count = 0 Then
                MessageBox.Show("Nothing to export: the database is empty!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            TB_File.Text = TB_File.Text.Trim
            If TB_File.Text = "" Then
                MessageBox.Show("Select a file!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If System.IO.File.Exists(TB_File.Text) Then
                ' Answering No leaves the existing file untouched. Yes lets the writer below
                ' replace its whole content.
                If MessageBox.Show("The file " & System.IO.Path.GetFileName(TB_File.Text) & " already exists. Overwrite?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            Form_Main.Show_Wait_Panel("Exporting data")

            'Create new file
            myFileToExport = TB_File.Text
            myFileFormat = ""

            myCategoryName = ""
            myLastCategory = ""

            ' Append is False, so the file is truncated. The StreamWriter default encoding is
            ' UTF-8, which matches the declaration written for XML.
            myFileWriter = New System.IO.StreamWriter(myFileToExport, False)

            myText = ""

            If RadioButton_TXT.Checked = True Then
                myFileFormat = "txt"
            ElseIf RadioButton_CSV.Checked = True Then
                myFileFormat = "csv"
                ' The six quoted column names match, in order, the fields that export_Series
                ' writes for each CSV row.
                myFileWriter.WriteLine("""Category"",""Series"",""Season"",""Episode"",""Title"",""Overview""")
            ElseIf RadioButton_XML.Checked = True Then
                myFileFormat = "xml"
                ' The root element opened here is closed after the loops. It is still closed even
                ' when an export failure ends the loops early.
                myFileWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<" & "tvdbdata" & ">")
            End If

            'Save the chosen file and format
            Config_Save("exportFile", TB_File.Text, "", False, False)
            ' Both settings are saved before any data is written, so a failed export still keeps
            ' the user's choice for the Load handler.
            Config_Save("exportFormat", myFileFormat, "", False, False)

            ' Application.DoEvents lets clicks through during the loops. Disabling both buttons
            ' stops a second export from reopening the same file, and stops the form closing while
            ' the writer is open.
            Button_Export.Enabled = False
            Button_Close.Enabled = False
            Button_Export.Text = "Exporting..."

            For I = 0 To (Form_Main.TreeView_TV.Nodes.Count - 1)
                myCategoryName = Form_Main.TreeView_TV.Nodes(I).Text

                ' The banner is written only when the category text differs from the previous one.
                ' Two adjacent top-level nodes with the same text therefore share one header.
                If myFileFormat = "txt" And myLastCategory <> myCategoryName Then
                    myLastCategory = myCategoryName
                    myText = StrDup(80, "=") & vbCrLf
                    If myCategoryName.Length < 78 Then
                        ' This centres the name in 80 columns, and CInt rounds halves to even. A
                        ' 10-character name gets 35 spaces, while an 11-character name gets 69/2 =
                        ' 34.5, which rounds to 34. Names of 78 characters or more get no indent.
                        myText &= Space(CInt((80 - myCategoryName.Length) / 2))
                    End If
                    myText &= myCategoryName & vbCrLf & StrDup(80, "=") & vbCrLf
                    myFileWriter.WriteLine(myText)

                End If

                For K = 0 To (Form_Main.TreeView_TV.Nodes(I).Nodes.Count - 1)
                    mySeriesText = export_Series(CStr(Form_Main.TreeView_TV.Nodes(I).Nodes(K).Tag), myCategoryName, myFileFormat)
                    ' "?" is the failure sentinel from export_Series, which has already shown or
                    ' logged the error. The loop stops here without writing it.
                    If mySeriesText = "?" Then
                        Exit For
                    End If

                    myFileWriter.Write(mySeriesText)

                Next K
                ' A category with no children leaves mySeriesText at its previous value. Repeating
                ' the check here is what carries a failure out of the outer loop.
                If mySeriesText = "?" Then
                    Exit For
                End If

                Application.DoEvents()
            Next

            If myFileFormat = "xml" Then
                myFileWriter.WriteLine("</" & "tvdbdata" & ">")
            End If

            ' After the failure sentinel the user has already been told of the error.
            If mySeriesText <> "?" Then MessageBox.Show("Database exported!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' After logging, the Finally block below still runs, so the writer is closed and the
            ' buttons are restored.
            Update_LOG("ERROR [Button_Export_Click] [" & ex.Message & "]", True, "", False)
            Exit Sub
        Finally
            ' Close errors are swallowed here so that the interface reset after it always runs.
            Try
                If myFileWriter IsNot Nothing Then
                    myFileWriter.Close()
                End If
            Catch ex As Exception
            End Try

            Form_Main.Show_Wait_Panel("")

            Button_Export.Text = "Export"
            Button_Export.Enabled = True
            Button_Close.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Builds the output for one series from the file TVDB_PATH_Series &amp; my_ID &amp; ".xml".
    ''' The series name comes from the first Series record, and each matching Episode record becomes
    ''' one line, row or data element in my_Format. Returns "?" when the file is missing or any step
    ''' throws.
    ''' </summary>
    Private Function export_Series(my_ID As String, my_Category As String, my_Format As String) As String
        Dim myOutput As String
        Dim myIndex As Integer
        Dim mySeriesName, mySeasonNumber As String
        Dim myOverview As String
        Dim Data_XML As Class_XMLDB
        Dim c_Space As String

        Try
            myOutput = ""
            myOverview = ""
            c_Space = Space(4)
            mySeriesName = ""
            mySeasonNumber = ""

            'CHECK FILE DB
            If Not System.IO.File.Exists(TVDB_PATH_Series & my_ID & ".xml") Then
                MessageBox.Show("Error cannot export: db " & my_ID & ".xml not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "?"
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'GET SERIES NAME
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Data_XML = New Class_XMLDB(TVDB_PATH_Series & my_ID & ".xml")
            Data_XML.DB_Open("Series", "")
            ' Only the first Series record is read, so an empty Series table throws and is caught
            ' below, returning "?".
            mySeriesName = Read_DSItem(Data_XML.RS_Data(0)("SeriesName"), "")

            'Order/Load data
            Data_XML.DB_Open("Episode", "")
            Data_XML.RS_Search("seriesid='" & my_ID & "'")
            If my_Format = "txt" Then
                myOutput = mySeriesName & vbCrLf & vbCrLf
            End If

            If Not Data_XML.RS_SearchResult Is Nothing Then

                For myIndex = 0 To Data_XML.RS_SearchResult.Length - 1

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    'SEASON NUMBER
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If mySeasonNumber <> Read_DSItem(Data_XML.RS_SearchResult(myIndex)("SeasonNumber"), "") Then
                        mySeasonNumber = Read_DSItem(Data_XML.RS_SearchResult(myIndex)("SeasonNumber"), "")
                        If my_Format = "txt" Then
                            myOutput &= c_Space & "Season " & mySeasonNumber & vbCrLf
                        End If
                    End If

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    'OVERVIEW
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    myOverview = Read_DSItem(Data_XML.RS_SearchResult(myIndex)("Overview"), "").Replace(vbCrLf, " ")

                    'write differently to export on different format
                    If my_Format = "txt" Then
                        ' Padding with three spaces and taking the right three characters
                        ' right-aligns the episode number. "7" becomes "  7" and "12" becomes "
                        ' 12", while "1234" is cut to "234".
                        myOutput &= c_Space & c_Space & Strings.Right("   " & Read_DSItem(Data_XML.RS_SearchResult(myIndex)("EpisodeNumber"), ""), 3) & " - " & Read_DSItem(Data_XML.RS_SearchResult(myIndex)("EpisodeName"), "") & vbCrLf
                        If myOverview = "" Then
                            myOutput &= vbCrLf
                        Else
                            myOutput &= c_Space & c_Space & "      " & myOverview & vbCrLf & vbCrLf
                        End If
                    ElseIf my_Format = "csv" Then
                        ' The fields follow the header column order: category, series, season,
                        ' episode, title, overview.
                        myOutput &= Parse_ExportCSV(my_Category) & "," & Parse_ExportCSV(mySeriesName) & "," & Parse_ExportCSV(mySeasonNumber) & "," & Parse_ExportCSV(Read_DSItem(Data_XML.RS_SearchResult(myIndex)("EpisodeNumber"), "")) & "," & Parse_ExportCSV(Read_DSItem(Data_XML.RS_SearchResult(myIndex)("EpisodeName"), "")) & "," & Parse_ExportCSV(myOverview) & vbCrLf

                    ElseIf my_Format = "xml" Then
                        myOutput &= "<" & "data" & ">" & vbCrLf & _
                                "  <" & "category" & ">" & Parse_DBDataOUT(my_Category) & "<" & "/category" & ">" & vbCrLf & _
                                "  <" & "series" & ">" & Parse_DBDataOUT(mySeriesName) & "<" & "/series" & ">" & vbCrLf & _
                                "  <" & "season" & ">" & Parse_DBDataOUT(mySeasonNumber) & "<" & "/season" & ">" & vbCrLf & _
                                "  <" & "episode" & ">" & Parse_DBDataOUT(Read_DSItem(Data_XML.RS_SearchResult(myIndex)("EpisodeNumber"), "")) & "<" & "/episode" & ">" & vbCrLf & _
                                "  <" & "episodetitle" & ">" & Parse_DBDataOUT(Read_DSItem(Data_XML.RS_SearchResult(myIndex)("EpisodeName"), "")) & "<" & "/episodetitle" & ">" & vbCrLf & _
                                "  <" & "episodeoverview" & ">" & Parse_DBDataOUT(myOverview) & "<" & "/episodeoverview" & ">" & vbCrLf & _
                                "<" & "/" & "data" & ">" & vbCrLf

                    End If
                    ' This keeps the window responsive during long series. It is the reason the
                    ' caller disables its buttons.
                    Application.DoEvents()
                Next

            Else
                If my_Format = "txt" Then
                    myOutput &= c_Space & c_Space & "No episodes availables" & vbCrLf
                ElseIf my_Format = "csv" Then
                    ' For CSV, myOutput is still empty here, so assigning instead of appending
                    ' loses nothing. The season and episode columns get "-" as placeholders.
                    myOutput = Parse_ExportCSV(my_Category) & "," & Parse_ExportCSV(mySeriesName) & ",""-"",""-"",""No episodes availables"",""""" & vbCrLf
                ElseIf my_Format = "xml" Then
                    myOutput &= "<" & "data" & ">" & vbCrLf & _
                                "  <" & "category" & ">" & Parse_DBDataOUT(my_Category) & "<" & "/category" & ">" & vbCrLf & _
                                "  <" & "series" & ">" & Parse_DBDataOUT(mySeriesName) & "<" & "/series" & ">" & vbCrLf & _
                                "  <" & "season" & ">" & Parse_DBDataOUT(mySeasonNumber) & "<" & "/season" & ">" & vbCrLf & _
                                "  <" & "episode" & ">" & "<" & "/episode" & ">" & vbCrLf & _
                                "  <" & "episodetitle" & ">No episodes availables<" & "/episodetitle" & ">" & vbCrLf & _
                                "  <" & "episodeoverview" & ">" & "<" & "/episodeoverview" & ">" & vbCrLf & _
                                "<" & "/" & "data" & ">" & vbCrLf
                End If
            End If

            If my_Format = "txt" Then
                ' In text format, a dashed 80-column rule and two blank lines follow every series,
                ' including one with no episodes.
                myOutput &= StrDup(80, "-") & vbCrLf & vbCrLf & vbCrLf
            End If
            Return myOutput
        Catch ex As Exception
            Update_LOG("ERROR [export_Series] [" & ex.Message & "]", True, "", False)
            Return "?"
        End Try

    End Function

    Private Sub Button_Close_Click(sender As System.Object, e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub

    Private Sub Button_Select_Click(sender As System.Object, e As System.EventArgs) Handles Button_Select.Click
        ' When a path is already set, the dialog opens on that file and its folder. An empty box
        ' keeps the dialog's own defaults.
        If TB_File.Text <> "" Then
            SaveFileDialog_EXP.FileName = TB_File.Text
            SaveFileDialog_EXP.InitialDirectory = System.IO.Path.GetDirectoryName(TB_File.Text)
        End If

        ' The filter follows the selected format. Choosing another format later does not change a
        ' path that has already been picked.
        If RadioButton_TXT.Checked = True Then
            SaveFileDialog_EXP.Filter = "Text (*.txt)|*.txt"
        ElseIf RadioButton_CSV.Checked = True Then
            SaveFileDialog_EXP.Filter = "CSV (*.csv)|*.csv"
        ElseIf RadioButton_XML.Checked = True Then
            SaveFileDialog_EXP.Filter = "XML (*.xml)|*.xml"
        End If

        If SaveFileDialog_EXP.ShowDialog = Windows.Forms.DialogResult.OK Then
            TB_File.Text = SaveFileDialog_EXP.FileName
        End If
    End Sub

    ''' <summary>
    ''' Wraps the text in double quotes for one CSV field. Embedded double quotes become single
    ''' quotes instead of being doubled, so He said "hi" becomes "He said 'hi'". Line breaks become
    ''' spaces so the row does not split.
    ''' </summary>
    Private Function Parse_ExportCSV(my_Text As String) As String
        my_Text = my_Text.Replace("""", "'").Replace(vbCrLf, " ")
        Return """" & my_Text & """"
    End Function

End Class
