<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PathcastDatabase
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Latitude = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Longitude = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocationName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numOfRecords = New System.Windows.Forms.Label()
        Me.newLat = New System.Windows.Forms.NumericUpDown()
        Me.newLon = New System.Windows.Forms.NumericUpDown()
        Me.newLocation = New System.Windows.Forms.TextBox()
        Me.AddLocation = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.xmlExport = New System.Windows.Forms.RichTextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.LoadCustomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAndExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.newLat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.newLon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Latitude, Me.Longitude, Me.LocationName})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 28)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(475, 317)
        Me.DataGridView1.TabIndex = 0
        '
        'Latitude
        '
        Me.Latitude.HeaderText = "Latitude"
        Me.Latitude.Name = "Latitude"
        '
        'Longitude
        '
        Me.Longitude.HeaderText = "Longitude"
        Me.Longitude.Name = "Longitude"
        '
        'LocationName
        '
        Me.LocationName.HeaderText = "Location Name"
        Me.LocationName.Name = "LocationName"
        Me.LocationName.Width = 200
        '
        'numOfRecords
        '
        Me.numOfRecords.AutoSize = True
        Me.numOfRecords.Location = New System.Drawing.Point(9, 459)
        Me.numOfRecords.Name = "numOfRecords"
        Me.numOfRecords.Size = New System.Drawing.Size(102, 16)
        Me.numOfRecords.TabIndex = 19
        Me.numOfRecords.Text = "Total Records: 0"
        '
        'newLat
        '
        Me.newLat.DecimalPlaces = 5
        Me.newLat.Location = New System.Drawing.Point(7, 37)
        Me.newLat.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.newLat.Name = "newLat"
        Me.newLat.Size = New System.Drawing.Size(91, 22)
        Me.newLat.TabIndex = 0
        '
        'newLon
        '
        Me.newLon.DecimalPlaces = 5
        Me.newLon.Location = New System.Drawing.Point(104, 36)
        Me.newLon.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.newLon.Name = "newLon"
        Me.newLon.Size = New System.Drawing.Size(91, 22)
        Me.newLon.TabIndex = 1
        '
        'newLocation
        '
        Me.newLocation.Location = New System.Drawing.Point(201, 36)
        Me.newLocation.Name = "newLocation"
        Me.newLocation.Size = New System.Drawing.Size(217, 22)
        Me.newLocation.TabIndex = 2
        '
        'AddLocation
        '
        Me.AddLocation.Location = New System.Drawing.Point(421, 36)
        Me.AddLocation.Name = "AddLocation"
        Me.AddLocation.Size = New System.Drawing.Size(45, 23)
        Me.AddLocation.TabIndex = 3
        Me.AddLocation.Text = "Add"
        Me.AddLocation.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 16)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Latitude"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(101, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Longitude"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(198, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 16)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Location Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.AddLocation)
        Me.GroupBox2.Controls.Add(Me.newLocation)
        Me.GroupBox2.Controls.Add(Me.newLon)
        Me.GroupBox2.Controls.Add(Me.newLat)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 352)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(475, 75)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Add New Location"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 433)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(475, 23)
        Me.ProgressBar.TabIndex = 22
        '
        'xmlExport
        '
        Me.xmlExport.Location = New System.Drawing.Point(249, 462)
        Me.xmlExport.Name = "xmlExport"
        Me.xmlExport.Size = New System.Drawing.Size(238, 27)
        Me.xmlExport.TabIndex = 23
        Me.xmlExport.Text = "<?xml version=""1.0"" encoding=""UTF-8""?>"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadCustomToolStripMenuItem, Me.SaveAndExitToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(499, 24)
        Me.MenuStrip1.TabIndex = 24
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'LoadCustomToolStripMenuItem
        '
        Me.LoadCustomToolStripMenuItem.Name = "LoadCustomToolStripMenuItem"
        Me.LoadCustomToolStripMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.LoadCustomToolStripMenuItem.Text = "Load Custom"
        '
        'SaveAndExitToolStripMenuItem
        '
        Me.SaveAndExitToolStripMenuItem.Name = "SaveAndExitToolStripMenuItem"
        Me.SaveAndExitToolStripMenuItem.Size = New System.Drawing.Size(87, 20)
        Me.SaveAndExitToolStripMenuItem.Text = "Save and Exit"
        '
        'PathcastDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 501)
        Me.Controls.Add(Me.xmlExport)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.numOfRecords)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "PathcastDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PSTC Location Database Editor"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.newLat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.newLon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Latitude As DataGridViewTextBoxColumn
    Friend WithEvents Longitude As DataGridViewTextBoxColumn
    Friend WithEvents LocationName As DataGridViewTextBoxColumn
    Friend WithEvents numOfRecords As Label
    Friend WithEvents newLat As NumericUpDown
    Friend WithEvents newLon As NumericUpDown
    Friend WithEvents newLocation As TextBox
    Friend WithEvents AddLocation As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ProgressBar As ProgressBar
    Friend WithEvents xmlExport As RichTextBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents LoadCustomToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAndExitToolStripMenuItem As ToolStripMenuItem
End Class
