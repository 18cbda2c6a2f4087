<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PSTC_Advanced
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PSTC_Advanced))
        Me.btn_Polygon = New System.Windows.Forms.Button()
        Me.btn_StormTrack = New System.Windows.Forms.Button()
        Me.btn_Pathcast = New System.Windows.Forms.Button()
        Me.group_SMV = New System.Windows.Forms.GroupBox()
        Me.units = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.stormMotion = New System.Windows.Forms.NumericUpDown()
        Me.stormVelocity = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.StormTrackDuration = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_previousTime = New System.Windows.Forms.Label()
        Me.lbl_currentTime = New System.Windows.Forms.Label()
        Me.lbl_previousLatLon = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_currentLatLon = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GetCursorLatLon = New System.Windows.Forms.Timer(Me.components)
        Me.group_TrackType = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.fanout = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.extent = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.typeLine = New System.Windows.Forms.RadioButton()
        Me.typeSingle = New System.Windows.Forms.RadioButton()
        Me.group_SMV.SuspendLayout()
        CType(Me.stormMotion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stormVelocity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StormTrackDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.group_TrackType.SuspendLayout()
        CType(Me.fanout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.extent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Polygon
        '
        Me.btn_Polygon.BackgroundImage = CType(resources.GetObject("btn_Polygon.BackgroundImage"), System.Drawing.Image)
        Me.btn_Polygon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Polygon.Enabled = False
        Me.btn_Polygon.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Polygon.Location = New System.Drawing.Point(301, 108)
        Me.btn_Polygon.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Polygon.Name = "btn_Polygon"
        Me.btn_Polygon.Size = New System.Drawing.Size(95, 95)
        Me.btn_Polygon.TabIndex = 6
        Me.btn_Polygon.Text = "Polygon"
        Me.btn_Polygon.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Polygon.UseVisualStyleBackColor = True
        '
        'btn_StormTrack
        '
        Me.btn_StormTrack.BackgroundImage = CType(resources.GetObject("btn_StormTrack.BackgroundImage"), System.Drawing.Image)
        Me.btn_StormTrack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_StormTrack.Enabled = False
        Me.btn_StormTrack.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_StormTrack.Location = New System.Drawing.Point(301, 11)
        Me.btn_StormTrack.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_StormTrack.Name = "btn_StormTrack"
        Me.btn_StormTrack.Size = New System.Drawing.Size(95, 95)
        Me.btn_StormTrack.TabIndex = 5
        Me.btn_StormTrack.Text = "Storm Track"
        Me.btn_StormTrack.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_StormTrack.UseVisualStyleBackColor = True
        '
        'btn_Pathcast
        '
        Me.btn_Pathcast.BackgroundImage = CType(resources.GetObject("btn_Pathcast.BackgroundImage"), System.Drawing.Image)
        Me.btn_Pathcast.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Pathcast.Enabled = False
        Me.btn_Pathcast.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Pathcast.Location = New System.Drawing.Point(301, 205)
        Me.btn_Pathcast.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Pathcast.Name = "btn_Pathcast"
        Me.btn_Pathcast.Size = New System.Drawing.Size(95, 95)
        Me.btn_Pathcast.TabIndex = 7
        Me.btn_Pathcast.Text = "Pathcast"
        Me.btn_Pathcast.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Pathcast.UseVisualStyleBackColor = True
        '
        'group_SMV
        '
        Me.group_SMV.BackColor = System.Drawing.Color.Transparent
        Me.group_SMV.Controls.Add(Me.units)
        Me.group_SMV.Controls.Add(Me.Label3)
        Me.group_SMV.Controls.Add(Me.stormMotion)
        Me.group_SMV.Controls.Add(Me.stormVelocity)
        Me.group_SMV.Controls.Add(Me.Label1)
        Me.group_SMV.Enabled = False
        Me.group_SMV.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.group_SMV.Location = New System.Drawing.Point(12, 241)
        Me.group_SMV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.group_SMV.Name = "group_SMV"
        Me.group_SMV.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.group_SMV.Size = New System.Drawing.Size(282, 57)
        Me.group_SMV.TabIndex = 56
        Me.group_SMV.TabStop = False
        Me.group_SMV.Text = "Storm Motion Vector"
        '
        'units
        '
        Me.units.FormattingEnabled = True
        Me.units.Items.AddRange(New Object() {"ft/s", "km/h", "kts", "m/s", "mph"})
        Me.units.Location = New System.Drawing.Point(199, 24)
        Me.units.Name = "units"
        Me.units.Size = New System.Drawing.Size(53, 24)
        Me.units.Sorted = True
        Me.units.TabIndex = 68
        Me.units.Text = "kts"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(114, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "@"
        '
        'stormMotion
        '
        Me.stormMotion.Location = New System.Drawing.Point(53, 25)
        Me.stormMotion.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.stormMotion.Name = "stormMotion"
        Me.stormMotion.Size = New System.Drawing.Size(55, 23)
        Me.stormMotion.TabIndex = 3
        '
        'stormVelocity
        '
        Me.stormVelocity.Location = New System.Drawing.Point(140, 25)
        Me.stormVelocity.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.stormVelocity.Name = "stormVelocity"
        Me.stormVelocity.Size = New System.Drawing.Size(53, 23)
        Me.stormVelocity.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "SMV:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(176, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "in minutes"
        '
        'StormTrackDuration
        '
        Me.StormTrackDuration.Increment = New Decimal(New Integer() {15, 0, 0, 0})
        Me.StormTrackDuration.Location = New System.Drawing.Point(87, 89)
        Me.StormTrackDuration.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.StormTrackDuration.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.StormTrackDuration.Name = "StormTrackDuration"
        Me.StormTrackDuration.Size = New System.Drawing.Size(83, 23)
        Me.StormTrackDuration.TabIndex = 2
        Me.StormTrackDuration.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Endurance:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_previousTime)
        Me.GroupBox1.Controls.Add(Me.lbl_currentTime)
        Me.GroupBox1.Controls.Add(Me.lbl_previousLatLon)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lbl_currentLatLon)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(282, 98)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Storm Position"
        '
        'lbl_previousTime
        '
        Me.lbl_previousTime.AutoSize = True
        Me.lbl_previousTime.Location = New System.Drawing.Point(83, 75)
        Me.lbl_previousTime.Name = "lbl_previousTime"
        Me.lbl_previousTime.Size = New System.Drawing.Size(60, 16)
        Me.lbl_previousTime.TabIndex = 60
        Me.lbl_previousTime.Text = "NOT SET"
        '
        'lbl_currentTime
        '
        Me.lbl_currentTime.AutoSize = True
        Me.lbl_currentTime.Location = New System.Drawing.Point(83, 38)
        Me.lbl_currentTime.Name = "lbl_currentTime"
        Me.lbl_currentTime.Size = New System.Drawing.Size(60, 16)
        Me.lbl_currentTime.TabIndex = 59
        Me.lbl_currentTime.Text = "NOT SET"
        '
        'lbl_previousLatLon
        '
        Me.lbl_previousLatLon.AutoSize = True
        Me.lbl_previousLatLon.Location = New System.Drawing.Point(83, 59)
        Me.lbl_previousLatLon.Name = "lbl_previousLatLon"
        Me.lbl_previousLatLon.Size = New System.Drawing.Size(60, 16)
        Me.lbl_previousLatLon.TabIndex = 58
        Me.lbl_previousLatLon.Text = "NOT SET"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 16)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Previous:"
        '
        'lbl_currentLatLon
        '
        Me.lbl_currentLatLon.AutoSize = True
        Me.lbl_currentLatLon.Location = New System.Drawing.Point(83, 22)
        Me.lbl_currentLatLon.Name = "lbl_currentLatLon"
        Me.lbl_currentLatLon.Size = New System.Drawing.Size(60, 16)
        Me.lbl_currentLatLon.TabIndex = 56
        Me.lbl_currentLatLon.Text = "NOT SET"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Current:"
        '
        'GetCursorLatLon
        '
        '
        'group_TrackType
        '
        Me.group_TrackType.Controls.Add(Me.Label9)
        Me.group_TrackType.Controls.Add(Me.fanout)
        Me.group_TrackType.Controls.Add(Me.Label10)
        Me.group_TrackType.Controls.Add(Me.Label7)
        Me.group_TrackType.Controls.Add(Me.extent)
        Me.group_TrackType.Controls.Add(Me.Label2)
        Me.group_TrackType.Controls.Add(Me.Label6)
        Me.group_TrackType.Controls.Add(Me.typeLine)
        Me.group_TrackType.Controls.Add(Me.StormTrackDuration)
        Me.group_TrackType.Controls.Add(Me.typeSingle)
        Me.group_TrackType.Controls.Add(Me.Label5)
        Me.group_TrackType.Location = New System.Drawing.Point(12, 11)
        Me.group_TrackType.Name = "group_TrackType"
        Me.group_TrackType.Size = New System.Drawing.Size(282, 119)
        Me.group_TrackType.TabIndex = 58
        Me.group_TrackType.TabStop = False
        Me.group_TrackType.Text = "Track Type"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(176, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "in degrees"
        '
        'fanout
        '
        Me.fanout.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.fanout.Location = New System.Drawing.Point(87, 64)
        Me.fanout.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.fanout.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.fanout.Name = "fanout"
        Me.fanout.Size = New System.Drawing.Size(83, 23)
        Me.fanout.TabIndex = 7
        Me.fanout.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 16)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Fan-out:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(176, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "in nautical miles"
        '
        'extent
        '
        Me.extent.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.extent.Location = New System.Drawing.Point(87, 39)
        Me.extent.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.extent.Name = "extent"
        Me.extent.Size = New System.Drawing.Size(83, 23)
        Me.extent.TabIndex = 1
        Me.extent.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Extent:"
        '
        'typeLine
        '
        Me.typeLine.AutoSize = True
        Me.typeLine.Location = New System.Drawing.Point(143, 17)
        Me.typeLine.Name = "typeLine"
        Me.typeLine.Size = New System.Drawing.Size(109, 20)
        Me.typeLine.TabIndex = 1
        Me.typeLine.Text = "Line of Storms"
        Me.typeLine.UseVisualStyleBackColor = True
        '
        'typeSingle
        '
        Me.typeSingle.AutoSize = True
        Me.typeSingle.Checked = True
        Me.typeSingle.Location = New System.Drawing.Point(11, 17)
        Me.typeSingle.Name = "typeSingle"
        Me.typeSingle.Size = New System.Drawing.Size(88, 20)
        Me.typeSingle.TabIndex = 0
        Me.typeSingle.TabStop = True
        Me.typeSingle.Text = "One Storm"
        Me.typeSingle.UseVisualStyleBackColor = True
        '
        'PSTC_Advanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 311)
        Me.Controls.Add(Me.group_TrackType)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.group_SMV)
        Me.Controls.Add(Me.btn_Pathcast)
        Me.Controls.Add(Me.btn_Polygon)
        Me.Controls.Add(Me.btn_StormTrack)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "PSTC_Advanced"
        Me.Text = "PSTC Advanced"
        Me.TopMost = True
        Me.group_SMV.ResumeLayout(False)
        Me.group_SMV.PerformLayout()
        CType(Me.stormMotion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stormVelocity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StormTrackDuration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.group_TrackType.ResumeLayout(False)
        Me.group_TrackType.PerformLayout()
        CType(Me.fanout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.extent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Polygon As System.Windows.Forms.Button
    Friend WithEvents btn_StormTrack As System.Windows.Forms.Button
    Friend WithEvents btn_Pathcast As System.Windows.Forms.Button
    Friend WithEvents group_SMV As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents stormMotion As System.Windows.Forms.NumericUpDown
    Friend WithEvents stormVelocity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StormTrackDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GetCursorLatLon As System.Windows.Forms.Timer
    Friend WithEvents lbl_previousLatLon As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_currentLatLon As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_previousTime As System.Windows.Forms.Label
    Friend WithEvents lbl_currentTime As System.Windows.Forms.Label
    Friend WithEvents group_TrackType As System.Windows.Forms.GroupBox
    Friend WithEvents units As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents extent As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents typeLine As System.Windows.Forms.RadioButton
    Friend WithEvents typeSingle As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents fanout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
