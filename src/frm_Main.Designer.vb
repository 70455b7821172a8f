Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Main))
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mne_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstrip_NewProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstrip_LoadProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstrip_SaveProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstrip_SaveProjectAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstrip_Export_to_TAP_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstrip_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeasureTAPDurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Generate3kHzTAPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneratefreqSweepTAPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportCurrentImageToHiresBinaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chk_AddPlayerToOutput = New System.Windows.Forms.CheckBox()
        Me.chk_AddSafeZone = New System.Windows.Forms.CheckBox()
        Me.chk_UseFastloader = New System.Windows.Forms.CheckBox()
        Me.chk_CompressLoaderFile = New System.Windows.Forms.CheckBox()
        Me.txt_PlayerFilename = New System.Windows.Forms.TextBox()
        Me.btn_PlayerSelect = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Duration = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_ProjectDataPath = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.Image_properties = New System.Windows.Forms.TabPage()
        Me.btn_refresh = New System.Windows.Forms.Button()
        Me.trk_Brightness = New System.Windows.Forms.TrackBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.trk_Thresshold = New System.Windows.Forms.TrackBar()
        Me.btn_default = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.trk_Contrast = New System.Windows.Forms.TrackBar()
        Me.Playback_properties = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_ImageAdvance = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_ImageAlign = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel_preview = New System.Windows.Forms.Panel()
        Me.pic_Dest = New System.Windows.Forms.PictureBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txt_subtitle_B2 = New System.Windows.Forms.TextBox()
        Me.txt_subtitle_B1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_subtitle_A2 = New System.Windows.Forms.TextBox()
        Me.txt_subtitle_A1 = New System.Windows.Forms.TextBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.btn_AddAfter = New System.Windows.Forms.Button()
        Me.btn_DeleteFrame = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.btn_AddBefore = New System.Windows.Forms.Button()
        Me.lbl_overview_3 = New System.Windows.Forms.Label()
        Me.lbl_overview_2 = New System.Windows.Forms.Label()
        Me.btn_Prev = New System.Windows.Forms.Button()
        Me.lbl_overview_1 = New System.Windows.Forms.Label()
        Me.txt_ImageFilename = New System.Windows.Forms.TextBox()
        Me.txt_totalframes = New System.Windows.Forms.TextBox()
        Me.btn_ImageSelect = New System.Windows.Forms.Button()
        Me.numctrl_currentframe = New System.Windows.Forms.NumericUpDown()
        Me.pic_Source = New System.Windows.Forms.PictureBox()
        Me.lbl_overview_n1 = New System.Windows.Forms.Label()
        Me.lbl_overview_n2 = New System.Windows.Forms.Label()
        Me.lbl_overview_n3 = New System.Windows.Forms.Label()
        Me.pic_overview_n3 = New System.Windows.Forms.PictureBox()
        Me.pic_overview_n2 = New System.Windows.Forms.PictureBox()
        Me.pic_overview_n1 = New System.Windows.Forms.PictureBox()
        Me.pic_overview_3 = New System.Windows.Forms.PictureBox()
        Me.pic_overview_2 = New System.Windows.Forms.PictureBox()
        Me.pic_overview_1 = New System.Windows.Forms.PictureBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_buildby = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_illustrator = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_series = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_author = New System.Windows.Forms.TextBox()
        Me.txt_title = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.Image_properties.SuspendLayout()
        CType(Me.trk_Brightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trk_Thresshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trk_Contrast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Playback_properties.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel_preview.SuspendLayout()
        CType(Me.pic_Dest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.numctrl_currentframe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_Source, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_overview_n3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_overview_n2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_overview_n1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_overview_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_overview_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_overview_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mne_Menu, Me.ToolsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1309, 24)
        Me.MenuStrip1.TabIndex = 32
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mne_Menu
        '
        Me.mne_Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolstrip_NewProject, Me.toolstrip_LoadProject, Me.toolstrip_SaveProject, Me.toolstrip_SaveProjectAs, Me.ToolStripSeparator1, Me.toolstrip_Export_to_TAP_file, Me.Separator2, Me.toolstrip_Exit})
        Me.mne_Menu.Name = "mne_Menu"
        Me.mne_Menu.Size = New System.Drawing.Size(37, 20)
        Me.mne_Menu.Text = "File"
        '
        'toolstrip_NewProject
        '
        Me.toolstrip_NewProject.Name = "toolstrip_NewProject"
        Me.toolstrip_NewProject.Size = New System.Drawing.Size(167, 22)
        Me.toolstrip_NewProject.Text = "New project"
        '
        'toolstrip_LoadProject
        '
        Me.toolstrip_LoadProject.Name = "toolstrip_LoadProject"
        Me.toolstrip_LoadProject.Size = New System.Drawing.Size(167, 22)
        Me.toolstrip_LoadProject.Text = "Load project"
        '
        'toolstrip_SaveProject
        '
        Me.toolstrip_SaveProject.Name = "toolstrip_SaveProject"
        Me.toolstrip_SaveProject.Size = New System.Drawing.Size(167, 22)
        Me.toolstrip_SaveProject.Text = "Save project"
        '
        'toolstrip_SaveProjectAs
        '
        Me.toolstrip_SaveProjectAs.Name = "toolstrip_SaveProjectAs"
        Me.toolstrip_SaveProjectAs.Size = New System.Drawing.Size(167, 22)
        Me.toolstrip_SaveProjectAs.Text = "Save project As.."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'toolstrip_Export_to_TAP_file
        '
        Me.toolstrip_Export_to_TAP_file.Name = "toolstrip_Export_to_TAP_file"
        Me.toolstrip_Export_to_TAP_file.Size = New System.Drawing.Size(167, 22)
        Me.toolstrip_Export_to_TAP_file.Text = "Export to .TAP file"
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        Me.Separator2.Size = New System.Drawing.Size(164, 6)
        '
        'toolstrip_Exit
        '
        Me.toolstrip_Exit.Name = "toolstrip_Exit"
        Me.toolstrip_Exit.Size = New System.Drawing.Size(167, 22)
        Me.toolstrip_Exit.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MeasureTAPDurationToolStripMenuItem, Me.Generate3kHzTAPToolStripMenuItem, Me.GeneratefreqSweepTAPToolStripMenuItem, Me.ToolStripSeparator2, Me.ExportCurrentImageToHiresBinaryToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'MeasureTAPDurationToolStripMenuItem
        '
        Me.MeasureTAPDurationToolStripMenuItem.Name = "MeasureTAPDurationToolStripMenuItem"
        Me.MeasureTAPDurationToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.MeasureTAPDurationToolStripMenuItem.Text = "Measure TAP duration"
        '
        'Generate3kHzTAPToolStripMenuItem
        '
        Me.Generate3kHzTAPToolStripMenuItem.Name = "Generate3kHzTAPToolStripMenuItem"
        Me.Generate3kHzTAPToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.Generate3kHzTAPToolStripMenuItem.Text = "Generate 3kHz TAP"
        '
        'GeneratefreqSweepTAPToolStripMenuItem
        '
        Me.GeneratefreqSweepTAPToolStripMenuItem.Name = "GeneratefreqSweepTAPToolStripMenuItem"
        Me.GeneratefreqSweepTAPToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.GeneratefreqSweepTAPToolStripMenuItem.Text = "Generate freq. sweep TAP"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(260, 6)
        '
        'ExportCurrentImageToHiresBinaryToolStripMenuItem
        '
        Me.ExportCurrentImageToHiresBinaryToolStripMenuItem.Name = "ExportCurrentImageToHiresBinaryToolStripMenuItem"
        Me.ExportCurrentImageToHiresBinaryToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ExportCurrentImageToHiresBinaryToolStripMenuItem.Text = "Export current image to hires binary"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem1})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem1.Text = "About"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chk_AddPlayerToOutput)
        Me.GroupBox9.Controls.Add(Me.chk_AddSafeZone)
        Me.GroupBox9.Controls.Add(Me.chk_UseFastloader)
        Me.GroupBox9.Controls.Add(Me.chk_CompressLoaderFile)
        Me.GroupBox9.Controls.Add(Me.txt_PlayerFilename)
        Me.GroupBox9.Controls.Add(Me.btn_PlayerSelect)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Location = New System.Drawing.Point(426, 86)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(415, 171)
        Me.GroupBox9.TabIndex = 106
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Tape contents"
        '
        'chk_AddPlayerToOutput
        '
        Me.chk_AddPlayerToOutput.AutoSize = True
        Me.chk_AddPlayerToOutput.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AddPlayerToOutput.Checked = True
        Me.chk_AddPlayerToOutput.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_AddPlayerToOutput.Location = New System.Drawing.Point(264, 29)
        Me.chk_AddPlayerToOutput.Name = "chk_AddPlayerToOutput"
        Me.chk_AddPlayerToOutput.Size = New System.Drawing.Size(137, 17)
        Me.chk_AddPlayerToOutput.TabIndex = 123
        Me.chk_AddPlayerToOutput.Text = "Add player to output file"
        Me.chk_AddPlayerToOutput.UseVisualStyleBackColor = True
        '
        'chk_AddSafeZone
        '
        Me.chk_AddSafeZone.AutoSize = True
        Me.chk_AddSafeZone.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AddSafeZone.Checked = True
        Me.chk_AddSafeZone.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_AddSafeZone.Location = New System.Drawing.Point(278, 133)
        Me.chk_AddSafeZone.Name = "chk_AddSafeZone"
        Me.chk_AddSafeZone.Size = New System.Drawing.Size(123, 17)
        Me.chk_AddSafeZone.TabIndex = 124
        Me.chk_AddSafeZone.Text = "Add 5 sec. safezone"
        Me.chk_AddSafeZone.UseVisualStyleBackColor = True
        '
        'chk_UseFastloader
        '
        Me.chk_UseFastloader.AutoSize = True
        Me.chk_UseFastloader.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_UseFastloader.Checked = True
        Me.chk_UseFastloader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_UseFastloader.Location = New System.Drawing.Point(307, 107)
        Me.chk_UseFastloader.Name = "chk_UseFastloader"
        Me.chk_UseFastloader.Size = New System.Drawing.Size(94, 17)
        Me.chk_UseFastloader.TabIndex = 123
        Me.chk_UseFastloader.Text = "Use fastloader"
        Me.chk_UseFastloader.UseVisualStyleBackColor = True
        '
        'chk_CompressLoaderFile
        '
        Me.chk_CompressLoaderFile.AutoSize = True
        Me.chk_CompressLoaderFile.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_CompressLoaderFile.Checked = True
        Me.chk_CompressLoaderFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_CompressLoaderFile.Location = New System.Drawing.Point(282, 81)
        Me.chk_CompressLoaderFile.Name = "chk_CompressLoaderFile"
        Me.chk_CompressLoaderFile.Size = New System.Drawing.Size(119, 17)
        Me.chk_CompressLoaderFile.TabIndex = 123
        Me.chk_CompressLoaderFile.Text = "Compress player file"
        Me.chk_CompressLoaderFile.UseVisualStyleBackColor = True
        '
        'txt_PlayerFilename
        '
        Me.txt_PlayerFilename.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PlayerFilename.Location = New System.Drawing.Point(88, 53)
        Me.txt_PlayerFilename.MaxLength = 40
        Me.txt_PlayerFilename.Name = "txt_PlayerFilename"
        Me.txt_PlayerFilename.Size = New System.Drawing.Size(250, 20)
        Me.txt_PlayerFilename.TabIndex = 121
        Me.txt_PlayerFilename.TabStop = False
        '
        'btn_PlayerSelect
        '
        Me.btn_PlayerSelect.Enabled = False
        Me.btn_PlayerSelect.Location = New System.Drawing.Point(343, 52)
        Me.btn_PlayerSelect.Name = "btn_PlayerSelect"
        Me.btn_PlayerSelect.Size = New System.Drawing.Size(58, 23)
        Me.btn_PlayerSelect.TabIndex = 119
        Me.btn_PlayerSelect.Text = "Browse"
        Me.btn_PlayerSelect.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 13)
        Me.Label13.TabIndex = 117
        Me.Label13.Text = "Player program"
        '
        'cmb_Duration
        '
        Me.cmb_Duration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Duration.FormattingEnabled = True
        Me.cmb_Duration.Items.AddRange(New Object() {"One big file", "Split 50/50", "max. length 7:30", "max. length 15:00", "max. length 30:00", "max. length 45:00"})
        Me.cmb_Duration.Location = New System.Drawing.Point(6, 23)
        Me.cmb_Duration.Name = "cmb_Duration"
        Me.cmb_Duration.Size = New System.Drawing.Size(409, 21)
        Me.cmb_Duration.TabIndex = 109
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(394, 39)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'txt_ProjectDataPath
        '
        Me.txt_ProjectDataPath.Enabled = False
        Me.txt_ProjectDataPath.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ProjectDataPath.Location = New System.Drawing.Point(6, 28)
        Me.txt_ProjectDataPath.MaxLength = 33
        Me.txt_ProjectDataPath.Name = "txt_ProjectDataPath"
        Me.txt_ProjectDataPath.Size = New System.Drawing.Size(1257, 20)
        Me.txt_ProjectDataPath.TabIndex = 118
        Me.txt_ProjectDataPath.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.Controls.Add(Me.TabControl2)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Controls.Add(Me.GroupBox12)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1284, 453)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Frames"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.Image_properties)
        Me.TabControl2.Controls.Add(Me.Playback_properties)
        Me.TabControl2.Location = New System.Drawing.Point(3, 270)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(425, 180)
        Me.TabControl2.TabIndex = 118
        '
        'Image_properties
        '
        Me.Image_properties.BackColor = System.Drawing.Color.Transparent
        Me.Image_properties.Controls.Add(Me.btn_refresh)
        Me.Image_properties.Controls.Add(Me.trk_Brightness)
        Me.Image_properties.Controls.Add(Me.Label5)
        Me.Image_properties.Controls.Add(Me.trk_Thresshold)
        Me.Image_properties.Controls.Add(Me.btn_default)
        Me.Image_properties.Controls.Add(Me.Label7)
        Me.Image_properties.Controls.Add(Me.Label6)
        Me.Image_properties.Controls.Add(Me.trk_Contrast)
        Me.Image_properties.Location = New System.Drawing.Point(4, 22)
        Me.Image_properties.Name = "Image_properties"
        Me.Image_properties.Padding = New System.Windows.Forms.Padding(3)
        Me.Image_properties.Size = New System.Drawing.Size(417, 154)
        Me.Image_properties.TabIndex = 0
        Me.Image_properties.Text = "Image properties"
        '
        'btn_refresh
        '
        Me.btn_refresh.Location = New System.Drawing.Point(339, 7)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(72, 20)
        Me.btn_refresh.TabIndex = 116
        Me.btn_refresh.Text = "Refresh"
        Me.btn_refresh.UseVisualStyleBackColor = True
        '
        'trk_Brightness
        '
        Me.trk_Brightness.Location = New System.Drawing.Point(69, 68)
        Me.trk_Brightness.Maximum = default_contrast
        Me.trk_Brightness.Minimum = -100
        Me.trk_Brightness.Name = "trk_Brightness"
        Me.trk_Brightness.Size = New System.Drawing.Size(342, 45)
        Me.trk_Brightness.TabIndex = 113
        Me.trk_Brightness.TabStop = False
        Me.trk_Brightness.TickFrequency = 20
        Me.trk_Brightness.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 110
        Me.Label5.Text = "Contrast"
        '
        'trk_Thresshold
        '
        Me.trk_Thresshold.Location = New System.Drawing.Point(69, 103)
        Me.trk_Thresshold.Maximum = 255
        Me.trk_Thresshold.Name = "trk_Thresshold"
        Me.trk_Thresshold.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.trk_Thresshold.Size = New System.Drawing.Size(342, 45)
        Me.trk_Thresshold.TabIndex = 109
        Me.trk_Thresshold.TabStop = False
        Me.trk_Thresshold.TickFrequency = 20
        Me.trk_Thresshold.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trk_Thresshold.Value = 22
        '
        'btn_default
        '
        Me.btn_default.Location = New System.Drawing.Point(261, 7)
        Me.btn_default.Name = "btn_default"
        Me.btn_default.Size = New System.Drawing.Size(72, 20)
        Me.btn_default.TabIndex = 115
        Me.btn_default.TabStop = False
        Me.btn_default.Text = "default"
        Me.btn_default.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(2, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 111
        Me.Label7.Text = "Thresshold"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 112
        Me.Label6.Text = "Brightness"
        '
        'trk_Contrast
        '
        Me.trk_Contrast.Location = New System.Drawing.Point(69, 31)
        Me.trk_Contrast.Maximum = 200
        Me.trk_Contrast.Name = "trk_Contrast"
        Me.trk_Contrast.Size = New System.Drawing.Size(342, 45)
        Me.trk_Contrast.TabIndex = 114
        Me.trk_Contrast.TabStop = False
        Me.trk_Contrast.TickFrequency = 20
        Me.trk_Contrast.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trk_Contrast.Value = default_contrast
        '
        'Playback_properties
        '
        Me.Playback_properties.BackColor = System.Drawing.Color.Transparent
        Me.Playback_properties.Controls.Add(Me.Label4)
        Me.Playback_properties.Controls.Add(Me.cmb_ImageAdvance)
        Me.Playback_properties.Controls.Add(Me.Label8)
        Me.Playback_properties.Controls.Add(Me.cmb_ImageAlign)
        Me.Playback_properties.Location = New System.Drawing.Point(4, 22)
        Me.Playback_properties.Name = "Playback_properties"
        Me.Playback_properties.Padding = New System.Windows.Forms.Padding(3)
        Me.Playback_properties.Size = New System.Drawing.Size(417, 154)
        Me.Playback_properties.TabIndex = 1
        Me.Playback_properties.Text = "Playback properties"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Image advance"
        '
        'cmb_ImageAdvance
        '
        Me.cmb_ImageAdvance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImageAdvance.FormattingEnabled = True
        Me.cmb_ImageAdvance.Items.AddRange(New Object() {"Keypress required to load next frame", "Load next frame directly after this frame"})
        Me.cmb_ImageAdvance.Location = New System.Drawing.Point(93, 13)
        Me.cmb_ImageAdvance.Name = "cmb_ImageAdvance"
        Me.cmb_ImageAdvance.Size = New System.Drawing.Size(318, 21)
        Me.cmb_ImageAdvance.TabIndex = 120
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 119
        Me.Label8.Text = "Image alignment"
        '
        'cmb_ImageAlign
        '
        Me.cmb_ImageAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImageAlign.FormattingEnabled = True
        Me.cmb_ImageAlign.Items.AddRange(New Object() {"Right (looks like a strip and is efficient and fast)", "Centered (looks nice but is inefficient and slow)", "Tight (looks like crap, but is very efficient and fast)"})
        Me.cmb_ImageAlign.Location = New System.Drawing.Point(93, 44)
        Me.cmb_ImageAlign.Name = "cmb_ImageAlign"
        Me.cmb_ImageAlign.Size = New System.Drawing.Size(318, 21)
        Me.cmb_ImageAlign.TabIndex = 118
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Panel_preview)
        Me.GroupBox5.Location = New System.Drawing.Point(434, 270)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(410, 177)
        Me.GroupBox5.TabIndex = 118
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Final image on C64"
        '
        'Panel_preview
        '
        Me.Panel_preview.AutoScroll = True
        Me.Panel_preview.Controls.Add(Me.pic_Dest)
        Me.Panel_preview.Location = New System.Drawing.Point(6, 19)
        Me.Panel_preview.Name = "Panel_preview"
        Me.Panel_preview.Size = New System.Drawing.Size(398, 126)
        Me.Panel_preview.TabIndex = 118
        '
        'pic_Dest
        '
        Me.pic_Dest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Dest.Location = New System.Drawing.Point(3, 3)
        Me.pic_Dest.Name = "pic_Dest"
        Me.pic_Dest.Size = New System.Drawing.Size(304, 96)
        Me.pic_Dest.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_Dest.TabIndex = 3
        Me.pic_Dest.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.GroupBox4)
        Me.GroupBox10.Controls.Add(Me.GroupBox2)
        Me.GroupBox10.Location = New System.Drawing.Point(850, 269)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(428, 178)
        Me.GroupBox10.TabIndex = 117
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Subtitles"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txt_subtitle_B2)
        Me.GroupBox4.Controls.Add(Me.txt_subtitle_B1)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 97)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(406, 69)
        Me.GroupBox4.TabIndex = 109
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "B (secondary)"
        '
        'txt_subtitle_B2
        '
        Me.txt_subtitle_B2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_subtitle_B2.Location = New System.Drawing.Point(8, 44)
        Me.txt_subtitle_B2.MaxLength = 40
        Me.txt_subtitle_B2.Name = "txt_subtitle_B2"
        Me.txt_subtitle_B2.Size = New System.Drawing.Size(392, 20)
        Me.txt_subtitle_B2.TabIndex = 2
        Me.txt_subtitle_B2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_subtitle_B1
        '
        Me.txt_subtitle_B1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_subtitle_B1.Location = New System.Drawing.Point(8, 18)
        Me.txt_subtitle_B1.MaxLength = 40
        Me.txt_subtitle_B1.Name = "txt_subtitle_B1"
        Me.txt_subtitle_B1.Size = New System.Drawing.Size(392, 20)
        Me.txt_subtitle_B1.TabIndex = 1
        Me.txt_subtitle_B1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_subtitle_A2)
        Me.GroupBox2.Controls.Add(Me.txt_subtitle_A1)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(407, 69)
        Me.GroupBox2.TabIndex = 102
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "A (primary)"
        '
        'txt_subtitle_A2
        '
        Me.txt_subtitle_A2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_subtitle_A2.Location = New System.Drawing.Point(8, 44)
        Me.txt_subtitle_A2.MaxLength = 40
        Me.txt_subtitle_A2.Name = "txt_subtitle_A2"
        Me.txt_subtitle_A2.Size = New System.Drawing.Size(393, 20)
        Me.txt_subtitle_A2.TabIndex = 2
        Me.txt_subtitle_A2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_subtitle_A1
        '
        Me.txt_subtitle_A1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_subtitle_A1.Location = New System.Drawing.Point(8, 18)
        Me.txt_subtitle_A1.MaxLength = 40
        Me.txt_subtitle_A1.Name = "txt_subtitle_A1"
        Me.txt_subtitle_A1.Size = New System.Drawing.Size(393, 20)
        Me.txt_subtitle_A1.TabIndex = 1
        Me.txt_subtitle_A1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox12
        '
        Me.GroupBox12.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox12.Controls.Add(Me.btn_AddAfter)
        Me.GroupBox12.Controls.Add(Me.btn_DeleteFrame)
        Me.GroupBox12.Controls.Add(Me.btn_Next)
        Me.GroupBox12.Controls.Add(Me.btn_AddBefore)
        Me.GroupBox12.Controls.Add(Me.lbl_overview_3)
        Me.GroupBox12.Controls.Add(Me.lbl_overview_2)
        Me.GroupBox12.Controls.Add(Me.btn_Prev)
        Me.GroupBox12.Controls.Add(Me.lbl_overview_1)
        Me.GroupBox12.Controls.Add(Me.txt_ImageFilename)
        Me.GroupBox12.Controls.Add(Me.txt_totalframes)
        Me.GroupBox12.Controls.Add(Me.btn_ImageSelect)
        Me.GroupBox12.Controls.Add(Me.numctrl_currentframe)
        Me.GroupBox12.Controls.Add(Me.pic_Source)
        Me.GroupBox12.Controls.Add(Me.lbl_overview_n1)
        Me.GroupBox12.Controls.Add(Me.lbl_overview_n2)
        Me.GroupBox12.Controls.Add(Me.lbl_overview_n3)
        Me.GroupBox12.Controls.Add(Me.pic_overview_n3)
        Me.GroupBox12.Controls.Add(Me.pic_overview_n2)
        Me.GroupBox12.Controls.Add(Me.pic_overview_n1)
        Me.GroupBox12.Controls.Add(Me.pic_overview_3)
        Me.GroupBox12.Controls.Add(Me.pic_overview_2)
        Me.GroupBox12.Controls.Add(Me.pic_overview_1)
        Me.GroupBox12.Enabled = False
        Me.GroupBox12.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(1275, 257)
        Me.GroupBox12.TabIndex = 116
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Overview"
        '
        'btn_AddAfter
        '
        Me.btn_AddAfter.Location = New System.Drawing.Point(845, 11)
        Me.btn_AddAfter.Name = "btn_AddAfter"
        Me.btn_AddAfter.Size = New System.Drawing.Size(76, 44)
        Me.btn_AddAfter.TabIndex = 110
        Me.btn_AddAfter.Text = "Add frame after"
        Me.btn_AddAfter.UseVisualStyleBackColor = True
        '
        'btn_DeleteFrame
        '
        Me.btn_DeleteFrame.Location = New System.Drawing.Point(277, 11)
        Me.btn_DeleteFrame.Name = "btn_DeleteFrame"
        Me.btn_DeleteFrame.Size = New System.Drawing.Size(72, 44)
        Me.btn_DeleteFrame.TabIndex = 114
        Me.btn_DeleteFrame.Text = "Delete frame"
        Me.btn_DeleteFrame.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Next.Location = New System.Drawing.Point(745, 10)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(94, 45)
        Me.btn_Next.TabIndex = 117
        Me.btn_Next.Text = "Next"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'btn_AddBefore
        '
        Me.btn_AddBefore.Location = New System.Drawing.Point(355, 10)
        Me.btn_AddBefore.Name = "btn_AddBefore"
        Me.btn_AddBefore.Size = New System.Drawing.Size(72, 45)
        Me.btn_AddBefore.TabIndex = 111
        Me.btn_AddBefore.Text = "Add frame before"
        Me.btn_AddBefore.UseVisualStyleBackColor = True
        '
        'lbl_overview_3
        '
        Me.lbl_overview_3.AutoSize = True
        Me.lbl_overview_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_overview_3.Location = New System.Drawing.Point(1186, 71)
        Me.lbl_overview_3.Name = "lbl_overview_3"
        Me.lbl_overview_3.Size = New System.Drawing.Size(15, 20)
        Me.lbl_overview_3.TabIndex = 16
        Me.lbl_overview_3.Text = "-"
        '
        'lbl_overview_2
        '
        Me.lbl_overview_2.AutoSize = True
        Me.lbl_overview_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_overview_2.Location = New System.Drawing.Point(1047, 71)
        Me.lbl_overview_2.Name = "lbl_overview_2"
        Me.lbl_overview_2.Size = New System.Drawing.Size(15, 20)
        Me.lbl_overview_2.TabIndex = 15
        Me.lbl_overview_2.Text = "-"
        '
        'btn_Prev
        '
        Me.btn_Prev.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Prev.Location = New System.Drawing.Point(433, 10)
        Me.btn_Prev.Name = "btn_Prev"
        Me.btn_Prev.Size = New System.Drawing.Size(94, 45)
        Me.btn_Prev.TabIndex = 116
        Me.btn_Prev.Text = "Prev."
        Me.btn_Prev.UseVisualStyleBackColor = True
        '
        'lbl_overview_1
        '
        Me.lbl_overview_1.AutoSize = True
        Me.lbl_overview_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_overview_1.Location = New System.Drawing.Point(906, 71)
        Me.lbl_overview_1.Name = "lbl_overview_1"
        Me.lbl_overview_1.Size = New System.Drawing.Size(15, 20)
        Me.lbl_overview_1.TabIndex = 14
        Me.lbl_overview_1.Text = "-"
        '
        'txt_ImageFilename
        '
        Me.txt_ImageFilename.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txt_ImageFilename.Location = New System.Drawing.Point(433, 227)
        Me.txt_ImageFilename.Name = "txt_ImageFilename"
        Me.txt_ImageFilename.Size = New System.Drawing.Size(338, 20)
        Me.txt_ImageFilename.TabIndex = 40
        '
        'txt_totalframes
        '
        Me.txt_totalframes.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        Me.txt_totalframes.Location = New System.Drawing.Point(641, 11)
        Me.txt_totalframes.MaxLength = 40
        Me.txt_totalframes.Name = "txt_totalframes"
        Me.txt_totalframes.Size = New System.Drawing.Size(98, 44)
        Me.txt_totalframes.TabIndex = 110
        Me.txt_totalframes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_ImageSelect
        '
        Me.btn_ImageSelect.Location = New System.Drawing.Point(777, 227)
        Me.btn_ImageSelect.Name = "btn_ImageSelect"
        Me.btn_ImageSelect.Size = New System.Drawing.Size(63, 20)
        Me.btn_ImageSelect.TabIndex = 110
        Me.btn_ImageSelect.Text = "Select"
        Me.btn_ImageSelect.UseVisualStyleBackColor = True
        '
        'numctrl_currentframe
        '
        Me.numctrl_currentframe.Cursor = System.Windows.Forms.Cursors.Default
        Me.numctrl_currentframe.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numctrl_currentframe.Location = New System.Drawing.Point(533, 11)
        Me.numctrl_currentframe.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numctrl_currentframe.Name = "numctrl_currentframe"
        Me.numctrl_currentframe.Size = New System.Drawing.Size(107, 44)
        Me.numctrl_currentframe.TabIndex = 113
        Me.numctrl_currentframe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numctrl_currentframe.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'pic_Source
        '
        Me.pic_Source.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Source.ErrorImage = Nothing
        Me.pic_Source.Location = New System.Drawing.Point(433, 61)
        Me.pic_Source.Name = "pic_Source"
        Me.pic_Source.Size = New System.Drawing.Size(406, 160)
        Me.pic_Source.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Source.TabIndex = 1
        Me.pic_Source.TabStop = False
        '
        'lbl_overview_n1
        '
        Me.lbl_overview_n1.AutoSize = True
        Me.lbl_overview_n1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_overview_n1.Location = New System.Drawing.Point(351, 71)
        Me.lbl_overview_n1.Name = "lbl_overview_n1"
        Me.lbl_overview_n1.Size = New System.Drawing.Size(15, 20)
        Me.lbl_overview_n1.TabIndex = 13
        Me.lbl_overview_n1.Text = "-"
        '
        'lbl_overview_n2
        '
        Me.lbl_overview_n2.AutoSize = True
        Me.lbl_overview_n2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_overview_n2.Location = New System.Drawing.Point(214, 71)
        Me.lbl_overview_n2.Name = "lbl_overview_n2"
        Me.lbl_overview_n2.Size = New System.Drawing.Size(15, 20)
        Me.lbl_overview_n2.TabIndex = 12
        Me.lbl_overview_n2.Text = "-"
        '
        'lbl_overview_n3
        '
        Me.lbl_overview_n3.AutoSize = True
        Me.lbl_overview_n3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_overview_n3.Location = New System.Drawing.Point(69, 71)
        Me.lbl_overview_n3.Name = "lbl_overview_n3"
        Me.lbl_overview_n3.Size = New System.Drawing.Size(15, 20)
        Me.lbl_overview_n3.TabIndex = 11
        Me.lbl_overview_n3.Text = "-"
        '
        'pic_overview_n3
        '
        Me.pic_overview_n3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_overview_n3.ErrorImage = Nothing
        Me.pic_overview_n3.Location = New System.Drawing.Point(6, 94)
        Me.pic_overview_n3.Name = "pic_overview_n3"
        Me.pic_overview_n3.Size = New System.Drawing.Size(137, 91)
        Me.pic_overview_n3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_overview_n3.TabIndex = 9
        Me.pic_overview_n3.TabStop = False
        '
        'pic_overview_n2
        '
        Me.pic_overview_n2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_overview_n2.ErrorImage = Nothing
        Me.pic_overview_n2.Location = New System.Drawing.Point(149, 94)
        Me.pic_overview_n2.Name = "pic_overview_n2"
        Me.pic_overview_n2.Size = New System.Drawing.Size(135, 91)
        Me.pic_overview_n2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_overview_n2.TabIndex = 8
        Me.pic_overview_n2.TabStop = False
        '
        'pic_overview_n1
        '
        Me.pic_overview_n1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_overview_n1.ErrorImage = Nothing
        Me.pic_overview_n1.Location = New System.Drawing.Point(290, 94)
        Me.pic_overview_n1.Name = "pic_overview_n1"
        Me.pic_overview_n1.Size = New System.Drawing.Size(137, 91)
        Me.pic_overview_n1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_overview_n1.TabIndex = 7
        Me.pic_overview_n1.TabStop = False
        '
        'pic_overview_3
        '
        Me.pic_overview_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_overview_3.ErrorImage = Nothing
        Me.pic_overview_3.Location = New System.Drawing.Point(1129, 94)
        Me.pic_overview_3.Name = "pic_overview_3"
        Me.pic_overview_3.Size = New System.Drawing.Size(135, 91)
        Me.pic_overview_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_overview_3.TabIndex = 5
        Me.pic_overview_3.TabStop = False
        '
        'pic_overview_2
        '
        Me.pic_overview_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_overview_2.ErrorImage = Nothing
        Me.pic_overview_2.Location = New System.Drawing.Point(988, 94)
        Me.pic_overview_2.Name = "pic_overview_2"
        Me.pic_overview_2.Size = New System.Drawing.Size(135, 91)
        Me.pic_overview_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_overview_2.TabIndex = 4
        Me.pic_overview_2.TabStop = False
        '
        'pic_overview_1
        '
        Me.pic_overview_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_overview_1.ErrorImage = Nothing
        Me.pic_overview_1.Location = New System.Drawing.Point(845, 94)
        Me.pic_overview_1.Name = "pic_overview_1"
        Me.pic_overview_1.Size = New System.Drawing.Size(137, 91)
        Me.pic_overview_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_overview_1.TabIndex = 3
        Me.pic_overview_1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox11)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1284, 453)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Settings"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.cmb_Duration)
        Me.GroupBox6.Location = New System.Drawing.Point(848, 86)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(421, 171)
        Me.GroupBox6.TabIndex = 108
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Tape splitter"
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(6, 263)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1263, 170)
        Me.GroupBox11.TabIndex = 107
        Me.GroupBox11.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_ProjectDataPath)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1272, 68)
        Me.GroupBox1.TabIndex = 106
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Project folder"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txt_buildby)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txt_illustrator)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txt_series)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txt_author)
        Me.GroupBox3.Controls.Add(Me.txt_title)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 86)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(414, 171)
        Me.GroupBox3.TabIndex = 103
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Release info"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 134)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 116
        Me.Label12.Text = "Build by"
        '
        'txt_buildby
        '
        Me.txt_buildby.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_buildby.Location = New System.Drawing.Point(115, 131)
        Me.txt_buildby.MaxLength = 19
        Me.txt_buildby.Name = "txt_buildby"
        Me.txt_buildby.Size = New System.Drawing.Size(290, 20)
        Me.txt_buildby.TabIndex = 115
        Me.txt_buildby.TabStop = False
        Me.txt_buildby.Text = "File creator(s)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "Illustrator"
        '
        'txt_illustrator
        '
        Me.txt_illustrator.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_illustrator.Location = New System.Drawing.Point(116, 105)
        Me.txt_illustrator.MaxLength = 33
        Me.txt_illustrator.Name = "txt_illustrator"
        Me.txt_illustrator.Size = New System.Drawing.Size(289, 20)
        Me.txt_illustrator.TabIndex = 113
        Me.txt_illustrator.TabStop = False
        Me.txt_illustrator.Text = "Graphical artist(s)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 112
        Me.Label10.Text = "Title"
        '
        'txt_series
        '
        Me.txt_series.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_series.Location = New System.Drawing.Point(116, 27)
        Me.txt_series.MaxLength = 33
        Me.txt_series.Name = "txt_series"
        Me.txt_series.Size = New System.Drawing.Size(289, 20)
        Me.txt_series.TabIndex = 111
        Me.txt_series.TabStop = False
        Me.txt_series.Text = "Name of main character(s)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "Author"
        '
        'txt_author
        '
        Me.txt_author.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_author.Location = New System.Drawing.Point(116, 79)
        Me.txt_author.MaxLength = 33
        Me.txt_author.Name = "txt_author"
        Me.txt_author.Size = New System.Drawing.Size(289, 20)
        Me.txt_author.TabIndex = 101
        Me.txt_author.TabStop = False
        Me.txt_author.Text = "Text writer(s)"
        '
        'txt_title
        '
        Me.txt_title.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_title.Location = New System.Drawing.Point(116, 53)
        Me.txt_title.MaxLength = 33
        Me.txt_title.Name = "txt_title"
        Me.txt_title.Size = New System.Drawing.Size(289, 20)
        Me.txt_title.TabIndex = 101
        Me.txt_title.TabStop = False
        Me.txt_title.Text = "Name of the story"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Series"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1292, 479)
        Me.TabControl1.TabIndex = 104
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1309, 517)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(696, 460)
        Me.Name = "frm_Main"
        Me.Text = "StripStream editor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.Image_properties.ResumeLayout(False)
        Me.Image_properties.PerformLayout()
        CType(Me.trk_Brightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trk_Thresshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trk_Contrast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Playback_properties.ResumeLayout(False)
        Me.Playback_properties.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel_preview.ResumeLayout(False)
        Me.Panel_preview.PerformLayout()
        CType(Me.pic_Dest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.numctrl_currentframe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_Source, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_overview_n3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_overview_n2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_overview_n1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_overview_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_overview_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_overview_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
