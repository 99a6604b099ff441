' Defines the main window as a Windows Forms form: the constructor builds its controls through
' InitializeComponent, and Dispose releases the component container before handing off to the base
' class. The controls are held in Friend WithEvents fields, so event handlers can be bound to them
' with Handles clauses. Below them sit private fields that carry the form's state between events:
' the selected series, season and episode, the tree right-click context, database file paths,
' paging counters for IMDB results, posters and fanart, and per-list filter positions. Every
' string field starts empty and every page counter starts at zero, so those are the values code
' sees before anything is selected or loaded.
Imports System.IO

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base constructor runs first, then InitializeComponent creates the controls. Until that
    ''' call returns the WithEvents fields are Nothing, so any setup that touches a control has to
    ''' come after it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. The managed component container is
        ' released only in that case, and the Nothing check covers a form whose container was
        ' never created.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether disposing is True or False, so the base form always frees its own resources
        ' after the components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach with a Handles clause, and Friend leaves each control
    ''' reachable from elsewhere in the assembly.
    ''' </summary>
    Friend WithEvents ListView_Cast As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl_Tv As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Series As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Cast As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared as a Label rather than a TextBox like its neighbours, so it shows text but cannot
    ''' be edited.
    ''' </summary>
    Friend WithEvents TB_Series_Season As System.Windows.Forms.Label
    Friend WithEvents TB_Series_Ep_Title As System.Windows.Forms.TextBox
    Friend WithEvents TB_Series_Aired As System.Windows.Forms.TextBox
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
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TB_Filter As System.Windows.Forms.TextBox
    Friend WithEvents PB_AddSeries As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Filter As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Config As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Line_Ep As System.Windows.Forms.Label
    ''' <summary>
    ''' Ten boxes numbered 1 to 10 but declared out of order. Declaration order has no effect on
    ''' layout or on how they are referenced.
    ''' </summary>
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
    Friend WithEvents Label_Status As System.Windows.Forms.Label
    Friend WithEvents ListView_SearchSeries As System.Windows.Forms.ListView
    Friend WithEvents PB_SearchBanner As System.Windows.Forms.PictureBox
    Friend WithEvents ColumnHeader_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Series As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Aired As System.Windows.Forms.ColumnHeader
    Friend WithEvents PB_Donate As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_2 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_5 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Posters_6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Config As System.Windows.Forms.Label
    Friend WithEvents PB_Posters_Next As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Posters_Prev As System.Windows.Forms.Label
    Friend WithEvents PB_Posters_Prev As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Posters_Next As System.Windows.Forms.Label
    Friend WithEvents Label_Posters_Page As System.Windows.Forms.Label
    Friend WithEvents PB_DWL_Posters As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Fanart_2 As System.Windows.Forms.PictureBox
#End Region

    ''' <summary>
    ''' Starts False, meaning no save is in progress when the form opens.
    ''' </summary>
    Private PRV_DB_Saving As Boolean = False   ' check if db is currently saving or not
    ''' <summary>
    ''' Six field names joined by "|". Splitting on that character gives id at index 0 through
    ''' lastupd at index 5.
    ''' </summary>
    Private PRV_DB_Fields As String = "id|season|category|location|watched|lastupd" ' Our current list of fields (Incuding new watched stuff) (0.8.3 beta 1)

    Private PRV_DB_Key As String = "" ' The key to add new episode to the db

    Private PRV_SelectedSeries As String = "" ' Id of the currently selected series

    Private PRV_SelectedSeason As String = "" ' Season Number of the currently selected episode

    Private PRV_SelectedEpisode As String = "" ' Episode of the currently selected episode
    Private PRV_SelectedEpisodeID As String = "" ' Matching "ID" of the currently selected episode

    Private PRV_SelectedSeries_Name As String = "" ' Stores the name of the currently selected series
    Private PRV_SelectedSeries_Overview As String = "" ' Stores the plot of the currently selected series
    Private PRV_SelectedSeries_Poster As String = "" ' Stores the image file of the currently selected series

    ''' <summary>
    ''' Three fields declared on one line, all starting empty. They are filled together on a tree
    ''' right-click, with the season ID kept separately on the next line.
    ''' </summary>
    Private PRV_TreeCategory As String = "", PRV_TreeSeriesID As String = "", PRV_TreeSeriesName As String = "" ' Temp storage of series + category when right clicking the treeview
    Private PRV_TreeSeasonID As String = ""

    Private PRV_TreeRefreshing As Boolean = False ' Is the tree currently refreshing?

    Private PRV_DBFile_Series As String = "" ' The file to save series info to
    Private PRV_DBFile_Categories As String = "" ' The file to save category info to
    Private PRV_DBFile_Video As String = ""
    Private PRV_DBFile_Bloopers As String = ""

    Private PRV_IMDB_ID As String = ""
    ''' <summary>
    ''' IMDB paging counters all start at zero.
    ''' </summary>
    Private PRV_IMDB_CPage As Integer = 0
    Private PRV_IMDB_LPage As Integer = 0
    Private PRV_IMDB_TPage As Integer = 0 ' handle temp pages for adding series
    Private PRV_IMDB_NewID As String = "" ' new epID for easy multiseries adding
    ''' <summary>
    ''' These two Booleans have no initializer, so by VB default they start False.
    ''' </summary>
    Private PRV_IMDB_Loading As Boolean
    Private PRV_IMDB_Stop As Boolean

    ''' <summary>
    ''' Posters and fanart each keep the same trio: an ID plus current-page and total-page counters
    ''' starting at zero.
    ''' </summary>
    Private PRV_Posters_ID As String = ""
    Private PRV_Posters_CPage As Integer = 0
    Private PRV_Posters_TPage As Integer = 0

    Private PRV_Fanart_ID As String = ""
    Private PRV_Fanart_CPage As Integer = 0
    Private PRV_Fanart_TPage As Integer = 0

    Private PRV_Timer_Fanart As Integer = 0

    ''' <summary>
    ''' Public and typed as Object, so any value can be cached here from outside the form. It holds
    ''' Nothing until something is stored.
    ''' </summary>
    Public DAT_ImageMenu_Picture As Object = Nothing    ' Cache variable for the image on the ImageMenu

    Private PRV_AlreadySearched As Boolean = False

    ''' <summary>
    ''' The positions start at -1, which lies outside any zero-based index, so no position is set
    ''' before the first filter run.
    ''' </summary>
    Private FILTER_Text As String = ""
    Private FILTER_Last As String = ""
    Private FILTER_PosCat As Integer = -1
    Private FILTER_PosName As Integer = -1
    Private FILTER_Highlight As Boolean = False

    ''' <summary>
    ''' Same last-text, position and highlight pattern as the fields above, with separate positions
    ''' for the anime and series lists.
    ''' </summary>
    Private FILTER_VG_Last As String = ""
    Private FILTER_VG_Anime_Pos As Integer = -1
    Private FILTER_VG_Series_Pos As Integer = -1
    Private FILTER_VG_Highlight As Boolean = False

    ''' <summary>
    ''' A single position is kept here, unlike the pair kept for the lists above.
    ''' </summary>
    Private FILTER_Bloopers_Last As String = ""
    Private FILTER_Bloopers_Pos As Integer = -1
    Private FILTER_Bloopers_Highlight As Boolean = False

    Private PRV_Selected_Actor As String = ""
    ''' <summary>
    ''' Starts False; this flag marks when a tree node is being selected again.
    ''' </summary>
    Private PRV_Reselecting_Node As Boolean = False
End Class
