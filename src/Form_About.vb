''' <summary>
''' Fills the window title, name label and version label from PRG_Name and PRG_Version when the form
''' loads; the button closes it.
''' </summary>
Public Class Form_About

    Private Sub Form_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " About " & PRG_Name
        Me.Label_Name.Text = PRG_Name
        Me.Label_Version.Text = "Version " & PRG_Version
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class
