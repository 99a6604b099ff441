<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_CompactDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_CompactDB))
        Me.PB_CompactDB = New System.Windows.Forms.PictureBox
        Me.CK_Remove_Orphans = New System.Windows.Forms.CheckBox
        Me.CK_Remove_Youtube = New System.Windows.Forms.CheckBox
        Me.CK_Remove_Posters = New System.Windows.Forms.CheckBox
        Me.CK_Remove_Fanart = New System.Windows.Forms.CheckBox
        Me.CK_Remove_Actors = New System.Windows.Forms.CheckBox
        Me.Label_DB_Size = New System.Windows.Forms.Label
        Me.Button_Compact = New System.Windows.Forms.Button
        Me.Button_Close = New System.Windows.Forms.Button
        Me.CK_Remove_Seasons = New System.Windows.Forms.CheckBox
        Me.CK_Remove_IMDb = New System.Windows.Forms.CheckBox
        CType(Me.PB_CompactDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PB_CompactDB
        '
        Me.PB_CompactDB.BackColor = System.Drawing.Color.Transparent
        Me.PB_CompactDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_CompactDB.Image = CType(resources.GetObject("PB_CompactDB.Image"), System.Drawing.Image)
        Me.PB_CompactDB.Location = New System.Drawing.Point(6, 5)
        Me.PB_CompactDB.Name = "PB_CompactDB"
        Me.PB_CompactDB.Size = New System.Drawing.Size(32, 32)
        Me.PB_CompactDB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_CompactDB.TabIndex = 80
        Me.PB_CompactDB.TabStop = False
        '
        'CK_Remove_Orphans
        '
        Me.CK_Remove_Orphans.AutoSize = True
        Me.CK_Remove_Orphans.Checked = True
        Me.CK_Remove_Orphans.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CK_Remove_Orphans.Location = New System.Drawing.Point(13, 49)
        Me.CK_Remove_Orphans.Name = "CK_Remove_Orphans"
        Me.CK_Remove_Orphans.Size = New System.Drawing.Size(315, 17)
        Me.CK_Remove_Orphans.TabIndex = 82
        Me.CK_Remove_Orphans.Text = "Remove images of series that are no longer present in the DB"
        Me.CK_Remove_Orphans.UseVisualStyleBackColor = True
        '
        'CK_Remove_Youtube
        '
        Me.CK_Remove_Youtube.AutoSize = True
        Me.CK_Remove_Youtube.Checked = True
        Me.CK_Remove_Youtube.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CK_Remove_Youtube.Location = New System.Drawing.Point(13, 72)
        Me.CK_Remove_Youtube.Name = "CK_Remove_Youtube"
        Me.CK_Remove_Youtube.Size = New System.Drawing.Size(190, 17)
        Me.CK_Remove_Youtube.TabIndex = 83
        Me.CK_Remove_Youtube.Text = "Clear YouTube image cache folder"
        Me.CK_Remove_Youtube.UseVisualStyleBackColor = True
        '
        'CK_Remove_Posters
        '
        Me.CK_Remove_Posters.AutoSize = True
        Me.CK_Remove_Posters.Location = New System.Drawing.Point(13, 118)
        Me.CK_Remove_Posters.Name = "CK_Remove_Posters"
        Me.CK_Remove_Posters.Size = New System.Drawing.Size(116, 17)
        Me.CK_Remove_Posters.TabIndex = 84
        Me.CK_Remove_Posters.Text = "Remove all posters"
        Me.CK_Remove_Posters.UseVisualStyleBackColor = True
        '
        'CK_Remove_Fanart
        '
        Me.CK_Remove_Fanart.AutoSize = True
        Me.CK_Remove_Fanart.Location = New System.Drawing.Point(13, 141)
        Me.CK_Remove_Fanart.Name = "CK_Remove_Fanart"
        Me.CK_Remove_Fanart.Size = New System.Drawing.Size(109, 17)
        Me.CK_Remove_Fanart.TabIndex = 85
        Me.CK_Remove_Fanart.Text = "Remove all fanart"
        Me.CK_Remove_Fanart.UseVisualStyleBackColor = True
        '
        'CK_Remove_Actors
        '
        Me.CK_Remove_Actors.AutoSize = True
        Me.CK_Remove_Actors.Location = New System.Drawing.Point(13, 164)
        Me.CK_Remove_Actors.Name = "CK_Remove_Actors"
        Me.CK_Remove_Actors.Size = New System.Drawing.Size(147, 17)
        Me.CK_Remove_Actors.TabIndex = 86
        Me.CK_Remove_Actors.Text = "Remove all actors images"
        Me.CK_Remove_Actors.UseVisualStyleBackColor = True
        '
        'Label_DB_Size
        '
        Me.Label_DB_Size.AutoSize = True
        Me.Label_DB_Size.BackColor = System.Drawing.Color.Transparent
        Me.Label_DB_Size.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DB_Size.Location = New System.Drawing.Point(48, 12)
        Me.Label_DB_Size.Name = "Label_DB_Size"
        Me.Label_DB_Size.Size = New System.Drawing.Size(234, 20)
        Me.Label_DB_Size.TabIndex = 87
        Me.Label_DB_Size.Text = "Current database size: XXX MB"
        '
        'Button_Compact
        '
        Me.Button_Compact.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Compact.Location = New System.Drawing.Point(64, 216)
        Me.Button_Compact.Name = "Button_Compact"
        Me.Button_Compact.Size = New System.Drawing.Size(97, 23)
        Me.Button_Compact.TabIndex = 88
        Me.Button_Compact.Text = "Compact DB"
        Me.Button_Compact.UseVisualStyleBackColor = True
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(205, 216)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(97, 23)
        Me.Button_Close.TabIndex = 89
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'CK_Remove_Seasons
        '
        Me.CK_Remove_Seasons.AutoSize = True
        Me.CK_Remove_Seasons.Location = New System.Drawing.Point(13, 95)
        Me.CK_Remove_Seasons.Name = "CK_Remove_Seasons"
        Me.CK_Remove_Seasons.Size = New System.Drawing.Size(158, 17)
        Me.CK_Remove_Seasons.TabIndex = 90
        Me.CK_Remove_Seasons.Text = "Remove all seasons posters"
        Me.CK_Remove_Seasons.UseVisualStyleBackColor = True
        '
        'CK_Remove_IMDb
        '
        Me.CK_Remove_IMDb.AutoSize = True
        Me.CK_Remove_IMDb.Location = New System.Drawing.Point(12, 187)
        Me.CK_Remove_IMDb.Name = "CK_Remove_IMDb"
        Me.CK_Remove_IMDb.Size = New System.Drawing.Size(144, 17)
        Me.CK_Remove_IMDb.TabIndex = 91
        Me.CK_Remove_IMDb.Text = "Remove all IMDb images"
        Me.CK_Remove_IMDb.UseVisualStyleBackColor = True
        '
        'Form_CompactDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(365, 249)
        Me.Controls.Add(Me.CK_Remove_IMDb)
        Me.Controls.Add(Me.CK_Remove_Seasons)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Button_Compact)
        Me.Controls.Add(Me.Label_DB_Size)
        Me.Controls.Add(Me.CK_Remove_Actors)
        Me.Controls.Add(Me.CK_Remove_Fanart)
        Me.Controls.Add(Me.CK_Remove_Posters)
        Me.Controls.Add(Me.CK_Remove_Youtube)
        Me.Controls.Add(Me.CK_Remove_Orphans)
        Me.Controls.Add(Me.PB_CompactDB)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_CompactDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Free TvDB - Compact DB"
        CType(Me.PB_CompactDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_CompactDB As System.Windows.Forms.PictureBox
    Friend WithEvents CK_Remove_Orphans As System.Windows.Forms.CheckBox
    Friend WithEvents CK_Remove_Youtube As System.Windows.Forms.CheckBox
    Friend WithEvents CK_Remove_Posters As System.Windows.Forms.CheckBox
    Friend WithEvents CK_Remove_Fanart As System.Windows.Forms.CheckBox
    Friend WithEvents CK_Remove_Actors As System.Windows.Forms.CheckBox
    Friend WithEvents Label_DB_Size As System.Windows.Forms.Label
    Friend WithEvents Button_Compact As System.Windows.Forms.Button
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents CK_Remove_Seasons As System.Windows.Forms.CheckBox
    Friend WithEvents CK_Remove_IMDb As System.Windows.Forms.CheckBox

End Class
