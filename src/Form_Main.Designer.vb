Partial Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "  "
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
End Class
