''' <summary>PSTC Basic, PSTC Advanced and the pathcast, from the Main Menu's connection to a viewer stand-in.</summary>
Public Class TrackingTests
    Implements IDisposable

    Private ReadOnly viewerId As String

    Public Sub New()
        Viewer("stop all")
        InstallProgramFiles()
        viewerId = Viewer("start gr2analyst ""GR2Analyst - KTLX""")
        Viewer("cursor " & viewerId & " 35.4676 -97.5164")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Viewer("stop all")
    End Sub

    ''' <summary>
    ''' Sends a key chord to the focused window by running an external command, which is how the
    ''' program's Alt hotkeys are reached.
    ''' </summary>
    Private Sub Key(keys As String)
        Run("xdotool", "key " & keys)
    End Sub

    <Fact>
    Public Sub Basic_AltZLocks_CursorOnEarlierPositionGivesMotionAndTrack_AltXFinishes()
        RunUi(Sub()
                  ConnectedMainMenu(Function(m) m.GR2A).btn_basic.PerformClick()
                  Dim basic = PSTC_for_GRL3_GR2A.My.MyProject.Forms.PSTC_Basic
                  WaitUntil(Function() Placefile().Contains("Move Me to Storm"))
                  Assert.Contains("Object: 35.4676, -97.5164", Placefile())
                  Key("alt+z")
                  ' Alt+Z locks the current position and time, so the label leaves "NOT SET".
                  WaitUntil(Function() basic.lbl_currentTime.Text <> "NOT SET")
                  Assert.Equal("35.4676, -97.5164", basic.lbl_currentLatLon.Text)
                  ' 15 minutes ago the storm was about 10 km to the south-west.
                  Viewer("cursor " & viewerId & " 35.4040 -97.5944")
                  WaitUntil(Function() Placefile().Contains("Move Me to 15 min ago"))
                  ' The earlier fix is 0.0636° south and 0.078° west; at this latitude both come
                  ' to about 7.07 km. The bearing back to it is therefore about 225° and the
                  ' distance about 10 km, which gives 10 km in 15 minutes, or 40 km/h. That is why
                  ' the checks use the ranges 220–230 and 38–42.
                  Assert.InRange(basic.stormMotion.Value, 220, 230)
                  basic.units.Text = "km/h"
                  Assert.InRange(basic.stormVelocity.Value, 38, 42)
                  Dim text = Placefile()
                  Assert.Contains("; --- BEGIN POLYGON ---", text)
                  Assert.Contains("Text: 0, -30, 1, Move Me to 15 min ago", text)
                  Assert.Contains("; --- BEGIN 15-MIN POINTS ---", text)
                  ' ETA labels in the user's time format, every 15 minutes from the locked time.
                  Dim locked = CDate(basic.lbl_currentTime.Text)
                  ' Labels at +15 and +60 minutes bracket the ETA points, formatted as HHmm from
                  ' the locked time.
                  Assert.Contains("Text: 25, -30, 1, " & locked.AddMinutes(15).ToString("HHmm") & ", Estimated Position @ ", text)
                  Assert.Contains("Text: 25, -30, 1, " & locked.AddMinutes(60).ToString("HHmm") & ", Estimated Position @ ", text)
                  ' The pattern accepts CRLF or LF, and the track line's first vertex must be the
                  ' locked position.
                  Assert.Matches("Line: 2, 1,\r?\n35.4676, -97.5164", text)
                  ' The reply is queued before Alt+X so that the question raised on finishing is
                  ' answered Yes without blocking the test.
                  Answer(DialogResult.Yes)
                  Key("alt+x")
                  WaitUntil(Function() Messages.Contains("Data Processor complete. Would you like to run a pathcast calculation?"))
                  Assert.DoesNotContain("TEMPORARY MARKER", Placefile())
                  Assert.Contains("; --- BEGIN STORM TRACK ---", Placefile())
                  ' Yes starts the pathcast on the same motion.
                  Dim pathcast = PSTC_for_GRL3_GR2A.My.MyProject.Forms.CreatePathcast
                  ' The first pathcast row must start with the locked time plus 90 seconds as
                  ' HHmm, then two spaces and the place name; this wait gets a larger limit of 60.
                  WaitUntil(Function() pathcast.TextBox1.Text.StartsWith(locked.AddSeconds(90).ToString("HHmm") & "  Oklahoma City"), 60)
              End Sub)
    End Sub
    <Fact>
    Public Sub Advanced_WaitsForVolumeTime_TwoTimedFixesGiveMotion_ButtonsToggleSections_AltNumpadMovesVertex()
        Dim volume = DateTime.UtcNow.AddMinutes(-5)
        RunUi(Sub()
                  Dim menu = ConnectedMainMenu(Function(m) m.GR2A)
                  OnMessage = Sub(text)
                                  If text.StartsWith("Please open the Product/Tilt Window") Then Viewer("tilt " & viewerId & " " & volume.ToString("HH:mm:ss"))
                              End Sub
                  menu.btn_advanced.PerformClick()
                  Dim advanced = PSTC_for_GRL3_GR2A.My.MyProject.Forms.PSTC_Advanced
                  Assert.Contains(Messages, Function(m) m.StartsWith("Please open the Product/Tilt Window"))
                  WaitUntil(Function() Placefile().Contains("Move Me to Storm"))
                  ' A vertex key pressed before there is a motion changes nothing.
                  Key("alt+KP_2")
                  Pump(500)
                  Key("alt+z")
                  ' The motion group is enabled only after the lock.
                  WaitUntil(Function() advanced.group_SMV.Enabled)
                  ' The locked time comes from the volume time, compared to the second.
                  Assert.Equal(volume.ToString("HH:mm:ss"), CDate(advanced.lbl_currentTime.Text).ToString("HH:mm:ss"))
                  ' The earlier volume, 15 minutes before, with the storm about 10 km to the south-west.
                  Viewer("tilt " & viewerId & " " & volume.AddMinutes(-15).ToString("HH:mm:ss"))
                  Viewer("cursor " & viewerId & " 35.4040 -97.5944")
                  WaitUntil(Function() Placefile().Contains("Move Me to Previous Position"))
                  Key("alt+x")
                  ' Alt+X takes the second fix; it is finished when Pathcast is enabled and the
                  ' cursor button is disabled.
                  WaitUntil(Function() advanced.btn_Pathcast.Enabled And Not advanced.GetCursorLatLon.Enabled)
                  Assert.InRange(advanced.stormMotion.Value, 220, 230)
                  advanced.units.Text = "km/h"
                  Assert.InRange(advanced.stormVelocity.Value, 38, 42)
                  ' In Advanced mode the polygon and the 15-minute points are drawn only after
                  ' their buttons are pressed.
                  Assert.DoesNotContain("BEGIN POLYGON", Placefile())
                  advanced.btn_Polygon.PerformClick()
                  advanced.btn_StormTrack.PerformClick()
                  Assert.Contains("; --- BEGIN POLYGON ---", Placefile())
                  Assert.Contains("; --- BEGIN 15-MIN POINTS ---", Placefile())
                  Viewer("cursor " & viewerId & " 35.6 -97.3")
                  ' Alt+Numpad1 moves vertex 1 to the cursor, labelled "1" at that spot.
                  Key("alt+KP_1")
                  WaitUntil(Function() Placefile().Contains("Text: 35.6, -97.3, 1, 1"))
                  ' A second click turns the track section off, while the moved vertex label
                  ' stays.
                  advanced.btn_StormTrack.PerformClick()
                  Assert.DoesNotContain("BEGIN STORM TRACK", Placefile())
                  Assert.Contains("Text: 35.6, -97.3, 1, 1", Placefile())
                  Assert.DoesNotContain("Text: 35.4676, -97.5164, 1, 2", Placefile())
                  advanced.typeLine.Checked = True
                  ' A line type sets extent 50 and fanout 45; a single type resets both to 15.
                  Assert.Equal({50D, 45D}, {advanced.extent.Value, advanced.fanout.Value})
                  advanced.typeSingle.Checked = True
                  Assert.Equal({15D, 15D}, {advanced.extent.Value, advanced.fanout.Value})
              End Sub)
    End Sub
End Class
