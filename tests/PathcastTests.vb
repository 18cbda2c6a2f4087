''' <summary>Create Pathcast: the towns in the polygon along the storm's path, with their ETAs.</summary>
Public Class PathcastTests
    ''' <summary>
    ''' A fixed observation time for every processor, so the expected ETAs, such as 2101, come out
    ''' the same whatever the clock reads.
    ''' </summary>
    Private Shared ReadOnly locked As New DateTime(2026, 5, 20, 21, 0, 0)

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts from freshly copied default
    ''' program files with the location database cache removed.
    ''' </summary>
    Public Sub New()
        InstallProgramFiles()
    End Sub

    ''' <summary>A storm at lat/lon moving north-east at 40 km/h, as PSTC Basic's processor gives it.</summary>
    Private Shared Function Processor(lat As Double, lon As Double) As StormDataProcessor
        ' The earlier fix lies south-west of the current one, which gives the north-east motion
        ' the summary describes.
        Return New StormDataProcessor(True, New GeographicCoordinate(lat, lon), New GeographicCoordinate(lat - 0.0636, lon - 0.078), locked)
    End Function

    ''' <summary>
    ''' Uses the form's default instance, which Harness disposes after each RunUi body, so each test
    ''' gets a new one; btn_Start being enabled again marks the end of a run.
    ''' </summary>
    Private Shared Function StartPathcast(dataProcessor As StormDataProcessor) As CreatePathcast
        Dim pathcast = PSTC_for_GRL3_GR2A.My.MyProject.Forms.CreatePathcast
        pathcast.dataProcessor = dataProcessor
        pathcast.Show()
        pathcast.btn_Start.PerformClick()
        Return pathcast
    End Function

    <Fact>
    Public Sub Pathcast_ListsTownsAlongThePathWithEtasInTheUsersFormatColoursAndFont()
        RunUi(Sub()
                  ' The Main Menu is shown first, as at program start, before any other form is
                  ' used.
                  ShowMainMenu()
                  Dim pathcast = StartPathcast(Processor(35.4676, -97.5164))
                  ' The search over the location database can take time, hence the 60-second
                  ' limit.
                  WaitUntil(Function() pathcast.btn_Start.Enabled, 60)
                  Dim lines = pathcast.TextBox1.Lines
                  ' Each line is the ETA, two spaces, then the town. Luther lies ahead on the
                  ' north-east path, and Norman lies south of Oklahoma City and must be left out.
                  Assert.Equal("2101  Oklahoma City", lines(0))
                  Assert.Contains(lines, Function(l) l.EndsWith("  Luther"))
                  Assert.DoesNotContain(lines, Function(l) l.EndsWith("  Norman"))
                  ' Black text on white at 15 pt are the values in the installed default settings.
                  Assert.Equal(Drawing.Color.FromArgb(0, 0, 0), pathcast.TextBox1.ForeColor)
                  Assert.Equal(Drawing.Color.FromArgb(255, 255, 255), pathcast.TextBox1.BackColor)
                  Assert.Equal(15.0F, pathcast.TextBox1.Font.Size)
              End Sub)
    End Sub

    <Fact>
    Public Sub Pathcast_GroupsByTime_SaysWhenTheBoxIsEmpty_AndWhenCancelled()
        Dim config = ProgramFolder & "configuration.xml"
        ' Turns grouping on in the installed configuration before the program reads it; the
        ' constructor reinstalls the defaults, so later tests are unaffected.
        File.WriteAllText(config, File.ReadAllText(config).Replace("<groupPathcastByTime>False<", "<groupPathcastByTime>True<"))
        RunUi(Sub()
                  ShowMainMenu()
                  Dim pathcast = StartPathcast(Processor(35.4676, -97.5164))
                  WaitUntil(Function() pathcast.btn_Start.Enabled, 60)
                  ' With grouping on, a blank line follows each time group.
                  Assert.Equal({"2101  Oklahoma City", ""}, pathcast.TextBox1.Lines.Take(2))

                  ' A storm far from every town in the database leaves the polygon empty.
                  pathcast.dataProcessor = Processor(30.0, -90.0)
                  pathcast.btn_Start.PerformClick()
                  WaitUntil(Function() pathcast.btn_Start.Enabled, 60)
                  Assert.Equal("No locations in the box. Please try again.", Messages.Last)

                  ' Cancel is clicked straight after Start, before the run can finish, so the
                  ' cancel message must appear.
                  pathcast.btn_Start.PerformClick()
                  pathcast.btn_Cancel.PerformClick()
                  WaitUntil(Function() Messages.Contains("Pathcast calculation cancelled"), 60)
              End Sub)
    End Sub

    <Fact>
    Public Sub PointSweep_EtasCountFromTheStartOfTheRun()
        RunUi(Sub()
                  ShowMainMenu()
                  Dim tracker As New StormTrackingData.StormTracker
                  tracker.Start(New StormTrackingData.LatLon(35.4676, -97.5164), 10, 45, 25, 60)
                  WaitUntil(Function() tracker.Results IsNot Nothing, 60)
                  ' The ETA's date must be today's local date.
                  Assert.Equal(DateTime.Now.Date, tracker.Results(0).ETA.Date)
              End Sub)
    End Sub

    <Fact>
    Public Sub Rules_DistancesPastAQuarterOfTheGlobe_PolygonsKeepTheirOwnVertices_DatabaseReadInAnyCulture()
        RunUi(Sub()
                  ShowMainMenu()
                  ' A third of the way round the equator: 120 degrees of 111.12 km, 8286 miles.
                  Assert.InRange(Utilities.GetArcLengthDistance(0, 0, 0, 120), 8280, 8290)
                  ' The same check on the StormTrack copy of the distance function; both must hold
                  ' past 90 degrees of arc.
                  Assert.InRange(StormTrack.Utilities.GetArcLengthDistance(0, 0, 0, 120), 8280, 8290)

                  ' Both polygons are built through the shared AddVertex, and warning must end
                  ' with exactly its own three vertices, with none taken from band.
                  Dim warning As New StormTrackingData.LatLonPolygon(New StormTrackingData.LatLon(35, -98))
                  StormTrackingData.LatLonPolygon.AddVertex(warning, 35, -97)
                  StormTrackingData.LatLonPolygon.AddVertex(warning, 36, -97)
                  Dim band As New StormTrackingData.LatLonPolygon(New StormTrackingData.LatLon(40, -90))
                  StormTrackingData.LatLonPolygon.AddVertex(band, 40, -89)
                  Assert.Equal(3, warning.Polygon.Length)
                  Assert.True(StormTrackingData.LatLonPolygon.PointIsInPolygon(warning, 35.2, -97.2))

                  Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                  ' German formatting uses a comma as the decimal separator, and the database must
                  ' still read correctly. The Finally block restores the culture because every
                  ' RunUi body runs on the same thread.
                  Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                  Try
                      Dim found = StormTrackingData.USLocations.GetLocationsWithinStatedDistance(New StormTrackingData.LatLon(35.4676, -97.5164), 1)
                      Assert.Equal("Oklahoma City", found.Single().CityName)
                  Finally
                      Threading.Thread.CurrentThread.CurrentCulture = culture
                  End Try
              End Sub)
    End Sub
End Class
