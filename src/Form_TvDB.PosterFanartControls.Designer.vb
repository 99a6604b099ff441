Partial Class Form_TvDB
    Inherits System.Windows.Forms.Form

#Region " Controls "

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

#End Region ' Controls

End Class
