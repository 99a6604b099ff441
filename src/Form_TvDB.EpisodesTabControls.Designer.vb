Partial Class Form_TvDB
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser_Stats As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_Delete_Img As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage_Episodes As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser_Episodes As System.Windows.Forms.WebBrowser
    Friend WithEvents PB_Series_Screen As System.Windows.Forms.PictureBox
End Class
