' Searches the bloopers list for a typed phrase and plays a chosen blooper video in the embedded
' browser. The search handler trims the query and skips a query identical to the last one.
' Otherwise it clears old highlights, paints each matching item gold, records the first match in
' FILTER_Bloopers_Pos and scrolls to it. Pressing Enter in the search box runs the same handler.
' The picture boxes and list selection changes share one handler, which reads a video id from a
' tag and writes an embed page into the browser.
Partial Public Class Form_TvDB
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

#Region "Filters"

    '#### Filter bloopers
    ''' <summary>
    ''' -1 means no match yet. Only the first match's index is kept, for scrolling.
    ''' </summary>
    Dim FILTER_Bloopers_Pos As Integer

#End Region

#End Region

#Region "Filter"

#Region "Filter bloopers"

    Private Sub PB_Bloopers_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Bloopers_Search.Click

        Try

            If PRG_Loading = True Then : show_LoadingMsg() : Exit Sub : End If
            ' Repeating the same query returns here, so existing highlights stay and no warning
            ' reappears; the stored query is the trimmed text.
            If FILTER_Bloopers_Last = TB_Bloopers_Search.Text Then : Exit Sub : End If
            Call remove_ListView_Highlight(ListView_Bloopers)

            Dim RESULT As Boolean
            Dim COUNTER As Integer

            TB_Bloopers_Search.Text = TB_Bloopers_Search.Text.Trim
            FILTER_Bloopers_Highlight = False : FILTER_Bloopers_Pos = -1 : FILTER_Bloopers_Last = TB_Bloopers_Search.Text

            RESULT = False

            If ListView_Bloopers.Items.Count > 0 And Not FILTER_Bloopers_Last = "" Then

                For COUNTER = 0 To ListView_Bloopers.Items.Count - 1

                    ' Uppercasing both sides makes the match case-insensitive; InStr is 1-based
                    ' and returns 0 when the phrase is absent.
                    If InStr(ListView_Bloopers.Items(COUNTER).Text.ToUpper, FILTER_Bloopers_Last.ToUpper) > 0 Then
                        If FILTER_Bloopers_Pos = -1 Then : FILTER_Bloopers_Pos = COUNTER : End If
                        ListView_Bloopers.Items(COUNTER).BackColor = Color.Gold
                        RESULT = True
                    End If

                Next

            End If

            If RESULT = True Then

                Try
                    ' Scrolling to the top first makes the next call land the target near the
                    ' bottom. With 30 items and a first match at 10, item 15 is shown, which keeps
                    ' the match in view with later items below it. A match at 27 gives 32, which
                    ' is past the end, so item 27 itself is shown.
                    ListView_Bloopers.Items(0).EnsureVisible()
                    If FILTER_Bloopers_Pos + 5 < ListView_Bloopers.Items.Count Then
                        ListView_Bloopers.Items(FILTER_Bloopers_Pos + 5).EnsureVisible()
                    Else
                        ListView_Bloopers.Items(FILTER_Bloopers_Pos).EnsureVisible()
                    End If
                Catch ex As Exception

                End Try

            End If

            ' An empty query only clears the highlights, with no warning.
            If RESULT = False And Not FILTER_Bloopers_Last = "" Then
                MessageBox.Show("Video not found!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

        Catch ex As Exception
            Update_LOG("ERROR [PB_Bloopers_Search_Click] [" & ex.Message & "]", False)
        End Try

    End Sub
    Private Sub TB_Bloopers_Search_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Bloopers_Search.KeyUp

        If e.KeyCode = Keys.Enter Then : Call PB_Bloopers_Search_Click(Nothing, Nothing) : End If

    End Sub

#End Region

#End Region

    Private Sub PB_Bloopers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Bloopers_1.Click, PB_Bloopers_2.Click, PB_Bloopers_3.Click, PB_Bloopers_4.Click, PB_Bloopers_5.Click, PB_Bloopers_6.Click, ListView_Bloopers.SelectedIndexChanged

        Try

            Dim FILM_ID As String = ""
            ' Only a ListView sender has SelectedItems; for a picture box, or a list whose
            ' selection was just emptied, this throws and the code falls back to the sender's own
            ' Tag.
            Try : FILM_ID = sender.selecteditems(0).tag : Catch ex As Exception : FILM_ID = "" : End Try

            If FILM_ID = "" Then
                Try : FILM_ID = sender.tag : Catch ex As Exception : FILM_ID = "" : End Try
            End If

            If Not FILM_ID = "" Then
                Update_Status("Loading video, please wait...")
                ' The id is appended to the embed URL inside a fixed 427x250 iframe with zero body
                ' margin.
                Me.WebBrowser_Bloopers.DocumentText = "<body style='margin: 0px 0px 0px 0px;'><iframe width=""427"" height=""250"" src=""http://www.youtube.com/embed/" & FILM_ID & """ frameborder=""0"" allowfullscreen></iframe></body>"
                Update_Status("")
            End If

        Catch ex As Exception
            Update_LOG("ERROR [PB_Bloopers_Click] [" & ex.Message & "]", False)
            Update_Status("")
        End Try

    End Sub

End Class
