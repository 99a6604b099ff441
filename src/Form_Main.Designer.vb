Partial Class Form_Main
    Inherits System.Windows.Forms.Form

#Region " Declarations "
    Friend WithEvents PB_Fanart_1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Fanart_6 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Fanart_5 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Fanart_4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Fanart_3 As System.Windows.Forms.PictureBox

    Friend WithEvents PB_DWL_Fanart As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Fanart_Page As System.Windows.Forms.Label
    Friend WithEvents Label_Fanart_Next As System.Windows.Forms.Label
    Friend WithEvents PB_Fanart_Next As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Fanart_Prev As System.Windows.Forms.Label
    Friend WithEvents PB_Fanart_Prev As System.Windows.Forms.PictureBox
    Friend WithEvents PB_PRG_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Label_PRG_Title As System.Windows.Forms.Label
    Friend WithEvents PB_About As System.Windows.Forms.PictureBox
    Friend WithEvents PB_UpdateAll As System.Windows.Forms.PictureBox
    Friend WithEvents Label_UpdateAll As System.Windows.Forms.Label
    Friend WithEvents PB_NOT_Banners As System.Windows.Forms.PictureBox
    Friend WithEvents PB_NOT_Screens As System.Windows.Forms.PictureBox
    Friend WithEvents PB_NOT_Seasons As System.Windows.Forms.PictureBox
    Friend WithEvents PB_RND_IMG_1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_RND_IMG_2 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_RND_IMG_3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_RND_IMG_4 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_Fanart As System.Windows.Forms.Timer
