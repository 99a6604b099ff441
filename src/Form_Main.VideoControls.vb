' Declares, as part of the main form class, the controls used for video, video gallery, bloopers
' and series details, each held in a Friend WithEvents field. None of the fields has an
' initializer, so each stays Nothing until something assigns a control to it, and any use before
' that throws a NullReferenceException. Because the fields are WithEvents, a Form_Main method with
' a Handles clause naming one of them is attached to whichever control the field holds, and
' assigning a new control moves those handlers to it. Friend makes every control reachable from
' any code in the same assembly.
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WebBrowser_Video and WebBrowser_VideoGallery are separate WebBrowser instances, so
    ''' navigating one leaves the other's page and history unchanged.
    ''' </summary>
    Friend WithEvents WebBrowser_Video As System.Windows.Forms.WebBrowser
    Friend WithEvents Label_Line_Video As System.Windows.Forms.Label
    Friend WithEvents Label_Video_Series As System.Windows.Forms.Label
    Friend WithEvents Label_Video_Disclaimer As System.Windows.Forms.Label
    Friend WithEvents Label_Video_URL As System.Windows.Forms.Label
    Friend WithEvents IMG_List As System.Windows.Forms.ImageList
    ''' <summary>
    ''' CheckedChanged is raised both for user clicks and for code that sets Checked, so setting
    ''' this box from code runs the same handlers as a click.
    ''' </summary>
    Friend WithEvents CK_Watched As System.Windows.Forms.CheckBox
    Friend WithEvents TSM_SeasonWatched As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_SeasonNotWatched As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip only appears on controls whose ContextMenuStrip property refers to it, or
    ''' when code shows it directly.
    ''' </summary>
    Friend WithEvents CMS_Info As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_Info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TB_Series_Network As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CB_Series_Location As System.Windows.Forms.ComboBox
    Friend WithEvents PB_Location As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Location_C As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Location_M As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label_Data_Line As System.Windows.Forms.Label
    Friend WithEvents Label_UpdateDate As System.Windows.Forms.Label
    Friend WithEvents TabPage_VideoGallery As System.Windows.Forms.TabPage
    ''' <summary>
    ''' In Details view a ListView shows item text only under columns in its Columns collection,
    ''' which is why each list here has its own ColumnHeader field.
    ''' </summary>
    Friend WithEvents ListView_VGallery_Anime As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Video_Anime As System.Windows.Forms.ColumnHeader
    Friend WithEvents WebBrowser_VideoGallery As System.Windows.Forms.WebBrowser
    Friend WithEvents Label_VideoGallery_Disclaimer As System.Windows.Forms.Label
    Friend WithEvents Label_Line_VideoGallery As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' The numbered picture boxes are separate fields rather than an array, so code that handles
    ''' them in turn must name each one.
    ''' </summary>
    Friend WithEvents PB_Youtube_1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Rotate_Videos As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Youtube_4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Youtube_3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Youtube_2 As System.Windows.Forms.PictureBox
    Friend WithEvents ListView_VGallery_TVSeries As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Video_TV As System.Windows.Forms.ColumnHeader
    Friend WithEvents PB_Youtube_6 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Youtube_5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_VideoGallery_Indexed As System.Windows.Forms.Label
    Friend WithEvents Label_Line_VideoGallery2 As System.Windows.Forms.Label
    Friend WithEvents PB_Series_Overview As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PB_Filter_Clear As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Video_Search As System.Windows.Forms.PictureBox
    Friend WithEvents TB_Video_Search As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' The bloopers group mirrors the video gallery group: a search text box and picture box, a
    ''' list with one column, numbered picture boxes, and indexed and disclaimer labels.
    ''' </summary>
    Friend WithEvents TabPage_Bloopers As System.Windows.Forms.TabPage
    Friend WithEvents PB_Bloopers_Search As System.Windows.Forms.PictureBox
    Friend WithEvents TB_Bloopers_Search As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ListView_Bloopers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Bloopers As System.Windows.Forms.ColumnHeader
    Friend WithEvents PB_Bloopers_1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Line_Bloopers As System.Windows.Forms.Label
    Friend WithEvents Label_Bloopers_Indexed As System.Windows.Forms.Label
    Friend WithEvents Label_Bloopers_Disclaimer As System.Windows.Forms.Label
    Friend WithEvents PB_Rotate_Bloopers As System.Windows.Forms.PictureBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents PB_Bloopers_6 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Bloopers_5 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Bloopers_4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Bloopers_3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Bloopers_2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These two join the PB_Youtube set declared with the gallery controls, so code that names
    ''' that set one field at a time must include them as well.
    ''' </summary>
    Friend WithEvents PB_Youtube_9 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Youtube_8 As System.Windows.Forms.PictureBox
#End Region

End Class
