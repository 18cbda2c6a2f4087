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
                  WaitUntil(Function() basic.lbl_currentTime.Text <> "NOT SET")
                  Assert.Equal("35.4676, -97.5164", basic.lbl_currentLatLon.Text)
                  ' 15 minutes ago the storm was about 10 km to the south-west.
                  Viewer("cursor " & viewerId & " 35.4040 -97.5944")
                  WaitUntil(Function() Placefile().Contains("Move Me to 15 min ago"))
                  Assert.InRange(basic.stormMotion.Value, 220, 230)
                  basic.units.Text = "km/h"
                  Assert.InRange(basic.stormVelocity.Value, 38, 42)
                  Dim text = Placefile()
                  Assert.Contains("; --- BEGIN POLYGON ---", text)
                  Assert.Contains("Text: 0, -30, 1, Move Me to 15 min ago", text)
                  Assert.Contains("; --- BEGIN 15-MIN POINTS ---", text)
                  Assert.Matches("Line: 2, 1,\r?\n35.4676, -97.5164", text)
                  Answer(DialogResult.No)
                  Key("alt+x")
                  WaitUntil(Function() Messages.Contains("Data Processor complete. Would you like to run a pathcast calculation?"))
                  Assert.DoesNotContain("TEMPORARY MARKER", Placefile())
                  Assert.Contains("; --- BEGIN STORM TRACK ---", Placefile())
              End Sub)
    End Sub
End Class
