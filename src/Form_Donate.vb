Public Class Form_Donate

    Private Sub Form_Donate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only shows the donation state that Donate_Check keeps in PRG_Donate; it never changes it.
        If PRG_Donate Then
            Me.Label_Donate_Text.Text = "Thank you for your donation!"
        Else
            Me.Label_Donate_Text.Text = PRG_Name & " is free. If you find it useful, please consider a donation to support its development."
        End If
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class
