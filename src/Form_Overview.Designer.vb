<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Overview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PB_Poster = New System.Windows.Forms.PictureBox
        Me.TB_Overview = New System.Windows.Forms.TextBox
        CType(Me.PB_Poster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PB_Poster
        '
        Me.PB_Poster.Location = New System.Drawing.Point(12, 12)
        Me.PB_Poster.Name = "PB_Poster"
        Me.PB_Poster.Size = New System.Drawing.Size(200, 289)
        Me.PB_Poster.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Poster.TabIndex = 0
        Me.PB_Poster.TabStop = False
        '
        'TB_Overview
        '
        Me.TB_Overview.Location = New System.Drawing.Point(224, 12)
        Me.TB_Overview.Multiline = True
        Me.TB_Overview.Name = "TB_Overview"
        Me.TB_Overview.ReadOnly = True
        Me.TB_Overview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Overview.Size = New System.Drawing.Size(348, 289)
        Me.TB_Overview.TabIndex = 1
        '
        'Form_Overview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(584, 313)
        Me.Controls.Add(Me.TB_Overview)
        Me.Controls.Add(Me.PB_Poster)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_Overview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Overview"
        CType(Me.PB_Poster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_Poster As System.Windows.Forms.PictureBox
    Friend WithEvents TB_Overview As System.Windows.Forms.TextBox

End Class
