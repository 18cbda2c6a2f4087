''' <summary>
''' Checks a first start with no licence file by running the whole application on the UI thread
''' while a 50 ms Windows Forms timer watches the open forms. The timer notes a visible splash
''' screen, reads the four viewer choices once on the first tick that finds the menu, and waits for
''' the splash to close before stopping itself and disposing the menu so Run returns. The test then
''' requires both forms to have shown, every choice to be disabled and the purchase message to have
''' been recorded.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_WithoutLicence_ShowsSplashThenMainMenuWithProgramChoicesDisabled()
        File.Delete(ProgramFolder & "license.xml")
        ' choicesEnabled starts True so that the last assertion fails if no tick ever reads the
        ' menu.
        Dim splashSeen As Boolean, choicesEnabled As Boolean = True, menuShown As Boolean
        RunUi(Sub()
                  Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                  AddHandler timer.Tick,
                      Sub()
                          If Application.OpenForms.OfType(Of SplashScreen).Any(Function(f) f.Visible And Not f.InvokeRequired) Then splashSeen = True
                          Dim menu = Application.OpenForms.OfType(Of MainMenu).FirstOrDefault(Function(f) f.Visible And Not f.InvokeRequired)
                          If menu Is Nothing Then Return
                          ' Only the first tick that sees the menu takes the reading, so the
                          ' choices are judged as the menu first appears and any later change to
                          ' Enabled is ignored.
                          If Not menuShown Then choicesEnabled = menu.GR2A.Enabled Or menu.GRL3.Enabled Or menu.GRL2.Enabled Or menu.GRE.Enabled
                          menuShown = True
                          If Application.OpenForms.OfType(Of SplashScreen).Any(Function(f) f.Visible And Not f.InvokeRequired) Then Return
                          ' Once the splash is gone, disposing the Main Menu ends the run without its closing,
                          ' which would end the process.
                          timer.Stop()
                          menu.Dispose()
                      End Sub
                  timer.Start()
                  Call New PSTC_for_GRL3_GR2A.My.MyApplication().Run(New String() {})
              End Sub)
        Assert.True(splashSeen)
        Assert.True(menuShown)
        Assert.False(choicesEnabled)
        Assert.Contains(Messages, Function(m) m.StartsWith("Thank you for purchasing PSTC for GRL3 + GR2A!"))
    End Sub
End Class
