<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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
        Me.SettingsTabs = New System.Windows.Forms.TabControl()
        Me.SoftwareLicense = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Delete = New System.Windows.Forms.Button()
        Me.lbl_type = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Purchase = New System.Windows.Forms.Button()
        Me.Activate = New System.Windows.Forms.Button()
        Me.lbl_user = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Files = New System.Windows.Forms.TabPage()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.StartDownload = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.StormTrackConfiguration = New System.Windows.Forms.TabPage()
        Me.SaveSettings1 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.currentPosition = New System.Windows.Forms.RadioButton()
        Me.previousPosition = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.fontSize = New System.Windows.Forms.NumericUpDown()
        Me.fontName = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.colorPreview = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.B = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.G = New System.Windows.Forms.NumericUpDown()
        Me.R = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pointOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lineWidth = New System.Windows.Forms.NumericUpDown()
        Me.TimeSettings = New System.Windows.Forms.GroupBox()
        Me.CurrentFormat = New System.Windows.Forms.Label()
        Me.TimeFormat = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.utcOffset = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DST = New System.Windows.Forms.CheckBox()
        Me.TimeZone = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PathcastConfiguration = New System.Windows.Forms.TabPage()
        Me.DatabaseEditor = New System.Windows.Forms.Button()
        Me.SaveSettings2 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.PathcastTextB = New System.Windows.Forms.NumericUpDown()
        Me.PathcastTextSize = New System.Windows.Forms.NumericUpDown()
        Me.PathcastTextG = New System.Windows.Forms.NumericUpDown()
        Me.PathcastTextFont = New System.Windows.Forms.ComboBox()
        Me.PathcastTextR = New System.Windows.Forms.NumericUpDown()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pathcastWindowColor = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PathcastWindowB = New System.Windows.Forms.NumericUpDown()
        Me.PathcastWindowG = New System.Windows.Forms.NumericUpDown()
        Me.PathcastWindowR = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.groupCitiesByTime = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.pathcastPreview = New System.Windows.Forms.Label()
        Me.pathcastOutputFormat = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.SettingsTabs.SuspendLayout()
        Me.SoftwareLicense.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Files.SuspendLayout()
        Me.StormTrackConfiguration.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.fontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.colorPreview.SuspendLayout()
        CType(Me.B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pointOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TimeSettings.SuspendLayout()
        Me.PathcastConfiguration.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PathcastTextB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PathcastTextSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PathcastTextG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PathcastTextR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pathcastWindowColor.SuspendLayout()
        CType(Me.PathcastWindowB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PathcastWindowG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PathcastWindowR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Controls.Add(Me.SoftwareLicense)
        Me.SettingsTabs.Controls.Add(Me.Files)
        Me.SettingsTabs.Controls.Add(Me.StormTrackConfiguration)
        Me.SettingsTabs.Controls.Add(Me.PathcastConfiguration)
        Me.SettingsTabs.Location = New System.Drawing.Point(0, 0)
        Me.SettingsTabs.Name = "SettingsTabs"
        Me.SettingsTabs.SelectedIndex = 0
        Me.SettingsTabs.Size = New System.Drawing.Size(495, 307)
        Me.SettingsTabs.TabIndex = 0
        '
        'SoftwareLicense
        '
        Me.SoftwareLicense.Controls.Add(Me.GroupBox1)
        Me.SoftwareLicense.Location = New System.Drawing.Point(4, 25)
        Me.SoftwareLicense.Name = "SoftwareLicense"
        Me.SoftwareLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.SoftwareLicense.Size = New System.Drawing.Size(487, 278)
        Me.SoftwareLicense.TabIndex = 0
        Me.SoftwareLicense.Text = "License"
        Me.SoftwareLicense.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Delete)
        Me.GroupBox1.Controls.Add(Me.lbl_type)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Purchase)
        Me.GroupBox1.Controls.Add(Me.Activate)
        Me.GroupBox1.Controls.Add(Me.lbl_user)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 137)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "License Information"
        '
        'Delete
        '
        Me.Delete.Location = New System.Drawing.Point(347, 102)
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(119, 29)
        Me.Delete.TabIndex = 6
        Me.Delete.Text = "Delete License"
        Me.Delete.UseVisualStyleBackColor = True
        '
        'lbl_type
        '
        Me.lbl_type.AutoSize = True
        Me.lbl_type.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_type.Location = New System.Drawing.Point(117, 52)
        Me.lbl_type.Name = "lbl_type"
        Me.lbl_type.Size = New System.Drawing.Size(100, 16)
        Me.lbl_type.TabIndex = 4
        Me.lbl_type.Text = "UNREGISTERED"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "License Type:"
        '
        'Purchase
        '
        Me.Purchase.Location = New System.Drawing.Point(186, 102)
        Me.Purchase.Name = "Purchase"
        Me.Purchase.Size = New System.Drawing.Size(119, 29)
        Me.Purchase.TabIndex = 5
        Me.Purchase.Text = "Purchase License"
        Me.Purchase.UseVisualStyleBackColor = True
        '
        'Activate
        '
        Me.Activate.Location = New System.Drawing.Point(9, 102)
        Me.Activate.Name = "Activate"
        Me.Activate.Size = New System.Drawing.Size(119, 29)
        Me.Activate.TabIndex = 2
        Me.Activate.Text = "Activate License"
        Me.Activate.UseVisualStyleBackColor = True
        '
        'lbl_user
        '
        Me.lbl_user.AutoSize = True
        Me.lbl_user.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_user.Location = New System.Drawing.Point(117, 25)
        Me.lbl_user.Name = "lbl_user"
        Me.lbl_user.Size = New System.Drawing.Size(100, 16)
        Me.lbl_user.TabIndex = 1
        Me.lbl_user.Text = "UNREGISTERED"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Registered User:"
        '
        'Files
        '
        Me.Files.Controls.Add(Me.CheckBox4)
        Me.Files.Controls.Add(Me.StartDownload)
        Me.Files.Controls.Add(Me.CheckBox3)
        Me.Files.Controls.Add(Me.CheckBox2)
        Me.Files.Controls.Add(Me.CheckBox1)
        Me.Files.Controls.Add(Me.Label3)
        Me.Files.Controls.Add(Me.Label2)
        Me.Files.Controls.Add(Me.ProgressBar1)
        Me.Files.Location = New System.Drawing.Point(4, 25)
        Me.Files.Name = "Files"
        Me.Files.Size = New System.Drawing.Size(487, 278)
        Me.Files.TabIndex = 2
        Me.Files.Text = "Required Files"
        Me.Files.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Location = New System.Drawing.Point(12, 152)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(171, 20)
        Me.CheckBox4.TabIndex = 7
        Me.CheckBox4.Text = "Default Configuration File"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'StartDownload
        '
        Me.StartDownload.Location = New System.Drawing.Point(386, 214)
        Me.StartDownload.Name = "StartDownload"
        Me.StartDownload.Size = New System.Drawing.Size(96, 34)
        Me.StartDownload.TabIndex = 6
        Me.StartDownload.Text = "Download"
        Me.StartDownload.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(12, 126)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(131, 20)
        Me.CheckBox3.TabIndex = 5
        Me.CheckBox3.Text = "Location Database"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(12, 99)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(108, 20)
        Me.CheckBox2.TabIndex = 4
        Me.CheckBox2.Text = "Placefile Icons"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(12, 72)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(129, 20)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Required Placefile"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(455, 48)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "After installing this software, you are required to download the following files " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from our server. T" & _
    "his is a one-time process which does require that you have " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "internet access."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 214)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Downloading Files"
        Me.Label2.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 184)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(473, 23)
        Me.ProgressBar1.TabIndex = 0
        Me.ProgressBar1.Visible = False
        '
        'StormTrackConfiguration
        '
        Me.StormTrackConfiguration.Controls.Add(Me.SaveSettings1)
        Me.StormTrackConfiguration.Controls.Add(Me.GroupBox4)
        Me.StormTrackConfiguration.Controls.Add(Me.TimeSettings)
        Me.StormTrackConfiguration.Location = New System.Drawing.Point(4, 25)
        Me.StormTrackConfiguration.Name = "StormTrackConfiguration"
        Me.StormTrackConfiguration.Padding = New System.Windows.Forms.Padding(3)
        Me.StormTrackConfiguration.Size = New System.Drawing.Size(487, 278)
        Me.StormTrackConfiguration.TabIndex = 1
        Me.StormTrackConfiguration.Text = "Storm Track Configuration"
        Me.StormTrackConfiguration.UseVisualStyleBackColor = True
        '
        'SaveSettings1
        '
        Me.SaveSettings1.Location = New System.Drawing.Point(354, 236)
        Me.SaveSettings1.Name = "SaveSettings1"
        Me.SaveSettings1.Size = New System.Drawing.Size(127, 33)
        Me.SaveSettings1.TabIndex = 20
        Me.SaveSettings1.Text = "Save Settings"
        Me.SaveSettings1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.currentPosition)
        Me.GroupBox4.Controls.Add(Me.previousPosition)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.fontSize)
        Me.GroupBox4.Controls.Add(Me.fontName)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.colorPreview)
        Me.GroupBox4.Controls.Add(Me.B)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.G)
        Me.GroupBox4.Controls.Add(Me.R)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.pointOffset)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.lineWidth)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 82)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(475, 148)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Storm Track Style"
        '
        'currentPosition
        '
        Me.currentPosition.AutoSize = True
        Me.currentPosition.Location = New System.Drawing.Point(245, 117)
        Me.currentPosition.Name = "currentPosition"
        Me.currentPosition.Size = New System.Drawing.Size(133, 20)
        Me.currentPosition.TabIndex = 33
        Me.currentPosition.Text = "At Current Position"
        Me.currentPosition.UseVisualStyleBackColor = True
        '
        'previousPosition
        '
        Me.previousPosition.AutoSize = True
        Me.previousPosition.Checked = True
        Me.previousPosition.Location = New System.Drawing.Point(93, 117)
        Me.previousPosition.Name = "previousPosition"
        Me.previousPosition.Size = New System.Drawing.Size(138, 20)
        Me.previousPosition.TabIndex = 32
        Me.previousPosition.TabStop = True
        Me.previousPosition.Text = "At Previous Position"
        Me.previousPosition.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 119)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Begin Track:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(287, 85)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 16)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "Font Size:"
        '
        'fontSize
        '
        Me.fontSize.Location = New System.Drawing.Point(361, 83)
        Me.fontSize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.fontSize.Name = "fontSize"
        Me.fontSize.Size = New System.Drawing.Size(53, 23)
        Me.fontSize.TabIndex = 30
        Me.fontSize.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'fontName
        '
        Me.fontName.FormattingEnabled = True
        Me.fontName.Location = New System.Drawing.Point(93, 83)
        Me.fontName.Name = "fontName"
        Me.fontName.Size = New System.Drawing.Size(144, 24)
        Me.fontName.TabIndex = 28
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(49, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 16)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Font:"
        '
        'colorPreview
        '
        Me.colorPreview.BackColor = System.Drawing.Color.White
        Me.colorPreview.Controls.Add(Me.Label9)
        Me.colorPreview.ForeColor = System.Drawing.Color.Black
        Me.colorPreview.Location = New System.Drawing.Point(245, 21)
        Me.colorPreview.Name = "colorPreview"
        Me.colorPreview.Size = New System.Drawing.Size(224, 22)
        Me.colorPreview.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(62, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 14)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "COLOR PREVIEW"
        '
        'B
        '
        Me.B.Location = New System.Drawing.Point(193, 23)
        Me.B.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.B.Name = "B"
        Me.B.Size = New System.Drawing.Size(44, 23)
        Me.B.TabIndex = 25
        Me.B.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(420, 53)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "minutes"
        '
        'G
        '
        Me.G.Location = New System.Drawing.Point(143, 23)
        Me.G.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.G.Name = "G"
        Me.G.Size = New System.Drawing.Size(44, 23)
        Me.G.TabIndex = 24
        Me.G.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'R
        '
        Me.R.Location = New System.Drawing.Point(93, 23)
        Me.R.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.R.Name = "R"
        Me.R.Size = New System.Drawing.Size(44, 23)
        Me.R.TabIndex = 23
        Me.R.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(243, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Show Point Every:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(17, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(70, 16)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Line Color:"
        '
        'pointOffset
        '
        Me.pointOffset.Location = New System.Drawing.Point(361, 51)
        Me.pointOffset.Name = "pointOffset"
        Me.pointOffset.Size = New System.Drawing.Size(53, 23)
        Me.pointOffset.TabIndex = 1
        Me.pointOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(73, 16)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Line Width:"
        '
        'lineWidth
        '
        Me.lineWidth.Location = New System.Drawing.Point(93, 51)
        Me.lineWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.lineWidth.Name = "lineWidth"
        Me.lineWidth.Size = New System.Drawing.Size(144, 23)
        Me.lineWidth.TabIndex = 17
        Me.lineWidth.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'TimeSettings
        '
        Me.TimeSettings.Controls.Add(Me.CurrentFormat)
        Me.TimeSettings.Controls.Add(Me.TimeFormat)
        Me.TimeSettings.Controls.Add(Me.LinkLabel2)
        Me.TimeSettings.Controls.Add(Me.Label6)
        Me.TimeSettings.Controls.Add(Me.utcOffset)
        Me.TimeSettings.Controls.Add(Me.Label7)
        Me.TimeSettings.Controls.Add(Me.DST)
        Me.TimeSettings.Controls.Add(Me.TimeZone)
        Me.TimeSettings.Controls.Add(Me.Label8)
        Me.TimeSettings.Location = New System.Drawing.Point(6, 6)
        Me.TimeSettings.Name = "TimeSettings"
        Me.TimeSettings.Size = New System.Drawing.Size(475, 70)
        Me.TimeSettings.TabIndex = 1
        Me.TimeSettings.TabStop = False
        Me.TimeSettings.Text = "Time Settings"
        '
        'CurrentFormat
        '
        Me.CurrentFormat.AutoSize = True
        Me.CurrentFormat.Location = New System.Drawing.Point(345, 41)
        Me.CurrentFormat.Name = "CurrentFormat"
        Me.CurrentFormat.Size = New System.Drawing.Size(15, 16)
        Me.CurrentFormat.TabIndex = 9
        Me.CurrentFormat.Text = "0"
        '
        'TimeFormat
        '
        Me.TimeFormat.Location = New System.Drawing.Point(348, 14)
        Me.TimeFormat.Name = "TimeFormat"
        Me.TimeFormat.Size = New System.Drawing.Size(123, 23)
        Me.TimeFormat.TabIndex = 3
        Me.TimeFormat.Text = "HHmm"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(243, 41)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(78, 13)
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "How to Format"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(243, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Time Format:"
        '
        'utcOffset
        '
        Me.utcOffset.AutoSize = True
        Me.utcOffset.Location = New System.Drawing.Point(192, 40)
        Me.utcOffset.Name = "utcOffset"
        Me.utcOffset.Size = New System.Drawing.Size(15, 16)
        Me.utcOffset.TabIndex = 6
        Me.utcOffset.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(114, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "UTC offset:"
        '
        'DST
        '
        Me.DST.AutoSize = True
        Me.DST.Location = New System.Drawing.Point(9, 39)
        Me.DST.Name = "DST"
        Me.DST.Size = New System.Drawing.Size(51, 20)
        Me.DST.TabIndex = 4
        Me.DST.Text = "DST"
        Me.DST.UseVisualStyleBackColor = True
        '
        'TimeZone
        '
        Me.TimeZone.FormattingEnabled = True
        Me.TimeZone.Items.AddRange(New Object() {"Zulu Time (UTC)", "Eastern (UTC-05)", "Central (UTC-06)", "Mountain (UTC-07)", "Pacific (UTC-08)", "Alaska (UTC-09)", "Hawaii (UTC-10)"})
        Me.TimeZone.Location = New System.Drawing.Point(114, 13)
        Me.TimeZone.Name = "TimeZone"
        Me.TimeZone.Size = New System.Drawing.Size(123, 24)
        Me.TimeZone.TabIndex = 3
        Me.TimeZone.Text = "Zulu Time (UTC)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Time Zone:"
        '
        'PathcastConfiguration
        '
        Me.PathcastConfiguration.Controls.Add(Me.DatabaseEditor)
        Me.PathcastConfiguration.Controls.Add(Me.SaveSettings2)
        Me.PathcastConfiguration.Controls.Add(Me.GroupBox3)
        Me.PathcastConfiguration.Controls.Add(Me.GroupBox5)
        Me.PathcastConfiguration.Location = New System.Drawing.Point(4, 25)
        Me.PathcastConfiguration.Name = "PathcastConfiguration"
        Me.PathcastConfiguration.Size = New System.Drawing.Size(487, 278)
        Me.PathcastConfiguration.TabIndex = 3
        Me.PathcastConfiguration.Text = "Pathcast Configuration"
        Me.PathcastConfiguration.UseVisualStyleBackColor = True
        '
        'DatabaseEditor
        '
        Me.DatabaseEditor.Location = New System.Drawing.Point(8, 236)
        Me.DatabaseEditor.Name = "DatabaseEditor"
        Me.DatabaseEditor.Size = New System.Drawing.Size(127, 33)
        Me.DatabaseEditor.TabIndex = 23
        Me.DatabaseEditor.Text = "Database Editor"
        Me.DatabaseEditor.UseVisualStyleBackColor = True
        '
        'SaveSettings2
        '
        Me.SaveSettings2.Location = New System.Drawing.Point(354, 236)
        Me.SaveSettings2.Name = "SaveSettings2"
        Me.SaveSettings2.Size = New System.Drawing.Size(127, 33)
        Me.SaveSettings2.TabIndex = 22
        Me.SaveSettings2.Text = "Save Settings"
        Me.SaveSettings2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.PathcastTextB)
        Me.GroupBox3.Controls.Add(Me.PathcastTextSize)
        Me.GroupBox3.Controls.Add(Me.PathcastTextG)
        Me.GroupBox3.Controls.Add(Me.PathcastTextFont)
        Me.GroupBox3.Controls.Add(Me.PathcastTextR)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.pathcastWindowColor)
        Me.GroupBox3.Controls.Add(Me.PathcastWindowB)
        Me.GroupBox3.Controls.Add(Me.PathcastWindowG)
        Me.GroupBox3.Controls.Add(Me.PathcastWindowR)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 98)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(475, 126)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Window Style"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(288, 86)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 16)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "Text Size:"
        '
        'PathcastTextB
        '
        Me.PathcastTextB.Location = New System.Drawing.Point(212, 49)
        Me.PathcastTextB.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.PathcastTextB.Name = "PathcastTextB"
        Me.PathcastTextB.Size = New System.Drawing.Size(44, 23)
        Me.PathcastTextB.TabIndex = 30
        Me.PathcastTextB.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'PathcastTextSize
        '
        Me.PathcastTextSize.Location = New System.Drawing.Point(390, 84)
        Me.PathcastTextSize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.PathcastTextSize.Name = "PathcastTextSize"
        Me.PathcastTextSize.Size = New System.Drawing.Size(53, 23)
        Me.PathcastTextSize.TabIndex = 30
        Me.PathcastTextSize.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'PathcastTextG
        '
        Me.PathcastTextG.Location = New System.Drawing.Point(162, 49)
        Me.PathcastTextG.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.PathcastTextG.Name = "PathcastTextG"
        Me.PathcastTextG.Size = New System.Drawing.Size(44, 23)
        Me.PathcastTextG.TabIndex = 29
        Me.PathcastTextG.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'PathcastTextFont
        '
        Me.PathcastTextFont.FormattingEnabled = True
        Me.PathcastTextFont.Location = New System.Drawing.Point(112, 83)
        Me.PathcastTextFont.Name = "PathcastTextFont"
        Me.PathcastTextFont.Size = New System.Drawing.Size(144, 24)
        Me.PathcastTextFont.TabIndex = 28
        '
        'PathcastTextR
        '
        Me.PathcastTextR.Location = New System.Drawing.Point(112, 49)
        Me.PathcastTextR.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.PathcastTextR.Name = "PathcastTextR"
        Me.PathcastTextR.Size = New System.Drawing.Size(44, 23)
        Me.PathcastTextR.TabIndex = 28
        Me.PathcastTextR.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 86)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 16)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Text Font:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 51)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 16)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "Text Color:"
        '
        'pathcastWindowColor
        '
        Me.pathcastWindowColor.BackColor = System.Drawing.Color.White
        Me.pathcastWindowColor.Controls.Add(Me.Label22)
        Me.pathcastWindowColor.ForeColor = System.Drawing.Color.Black
        Me.pathcastWindowColor.Location = New System.Drawing.Point(262, 21)
        Me.pathcastWindowColor.Name = "pathcastWindowColor"
        Me.pathcastWindowColor.Size = New System.Drawing.Size(209, 51)
        Me.pathcastWindowColor.TabIndex = 26
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(3, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(138, 14)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "WINDOW COLOR PREVIEW"
        '
        'PathcastWindowB
        '
        Me.PathcastWindowB.Location = New System.Drawing.Point(212, 21)
        Me.PathcastWindowB.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.PathcastWindowB.Name = "PathcastWindowB"
        Me.PathcastWindowB.Size = New System.Drawing.Size(44, 23)
        Me.PathcastWindowB.TabIndex = 25
        Me.PathcastWindowB.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'PathcastWindowG
        '
        Me.PathcastWindowG.Location = New System.Drawing.Point(162, 21)
        Me.PathcastWindowG.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.PathcastWindowG.Name = "PathcastWindowG"
        Me.PathcastWindowG.Size = New System.Drawing.Size(44, 23)
        Me.PathcastWindowG.TabIndex = 24
        Me.PathcastWindowG.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'PathcastWindowR
        '
        Me.PathcastWindowR.Location = New System.Drawing.Point(112, 21)
        Me.PathcastWindowR.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.PathcastWindowR.Name = "PathcastWindowR"
        Me.PathcastWindowR.Size = New System.Drawing.Size(44, 23)
        Me.PathcastWindowR.TabIndex = 23
        Me.PathcastWindowR.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(9, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 16)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Window Color:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.groupCitiesByTime)
        Me.GroupBox5.Controls.Add(Me.LinkLabel1)
        Me.GroupBox5.Controls.Add(Me.pathcastPreview)
        Me.GroupBox5.Controls.Add(Me.pathcastOutputFormat)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(474, 89)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Pathcast Output Format"
        '
        'groupCitiesByTime
        '
        Me.groupCitiesByTime.AutoSize = True
        Me.groupCitiesByTime.Location = New System.Drawing.Point(12, 56)
        Me.groupCitiesByTime.Name = "groupCitiesByTime"
        Me.groupCitiesByTime.Size = New System.Drawing.Size(146, 20)
        Me.groupCitiesByTime.TabIndex = 14
        Me.groupCitiesByTime.Text = "Group Cities by Time"
        Me.groupCitiesByTime.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(224, 55)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(83, 13)
        Me.LinkLabel1.TabIndex = 10
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Restore Default"
        '
        'pathcastPreview
        '
        Me.pathcastPreview.AutoSize = True
        Me.pathcastPreview.Location = New System.Drawing.Point(288, 29)
        Me.pathcastPreview.Name = "pathcastPreview"
        Me.pathcastPreview.Size = New System.Drawing.Size(15, 16)
        Me.pathcastPreview.TabIndex = 13
        Me.pathcastPreview.Text = "0"
        '
        'pathcastOutputFormat
        '
        Me.pathcastOutputFormat.Location = New System.Drawing.Point(12, 26)
        Me.pathcastOutputFormat.Name = "pathcastOutputFormat"
        Me.pathcastOutputFormat.Size = New System.Drawing.Size(206, 23)
        Me.pathcastOutputFormat.TabIndex = 10
        Me.pathcastOutputFormat.Text = "{0}  {1}"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(224, 29)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 16)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "Preview:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 28)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(0, 16)
        Me.Label18.TabIndex = 11
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(498, 313)
        Me.Controls.Add(Me.SettingsTabs)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "Settings"
        Me.Text = "Settings Editor"
        Me.SettingsTabs.ResumeLayout(False)
        Me.SoftwareLicense.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Files.ResumeLayout(False)
        Me.Files.PerformLayout()
        Me.StormTrackConfiguration.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.fontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.colorPreview.ResumeLayout(False)
        Me.colorPreview.PerformLayout()
        CType(Me.B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pointOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TimeSettings.ResumeLayout(False)
        Me.TimeSettings.PerformLayout()
        Me.PathcastConfiguration.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PathcastTextB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PathcastTextSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PathcastTextG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PathcastTextR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pathcastWindowColor.ResumeLayout(False)
        Me.pathcastWindowColor.PerformLayout()
        CType(Me.PathcastWindowB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PathcastWindowG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PathcastWindowR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SettingsTabs As TabControl
    Friend WithEvents SoftwareLicense As TabPage
    Friend WithEvents StormTrackConfiguration As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbl_type As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Activate As Button
    Friend WithEvents lbl_user As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Delete As Button
    Friend WithEvents Purchase As Button
    Friend WithEvents Files As TabPage
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents StartDownload As Button
    Friend WithEvents TimeSettings As GroupBox
    Friend WithEvents CurrentFormat As Label
    Friend WithEvents TimeFormat As TextBox
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents Label6 As Label
    Friend WithEvents utcOffset As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents DST As CheckBox
    Friend WithEvents TimeZone As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents currentPosition As RadioButton
    Friend WithEvents previousPosition As RadioButton
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents fontSize As NumericUpDown
    Friend WithEvents fontName As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents colorPreview As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents B As NumericUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents G As NumericUpDown
    Friend WithEvents R As NumericUpDown
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents pointOffset As NumericUpDown
    Friend WithEvents Label16 As Label
    Friend WithEvents lineWidth As NumericUpDown
    Friend WithEvents SaveSettings1 As Button
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents PathcastConfiguration As TabPage
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents pathcastPreview As Label
    Friend WithEvents pathcastOutputFormat As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label20 As Label
    Friend WithEvents PathcastTextB As NumericUpDown
    Friend WithEvents PathcastTextSize As NumericUpDown
    Friend WithEvents PathcastTextG As NumericUpDown
    Friend WithEvents PathcastTextFont As ComboBox
    Friend WithEvents PathcastTextR As NumericUpDown
    Friend WithEvents Label21 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents pathcastWindowColor As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents PathcastWindowB As NumericUpDown
    Friend WithEvents PathcastWindowG As NumericUpDown
    Friend WithEvents PathcastWindowR As NumericUpDown
    Friend WithEvents Label25 As Label
    Friend WithEvents SaveSettings2 As Button
    Friend WithEvents DatabaseEditor As Button
    Friend WithEvents groupCitiesByTime As CheckBox
End Class
