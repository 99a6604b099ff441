Public Class Form_Overview
    ' Filled by PB_Series_Overview_Click: title, TB_Overview text and the season poster in PB_Poster.
End Class
