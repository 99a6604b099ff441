' Shows a paged gallery of IMDb images for one title inside Panel_IMDB_Images. Show_IMDBImages
' scrapes the title's media index pages for image URLs and caches them in a per-title XML file,
' which is rebuilt when it is missing, unreadable or more than seven days old. It then downloads
' thumbnails for one page of 20 entries, lays them out in rows and adds previous/next labels.
' Form-level fields carry state between calls: PRV_IMDB_CPage (current page), PRV_IMDB_TPage (page
' count), PRV_IMDB_LPage (last page drawn), the panel's Tag (title shown) and the busy/stop flags.
' Label_IMDB_Page_Click moves the current page within bounds and calls Show_IMDBImages again with
' PRV_IMDB_ID.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml
Imports System.IO
Imports System.Math

Imports Free_TvDB.Module_XML
Imports Free_TvDB.Module_Internet
Imports Free_TvDB.Module_MyFunctions
Imports Free_TvDB.Module_TvDB
Imports Free_TvDB.Module_GA

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "IMDb - Show Images"

    Private Sub Show_IMDBImages(ByVal my_IMDB_ID As String)
        ' Start at page 1 when no page is set yet or when the panel was showing a different title.
        If PRV_IMDB_CPage = 0 Or Panel_IMDB_Images.Tag <> my_IMDB_ID Then PRV_IMDB_CPage = 1

        ' Nothing to redraw when the same title is on screen with controls and the requested page
        ' is the one drawn last.
        If Panel_IMDB_Images.Tag = my_IMDB_ID And Panel_IMDB_Images.Controls.Count > 0 And PRV_IMDB_CPage = PRV_IMDB_LPage Then Exit Sub

        'Remove the images displayed
        While Panel_IMDB_Images.Controls.Count <> 0
            ' Always removes index 0, so the loop ends once the collection is empty.
            Panel_IMDB_Images.Controls.Remove(Panel_IMDB_Images.Controls(0))
            ' Let Windows process all the messages in the queue. --- This lets your other control now appear and fixes the Ghost Controls glitch ----
            System.Windows.Forms.Application.DoEvents()
        End While
        ' The Tag is set before the empty-ID and offline checks, but the panel is now empty, so
        ' the skip test above cannot match on the next call.
        Panel_IMDB_Images.Tag = my_IMDB_ID

        If my_IMDB_ID = "" Then
            Label_IMDB_Images.Visible = True
            Label_IMDB_Images.Text = "IMDb ID not found. Cannot download images."
            Exit Sub
        End If

        If PRG_OFFLINE_Mode = True Then
            Label_IMDB_Images.Visible = True
            Label_IMDB_Images.Text = "Working in offline mode. Cannot download images."
            Exit Sub
        End If

        ' Every exit from here on (stop, first-page failure, normal end, exception) resets these
        ' flags and hides the stop button.
        PRG_Busy = True
        Button_IMDB_Stop.Visible = True
        Button_IMDB_Stop.Enabled = True
        PRV_IMDB_Loading = True
        PRV_IMDB_Stop = False

        Try
            Dim myNext_X As Integer = 4
            Dim myRow As Integer

            Dim myPB As PictureBox
            Dim myNode As XmlNode
            Dim myNodeList As XmlNodeList

            Dim myImageURL As String
            Dim myImageURLThumb As String

            Dim myUpdateData As Boolean
            Dim myIMDb_URL As String
            Dim myXML_Images As String

            Dim myXMLNodelist2 As XmlNodeList
            Dim myXMLNode2 As XmlNode
            Dim myLastUpdate As String
            Dim myArr2() As String

            Dim myUpdate As String
            ' Builds the cache stamp as year-month-day with two-digit month and day: month 3 gives
            ' "03" and month 11 gives "011", whose right two characters are "11".
            myUpdate = Year(Now) & "-" & Strings.Right("0" & Month(Now), 2) & "-" & Strings.Right("0" & Microsoft.VisualBasic.DateAndTime.Day(Now), 2)

            myIMDb_URL = "http://www.imdb.com/title/" & my_IMDB_ID & "/mediaindex"
            myXML_Images = TVDB_PATH_Images_IMDB & "img-" & my_IMDB_ID & ".xml"
            myUpdateData = False

            ' Thumbnails for the title are stored in a folder named after its ID; Show_Image is
            ' given this folder below.
            If Not Directory.Exists(TVDB_PATH_Images_IMDB & my_IMDB_ID) Then Directory.CreateDirectory(TVDB_PATH_Images_IMDB & my_IMDB_ID)
            '================================================
            'check last update
            '================================================
            Try
                ' No cache file means the image list must be scraped.
                If Not File.Exists(myXML_Images) Then
                    myUpdateData = True
                Else
                    'Check the date
                    myXMLNodelist2 = readXMLdocument(myXML_Images, "imdbdata/info")
                    myLastUpdate = ""
                    myXMLNode2 = If(myXMLNodelist2.Count > 0, myXMLNodelist2.Item(0), Nothing)
                    myLastUpdate = readXML(myXMLNode2, "lastupdate", "", False, "")
                    If myLastUpdate = "" Then
                        myUpdateData = True
                    Else
                        myArr2 = Split(myLastUpdate, "-")
                        ' Parses the stored stamp back into a date; a malformed stamp throws and
                        ' is handled by the Catch below as a refresh.
                        Dim myDate As New Date(Convert.ToInt32(myArr2(0)), Convert.ToInt32(myArr2(1)), Convert.ToInt32(myArr2(2)))
                        ' The cache counts as stale once more than seven days have passed since
                        ' the stored date.
                        If Now > myDate.AddDays(7) Then myUpdateData = True
                    End If
                End If
            Catch ex As Exception
                ' Any failure while reading the cache is logged and forces a fresh scrape.
                Update_LOG("ERROR [Show_IMDBImages.checkDate()] [" & ex.Message & "]", False, "", False)
                myUpdateData = True
            End Try

            Dim Webpage As String = ""
            Dim myThumbList As String = ""
            Dim myIMG_URL As String = ""
            Dim myNextLink As String = ""

            Dim intPage As Integer = 1
            Dim myImages As New ArrayList

            If myUpdateData Then
                Show_Wait_Panel("Downloading images data")

                Label_IMDB_Images.Visible = True
                ' One pass per media index page. myNextLink is empty for the first request and
                ' "?page=N" for later ones.
                While True
                    ' Stopping during the scrape returns before the cache is written, so any
                    ' existing cache file is left as it was.
                    If PRV_IMDB_Stop Or PRG_Exit Then
                        Label_IMDB_Images.Visible = False
                        Show_Wait_Panel("")
                        PRG_Busy = False
                        PRV_IMDB_Loading = False
                        PRV_IMDB_Stop = False
                        Button_IMDB_Stop.Visible = False
                        Exit Sub
                    End If

                    Label_IMDB_Images.Text = "Downloading images data (page " & intPage & ") - found " & myImages.Count & " images"
                    System.Windows.Forms.Application.DoEvents()

                    ' A Nothing result is treated as a failed download.
                    Webpage = WEB_Get(myIMDb_URL & myNextLink, False, False, False, False, False, False, "")
                    If Webpage Is Nothing Then
                        Update_Status("Cannot download IMDB data - verify the log", True)
                        ' Failure on the first page aborts everything; on a later page the images
                        ' collected so far are kept and written to the cache.
                        If intPage = 1 Then
                            Label_IMDB_Images.Visible = False
                            Show_Wait_Panel("")
                            PRG_Busy = False
                            PRV_IMDB_Loading = False
                            PRV_IMDB_Stop = False
                            Button_IMDB_Stop.Visible = False
                            Exit Sub
                        Else
                            Exit While
                        End If
                    End If

                    ' Only the part from THUMB_LIST up to the first closing div is searched for
                    ' image sources. A page without it has no images.
                    If InStr(Webpage.ToUpper, "THUMB_LIST") = 0 Then Exit While
                    ' If "</div>" is not found, InStr returns 0 and Left keeps nothing, so no
                    ' image is taken from that page.
                    myThumbList = Mid(Webpage, InStr(Webpage.ToUpper, "THUMB_LIST"))
                    myThumbList = Strings.Left(myThumbList, InStr(myThumbList.ToUpper, "</DIV>"))

                    ' Each pass takes the first remaining src value and then cuts the text past
                    ' it, so the loop always advances.
                    While InStr(myThumbList.ToUpper, "SRC=""") <> 0
                        myIMG_URL = Mid(myThumbList, InStr(myThumbList.ToUpper, "SRC=""") + 5)
                        If InStr(myIMG_URL, """") = 0 Then
                            myIMG_URL = ""
                        Else
                            ' The URL is the text between the opening quote and the next quote;
                            ' with no closing quote it is discarded.
                            myIMG_URL = Strings.Left(myIMG_URL, InStr(myIMG_URL, """") - 1)
                        End If
                        ' Cuts off the size suffix. "…/abc@@._V1_SX100.jpg" keeps up to and
                        ' including "@@", giving "…/abc@@"; a single "@" is kept the same way;
                        ' "._" is cut before it; a URL with none of these is dropped. ".jpg" is
                        ' appended when the URL is stored.
                        If myIMG_URL.Contains("@@") Then
                            myIMG_URL = Strings.Left(myIMG_URL, InStr(myIMG_URL, "@@") + 1)
                        ElseIf myIMG_URL.Contains("@") Then
                            myIMG_URL = Strings.Left(myIMG_URL, InStr(myIMG_URL, "@"))
                        ElseIf myIMG_URL.Contains("._") Then
                            myIMG_URL = Strings.Left(myIMG_URL, InStr(myIMG_URL, "._") - 1)
                        Else
                            myIMG_URL = ""
                        End If

                        ' Drops the text up to just after this src=" so the next match is a later
                        ' image.
                        myThumbList = Mid(myThumbList, InStr(myThumbList.ToUpper, "SRC=""") + 5)
                        If myIMG_URL <> "" Then myImages.Add(myIMG_URL & ".jpg")
                    End While

                    ' The first paragraph after THUMB_LIST is expected to hold the paging links.
                    ' Without one there is no further page.
                    myNextLink = Mid(Webpage, InStr(Webpage.ToUpper, "THUMB_LIST"))
                    ' Missing paging paragraph means this was the last page.
                    If InStr(myNextLink.ToUpper, "<P>") = 0 Then Exit While
                    myNextLink = Mid(myNextLink, InStr(myNextLink.ToUpper, "<P>"))
                    ' Without a closing "</p>" this becomes empty, so the check below ends the
                    ' scrape.
                    myNextLink = Strings.Left(myNextLink, InStr(myNextLink.ToUpper, "</P>"))

                    intPage = intPage + 1
                    ' The counter was already increased, so the next request is built from it, for
                    ' example "?page=3" after page 2, not from the link's own href.
                    If myNextLink.ToUpper.Contains("NEXT") AndAlso myNextLink.ToUpper.Contains("A HREF=""?PAGE=") Then
                        myNextLink = "?page=" & intPage
                    Else
                        Exit While
                    End If
                End While

                ' The cache is rewritten in full with the date and every collected URL in scrape
                ' order, duplicates included.
                If File.Exists(myXML_Images) Then File.Delete(myXML_Images)

                Dim oFile As System.IO.StreamWriter
                oFile = New System.IO.StreamWriter(myXML_Images)

                Dim myImageLine As String = ""

                oFile.WriteLine("<imdbdata>")
                ' This lastupdate element is what the date check above reads on later calls.
                oFile.WriteLine("  <info><lastupdate>" & myUpdate & "</lastupdate></info>")
                oFile.WriteLine("  <images>")
                For Each myImageLine In myImages
                    oFile.WriteLine("    <image url=""" & myImageLine & """></image>")
                Next
                oFile.WriteLine("  </images>")
                oFile.WriteLine("</imdbdata>")
                oFile.Close()
            End If

            '============================================
            'SHOW IMAGES

            '============================================
            myNodeList = readXMLdocument(myXML_Images, "imdbdata")

            ' Reads the image entries under the first imdbdata node found.
            myNodeList = myNodeList.Item(0).SelectNodes("images/image")

            Dim myThumbSize As Integer = 100
            Dim myImageCount As Integer = 0
            Dim myIndex As Integer
            Dim myWidth As Integer

            Dim myIMG_PerPAge As Integer = 20
            ' Page count rounded up: 45 images gives floor(2.25) = 2, and since 2.25 is not whole
            ' the next line makes it 3; 40 images stays at 2, and 0 images gives 0.
            PRV_IMDB_TPage = Convert.ToInt32(Math.Floor(myNodeList.Count / myIMG_PerPAge))
            If myNodeList.Count / myIMG_PerPAge <> Math.Floor(myNodeList.Count / myIMG_PerPAge) Then PRV_IMDB_TPage = Convert.ToInt32(Math.Floor(myNodeList.Count / myIMG_PerPAge) + 1)

            ' Page 2 covers entries 21 to 40, counted from 1 over all image nodes.
            Dim myPAge_From As Integer = (PRV_IMDB_CPage - 1) * myIMG_PerPAge + 1
            Dim myPAge_to As Integer = PRV_IMDB_CPage * myIMG_PerPAge

            ' Title label across the top; thumbnail rows start 30 pixels lower to leave room for
            ' it.
            Dim myTitle As Label = New Label()
            ' sets the location relative to the panel
            myTitle.Location = New Point(15, 2)
            ' sets the size
            myTitle.Size = New Size(Panel_IMDB_Images.Width - 50, 26)
            myTitle.Font = New Font("Microsoft Sans Serif", 16, FontStyle.Regular, GraphicsUnit.Pixel)
            myTitle.Cursor = Cursors.Hand
            myTitle.TextAlign = ContentAlignment.TopCenter
            myTitle.Text = "IMDb images - http://www.imdb.com/title/" & my_IMDB_ID
            myTitle.Tag = "http://www.imdb.com/title/" & my_IMDB_ID
            Panel_IMDB_Images.Controls.Add(myTitle)
            AddHandler myTitle.MouseClick, AddressOf Label_IMDbURL_Click

            If myNodeList.Count > 0 Then
                ' Scrolling is off while controls are added and turned back on after the page is
                ' built.
                Panel_IMDB_Images.AutoScroll = False
                Label_IMDB_Images.Visible = True
                Show_Wait_Panel("Downloading images")

                For Each myNode In myNodeList
                    ' A stop leaves the thumbnails drawn so far and still adds the paging labels
                    ' and finishes normally.
                    If PRV_IMDB_Stop Or PRG_Exit Then Exit For
                    myIndex = myIndex + 1
                    ' myIndex counts every node, including ones with an empty url, so page ranges
                    ' follow node positions.
                    If myIndex >= myPAge_From And myIndex <= myPAge_to Then
                        myImageCount = myImageCount + 1
                        Label_IMDB_Images.Text = "Downloading images [" & Strings.Right("00" & myImageCount, 2) & "] / [" & Strings.Right("00" & myIMG_PerPAge, 2) & "] - Page " & PRV_IMDB_CPage
                        System.Windows.Forms.Application.DoEvents()

                        myImageURL = readXMLattribute(myNode, "url")
                        myImageURLThumb = ""

                        If myImageURL <> "" Then
                            'show the image
                            myPB = New PictureBox

                            myPB.BorderStyle = BorderStyle.FixedSingle
                            myPB.SizeMode = PictureBoxSizeMode.StretchImage
                            myPB.Cursor = Cursors.Hand

                            myPB.SendToBack()
                            ' The local file name is the last path segment with "@" removed, so
                            ' "…/abc@@.jpg" is saved as "abc.jpg".
                            myImageURLThumb = Mid(myImageURL, InStrRev(myImageURL, "/") + 1).Replace("@", "")

                            ' The box is placed and made clickable only when Show_Image returns
                            ' True; otherwise it is never added to the panel.
                            If Show_Image(myPB, TVDB_PATH_Images_IMDB & my_IMDB_ID, myImageURLThumb, myImageURL, PB_DWL_Posters, Nothing, True, PBAR_IMDB, True, myThumbSize, myThumbSize, True) Then

                                ' Placement uses the loaded image's own width, so row lengths
                                ' vary.
                                myWidth = myPB.Image.Width

                                ' Wraps to a new row when the next image would pass 25 pixels
                                ' short of the panel's right edge.
                                If myNext_X + myWidth > Panel_IMDB_Images.Width - 25 Then
                                    myNext_X = 4
                                    myRow += 1
                                End If

                                ' Each row is thumbnail height plus 4 pixels, shifted down 34: row
                                ' 0 at y = 34, row 2 at 2*100 + 4 + 8 + 30 = 242.
                                myPB.Location = New Point(myNext_X, (myRow * myThumbSize) + 4 + (myRow * 4) + 30)
                                myNext_X = myNext_X + (myWidth + 4)
                                Panel_IMDB_Images.Controls.Add(myPB)

                                System.Windows.Forms.Application.DoEvents()
                                AddHandler myPB.MouseClick, AddressOf PB_Images_Click
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                Next

                Dim myLabelN, myLabelP, myLabelT As Label

                myLabelP = New Label
                ' The paging labels go on the row after the last thumbnail row, using the same row
                ' formula.
                myRow += 1
                myLabelP.Text = "Previous page"
                myLabelP.Tag = "P"
                myLabelP.BorderStyle = BorderStyle.FixedSingle
                myLabelP.BackColor = Color.White
                myLabelP.ForeColor = Color.Black
                myLabelP.TextAlign = ContentAlignment.TopCenter
                myLabelP.Cursor = Cursors.Hand
                myLabelP.Size = New Size(150, 16)
                myLabelP.Location = New Point(30, (myRow * myThumbSize) + 4 + (myRow * 4) + 30)
                Panel_IMDB_Images.Controls.Add(myLabelP)
                AddHandler myLabelP.MouseClick, AddressOf Label_IMDB_Page_Click

                myLabelN = New Label
                myLabelN.Text = "Next page"
                myLabelN.Tag = "N"
                myLabelN.BorderStyle = BorderStyle.FixedSingle
                myLabelN.BackColor = Color.White
                myLabelN.ForeColor = Color.Black
                myLabelN.TextAlign = ContentAlignment.TopCenter
                myLabelN.Cursor = Cursors.Hand
                myLabelN.Size = New Size(150, 16)
                ' Previous, page counter and next sit at fixed x positions 30, 210 and 340 on that
                ' row.
                myLabelN.Location = New Point(340, (myRow * myThumbSize) + 4 + (myRow * 4) + 30)
                Panel_IMDB_Images.Controls.Add(myLabelN)
                AddHandler myLabelN.MouseClick, AddressOf Label_IMDB_Page_Click

                myLabelT = New Label
                myLabelT.Text = "Page [" & PRV_IMDB_CPage & "] / [" & PRV_IMDB_TPage & "]"
                myLabelT.BorderStyle = BorderStyle.FixedSingle
                myLabelT.BackColor = Color.White
                myLabelT.ForeColor = Color.Black
                myLabelT.TextAlign = ContentAlignment.TopCenter
                myLabelT.Size = New Size(100, 16)
                myLabelT.Location = New Point(210, (myRow * myThumbSize) + 4 + (myRow * 4) + 30)
                Panel_IMDB_Images.Controls.Add(myLabelT)

                Panel_IMDB_Images.AutoScroll = True
                Panel_IMDB_Images.Refresh()

                Label_IMDB_Images.Visible = False
            Else
                Label_IMDB_Images.Visible = True
                Label_IMDB_Images.Text = "No images found on IMDb"
            End If
            ' Records the drawn page so a repeat call for the same page and title is skipped.
            PRV_IMDB_LPage = PRV_IMDB_CPage

            Show_Wait_Panel("")
            PRG_Busy = False
            Button_IMDB_Stop.Visible = False
            PRV_IMDB_Loading = False
            PRV_IMDB_Stop = False
        Catch ex As Exception
            ' The error is both logged and reported, then the same state reset as a normal end is
            ' done.
            Update_LOG("ERROR [Show_IMDBImages(" & my_IMDB_ID & ")] [" & ex.Message & "]", False, "", False)
            GA_Report_ERR("Show_IMDBImages(" & my_IMDB_ID & ") [" & ex.Message & "]")

            Show_Wait_Panel("")
            PRG_Busy = False
            Label_IMDB_Images.Visible = False
            Button_IMDB_Stop.Visible = False
            PRV_IMDB_Loading = False
            PRV_IMDB_Stop = False
        End Try
    End Sub

    Private Sub Label_IMDbURL_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' The Tag holds the title's IMDb address set when the label was built; Process.Start
            ' hands it to the shell to open.
            If sender.tag <> "" Then System.Diagnostics.Process.Start(sender.tag)
        Catch ex As Exception
            Update_LOG("ERROR [Label_IMDbURL_Click(" & sender.tag & ")] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    Private Sub Label_IMDB_Page_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tag "N" means next; any other tag is treated as previous.
        If sender.tag = "N" Then
            PRV_IMDB_CPage = PRV_IMDB_CPage + 1
        Else
            PRV_IMDB_CPage = PRV_IMDB_CPage - 1
        End If

        ' When the new page falls outside 1 to PRV_IMDB_TPage it is clamped and nothing is
        ' redrawn, so the displayed page does not change.
        If PRV_IMDB_CPage > PRV_IMDB_TPage Then
            PRV_IMDB_CPage = PRV_IMDB_TPage
        ElseIf PRV_IMDB_CPage < 1 Then
            PRV_IMDB_CPage = 1
        Else
            Show_IMDBImages(PRV_IMDB_ID)
        End If
    End Sub


#End Region


End Class
