' Lets the user mark a storm's current position and then a second, earlier position with the
' cursor using global hotkeys, computes the storm's bearing and speed, and writes a placefile
' showing markers, polygon and track. A timer polls grlevelx for the cursor location. Before Alt+Z
' it fills the current-position label, and after Alt+Z it fills the previous-position label and
' re-runs proccesData on each tick. proccesData builds a StormDataProcessor from the two labels
' and the lock time. writePlacefile renders the active stage to pstc_placefile.txt. Alt+X stops
' polling, writes the final file and can pass dataProcessor to CreatePathcast.
Imports System.IO
Imports System.Text

Public Class PSTC_Basic
    Public Declare Function RegisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Public Const MOD_SHIFT As Integer = 16
    Public Const MOD_CTRL As Integer = 17
    Public Const MOD_ALT As Integer = 1
    Public Const WM_HOTKEY As Integer = &H312
    ''' <summary>
    ''' Replaced in PSTC_Load by MainMenu's instance, so the form reads the same settings object as
    ''' the menu.
    ''' </summary>
    Dim userSettings As New UserSettings
    Public grlevelx As New GRX_Connection("gr2analyst", 0)

    ''' <summary>
    ''' Starting instance only. Each proccesData call that passes its guard replaces it, and the
    ''' units handler reads whichever instance is current.
    ''' </summary>
    Dim dataProcessor As New StormDataProcessor(False)
    ''' <summary>
    ''' True until Alt+Z. It decides whether a timer tick fills the current label or the previous
    ''' label.
    ''' </summary>
    Dim useCurrent As Boolean = True

    Private Sub PSTC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TopMost = True
        MainMenu.Hide()
        userSettings = MainMenu.userSettings
        ' Ids 100 and 200 are the WParam values matched as strings in WndProc.
        ' Alt+Z locks the current position and Alt+X finishes.
        RegisterHotKey(Me.Handle, 100, MOD_ALT, Asc("Z"))
        RegisterHotKey(Me.Handle, 200, MOD_ALT, Asc("X"))
        GetCursorLatLon.Start()
    End Sub
    Private Sub PSTC_Closing(sender As Object, e As EventArgs) Handles MyBase.Closing
        Me.TopMost = False
        MainMenu.Show()
    End Sub
    ''' <summary>
    ''' Registered hotkeys arrive as WM_HOTKEY with their id in WParam. Every message, hotkey or
    ''' not, is still passed to the base handler afterwards.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = PSTC_Basic.WM_HOTKEY Then
            Dim hotkey As IntPtr = m.WParam
            Select Case hotkey.ToString
                Case "100"
                    lbl_currentLatLon.Text = grlevelx.getLatLon.ToString
                    ' The lock time is UTC shifted by the user's hour offset, stored as label text
                    ' and later handed to StormDataProcessor as a string.
                    lbl_currentTime.Text = DateTime.UtcNow.AddHours(userSettings.getUTCOffset())
                    proccesData()
                    ' From now on the timer feeds the previous-position label instead of the
                    ' current one.
                    useCurrent = False
                Case "200"
                    ' While the time label still reads NOT SET, which is until Alt+Z has run,
                    ' Alt+X does nothing.
                    If lbl_currentTime.Text = "NOT SET" Then
                    Else
                        GetCursorLatLon.Stop()
                        ' With both flags True, writePlacefile emits no temporary marker, only the
                        ' position line, polygon and track.
                        writePlacefile(True, True)
                        Dim userEntry As Integer = MsgBox("Data Processor complete. Would you like to run a pathcast calculation?", vbYesNo)
                        If userEntry = vbYes Then
                            CreatePathcast.dataProcessor = dataProcessor
                            CreatePathcast.Show()
                            CreatePathcast.btn_Start.PerformClick()
                        End If
                    End If
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub GetCursorLatLon_Tick(sender As Object, e As EventArgs) Handles GetCursorLatLon.Tick
        Try
            ' Any exception raised during a tick is caught and the tick ends, so the timer keeps
            ' running.
            If useCurrent = True Then
                lbl_currentLatLon.Text = grlevelx.getLatLon.ToString
                writePlacefile(False, False)
            Else
                lbl_previousLatLon.Text = grlevelx.getLatLon.ToString
                Call proccesData()
            End If

        Catch ex As Exception

        End Try
    End Sub
    Sub proccesData()
        ' Skips processing until both positions exist and differ, because equal points would give
        ' no motion to derive.
        If lbl_currentLatLon.Text = "NOT SET" Or lbl_previousLatLon.Text = "NOT SET" Or lbl_currentLatLon.Text = lbl_previousLatLon.Text Then
            Exit Sub
        End If
        ' Populate location objects
        Dim currPos As New GeographicCoordinate(lbl_currentLatLon.Text())
        Dim prevPos As New GeographicCoordinate(lbl_previousLatLon.Text())
        ' A fresh processor is built on every call, so bearing, speed, polygon and track always
        ' reflect the latest two points.
        dataProcessor = New StormDataProcessor(True, currPos, prevPos, lbl_currentTime.Text)
        If dataProcessor.ValidData() = True Then
            stormMotion.Value = dataProcessor.getStormBearing()
            If units.Text = "ft/s" Then
                ' Miles per hour to feet per second, for example 30 mph × 5280 / 3600 = 44 ft/s.
                stormVelocity.Value = dataProcessor.getStormVelocity_MPH * 5280 / 60 / 60 'Convert to ftps
            ElseIf units.Text = "km/h" Then
                stormVelocity.Value = dataProcessor.getStormVelocity_KMH
            ElseIf units.Text = "kts" Then
                stormVelocity.Value = dataProcessor.getStormVelocity_KTS
            ElseIf units.Text = "m/s" Then
                ' Kilometres per hour to metres per second, for example 36 km/h × 1000 / 3600 = 10
                ' m/s.
                stormVelocity.Value = dataProcessor.getStormVelocity_KMH * 1000 / 60 / 60 'Convert to mps
            ElseIf units.Text = "mph" Then
                stormVelocity.Value = dataProcessor.getStormVelocity_MPH
            End If
            writePlacefile(True, False)
        Else
            ' Polling stops so the error box is not raised again on every tick.
            GetCursorLatLon.Stop()
            MsgBox("Data Processor Error: Unable to process input data was invalid." & vbNewLine & vbNewLine & "Inital parameters:" & vbNewLine & "P1=" & currPos.ToString & vbNewLine & "P2=" & prevPos.ToString & vbNewLine & "D1=" & lbl_currentTime.Text & vbNewLine & "D2=NOT REQ")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole placefile text and overwrites the file each call. The header asks the
    ''' viewer to reload every second, which lets the markers follow the cursor. currLocked False
    ''' marks the live cursor, and currLocked True with prevLocked False marks the moving second
    ''' point.
    ''' </summary>
    Private Function writePlacefile(ByVal currLocked As Boolean, ByVal prevLocked As Boolean)
        Dim placeFile As New StringBuilder
        With placeFile
            .AppendLine("")
            .AppendLine("Title: PSTC Basic Placefile - " & grlevelx.getWindowTitle)
            .AppendLine("Threshold: 999")
            .AppendLine("RefreshSeconds: 1")

            ' Puts temp marker on current cursor position
            If currLocked = False Then
                .AppendLine("")
                .AppendLine("; --- BEGIN TEMPORARY MARKER ---")
                .AppendLine("Font: 1, " & userSettings.getTextSize() & ", 1, " & userSettings.getTextFont())
                .AppendLine("IconFile: 1, 25, 25, 12, 12, " & userSettings.getProgramFolder & "MapMarker.png")
                .AppendLine("Object: " & grlevelx.getLatLon.ToString)
                .AppendLine("Text: 0, " & (userSettings.getTextSize() * -2) & ", 1, Move Me to Storm")
                .AppendLine("Icon: 0, 0, 0, 1, 1,")
                .AppendLine("End:")
                .AppendLine("; --- END TEMPORARY MARKER ---")
            Else

                ' Puts temp marker on primary (current) position
                If currLocked = True And prevLocked = False Then
                    .AppendLine("")
                    .AppendLine("; --- BEGIN TEMPORARY MARKER ---")
                    .AppendLine("Font: 1, " & userSettings.getTextSize() & ", 1, " & userSettings.getTextFont())
                    .AppendLine("IconFile: 1, 25, 25, 12, 12, " & userSettings.getProgramFolder & "MapMarker.png")
                    ' The previous label tracks the cursor after Alt+Z, so this marker follows the
                    ' mouse until Alt+X.
                    .AppendLine("Object: " & lbl_previousLatLon.Text)
                    .AppendLine("Text: 0, " & (userSettings.getTextSize() * -2) & ", 1, Move Me to 15 min ago")
                    .AppendLine("Icon: 0, 0, 0, 1, 1,")
                    .AppendLine("End:")
                    .AppendLine("; --- END TEMPORARY MARKER ---")
                End If

                ' Adds static front position line marker
                If userSettings.getStartCurrentPostion() = False Then
                    .AppendLine("")
                    .AppendLine("; --- BEGIN POSITION MARKERS ---")
                    .AppendLine("Line: " & userSettings.getLineWidth() & ", 0,")
                    .AppendLine(lbl_currentLatLon.Text)
                    .AppendLine(lbl_previousLatLon.Text)
                    .AppendLine("End:")
                    .AppendLine("; --- END POSITION MARKERS ---")
                End If

                ' Adds polygon line
                .AppendLine("")
                .AppendLine("; --- BEGIN POLYGON ---")
                .AppendLine("Font: 1, " & userSettings.getTextSize() & ", 1, " & userSettings.getTextFont())
                .AppendLine(dataProcessor.getPolygon_String())
                .AppendLine("; --- END POLYGON ---")

                ' Adds storm track
                .AppendLine("")
                .AppendLine("; --- BEGIN STORM TRACK ---")
                ' The polygon and track come from whichever dataProcessor was built last. The
                ' point offset setting is passed through to createStormTrack.
                .AppendLine(dataProcessor.createStormTrack(userSettings.getPointOffset()))
                .AppendLine("; --- END STORM TRACK ---")
            End If

        End With

        ' Append is False, so each write replaces the previous placefile contents.
        Dim writer = New StreamWriter(userSettings.getProgramFolder() & "pstc_placefile.txt", False)
        writer.WriteLine(placeFile.ToString)
        writer.Close()
    End Function
    ''' <summary>
    ''' Recomputes the displayed speed from the current processor using the same unit conversions as
    ''' proccesData, so changing units needs no new points.
    ''' </summary>
    Private Sub units_SelectedIndexChanged(sender As Object, e As EventArgs) Handles units.SelectedIndexChanged
        If units.Text = "ft/s" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_MPH * 5280 / 60 / 60 'Convert to ftps
        ElseIf units.Text = "km/h" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_KMH
        ElseIf units.Text = "kts" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_KTS
        ElseIf units.Text = "m/s" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_KMH * 1000 / 60 / 60 'Convert to mps
        ElseIf units.Text = "mph" Then
            stormVelocity.Value = dataProcessor.getStormVelocity_MPH
        End If
    End Sub
End Class
