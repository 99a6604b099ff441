Imports Free_TvDB
Imports System.Reflection
Imports System.Text.RegularExpressions

'   pictures: full view, picture menu, wallpaper, random fan-art panel; update all series
Public Class Test_Pictures
    Implements IClassFixture(Of Test_Pictures.Library)

    '   one started window for the class: Harbor Lights and Harbor Patrol in the library, episode
    '   1x01 of Harbor Lights shown, its posters and fan art downloaded
    Public Class Library
        Public Sub New()
            Fresh_Start()
            Add_Series("harbor", "70001")
            Add_Series("harbor", "70002")
            Show_Node("70001\1\710101")
            Show_Tab("Posters")
            Show_Tab("Fanart")
        End Sub
    End Class

    Private ReadOnly my_Main As Form_Main

    Public Sub New(ByVal my_Library As Library)
        my_Main = Main_Window()
        Close_Full_Views()
        UI(Sub()
               my_Main.CMS_FullImage.Close()
               my_Main.CMS_NoImage.Close()
           End Sub)
        MsgBox_Texts.Clear() : MsgBox_Answers.Clear()
    End Sub

#Region "Helpers"

    '   selects a tree node by its Name (episode nodes: "series\season\episode id")
    Private Shared Sub Show_Node(ByVal my_Name As String)
        Dim my_Main = Main_Window()
        UI(Sub() my_Main.TreeView_TV.SelectedNode = Find_Node(my_Main.TreeView_TV.Nodes, my_Name))
    End Sub

    Private Shared Function Find_Node(ByVal my_Nodes As TreeNodeCollection, ByVal my_Name As String) As TreeNode
        Return my_Nodes.Find(my_Name, True).FirstOrDefault
    End Function

    '   shows a tab of the series view, which loads its pictures: "Posters", "Fanart", "Cast"
    Private Shared Sub Show_Tab(ByVal my_Tab As String)
        Dim my_Main = Main_Window()
        UI(Sub()
               my_Main.TabControl_Tv.SelectedTab = my_Main.TabPage_Series
               my_Main.TabControl_Tv.SelectedTab = my_Main.TabControl_Tv.TabPages("TabPage_" & my_Tab)
           End Sub)
    End Sub

    '   the open full-size views (tool windows holding one picture)
    Private Shared Function Full_Views() As List(Of Form)
        Return UI(Function() Application.OpenForms.Cast(Of Form).Where(Function(f) f.FormBorderStyle = FormBorderStyle.FixedToolWindow _
                      AndAlso f.Controls.Count = 1 AndAlso TypeOf f.Controls(0) Is PictureBox).ToList)
    End Function

    Private Shared Sub Close_Full_Views()
        For Each my_Form In Full_Views()
            UI(Sub() my_Form.Dispose())
        Next
    End Sub

    '   left click on a picture box: the one full view it opens, with its picture
    Private Function Open_Full_View(ByVal my_Box As PictureBox, Optional ByVal my_Event As String = "Click") As Form
        Close_Full_Views()
        Raise(my_Box, my_Event, MouseButtons.Left)
        Return Assert.Single(Full_Views())
    End Function

    Private Function Tag_Of(ByVal my_Control As Control) As String
        Return UI(Function() CStr(my_Control.Tag))
    End Function

    Private Function Series_Downloads(ByVal my_ID As String) As Integer
        Return Regex.Matches(StandIn_Log, "GET http://www\.thetvdb\.com/api/[^/]+/series/" & my_ID & "/all/en\.zip -> 200").Count
    End Function

    '   closes the main window (its data stays) and starts it again with these extra settings
    Private Function Restart_Main(ByVal my_Settings As String) As Form_Main
        Close_Main()
        Dim my_Config As String = Regex.Replace(File.ReadAllText(Data_Path() & "Config.ini"), "(?m)^randomFanart=.*\r?\n?", "")
        File.WriteAllText(Data_Path() & "Config.ini", my_Config & my_Settings)
        Return Start_Main()
    End Function

    Private Function Visible_Random_Boxes() As List(Of PictureBox)
        Return UI(Function() {my_Main.PB_RND_IMG_1, my_Main.PB_RND_IMG_2, my_Main.PB_RND_IMG_3, my_Main.PB_RND_IMG_4}.Where(Function(b) b.Visible).ToList)
    End Function

    '   raises the fan-art timer's Tick, as the timer does, and tells whether the timer is on after
    '   it; the timer is then stopped, so that its own minute ticks stay out of the count
    Private Function Tick_Fanart_Timer() As Boolean
        Dim my_OnTick As MethodInfo = GetType(Windows.Forms.Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return UI(Function()
                      my_OnTick.Invoke(my_Main.Timer_Fanart, {EventArgs.Empty})
                      Dim my_On As Boolean = my_Main.Timer_Fanart.Enabled
                      my_Main.Timer_Fanart.Enabled = False
                      Return my_On
                  End Function)
    End Function

#End Region

    <Fact>
    Public Sub Full_View_Opens_Each_Picture_And_Closes_On_Click_Escape_Or_Enter()
        Show_Node("70001\1\710101")
        Show_Tab("Cast")
        UI(Sub() my_Main.ListView_Cast.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Mara Quill").Selected = True)
        Assert.EndsWith("80001.jpg", Tag_Of(my_Main.PB_Cast_Actor))

        ' banner, season, screenshot, actor: title "WxH - name" (the stand-in's pictures are 32x24),
        ' the picture read from the box's Tag, the window sized to it
        Dim my_Checks As New List(Of Tuple(Of PictureBox, String)) From {
            Tuple.Create(my_Main.PB_Series_Banner, "32x24 - Harbor Lights"),
            Tuple.Create(my_Main.PB_Series_Season, "32x24 - Harbor Lights"),
            Tuple.Create(my_Main.PB_Series_Screen, "32x24 - The Lamp Keeper"),
            Tuple.Create(my_Main.PB_Cast_Actor, "32x24 - Mara Quill")}
        For Each my_Check In my_Checks
            Dim my_View = Open_Full_View(my_Check.Item1)
            Assert.Equal(my_Check.Item2, UI(Function() my_View.Text))
            Assert.Equal(Tag_Of(my_Check.Item1), Tag_Of(UI(Function() my_View.Controls(0))))
            Assert.Equal(New Size(32, 24), UI(Function() my_View.Controls(0).Size))
            Assert.Equal(32, UI(Function() my_View.Width - my_View.Margin.Horizontal))
            Assert.True(UI(Function() my_View.Visible))
        Next
        ' a photo in the cast grid: the title names the file
        Dim my_Tile As PictureBox = UI(Function() my_Main.Panel_Cast.Controls.OfType(Of PictureBox).First)
        Dim my_Photo = Open_Full_View(my_Tile, "MouseClick")
        Assert.Equal("32x24 - " & Path.GetFileName(Tag_Of(my_Tile)), UI(Function() my_Photo.Text))

        ' a left click on the picture closes it; so do Escape and Enter
        Dim my_Banner = Open_Full_View(my_Main.PB_Series_Banner)
        Raise(UI(Function() my_Banner.Controls(0)), "MouseClick", MouseButtons.Left)
        Assert.Empty(Full_Views())
        Assert.True(UI(Function() my_Banner.IsDisposed))
        Dim my_Season = Open_Full_View(my_Main.PB_Series_Season)
        Raise(my_Season, "KeyUp", , Keys.Escape)
        Assert.Empty(Full_Views())
        Dim my_Screen = Open_Full_View(my_Main.PB_Series_Screen)
        Raise(my_Screen, "KeyUp", , Keys.A)
        Assert.Single(Full_Views())
        Raise(my_Screen, "KeyUp", , Keys.Enter)
        Assert.Empty(Full_Views())

        ' a poster, a fan-art picture and a random fan-art picture: the title names the file
        Show_Tab("Posters")
        Dim my_Poster = Open_Full_View(my_Main.PB_Posters_1)
        Assert.Equal("32x24 - " & Path.GetFileName(Tag_Of(my_Main.PB_Posters_1)), UI(Function() my_Poster.Text))
        Assert.Contains("posters", Tag_Of(UI(Function() my_Poster.Controls(0))))
        Show_Tab("Fanart")
        Dim my_Fanart = Open_Full_View(my_Main.PB_Fanart_2)
        Assert.Equal("32x24 - " & Path.GetFileName(Tag_Of(my_Main.PB_Fanart_2)), UI(Function() my_Fanart.Text))
        Raise(my_Main.PB_Rotate_Fanart, "Click")
        Dim my_Random = Open_Full_View(my_Main.PB_RND_IMG_1)
        Assert.Equal(Tag_Of(my_Main.PB_RND_IMG_1), Tag_Of(UI(Function() my_Random.Controls(0))))
        Assert.Contains("fanart", Tag_Of(my_Main.PB_RND_IMG_1))
        Close_Full_Views()
    End Sub

    <Fact>
    Public Sub Missing_Picture_Says_Not_Found_Or_Not_Available()
        ' a picture file gone from the disk: the full view says so and opens nothing
        Show_Node("70001\1\710101")
        Dim my_Banner As String = Tag_Of(my_Main.PB_Series_Banner)
        Dim my_Saved As Byte() = File.ReadAllBytes(my_Banner)
        File.Delete(my_Banner)
        Try
            Raise(my_Main.PB_Series_Banner, "Click", MouseButtons.Left)
            Assert.Empty(Full_Views())
            Assert.Contains("Image [" & my_Banner & "] not found!", MsgBox_Texts)
        Finally
            File.WriteAllBytes(my_Banner, my_Saved)
        End Try

        ' a season selected: the episode's pictures are cleared, their menu is "Image not available"
        Show_Node("1")
        Assert.Null(UI(Function() my_Main.PB_Series_Screen.Image))
        Raise(my_Main.PB_Series_Screen, "Click", MouseButtons.Right)
        Assert.True(UI(Function() my_Main.CMS_NoImage.Visible))
        Assert.False(UI(Function() my_Main.CMS_FullImage.Visible))
        Assert.Equal("Image not available", UI(Function() my_Main.CMS_NoImage.Items(0).Text))
    End Sub

    <Fact>
    Public Sub Picture_Menu_Copies_Path_Image_And_Thumbnail()
        Show_Node("70001\1\710101")
        Show_Tab("Posters")
        Dim my_Poster As String = Tag_Of(my_Main.PB_Posters_1)

        ' right click on a poster: its menu with the thumbnail copy, without the wallpaper items
        Raise(my_Main.PB_Posters_1, "Click", MouseButtons.Right)
        Assert.True(UI(Function() my_Main.CMS_FullImage.Visible))
        Assert.Same(my_Main.PB_Posters_1, UI(Function() my_Main.DAT_ImageMenu_Picture))
        Assert.True(UI(Function() my_Main.TSM_Copy_ImgTmb.Available))
        Assert.False(UI(Function() my_Main.TSM_Set_Wallpaper.Available Or my_Main.TSM_Set_Wallpaper_Crop.Available))

        ' (Mono's clipboard tells that it holds a picture but gives none back: GetImage is Nothing)
        Raise(my_Main.TSM_Copy_Img_File, "Click")
        Assert.Equal(my_Poster, UI(Function() Clipboard.GetText()))
        Raise(my_Main.TSM_Copy_Img, "Click")
        Assert.True(UI(Function() Clipboard.ContainsImage() And Not Clipboard.ContainsText()))
        Raise(my_Main.TSM_Copy_Img_File, "Click")
        Raise(my_Main.TSM_Copy_ImgTmb, "Click")
        Assert.True(UI(Function() Clipboard.ContainsImage() And Not Clipboard.ContainsText()))
        ' the folder goes to the desktop's opener; Mono's shell start fails here and the code
        ' passes over errors without a word
        Raise(my_Main.TSM_Browse_Path, "Click")
        Assert.Empty(MsgBox_Texts)
        Assert.Same(my_Main.PB_Posters_1, UI(Function() my_Main.DAT_ImageMenu_Picture))

        ' right click in a full view: the menu acts on the full picture and has no thumbnail copy
        Dim my_View = Open_Full_View(my_Main.PB_Series_Season)
        Dim my_Picture = UI(Function() my_View.Controls(0))
        Raise(my_Picture, "MouseClick", MouseButtons.Right)
        Assert.Same(my_Picture, UI(Function() my_Main.DAT_ImageMenu_Picture))
        Assert.False(UI(Function() my_Main.TSM_Copy_ImgTmb.Available Or my_Main.TSM_Set_Wallpaper.Available))
        Raise(my_Main.TSM_Copy_Img_File, "Click")
        Assert.Equal(Tag_Of(my_Main.PB_Series_Season), UI(Function() Clipboard.GetText()))
        Close_Full_Views()
    End Sub

    <Fact>
    Public Sub Fanart_Set_As_Wallpaper_Fitted_Or_Cropped_Is_Prepared_And_Says_It_Cannot_Be_Set()
        Show_Node("70001\1\710101")
        Show_Tab("Fanart")
        Dim my_Bmp As String = Data_Path() & "DB_Data/windowsWallpaper/tvdbWallpaper.bmp"
        Dim my_Screen As Rectangle = UI(Function() Screen.PrimaryScreen.Bounds)
        If File.Exists(my_Bmp) Then File.Delete(my_Bmp)

        ' right click on a fan-art picture: the menu has the wallpaper items
        Raise(my_Main.PB_Fanart_1, "Click", MouseButtons.Right)
        Assert.Same(my_Main.PB_Fanart_1, UI(Function() my_Main.DAT_ImageMenu_Picture))
        Assert.True(UI(Function() my_Main.TSM_Set_Wallpaper.Available And my_Main.TSM_Set_Wallpaper_Crop.Available And my_Main.TSS_CMS_Images.Available))
        Dim my_Mark As Integer = Program_Log.Length

        ' fitted: the whole 4:3 picture on the screen, black bars above and below
        Raise(my_Main.TSM_Set_Wallpaper, "Click")
        Assert.Contains("Cannot set this image as wallpaper. Verify the log.", MsgBox_Texts)
        Assert.Contains("ERROR [Set_Wallpaper(" & Tag_Of(my_Main.PB_Fanart_1) & ")]", Program_Log.Substring(my_Mark))
        Using my_Image As New Bitmap(New MemoryStream(File.ReadAllBytes(my_Bmp)))
            Assert.Equal(my_Screen.Size, my_Image.Size)
            Assert.Equal(Color.Black.ToArgb, my_Image.GetPixel(my_Screen.Width \ 2, 2).ToArgb)
            Assert.NotEqual(Color.Black.ToArgb, my_Image.GetPixel(my_Screen.Width \ 2, my_Screen.Height \ 2).ToArgb)
        End Using
        Assert.False(UI(Function() my_Main.Panel_Wait.Visible))

        ' cropped (Tag "C"): the picture fills the screen
        MsgBox_Texts.Clear()
        Raise(my_Main.TSM_Set_Wallpaper_Crop, "Click")
        Assert.Contains("Cannot set this image as wallpaper. Verify the log.", MsgBox_Texts)
        Using my_Image As New Bitmap(New MemoryStream(File.ReadAllBytes(my_Bmp)))
            Assert.Equal(my_Screen.Size, my_Image.Size)
            Assert.NotEqual(Color.Black.ToArgb, my_Image.GetPixel(my_Screen.Width \ 2, 2).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub Random_Fanart_Panel_Shuffles_On_The_Button_And_Every_Sixth_Timer_Tick()
        Dim my_Fanart As String = Data_Path() & "DB_Data/images/fanart/"
        Dim my_Files As String() = Directory.GetFiles(my_Fanart, "*.jpg", SearchOption.AllDirectories).Where(Function(f) Not f.Contains("tmb_")).ToArray
        Assert.True(my_Files.Length >= 5)

        ' the button: four different fan-art pictures (never a thumbnail file)
        Raise(my_Main.PB_Rotate_Fanart, "Click")
        Dim my_Boxes = Visible_Random_Boxes()
        Assert.Equal(4, my_Boxes.Count)
        Dim my_Tags = my_Boxes.Select(Function(b) Tag_Of(b)).ToList
        Assert.Equal(4, my_Tags.Distinct.Count)
        Assert.All(my_Tags, Sub(t) Assert.Contains(Path.GetFileName(t), my_Files.Select(Function(f) Path.GetFileName(f))))
        Assert.True(UI(Function() my_Main.PB_Rotate_Fanart.Visible And my_Main.Timer_Fanart.Enabled))

        ' two pictures left: the first two boxes show them, the other boxes are hidden and empty
        Dim my_Away As String = Data_Path() & "fanart_away/"
        Directory.CreateDirectory(my_Away)
        Try
            For Each my_File In my_Files.Skip(2)
                File.Move(my_File, my_Away & Path.GetFileName(my_File))
            Next
            Raise(my_Main.PB_Rotate_Fanart, "Click")
            Assert.Equal({my_Main.PB_RND_IMG_1, my_Main.PB_RND_IMG_2}, Visible_Random_Boxes)
            Assert.Equal(my_Files.Take(2).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f),
                         {Tag_Of(my_Main.PB_RND_IMG_1), Tag_Of(my_Main.PB_RND_IMG_2)}.Select(Function(t) Path.GetFileName(t)).OrderBy(Function(f) f))
            Assert.Equal("", Tag_Of(my_Main.PB_RND_IMG_3) & Tag_Of(my_Main.PB_RND_IMG_4))

            ' no pictures: a timer tick empties the panel and leaves the timer on
            For Each my_File In my_Files.Take(2)
                File.Move(my_File, my_Away & Path.GetFileName(my_File))
            Next
            Dim my_Ticks As Integer = 0
            Dim my_TimerOn As Boolean
            Do
                my_TimerOn = Tick_Fanart_Timer() : my_Ticks += 1
            Loop Until Visible_Random_Boxes.Count = 0 Or my_Ticks = 6
            Assert.Empty(Visible_Random_Boxes)
            Assert.False(UI(Function() my_Main.PB_Rotate_Fanart.Visible))
            Assert.True(my_TimerOn)

            ' the count starts again: five ticks change nothing, the sixth shows the pictures back
            For Each my_File In my_Files.Take(2)
                File.Move(my_Away & Path.GetFileName(my_File), my_File)
            Next
            For my_Tick As Integer = 1 To 5
                Tick_Fanart_Timer()
                Assert.Empty(Visible_Random_Boxes)
            Next
            Assert.True(Tick_Fanart_Timer())
            Assert.Equal(2, Visible_Random_Boxes.Count)
        Finally
            For Each my_File In my_Files
                If File.Exists(my_Away & Path.GetFileName(my_File)) Then File.Move(my_Away & Path.GetFileName(my_File), my_File)
            Next
            Directory.Delete(my_Away, True)
        End Try
        Raise(my_Main.PB_Rotate_Fanart, "Click")
        Assert.Equal(4, Visible_Random_Boxes.Count)
    End Sub

    <Fact>
    Public Sub Random_Fanart_Option_N_Hides_The_Panel()
        Dim my_Started = Restart_Main("randomFanart=N" & vbLf)
        Try
            Assert.False(UI(Function() my_Started.PB_RND_IMG_1.Visible Or my_Started.PB_RND_IMG_2.Visible Or my_Started.PB_RND_IMG_3.Visible Or my_Started.PB_RND_IMG_4.Visible))
            Assert.False(UI(Function() my_Started.PB_Rotate_Fanart.Visible Or my_Started.Timer_Fanart.Enabled))
        Finally
            my_Started = Restart_Main("")
        End Try
        Assert.Equal(4, UI(Function() {my_Started.PB_RND_IMG_1, my_Started.PB_RND_IMG_2, my_Started.PB_RND_IMG_3, my_Started.PB_RND_IMG_4}.Count(Function(b) b.Visible)))
    End Sub

    <Fact>
    Public Sub Update_All_Series_Asks_First_Then_Downloads_Every_Series_Again()
        Dim my_Before1 As Integer = Series_Downloads("70001")
        Dim my_Before2 As Integer = Series_Downloads("70002")
        Dim my_Node As TreeNode = UI(Function() Find_Node(my_Main.TreeView_TV.Nodes, "70001"))
        Assert.NotNull(my_Node)

        ' No: nothing is downloaded, the tree stays
        MsgBox_Answers.Enqueue(DialogResult.No)
        Raise(my_Main.PB_UpdateAll, "Click")
        Assert.Contains(MsgBox_Texts, Function(t) t.EndsWith("Do you want to continue and update all the series?"))
        Assert.Equal(my_Before1, Series_Downloads("70001"))
        Assert.Equal(my_Before2, Series_Downloads("70002"))
        Assert.Same(my_Node, UI(Function() Find_Node(my_Main.TreeView_TV.Nodes, "70001")))

        ' Yes (from the label): each series of the library is downloaded again, the tree rebuilt
        MsgBox_Texts.Clear()
        Raise(my_Main.Label_UpdateAll, "Click")
        Assert.Single(MsgBox_Texts)
        Assert.Equal(my_Before1 + 1, Series_Downloads("70001"))
        Assert.Equal(my_Before2 + 1, Series_Downloads("70002"))
        Dim my_New As TreeNode = UI(Function() Find_Node(my_Main.TreeView_TV.Nodes, "70001"))
        Assert.NotNull(my_New)
        Assert.NotSame(my_Node, my_New)
        Assert.NotNull(UI(Function() Find_Node(my_Main.TreeView_TV.Nodes, "70002\1\720101")))
        Assert.False(UI(Function() my_Main.Panel_Wait.Visible))
    End Sub

End Class
