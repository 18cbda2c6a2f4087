''' <summary>The Main Menu's items, the Configuration screen, the required files, the licence and the location database editor.</summary>
Public Class SettingsTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts from the default program
    ''' files.
    ''' </summary>
    Public Sub New()
        InstallProgramFiles()
    End Sub

    ''' <summary>The Configuration screen, opened from the Main Menu on the given tab.</summary>
    Private Shared Function OpenSettings(tab As Func(Of Settings, TabPage)) As Settings
        ' The Configuration screen is opened through the Main Menu's button, as a user would open
        ' it, and the tab is selected before the screen is returned.
        ShowMainMenu().btn_settings.PerformClick()
        Dim settings = PSTC_for_GRL3_GR2A.My.MyProject.Forms.Settings
        settings.SettingsTabs.SelectedTab = tab(settings)
        Return settings
    End Function

    <Fact>
    Public Sub MainMenuItems_ClearPlacefile_PlacefileToAdd_About()
        RunUi(Sub()
                  Dim menu = ShowMainMenu()
                  ' The placefile is filled with other text first, to prove that clearing rewrites
                  ' it.
                  File.WriteAllText(ProgramFolder & "pstc_placefile.txt", "old")
                  menu.ClearPlacefileToolStripMenuItem.PerformClick()
                  ' A cleared placefile is only a disconnected header. Carriage returns are
                  ' removed so that either line ending passes.
                  Assert.Equal(vbLf & "Title: PSTC - DISCONNECTED" & vbLf & "Threshold: 999" & vbLf & "RefreshSeconds: 1" & vbLf & vbLf, Placefile().Replace(vbCr, ""))
                  menu.PlacefilesToAddToolStripMenuItem.PerformClick()
                  ' The full path of the placefile goes to the clipboard, and a message says so.
                  Assert.Equal(ProgramFolder & "pstc_placefile.txt", Clipboard.GetText())
                  Assert.EndsWith("pstc_placefile.txt copied to clipboard. Please paste (Ctrl+V) this file path into your GRX placefile manager.", Messages.Last)
                  menu.AboutToolStripMenuItem.PerformClick()
                  Assert.StartsWith("Polygon and Storm Track Creator for GRL3 + GR2A" & vbCrLf & "Version 3.1.2", Messages.Last)
              End Sub)
    End Sub

    <Fact>
    Public Sub Settings_LoadsConfiguration_SaveRewritesIt_AndTheMainMenuRereadsIt()
        RunUi(Sub()
                  Dim settings = OpenSettings(Function(s) s.StormTrackConfiguration)
                  ' The installed files hold no licence, so the user shows as UNREGISTERED.
                  Assert.Equal("UNREGISTERED", settings.lbl_user.Text)
                  ' With no time zone selected nothing is saved, and the file stays as it was.
                  settings.TimeZone.SelectedIndex = -1
                  settings.SaveSettings1.PerformClick()
                  Assert.StartsWith("Unable to produce user settings.", Messages.Last)
                  Assert.Contains("<timeZone>Zulu Time (UTC)</timeZone>", File.ReadAllText(ProgramFolder & "configuration.xml"))
                  ' Defaults: the preview shows the current local time in HHmm format, followed by
                  ' a sample town.
                  Assert.Equal("HHmm", settings.TimeFormat.Text)
                  Assert.Equal(DateTime.Now.ToString("HHmm") & "  Atlanta", settings.pathcastPreview.Text)
                  ' Central with DST checked must be saved as a UTC offset of -5.
                  settings.TimeZone.SelectedItem = "Central (UTC-06)"
                  settings.DST.Checked = True
                  settings.TimeFormat.Text = "HH:mm"
                  settings.R.Value = 200
                  settings.pointOffset.Value = 10
                  settings.SaveSettings1.PerformClick()
                  Assert.Equal("Settings Updated.", Messages.Last)
                  ' After saving, the Main Menu's settings must hold the new values. The red value
                  ' of 200 appears with green and blue left at 255.
                  Dim user = PSTC_for_GRL3_GR2A.My.MyProject.Forms.MainMenu.userSettings
                  Assert.Equal(-5, user.getUTCOffset())
                  Assert.Equal("HH:mm", user.getTimeFormat())
                  Assert.Equal("200 255 255", user.getLineColor())
                  Assert.Equal(10, user.getPointOffset())
                  Assert.Contains("<timeZone>Central (UTC-06)</timeZone>", File.ReadAllText(ProgramFolder & "configuration.xml"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Settings_TimeZoneAndDstSetTheOffset_BadFormatSaysInvalid_LinkRestoresTheFormat()
        RunUi(Sub()
                  Dim settings = OpenSettings(Function(s) s.StormTrackConfiguration)
                  ' The offset label changes as soon as a zone is chosen. DST adds one hour, and
                  ' Zulu gives 0 even with DST still checked.
                  settings.TimeZone.SelectedItem = "Pacific (UTC-08)"
                  Assert.Equal("-8", settings.utcOffset.Text)
                  settings.DST.Checked = True
                  Assert.Equal("-7", settings.utcOffset.Text)
                  settings.TimeZone.SelectedItem = "Zulu Time (UTC)"
                  Assert.Equal("0", settings.utcOffset.Text)
                  ' A lone "%" is not a valid custom DateTime format in .NET, so the preview
                  ' reports that the format is invalid.
                  settings.TimeFormat.Text = "%"
                  Assert.Equal("invalid format", settings.CurrentFormat.Text)
                  settings.pathcastOutputFormat.Text = "{1}"
                  ' The handler is private and is called through reflection with null arguments;
                  ' it puts back the default pathcast format.
                  settings.GetType.GetMethod("LinkLabel1_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(settings, {Nothing, Nothing})
                  Assert.Equal("{0} {1}", settings.pathcastOutputFormat.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub RequiredFiles_DownloadFetchesTheCheckedFilesFromTheProgramServer()
        ' The five required files are deleted first, so the download has to fetch every one of
        ' them.
        For Each name In {"configuration.xml", "pstc_location_database.xml", "pstc_location_database.csv", "pstc_placefile.txt", "MapMarker.png"}
            File.Delete(ProgramFolder & name)
        Next
        RunUi(Sub()
                  Dim settings = OpenSettings(Function(s) s.Files)
                  ' The time format is changed first, to check that downloading reloads the
                  ' settings and brings back HHmm.
                  settings.TimeFormat.Text = "mm"
                  settings.StartDownload.PerformClick()
                  Assert.Equal("Download Complete", settings.Label2.Text)
                  ' The progress bar moves one step per file, five in all.
                  Assert.Equal(5, settings.ProgressBar1.Value)
                  Assert.Equal("HHmm", settings.TimeFormat.Text)
              End Sub)
        For Each shipped In Directory.GetFiles(Path.Combine(RepositoryFolder, "src", "program_files"))
            ' Each downloaded file must match its shipped copy byte for byte.
            Assert.Equal(File.ReadAllBytes(shipped), File.ReadAllBytes(ProgramFolder & Path.GetFileName(shipped)))
        Next
    End Sub

    <Fact>
    Public Sub Licence_ValidationIsRefused_DeleteShowsUnregistered()
        RunUi(Sub()
                  Dim settings = OpenSettings(Function(s) s.SoftwareLicense)
                  Dim activateEnabled As Boolean = True
                  ' The activation dialog is handled from a timer because the assertions that
                  ' follow need the Activate click to return only after the dialog has closed. The
                  ' timer's ticks keep arriving while that click is still running.
                  Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                  AddHandler timer.Tick,
                      Sub()
                          Dim dialog = Application.OpenForms.OfType(Of ProductActivation).FirstOrDefault(Function(f) f.Visible)
                          If dialog Is Nothing Then Return
                          timer.Stop()
                          ' Validate is clicked first with empty fields and then with a key that
                          ' is refused. Both attempts give the same message, so it appears twice.
                          dialog.validate.PerformClick()
                          dialog.email.Text = "storm@example.com"
                          dialog.key.Text = "ABCD-EFGH"
                          dialog.validate.PerformClick()
                          ' Read before the dialog is closed: Activate must stay disabled after a
                          ' refused validation.
                          activateEnabled = dialog.activate.Enabled
                          dialog.Close()
                      End Sub
                  timer.Start()
                  settings.Activate.PerformClick()
                  Assert.Equal(2, Messages.Where(Function(m) m = "Please enter a valid email and product key.").Count)
                  Assert.False(activateEnabled)
                  ' A name is set first, so the test can see that Delete resets the label.
                  settings.lbl_user.Text = "Storm Chaser"
                  settings.Delete.PerformClick()
                  Assert.Equal("UNREGISTERED", settings.lbl_user.Text)
              End Sub)
        ' Delete must also leave no licence file behind.
        Assert.False(File.Exists(ProgramFolder & "license.xml"))
    End Sub

    <Fact>
    Public Sub DatabaseEditor_LoadsTheCsv_AddsALocation_SaveAndExitWritesTheXmlDatabase()
        ' A cache file is left in the folder, and Save and Exit must remove it.
        File.WriteAllText(ProgramFolder & "pstc_location_database.bin", "cache")
        RunUi(Sub()
                  OpenSettings(Function(s) s.PathcastConfiguration).DatabaseEditor.PerformClick()
                  Dim editor = PSTC_for_GRL3_GR2A.My.MyProject.Forms.PathcastDatabase
                  ' The installed CSV holds 40 locations.
                  Assert.Equal("Database successfully loaded. 40 records found.", Messages.Last)
                  editor.newLat.Value = 35.9
                  editor.newLon.Value = -97.6
                  ' The ampersand checks that the name survives being written to the XML database.
                  editor.newLocation.Text = "Cashion & Kingfisher"
                  editor.AddLocation.PerformClick()
                  Assert.Equal("Total Records: 41", editor.numOfRecords.Text)
                  editor.SaveAndExitToolStripMenuItem.PerformClick()
                  Assert.Equal("Database successfully updated.", Messages.Last)
              End Sub)
        Assert.False(File.Exists(ProgramFolder & "pstc_location_database.bin"))
        ' Outside the UI run, the lookup must find the added location, so the saved XML database
        ' is what gets read.
        Dim found = StormTrackingData.USLocations.GetLocationsWithinStatedDistance(New StormTrackingData.LatLon(35.9, -97.6), 1)
        Assert.Equal("Cashion & Kingfisher", found.Single().CityName)
        ' The editor opens again with the location added.
        RunUi(Sub()
                  ' Reloading the editor must show the 41st record.
                  OpenSettings(Function(s) s.PathcastConfiguration).DatabaseEditor.PerformClick()
                  Assert.Equal("Database successfully loaded. 41 records found.", Messages.Last)
              End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseEditor_LoadCustom_YesReplaces_NoMerges_CancelKeeps_BadFileSaysWhatIsExpected()
        Dim custom = Path.Combine(Path.GetTempPath(), "custom_towns.csv")
        ' Two valid rows. The bad file has one row with a single field and another with five.
        File.WriteAllText(custom, "35.9,-97.6,Cashion" & vbLf & "36.0,-97.7,Crescent" & vbLf)
        Dim bad = Path.Combine(Path.GetTempPath(), "bad_towns.csv")
        File.WriteAllText(bad, "Cashion" & vbLf & "36.0,-97.7,Crescent,Oklahoma,73028" & vbLf)
        RunUi(Sub()
                  OpenSettings(Function(s) s.PathcastConfiguration).DatabaseEditor.PerformClick()
                  Dim editor = PSTC_for_GRL3_GR2A.My.MyProject.Forms.PathcastDatabase
                  ' Queues the file name for the open dialog and the answer for the question that
                  ' follows. It returns the row count minus the grid's blank new-row line.
                  Dim loadCustom = Function(file As String, response As DialogResult) As Integer
                                       FileToOpen = file
                                       Answer(response)
                                       editor.LoadCustomToolStripMenuItem.PerformClick()
                                       Return editor.DataGridView1.Rows.Count - 1
                                   End Function
                  ' No merges the two custom rows with the 40 installed ones, giving 42.
                  Assert.Equal(42, loadCustom(custom, DialogResult.No))
                  ' Cancel leaves the 42 rows from the merge unchanged.
                  Assert.Equal(42, loadCustom(custom, DialogResult.Cancel))
                  ' Yes replaces all the rows with the two custom ones.
                  Assert.Equal(2, loadCustom(custom, DialogResult.Yes))
                  loadCustom(bad, DialogResult.Yes)
                  Assert.Equal("Error loading database file. Expected: Latitude, Longitude, City", Messages.Last)
              End Sub)
    End Sub
End Class
