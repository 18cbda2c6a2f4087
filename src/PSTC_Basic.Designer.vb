<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PSTC_Basic
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lbl_currentTime = New System.Windows.Forms.Label()
        Me.lbl_currentLatLon = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_previousLatLon = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.stormMotion = New System.Windows.Forms.NumericUpDown()
        Me.stormVelocity = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GetCursorLatLon = New System.Windows.Forms.Timer(Me.components)
        Me.units = New System.Windows.Forms.ComboBox()
        CType(Me.stormMotion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stormVelocity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_currentTime
        '
        Me.lbl_currentTime.AutoSize = True
        Me.lbl_currentTime.Location = New System.Drawing.Point(117, 25)
        Me.lbl_currentTime.Name = "lbl_currentTime"
        Me.lbl_currentTime.Size = New System.Drawing.Size(60, 16)
        Me.lbl_currentTime.TabIndex = 59
        Me.lbl_currentTime.Text = "NOT SET"
        '
        'lbl_currentLatLon
        '
        Me.lbl_currentLatLon.AutoSize = True
        Me.lbl_currentLatLon.Location = New System.Drawing.Point(117, 9)
        Me.lbl_currentLatLon.Name = "lbl_currentLatLon"
        Me.lbl_currentLatLon.Size = New System.Drawing.Size(60, 16)
        Me.lbl_currentLatLon.TabIndex = 56
        Me.lbl_currentLatLon.Text = "NOT SET"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Storm Position:"
        '
        'lbl_previousLatLon
        '
        Me.lbl_previousLatLon.AutoSize = True
        Me.lbl_previousLatLon.Location = New System.Drawing.Point(117, 46)
        Me.lbl_previousLatLon.Name = "lbl_previousLatLon"
        Me.lbl_previousLatLon.Size = New System.Drawing.Size(60, 16)
        Me.lbl_previousLatLon.TabIndex = 60
        Me.lbl_previousLatLon.Text = "NOT SET"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 16)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Cursor Position:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(181, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 16)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "@"
        '
        'stormMotion
        '
        Me.stormMotion.Location = New System.Drawing.Point(120, 70)
        Me.stormMotion.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.stormMotion.Name = "stormMotion"
        Me.stormMotion.ReadOnly = True
        Me.stormMotion.Size = New System.Drawing.Size(55, 23)
        Me.stormMotion.TabIndex = 64
        '
        'stormVelocity
        '
        Me.stormVelocity.Location = New System.Drawing.Point(207, 70)
        Me.stormVelocity.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.stormVelocity.Name = "stormVelocity"
        Me.stormVelocity.ReadOnly = True
        Me.stormVelocity.Size = New System.Drawing.Size(53, 23)
        Me.stormVelocity.TabIndex = 63
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 16)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "SMV:"
        '
        'units
        '
        Me.units.FormattingEnabled = True
        Me.units.Items.AddRange(New Object() {"ft/s", "km/h", "kts", "m/s", "mph"})
        Me.units.Location = New System.Drawing.Point(266, 69)
        Me.units.Name = "units"
        Me.units.Size = New System.Drawing.Size(53, 24)
        Me.units.Sorted = True
        Me.units.TabIndex = 67
        Me.units.Text = "kts"
        '
        'PSTC_Basic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(331, 116)
        Me.Controls.Add(Me.units)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.stormMotion)
        Me.Controls.Add(Me.stormVelocity)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_previousLatLon)
        Me.Controls.Add(Me.lbl_currentTime)
        Me.Controls.Add(Me.lbl_currentLatLon)
        Me.Controls.Add(Me.Label4)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "PSTC_Basic"
        Me.Text = "PSTC Basic"
        CType(Me.stormMotion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stormVelocity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_currentTime As Label
    Friend WithEvents lbl_currentLatLon As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lbl_previousLatLon As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents stormMotion As NumericUpDown
    Friend WithEvents stormVelocity As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents GetCursorLatLon As Timer
    Friend WithEvents units As ComboBox
End Class
