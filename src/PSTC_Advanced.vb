' Turns two cursor picks in GR2Analyst into a storm motion and writes a placefile that shows it. A
' timer polls the cursor position and time into the current-position labels until Alt+Z locks
' them. It then fills the previous-position labels and recomputes on every tick until Alt+X locks
' those and stops the timer. proccesData rebuilds the StormDataProcessor from the label text, so
' the labels are the shared store of input, and it reapplies any polygon vertices placed by
' hotkey. writePlacefile rewrites pstc_placefile.txt after each change, choosing its content from
' the two lock flags and the track and polygon toggles.
Imports PSTC_for_GRL3_GR2A.StormDataProcessor
Imports System.Runtime.InteropServices
Imports System.Text

Public Class PSTC_Advanced
    Dim userSettings As New UserSettings
    Public Const MOD_SHIFT As Integer = &H10 'SHIFT KEY
    Public Const MOD_CTRL As Integer = &H11 'CTRL KEY
    ''' <summary>
    ''' Only MOD_ALT is passed to RegisterHotKey in this form; all five hotkeys are Alt
    ''' combinations.
    ''' </summary>
    Public Const MOD_ALT As Integer = &H1 'ALT KEY
    ''' <summary>
    ''' Windows posts this message to the form's window when a registered hotkey is pressed, and
    ''' WndProc matches on it.
    ''' </summary>
    Public Const WM_HOTKEY As Integer = &H312
    Public grlevelx As New GRX_Connection("gr2analyst", 0)
    Public Declare Function RegisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    ''' <summary>
    ''' This starts as a placeholder and is replaced with a new processor each time proccesData
    ''' finds complete, distinct inputs.
    ''' </summary>
    Private dataProcessor As New StormDataProcessor(False)
    ''' <summary>
    ''' True while the timer fills the current position; Alt+Z sets it False so that later ticks
    ''' fill the previous position instead.
    ''' </summary>
    Private useCurrent As Boolean = True
    ''' <summary>
    ''' Both toggles are flipped by their buttons and read only by writePlacefile when both
    ''' positions are locked.
    ''' </summary>
    Private showTrack As Boolean = False
    Private showPolygon As Boolean = False
    ''' <summary>
    ''' The vertices placed with Alt+Numpad1-5 once there is a motion, by number, so that each new
    ''' processor keeps them.
    ''' </summary>
    Private placedVertices As New Dictionary(Of Integer, GeographicCoordinate)

    ''' <summary>
    ''' Takes the settings from MainMenu, which stays hidden until this form closes.
    ''' </summary>
    Private Sub PSTC_Advanced_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.TopMost = True
        MainMenu.Hide()
        userSettings = MainMenu.userSettings
        Dim time As String = grlevelx.getTime()
        If time = "00:00:00" Then
            MsgBox("Please open the Product/Tilt Window in GR2Analyst for time capture. (Windows>Show Product/Tilt Window)")
            ' Busy-waits on the UI thread, so the form stays unresponsive until GR2Analyst reports
            ' a time other than "00:00:00".
            While time = "00:00:00"
                time = grlevelx.getTime()
            End While
        End If

        ' The ids 100 to 700 come back in WParam and are matched as text in WndProc.
        RegisterHotKey(Me.Handle, 100, MOD_ALT, Keys.Z)  'ALT+Z - Select Current Position
        RegisterHotKey(Me.Handle, 200, MOD_ALT, Keys.X)  'ALT+X - Select Previous Position
        RegisterHotKey(Me.Handle, 300, MOD_ALT, Keys.NumPad1)  'ALT+NUMPAD1 - Place Polygon Vertex (1)
        RegisterHotKey(Me.Handle, 400, MOD_ALT, Keys.NumPad2)  'ALT+NUMPAD2 - Place Polygon Vertex (2)
        RegisterHotKey(Me.Handle, 500, MOD_ALT, Keys.NumPad3)  'ALT+NUMPAD3 - Place Polygon Vertex (3)
        RegisterHotKey(Me.Handle, 600, MOD_ALT, Keys.NumPad4)  'ALT+NUMPAD4 - Place Polygon Vertex (4)
        RegisterHotKey(Me.Handle, 700, MOD_ALT, Keys.NumPad5)  'ALT+NUMPAD5 - Place Polygon Vertex (5)

        ' Polling starts only after the hotkeys exist, so the user can lock the positions as soon
        ' as the marker appears.
        GetCursorLatLon.Start()
    End Sub
    Private Sub PSTC_Advanced_Closing(sender As Object, e As EventArgs) Handles Me.Closing
        Me.TopMost = False
        MainMenu.Show()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_HOTKEY Then
            Dim id As IntPtr = m.WParam
            ' WParam carries the hotkey id; ToString gives its decimal text, such as "100" for
            ' Alt+Z.
            Select Case id.ToString

                ' Locks the current position. proccesData runs before useCurrent is cleared, and
                ' while the previous labels are still unset it returns without building anything.
                Case "100" 'ALT+Z - Select current position
                    lbl_currentLatLon.Text = grlevelx.getLatLon.ToString
                    lbl_currentTime.Text = CStr(grlevelx.getTime.AddHours(userSettings.getUTCOffset()))
                    proccesData()
                    useCurrent = False
                    group_SMV.Enabled = True

                ' Locks the previous position and stops the timer so that both label pairs stay
                ' fixed, then writes the full placefile.
                Case "200" 'ALT+X - Select previous position
                    lbl_previousLatLon.Text = grlevelx.getLatLon.ToString
                    lbl_previousTime.Text = CStr(grlevelx.getTime.AddHours(userSettings.getUTCOffset()))
                    GetCursorLatLon.Stop()
                    proccesData()
                    writePlacefile(True, True)

                Case "300" 'ALT+NUMPAD1 - Place Polygon Vertex (1)
                    ' The vertex is stored only while the processor is valid, so that proccesData
                    ' can reapply it to each rebuilt processor; the live processor is changed
                    ' either way. Alt+Numpad1 stores key 1, and so on up to 5.
                    If dataProcessor.ValidData Then placedVertices(1) = grlevelx.getLatLon()
                    dataProcessor.changePolygonVertex(1, grlevelx.getLatLon())
                    writePlacefile(True, True)

                Case "400" 'ALT+NUMPAD2 - Place Polygon Vertex (2)
                    If dataProcessor.ValidData Then placedVertices(2) = grlevelx.getLatLon()
                    dataProcessor.changePolygonVertex(2, grlevelx.getLatLon())
                    writePlacefile(True, True)

                Case "500" 'ALT+NUMPAD3 - Place Polygon Vertex (3)
                    If dataProcessor.ValidData Then placedVertices(3) = grlevelx.getLatLon()
                    dataProcessor.changePolygonVertex(3, grlevelx.getLatLon())
                    writePlacefile(True, True)

                Case "600" 'ALT+NUMPAD4 - Place Polygon Vertex (4)
                    If dataProcessor.ValidData Then placedVertices(4) = grlevelx.getLatLon()
                    dataProcessor.changePolygonVertex(4, grlevelx.getLatLon())
                    writePlacefile(True, True)

                Case "700" 'ALT+NUMPAD5 - Place Polygon Vertex (5)
                    If dataProcessor.ValidData Then placedVertices(5) = grlevelx.getLatLon()
                    dataProcessor.changePolygonVertex(5, grlevelx.getLatLon())
                    writePlacefile(True, True)

            End Select
        End If
        ' Every message still goes to the base handler, hotkeys included.
        MyBase.WndProc(m)
    End Sub

    Private Sub GetCursorLatLon_Tick(sender As Object, e As EventArgs) Handles GetCursorLatLon.Tick
        ' Any exception from the reads, the processing or the file write is discarded, and the
        ' next tick simply tries again.
        Try
            If useCurrent Then
                lbl_currentLatLon.Text = grlevelx.getLatLon.ToString
                lbl_currentTime.Text = CStr(grlevelx.getTime.AddHours(userSettings.getUTCOffset()))
                ' Both flags False makes the placefile show the "Move Me to Storm" marker at the
                ' live cursor.
                writePlacefile(False, False)
            Else
                lbl_previousLatLon.Text = grlevelx.getLatLon.ToString
                lbl_previousTime.Text = CStr(grlevelx.getTime.AddHours(userSettings.getUTCOffset()))
                ' Shows the marker at the previous-position label, then recomputes so the motion
                ' fields follow the cursor live.
                writePlacefile(True, False)
                proccesData()
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds a new processor from the label text and fills the motion and speed fields, or leaves
    ''' everything unchanged when the inputs are incomplete.
    ''' </summary>
    Sub proccesData()
        'proccess data
        If lbl_currentLatLon.Text = "NOT SET" Or lbl_previousLatLon.Text = "NOT SET" Or lbl_previousTime.Text = "NOT SET" Then
            Exit Sub
        End If
        ' Equal times would give zero elapsed time and equal positions zero distance, so either
        ' case returns early and the old processor is kept.
        If lbl_currentTime.Text = lbl_previousTime.Text Then
            Exit Sub
        End If
        If lbl_currentLatLon.Text = lbl_previousLatLon.Text Then
            Exit Sub
        End If
        ' The labels hold getLatLon ToString text, which is parsed back into coordinates here.
        Dim Coord1 As New GeographicCoordinate(lbl_currentLatLon.Text)
        Dim Coord2 As New GeographicCoordinate(lbl_previousLatLon.Text)
        dataProcessor = New StormDataProcessor(True, Coord1, Coord2, CDate(lbl_currentTime.Text), CDate(lbl_previousTime.Text), StormTrackDuration.Value, extent.Value, fanout.Value)
        'are data is validated bbefore filling dialog boxes
        If dataProcessor.ValidData = True Then
            ' The new processor replaces the old polygon, so the vertices placed by hotkey are
            ' laid over it again.
            For Each vertex In placedVertices
                dataProcessor.changePolygonVertex(vertex.Key, vertex.Value)
            Next
            stormMotion.Value = dataProcessor.getStormBearing()
            ' Feet per second come from mph times 5280 divided by 3600; for example, 30 mph gives
            ' 44 ft/s. The m/s branch below does the same with 1000 m per km, so 36 km/h gives 10
            ' m/s.
            If units.Text = "ft/s" Then
                stormVelocity.Value = (dataProcessor.getStormVelocity_MPH() * 5280 / 60 / 60)
            ElseIf units.Text = "km/h" Then
                stormVelocity.Value = dataProcessor.getStormVelocity_KMH()
            ElseIf units.Text = "kts" Then
                stormVelocity.Value = dataProcessor.getStormVelocity_KTS()
            ElseIf units.Text = "m/s" Then
                stormVelocity.Value = (dataProcessor.getStormVelocity_KMH() * 1000 / 60 / 60)
            ElseIf units.Text = "mph" Then
                stormVelocity.Value = dataProcessor.getStormVelocity_MPH()
            End If
            btn_StormTrack.Enabled = True
            btn_Polygon.Enabled = True
            btn_Pathcast.Enabled = True
        Else
            ' Stops polling so the error box does not reopen on every tick.
            GetCursorLatLon.Stop()
            MsgBox("Data Processor Error: Unable to process input data was invalid." & vbNewLine & vbNewLine & "Inital parameters:" & vbNewLine & "P1=" & Coord1.ToString & vbNewLine & "P2=" & Coord2.ToString & vbNewLine & "D1=" & lbl_currentTime.Text & vbNewLine & "D2=" & lbl_previousTime.Text)
        End If

    End Sub

    ''' <summary>
    ''' Handles both controls. Setting the values in proccesData also lands here. It only ever
    ''' enables the buttons and never disables them.
    ''' </summary>
    Private Sub stormMotion_ValueChanged(sender As Object, e As EventArgs) Handles stormMotion.ValueChanged, stormVelocity.ValueChanged
        If stormMotion.Value >= 0 And stormMotion.Value <= 360 And stormVelocity.Value > 0 Then
            btn_StormTrack.Enabled = True
            btn_Polygon.Enabled = True
            btn_Pathcast.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Picks one of three outputs. With the current position unlocked, a marker sits at the cursor.
    ''' With only the current position locked, a marker sits at the previous-position label. With
    ''' both locked, it shows the optional line, polygon and track.
    ''' </summary>
    Private Function writePlacefile(ByVal currLocked As Boolean, ByVal prevLocked As Boolean)
        Dim pf As New StringBuilder
        With pf
            .AppendLine("")
            .AppendLine("Title: PSTC Placefile - " & grlevelx.getWindowTitle())
            .AppendLine("Threshold: 999")
            ' The viewer rereads the file every second, so each rewrite shows up without user
            ' action.
            .AppendLine("RefreshSeconds: 1")

            If currLocked = False Then
                .AppendLine("")
                .AppendLine("; --- BEGIN TEMPORARY MARKER ---")
                .AppendLine("Font: 1, " & userSettings.getTextSize() & ", 1, " & userSettings.getTextFont())
                .AppendLine("IconFile: 1, 25, 25, 12, 12, " & userSettings.getProgramFolder() & "MapMarker.png")
                .AppendLine("Object: " & grlevelx.getLatLon.ToString)
                ' Lifts the label above the icon by twice the text size; a size of 12 gives an
                ' offset of -24.
                .AppendLine("Text: 0, " & userSettings.getTextSize * -2 & ", 1, Move Me to Storm")
                .AppendLine("Icon: 0, 0, 0, 1, 1,")
                .AppendLine("End:")
                .AppendLine("; --- END TEMPORARY MARKER ---")
            Else
                If currLocked = True And prevLocked = False Then
                    .AppendLine("")
                    .AppendLine("; --- BEGIN TEMPORARY MARKER ---")
                    .AppendLine("Font: 1, " & userSettings.getTextSize() & ", 1, " & userSettings.getTextFont())
                    .AppendLine("IconFile: 1, 25, 25, 12, 12, " & userSettings.getProgramFolder() & "MapMarker.png")
                    .AppendLine("Object: " & lbl_previousLatLon.Text)
                    .AppendLine("Text: 0, " & userSettings.getTextSize * -2 & ", 1, Move Me to Previous Position")
                    .AppendLine("Icon: 0, 0, 0, 1, 1,")
                    .AppendLine("End:")
                    .AppendLine("; --- END TEMPORARY MARKER ---")
                Else
                    ' The line joining the two positions is drawn only when the track is shown and
                    ' the start-at-current-position setting is off.
                    If userSettings.getStartCurrentPostion() = False And showTrack = True Then
                        .AppendLine("")
                        .AppendLine("; --- BEGIN POSITION MARKERS ---")
                        .AppendLine("Line: " & userSettings.getLineWidth() & ", 0,")
                        .AppendLine(lbl_currentLatLon.Text)
                        .AppendLine(lbl_previousLatLon.Text)
                        .AppendLine("End:")
                        .AppendLine("; --- END POSITION MARKERS ---")
                    End If
                    If showPolygon = True Then
                        .AppendLine("")
                        .AppendLine("; --- BEGIN POLYGON ---")
                        .AppendLine("Font: 1, " & userSettings.getTextSize() & ", 1, " & userSettings.getTextFont())
                        .AppendLine(dataProcessor.getPolygon_String())
                        .AppendLine("; --- END POLYGON ---")
                    End If
                    If showTrack Then
                        .AppendLine("")
                        .AppendLine("; --- BEGIN STORM TRACK ---")
                        .AppendLine(dataProcessor.createStormTrack(userSettings.getPointOffset()))
                        .AppendLine("; --- END STORM TRACK ---")
                    End If
                End If
            End If
        End With
        ' Opened with append False, so each call replaces the whole file.
        Dim pstc_placefile As New IO.StreamWriter(userSettings.getProgramFolder & "pstc_placefile.txt", False)
        pstc_placefile.WriteLine(pf.ToString)
        pstc_placefile.Close()
    End Function

    Private Sub btn_StormTrack_Click(sender As Object, e As EventArgs) Handles btn_StormTrack.Click
        ' Flips the toggle, rebuilds from the labels, then redraws the locked view.
        showTrack = Not showTrack
        proccesData()
        writePlacefile(True, True)
    End Sub

    Private Sub btn_Polygon_Click(sender As Object, e As EventArgs) Handles btn_Polygon.Click
        showPolygon = Not showPolygon
        proccesData()
        writePlacefile(True, True)
    End Sub

    Private Sub btn_Pathcast_Click(sender As Object, e As EventArgs) Handles btn_Pathcast.Click
        proccesData()
        ' Hands the current processor to CreatePathcast and starts it by simulating a click on its
        ' start button.
        CreatePathcast.dataProcessor = dataProcessor
        CreatePathcast.Show()
        CreatePathcast.btn_Start.PerformClick()
    End Sub

    ''' <summary>
    ''' Converts the speed of whatever processor is current, using the same factors as proccesData.
    ''' </summary>
    Private Sub units_SelectedIndexChanged(sender As Object, e As EventArgs) Handles units.SelectedIndexChanged
        If units.Text = "ft/s" Then
            stormVelocity.Value = (dataProcessor.getStormVelocity_MPH() * 5280 / 60 / 60)
        ElseIf units.Text = "km/h" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_KMH()
        ElseIf units.Text = "kts" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_KTS()
        ElseIf units.Text = "m/s" Then
            stormVelocity.Value = (dataProcessor.getStormVelocity_KMH() * 1000 / 60 / 60)
        ElseIf units.Text = "mph" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_MPH()
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking. These presets take effect at the
    ''' next proccesData call.
    ''' </summary>
    Private Sub typeSingle_CheckedChanged(sender As Object, e As EventArgs) Handles typeSingle.CheckedChanged
        extent.Value = 15
        fanout.Value = 15
    End Sub

    Private Sub typeLine_CheckedChanged(sender As Object, e As EventArgs) Handles typeLine.CheckedChanged
        extent.Value = 50
        fanout.Value = 45
    End Sub

End Class
