''' <summary>Choosing a viewer and site, connecting, the window lister and the viewer link.</summary>
Public Class ViewerTests
    Implements IDisposable

    Public Sub New()
        Viewer("stop all")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Viewer("stop all")
    End Sub

    <Fact>
    Public Sub ChooseGR2A_ListsRunningViewer_ConnectEnablesBasicAndAdvancedAndClearsPlacefile()
        Viewer("start gr2analyst ""GR2Analyst - KTLX""")
        RunUi(Sub()
                  Dim menu = ShowMainMenu()
                  ' Choices start disabled without a licence (see StartTests), so they are enabled
                  ' before one is checked.
                  EnableChoices(menu)
                  menu.GR2A.Checked = True
                  ' Checking the viewer choice fills grWindow with that viewer's running windows;
                  ' one was started, so one is listed.
                  Assert.Equal(1, menu.grWindow.Items.Count)
                  menu.ConnectToSite.PerformClick()
                  Assert.StartsWith("Successfully connected to", Messages.Last)
                  Assert.True(menu.btn_basic.Enabled)
                  Assert.True(menu.btn_advanced.Enabled)
                  ' Connecting rewrites the placefile with a title built from the viewer's window
                  ' title.
                  Assert.Contains("Title: PSTC - GR2Analyst - KTLX", Placefile())
              End Sub)
    End Sub

    <Fact>
    Public Sub ConnectToGRLevel3_EnablesBasicOnly()
        Viewer("start grlevel3 ""GRLevel3 - KFWS""")
        RunUi(Sub()
                  Dim menu = ConnectedMainMenu(Function(m) m.GRL3)
                  Assert.True(menu.btn_basic.Enabled)
                  ' For this viewer only Basic is offered.
                  Assert.False(menu.btn_advanced.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub ChooseViewerWithNoneRunning_SaysNoActiveWindows_RetryFindsOneStartedMeanwhile()
        RunUi(Sub()
                  Dim menu = ShowMainMenu()
                  EnableChoices(menu)
                  ' The handler starts a viewer only when the no-windows message appears and then
                  ' answers Retry, so the second scan finds exactly that window.
                  OnMessage = Sub(text)
                                  If text = "No active grlevel2 windows found." Then
                                      Viewer("start grlevel2 ""GRLevel2 - KOUN""")
                                      Answer(DialogResult.Retry)
                                  End If
                              End Sub
                  menu.GRL2.Checked = True
                  Assert.Contains("No active grlevel2 windows found.", Messages)
                  Assert.Equal(1, menu.grWindow.Items.Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub TestBed_ListsViewerWindowsAndTheirChildWindowsWithClassNames()
        Dim id = Viewer("start gr2analyst ""GR2Analyst - KTLX""")
        Viewer("cursor " & id & " 35.3 -97.4")
        RunUi(Sub()
                  Dim bed = PSTC_for_GRL3_GR2A.My.MyProject.Forms.TestBed
                  bed.Show()
                  bed.TextBox1.Text = "gr2analyst"
                  bed.Button1.PerformClick()
                  Dim text = bed.RichTextBox1.Text
                  Assert.Contains("gr2analyst's process ID is " & id, text)
                  Assert.Contains("GR2Analyst - KTLX", text)
                  ' Child windows are listed with their text, then four spaces, then their class
                  ' name; the status bar carries the cursor coordinates.
                  Assert.Contains("35.3, -97.4    msctls_statusbar32", text)
                  ' A process with no titled window has no windows listed, and no other program's.
                  Viewer("start grlevel3 """"")
                  bed.TextBox1.Text = "grlevel3"
                  bed.Button1.PerformClick()
                  Assert.DoesNotContain("GR2Analyst", bed.RichTextBox1.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub Connection_ReadsCursorAndVolumeTimeAnew_NothingWhileProductTiltIsClosed()
        Dim id = Viewer("start gr2analyst ""GR2Analyst - KTLX""")
        ' The second argument picks among matching windows; with one running, index 0 connects and
        ' index 1 does not.
        Dim link As New GRX_Connection("gr2analyst", 0)
        Assert.True(link.getConnectionStatus())
        Assert.Equal("GR2Analyst - KTLX", link.getWindowTitle())
        ' Before any tilt time is set, getTime returns Nothing.
        Assert.Equal(Nothing, link.getTime())
        Viewer("cursor " & id & " 35.25 -97.5")
        Viewer("tilt " & id & " 00:00:10")
        Assert.Equal("35.25, -97.5", link.getLatLon().ToString)
        Dim time = link.getTime()
        Assert.Equal(New TimeSpan(0, 0, 10), time.TimeOfDay)
        ' Only the time of day comes from the viewer; the date must place it within the past day
        ' and not in the future.
        Assert.True(time <= DateTime.UtcNow AndAlso time > DateTime.UtcNow.AddDays(-1))
        Assert.False(New GRX_Connection("gr2analyst", 1).getConnectionStatus())
    End Sub
End Class
