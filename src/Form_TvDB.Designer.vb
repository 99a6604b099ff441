Partial Class Form_TvDB
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        PRV_DB_Saving = False
        PRV_DB_Fields = "id|season|category|location|watched|lastupd"
        PRV_DB_Key = ""
        PRV_SelectedSeries = ""
        PRV_SelectedSeason = ""
        PRV_SelectedEpisode = ""
        PRV_SelectedEpisodeID = ""
        PRV_SelectedSeries_Name = ""
        PRV_SelectedSeries_Overview = ""
        PRV_SelectedSeries_Poster = ""
        PRV_TreeCategory = ""
        PRV_TreeSeriesID = ""
        PRV_TreeSeriesName = ""
        PRV_TreeSeasonID = ""
        PRV_TreeRefreshing = False
        PRV_DBFile_Series = ""
        PRV_DBFile_Categories = ""
        PRV_DBFile_Video = ""
        PRV_DBFile_Bloopers = ""
        PRV_Posters_ID = ""
        PRV_Posters_CPage = 0
        PRV_Posters_TPage = 0
        PRV_Fanart_ID = ""
        PRV_Fanart_CPage = 0
        PRV_Fanart_TPage = 0
        DAT_ImageMenu_Picture = Nothing
        PRV_AlreadySearched = False
        FILTER_Text = ""
        FILTER_Last = ""
        FILTER_PosCat = -1
        FILTER_PosName = -1
        FILTER_Highlight = False
        FILTER_VG_Last = ""
        FILTER_VG_Anime_Pos = -1
        FILTER_VG_Series_Pos = -1
        FILTER_VG_Highlight = False
        FILTER_Bloopers_Last = ""
        FILTER_Bloopers_Pos = -1
        FILTER_Bloopers_Highlight = False
        PRV_Selected_Actor = ""

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ListView_Cast As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl_Tv As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Series As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Cast As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TB_Series_Ep_Title As System.Windows.Forms.TextBox
    Friend WithEvents TB_Series_Aired As System.Windows.Forms.TextBox
    Friend WithEvents TB_Series_Name As System.Windows.Forms.TextBox
    Friend WithEvents TB_Series_Episode As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_Series_Writer As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TB_Series_Director As System.Windows.Forms.TextBox
    Friend WithEvents TabPage_Posters As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TB_Series_PG As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TB_Series_Genre As System.Windows.Forms.TextBox
    Friend WithEvents TB_Series_Overview As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage_Fanart As System.Windows.Forms.TabPage
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents PB_Series_Season As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Cast_Actor As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Series_Banner As System.Windows.Forms.PictureBox
    Friend WithEvents Label_EpOverview As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label_Series As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TB_Filter As System.Windows.Forms.TextBox
    Friend WithEvents PB_AddSeries As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Filter As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Config As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Line_Ep As System.Windows.Forms.Label
    Friend WithEvents PB_Star_1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_10 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_9 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_8 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_7 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_6 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_5 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Star_2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Star0 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Star1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Star2 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage_AddSeries As System.Windows.Forms.TabPage
    Friend WithEvents PB_GetData As System.Windows.Forms.PictureBox
    Friend WithEvents TB_SearchSeries As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Status As System.Windows.Forms.Label
    Friend WithEvents ListView_SearchSeries As System.Windows.Forms.ListView
    Friend WithEvents PB_SearchBanner As System.Windows.Forms.PictureBox
    Friend WithEvents ColumnHeader_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Series As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Aired As System.Windows.Forms.ColumnHeader
    Friend WithEvents TB_Series_Season As System.Windows.Forms.TextBox
    Friend WithEvents PB_Donate As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_4 As System.Windows.Forms.PictureBox
End Class