#End Region 'DECLARATIONS

    Friend WithEvents CMS_Series As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_Del_Series As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PBAR_Fanart_1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Fanart_6 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Fanart_5 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Fanart_4 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Fanart_3 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Fanart_2 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Posters_2 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Posters_1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Posters_6 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Posters_5 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Posters_4 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Posters_3 As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Banner As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Screen As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_Season As System.Windows.Forms.ProgressBar
    Friend WithEvents CMS_Season As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_Del_Season As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Upd_Series As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Upd_Season As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PBAR_Cast As System.Windows.Forms.ProgressBar
    Friend WithEvents PBAR_SearchBanner As System.Windows.Forms.ProgressBar
    Friend WithEvents PB_Rotate_Fanart As System.Windows.Forms.PictureBox
    Friend WithEvents CB_Category As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TSCB_Series As ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSCB_Season As ToolStripComboBox
    Friend WithEvents ColumnHeader_Language As ColumnHeader
    Friend WithEvents TB_SearchOverview As RichTextBox
    Friend WithEvents TSM_Copy_Episodes_1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents TSM_Copy_Episodes_0 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents CMS_FullImage As ContextMenuStrip
    Friend WithEvents TSM_Browse_Path As ToolStripMenuItem
    Friend WithEvents TSM_Copy_Img_File As ToolStripMenuItem
    Friend WithEvents TSM_Copy_ImgTmb As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents TSM_Copy_Img As ToolStripMenuItem
    Friend WithEvents CMS_NoImage As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents PB_CompactDB As PictureBox
    Friend WithEvents Label_CompactDB As Label
    Friend WithEvents TabPage_Video As TabPage

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("TV series", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Anime and cartoons", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Bloopers", System.Windows.Forms.HorizontalAlignment.Left)
        Me.IMG_List = New System.Windows.Forms.ImageList(Me.components)
        Me.CMS_Series = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Copy_Episodes_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Upd_Series = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Del_Series = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSCB_Series = New System.Windows.Forms.ToolStripComboBox()
        Me.ListView_Cast = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl_Tv = New System.Windows.Forms.TabControl()
        Me.TabPage_AddSeries = New System.Windows.Forms.TabPage()
        Me.Button_AddSeries = New System.Windows.Forms.Button()
        Me.Button_Remove_Category = New System.Windows.Forms.Button()
        Me.TB_SearchOverview = New System.Windows.Forms.RichTextBox()
        Me.CB_Category = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PBAR_SearchBanner = New System.Windows.Forms.ProgressBar()
        Me.PB_SearchBanner = New System.Windows.Forms.PictureBox()
        Me.PB_GetData = New System.Windows.Forms.PictureBox()
        Me.TB_SearchSeries = New System.Windows.Forms.TextBox()
        Me.Button_GetData = New System.Windows.Forms.Button()
        Me.PB_AddSeries = New System.Windows.Forms.PictureBox()
        Me.ListView_SearchSeries = New System.Windows.Forms.ListView()
        Me.ColumnHeader_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Language = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Series = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Aired = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage_Series = New System.Windows.Forms.TabPage()
        Me.PB_Series_Overview = New System.Windows.Forms.PictureBox()
        Me.Label_UpdateDate = New System.Windows.Forms.Label()
        Me.PB_Location_C = New System.Windows.Forms.PictureBox()
        Me.PB_Location_M = New System.Windows.Forms.PictureBox()
        Me.PB_Location = New System.Windows.Forms.PictureBox()
        Me.CB_Series_Location = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB_Series_Network = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TB_Series_Status = New System.Windows.Forms.TextBox()
        Me.CK_Watched = New System.Windows.Forms.CheckBox()
        Me.PBAR_Banner = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Screen = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Season = New System.Windows.Forms.ProgressBar()
        Me.TB_Series_Season = New System.Windows.Forms.Label()
        Me.PB_Series_Screen = New System.Windows.Forms.PictureBox()
        Me.PB_Star_10 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_9 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_8 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_7 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_6 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_5 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_4 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_3 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_2 = New System.Windows.Forms.PictureBox()
        Me.PB_Star_1 = New System.Windows.Forms.PictureBox()
        Me.Label_EpOverview = New System.Windows.Forms.Label()
        Me.TB_Series_Overview = New System.Windows.Forms.RichTextBox()
        Me.TB_Series_Genre = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_Series_PG = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PB_Series_Season = New System.Windows.Forms.PictureBox()
        Me.TB_Series_Director = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB_Series_Writer = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_Series_Episode = New System.Windows.Forms.TextBox()
        Me.TB_Series_Ep_Title = New System.Windows.Forms.TextBox()
        Me.TB_Series_Aired = New System.Windows.Forms.TextBox()
        Me.TB_Series_Name = New System.Windows.Forms.Label()
        Me.PB_Series_Banner = New System.Windows.Forms.PictureBox()
        Me.TabPage_Cast = New System.Windows.Forms.TabPage()
        Me.PB_DWL_Banners = New System.Windows.Forms.PictureBox()
        Me.PB_Blank_Actor = New System.Windows.Forms.PictureBox()
        Me.PB_NOT_Screens = New System.Windows.Forms.PictureBox()
        Me.PB_NOT_Seasons = New System.Windows.Forms.PictureBox()
        Me.PB_NOT_Banners = New System.Windows.Forms.PictureBox()
        Me.PBAR_Cast = New System.Windows.Forms.ProgressBar()
        Me.PB_Cast_Actor = New System.Windows.Forms.PictureBox()
        Me.Panel_Cast = New System.Windows.Forms.Panel()
        Me.Label_Cast_Image = New System.Windows.Forms.Label()
        Me.TabPage_Posters = New System.Windows.Forms.TabPage()
        Me.Label_Posters_Page = New System.Windows.Forms.Label()
        Me.PBAR_Posters_6 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Posters_5 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Posters_4 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Posters_3 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Posters_2 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Posters_1 = New System.Windows.Forms.ProgressBar()
        Me.PB_DWL_Posters = New System.Windows.Forms.PictureBox()
        Me.Label_Posters_Next = New System.Windows.Forms.Label()
        Me.PB_Posters_Next = New System.Windows.Forms.PictureBox()
        Me.Label_Posters_Prev = New System.Windows.Forms.Label()
        Me.PB_Posters_Prev = New System.Windows.Forms.PictureBox()
        Me.PB_Posters_5 = New System.Windows.Forms.PictureBox()
        Me.PB_Posters_3 = New System.Windows.Forms.PictureBox()
        Me.PB_Posters_2 = New System.Windows.Forms.PictureBox()
        Me.PB_Posters_4 = New System.Windows.Forms.PictureBox()
        Me.PB_Posters_1 = New System.Windows.Forms.PictureBox()
        Me.PB_Posters_6 = New System.Windows.Forms.PictureBox()
        Me.TabPage_Fanart = New System.Windows.Forms.TabPage()
        Me.PB_DWL_Screens = New System.Windows.Forms.PictureBox()
        Me.Label_Fanart_Prev = New System.Windows.Forms.Label()
        Me.PB_Fanart_Next = New System.Windows.Forms.PictureBox()
        Me.Label_Fanart_Page = New System.Windows.Forms.Label()
        Me.PB_Fanart_Prev = New System.Windows.Forms.PictureBox()
        Me.PBAR_Fanart_6 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Fanart_5 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Fanart_4 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Fanart_3 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Fanart_2 = New System.Windows.Forms.ProgressBar()
        Me.PBAR_Fanart_1 = New System.Windows.Forms.ProgressBar()
        Me.PB_DWL_Fanart = New System.Windows.Forms.PictureBox()
        Me.Label_Fanart_Next = New System.Windows.Forms.Label()
        Me.PB_Fanart_6 = New System.Windows.Forms.PictureBox()
        Me.PB_Fanart_5 = New System.Windows.Forms.PictureBox()
        Me.PB_Fanart_4 = New System.Windows.Forms.PictureBox()
        Me.PB_Fanart_3 = New System.Windows.Forms.PictureBox()
        Me.PB_Fanart_2 = New System.Windows.Forms.PictureBox()
        Me.PB_Fanart_1 = New System.Windows.Forms.PictureBox()
        Me.TabPage_IMDB_Images = New System.Windows.Forms.TabPage()
        Me.Panel_IMDB_Images = New System.Windows.Forms.Panel()
        Me.Label_IMDB_Images = New System.Windows.Forms.Label()
        Me.PBAR_IMDB = New System.Windows.Forms.ProgressBar()
        Me.Button_IMDB_Stop = New System.Windows.Forms.Button()
        Me.TabPage_Video = New System.Windows.Forms.TabPage()
        Me.Panel_YouTube_Opening = New System.Windows.Forms.Panel()
        Me.Label_YouTube_Opening = New System.Windows.Forms.Label()
        Me.Panel_YouTube_Opening_Video = New System.Windows.Forms.Panel()
        Me.PB_Close_YT_Video = New System.Windows.Forms.PictureBox()
        Me.Button_Find_YouTube_Video = New System.Windows.Forms.Button()
        Me.Button_Find_YouTube_Bloopers = New System.Windows.Forms.Button()
        Me.Label_Video_URL = New System.Windows.Forms.Label()
        Me.Label_Video_Disclaimer = New System.Windows.Forms.Label()
        Me.Label_Line_Video = New System.Windows.Forms.Label()
        Me.Label_Video_Series = New System.Windows.Forms.Label()
        Me.WebBrowser_Video = New System.Windows.Forms.WebBrowser()
        Me.TabPage_VideoGallery = New System.Windows.Forms.TabPage()
        Me.PB_Youtube_9 = New System.Windows.Forms.PictureBox()
        Me.PB_Youtube_8 = New System.Windows.Forms.PictureBox()
        Me.PB_Youtube_7 = New System.Windows.Forms.PictureBox()
        Me.PB_Video_Search = New System.Windows.Forms.PictureBox()
        Me.TB_Video_Search = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label_Line_VideoGallery2 = New System.Windows.Forms.Label()
        Me.PB_Youtube_6 = New System.Windows.Forms.PictureBox()
        Me.PB_Youtube_5 = New System.Windows.Forms.PictureBox()
        Me.Label_VideoGallery_Indexed = New System.Windows.Forms.Label()
        Me.ListView_VGallery_TVSeries = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Video_TV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PB_Rotate_Videos = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PB_Youtube_4 = New System.Windows.Forms.PictureBox()
        Me.PB_Youtube_3 = New System.Windows.Forms.PictureBox()
        Me.PB_Youtube_2 = New System.Windows.Forms.PictureBox()
        Me.PB_Youtube_1 = New System.Windows.Forms.PictureBox()
        Me.Label_VideoGallery_Disclaimer = New System.Windows.Forms.Label()
        Me.ListView_VGallery_Anime = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Video_Anime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.WebBrowser_VideoGallery = New System.Windows.Forms.WebBrowser()
        Me.TabPage_Bloopers = New System.Windows.Forms.TabPage()
        Me.PB_Bloopers_6 = New System.Windows.Forms.PictureBox()
        Me.PB_Bloopers_5 = New System.Windows.Forms.PictureBox()
        Me.PB_Bloopers_4 = New System.Windows.Forms.PictureBox()
        Me.PB_Bloopers_3 = New System.Windows.Forms.PictureBox()
        Me.PB_Bloopers_2 = New System.Windows.Forms.PictureBox()
        Me.PB_Bloopers_1 = New System.Windows.Forms.PictureBox()
        Me.Label_Line_Bloopers = New System.Windows.Forms.Label()
        Me.Label_Bloopers_Indexed = New System.Windows.Forms.Label()
        Me.Label_Bloopers_Disclaimer = New System.Windows.Forms.Label()
        Me.PB_Rotate_Bloopers = New System.Windows.Forms.PictureBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PB_Bloopers_Search = New System.Windows.Forms.PictureBox()
        Me.TB_Bloopers_Search = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ListView_Bloopers = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Bloopers = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.WebBrowser_Bloopers = New System.Windows.Forms.WebBrowser()
        Me.PB_Search_Highlight = New System.Windows.Forms.PictureBox()
        Me.PB_Filter_Clear = New System.Windows.Forms.PictureBox()
        Me.TB_Filter = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PB_Config = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Star0 = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Star1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Star2 = New System.Windows.Forms.PictureBox()
        Me.PB_Donate = New System.Windows.Forms.PictureBox()
        Me.Label_Config = New System.Windows.Forms.Label()
        Me.Label_PRG_Title = New System.Windows.Forms.Label()
        Me.PB_About = New System.Windows.Forms.PictureBox()
        Me.PB_UpdateAll = New System.Windows.Forms.PictureBox()
        Me.Label_UpdateAll = New System.Windows.Forms.Label()
        Me.PB_RND_IMG_1 = New System.Windows.Forms.PictureBox()
        Me.PB_RND_IMG_2 = New System.Windows.Forms.PictureBox()
        Me.PB_RND_IMG_3 = New System.Windows.Forms.PictureBox()
        Me.PB_RND_IMG_4 = New System.Windows.Forms.PictureBox()
        Me.Timer_Fanart = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Update = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_IMDB = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Alert = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Close = New System.Windows.Forms.Timer(Me.components)
        Me.CMS_Season = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Copy_Episodes_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_SeasonWatched = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_SeasonNotWatched = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Upd_Season = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Del_Season = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSCB_Season = New System.Windows.Forms.ToolStripComboBox()
        Me.PB_Rotate_Fanart = New System.Windows.Forms.PictureBox()
        Me.CMS_FullImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Browse_Path = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Copy_Img_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Copy_Img = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Copy_ImgTmb = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSS_CMS_Images = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Set_Wallpaper = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Set_Wallpaper_Crop = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMS_NoImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PB_CompactDB = New System.Windows.Forms.PictureBox()
        Me.Label_CompactDB = New System.Windows.Forms.Label()
        Me.CMS_Info = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Info = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label_Data_Line = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TreeView_TV = New System.Windows.Forms.TreeView()
        Me.PBAR_Tree = New System.Windows.Forms.ProgressBar()
        Me.FolderBrowserDialog_TV = New System.Windows.Forms.FolderBrowserDialog()
        Me.PB_ScanDir = New System.Windows.Forms.PictureBox()
        Me.Label_ScanDir = New System.Windows.Forms.Label()
        Me.Label_About = New System.Windows.Forms.Label()
        Me.WebBrowser_Stats = New System.Windows.Forms.WebBrowser()
        Me.TabPage_Episodes = New System.Windows.Forms.TabPage()
        Me.WebBrowser_Episodes = New System.Windows.Forms.WebBrowser()
        Me.Panel_Wait = New System.Windows.Forms.Panel()
        Me.Label_Wait = New System.Windows.Forms.Label()
        Me.Label_Status = New System.Windows.Forms.Label()
        Me.Label_Offline = New System.Windows.Forms.Label()
        Me.PB_ExportDB = New System.Windows.Forms.PictureBox()
        Me.Label_ExportDB = New System.Windows.Forms.Label()
        Me.Label_Donate = New System.Windows.Forms.Label()
        Me.CMS_Series.SuspendLayout()
        Me.TabControl_Tv.SuspendLayout()
        Me.TabPage_AddSeries.SuspendLayout()
        CType(Me.PB_SearchBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_GetData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_AddSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Series.SuspendLayout()
        CType(Me.PB_Series_Overview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Location_C, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Location_M, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Location, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Series_Screen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Star_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Series_Season, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Series_Banner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Cast.SuspendLayout()
        CType(Me.PB_DWL_Banners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Blank_Actor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_NOT_Screens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_NOT_Seasons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_NOT_Banners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Cast_Actor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Posters.SuspendLayout()
        CType(Me.PB_DWL_Posters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_Next, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_Prev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Posters_6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Fanart.SuspendLayout()
        CType(Me.PB_DWL_Screens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_Next, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_Prev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_DWL_Fanart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Fanart_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Video.SuspendLayout()
        Me.TabPage_VideoGallery.SuspendLayout()
        CType(Me.PB_Youtube_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Video_Search, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Rotate_Videos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Youtube_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Bloopers.SuspendLayout()
        CType(Me.PB_Bloopers_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Bloopers_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Bloopers_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Bloopers_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Bloopers_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Bloopers_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Rotate_Bloopers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Bloopers_Search, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Search_Highlight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Filter_Clear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Config, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Star0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Star1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Star2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Donate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_About, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_UpdateAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_RND_IMG_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_RND_IMG_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_RND_IMG_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_RND_IMG_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_Season.SuspendLayout()
        CType(Me.PB_Rotate_Fanart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_FullImage.SuspendLayout()
        Me.CMS_NoImage.SuspendLayout()
        CType(Me.PB_CompactDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_Info.SuspendLayout()
        CType(Me.PB_ScanDir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Episodes.SuspendLayout()
        Me.TabPage_IMDB_Images.SuspendLayout()
        Me.Panel_YouTube_Opening.SuspendLayout()
        CType(Me.PB_Close_YT_Video, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Wait.SuspendLayout()
        CType(Me.PB_ExportDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IMG_List
        '
        Me.IMG_List.ImageStream = CType(resources.GetObject("IMG_List.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IMG_List.TransparentColor = System.Drawing.Color.Transparent
        Me.IMG_List.Images.SetKeyName(0, "Category")
        Me.IMG_List.Images.SetKeyName(1, "Series")
        Me.IMG_List.Images.SetKeyName(2, "Season")
        Me.IMG_List.Images.SetKeyName(3, "ToWatch")
        Me.IMG_List.Images.SetKeyName(4, "Watched")
        '
        'CMS_Series
        '
        Me.CMS_Series.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Copy_Episodes_0, Me.ToolStripSeparator4, Me.TSM_Upd_Series, Me.TSM_Del_Series, Me.ToolStripSeparator1, Me.TSCB_Series})
        Me.CMS_Series.Name = "ContextMenuStrip_Tree"
        Me.CMS_Series.ShowImageMargin = False
        Me.CMS_Series.Size = New System.Drawing.Size(206, 107)
        '
        'TSM_Copy_Episodes_0
        '
        Me.TSM_Copy_Episodes_0.Name = "TSM_Copy_Episodes_0"
        Me.TSM_Copy_Episodes_0.Size = New System.Drawing.Size(205, 22)
        Me.TSM_Copy_Episodes_0.Text = "Copy episodes list to clipboard"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(202, 6)
        '
        'TSM_Upd_Series
        '
        Me.TSM_Upd_Series.Name = "TSM_Upd_Series"
        Me.TSM_Upd_Series.Size = New System.Drawing.Size(205, 22)
        Me.TSM_Upd_Series.Text = "Update series info"
        '
        'TSM_Del_Series
        '
        Me.TSM_Del_Series.BackColor = System.Drawing.Color.White
        Me.TSM_Del_Series.ForeColor = System.Drawing.Color.Black
        Me.TSM_Del_Series.Name = "TSM_Del_Series"
        Me.TSM_Del_Series.Size = New System.Drawing.Size(205, 22)
        Me.TSM_Del_Series.Text = "Delete series"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(202, 6)
        '
        'TSCB_Series
        '
        Me.TSCB_Series.BackColor = System.Drawing.Color.White
        Me.TSCB_Series.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_Series.ForeColor = System.Drawing.Color.Black
        Me.TSCB_Series.Name = "TSCB_Series"
        Me.TSCB_Series.Size = New System.Drawing.Size(121, 21)
        '
        'ListView_Cast
        '
        Me.ListView_Cast.BackColor = System.Drawing.Color.White
        Me.ListView_Cast.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView_Cast.ForeColor = System.Drawing.Color.Black
        Me.ListView_Cast.FullRowSelect = True
        Me.ListView_Cast.Location = New System.Drawing.Point(2, 3)
        Me.ListView_Cast.MultiSelect = False
        Me.ListView_Cast.Name = "ListView_Cast"
        Me.ListView_Cast.Size = New System.Drawing.Size(421, 205)
        Me.ListView_Cast.TabIndex = 1
        Me.ListView_Cast.UseCompatibleStateImageBehavior = False
        Me.ListView_Cast.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Actor"
        Me.ColumnHeader1.Width = 201
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Role"
        Me.ColumnHeader2.Width = 194
        '
        'TabControl_Tv
        '
        Me.TabControl_Tv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_AddSeries)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Series)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Episodes)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Cast)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Posters)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Fanart)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_IMDB_Images)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Video)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_VideoGallery)
        Me.TabControl_Tv.Controls.Add(Me.TabPage_Bloopers)
        Me.TabControl_Tv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl_Tv.ItemSize = New System.Drawing.Size(56, 18)
        Me.TabControl_Tv.Location = New System.Drawing.Point(342, 72)
        Me.TabControl_Tv.Name = "TabControl_Tv"
        Me.TabControl_Tv.SelectedIndex = 0
        Me.TabControl_Tv.Size = New System.Drawing.Size(575, 506)
        Me.TabControl_Tv.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl_Tv.TabIndex = 3
        '
        'TabPage_AddSeries
        '
        Me.TabPage_AddSeries.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_AddSeries.Controls.Add(Me.Button_Remove_Category)
        Me.TabPage_AddSeries.Controls.Add(Me.Button_GetData)
        Me.TabPage_AddSeries.Controls.Add(Me.Button_AddSeries)
        Me.TabPage_AddSeries.Controls.Add(Me.TB_SearchOverview)
        Me.TabPage_AddSeries.Controls.Add(Me.CB_Category)
        Me.TabPage_AddSeries.Controls.Add(Me.Label1)
        Me.TabPage_AddSeries.Controls.Add(Me.PBAR_SearchBanner)
        Me.TabPage_AddSeries.Controls.Add(Me.PB_SearchBanner)
        Me.TabPage_AddSeries.Controls.Add(Me.PB_GetData)
        Me.TabPage_AddSeries.Controls.Add(Me.TB_SearchSeries)
        Me.TabPage_AddSeries.Controls.Add(Me.PB_AddSeries)
        Me.TabPage_AddSeries.Controls.Add(Me.ListView_SearchSeries)
        Me.TabPage_AddSeries.ForeColor = System.Drawing.Color.Black
        Me.TabPage_AddSeries.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_AddSeries.Name = "TabPage_AddSeries"
        Me.TabPage_AddSeries.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_AddSeries.TabIndex = 4
        Me.TabPage_AddSeries.Text = "Add series"
        Me.TabPage_AddSeries.UseVisualStyleBackColor = True
        '
        'Button_GetData
        '
        Me.Button_GetData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_GetData.Location = New System.Drawing.Point(2, 2)
        Me.Button_GetData.Name = "Button_GetData"
        Me.Button_GetData.Size = New System.Drawing.Size(97, 22)
        Me.Button_GetData.TabIndex = 52
        Me.Button_GetData.Text = "Search series"
        Me.Button_GetData.UseVisualStyleBackColor = True
        '
        'Button_Remove_Category
        '
        Me.Button_Remove_Category.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_Remove_Category.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Remove_Category.Location = New System.Drawing.Point(336, 451)
        Me.Button_Remove_Category.Name = "Button_Remove_Category"
        Me.Button_Remove_Category.Size = New System.Drawing.Size(55, 23)
        Me.Button_Remove_Category.TabIndex = 88
        Me.Button_Remove_Category.Text = "Remove"
        Me.Button_Remove_Category.UseVisualStyleBackColor = True
        '
        'Button_AddSeries
        '
        Me.Button_AddSeries.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_AddSeries.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_AddSeries.Location = New System.Drawing.Point(418, 451)
        Me.Button_AddSeries.Name = "Button_AddSeries"
        Me.Button_AddSeries.Size = New System.Drawing.Size(137, 23)
        Me.Button_AddSeries.TabIndex = 87
        Me.Button_AddSeries.Text = "Add series to database"
        Me.Button_AddSeries.UseVisualStyleBackColor = True
        '
        'TB_SearchOverview
        '
        Me.TB_SearchOverview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_SearchOverview.BackColor = System.Drawing.Color.White
        Me.TB_SearchOverview.ForeColor = System.Drawing.Color.Black
        Me.TB_SearchOverview.Location = New System.Drawing.Point(2, 285)
        Me.TB_SearchOverview.Name = "TB_SearchOverview"
        Me.TB_SearchOverview.ReadOnly = True
        Me.TB_SearchOverview.Size = New System.Drawing.Size(561, 163)
        Me.TB_SearchOverview.TabIndex = 86
        Me.TB_SearchOverview.Text = ""
        '
        'CB_Category
        '
        Me.CB_Category.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Category.BackColor = System.Drawing.Color.White
        Me.CB_Category.ForeColor = System.Drawing.Color.Black
        Me.CB_Category.FormattingEnabled = True
        Me.CB_Category.Location = New System.Drawing.Point(103, 453)
        Me.CB_Category.MaximumSize = New System.Drawing.Size(230, 0)
        Me.CB_Category.MinimumSize = New System.Drawing.Size(230, 0)
        Me.CB_Category.Name = "CB_Category"
        Me.CB_Category.Size = New System.Drawing.Size(230, 21)
        Me.CB_Category.TabIndex = 83
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 453)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Category"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PBAR_SearchBanner
        '
        Me.PBAR_SearchBanner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBAR_SearchBanner.BackColor = System.Drawing.Color.White
        Me.PBAR_SearchBanner.Location = New System.Drawing.Point(338, 271)
        Me.PBAR_SearchBanner.Name = "PBAR_SearchBanner"
        Me.PBAR_SearchBanner.Size = New System.Drawing.Size(221, 10)
        Me.PBAR_SearchBanner.TabIndex = 82
        Me.PBAR_SearchBanner.Visible = False
        '
        'PB_SearchBanner
        '
        Me.PB_SearchBanner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_SearchBanner.BackColor = System.Drawing.Color.Transparent
        Me.PB_SearchBanner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_SearchBanner.Location = New System.Drawing.Point(2, 179)
        Me.PB_SearchBanner.Name = "PB_SearchBanner"
        Me.PB_SearchBanner.Size = New System.Drawing.Size(560, 104)
        Me.PB_SearchBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_SearchBanner.TabIndex = 59
        Me.PB_SearchBanner.TabStop = False
        '
        'PB_GetData
        '
        Me.PB_GetData.BackColor = System.Drawing.Color.Transparent
        Me.PB_GetData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_GetData.Image = CType(resources.GetObject("PB_GetData.Image"), System.Drawing.Image)
        Me.PB_GetData.Location = New System.Drawing.Point(539, 3)
        Me.PB_GetData.Name = "PB_GetData"
        Me.PB_GetData.Size = New System.Drawing.Size(20, 20)
        Me.PB_GetData.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_GetData.TabIndex = 56
        Me.PB_GetData.TabStop = False
        '
        'TB_SearchSeries
        '
        Me.TB_SearchSeries.BackColor = System.Drawing.Color.White
        Me.TB_SearchSeries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_SearchSeries.ForeColor = System.Drawing.Color.Black
        Me.TB_SearchSeries.Location = New System.Drawing.Point(101, 3)
        Me.TB_SearchSeries.Name = "TB_SearchSeries"
        Me.TB_SearchSeries.Size = New System.Drawing.Size(432, 20)
        Me.TB_SearchSeries.TabIndex = 51
        '
        'PB_AddSeries
        '
        Me.PB_AddSeries.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_AddSeries.BackColor = System.Drawing.Color.Transparent
        Me.PB_AddSeries.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_AddSeries.Image = CType(resources.GetObject("PB_AddSeries.Image"), System.Drawing.Image)
        Me.PB_AddSeries.Location = New System.Drawing.Point(394, 452)
        Me.PB_AddSeries.Name = "PB_AddSeries"
        Me.PB_AddSeries.Size = New System.Drawing.Size(20, 20)
        Me.PB_AddSeries.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_AddSeries.TabIndex = 46
        Me.PB_AddSeries.TabStop = False
        '
        'ListView_SearchSeries
        '
        Me.ListView_SearchSeries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView_SearchSeries.BackColor = System.Drawing.Color.White
        Me.ListView_SearchSeries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_ID, Me.ColumnHeader_Language, Me.ColumnHeader_Series, Me.ColumnHeader_Aired})
        Me.ListView_SearchSeries.CheckBoxes = True
        Me.ListView_SearchSeries.FullRowSelect = True
        Me.ListView_SearchSeries.Location = New System.Drawing.Point(2, 25)
        Me.ListView_SearchSeries.Name = "ListView_SearchSeries"
        Me.ListView_SearchSeries.Size = New System.Drawing.Size(560, 152)
        Me.ListView_SearchSeries.TabIndex = 58
        Me.ListView_SearchSeries.UseCompatibleStateImageBehavior = False
        Me.ListView_SearchSeries.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_ID
        '
        Me.ColumnHeader_ID.Text = "ID"
        Me.ColumnHeader_ID.Width = 65
        '
        'ColumnHeader_Language
        '
        Me.ColumnHeader_Language.Text = "Language"
        Me.ColumnHeader_Language.Width = 94
        '
        'ColumnHeader_Series
        '
        Me.ColumnHeader_Series.Text = "Series name"
        Me.ColumnHeader_Series.Width = 302
        '
        'ColumnHeader_Aired
        '
        Me.ColumnHeader_Aired.Text = "First aired"
        Me.ColumnHeader_Aired.Width = 77
        '
        'TabPage_Series
        '
        Me.TabPage_Series.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Status)
        Me.TabPage_Series.Controls.Add(Me.PB_Series_Overview)
        Me.TabPage_Series.Controls.Add(Me.Label_UpdateDate)
        Me.TabPage_Series.Controls.Add(Me.PB_Location_C)
        Me.TabPage_Series.Controls.Add(Me.PB_Location_M)
        Me.TabPage_Series.Controls.Add(Me.PB_Location)
        Me.TabPage_Series.Controls.Add(Me.CB_Series_Location)
        Me.TabPage_Series.Controls.Add(Me.Label8)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Network)
        Me.TabPage_Series.Controls.Add(Me.Label4)
        Me.TabPage_Series.Controls.Add(Me.CK_Watched)
        Me.TabPage_Series.Controls.Add(Me.PBAR_Banner)
        Me.TabPage_Series.Controls.Add(Me.PBAR_Screen)
        Me.TabPage_Series.Controls.Add(Me.PBAR_Season)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Season)
        Me.TabPage_Series.Controls.Add(Me.PB_Series_Screen)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_10)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_9)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_8)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_7)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_6)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_5)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_4)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_3)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_2)
        Me.TabPage_Series.Controls.Add(Me.PB_Star_1)
        Me.TabPage_Series.Controls.Add(Me.Label_EpOverview)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Overview)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Genre)
        Me.TabPage_Series.Controls.Add(Me.Label10)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_PG)
        Me.TabPage_Series.Controls.Add(Me.Label9)
        Me.TabPage_Series.Controls.Add(Me.PB_Series_Season)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Director)
        Me.TabPage_Series.Controls.Add(Me.Label7)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Writer)
        Me.TabPage_Series.Controls.Add(Me.Label6)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Episode)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Ep_Title)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Aired)
        Me.TabPage_Series.Controls.Add(Me.TB_Series_Name)
        Me.TabPage_Series.Controls.Add(Me.PB_Series_Banner)
        Me.TabPage_Series.ForeColor = System.Drawing.Color.Black
        Me.TabPage_Series.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Series.Name = "TabPage_Series"
        Me.TabPage_Series.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Series.TabIndex = 0
        Me.TabPage_Series.Text = "Episode"
        Me.TabPage_Series.UseVisualStyleBackColor = True
        '
        'TB_Series_Status
        '
        Me.TB_Series_Status.BackColor = System.Drawing.Color.White
        Me.TB_Series_Status.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Status.Location = New System.Drawing.Point(273, 162)
        Me.TB_Series_Status.Name = "TB_Series_Status"
        Me.TB_Series_Status.ReadOnly = True
        Me.TB_Series_Status.Size = New System.Drawing.Size(66, 20)
        Me.TB_Series_Status.TabIndex = 93
        Me.TB_Series_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PB_Series_Overview
        '
        Me.PB_Series_Overview.BackColor = System.Drawing.Color.Transparent
        Me.PB_Series_Overview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Series_Overview.Image = CType(resources.GetObject("PB_Series_Overview.Image"), System.Drawing.Image)
        Me.PB_Series_Overview.Location = New System.Drawing.Point(440, 3)
        Me.PB_Series_Overview.Name = "PB_Series_Overview"
        Me.PB_Series_Overview.Size = New System.Drawing.Size(20, 20)
        Me.PB_Series_Overview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Series_Overview.TabIndex = 92
        Me.PB_Series_Overview.TabStop = False
        '
        'Label_UpdateDate
        '
        Me.Label_UpdateDate.BackColor = System.Drawing.Color.Transparent
        Me.Label_UpdateDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_UpdateDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_UpdateDate.ForeColor = System.Drawing.Color.Black
        Me.Label_UpdateDate.Location = New System.Drawing.Point(409, 294)
        Me.Label_UpdateDate.Name = "Label_UpdateDate"
        Me.Label_UpdateDate.Size = New System.Drawing.Size(150, 14)
        Me.Label_UpdateDate.TabIndex = 91
        Me.Label_UpdateDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PB_Location_C
        '
        Me.PB_Location_C.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Location_C.BackColor = System.Drawing.Color.Transparent
        Me.PB_Location_C.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Location_C.Image = CType(resources.GetObject("PB_Location_C.Image"), System.Drawing.Image)
        Me.PB_Location_C.Location = New System.Drawing.Point(401, 458)
        Me.PB_Location_C.Name = "PB_Location_C"
        Me.PB_Location_C.Size = New System.Drawing.Size(16, 16)
        Me.PB_Location_C.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Location_C.TabIndex = 90
        Me.PB_Location_C.TabStop = False
        Me.PB_Location_C.Visible = False
        '
        'PB_Location_M
        '
        Me.PB_Location_M.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Location_M.BackColor = System.Drawing.Color.Transparent
        Me.PB_Location_M.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Location_M.Image = CType(resources.GetObject("PB_Location_M.Image"), System.Drawing.Image)
        Me.PB_Location_M.Location = New System.Drawing.Point(379, 458)
        Me.PB_Location_M.Name = "PB_Location_M"
        Me.PB_Location_M.Size = New System.Drawing.Size(16, 16)
        Me.PB_Location_M.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Location_M.TabIndex = 89
        Me.PB_Location_M.TabStop = False
        Me.PB_Location_M.Visible = False
        '
        'PB_Location
        '
        Me.PB_Location.BackColor = System.Drawing.Color.Transparent
        Me.PB_Location.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Location.Location = New System.Drawing.Point(542, 269)
        Me.PB_Location.Name = "PB_Location"
        Me.PB_Location.Size = New System.Drawing.Size(16, 16)
        Me.PB_Location.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Location.TabIndex = 88
        Me.PB_Location.TabStop = False
        '
        'CB_Series_Location
        '
        Me.CB_Series_Location.BackColor = System.Drawing.Color.White
        Me.CB_Series_Location.ForeColor = System.Drawing.Color.Black
        Me.CB_Series_Location.FormattingEnabled = True
        Me.CB_Series_Location.Location = New System.Drawing.Point(345, 266)
        Me.CB_Series_Location.MaximumSize = New System.Drawing.Size(230, 0)
        Me.CB_Series_Location.Name = "CB_Series_Location"
        Me.CB_Series_Location.Size = New System.Drawing.Size(191, 21)
        Me.CB_Series_Location.TabIndex = 87
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Gainsboro
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(279, 266)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 20)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "Location"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Series_Network
        '
        Me.TB_Series_Network.BackColor = System.Drawing.Color.White
        Me.TB_Series_Network.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Network.Location = New System.Drawing.Point(175, 291)
        Me.TB_Series_Network.Name = "TB_Series_Network"
        Me.TB_Series_Network.ReadOnly = True
        Me.TB_Series_Network.Size = New System.Drawing.Size(204, 20)
        Me.TB_Series_Network.TabIndex = 84
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Gainsboro
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(113, 291)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 20)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "Network"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CK_Watched
        '
        Me.CK_Watched.AutoSize = True
        Me.CK_Watched.BackColor = System.Drawing.Color.Transparent
        Me.CK_Watched.Location = New System.Drawing.Point(493, 139)
        Me.CK_Watched.Name = "CK_Watched"
        Me.CK_Watched.Size = New System.Drawing.Size(70, 17)
        Me.CK_Watched.TabIndex = 82
        Me.CK_Watched.Text = "Watched"
        Me.CK_Watched.UseVisualStyleBackColor = False
        '
        'PBAR_Banner
        '
        Me.PBAR_Banner.BackColor = System.Drawing.Color.White
        Me.PBAR_Banner.Location = New System.Drawing.Point(363, 120)
        Me.PBAR_Banner.Name = "PBAR_Banner"
        Me.PBAR_Banner.Size = New System.Drawing.Size(196, 10)
        Me.PBAR_Banner.TabIndex = 81
        Me.PBAR_Banner.Visible = False
        '
        'PBAR_Screen
        '
        Me.PBAR_Screen.BackColor = System.Drawing.Color.White
        Me.PBAR_Screen.Location = New System.Drawing.Point(366, 436)
        Me.PBAR_Screen.Name = "PBAR_Screen"
        Me.PBAR_Screen.Size = New System.Drawing.Size(194, 10)
        Me.PBAR_Screen.TabIndex = 80
        Me.PBAR_Screen.Visible = False
        '
        'PBAR_Season
        '
        Me.PBAR_Season.BackColor = System.Drawing.Color.White
        Me.PBAR_Season.Location = New System.Drawing.Point(4, 298)
        Me.PBAR_Season.Name = "PBAR_Season"
        Me.PBAR_Season.Size = New System.Drawing.Size(100, 10)
        Me.PBAR_Season.TabIndex = 79
        Me.PBAR_Season.Visible = False
        '
        'TB_Series_Season
        '
        Me.TB_Series_Season.BackColor = System.Drawing.Color.Azure
        Me.TB_Series_Season.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TB_Series_Season.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Series_Season.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Season.Location = New System.Drawing.Point(464, 3)
        Me.TB_Series_Season.Name = "TB_Series_Season"
        Me.TB_Series_Season.Size = New System.Drawing.Size(98, 20)
        Me.TB_Series_Season.TabIndex = 69
        Me.TB_Series_Season.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_Series_Screen
        '
        Me.PB_Series_Screen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Series_Screen.BackColor = System.Drawing.Color.Transparent
        Me.PB_Series_Screen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Series_Screen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Series_Screen.Location = New System.Drawing.Point(364, 338)
        Me.PB_Series_Screen.Name = "PB_Series_Screen"
        Me.PB_Series_Screen.Size = New System.Drawing.Size(198, 110)
        Me.PB_Series_Screen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Series_Screen.TabIndex = 68
        Me.PB_Series_Screen.TabStop = False
        '
        'PB_Star_10
        '
        Me.PB_Star_10.Location = New System.Drawing.Point(523, 164)
        Me.PB_Star_10.Name = "PB_Star_10"
        Me.PB_Star_10.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_10.TabIndex = 61
        Me.PB_Star_10.TabStop = False
        '
        'PB_Star_9
        '
        Me.PB_Star_9.Location = New System.Drawing.Point(503, 164)
        Me.PB_Star_9.Name = "PB_Star_9"
        Me.PB_Star_9.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_9.TabIndex = 60
        Me.PB_Star_9.TabStop = False
        '
        'PB_Star_8
        '
        Me.PB_Star_8.Location = New System.Drawing.Point(483, 164)
        Me.PB_Star_8.Name = "PB_Star_8"
        Me.PB_Star_8.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_8.TabIndex = 59
        Me.PB_Star_8.TabStop = False
        '
        'PB_Star_7
        '
        Me.PB_Star_7.Location = New System.Drawing.Point(463, 164)
        Me.PB_Star_7.Name = "PB_Star_7"
        Me.PB_Star_7.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_7.TabIndex = 58
        Me.PB_Star_7.TabStop = False
        '
        'PB_Star_6
        '
        Me.PB_Star_6.Location = New System.Drawing.Point(443, 164)
        Me.PB_Star_6.Name = "PB_Star_6"
        Me.PB_Star_6.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_6.TabIndex = 57
        Me.PB_Star_6.TabStop = False
        '
        'PB_Star_5
        '
        Me.PB_Star_5.Location = New System.Drawing.Point(423, 164)
        Me.PB_Star_5.Name = "PB_Star_5"
        Me.PB_Star_5.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_5.TabIndex = 56
        Me.PB_Star_5.TabStop = False
        '
        'PB_Star_4
        '
        Me.PB_Star_4.Location = New System.Drawing.Point(403, 164)
        Me.PB_Star_4.Name = "PB_Star_4"
        Me.PB_Star_4.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_4.TabIndex = 55
        Me.PB_Star_4.TabStop = False
        '
        'PB_Star_3
        '
        Me.PB_Star_3.Location = New System.Drawing.Point(383, 164)
        Me.PB_Star_3.Name = "PB_Star_3"
        Me.PB_Star_3.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_3.TabIndex = 54
        Me.PB_Star_3.TabStop = False
        '
        'PB_Star_2
        '
        Me.PB_Star_2.Location = New System.Drawing.Point(363, 164)
        Me.PB_Star_2.Name = "PB_Star_2"
        Me.PB_Star_2.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_2.TabIndex = 53
        Me.PB_Star_2.TabStop = False
        '
        'PB_Star_1
        '
        Me.PB_Star_1.Location = New System.Drawing.Point(343, 164)
        Me.PB_Star_1.Name = "PB_Star_1"
        Me.PB_Star_1.Size = New System.Drawing.Size(16, 16)
        Me.PB_Star_1.TabIndex = 52
        Me.PB_Star_1.TabStop = False
        '
        'Label_EpOverview
        '
        Me.Label_EpOverview.BackColor = System.Drawing.Color.Gainsboro
        Me.Label_EpOverview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_EpOverview.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_EpOverview.ForeColor = System.Drawing.Color.Black
        Me.Label_EpOverview.Image = CType(resources.GetObject("Label_EpOverview.Image"), System.Drawing.Image)
        Me.Label_EpOverview.Location = New System.Drawing.Point(2, 316)
        Me.Label_EpOverview.Name = "Label_EpOverview"
        Me.Label_EpOverview.Size = New System.Drawing.Size(560, 20)
        Me.Label_EpOverview.TabIndex = 43
        Me.Label_EpOverview.Text = "Episode overview"
        Me.Label_EpOverview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_Series_Overview
        '
        Me.TB_Series_Overview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_Series_Overview.BackColor = System.Drawing.Color.White
        Me.TB_Series_Overview.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Overview.Location = New System.Drawing.Point(2, 338)
        Me.TB_Series_Overview.Name = "TB_Series_Overview"
        Me.TB_Series_Overview.ReadOnly = True
        Me.TB_Series_Overview.Size = New System.Drawing.Size(358, 136)
        Me.TB_Series_Overview.TabIndex = 40
        '
        'TB_Series_Genre
        '
        Me.TB_Series_Genre.BackColor = System.Drawing.Color.White
        Me.TB_Series_Genre.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Genre.Location = New System.Drawing.Point(175, 240)
        Me.TB_Series_Genre.Name = "TB_Series_Genre"
        Me.TB_Series_Genre.ReadOnly = True
        Me.TB_Series_Genre.Size = New System.Drawing.Size(387, 20)
        Me.TB_Series_Genre.TabIndex = 36
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Gainsboro
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(113, 240)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 20)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Genre"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Series_PG
        '
        Me.TB_Series_PG.BackColor = System.Drawing.Color.White
        Me.TB_Series_PG.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_PG.Location = New System.Drawing.Point(175, 266)
        Me.TB_Series_PG.Name = "TB_Series_PG"
        Me.TB_Series_PG.ReadOnly = True
        Me.TB_Series_PG.Size = New System.Drawing.Size(94, 20)
        Me.TB_Series_PG.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Gainsboro
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(113, 266)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 20)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "PG"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PB_Series_Season
        '
        Me.PB_Series_Season.BackColor = System.Drawing.Color.Transparent
        Me.PB_Series_Season.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Series_Season.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Series_Season.Location = New System.Drawing.Point(2, 160)
        Me.PB_Series_Season.MaximumSize = New System.Drawing.Size(143, 210)
        Me.PB_Series_Season.Name = "PB_Series_Season"
        Me.PB_Series_Season.Size = New System.Drawing.Size(104, 150)
        Me.PB_Series_Season.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Series_Season.TabIndex = 32
        Me.PB_Series_Season.TabStop = False
        '
        'TB_Series_Director
        '
        Me.TB_Series_Director.BackColor = System.Drawing.Color.White
        Me.TB_Series_Director.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Director.Location = New System.Drawing.Point(175, 188)
        Me.TB_Series_Director.Name = "TB_Series_Director"
        Me.TB_Series_Director.ReadOnly = True
        Me.TB_Series_Director.Size = New System.Drawing.Size(387, 20)
        Me.TB_Series_Director.TabIndex = 28
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Gainsboro
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(113, 188)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 20)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Director"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Series_Writer
        '
        Me.TB_Series_Writer.BackColor = System.Drawing.Color.White
        Me.TB_Series_Writer.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Writer.Location = New System.Drawing.Point(175, 214)
        Me.TB_Series_Writer.Name = "TB_Series_Writer"
        Me.TB_Series_Writer.ReadOnly = True
        Me.TB_Series_Writer.Size = New System.Drawing.Size(387, 20)
        Me.TB_Series_Writer.TabIndex = 26
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Gainsboro
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(113, 214)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 20)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Writer"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Series_Episode
        '
        Me.TB_Series_Episode.BackColor = System.Drawing.Color.White
        Me.TB_Series_Episode.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Episode.Location = New System.Drawing.Point(74, 136)
        Me.TB_Series_Episode.Name = "TB_Series_Episode"
        Me.TB_Series_Episode.ReadOnly = True
        Me.TB_Series_Episode.Size = New System.Drawing.Size(32, 20)
        Me.TB_Series_Episode.TabIndex = 23
        Me.TB_Series_Episode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_Series_Ep_Title
        '
        Me.TB_Series_Ep_Title.BackColor = System.Drawing.Color.White
        Me.TB_Series_Ep_Title.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Ep_Title.Location = New System.Drawing.Point(175, 136)
        Me.TB_Series_Ep_Title.Name = "TB_Series_Ep_Title"
        Me.TB_Series_Ep_Title.ReadOnly = True
        Me.TB_Series_Ep_Title.Size = New System.Drawing.Size(314, 20)
        Me.TB_Series_Ep_Title.TabIndex = 18
        Me.TB_Series_Ep_Title.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_Series_Aired
        '
        Me.TB_Series_Aired.BackColor = System.Drawing.Color.White
        Me.TB_Series_Aired.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Aired.Location = New System.Drawing.Point(175, 162)
        Me.TB_Series_Aired.Name = "TB_Series_Aired"
        Me.TB_Series_Aired.ReadOnly = True
        Me.TB_Series_Aired.Size = New System.Drawing.Size(94, 20)
        Me.TB_Series_Aired.TabIndex = 9
        Me.TB_Series_Aired.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_Series_Name
        '
        Me.TB_Series_Name.BackColor = System.Drawing.Color.Azure
        Me.TB_Series_Name.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TB_Series_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Series_Name.ForeColor = System.Drawing.Color.Black
        Me.TB_Series_Name.Location = New System.Drawing.Point(67, 3)
        Me.TB_Series_Name.Name = "TB_Series_Name"
        Me.TB_Series_Name.Size = New System.Drawing.Size(368, 20)
        Me.TB_Series_Name.TabIndex = 4
        Me.TB_Series_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_Series_Banner
        '
        Me.PB_Series_Banner.BackColor = System.Drawing.Color.Transparent
        Me.PB_Series_Banner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Series_Banner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Series_Banner.Location = New System.Drawing.Point(2, 28)
        Me.PB_Series_Banner.Name = "PB_Series_Banner"
        Me.PB_Series_Banner.Size = New System.Drawing.Size(560, 104)
        Me.PB_Series_Banner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Series_Banner.TabIndex = 33
        Me.PB_Series_Banner.TabStop = False
        '
        'TabPage_Cast
        '
        Me.TabPage_Cast.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_Cast.Controls.Add(Me.Label_Cast_Image)
        Me.TabPage_Cast.Controls.Add(Me.Panel_Cast)
        Me.TabPage_Cast.Controls.Add(Me.PB_DWL_Banners)
        Me.TabPage_Cast.Controls.Add(Me.PB_Blank_Actor)
        Me.TabPage_Cast.Controls.Add(Me.PB_NOT_Screens)
        Me.TabPage_Cast.Controls.Add(Me.PB_NOT_Seasons)
        Me.TabPage_Cast.Controls.Add(Me.PB_NOT_Banners)
        Me.TabPage_Cast.Controls.Add(Me.PBAR_Cast)
        Me.TabPage_Cast.Controls.Add(Me.ListView_Cast)
        Me.TabPage_Cast.Controls.Add(Me.PB_Cast_Actor)
        Me.TabPage_Cast.ForeColor = System.Drawing.Color.Black
        Me.TabPage_Cast.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Cast.Name = "TabPage_Cast"
        Me.TabPage_Cast.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Cast.TabIndex = 1
        Me.TabPage_Cast.Text = "Cast"
        Me.TabPage_Cast.UseVisualStyleBackColor = True
        '
        'Panel_Cast
        '
        Me.Panel_Cast.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Cast.AutoScroll = True
        Me.Panel_Cast.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Cast.Location = New System.Drawing.Point(2, 212)
        Me.Panel_Cast.Name = "Panel_Cast"
        Me.Panel_Cast.Size = New System.Drawing.Size(562, 265)
        Me.Panel_Cast.TabIndex = 9
        Me.Panel_Cast.Tag = ""
        '
        'Label_Cast_Image
        '
        Me.Label_Cast_Image.BackColor = System.Drawing.Color.AliceBlue
        Me.Label_Cast_Image.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cast_Image.ForeColor = System.Drawing.Color.Black
        Me.Label_Cast_Image.Location = New System.Drawing.Point(2, 335)
        Me.Label_Cast_Image.Name = "Label_Cast_Image"
        Me.Label_Cast_Image.Size = New System.Drawing.Size(562, 20)
        Me.Label_Cast_Image.TabIndex = 10
        Me.Label_Cast_Image.Text = "Downloading images"
        Me.Label_Cast_Image.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Cast_Image.Visible = False
        '
        'PB_DWL_Banners
        '
        Me.PB_DWL_Banners.BackColor = System.Drawing.Color.Transparent
        Me.PB_DWL_Banners.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_DWL_Banners.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_DWL_Banners.Image = CType(resources.GetObject("PB_DWL_Banners.Image"), System.Drawing.Image)
        Me.PB_DWL_Banners.Location = New System.Drawing.Point(54, 347)
        Me.PB_DWL_Banners.Name = "PB_DWL_Banners"
        Me.PB_DWL_Banners.Size = New System.Drawing.Size(530, 98)
        Me.PB_DWL_Banners.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_DWL_Banners.TabIndex = 81
        Me.PB_DWL_Banners.TabStop = False
        Me.PB_DWL_Banners.Visible = False
        '
        'PB_Blank_Actor
        '
        Me.PB_Blank_Actor.BackColor = System.Drawing.Color.Transparent
        Me.PB_Blank_Actor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Blank_Actor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Blank_Actor.Image = CType(resources.GetObject("PB_Blank_Actor.Image"), System.Drawing.Image)
        Me.PB_Blank_Actor.Location = New System.Drawing.Point(422, 240)
        Me.PB_Blank_Actor.Name = "PB_Blank_Actor"
        Me.PB_Blank_Actor.Size = New System.Drawing.Size(137, 205)
        Me.PB_Blank_Actor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Blank_Actor.TabIndex = 80
        Me.PB_Blank_Actor.TabStop = False
        Me.PB_Blank_Actor.Tag = ""
        '
        'PB_NOT_Screens
        '
        Me.PB_NOT_Screens.BackColor = System.Drawing.Color.Transparent
        Me.PB_NOT_Screens.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_NOT_Screens.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_NOT_Screens.Image = CType(resources.GetObject("PB_NOT_Screens.Image"), System.Drawing.Image)
        Me.PB_NOT_Screens.Location = New System.Drawing.Point(141, 116)
        Me.PB_NOT_Screens.Name = "PB_NOT_Screens"
        Me.PB_NOT_Screens.Size = New System.Drawing.Size(198, 110)
        Me.PB_NOT_Screens.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_NOT_Screens.TabIndex = 75
        Me.PB_NOT_Screens.TabStop = False
        Me.PB_NOT_Screens.Visible = False
        '
        'PB_NOT_Seasons
        '
        Me.PB_NOT_Seasons.BackColor = System.Drawing.Color.Transparent
        Me.PB_NOT_Seasons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_NOT_Seasons.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_NOT_Seasons.Image = CType(resources.GetObject("PB_NOT_Seasons.Image"), System.Drawing.Image)
        Me.PB_NOT_Seasons.Location = New System.Drawing.Point(26, 76)
        Me.PB_NOT_Seasons.Name = "PB_NOT_Seasons"
        Me.PB_NOT_Seasons.Size = New System.Drawing.Size(104, 150)
        Me.PB_NOT_Seasons.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_NOT_Seasons.TabIndex = 76
        Me.PB_NOT_Seasons.TabStop = False
        Me.PB_NOT_Seasons.Visible = False
        '
        'PB_NOT_Banners
        '
        Me.PB_NOT_Banners.BackColor = System.Drawing.Color.Transparent
        Me.PB_NOT_Banners.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_NOT_Banners.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_NOT_Banners.Image = CType(resources.GetObject("PB_NOT_Banners.Image"), System.Drawing.Image)
        Me.PB_NOT_Banners.Location = New System.Drawing.Point(81, 243)
        Me.PB_NOT_Banners.Name = "PB_NOT_Banners"
        Me.PB_NOT_Banners.Size = New System.Drawing.Size(530, 98)
        Me.PB_NOT_Banners.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_NOT_Banners.TabIndex = 74
        Me.PB_NOT_Banners.TabStop = False
        Me.PB_NOT_Banners.Visible = False
        '
        'PBAR_Cast
        '
        Me.PBAR_Cast.BackColor = System.Drawing.Color.White
        Me.PBAR_Cast.Location = New System.Drawing.Point(429, 196)
        Me.PBAR_Cast.Name = "PBAR_Cast"
        Me.PBAR_Cast.Size = New System.Drawing.Size(133, 10)
        Me.PBAR_Cast.TabIndex = 79
        Me.PBAR_Cast.Visible = False
        '
        'PB_Cast_Actor
        '
        Me.PB_Cast_Actor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Cast_Actor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Cast_Actor.Location = New System.Drawing.Point(427, 3)
        Me.PB_Cast_Actor.Name = "PB_Cast_Actor"
        Me.PB_Cast_Actor.Size = New System.Drawing.Size(137, 205)
        Me.PB_Cast_Actor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Cast_Actor.TabIndex = 8
        Me.PB_Cast_Actor.TabStop = False
        Me.PB_Cast_Actor.Tag = ""
        '
        'TabPage_Posters
        '
        Me.TabPage_Posters.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_Posters.Controls.Add(Me.Label_Posters_Page)
        Me.TabPage_Posters.Controls.Add(Me.PBAR_Posters_6)
        Me.TabPage_Posters.Controls.Add(Me.PBAR_Posters_5)
        Me.TabPage_Posters.Controls.Add(Me.PBAR_Posters_4)
        Me.TabPage_Posters.Controls.Add(Me.PBAR_Posters_3)
        Me.TabPage_Posters.Controls.Add(Me.PBAR_Posters_2)
        Me.TabPage_Posters.Controls.Add(Me.PBAR_Posters_1)
        Me.TabPage_Posters.Controls.Add(Me.PB_DWL_Posters)
        Me.TabPage_Posters.Controls.Add(Me.Label_Posters_Next)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_Next)
        Me.TabPage_Posters.Controls.Add(Me.Label_Posters_Prev)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_Prev)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_5)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_3)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_2)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_4)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_1)
        Me.TabPage_Posters.Controls.Add(Me.PB_Posters_6)
        Me.TabPage_Posters.ForeColor = System.Drawing.Color.Black
        Me.TabPage_Posters.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Posters.Name = "TabPage_Posters"
        Me.TabPage_Posters.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Posters.TabIndex = 2
        Me.TabPage_Posters.Text = "Posters"
        Me.TabPage_Posters.UseVisualStyleBackColor = True
        '
        'Label_Posters_Page
        '
        Me.Label_Posters_Page.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Posters_Page.BackColor = System.Drawing.Color.Transparent
        Me.Label_Posters_Page.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Posters_Page.ForeColor = System.Drawing.Color.Black
        Me.Label_Posters_Page.Location = New System.Drawing.Point(214, 456)
        Me.Label_Posters_Page.Name = "Label_Posters_Page"
        Me.Label_Posters_Page.Size = New System.Drawing.Size(139, 14)
        Me.Label_Posters_Page.TabIndex = 71
        Me.Label_Posters_Page.Text = "Page 1/1"
        Me.Label_Posters_Page.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PBAR_Posters_6
        '
        Me.PBAR_Posters_6.BackColor = System.Drawing.Color.White
        Me.PBAR_Posters_6.Location = New System.Drawing.Point(387, 421)
        Me.PBAR_Posters_6.Name = "PBAR_Posters_6"
        Me.PBAR_Posters_6.Size = New System.Drawing.Size(139, 10)
        Me.PBAR_Posters_6.TabIndex = 83
        Me.PBAR_Posters_6.Visible = False
        '
        'PBAR_Posters_5
        '
        Me.PBAR_Posters_5.BackColor = System.Drawing.Color.White
        Me.PBAR_Posters_5.Location = New System.Drawing.Point(214, 421)
        Me.PBAR_Posters_5.Name = "PBAR_Posters_5"
        Me.PBAR_Posters_5.Size = New System.Drawing.Size(139, 10)
        Me.PBAR_Posters_5.TabIndex = 82
        Me.PBAR_Posters_5.Visible = False
        '
        'PBAR_Posters_4
        '
        Me.PBAR_Posters_4.BackColor = System.Drawing.Color.White
        Me.PBAR_Posters_4.Location = New System.Drawing.Point(41, 421)
        Me.PBAR_Posters_4.Name = "PBAR_Posters_4"
        Me.PBAR_Posters_4.Size = New System.Drawing.Size(139, 10)
        Me.PBAR_Posters_4.TabIndex = 81
        Me.PBAR_Posters_4.Visible = False
        '
        'PBAR_Posters_3
        '
        Me.PBAR_Posters_3.BackColor = System.Drawing.Color.White
        Me.PBAR_Posters_3.Location = New System.Drawing.Point(387, 204)
        Me.PBAR_Posters_3.Name = "PBAR_Posters_3"
        Me.PBAR_Posters_3.Size = New System.Drawing.Size(139, 10)
        Me.PBAR_Posters_3.TabIndex = 80
        Me.PBAR_Posters_3.Visible = False
        '
        'PBAR_Posters_2
        '
        Me.PBAR_Posters_2.BackColor = System.Drawing.Color.White
        Me.PBAR_Posters_2.Location = New System.Drawing.Point(214, 204)
        Me.PBAR_Posters_2.Name = "PBAR_Posters_2"
        Me.PBAR_Posters_2.Size = New System.Drawing.Size(139, 10)
        Me.PBAR_Posters_2.TabIndex = 79
        Me.PBAR_Posters_2.Visible = False
        '
        'PBAR_Posters_1
        '
        Me.PBAR_Posters_1.BackColor = System.Drawing.Color.White
        Me.PBAR_Posters_1.Location = New System.Drawing.Point(41, 204)
        Me.PBAR_Posters_1.Name = "PBAR_Posters_1"
        Me.PBAR_Posters_1.Size = New System.Drawing.Size(139, 10)
        Me.PBAR_Posters_1.TabIndex = 78
        Me.PBAR_Posters_1.Visible = False
        '
        'PB_DWL_Posters
        '
        Me.PB_DWL_Posters.BackColor = System.Drawing.Color.Transparent
        Me.PB_DWL_Posters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_DWL_Posters.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_DWL_Posters.Image = CType(resources.GetObject("PB_DWL_Posters.Image"), System.Drawing.Image)
        Me.PB_DWL_Posters.Location = New System.Drawing.Point(310, 24)
        Me.PB_DWL_Posters.Name = "PB_DWL_Posters"
        Me.PB_DWL_Posters.Size = New System.Drawing.Size(143, 210)
        Me.PB_DWL_Posters.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_DWL_Posters.TabIndex = 72
        Me.PB_DWL_Posters.TabStop = False
        Me.PB_DWL_Posters.Tag = ""
        Me.PB_DWL_Posters.Visible = False
        '
        'Label_Posters_Next
        '
        Me.Label_Posters_Next.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Posters_Next.AutoSize = True
        Me.Label_Posters_Next.BackColor = System.Drawing.Color.Transparent
        Me.Label_Posters_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Posters_Next.ForeColor = System.Drawing.Color.Black
        Me.Label_Posters_Next.Location = New System.Drawing.Point(434, 454)
        Me.Label_Posters_Next.Name = "Label_Posters_Next"
        Me.Label_Posters_Next.Size = New System.Drawing.Size(56, 13)
        Me.Label_Posters_Next.TabIndex = 70
        Me.Label_Posters_Next.Text = "Next page"
        '
        'PB_Posters_Next
        '
        Me.PB_Posters_Next.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Posters_Next.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_Next.Image = CType(resources.GetObject("PB_Posters_Next.Image"), System.Drawing.Image)
        Me.PB_Posters_Next.Location = New System.Drawing.Point(496, 444)
        Me.PB_Posters_Next.Name = "PB_Posters_Next"
        Me.PB_Posters_Next.Size = New System.Drawing.Size(32, 32)
        Me.PB_Posters_Next.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Posters_Next.TabIndex = 69
        Me.PB_Posters_Next.TabStop = False
        '
        'Label_Posters_Prev
        '
        Me.Label_Posters_Prev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Posters_Prev.AutoSize = True
        Me.Label_Posters_Prev.BackColor = System.Drawing.Color.Transparent
        Me.Label_Posters_Prev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Posters_Prev.ForeColor = System.Drawing.Color.Black
        Me.Label_Posters_Prev.Location = New System.Drawing.Point(77, 454)
        Me.Label_Posters_Prev.Name = "Label_Posters_Prev"
        Me.Label_Posters_Prev.Size = New System.Drawing.Size(75, 13)
        Me.Label_Posters_Prev.TabIndex = 68
        Me.Label_Posters_Prev.Text = "Previous page"
        '
        'PB_Posters_Prev
        '
        Me.PB_Posters_Prev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Posters_Prev.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_Prev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_Prev.Image = CType(resources.GetObject("PB_Posters_Prev.Image"), System.Drawing.Image)
        Me.PB_Posters_Prev.Location = New System.Drawing.Point(39, 444)
        Me.PB_Posters_Prev.Name = "PB_Posters_Prev"
        Me.PB_Posters_Prev.Size = New System.Drawing.Size(32, 32)
        Me.PB_Posters_Prev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Posters_Prev.TabIndex = 50
        Me.PB_Posters_Prev.TabStop = False
        '
        'PB_Posters_5
        '
        Me.PB_Posters_5.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Posters_5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_5.Location = New System.Drawing.Point(212, 223)
        Me.PB_Posters_5.Name = "PB_Posters_5"
        Me.PB_Posters_5.Size = New System.Drawing.Size(143, 210)
        Me.PB_Posters_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Posters_5.TabIndex = 15
        Me.PB_Posters_5.TabStop = False
        Me.PB_Posters_5.Tag = ""
        '
        'PB_Posters_3
        '
        Me.PB_Posters_3.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Posters_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_3.Location = New System.Drawing.Point(385, 6)
        Me.PB_Posters_3.Name = "PB_Posters_3"
        Me.PB_Posters_3.Size = New System.Drawing.Size(143, 210)
        Me.PB_Posters_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Posters_3.TabIndex = 13
        Me.PB_Posters_3.TabStop = False
        Me.PB_Posters_3.Tag = ""
        '
        'PB_Posters_2
        '
        Me.PB_Posters_2.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Posters_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_2.Location = New System.Drawing.Point(212, 6)
        Me.PB_Posters_2.Name = "PB_Posters_2"
        Me.PB_Posters_2.Size = New System.Drawing.Size(143, 210)
        Me.PB_Posters_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Posters_2.TabIndex = 12
        Me.PB_Posters_2.TabStop = False
        Me.PB_Posters_2.Tag = ""
        '
        'PB_Posters_4
        '
        Me.PB_Posters_4.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Posters_4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_4.Location = New System.Drawing.Point(39, 223)
        Me.PB_Posters_4.Name = "PB_Posters_4"
        Me.PB_Posters_4.Size = New System.Drawing.Size(143, 210)
        Me.PB_Posters_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Posters_4.TabIndex = 11
        Me.PB_Posters_4.TabStop = False
        Me.PB_Posters_4.Tag = ""
        '
        'PB_Posters_1
        '
        Me.PB_Posters_1.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Posters_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_1.Location = New System.Drawing.Point(39, 6)
        Me.PB_Posters_1.Name = "PB_Posters_1"
        Me.PB_Posters_1.Size = New System.Drawing.Size(143, 210)
        Me.PB_Posters_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Posters_1.TabIndex = 10
        Me.PB_Posters_1.TabStop = False
        Me.PB_Posters_1.Tag = ""
        '
        'PB_Posters_6
        '
        Me.PB_Posters_6.BackColor = System.Drawing.Color.Transparent
        Me.PB_Posters_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Posters_6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Posters_6.Location = New System.Drawing.Point(385, 223)
        Me.PB_Posters_6.Name = "PB_Posters_6"
        Me.PB_Posters_6.Size = New System.Drawing.Size(143, 210)
        Me.PB_Posters_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Posters_6.TabIndex = 16
        Me.PB_Posters_6.TabStop = False
        Me.PB_Posters_6.Tag = ""
        '
        'TabPage_Fanart
        '
        Me.TabPage_Fanart.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_Fanart.Controls.Add(Me.PB_DWL_Screens)
        Me.TabPage_Fanart.Controls.Add(Me.Label_Fanart_Prev)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_Next)
        Me.TabPage_Fanart.Controls.Add(Me.Label_Fanart_Page)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_Prev)
        Me.TabPage_Fanart.Controls.Add(Me.PBAR_Fanart_6)
        Me.TabPage_Fanart.Controls.Add(Me.PBAR_Fanart_5)
        Me.TabPage_Fanart.Controls.Add(Me.PBAR_Fanart_4)
        Me.TabPage_Fanart.Controls.Add(Me.PBAR_Fanart_3)
        Me.TabPage_Fanart.Controls.Add(Me.PBAR_Fanart_2)
        Me.TabPage_Fanart.Controls.Add(Me.PBAR_Fanart_1)
        Me.TabPage_Fanart.Controls.Add(Me.PB_DWL_Fanart)
        Me.TabPage_Fanart.Controls.Add(Me.Label_Fanart_Next)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_6)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_5)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_4)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_3)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_2)
        Me.TabPage_Fanart.Controls.Add(Me.PB_Fanart_1)
        Me.TabPage_Fanart.ForeColor = System.Drawing.Color.Black
        Me.TabPage_Fanart.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Fanart.Name = "TabPage_Fanart"
        Me.TabPage_Fanart.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Fanart.TabIndex = 3
        Me.TabPage_Fanart.Text = "Fan art"
        Me.TabPage_Fanart.UseVisualStyleBackColor = True
        '
        'PB_DWL_Screens
        '
        Me.PB_DWL_Screens.BackColor = System.Drawing.Color.Transparent
        Me.PB_DWL_Screens.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_DWL_Screens.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_DWL_Screens.Image = CType(resources.GetObject("PB_DWL_Screens.Image"), System.Drawing.Image)
        Me.PB_DWL_Screens.Location = New System.Drawing.Point(183, 165)
        Me.PB_DWL_Screens.Name = "PB_DWL_Screens"
        Me.PB_DWL_Screens.Size = New System.Drawing.Size(198, 110)
        Me.PB_DWL_Screens.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_DWL_Screens.TabIndex = 83
        Me.PB_DWL_Screens.TabStop = False
        Me.PB_DWL_Screens.Visible = False
        '
        'Label_Fanart_Prev
        '
        Me.Label_Fanart_Prev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Fanart_Prev.AutoSize = True
        Me.Label_Fanart_Prev.BackColor = System.Drawing.Color.Transparent
        Me.Label_Fanart_Prev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Fanart_Prev.ForeColor = System.Drawing.Color.Black
        Me.Label_Fanart_Prev.Location = New System.Drawing.Point(62, 454)
        Me.Label_Fanart_Prev.Name = "Label_Fanart_Prev"
        Me.Label_Fanart_Prev.Size = New System.Drawing.Size(75, 13)
        Me.Label_Fanart_Prev.TabIndex = 73
        Me.Label_Fanart_Prev.Text = "Previous page"
        '
        'PB_Fanart_Next
        '
        Me.PB_Fanart_Next.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Fanart_Next.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_Next.Image = CType(resources.GetObject("PB_Fanart_Next.Image"), System.Drawing.Image)
        Me.PB_Fanart_Next.Location = New System.Drawing.Point(509, 444)
        Me.PB_Fanart_Next.Name = "PB_Fanart_Next"
        Me.PB_Fanart_Next.Size = New System.Drawing.Size(32, 32)
        Me.PB_Fanart_Next.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Fanart_Next.TabIndex = 74
        Me.PB_Fanart_Next.TabStop = False
        '
        'Label_Fanart_Page
        '
        Me.Label_Fanart_Page.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Fanart_Page.BackColor = System.Drawing.Color.Transparent
        Me.Label_Fanart_Page.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Fanart_Page.ForeColor = System.Drawing.Color.Black
        Me.Label_Fanart_Page.Location = New System.Drawing.Point(214, 456)
        Me.Label_Fanart_Page.Name = "Label_Fanart_Page"
        Me.Label_Fanart_Page.Size = New System.Drawing.Size(139, 14)
        Me.Label_Fanart_Page.TabIndex = 76
        Me.Label_Fanart_Page.Text = "Page 1/1"
        Me.Label_Fanart_Page.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PB_Fanart_Prev
        '
        Me.PB_Fanart_Prev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Fanart_Prev.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_Prev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_Prev.Image = CType(resources.GetObject("PB_Fanart_Prev.Image"), System.Drawing.Image)
        Me.PB_Fanart_Prev.Location = New System.Drawing.Point(24, 444)
        Me.PB_Fanart_Prev.Name = "PB_Fanart_Prev"
        Me.PB_Fanart_Prev.Size = New System.Drawing.Size(32, 32)
        Me.PB_Fanart_Prev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Fanart_Prev.TabIndex = 72
        Me.PB_Fanart_Prev.TabStop = False
        '
        'PBAR_Fanart_6
        '
        Me.PBAR_Fanart_6.BackColor = System.Drawing.Color.White
        Me.PBAR_Fanart_6.Location = New System.Drawing.Point(292, 428)
        Me.PBAR_Fanart_6.Name = "PBAR_Fanart_6"
        Me.PBAR_Fanart_6.Size = New System.Drawing.Size(248, 10)
        Me.PBAR_Fanart_6.TabIndex = 82
        Me.PBAR_Fanart_6.Visible = False
        '
        'PBAR_Fanart_5
        '
        Me.PBAR_Fanart_5.BackColor = System.Drawing.Color.White
        Me.PBAR_Fanart_5.Location = New System.Drawing.Point(25, 428)
        Me.PBAR_Fanart_5.Name = "PBAR_Fanart_5"
        Me.PBAR_Fanart_5.Size = New System.Drawing.Size(248, 10)
        Me.PBAR_Fanart_5.TabIndex = 81
        Me.PBAR_Fanart_5.Visible = False
        '
        'PBAR_Fanart_4
        '
        Me.PBAR_Fanart_4.BackColor = System.Drawing.Color.White
        Me.PBAR_Fanart_4.Location = New System.Drawing.Point(292, 281)
        Me.PBAR_Fanart_4.Name = "PBAR_Fanart_4"
        Me.PBAR_Fanart_4.Size = New System.Drawing.Size(248, 10)
        Me.PBAR_Fanart_4.TabIndex = 80
        Me.PBAR_Fanart_4.Visible = False
        '
        'PBAR_Fanart_3
        '
        Me.PBAR_Fanart_3.BackColor = System.Drawing.Color.White
        Me.PBAR_Fanart_3.Location = New System.Drawing.Point(25, 281)
        Me.PBAR_Fanart_3.Name = "PBAR_Fanart_3"
        Me.PBAR_Fanart_3.Size = New System.Drawing.Size(248, 10)
        Me.PBAR_Fanart_3.TabIndex = 79
        Me.PBAR_Fanart_3.Visible = False
        '
        'PBAR_Fanart_2
        '
        Me.PBAR_Fanart_2.BackColor = System.Drawing.Color.White
        Me.PBAR_Fanart_2.Location = New System.Drawing.Point(292, 134)
        Me.PBAR_Fanart_2.Name = "PBAR_Fanart_2"
        Me.PBAR_Fanart_2.Size = New System.Drawing.Size(248, 10)
        Me.PBAR_Fanart_2.TabIndex = 78
        Me.PBAR_Fanart_2.Visible = False
        '
        'PBAR_Fanart_1
        '
        Me.PBAR_Fanart_1.BackColor = System.Drawing.Color.White
        Me.PBAR_Fanart_1.Location = New System.Drawing.Point(25, 134)
        Me.PBAR_Fanart_1.Name = "PBAR_Fanart_1"
        Me.PBAR_Fanart_1.Size = New System.Drawing.Size(248, 10)
        Me.PBAR_Fanart_1.TabIndex = 77
        Me.PBAR_Fanart_1.Visible = False
        '
        'PB_DWL_Fanart
        '
        Me.PB_DWL_Fanart.BackColor = System.Drawing.Color.Transparent
        Me.PB_DWL_Fanart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_DWL_Fanart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_DWL_Fanart.Image = CType(resources.GetObject("PB_DWL_Fanart.Image"), System.Drawing.Image)
        Me.PB_DWL_Fanart.Location = New System.Drawing.Point(136, -42)
        Me.PB_DWL_Fanart.Name = "PB_DWL_Fanart"
        Me.PB_DWL_Fanart.Size = New System.Drawing.Size(252, 142)
        Me.PB_DWL_Fanart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_DWL_Fanart.TabIndex = 13
        Me.PB_DWL_Fanart.TabStop = False
        Me.PB_DWL_Fanart.Tag = ""
        Me.PB_DWL_Fanart.Visible = False
        '
        'Label_Fanart_Next
        '
        Me.Label_Fanart_Next.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Fanart_Next.AutoSize = True
        Me.Label_Fanart_Next.BackColor = System.Drawing.Color.Transparent
        Me.Label_Fanart_Next.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Fanart_Next.ForeColor = System.Drawing.Color.Black
        Me.Label_Fanart_Next.Location = New System.Drawing.Point(447, 454)
        Me.Label_Fanart_Next.Name = "Label_Fanart_Next"
        Me.Label_Fanart_Next.Size = New System.Drawing.Size(56, 13)
        Me.Label_Fanart_Next.TabIndex = 75
        Me.Label_Fanart_Next.Text = "Next page"
        '
        'PB_Fanart_6
        '
        Me.PB_Fanart_6.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Fanart_6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_6.Location = New System.Drawing.Point(290, 298)
        Me.PB_Fanart_6.Name = "PB_Fanart_6"
        Me.PB_Fanart_6.Size = New System.Drawing.Size(252, 142)
        Me.PB_Fanart_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Fanart_6.TabIndex = 17
        Me.PB_Fanart_6.TabStop = False
        Me.PB_Fanart_6.Tag = ""
        '
        'PB_Fanart_5
        '
        Me.PB_Fanart_5.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Fanart_5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_5.Location = New System.Drawing.Point(23, 298)
        Me.PB_Fanart_5.Name = "PB_Fanart_5"
        Me.PB_Fanart_5.Size = New System.Drawing.Size(252, 142)
        Me.PB_Fanart_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Fanart_5.TabIndex = 16
        Me.PB_Fanart_5.TabStop = False
        Me.PB_Fanart_5.Tag = ""
        '
        'PB_Fanart_4
        '
        Me.PB_Fanart_4.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Fanart_4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_4.Location = New System.Drawing.Point(290, 151)
        Me.PB_Fanart_4.Name = "PB_Fanart_4"
        Me.PB_Fanart_4.Size = New System.Drawing.Size(252, 142)
        Me.PB_Fanart_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Fanart_4.TabIndex = 15
        Me.PB_Fanart_4.TabStop = False
        Me.PB_Fanart_4.Tag = ""
        '
        'PB_Fanart_3
        '
        Me.PB_Fanart_3.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Fanart_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_3.Location = New System.Drawing.Point(23, 151)
        Me.PB_Fanart_3.Name = "PB_Fanart_3"
        Me.PB_Fanart_3.Size = New System.Drawing.Size(252, 142)
        Me.PB_Fanart_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Fanart_3.TabIndex = 14
        Me.PB_Fanart_3.TabStop = False
        Me.PB_Fanart_3.Tag = ""
        '
        'PB_Fanart_2
        '
        Me.PB_Fanart_2.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Fanart_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_2.Location = New System.Drawing.Point(290, 5)
        Me.PB_Fanart_2.Name = "PB_Fanart_2"
        Me.PB_Fanart_2.Size = New System.Drawing.Size(252, 142)
        Me.PB_Fanart_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Fanart_2.TabIndex = 12
        Me.PB_Fanart_2.TabStop = False
        Me.PB_Fanart_2.Tag = ""
        '
        'PB_Fanart_1
        '
        Me.PB_Fanart_1.BackColor = System.Drawing.Color.Transparent
        Me.PB_Fanart_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Fanart_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Fanart_1.Location = New System.Drawing.Point(23, 4)
        Me.PB_Fanart_1.Name = "PB_Fanart_1"
        Me.PB_Fanart_1.Size = New System.Drawing.Size(252, 142)
        Me.PB_Fanart_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Fanart_1.TabIndex = 11
        Me.PB_Fanart_1.TabStop = False
        Me.PB_Fanart_1.Tag = ""
        '
        'TabPage_IMDB_Images
        '
        Me.TabPage_IMDB_Images.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_IMDB_Images.Controls.Add(Me.Button_IMDB_Stop)
        Me.TabPage_IMDB_Images.Controls.Add(Me.PBAR_IMDB)
        Me.TabPage_IMDB_Images.Controls.Add(Me.Label_IMDB_Images)
        Me.TabPage_IMDB_Images.Controls.Add(Me.Panel_IMDB_Images)
        Me.TabPage_IMDB_Images.ForeColor = System.Drawing.Color.Black
        Me.TabPage_IMDB_Images.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_IMDB_Images.Name = "TabPage_IMDB_Images"
        Me.TabPage_IMDB_Images.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_IMDB_Images.TabIndex = 9
        Me.TabPage_IMDB_Images.Text = "IMDb images"
        Me.TabPage_IMDB_Images.UseVisualStyleBackColor = True
        '
        'Panel_IMDB_Images
        '
        Me.Panel_IMDB_Images.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_IMDB_Images.AutoScroll = True
        Me.Panel_IMDB_Images.Location = New System.Drawing.Point(2, 3)
        Me.Panel_IMDB_Images.Name = "Panel_IMDB_Images"
        Me.Panel_IMDB_Images.Size = New System.Drawing.Size(562, 448)
        Me.Panel_IMDB_Images.TabIndex = 0
        '
        'Label_IMDB_Images
        '
        Me.Label_IMDB_Images.BackColor = System.Drawing.Color.Transparent
        Me.Label_IMDB_Images.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_IMDB_Images.ForeColor = System.Drawing.Color.Black
        Me.Label_IMDB_Images.Location = New System.Drawing.Point(2, 200)
        Me.Label_IMDB_Images.Name = "Label_IMDB_Images"
        Me.Label_IMDB_Images.Size = New System.Drawing.Size(562, 20)
        Me.Label_IMDB_Images.TabIndex = 1
        Me.Label_IMDB_Images.Text = "Select a series to view images!"
        Me.Label_IMDB_Images.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_IMDB_Images.Visible = False
        '
        'PBAR_IMDB
        '
        Me.PBAR_IMDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PBAR_IMDB.BackColor = System.Drawing.Color.White
        Me.PBAR_IMDB.Location = New System.Drawing.Point(4, 459)
        Me.PBAR_IMDB.Name = "PBAR_IMDB"
        Me.PBAR_IMDB.Size = New System.Drawing.Size(460, 10)
        Me.PBAR_IMDB.TabIndex = 2
        Me.PBAR_IMDB.Visible = False
        '
        'Button_IMDB_Stop
        '
        Me.Button_IMDB_Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_IMDB_Stop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_IMDB_Stop.Location = New System.Drawing.Point(474, 453)
        Me.Button_IMDB_Stop.Name = "Button_IMDB_Stop"
        Me.Button_IMDB_Stop.Size = New System.Drawing.Size(88, 23)
        Me.Button_IMDB_Stop.TabIndex = 3
        Me.Button_IMDB_Stop.Text = "Stop"
        Me.Button_IMDB_Stop.UseVisualStyleBackColor = True
        Me.Button_IMDB_Stop.Visible = False
        '
        'TabPage_Video
        '
        Me.TabPage_Video.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_Video.Controls.Add(Me.Panel_YouTube_Opening)
        Me.TabPage_Video.Controls.Add(Me.Button_Find_YouTube_Bloopers)
        Me.TabPage_Video.Controls.Add(Me.Button_Find_YouTube_Video)
        Me.TabPage_Video.Controls.Add(Me.Label_Video_URL)
        Me.TabPage_Video.Controls.Add(Me.Label_Video_Disclaimer)
        Me.TabPage_Video.Controls.Add(Me.Label_Line_Video)
        Me.TabPage_Video.Controls.Add(Me.Label_Video_Series)
        Me.TabPage_Video.Controls.Add(Me.WebBrowser_Video)
        Me.TabPage_Video.ForeColor = System.Drawing.Color.Black
        Me.TabPage_Video.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Video.Name = "TabPage_Video"
        Me.TabPage_Video.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Video.TabIndex = 5
        Me.TabPage_Video.Text = "Op. theme"
        Me.TabPage_Video.UseVisualStyleBackColor = True
        '
        'Panel_YouTube_Opening
        '
        Me.Panel_YouTube_Opening.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel_YouTube_Opening.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_YouTube_Opening.Controls.Add(Me.PB_Close_YT_Video)
        Me.Panel_YouTube_Opening.Controls.Add(Me.Panel_YouTube_Opening_Video)
        Me.Panel_YouTube_Opening.Controls.Add(Me.Label_YouTube_Opening)
        Me.Panel_YouTube_Opening.Location = New System.Drawing.Point(6, 376)
        Me.Panel_YouTube_Opening.Name = "Panel_YouTube_Opening"
        Me.Panel_YouTube_Opening.Size = New System.Drawing.Size(556, 98)
        Me.Panel_YouTube_Opening.TabIndex = 56
        Me.Panel_YouTube_Opening.Visible = False
        '
        'Label_YouTube_Opening
        '
        Me.Label_YouTube_Opening.BackColor = System.Drawing.Color.Transparent
        Me.Label_YouTube_Opening.ForeColor = System.Drawing.Color.Black
        Me.Label_YouTube_Opening.Location = New System.Drawing.Point(3, 2)
        Me.Label_YouTube_Opening.Name = "Label_YouTube_Opening"
        Me.Label_YouTube_Opening.Size = New System.Drawing.Size(526, 18)
        Me.Label_YouTube_Opening.TabIndex = 0
        Me.Label_YouTube_Opening.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_YouTube_Opening_Video
        '
        Me.Panel_YouTube_Opening_Video.AutoScroll = True
        Me.Panel_YouTube_Opening_Video.Location = New System.Drawing.Point(2, 22)
        Me.Panel_YouTube_Opening_Video.Name = "Panel_YouTube_Opening_Video"
        Me.Panel_YouTube_Opening_Video.Size = New System.Drawing.Size(550, 72)
        Me.Panel_YouTube_Opening_Video.TabIndex = 1
        '
        'PB_Close_YT_Video
        '
        Me.PB_Close_YT_Video.BackColor = System.Drawing.Color.Transparent
        Me.PB_Close_YT_Video.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Close_YT_Video.Image = CType(resources.GetObject("PB_Close_YT_Video.Image"), System.Drawing.Image)
        Me.PB_Close_YT_Video.Location = New System.Drawing.Point(535, 2)
        Me.PB_Close_YT_Video.Name = "PB_Close_YT_Video"
        Me.PB_Close_YT_Video.Size = New System.Drawing.Size(16, 16)
        Me.PB_Close_YT_Video.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Close_YT_Video.TabIndex = 2
        Me.PB_Close_YT_Video.TabStop = False
        '
        'Button_Find_YouTube_Video
        '
        Me.Button_Find_YouTube_Video.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Find_YouTube_Video.Enabled = False
        Me.Button_Find_YouTube_Video.Location = New System.Drawing.Point(6, 403)
        Me.Button_Find_YouTube_Video.Name = "Button_Find_YouTube_Video"
        Me.Button_Find_YouTube_Video.Size = New System.Drawing.Size(200, 23)
        Me.Button_Find_YouTube_Video.TabIndex = 57
        Me.Button_Find_YouTube_Video.Text = "Search related videos on YouTube"
        Me.Button_Find_YouTube_Video.UseVisualStyleBackColor = True
        '
        'Button_Find_YouTube_Bloopers
        '
        Me.Button_Find_YouTube_Bloopers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Find_YouTube_Bloopers.Enabled = False
        Me.Button_Find_YouTube_Bloopers.Location = New System.Drawing.Point(212, 403)
        Me.Button_Find_YouTube_Bloopers.Name = "Button_Find_YouTube_Bloopers"
        Me.Button_Find_YouTube_Bloopers.Size = New System.Drawing.Size(200, 23)
        Me.Button_Find_YouTube_Bloopers.TabIndex = 58
        Me.Button_Find_YouTube_Bloopers.Text = "Search bloopers on YouTube"
        Me.Button_Find_YouTube_Bloopers.UseVisualStyleBackColor = True
        '
        'Label_Video_URL
        '
        Me.Label_Video_URL.BackColor = System.Drawing.Color.Transparent
        Me.Label_Video_URL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Video_URL.Location = New System.Drawing.Point(6, 379)
        Me.Label_Video_URL.Name = "Label_Video_URL"
        Me.Label_Video_URL.Size = New System.Drawing.Size(556, 19)
        Me.Label_Video_URL.TabIndex = 54
        Me.Label_Video_URL.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_Video_Disclaimer
        '
        Me.Label_Video_Disclaimer.BackColor = System.Drawing.Color.Transparent
        Me.Label_Video_Disclaimer.Location = New System.Drawing.Point(6, 455)
        Me.Label_Video_Disclaimer.Name = "Label_Video_Disclaimer"
        Me.Label_Video_Disclaimer.Size = New System.Drawing.Size(556, 19)
        Me.Label_Video_Disclaimer.TabIndex = 53
        Me.Label_Video_Disclaimer.Text = "Disclaimer: this video has been found on Youtube. We don't host or produce any vid" & _
            "eo."
        Me.Label_Video_Disclaimer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_Line_Video
        '
        Me.Label_Line_Video.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Line_Video.Location = New System.Drawing.Point(5, 450)
        Me.Label_Line_Video.Name = "Label_Line_Video"
        Me.Label_Line_Video.Size = New System.Drawing.Size(558, 1)
        Me.Label_Line_Video.TabIndex = 52
        '
        'Label_Video_Series
        '
        Me.Label_Video_Series.BackColor = System.Drawing.Color.Gainsboro
        Me.Label_Video_Series.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_Video_Series.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Video_Series.ForeColor = System.Drawing.Color.Black
        Me.Label_Video_Series.Location = New System.Drawing.Point(4, 5)
        Me.Label_Video_Series.Name = "Label_Video_Series"
        Me.Label_Video_Series.Size = New System.Drawing.Size(557, 20)
        Me.Label_Video_Series.TabIndex = 44
        Me.Label_Video_Series.Text = "Series - Opening theme"
        Me.Label_Video_Series.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WebBrowser_Video
        '
        Me.WebBrowser_Video.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser_Video.Location = New System.Drawing.Point(4, 28)
        Me.WebBrowser_Video.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Video.Name = "WebBrowser_Video"
        Me.WebBrowser_Video.ScrollBarsEnabled = False
        Me.WebBrowser_Video.Size = New System.Drawing.Size(558, 347)
        Me.WebBrowser_Video.TabIndex = 0
        '
        'TabPage_VideoGallery
        '
        Me.TabPage_VideoGallery.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_9)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_8)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_7)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Video_Search)
        Me.TabPage_VideoGallery.Controls.Add(Me.TB_Video_Search)
        Me.TabPage_VideoGallery.Controls.Add(Me.Label11)
        Me.TabPage_VideoGallery.Controls.Add(Me.Label_Line_VideoGallery2)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_6)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_5)
        Me.TabPage_VideoGallery.Controls.Add(Me.Label_VideoGallery_Indexed)
        Me.TabPage_VideoGallery.Controls.Add(Me.ListView_VGallery_TVSeries)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Rotate_Videos)
        Me.TabPage_VideoGallery.Controls.Add(Me.Label12)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_4)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_3)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_2)
        Me.TabPage_VideoGallery.Controls.Add(Me.PB_Youtube_1)
        Me.TabPage_VideoGallery.Controls.Add(Me.Label_VideoGallery_Disclaimer)
        Me.TabPage_VideoGallery.Controls.Add(Me.ListView_VGallery_Anime)
        Me.TabPage_VideoGallery.Controls.Add(Me.WebBrowser_VideoGallery)
        Me.TabPage_VideoGallery.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_VideoGallery.Name = "TabPage_VideoGallery"
        Me.TabPage_VideoGallery.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_VideoGallery.TabIndex = 6
        Me.TabPage_VideoGallery.Text = "All Video"
        Me.TabPage_VideoGallery.UseVisualStyleBackColor = True
        '
        'PB_Youtube_9
        '
        Me.PB_Youtube_9.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_9.Location = New System.Drawing.Point(467, 363)
        Me.PB_Youtube_9.Name = "PB_Youtube_9"
        Me.PB_Youtube_9.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_9.TabIndex = 90
        Me.PB_Youtube_9.TabStop = False
        Me.PB_Youtube_9.Tag = ""
        '
        'PB_Youtube_8
        '
        Me.PB_Youtube_8.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_8.Location = New System.Drawing.Point(371, 363)
        Me.PB_Youtube_8.Name = "PB_Youtube_8"
        Me.PB_Youtube_8.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_8.TabIndex = 89
        Me.PB_Youtube_8.TabStop = False
        Me.PB_Youtube_8.Tag = ""
        '
        'PB_Youtube_7
        '
        Me.PB_Youtube_7.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_7.Location = New System.Drawing.Point(275, 363)
        Me.PB_Youtube_7.Name = "PB_Youtube_7"
        Me.PB_Youtube_7.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_7.TabIndex = 88
        Me.PB_Youtube_7.TabStop = False
        Me.PB_Youtube_7.Tag = ""
        '
        'PB_Video_Search
        '
        Me.PB_Video_Search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Video_Search.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Video_Search.Image = CType(resources.GetObject("PB_Video_Search.Image"), System.Drawing.Image)
        Me.PB_Video_Search.Location = New System.Drawing.Point(245, 2)
        Me.PB_Video_Search.Name = "PB_Video_Search"
        Me.PB_Video_Search.Size = New System.Drawing.Size(20, 20)
        Me.PB_Video_Search.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Video_Search.TabIndex = 87
        Me.PB_Video_Search.TabStop = False
        '
        'TB_Video_Search
        '
        Me.TB_Video_Search.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Video_Search.Location = New System.Drawing.Point(65, 2)
        Me.TB_Video_Search.Name = "TB_Video_Search"
        Me.TB_Video_Search.Size = New System.Drawing.Size(176, 20)
        Me.TB_Video_Search.TabIndex = 86
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Gainsboro
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(3, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 20)
        Me.Label11.TabIndex = 85
        Me.Label11.Text = "Search"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Line_VideoGallery2
        '
        Me.Label_Line_VideoGallery2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_Line_VideoGallery2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Line_VideoGallery2.Location = New System.Drawing.Point(5, 459)
        Me.Label_Line_VideoGallery2.Name = "Label_Line_VideoGallery2"
        Me.Label_Line_VideoGallery2.Size = New System.Drawing.Size(558, 1)
        Me.Label_Line_VideoGallery2.TabIndex = 83
        '
        'PB_Youtube_6
        '
        Me.PB_Youtube_6.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_6.Location = New System.Drawing.Point(467, 292)
        Me.PB_Youtube_6.Name = "PB_Youtube_6"
        Me.PB_Youtube_6.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_6.TabIndex = 82
        Me.PB_Youtube_6.TabStop = False
        Me.PB_Youtube_6.Tag = ""
        '
        'PB_Youtube_5
        '
        Me.PB_Youtube_5.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_5.Location = New System.Drawing.Point(371, 292)
        Me.PB_Youtube_5.Name = "PB_Youtube_5"
        Me.PB_Youtube_5.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_5.TabIndex = 81
        Me.PB_Youtube_5.TabStop = False
        Me.PB_Youtube_5.Tag = ""
        '
        'Label_VideoGallery_Indexed
        '
        Me.Label_VideoGallery_Indexed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_VideoGallery_Indexed.BackColor = System.Drawing.Color.Transparent
        Me.Label_VideoGallery_Indexed.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_VideoGallery_Indexed.Location = New System.Drawing.Point(5, 443)
        Me.Label_VideoGallery_Indexed.Name = "Label_VideoGallery_Indexed"
        Me.Label_VideoGallery_Indexed.Size = New System.Drawing.Size(559, 19)
        Me.Label_VideoGallery_Indexed.TabIndex = 80
        Me.Label_VideoGallery_Indexed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListView_VGallery_TVSeries
        '
        Me.ListView_VGallery_TVSeries.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_VGallery_TVSeries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Video_TV})
        Me.ListView_VGallery_TVSeries.FullRowSelect = True
        ListViewGroup1.Header = "TV series"
        ListViewGroup1.Name = "ListViewGroup_TVSeries"
        ListViewGroup1.Tag = "tvseries"
        Me.ListView_VGallery_TVSeries.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1})
        Me.ListView_VGallery_TVSeries.Location = New System.Drawing.Point(3, 216)
        Me.ListView_VGallery_TVSeries.MultiSelect = False
        Me.ListView_VGallery_TVSeries.Name = "ListView_VGallery_TVSeries"
        Me.ListView_VGallery_TVSeries.Size = New System.Drawing.Size(262, 216)
        Me.ListView_VGallery_TVSeries.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_VGallery_TVSeries.TabIndex = 79
        Me.ListView_VGallery_TVSeries.UseCompatibleStateImageBehavior = False
        Me.ListView_VGallery_TVSeries.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Video_TV
        '
        Me.ColumnHeader_Video_TV.Text = "Opening theme"
        Me.ColumnHeader_Video_TV.Width = 214
        '
        'PB_Rotate_Videos
        '
        Me.PB_Rotate_Videos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Rotate_Videos.BackColor = System.Drawing.Color.Transparent
        Me.PB_Rotate_Videos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Rotate_Videos.Image = CType(resources.GetObject("PB_Rotate_Videos.Image"), System.Drawing.Image)
        Me.PB_Rotate_Videos.Location = New System.Drawing.Point(540, 200)
        Me.PB_Rotate_Videos.Name = "PB_Rotate_Videos"
        Me.PB_Rotate_Videos.Size = New System.Drawing.Size(16, 16)
        Me.PB_Rotate_Videos.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Rotate_Videos.TabIndex = 78
        Me.PB_Rotate_Videos.TabStop = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(274, 202)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(286, 16)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "Random videos"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PB_Youtube_4
        '
        Me.PB_Youtube_4.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_4.Location = New System.Drawing.Point(275, 292)
        Me.PB_Youtube_4.Name = "PB_Youtube_4"
        Me.PB_Youtube_4.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_4.TabIndex = 60
        Me.PB_Youtube_4.TabStop = False
        Me.PB_Youtube_4.Tag = ""
        '
        'PB_Youtube_3
        '
        Me.PB_Youtube_3.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_3.Location = New System.Drawing.Point(467, 221)
        Me.PB_Youtube_3.Name = "PB_Youtube_3"
        Me.PB_Youtube_3.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_3.TabIndex = 59
        Me.PB_Youtube_3.TabStop = False
        Me.PB_Youtube_3.Tag = ""
        '
        'PB_Youtube_2
        '
        Me.PB_Youtube_2.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_2.Location = New System.Drawing.Point(371, 221)
        Me.PB_Youtube_2.Name = "PB_Youtube_2"
        Me.PB_Youtube_2.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_2.TabIndex = 58
        Me.PB_Youtube_2.TabStop = False
        Me.PB_Youtube_2.Tag = ""
        '
        'PB_Youtube_1
        '
        Me.PB_Youtube_1.BackColor = System.Drawing.Color.Transparent
        Me.PB_Youtube_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Youtube_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Youtube_1.Location = New System.Drawing.Point(275, 221)
        Me.PB_Youtube_1.Name = "PB_Youtube_1"
        Me.PB_Youtube_1.Size = New System.Drawing.Size(90, 68)
        Me.PB_Youtube_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Youtube_1.TabIndex = 57
        Me.PB_Youtube_1.TabStop = False
        Me.PB_Youtube_1.Tag = ""
        '
        'Label_VideoGallery_Disclaimer
        '
        Me.Label_VideoGallery_Disclaimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_VideoGallery_Disclaimer.BackColor = System.Drawing.Color.Transparent
        Me.Label_VideoGallery_Disclaimer.Location = New System.Drawing.Point(4, 463)
        Me.Label_VideoGallery_Disclaimer.Name = "Label_VideoGallery_Disclaimer"
        Me.Label_VideoGallery_Disclaimer.Size = New System.Drawing.Size(560, 19)
        Me.Label_VideoGallery_Disclaimer.TabIndex = 54
        Me.Label_VideoGallery_Disclaimer.Text = "Disclaimer: these videos has been found on Youtube. We don't host or produce any v" & _
            "ideo."
        Me.Label_VideoGallery_Disclaimer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListView_VGallery_Anime
        '
        Me.ListView_VGallery_Anime.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Video_Anime})
        Me.ListView_VGallery_Anime.FullRowSelect = True
        ListViewGroup2.Header = "Anime and cartoons"
        ListViewGroup2.Name = "ListViewGroup_Anime"
        ListViewGroup2.Tag = "anime"
        Me.ListView_VGallery_Anime.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup2})
        Me.ListView_VGallery_Anime.Location = New System.Drawing.Point(3, 25)
        Me.ListView_VGallery_Anime.MultiSelect = False
        Me.ListView_VGallery_Anime.Name = "ListView_VGallery_Anime"
        Me.ListView_VGallery_Anime.Size = New System.Drawing.Size(262, 188)
        Me.ListView_VGallery_Anime.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_VGallery_Anime.TabIndex = 0
        Me.ListView_VGallery_Anime.UseCompatibleStateImageBehavior = False
        Me.ListView_VGallery_Anime.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Video_Anime
        '
        Me.ColumnHeader_Video_Anime.Text = "Opening theme"
        Me.ColumnHeader_Video_Anime.Width = 214
        '
        'WebBrowser_VideoGallery
        '
        Me.WebBrowser_VideoGallery.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser_VideoGallery.Location = New System.Drawing.Point(271, 3)
        Me.WebBrowser_VideoGallery.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_VideoGallery.Name = "WebBrowser_VideoGallery"
        Me.WebBrowser_VideoGallery.ScrollBarsEnabled = False
        Me.WebBrowser_VideoGallery.Size = New System.Drawing.Size(290, 195)
        Me.WebBrowser_VideoGallery.TabIndex = 1
        '
        'TabPage_Bloopers
        '
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_6)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_5)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_4)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_3)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_2)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_1)
        Me.TabPage_Bloopers.Controls.Add(Me.Label_Line_Bloopers)
        Me.TabPage_Bloopers.Controls.Add(Me.Label_Bloopers_Indexed)
        Me.TabPage_Bloopers.Controls.Add(Me.Label_Bloopers_Disclaimer)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Rotate_Bloopers)
        Me.TabPage_Bloopers.Controls.Add(Me.Label16)
        Me.TabPage_Bloopers.Controls.Add(Me.PB_Bloopers_Search)
        Me.TabPage_Bloopers.Controls.Add(Me.TB_Bloopers_Search)
        Me.TabPage_Bloopers.Controls.Add(Me.Label15)
        Me.TabPage_Bloopers.Controls.Add(Me.ListView_Bloopers)
        Me.TabPage_Bloopers.Controls.Add(Me.WebBrowser_Bloopers)
        Me.TabPage_Bloopers.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Bloopers.Name = "TabPage_Bloopers"
        Me.TabPage_Bloopers.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Bloopers.TabIndex = 7
        Me.TabPage_Bloopers.Text = "Bloopers"
        Me.TabPage_Bloopers.UseVisualStyleBackColor = True
        '
        'PB_Bloopers_6
        '
        Me.PB_Bloopers_6.BackColor = System.Drawing.Color.Transparent
        Me.PB_Bloopers_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Bloopers_6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_6.Location = New System.Drawing.Point(466, 372)
        Me.PB_Bloopers_6.Name = "PB_Bloopers_6"
        Me.PB_Bloopers_6.Size = New System.Drawing.Size(90, 68)
        Me.PB_Bloopers_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Bloopers_6.TabIndex = 103
        Me.PB_Bloopers_6.TabStop = False
        Me.PB_Bloopers_6.Tag = ""
        '
        'PB_Bloopers_5
        '
        Me.PB_Bloopers_5.BackColor = System.Drawing.Color.Transparent
        Me.PB_Bloopers_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Bloopers_5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_5.Location = New System.Drawing.Point(466, 302)
        Me.PB_Bloopers_5.Name = "PB_Bloopers_5"
        Me.PB_Bloopers_5.Size = New System.Drawing.Size(90, 68)
        Me.PB_Bloopers_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Bloopers_5.TabIndex = 102
        Me.PB_Bloopers_5.TabStop = False
        Me.PB_Bloopers_5.Tag = ""
        '
        'PB_Bloopers_4
        '
        Me.PB_Bloopers_4.BackColor = System.Drawing.Color.Transparent
        Me.PB_Bloopers_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Bloopers_4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_4.Location = New System.Drawing.Point(466, 232)
        Me.PB_Bloopers_4.Name = "PB_Bloopers_4"
        Me.PB_Bloopers_4.Size = New System.Drawing.Size(90, 68)
        Me.PB_Bloopers_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Bloopers_4.TabIndex = 101
        Me.PB_Bloopers_4.TabStop = False
        Me.PB_Bloopers_4.Tag = ""
        '
        'PB_Bloopers_3
        '
        Me.PB_Bloopers_3.BackColor = System.Drawing.Color.Transparent
        Me.PB_Bloopers_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Bloopers_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_3.Location = New System.Drawing.Point(466, 162)
        Me.PB_Bloopers_3.Name = "PB_Bloopers_3"
        Me.PB_Bloopers_3.Size = New System.Drawing.Size(90, 68)
        Me.PB_Bloopers_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Bloopers_3.TabIndex = 100
        Me.PB_Bloopers_3.TabStop = False
        Me.PB_Bloopers_3.Tag = ""
        '
        'PB_Bloopers_2
        '
        Me.PB_Bloopers_2.BackColor = System.Drawing.Color.Transparent
        Me.PB_Bloopers_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Bloopers_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_2.Location = New System.Drawing.Point(466, 92)
        Me.PB_Bloopers_2.Name = "PB_Bloopers_2"
        Me.PB_Bloopers_2.Size = New System.Drawing.Size(90, 68)
        Me.PB_Bloopers_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Bloopers_2.TabIndex = 99
        Me.PB_Bloopers_2.TabStop = False
        Me.PB_Bloopers_2.Tag = ""
        '
        'PB_Bloopers_1
        '
        Me.PB_Bloopers_1.BackColor = System.Drawing.Color.Transparent
        Me.PB_Bloopers_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_Bloopers_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_1.Location = New System.Drawing.Point(466, 22)
        Me.PB_Bloopers_1.Name = "PB_Bloopers_1"
        Me.PB_Bloopers_1.Size = New System.Drawing.Size(90, 68)
        Me.PB_Bloopers_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Bloopers_1.TabIndex = 98
        Me.PB_Bloopers_1.TabStop = False
        Me.PB_Bloopers_1.Tag = ""
        '
        'Label_Line_Bloopers
        '
        Me.Label_Line_Bloopers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_Line_Bloopers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Line_Bloopers.Location = New System.Drawing.Point(5, 459)
        Me.Label_Line_Bloopers.Name = "Label_Line_Bloopers"
        Me.Label_Line_Bloopers.Size = New System.Drawing.Size(558, 1)
        Me.Label_Line_Bloopers.TabIndex = 96
        '
        'Label_Bloopers_Indexed
        '
        Me.Label_Bloopers_Indexed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_Bloopers_Indexed.BackColor = System.Drawing.Color.Transparent
        Me.Label_Bloopers_Indexed.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Bloopers_Indexed.Location = New System.Drawing.Point(5, 443)
        Me.Label_Bloopers_Indexed.Name = "Label_Bloopers_Indexed"
        Me.Label_Bloopers_Indexed.Size = New System.Drawing.Size(558, 19)
        Me.Label_Bloopers_Indexed.TabIndex = 95
        Me.Label_Bloopers_Indexed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_Bloopers_Disclaimer
        '
        Me.Label_Bloopers_Disclaimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_Bloopers_Disclaimer.BackColor = System.Drawing.Color.Transparent
        Me.Label_Bloopers_Disclaimer.Location = New System.Drawing.Point(4, 463)
        Me.Label_Bloopers_Disclaimer.Name = "Label_Bloopers_Disclaimer"
        Me.Label_Bloopers_Disclaimer.Size = New System.Drawing.Size(559, 19)
        Me.Label_Bloopers_Disclaimer.TabIndex = 94
        Me.Label_Bloopers_Disclaimer.Text = "Disclaimer: these videos has been found on Youtube. We don't host or produce any v" & _
            "ideo."
        Me.Label_Bloopers_Disclaimer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PB_Rotate_Bloopers
        '
        Me.PB_Rotate_Bloopers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Rotate_Bloopers.BackColor = System.Drawing.Color.Transparent
        Me.PB_Rotate_Bloopers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Rotate_Bloopers.Image = CType(resources.GetObject("PB_Rotate_Bloopers.Image"), System.Drawing.Image)
        Me.PB_Rotate_Bloopers.Location = New System.Drawing.Point(543, 4)
        Me.PB_Rotate_Bloopers.Name = "PB_Rotate_Bloopers"
        Me.PB_Rotate_Bloopers.Size = New System.Drawing.Size(16, 16)
        Me.PB_Rotate_Bloopers.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Rotate_Bloopers.TabIndex = 93
        Me.PB_Rotate_Bloopers.TabStop = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(456, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 16)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = "Random videos"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PB_Bloopers_Search
        '
        Me.PB_Bloopers_Search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Bloopers_Search.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Bloopers_Search.Image = CType(resources.GetObject("PB_Bloopers_Search.Image"), System.Drawing.Image)
        Me.PB_Bloopers_Search.Location = New System.Drawing.Point(403, 258)
        Me.PB_Bloopers_Search.Name = "PB_Bloopers_Search"
        Me.PB_Bloopers_Search.Size = New System.Drawing.Size(20, 20)
        Me.PB_Bloopers_Search.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Bloopers_Search.TabIndex = 91
        Me.PB_Bloopers_Search.TabStop = False
        '
        'TB_Bloopers_Search
        '
        Me.TB_Bloopers_Search.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Bloopers_Search.Location = New System.Drawing.Point(98, 258)
        Me.TB_Bloopers_Search.Name = "TB_Bloopers_Search"
        Me.TB_Bloopers_Search.Size = New System.Drawing.Size(299, 20)
        Me.TB_Bloopers_Search.TabIndex = 90
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Gainsboro
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(36, 258)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 20)
        Me.Label15.TabIndex = 89
        Me.Label15.Text = "Search"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView_Bloopers
        '
        Me.ListView_Bloopers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView_Bloopers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Bloopers})
        Me.ListView_Bloopers.FullRowSelect = True
        ListViewGroup3.Header = "Bloopers"
        ListViewGroup3.Name = "ListViewGroup_Bloopers"
        ListViewGroup3.Tag = "bloopers"
        Me.ListView_Bloopers.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup3})
        Me.ListView_Bloopers.Location = New System.Drawing.Point(5, 281)
        Me.ListView_Bloopers.MultiSelect = False
        Me.ListView_Bloopers.Name = "ListView_Bloopers"
        Me.ListView_Bloopers.Size = New System.Drawing.Size(455, 159)
        Me.ListView_Bloopers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_Bloopers.TabIndex = 88
        Me.ListView_Bloopers.UseCompatibleStateImageBehavior = False
        Me.ListView_Bloopers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Bloopers
        '
        Me.ColumnHeader_Bloopers.Text = "Bloopers"
        Me.ColumnHeader_Bloopers.Width = 431
        '
        'WebBrowser_Bloopers
        '
        Me.WebBrowser_Bloopers.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser_Bloopers.Location = New System.Drawing.Point(36, 5)
        Me.WebBrowser_Bloopers.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Bloopers.Name = "WebBrowser_Bloopers"
        Me.WebBrowser_Bloopers.ScrollBarsEnabled = False
        Me.WebBrowser_Bloopers.Size = New System.Drawing.Size(387, 250)
        Me.WebBrowser_Bloopers.TabIndex = 104
        '
        'PB_Search_Highlight
        '
        Me.PB_Search_Highlight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Search_Highlight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Search_Highlight.Image = CType(resources.GetObject("PB_Search_Highlight.Image"), System.Drawing.Image)
        Me.PB_Search_Highlight.Location = New System.Drawing.Point(292, 73)
        Me.PB_Search_Highlight.Name = "PB_Search_Highlight"
        Me.PB_Search_Highlight.Size = New System.Drawing.Size(20, 20)
        Me.PB_Search_Highlight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Search_Highlight.TabIndex = 86
        Me.PB_Search_Highlight.TabStop = False
        '
        'PB_Filter_Clear
        '
        Me.PB_Filter_Clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Filter_Clear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Filter_Clear.Image = CType(resources.GetObject("PB_Filter_Clear.Image"), System.Drawing.Image)
        Me.PB_Filter_Clear.Location = New System.Drawing.Point(317, 73)
        Me.PB_Filter_Clear.Name = "PB_Filter_Clear"
        Me.PB_Filter_Clear.Size = New System.Drawing.Size(20, 20)
        Me.PB_Filter_Clear.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Filter_Clear.TabIndex = 85
        Me.PB_Filter_Clear.TabStop = False
        '
        'TB_Filter
        '
        Me.TB_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Filter.Location = New System.Drawing.Point(98, 73)
        Me.TB_Filter.Name = "TB_Filter"
        Me.TB_Filter.Size = New System.Drawing.Size(190, 20)
        Me.TB_Filter.TabIndex = 32
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Gainsboro
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(4, 73)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 20)
        Me.Label14.TabIndex = 84
        Me.Label14.Text = "Find a series"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_Config
        '
        Me.PB_Config.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Config.BackColor = System.Drawing.Color.Transparent
        Me.PB_Config.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Config.Image = CType(resources.GetObject("PB_Config.Image"), System.Drawing.Image)
        Me.PB_Config.Location = New System.Drawing.Point(662, 601)
        Me.PB_Config.Name = "PB_Config"
        Me.PB_Config.Size = New System.Drawing.Size(32, 32)
        Me.PB_Config.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Config.TabIndex = 49
        Me.PB_Config.TabStop = False
        '
        'PictureBox_Star0
        '
        Me.PictureBox_Star0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Star0.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Star0.Image = CType(resources.GetObject("PictureBox_Star0.Image"), System.Drawing.Image)
        Me.PictureBox_Star0.Location = New System.Drawing.Point(271, 6)
        Me.PictureBox_Star0.Name = "PictureBox_Star0"
        Me.PictureBox_Star0.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_Star0.TabIndex = 62
        Me.PictureBox_Star0.TabStop = False
        '
        'PictureBox_Star1
        '
        Me.PictureBox_Star1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Star1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Star1.Image = CType(resources.GetObject("PictureBox_Star1.Image"), System.Drawing.Image)
        Me.PictureBox_Star1.Location = New System.Drawing.Point(293, 6)
        Me.PictureBox_Star1.Name = "PictureBox_Star1"
        Me.PictureBox_Star1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_Star1.TabIndex = 63
        Me.PictureBox_Star1.TabStop = False
        '
        'PictureBox_Star2
        '
        Me.PictureBox_Star2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Star2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Star2.Image = CType(resources.GetObject("PictureBox_Star2.Image"), System.Drawing.Image)
        Me.PictureBox_Star2.Location = New System.Drawing.Point(315, 6)
        Me.PictureBox_Star2.Name = "PictureBox_Star2"
        Me.PictureBox_Star2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_Star2.TabIndex = 64
        Me.PictureBox_Star2.TabStop = False
        '
        'PB_Donate
        '
        Me.PB_Donate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Donate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Donate.Image = CType(resources.GetObject("PB_Donate.Image"), System.Drawing.Image)
        Me.PB_Donate.Location = New System.Drawing.Point(828, 606)
        Me.PB_Donate.Name = "PB_Donate"
        Me.PB_Donate.Size = New System.Drawing.Size(32, 32)
        Me.PB_Donate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Donate.TabIndex = 66
        Me.PB_Donate.TabStop = False
        '
        'Label_Config
        '
        Me.Label_Config.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Config.AutoSize = True
        Me.Label_Config.BackColor = System.Drawing.Color.Transparent
        Me.Label_Config.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Config.ForeColor = System.Drawing.Color.Black
        Me.Label_Config.Location = New System.Drawing.Point(658, 635)
        Me.Label_Config.Name = "Label_Config"
        Me.Label_Config.Size = New System.Drawing.Size(43, 13)
        Me.Label_Config.TabIndex = 67
        Me.Label_Config.Text = "Options"
        '
        'Label_PRG_Title
        '
        Me.Label_PRG_Title.AutoSize = True
        Me.Label_PRG_Title.BackColor = System.Drawing.Color.Transparent
        Me.Label_PRG_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_PRG_Title.ForeColor = System.Drawing.Color.Black
        Me.Label_PRG_Title.Location = New System.Drawing.Point(45, 12)
        Me.Label_PRG_Title.Name = "Label_PRG_Title"
        Me.Label_PRG_Title.Size = New System.Drawing.Size(194, 37)
        Me.Label_PRG_Title.TabIndex = 69
        Me.Label_PRG_Title.Text = "Free TvDB v"
        '
        'PB_About
        '
        Me.PB_About.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_About.BackColor = System.Drawing.Color.Transparent
        Me.PB_About.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_About.Image = CType(resources.GetObject("PB_About.Image"), System.Drawing.Image)
        Me.PB_About.Location = New System.Drawing.Point(723, 601)
        Me.PB_About.Name = "PB_About"
        Me.PB_About.Size = New System.Drawing.Size(32, 32)
        Me.PB_About.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_About.TabIndex = 70
        Me.PB_About.TabStop = False
        '
        'PB_UpdateAll
        '
        Me.PB_UpdateAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_UpdateAll.BackColor = System.Drawing.Color.Transparent
        Me.PB_UpdateAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_UpdateAll.Image = CType(resources.GetObject("PB_UpdateAll.Image"), System.Drawing.Image)
        Me.PB_UpdateAll.Location = New System.Drawing.Point(366, 601)
        Me.PB_UpdateAll.Name = "PB_UpdateAll"
        Me.PB_UpdateAll.Size = New System.Drawing.Size(32, 32)
        Me.PB_UpdateAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_UpdateAll.TabIndex = 72
        Me.PB_UpdateAll.TabStop = False
        '
        'Label_UpdateAll
        '
        Me.Label_UpdateAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_UpdateAll.AutoSize = True
        Me.Label_UpdateAll.BackColor = System.Drawing.Color.Transparent
        Me.Label_UpdateAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_UpdateAll.ForeColor = System.Drawing.Color.Black
        Me.Label_UpdateAll.Location = New System.Drawing.Point(339, 635)
        Me.Label_UpdateAll.Name = "Label_UpdateAll"
        Me.Label_UpdateAll.Size = New System.Drawing.Size(85, 13)
        Me.Label_UpdateAll.TabIndex = 72
        Me.Label_UpdateAll.Text = "Update all series"
        '
        'PB_RND_IMG_1
        '
        Me.PB_RND_IMG_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_RND_IMG_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_RND_IMG_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_RND_IMG_1.Location = New System.Drawing.Point(348, 6)
        Me.PB_RND_IMG_1.MaximumSize = New System.Drawing.Size(252, 142)
        Me.PB_RND_IMG_1.Name = "PB_RND_IMG_1"
        Me.PB_RND_IMG_1.Size = New System.Drawing.Size(106, 60)
        Me.PB_RND_IMG_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_RND_IMG_1.TabIndex = 73
        Me.PB_RND_IMG_1.TabStop = False
        Me.PB_RND_IMG_1.Tag = ""
        Me.PB_RND_IMG_1.Visible = False
        '
        'PB_RND_IMG_2
        '
        Me.PB_RND_IMG_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_RND_IMG_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_RND_IMG_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_RND_IMG_2.Location = New System.Drawing.Point(491, 6)
        Me.PB_RND_IMG_2.MaximumSize = New System.Drawing.Size(252, 142)
        Me.PB_RND_IMG_2.Name = "PB_RND_IMG_2"
        Me.PB_RND_IMG_2.Size = New System.Drawing.Size(106, 60)
        Me.PB_RND_IMG_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_RND_IMG_2.TabIndex = 74
        Me.PB_RND_IMG_2.TabStop = False
        Me.PB_RND_IMG_2.Tag = ""
        Me.PB_RND_IMG_2.Visible = False
        '
        'PB_RND_IMG_3
        '
        Me.PB_RND_IMG_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_RND_IMG_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_RND_IMG_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_RND_IMG_3.Location = New System.Drawing.Point(637, 6)
        Me.PB_RND_IMG_3.MaximumSize = New System.Drawing.Size(252, 142)
        Me.PB_RND_IMG_3.Name = "PB_RND_IMG_3"
        Me.PB_RND_IMG_3.Size = New System.Drawing.Size(106, 60)
        Me.PB_RND_IMG_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_RND_IMG_3.TabIndex = 75
        Me.PB_RND_IMG_3.TabStop = False
        Me.PB_RND_IMG_3.Tag = ""
        Me.PB_RND_IMG_3.Visible = False
        '
        'PB_RND_IMG_4
        '
        Me.PB_RND_IMG_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_RND_IMG_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_RND_IMG_4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_RND_IMG_4.Location = New System.Drawing.Point(781, 6)
        Me.PB_RND_IMG_4.MaximumSize = New System.Drawing.Size(252, 142)
        Me.PB_RND_IMG_4.Name = "PB_RND_IMG_4"
        Me.PB_RND_IMG_4.Size = New System.Drawing.Size(106, 60)
        Me.PB_RND_IMG_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_RND_IMG_4.TabIndex = 76
        Me.PB_RND_IMG_4.TabStop = False
        Me.PB_RND_IMG_4.Tag = ""
        Me.PB_RND_IMG_4.Visible = False
        '
        'Timer_Fanart
        '
        Me.Timer_Fanart.Interval = 60000
        '
        'Timer_Update
        '
        Me.Timer_Update.Interval = 5000
        '
        'Timer_IMDB
        '
        Me.Timer_IMDB.Interval = 500
        '
        'Timer_Alert
        '
        Me.Timer_Alert.Interval = 500
        '
        'CMS_Season
        '
        Me.CMS_Season.BackColor = System.Drawing.Color.White
        Me.CMS_Season.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Copy_Episodes_1, Me.ToolStripSeparator3, Me.TSM_SeasonWatched, Me.TSM_SeasonNotWatched, Me.ToolStripSeparator6, Me.TSM_Upd_Season, Me.TSM_Del_Season, Me.ToolStripSeparator2, Me.TSCB_Season})
        Me.CMS_Season.Name = "CMS_Del_Season"
        Me.CMS_Season.ShowImageMargin = False
        Me.CMS_Season.Size = New System.Drawing.Size(206, 157)
        '
        'TSM_Copy_Episodes_1
        '
        Me.TSM_Copy_Episodes_1.Name = "TSM_Copy_Episodes_1"
        Me.TSM_Copy_Episodes_1.Size = New System.Drawing.Size(205, 22)
        Me.TSM_Copy_Episodes_1.Text = "Copy episodes list to clipboard"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(202, 6)
        '
        'TSM_SeasonWatched
        '
        Me.TSM_SeasonWatched.Name = "TSM_SeasonWatched"
        Me.TSM_SeasonWatched.Size = New System.Drawing.Size(205, 22)
        Me.TSM_SeasonWatched.Text = "Season watched"
        '
        'TSM_SeasonNotWatched
        '
        Me.TSM_SeasonNotWatched.Name = "TSM_SeasonNotWatched"
        Me.TSM_SeasonNotWatched.Size = New System.Drawing.Size(205, 22)
        Me.TSM_SeasonNotWatched.Text = "Season not watched"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(202, 6)
        '
        'TSM_Upd_Season
        '
        Me.TSM_Upd_Season.Name = "TSM_Upd_Season"
        Me.TSM_Upd_Season.Size = New System.Drawing.Size(205, 22)
        Me.TSM_Upd_Season.Text = "Update season info"
        '
        'TSM_Del_Season
        '
        Me.TSM_Del_Season.ForeColor = System.Drawing.Color.Black
        Me.TSM_Del_Season.Name = "TSM_Del_Season"
        Me.TSM_Del_Season.Size = New System.Drawing.Size(205, 22)
        Me.TSM_Del_Season.Text = "Delete season"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'TSCB_Season
        '
        Me.TSCB_Season.BackColor = System.Drawing.Color.White
        Me.TSCB_Season.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_Season.ForeColor = System.Drawing.Color.Black
        Me.TSCB_Season.Name = "TSCB_Season"
        Me.TSCB_Season.Size = New System.Drawing.Size(121, 21)
        '
        'PB_Rotate_Fanart
        '
        Me.PB_Rotate_Fanart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Rotate_Fanart.BackColor = System.Drawing.Color.Transparent
        Me.PB_Rotate_Fanart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Rotate_Fanart.Image = CType(resources.GetObject("PB_Rotate_Fanart.Image"), System.Drawing.Image)
        Me.PB_Rotate_Fanart.Location = New System.Drawing.Point(893, 47)
        Me.PB_Rotate_Fanart.Name = "PB_Rotate_Fanart"
        Me.PB_Rotate_Fanart.Size = New System.Drawing.Size(16, 16)
        Me.PB_Rotate_Fanart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Rotate_Fanart.TabIndex = 77
        Me.PB_Rotate_Fanart.TabStop = False
        Me.PB_Rotate_Fanart.Visible = False
        '
        'CMS_FullImage
        '
        Me.CMS_FullImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Browse_Path, Me.TSM_Copy_Img_File, Me.ToolStripSeparator5, Me.TSM_Copy_Img, Me.TSM_Copy_ImgTmb, Me.TSS_CMS_Images, Me.TSM_Set_Wallpaper, Me.TSM_Set_Wallpaper_Crop})
        Me.CMS_FullImage.Name = "CMS_FullImage"
        Me.CMS_FullImage.Size = New System.Drawing.Size(247, 148)
        '
        'TSM_Browse_Path
        '
        Me.TSM_Browse_Path.Name = "TSM_Browse_Path"
        Me.TSM_Browse_Path.Size = New System.Drawing.Size(246, 22)
        Me.TSM_Browse_Path.Text = "Browse gallery path with explorer"
        '
        'TSM_Copy_Img_File
        '
        Me.TSM_Copy_Img_File.Name = "TSM_Copy_Img_File"
        Me.TSM_Copy_Img_File.Size = New System.Drawing.Size(246, 22)
        Me.TSM_Copy_Img_File.Text = "Copy image path to clipboard"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(243, 6)
        '
        'TSM_Copy_Img
        '
        Me.TSM_Copy_Img.Name = "TSM_Copy_Img"
        Me.TSM_Copy_Img.Size = New System.Drawing.Size(246, 22)
        Me.TSM_Copy_Img.Text = "Copy image to clipboard"
        '
        'TSM_Copy_ImgTmb
        '
        Me.TSM_Copy_ImgTmb.Name = "TSM_Copy_ImgTmb"
        Me.TSM_Copy_ImgTmb.Size = New System.Drawing.Size(246, 22)
        Me.TSM_Copy_ImgTmb.Text = "Copy thumbnail to clipboard"
        '
        'TSS_CMS_Images
        '
        Me.TSS_CMS_Images.Name = "TSS_CMS_Images"
        Me.TSS_CMS_Images.Size = New System.Drawing.Size(243, 6)
        '
        'TSM_Set_Wallpaper
        '
        Me.TSM_Set_Wallpaper.Name = "TSM_Set_Wallpaper"
        Me.TSM_Set_Wallpaper.Size = New System.Drawing.Size(246, 22)
        Me.TSM_Set_Wallpaper.Text = "Set as desktop wallpaper"
        '
        'TSM_Set_Wallpaper_Crop
        '
        Me.TSM_Set_Wallpaper_Crop.Name = "TSM_Set_Wallpaper_Crop"
        Me.TSM_Set_Wallpaper_Crop.Size = New System.Drawing.Size(246, 22)
        Me.TSM_Set_Wallpaper_Crop.Tag = "C"
        Me.TSM_Set_Wallpaper_Crop.Text = "Set as desktop wallpaper (crop)"
        '
        'CMS_NoImage
        '
        Me.CMS_NoImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.CMS_NoImage.Name = "CMS_NoImage"
        Me.CMS_NoImage.Size = New System.Drawing.Size(180, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(179, 22)
        Me.ToolStripMenuItem1.Text = "Image not available"
        '
        'PB_CompactDB
        '
        Me.PB_CompactDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_CompactDB.BackColor = System.Drawing.Color.Transparent
        Me.PB_CompactDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_CompactDB.Image = CType(resources.GetObject("PB_CompactDB.Image"), System.Drawing.Image)
        Me.PB_CompactDB.Location = New System.Drawing.Point(582, 601)
        Me.PB_CompactDB.Name = "PB_CompactDB"
        Me.PB_CompactDB.Size = New System.Drawing.Size(32, 32)
        Me.PB_CompactDB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_CompactDB.TabIndex = 79
        Me.PB_CompactDB.TabStop = False
        '
        'Label_CompactDB
        '
        Me.Label_CompactDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_CompactDB.AutoSize = True
        Me.Label_CompactDB.BackColor = System.Drawing.Color.Transparent
        Me.Label_CompactDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_CompactDB.ForeColor = System.Drawing.Color.Black
        Me.Label_CompactDB.Location = New System.Drawing.Point(565, 635)
        Me.Label_CompactDB.Name = "Label_CompactDB"
        Me.Label_CompactDB.Size = New System.Drawing.Size(67, 13)
        Me.Label_CompactDB.TabIndex = 80
        Me.Label_CompactDB.Text = "Compact DB"
        '
        'CMS_Info
        '
        Me.CMS_Info.BackColor = System.Drawing.Color.White
        Me.CMS_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Info})
        Me.CMS_Info.Name = "CMS_Info"
        Me.CMS_Info.Size = New System.Drawing.Size(170, 26)
        '
        'TSM_Info
        '
        Me.TSM_Info.Name = "TSM_Info"
        Me.TSM_Info.Size = New System.Drawing.Size(169, 22)
        Me.TSM_Info.Text = "TheTVDB.com ID:"
        '
        'Label_Data_Line
        '
        Me.Label_Data_Line.BackColor = System.Drawing.Color.Transparent
        Me.Label_Data_Line.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Data_Line.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Data_Line.ForeColor = System.Drawing.Color.Black
        Me.Label_Data_Line.Location = New System.Drawing.Point(52, 48)
        Me.Label_Data_Line.Name = "Label_Data_Line"
        Me.Label_Data_Line.Size = New System.Drawing.Size(280, 5)
        Me.Label_Data_Line.TabIndex = 82
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(49, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(283, 13)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "Data downloaded from thetvdb.com (an open tv database)"
        '
        'TreeView_TV
        '
        Me.TreeView_TV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView_TV.BackColor = System.Drawing.Color.White
        Me.TreeView_TV.ForeColor = System.Drawing.Color.Black
        Me.TreeView_TV.ImageIndex = 0
        Me.TreeView_TV.ImageList = Me.IMG_List
        Me.TreeView_TV.Location = New System.Drawing.Point(4, 97)
        Me.TreeView_TV.Name = "TreeView_TV"
        Me.TreeView_TV.SelectedImageIndex = 0
        Me.TreeView_TV.Size = New System.Drawing.Size(335, 548)
        Me.TreeView_TV.TabIndex = 0
        '
        'PBAR_Tree
        '
        Me.PBAR_Tree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBAR_Tree.BackColor = System.Drawing.Color.White
        Me.PBAR_Tree.Location = New System.Drawing.Point(7, 632)
        Me.PBAR_Tree.Name = "PBAR_Tree"
        Me.PBAR_Tree.Size = New System.Drawing.Size(304, 10)
        Me.PBAR_Tree.TabIndex = 83
        Me.PBAR_Tree.Visible = False
        '
        'PB_ScanDir
        '
        Me.PB_ScanDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_ScanDir.BackColor = System.Drawing.Color.Transparent
        Me.PB_ScanDir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_ScanDir.Image = CType(resources.GetObject("PB_ScanDir.Image"), System.Drawing.Image)
        Me.PB_ScanDir.Location = New System.Drawing.Point(476, 601)
        Me.PB_ScanDir.Name = "PB_ScanDir"
        Me.PB_ScanDir.Size = New System.Drawing.Size(32, 32)
        Me.PB_ScanDir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_ScanDir.TabIndex = 87
        Me.PB_ScanDir.TabStop = False
        '
        'Label_ScanDir
        '
        Me.Label_ScanDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_ScanDir.AutoSize = True
        Me.Label_ScanDir.BackColor = System.Drawing.Color.Transparent
        Me.Label_ScanDir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_ScanDir.ForeColor = System.Drawing.Color.Black
        Me.Label_ScanDir.Location = New System.Drawing.Point(434, 635)
        Me.Label_ScanDir.Name = "Label_ScanDir"
        Me.Label_ScanDir.Size = New System.Drawing.Size(119, 13)
        Me.Label_ScanDir.TabIndex = 88
        Me.Label_ScanDir.Text = "Scan directory && search"
        '
        'Label_About
        '
        Me.Label_About.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_About.AutoSize = True
        Me.Label_About.BackColor = System.Drawing.Color.Transparent
        Me.Label_About.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_About.ForeColor = System.Drawing.Color.Black
        Me.Label_About.Location = New System.Drawing.Point(722, 635)
        Me.Label_About.Name = "Label_About"
        Me.Label_About.Size = New System.Drawing.Size(35, 13)
        Me.Label_About.TabIndex = 89
        Me.Label_About.Text = "About"
        '
        'WebBrowser_Stats
        '
        Me.WebBrowser_Stats.Location = New System.Drawing.Point(411, 607)
        Me.WebBrowser_Stats.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowser_Stats.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Stats.Name = "WebBrowser_Stats"
        Me.WebBrowser_Stats.ScrollBarsEnabled = False
        Me.WebBrowser_Stats.Size = New System.Drawing.Size(48, 21)
        Me.WebBrowser_Stats.TabIndex = 105
        Me.WebBrowser_Stats.Visible = False
        '
        'TabPage_Episodes
        '
        Me.TabPage_Episodes.Controls.Add(Me.WebBrowser_Episodes)
        Me.TabPage_Episodes.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Episodes.Name = "TabPage_Episodes"
        Me.TabPage_Episodes.Size = New System.Drawing.Size(567, 480)
        Me.TabPage_Episodes.TabIndex = 8
        Me.TabPage_Episodes.Text = "All episodes"
        Me.TabPage_Episodes.UseVisualStyleBackColor = True
        '
        'WebBrowser_Episodes
        '
        Me.WebBrowser_Episodes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser_Episodes.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser_Episodes.Location = New System.Drawing.Point(2, 3)
        Me.WebBrowser_Episodes.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Episodes.Name = "WebBrowser_Episodes"
        Me.WebBrowser_Episodes.Size = New System.Drawing.Size(562, 474)
        Me.WebBrowser_Episodes.TabIndex = 1
        '
        'Panel_Wait
        '
        Me.Panel_Wait.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel_Wait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Wait.Controls.Add(Me.Label_Wait)
        Me.Panel_Wait.Location = New System.Drawing.Point(500, 150)
        Me.Panel_Wait.Name = "Panel_Wait"
        Me.Panel_Wait.Size = New System.Drawing.Size(258, 78)
        Me.Panel_Wait.TabIndex = 106
        Me.Panel_Wait.Visible = False
        '
        'Label_Wait
        '
        Me.Label_Wait.BackColor = System.Drawing.Color.Transparent
        Me.Label_Wait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Wait.ForeColor = System.Drawing.Color.Black
        Me.Label_Wait.Location = New System.Drawing.Point(0, 0)
        Me.Label_Wait.Name = "Label_Wait"
        Me.Label_Wait.Size = New System.Drawing.Size(256, 76)
        Me.Label_Wait.TabIndex = 0
        Me.Label_Wait.Text = "Please wait..."
        Me.Label_Wait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Status
        '
        Me.Label_Status.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Status.BackColor = System.Drawing.Color.Gainsboro
        Me.Label_Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_Status.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status.ForeColor = System.Drawing.Color.Black
        Me.Label_Status.Location = New System.Drawing.Point(342, 579)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(575, 20)
        Me.Label_Status.TabIndex = 65
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Offline
        '
        Me.Label_Offline.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Offline.BackColor = System.Drawing.Color.Red
        Me.Label_Offline.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_Offline.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Offline.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Offline.ForeColor = System.Drawing.Color.White
        Me.Label_Offline.Location = New System.Drawing.Point(342, 579)
        Me.Label_Offline.Name = "Label_Offline"
        Me.Label_Offline.Size = New System.Drawing.Size(575, 20)
        Me.Label_Offline.TabIndex = 107
        Me.Label_Offline.Text = "Working offline - click here to return online"
        Me.Label_Offline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Offline.Visible = False
        '
        'PB_ExportDB
        '
        Me.PB_ExportDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_ExportDB.BackColor = System.Drawing.Color.Transparent
        Me.PB_ExportDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_ExportDB.Image = CType(resources.GetObject("PB_ExportDB.Image"), System.Drawing.Image)
        Me.PB_ExportDB.Location = New System.Drawing.Point(781, 601)
        Me.PB_ExportDB.Name = "PB_ExportDB"
        Me.PB_ExportDB.Size = New System.Drawing.Size(32, 32)
        Me.PB_ExportDB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_ExportDB.TabIndex = 108
        Me.PB_ExportDB.TabStop = False
        '
        'Label_ExportDB
        '
        Me.Label_ExportDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_ExportDB.AutoSize = True
        Me.Label_ExportDB.BackColor = System.Drawing.Color.Transparent
        Me.Label_ExportDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_ExportDB.ForeColor = System.Drawing.Color.Black
        Me.Label_ExportDB.Location = New System.Drawing.Point(770, 635)
        Me.Label_ExportDB.Name = "Label_ExportDB"
        Me.Label_ExportDB.Size = New System.Drawing.Size(53, 13)
        Me.Label_ExportDB.TabIndex = 109
        Me.Label_ExportDB.Text = "Export DB"
        '
        'Label_Donate
        '
        Me.Label_Donate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Donate.AutoSize = True
        Me.Label_Donate.BackColor = System.Drawing.Color.Transparent
        Me.Label_Donate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Donate.ForeColor = System.Drawing.Color.Black
        Me.Label_Donate.Location = New System.Drawing.Point(825, 637)
        Me.Label_Donate.Name = "Label_Donate"
        Me.Label_Donate.Size = New System.Drawing.Size(39, 13)
        Me.Label_Donate.TabIndex = 110
        Me.Label_Donate.Text = "Donate"
        '
        'Form_Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(922, 650)
        Me.Controls.Add(Me.Panel_Wait)
        Me.Controls.Add(Me.Label_Offline)
        Me.Controls.Add(Me.Label_Status)
        Me.Controls.Add(Me.Label_Donate)
        Me.Controls.Add(Me.Label_ExportDB)
        Me.Controls.Add(Me.PB_ExportDB)
        Me.Controls.Add(Me.WebBrowser_Stats)
        Me.Controls.Add(Me.Label_About)
        Me.Controls.Add(Me.Label_ScanDir)
        Me.Controls.Add(Me.PB_ScanDir)
        Me.Controls.Add(Me.PBAR_Tree)
        Me.Controls.Add(Me.PB_Search_Highlight)
        Me.Controls.Add(Me.TreeView_TV)
        Me.Controls.Add(Me.Label_Data_Line)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PB_Filter_Clear)
        Me.Controls.Add(Me.Label_CompactDB)
        Me.Controls.Add(Me.TB_Filter)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.PB_CompactDB)
        Me.Controls.Add(Me.PB_Rotate_Fanart)
        Me.Controls.Add(Me.PB_RND_IMG_4)
        Me.Controls.Add(Me.PB_RND_IMG_3)
        Me.Controls.Add(Me.PB_RND_IMG_2)
        Me.Controls.Add(Me.PB_RND_IMG_1)
        Me.Controls.Add(Me.PB_UpdateAll)
        Me.Controls.Add(Me.Label_UpdateAll)
        Me.Controls.Add(Me.Label_PRG_Title)
        Me.Controls.Add(Me.PB_Donate)
        Me.Controls.Add(Me.PB_Config)
        Me.Controls.Add(Me.PB_About)
        Me.Controls.Add(Me.Label_Config)
        Me.Controls.Add(Me.PictureBox_Star0)
        Me.Controls.Add(Me.PictureBox_Star1)
        Me.Controls.Add(Me.PictureBox_Star2)
        Me.Controls.Add(Me.TabControl_Tv)
        Me.MinimumSize = New System.Drawing.Size(930, 680)
        Me.Name = "Form_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Free TvDB"
        Me.CMS_Series.ResumeLayout(False)
        Me.TabControl_Tv.ResumeLayout(False)
        Me.TabPage_AddSeries.ResumeLayout(False)
        Me.TabPage_AddSeries.PerformLayout()
        CType(Me.PB_SearchBanner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_GetData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_AddSeries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Series.ResumeLayout(False)
        Me.TabPage_Series.PerformLayout()
        CType(Me.PB_Series_Overview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Location_C, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Location_M, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Location, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Series_Screen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Star_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Series_Season, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Series_Banner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Cast.ResumeLayout(False)
        CType(Me.PB_DWL_Banners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Blank_Actor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_NOT_Screens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_NOT_Seasons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_NOT_Banners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Cast_Actor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Posters.ResumeLayout(False)
        Me.TabPage_Posters.PerformLayout()
        CType(Me.PB_DWL_Posters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_Next, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_Prev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Posters_6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Fanart.ResumeLayout(False)
        Me.TabPage_Fanart.PerformLayout()
        CType(Me.PB_DWL_Screens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_Next, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_Prev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_DWL_Fanart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Fanart_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Video.ResumeLayout(False)
        Me.TabPage_VideoGallery.ResumeLayout(False)
        Me.TabPage_VideoGallery.PerformLayout()
        CType(Me.PB_Youtube_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Video_Search, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Rotate_Videos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Youtube_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Bloopers.ResumeLayout(False)
        Me.TabPage_Bloopers.PerformLayout()
        CType(Me.PB_Bloopers_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Bloopers_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Bloopers_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Bloopers_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Bloopers_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Bloopers_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Rotate_Bloopers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Bloopers_Search, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Search_Highlight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Filter_Clear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Config, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Star0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Star1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Star2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Donate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_About, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_UpdateAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_RND_IMG_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_RND_IMG_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_RND_IMG_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_RND_IMG_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_Season.ResumeLayout(False)
        CType(Me.PB_Rotate_Fanart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_FullImage.ResumeLayout(False)
        Me.CMS_NoImage.ResumeLayout(False)
        CType(Me.PB_CompactDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_Info.ResumeLayout(False)
        CType(Me.PB_ScanDir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Episodes.ResumeLayout(False)
        Me.TabPage_IMDB_Images.ResumeLayout(False)
        Me.Panel_YouTube_Opening.ResumeLayout(False)
        CType(Me.PB_Close_YT_Video, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Wait.ResumeLayout(False)
        CType(Me.PB_ExportDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
