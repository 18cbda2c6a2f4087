<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMenu))
        Me.btn_basic = New System.Windows.Forms.Button()
        Me.btn_advanced = New System.Windows.Forms.Button()
        Me.btn_settings = New System.Windows.Forms.Button()
        Me.GRE = New System.Windows.Forms.RadioButton()
        Me.GRL2 = New System.Windows.Forms.RadioButton()
        Me.GR2A = New System.Windows.Forms.RadioButton()
        Me.GRL3 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grWindow = New System.Windows.Forms.ComboBox()
        Me.ConnectToSite = New System.Windows.Forms.Button()
        Me.Refresh = New System.Windows.Forms.Button()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.PlacefilesToAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearPlacefileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_basic
        '
        Me.btn_basic.BackgroundImage = CType(resources.GetObject("btn_basic.BackgroundImage"), System.Drawing.Image)
        Me.btn_basic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_basic.Enabled = False
        Me.btn_basic.Location = New System.Drawing.Point(10, 127)
        Me.btn_basic.Name = "btn_basic"
        Me.btn_basic.Size = New System.Drawing.Size(100, 100)
        Me.btn_basic.TabIndex = 0
        Me.btn_basic.Text = "Basic"
        Me.btn_basic.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_basic.UseVisualStyleBackColor = True
        '
        'btn_advanced
        '
        Me.btn_advanced.BackgroundImage = CType(resources.GetObject("btn_advanced.BackgroundImage"), System.Drawing.Image)
        Me.btn_advanced.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_advanced.Enabled = False
        Me.btn_advanced.Location = New System.Drawing.Point(116, 127)
        Me.btn_advanced.Name = "btn_advanced"
        Me.btn_advanced.Size = New System.Drawing.Size(100, 100)
        Me.btn_advanced.TabIndex = 1
        Me.btn_advanced.Text = "Advanced"
        Me.btn_advanced.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_advanced.UseVisualStyleBackColor = True
        '
        'btn_settings
        '
        Me.btn_settings.BackgroundImage = CType(resources.GetObject("btn_settings.BackgroundImage"), System.Drawing.Image)
        Me.btn_settings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_settings.Location = New System.Drawing.Point(223, 127)
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.Size = New System.Drawing.Size(100, 100)
        Me.btn_settings.TabIndex = 2
        Me.btn_settings.Text = "Configuration"
        Me.btn_settings.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_settings.UseVisualStyleBackColor = True
        '
        'GRE
        '
        Me.GRE.AutoSize = True
        Me.GRE.Enabled = False
        Me.GRE.Location = New System.Drawing.Point(269, 31)
        Me.GRE.Name = "GRE"
        Me.GRE.Size = New System.Drawing.Size(49, 20)
        Me.GRE.TabIndex = 63
        Me.GRE.Text = "GRE"
        Me.GRE.UseVisualStyleBackColor = True
        '
        'GRL2
        '
        Me.GRL2.AutoSize = True
        Me.GRL2.Enabled = False
        Me.GRL2.Location = New System.Drawing.Point(208, 31)
        Me.GRL2.Name = "GRL2"
        Me.GRL2.Size = New System.Drawing.Size(55, 20)
        Me.GRL2.TabIndex = 62
        Me.GRL2.Text = "GRL2"
        Me.GRL2.UseVisualStyleBackColor = True
        '
        'GR2A
        '
        Me.GR2A.AutoSize = True
        Me.GR2A.Enabled = False
        Me.GR2A.Location = New System.Drawing.Point(80, 31)
        Me.GR2A.Name = "GR2A"
        Me.GR2A.Size = New System.Drawing.Size(57, 20)
        Me.GR2A.TabIndex = 61
        Me.GR2A.Text = "GR2A"
        Me.GR2A.UseVisualStyleBackColor = True
        '
        'GRL3
        '
        Me.GRL3.AutoSize = True
        Me.GRL3.Enabled = False
        Me.GRL3.Location = New System.Drawing.Point(145, 31)
        Me.GRL3.Name = "GRL3"
        Me.GRL3.Size = New System.Drawing.Size(55, 20)
        Me.GRL3.TabIndex = 58
        Me.GRL3.Text = "GRL3"
        Me.GRL3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 16)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Program:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 16)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Site:"
        '
        'grWindow
        '
        Me.grWindow.Enabled = False
        Me.grWindow.FormattingEnabled = True
        Me.grWindow.Location = New System.Drawing.Point(79, 57)
        Me.grWindow.Name = "grWindow"
        Me.grWindow.Size = New System.Drawing.Size(244, 24)
        Me.grWindow.TabIndex = 52
        '
        'ConnectToSite
        '
        Me.ConnectToSite.Enabled = False
        Me.ConnectToSite.Location = New System.Drawing.Point(248, 87)
        Me.ConnectToSite.Name = "ConnectToSite"
        Me.ConnectToSite.Size = New System.Drawing.Size(75, 23)
        Me.ConnectToSite.TabIndex = 56
        Me.ConnectToSite.Text = "Connect"
        Me.ConnectToSite.UseVisualStyleBackColor = True
        '
        'Refresh
        '
        Me.Refresh.Enabled = False
        Me.Refresh.Location = New System.Drawing.Point(167, 87)
        Me.Refresh.Name = "Refresh"
        Me.Refresh.Size = New System.Drawing.Size(75, 23)
        Me.Refresh.TabIndex = 64
        Me.Refresh.Text = "Refresh"
        Me.Refresh.UseVisualStyleBackColor = True
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlacefilesToAddToolStripMenuItem, Me.ClearPlacefileToolStripMenuItem, Me.HelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(334, 24)
        Me.MenuStrip.TabIndex = 65
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'PlacefilesToAddToolStripMenuItem
        '
        Me.PlacefilesToAddToolStripMenuItem.Name = "PlacefilesToAddToolStripMenuItem"
        Me.PlacefilesToAddToolStripMenuItem.Size = New System.Drawing.Size(102, 20)
        Me.PlacefilesToAddToolStripMenuItem.Text = "Placefile to Add"
        '
        'ClearPlacefileToolStripMenuItem
        '
        Me.ClearPlacefileToolStripMenuItem.Name = "ClearPlacefileToolStripMenuItem"
        Me.ClearPlacefileToolStripMenuItem.Size = New System.Drawing.Size(93, 20)
        Me.ClearPlacefileToolStripMenuItem.Text = "Clear Placefile"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'MainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 238)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.Refresh)
        Me.Controls.Add(Me.GRE)
        Me.Controls.Add(Me.GRL2)
        Me.Controls.Add(Me.btn_settings)
        Me.Controls.Add(Me.GR2A)
        Me.Controls.Add(Me.btn_advanced)
        Me.Controls.Add(Me.GRL3)
        Me.Controls.Add(Me.btn_basic)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ConnectToSite)
        Me.Controls.Add(Me.grWindow)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "MainMenu"
        Me.Text = "PSTC - Main Menu"
        Me.TopMost = True
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_basic As Button
    Friend WithEvents btn_advanced As Button
    Friend WithEvents btn_settings As Button
    Friend WithEvents GRE As RadioButton
    Friend WithEvents GRL2 As RadioButton
    Friend WithEvents GR2A As RadioButton
    Friend WithEvents GRL3 As RadioButton
    Friend WithEvents Label7 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents grWindow As ComboBox
    Friend WithEvents ConnectToSite As Button
    Friend WithEvents Refresh As Button
    Friend WithEvents MenuStrip As MenuStrip
    Friend WithEvents PlacefilesToAddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClearPlacefileToolStripMenuItem As ToolStripMenuItem
End Class
