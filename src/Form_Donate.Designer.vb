<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Donate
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
        Me.Label_Donate_Text = New System.Windows.Forms.Label
        Me.Button_Close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label_Donate_Text
        '
        Me.Label_Donate_Text.BackColor = System.Drawing.Color.Transparent
        Me.Label_Donate_Text.Location = New System.Drawing.Point(12, 12)
        Me.Label_Donate_Text.Name = "Label_Donate_Text"
        Me.Label_Donate_Text.Size = New System.Drawing.Size(340, 60)
        Me.Label_Donate_Text.TabIndex = 0
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(134, 80)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(97, 23)
        Me.Button_Close.TabIndex = 1
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Form_Donate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(364, 113)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Label_Donate_Text)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_Donate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Donate"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_Donate_Text As System.Windows.Forms.Label
    Friend WithEvents Button_Close As System.Windows.Forms.Button

End Class
