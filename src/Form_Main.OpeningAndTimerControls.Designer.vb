Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer_IMDB As System.Windows.Forms.Timer
    Friend WithEvents Panel_YouTube_Opening As System.Windows.Forms.Panel
    Friend WithEvents Label_YouTube_Opening As System.Windows.Forms.Label
    Friend WithEvents PB_YTOP_01 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_YouTube_Opening_Video As System.Windows.Forms.Panel
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Find_YouTube_Video As System.Windows.Forms.Button
    Friend WithEvents PB_Close_YT_Video As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Find_YouTube_Bloopers As System.Windows.Forms.Button
    Friend WithEvents Timer_Update As System.Windows.Forms.Timer
    Friend WithEvents Timer_Close As System.Windows.Forms.Timer
    Friend WithEvents PB_Series_Screen As System.Windows.Forms.PictureBox
End Class
