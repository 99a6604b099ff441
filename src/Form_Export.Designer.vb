<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Export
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Export))
        Me.PB_ExportDB = New System.Windows.Forms.PictureBox()
        Me.Label_DB_Size = New System.Windows.Forms.Label()
        Me.RadioButton_TXT = New System.Windows.Forms.RadioButton()
        Me.Label_ExportDB = New System.Windows.Forms.Label()
        Me.RadioButton_CSV = New System.Windows.Forms.RadioButton()
        Me.RadioButton_XML = New System.Windows.Forms.RadioButton()
        Me.TB_File = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Select = New System.Windows.Forms.Button()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.Button_Export = New System.Windows.Forms.Button()
        Me.SaveFileDialog_EXP = New System.Windows.Forms.SaveFileDialog()
        CType(Me.PB_ExportDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PB_ExportDB
        '
        Me.PB_ExportDB.BackColor = System.Drawing.Color.Transparent
        Me.PB_ExportDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_ExportDB.Image = CType(resources.GetObject("PB_ExportDB.Image"), System.Drawing.Image)
        Me.PB_ExportDB.Location = New System.Drawing.Point(9, 5)
        Me.PB_ExportDB.Name = "PB_ExportDB"
        Me.PB_ExportDB.Size = New System.Drawing.Size(32, 32)
        Me.PB_ExportDB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_ExportDB.TabIndex = 107
        Me.PB_ExportDB.TabStop = False
        '
        'Label_DB_Size
        '
        Me.Label_DB_Size.AutoSize = True
        Me.Label_DB_Size.BackColor = System.Drawing.Color.Transparent
        Me.Label_DB_Size.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DB_Size.Location = New System.Drawing.Point(47, 11)
        Me.Label_DB_Size.Name = "Label_DB_Size"
        Me.Label_DB_Size.Size = New System.Drawing.Size(253, 20)
        Me.Label_DB_Size.TabIndex = 108
        Me.Label_DB_Size.Text = "Export database to another format"
        '
        'RadioButton_TXT
        '
        Me.RadioButton_TXT.AutoSize = True
        Me.RadioButton_TXT.Checked = True
        Me.RadioButton_TXT.Location = New System.Drawing.Point(15, 72)
        Me.RadioButton_TXT.Name = "RadioButton_TXT"
        Me.RadioButton_TXT.Size = New System.Drawing.Size(180, 17)
        Me.RadioButton_TXT.TabIndex = 109
        Me.RadioButton_TXT.TabStop = True
        Me.RadioButton_TXT.Tag = "txt"
        Me.RadioButton_TXT.Text = "Text (useful if you want to print it)"
        Me.RadioButton_TXT.UseVisualStyleBackColor = True
        '
        'Label_ExportDB
        '
        Me.Label_ExportDB.AutoSize = True
        Me.Label_ExportDB.BackColor = System.Drawing.Color.Transparent
        Me.Label_ExportDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_ExportDB.ForeColor = System.Drawing.Color.Black
        Me.Label_ExportDB.Location = New System.Drawing.Point(6, 51)
        Me.Label_ExportDB.Name = "Label_ExportDB"
        Me.Label_ExportDB.Size = New System.Drawing.Size(58, 13)
        Me.Label_ExportDB.TabIndex = 110
        Me.Label_ExportDB.Text = "File format:"
        '
        'RadioButton_CSV
        '
        Me.RadioButton_CSV.AutoSize = True
        Me.RadioButton_CSV.Location = New System.Drawing.Point(15, 95)
        Me.RadioButton_CSV.Name = "RadioButton_CSV"
        Me.RadioButton_CSV.Size = New System.Drawing.Size(49, 17)
        Me.RadioButton_CSV.TabIndex = 111
        Me.RadioButton_CSV.Text = "CSV "
        Me.RadioButton_CSV.UseVisualStyleBackColor = True
        '
        'RadioButton_XML
        '
        Me.RadioButton_XML.AutoSize = True
        Me.RadioButton_XML.Location = New System.Drawing.Point(15, 118)
        Me.RadioButton_XML.Name = "RadioButton_XML"
        Me.RadioButton_XML.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton_XML.TabIndex = 112
        Me.RadioButton_XML.Tag = "xml"
        Me.RadioButton_XML.Text = "XML"
        Me.RadioButton_XML.UseVisualStyleBackColor = True
        '
        'TB_File
        '
        Me.TB_File.Location = New System.Drawing.Point(86, 141)
        Me.TB_File.Name = "TB_File"
        Me.TB_File.Size = New System.Drawing.Size(234, 20)
        Me.TB_File.TabIndex = 113
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "File to create:"
        '
        'Button_Select
        '
        Me.Button_Select.Location = New System.Drawing.Point(327, 140)
        Me.Button_Select.Name = "Button_Select"
        Me.Button_Select.Size = New System.Drawing.Size(58, 23)
        Me.Button_Select.TabIndex = 115
        Me.Button_Select.Text = "Select"
        Me.Button_Select.UseVisualStyleBackColor = True
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(211, 173)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(79, 23)
        Me.Button_Close.TabIndex = 116
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Button_Export
        '
        Me.Button_Export.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Export.Location = New System.Drawing.Point(108, 173)
        Me.Button_Export.Name = "Button_Export"
        Me.Button_Export.Size = New System.Drawing.Size(79, 23)
        Me.Button_Export.TabIndex = 117
        Me.Button_Export.Text = "Export"
        Me.Button_Export.UseVisualStyleBackColor = True
        '
        'SaveFileDialog_EXP
        '
        Me.SaveFileDialog_EXP.Title = "File to create"
        '
        'Form_Export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(398, 207)
        Me.Controls.Add(Me.Button_Export)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Button_Select)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_File)
        Me.Controls.Add(Me.RadioButton_XML)
        Me.Controls.Add(Me.RadioButton_CSV)
        Me.Controls.Add(Me.Label_ExportDB)
        Me.Controls.Add(Me.RadioButton_TXT)
        Me.Controls.Add(Me.Label_DB_Size)
        Me.Controls.Add(Me.PB_ExportDB)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Export"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "csv"
        Me.Text = "Free TvDB - Export DB"
        CType(Me.PB_ExportDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_ExportDB As System.Windows.Forms.PictureBox
    Friend WithEvents Label_DB_Size As System.Windows.Forms.Label
    Friend WithEvents RadioButton_TXT As System.Windows.Forms.RadioButton
    Friend WithEvents Label_ExportDB As System.Windows.Forms.Label
    Friend WithEvents RadioButton_CSV As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_XML As System.Windows.Forms.RadioButton
    Friend WithEvents TB_File As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Select As System.Windows.Forms.Button
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents Button_Export As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog_EXP As System.Windows.Forms.SaveFileDialog
End Class
