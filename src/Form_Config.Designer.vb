<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Config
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Config))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CFG_CK_Backup_Disabled = New System.Windows.Forms.RadioButton()
        Me.CFG_CK_Backup_Week = New System.Windows.Forms.RadioButton()
        Me.CFG_CK_showDBsize = New System.Windows.Forms.CheckBox()
        Me.CFG_CK_Backup_Startup = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CFG_CB_Backup = New System.Windows.Forms.ComboBox()
        Me.CFG_CK_AutoUpdate = New System.Windows.Forms.CheckBox()
        Me.Label_Languages = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CFG_CB_Language = New System.Windows.Forms.ComboBox()
        Me.CFG_CK_RandomFanart = New System.Windows.Forms.CheckBox()
        Me.Button_CFG_CK_Updates = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CFG_CK_AutoProxy = New System.Windows.Forms.CheckBox()
        Me.Button_VerifyProxy = New System.Windows.Forms.Button()
        Me.CFG_TB_Proxy_Password = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CFG_TB_Proxy_User = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CFG_TB_Proxy_Port = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CFG_TB_Proxy = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CFG_CK_Proxy = New System.Windows.Forms.CheckBox()
        Me.CFG_Label_Cancel = New System.Windows.Forms.Label()
        Me.CFG_Label_Save = New System.Windows.Forms.Label()
        Me.CFG_PB_Cancel = New System.Windows.Forms.PictureBox()
        Me.CFG_PB_Save = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CFG_CB_Separator = New System.Windows.Forms.ComboBox()
        Me.Button_Mask_Help = New System.Windows.Forms.Button()
        Me.Button_Mask_Default = New System.Windows.Forms.Button()
        Me.CFG_TB_Mask = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.CFG_PB_Cancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFG_PB_Save, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.CFG_CK_Backup_Disabled)
        Me.GroupBox1.Controls.Add(Me.CFG_CK_Backup_Week)
        Me.GroupBox1.Controls.Add(Me.CFG_CK_showDBsize)
        Me.GroupBox1.Controls.Add(Me.CFG_CK_Backup_Startup)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CFG_CB_Backup)
        Me.GroupBox1.Controls.Add(Me.CFG_CK_AutoUpdate)
        Me.GroupBox1.Controls.Add(Me.Label_Languages)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CFG_CB_Language)
        Me.GroupBox1.Controls.Add(Me.CFG_CK_RandomFanart)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(441, 194)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'CFG_CK_Backup_Disabled
        '
        Me.CFG_CK_Backup_Disabled.AutoSize = True
        Me.CFG_CK_Backup_Disabled.Location = New System.Drawing.Point(6, 18)
        Me.CFG_CK_Backup_Disabled.Name = "CFG_CK_Backup_Disabled"
        Me.CFG_CK_Backup_Disabled.Size = New System.Drawing.Size(99, 17)
        Me.CFG_CK_Backup_Disabled.TabIndex = 90
        Me.CFG_CK_Backup_Disabled.TabStop = True
        Me.CFG_CK_Backup_Disabled.Text = "Disable backup"
        Me.CFG_CK_Backup_Disabled.UseVisualStyleBackColor = True
        '
        'CFG_CK_Backup_Week
        '
        Me.CFG_CK_Backup_Week.AutoSize = True
        Me.CFG_CK_Backup_Week.Location = New System.Drawing.Point(6, 61)
        Me.CFG_CK_Backup_Week.Name = "CFG_CK_Backup_Week"
        Me.CFG_CK_Backup_Week.Size = New System.Drawing.Size(221, 17)
        Me.CFG_CK_Backup_Week.TabIndex = 84
        Me.CFG_CK_Backup_Week.TabStop = True
        Me.CFG_CK_Backup_Week.Text = "Backup database only one time per week"
        Me.CFG_CK_Backup_Week.UseVisualStyleBackColor = True
        '
        'CFG_CK_showDBsize
        '
        Me.CFG_CK_showDBsize.AutoSize = True
        Me.CFG_CK_showDBsize.Location = New System.Drawing.Point(6, 121)
        Me.CFG_CK_showDBsize.Name = "CFG_CK_showDBsize"
        Me.CFG_CK_showDBsize.Size = New System.Drawing.Size(92, 17)
        Me.CFG_CK_showDBsize.TabIndex = 89
        Me.CFG_CK_showDBsize.Text = "Show DB size"
        Me.CFG_CK_showDBsize.UseVisualStyleBackColor = True
        '
        'CFG_CK_Backup_Startup
        '
        Me.CFG_CK_Backup_Startup.AutoSize = True
        Me.CFG_CK_Backup_Startup.Location = New System.Drawing.Point(6, 40)
        Me.CFG_CK_Backup_Startup.Name = "CFG_CK_Backup_Startup"
        Me.CFG_CK_Backup_Startup.Size = New System.Drawing.Size(156, 17)
        Me.CFG_CK_Backup_Startup.TabIndex = 83
        Me.CFG_CK_Backup_Startup.TabStop = True
        Me.CFG_CK_Backup_Startup.Text = "Backup database at startup"
        Me.CFG_CK_Backup_Startup.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(241, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Maximum backups:"
        '
        'CFG_CB_Backup
        '
        Me.CFG_CB_Backup.BackColor = System.Drawing.Color.White
        Me.CFG_CB_Backup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CFG_CB_Backup.ForeColor = System.Drawing.Color.Black
        Me.CFG_CB_Backup.FormattingEnabled = True
        Me.CFG_CB_Backup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CFG_CB_Backup.Items.AddRange(New Object() {"5", "10", "25", "50", "100", "500", "1000"})
        Me.CFG_CB_Backup.Location = New System.Drawing.Point(345, 17)
        Me.CFG_CB_Backup.Name = "CFG_CB_Backup"
        Me.CFG_CB_Backup.Size = New System.Drawing.Size(68, 21)
        Me.CFG_CB_Backup.TabIndex = 87
        '
        'CFG_CK_AutoUpdate
        '
        Me.CFG_CK_AutoUpdate.AutoSize = True
        Me.CFG_CK_AutoUpdate.Location = New System.Drawing.Point(185, 98)
        Me.CFG_CK_AutoUpdate.Name = "CFG_CK_AutoUpdate"
        Me.CFG_CK_AutoUpdate.Size = New System.Drawing.Size(172, 17)
        Me.CFG_CK_AutoUpdate.TabIndex = 85
        Me.CFG_CK_AutoUpdate.Text = "Auto update series every week"
        Me.CFG_CK_AutoUpdate.UseVisualStyleBackColor = True
        '
        'Label_Languages
        '
        Me.Label_Languages.BackColor = System.Drawing.Color.Transparent
        Me.Label_Languages.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Languages.ForeColor = System.Drawing.Color.Black
        Me.Label_Languages.Location = New System.Drawing.Point(9, 172)
        Me.Label_Languages.Name = "Label_Languages"
        Me.Label_Languages.Size = New System.Drawing.Size(424, 13)
        Me.Label_Languages.TabIndex = 84
        Me.Label_Languages.Text = "If a series data is not available in this language, English will be used."
        Me.Label_Languages.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(26, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "Default series language"
        '
        'CFG_CB_Language
        '
        Me.CFG_CB_Language.BackColor = System.Drawing.Color.White
        Me.CFG_CB_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CFG_CB_Language.ForeColor = System.Drawing.Color.Black
        Me.CFG_CB_Language.FormattingEnabled = True
        Me.CFG_CB_Language.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CFG_CB_Language.Location = New System.Drawing.Point(150, 146)
        Me.CFG_CB_Language.Name = "CFG_CB_Language"
        Me.CFG_CB_Language.Size = New System.Drawing.Size(263, 21)
        Me.CFG_CB_Language.TabIndex = 82
        '
        'CFG_CK_RandomFanart
        '
        Me.CFG_CK_RandomFanart.AutoSize = True
        Me.CFG_CK_RandomFanart.Location = New System.Drawing.Point(6, 98)
        Me.CFG_CK_RandomFanart.Name = "CFG_CK_RandomFanart"
        Me.CFG_CK_RandomFanart.Size = New System.Drawing.Size(157, 17)
        Me.CFG_CK_RandomFanart.TabIndex = 80
        Me.CFG_CK_RandomFanart.Text = "Show random fanart images"
        Me.CFG_CK_RandomFanart.UseVisualStyleBackColor = True
        '
        'Button_CFG_CK_Updates
        '
        Me.Button_CFG_CK_Updates.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_CFG_CK_Updates.Location = New System.Drawing.Point(12, 428)
        Me.Button_CFG_CK_Updates.Name = "Button_CFG_CK_Updates"
        Me.Button_CFG_CK_Updates.Size = New System.Drawing.Size(177, 21)
        Me.Button_CFG_CK_Updates.TabIndex = 78
        Me.Button_CFG_CK_Updates.Text = "Check for software updates"
        Me.Button_CFG_CK_Updates.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.CFG_CK_AutoProxy)
        Me.GroupBox2.Controls.Add(Me.Button_VerifyProxy)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy_Password)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy_User)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy_Port)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.CFG_CK_Proxy)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 300)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(441, 121)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Internet options"
        '
        'CFG_CK_AutoProxy
        '
        Me.CFG_CK_AutoProxy.AutoSize = True
        Me.CFG_CK_AutoProxy.Location = New System.Drawing.Point(229, 19)
        Me.CFG_CK_AutoProxy.Name = "CFG_CK_AutoProxy"
        Me.CFG_CK_AutoProxy.Size = New System.Drawing.Size(199, 17)
        Me.CFG_CK_AutoProxy.TabIndex = 78
        Me.CFG_CK_AutoProxy.Text = "Auto enable/disable proxy on startup"
        Me.CFG_CK_AutoProxy.UseVisualStyleBackColor = True
        '
        'Button_VerifyProxy
        '
        Me.Button_VerifyProxy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_VerifyProxy.Location = New System.Drawing.Point(151, 93)
        Me.Button_VerifyProxy.Name = "Button_VerifyProxy"
        Me.Button_VerifyProxy.Size = New System.Drawing.Size(136, 23)
        Me.Button_VerifyProxy.TabIndex = 77
        Me.Button_VerifyProxy.Text = "Verify proxy settings"
        Me.Button_VerifyProxy.UseVisualStyleBackColor = True
        '
        'CFG_TB_Proxy_Password
        '
        Me.CFG_TB_Proxy_Password.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy_Password.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy_Password.Location = New System.Drawing.Point(326, 67)
        Me.CFG_TB_Proxy_Password.MaxLength = 100
        Me.CFG_TB_Proxy_Password.Name = "CFG_TB_Proxy_Password"
        Me.CFG_TB_Proxy_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CFG_TB_Proxy_Password.Size = New System.Drawing.Size(107, 20)
        Me.CFG_TB_Proxy_Password.TabIndex = 76
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Gainsboro
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(247, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 20)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Password"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_TB_Proxy_User
        '
        Me.CFG_TB_Proxy_User.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy_User.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy_User.Location = New System.Drawing.Point(108, 67)
        Me.CFG_TB_Proxy_User.MaxLength = 100
        Me.CFG_TB_Proxy_User.Name = "CFG_TB_Proxy_User"
        Me.CFG_TB_Proxy_User.Size = New System.Drawing.Size(133, 20)
        Me.CFG_TB_Proxy_User.TabIndex = 74
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Gainsboro
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(6, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "User"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_TB_Proxy_Port
        '
        Me.CFG_TB_Proxy_Port.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy_Port.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy_Port.Location = New System.Drawing.Point(390, 41)
        Me.CFG_TB_Proxy_Port.MaxLength = 5
        Me.CFG_TB_Proxy_Port.Name = "CFG_TB_Proxy_Port"
        Me.CFG_TB_Proxy_Port.Size = New System.Drawing.Size(43, 20)
        Me.CFG_TB_Proxy_Port.TabIndex = 72
        Me.CFG_TB_Proxy_Port.Text = "8080"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(288, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "Port"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_TB_Proxy
        '
        Me.CFG_TB_Proxy.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy.Location = New System.Drawing.Point(108, 41)
        Me.CFG_TB_Proxy.MaxLength = 100
        Me.CFG_TB_Proxy.Name = "CFG_TB_Proxy"
        Me.CFG_TB_Proxy.Size = New System.Drawing.Size(172, 20)
        Me.CFG_TB_Proxy.TabIndex = 70
        Me.CFG_TB_Proxy.Text = "http://"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Gainsboro
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.Location = New System.Drawing.Point(6, 41)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 20)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "Proxy address"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_CK_Proxy
        '
        Me.CFG_CK_Proxy.AutoSize = True
        Me.CFG_CK_Proxy.Location = New System.Drawing.Point(6, 19)
        Me.CFG_CK_Proxy.Name = "CFG_CK_Proxy"
        Me.CFG_CK_Proxy.Size = New System.Drawing.Size(73, 17)
        Me.CFG_CK_Proxy.TabIndex = 0
        Me.CFG_CK_Proxy.Text = "Use proxy"
        Me.CFG_CK_Proxy.UseVisualStyleBackColor = True
        '
        'CFG_Label_Cancel
        '
        Me.CFG_Label_Cancel.AutoSize = True
        Me.CFG_Label_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.CFG_Label_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CFG_Label_Cancel.ForeColor = System.Drawing.Color.Black
        Me.CFG_Label_Cancel.Location = New System.Drawing.Point(395, 441)
        Me.CFG_Label_Cancel.Name = "CFG_Label_Cancel"
        Me.CFG_Label_Cancel.Size = New System.Drawing.Size(40, 13)
        Me.CFG_Label_Cancel.TabIndex = 66
        Me.CFG_Label_Cancel.Text = "Cancel"
        '
        'CFG_Label_Save
        '
        Me.CFG_Label_Save.AutoSize = True
        Me.CFG_Label_Save.BackColor = System.Drawing.Color.Transparent
        Me.CFG_Label_Save.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CFG_Label_Save.ForeColor = System.Drawing.Color.Black
        Me.CFG_Label_Save.Location = New System.Drawing.Point(274, 441)
        Me.CFG_Label_Save.Name = "CFG_Label_Save"
        Me.CFG_Label_Save.Size = New System.Drawing.Size(64, 13)
        Me.CFG_Label_Save.TabIndex = 65
        Me.CFG_Label_Save.Text = "Save config"
        '
        'CFG_PB_Cancel
        '
        Me.CFG_PB_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.CFG_PB_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CFG_PB_Cancel.Image = CType(resources.GetObject("CFG_PB_Cancel.Image"), System.Drawing.Image)
        Me.CFG_PB_Cancel.Location = New System.Drawing.Point(359, 425)
        Me.CFG_PB_Cancel.Name = "CFG_PB_Cancel"
        Me.CFG_PB_Cancel.Size = New System.Drawing.Size(32, 32)
        Me.CFG_PB_Cancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.CFG_PB_Cancel.TabIndex = 64
        Me.CFG_PB_Cancel.TabStop = False
        '
        'CFG_PB_Save
        '
        Me.CFG_PB_Save.BackColor = System.Drawing.Color.Transparent
        Me.CFG_PB_Save.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CFG_PB_Save.Image = CType(resources.GetObject("CFG_PB_Save.Image"), System.Drawing.Image)
        Me.CFG_PB_Save.Location = New System.Drawing.Point(238, 425)
        Me.CFG_PB_Save.Name = "CFG_PB_Save"
        Me.CFG_PB_Save.Size = New System.Drawing.Size(32, 32)
        Me.CFG_PB_Save.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.CFG_PB_Save.TabIndex = 63
        Me.CFG_PB_Save.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.CFG_CB_Separator)
        Me.GroupBox3.Controls.Add(Me.Button_Mask_Help)
        Me.GroupBox3.Controls.Add(Me.Button_Mask_Default)
        Me.GroupBox3.Controls.Add(Me.CFG_TB_Mask)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 208)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(441, 86)
        Me.GroupBox3.TabIndex = 82
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Copy to clipboard episodes mask"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(6, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "Separator"
        '
        'CFG_CB_Separator
        '
        Me.CFG_CB_Separator.BackColor = System.Drawing.Color.White
        Me.CFG_CB_Separator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CFG_CB_Separator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CFG_CB_Separator.ForeColor = System.Drawing.Color.Black
        Me.CFG_CB_Separator.FormattingEnabled = True
        Me.CFG_CB_Separator.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CFG_CB_Separator.Items.AddRange(New Object() {"[   ] Space", "[ _ ] Underscore", "[ . ] Point"})
        Me.CFG_CB_Separator.Location = New System.Drawing.Point(65, 51)
        Me.CFG_CB_Separator.Name = "CFG_CB_Separator"
        Me.CFG_CB_Separator.Size = New System.Drawing.Size(147, 21)
        Me.CFG_CB_Separator.TabIndex = 84
        '
        'Button_Mask_Help
        '
        Me.Button_Mask_Help.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Mask_Help.Location = New System.Drawing.Point(328, 51)
        Me.Button_Mask_Help.Name = "Button_Mask_Help"
        Me.Button_Mask_Help.Size = New System.Drawing.Size(85, 23)
        Me.Button_Mask_Help.TabIndex = 81
        Me.Button_Mask_Help.Text = "Help"
        Me.Button_Mask_Help.UseVisualStyleBackColor = True
        '
        'Button_Mask_Default
        '
        Me.Button_Mask_Default.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Mask_Default.Location = New System.Drawing.Point(218, 51)
        Me.Button_Mask_Default.Name = "Button_Mask_Default"
        Me.Button_Mask_Default.Size = New System.Drawing.Size(104, 23)
        Me.Button_Mask_Default.TabIndex = 79
        Me.Button_Mask_Default.Text = "Default mask"
        Me.Button_Mask_Default.UseVisualStyleBackColor = True
        '
        'CFG_TB_Mask
        '
        Me.CFG_TB_Mask.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Mask.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Mask.Location = New System.Drawing.Point(6, 19)
        Me.CFG_TB_Mask.MaxLength = 100
        Me.CFG_TB_Mask.Name = "CFG_TB_Mask"
        Me.CFG_TB_Mask.Size = New System.Drawing.Size(429, 20)
        Me.CFG_TB_Mask.TabIndex = 71
        Me.CFG_TB_Mask.Text = "<%season>x<%episode> <%series> - <%episodetitle>"
        '
        'Form_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(455, 461)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CFG_Label_Cancel)
        Me.Controls.Add(Me.CFG_Label_Save)
        Me.Controls.Add(Me.CFG_PB_Cancel)
        Me.Controls.Add(Me.CFG_PB_Save)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_CFG_CK_Updates)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form_Config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Free TvDB - Config"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.CFG_PB_Cancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFG_PB_Save, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CFG_CK_Proxy As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy_User As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy_Port As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy As System.Windows.Forms.TextBox
    Friend WithEvents Button_VerifyProxy As System.Windows.Forms.Button
    Friend WithEvents CFG_Label_Cancel As System.Windows.Forms.Label
    Friend WithEvents CFG_Label_Save As System.Windows.Forms.Label
    Friend WithEvents CFG_PB_Cancel As System.Windows.Forms.PictureBox
    Friend WithEvents CFG_PB_Save As System.Windows.Forms.PictureBox
    Friend WithEvents Button_CFG_CK_Updates As System.Windows.Forms.Button
    Friend WithEvents CFG_CK_RandomFanart As System.Windows.Forms.CheckBox
    Friend WithEvents CFG_CB_Language As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Languages As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Mask_Help As System.Windows.Forms.Button
    Friend WithEvents Button_Mask_Default As System.Windows.Forms.Button
    Friend WithEvents CFG_TB_Mask As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CFG_CB_Separator As System.Windows.Forms.ComboBox
    Friend WithEvents CFG_CK_AutoProxy As System.Windows.Forms.CheckBox
    Friend WithEvents CFG_CK_AutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CFG_CB_Backup As System.Windows.Forms.ComboBox
    Friend WithEvents CFG_CK_showDBsize As System.Windows.Forms.CheckBox
    Friend WithEvents CFG_CK_Backup_Startup As System.Windows.Forms.RadioButton
    Friend WithEvents CFG_CK_Backup_Week As System.Windows.Forms.RadioButton
    Friend WithEvents CFG_CK_Backup_Disabled As System.Windows.Forms.RadioButton
End Class
