Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Public Class MainMenu
    ''' <summary>
    ''' Supplies the program folder that locates license.xml and the placefile. Its saved settings
    ''' are loaded by getUserSettings at the end of MainMenu_Load.
    ''' </summary>
    Public userSettings As New UserSettings()
    ''' <summary>
    ''' Holds the process name that getGRXwindows searches for and that is passed to GRX_Connection.
    ''' ProgramSelectionChanged overwrites it whenever a radio button changes.
    ''' </summary>
    Dim program As String = "gr2analyst"
    ''' <summary>
    ''' Zero-based position of the chosen window within grWindow's item list. GetActiveSite sets it,
    ''' and it is passed to GRX_Connection to pick among several running instances.
    ''' </summary>
    Dim siteNum As Integer
    ''' <summary>
    ''' Built from the field defaults ("gr2analyst", 0) when the form is created.
    ''' ConnectToSite_Click replaces it, and the Basic and Advanced buttons hand whichever instance
    ''' is current to their forms.
    ''' </summary>
    Dim grxConnection As New GRX_Connection(program, siteNum)

    Private Sub MainMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing license.xml disables all four program choices. When the server cannot be
        ' reached, the file only has to exist and its contents are not checked.
        Dim license_exists As Boolean = My.Computer.FileSystem.FileExists(userSettings.getProgramFolder & "license.xml")
        If license_exists Then
            Dim server_connection_status As Boolean = ServerConnectionStatus()
            If Not server_connection_status Then '// CONNECTION TO SERVER NOT FOUND
                GR2A.Enabled = True
                GRL3.Enabled = True
                GRL2.Enabled = True
                GRE.Enabled = True
            Else '// CONNECTION TO SERVER FOUND
                Dim Email As String
                Dim ProductKey As String
                Dim reader As System.Xml.XmlTextReader
                reader = New System.Xml.XmlTextReader(userSettings.getProgramFolder & "license.xml")
                ' Setting the resolver to Nothing stops the reader from fetching external DTDs or
                ' entities named in the license file.
                reader.XmlResolver = Nothing
                Do While (reader.Read())
                    Select Case reader.NodeType
                        Case System.Xml.XmlNodeType.Element
                            ' ReadInnerXml moves the reader past the element, so the loop
                            ' continues after it. If an element is absent, its variable stays
                            ' Nothing and is passed to ProductValidator that way.
                            If reader.Name = "EmailAddress" Then Email = reader.ReadInnerXml().ToString
                            If reader.Name = "ProductKey" Then ProductKey = reader.ReadInnerXml().ToString
                    End Select
                Loop
                reader.Close()

                Dim Validator As New ProductValidator("pstc", Email, ProductKey)
                ' Only a granted validation enables the program choices. Otherwise they stay
                ' disabled and the user is sent to Configuration.
                If Validator.accessGranted Then
                    GR2A.Enabled = True
                    GRL3.Enabled = True
                    GRL2.Enabled = True
                    GRE.Enabled = True
                Else
                    GR2A.Enabled = False
                    GRL3.Enabled = False
                    GRL2.Enabled = False
                    GRE.Enabled = False
                    MsgBox("No valid license found or license key deactivated. Please click the Configuration button on the main screen and enter your credentials to activate your license.")
                End If
            End If
        Else
            GR2A.Enabled = False
            GRL3.Enabled = False
            GRL2.Enabled = False
            GRE.Enabled = False
            MsgBox("Thank you for purchasing PSTC for GRL3 + GR2A! Please click Configuration button on the main screen and enter your credentials to activate your license. Also be sure to download the default files under the required files tab.")
        End If
        ' Runs after every license branch, so settings load whether or not access was granted.
        userSettings.getUserSettings()
    End Sub

    Private Sub MainMenu_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Emptying the window text first makes ClearPlacefile write the DISCONNECTED title. End
        ' then stops the whole process, including any open tool forms.
        grWindow.Text = ""
        ClearPlacefile()
        End
    End Sub

    Function ServerConnectionStatus() As Boolean
        Try
            ' True only when the host replies. Exceptions such as an unresolvable name or no
            ' network are turned into False by the Catch.
            Return My.Computer.Network.Ping("www.storm-tools.example")
        Catch
            Return False
        End Try
    End Function

    Private Sub btn_basic_Click(sender As Object, e As EventArgs) Handles btn_basic.Click
        PSTC_Basic.Text = "PSTC Basic - " & grWindow.Text
        ' Each tool form receives the current connection object. After a reconnect, a form must be
        ' shown again to get the new one.
        PSTC_Basic.grlevelx = grxConnection
        PSTC_Basic.Show()
    End Sub

    Private Sub btn_advanced_Click(sender As Object, e As EventArgs) Handles btn_advanced.Click
        PSTC_Advanced.Text = "PSTC Advanced - " & grWindow.Text
        PSTC_Advanced.grlevelx = grxConnection
        PSTC_Advanced.Show()
    End Sub

    Private Sub btn_settings_Click(sender As Object, e As EventArgs) Handles btn_settings.Click
        Settings.Show()
    End Sub

    Private Function getGRXwindows() As String
        ' Rebuilds the list from the main window titles of every process named by program. The
        ' order follows GetProcessesByName, and that order is what siteNum indexes.
        grWindow.Items.Clear()

        Dim processes As Process() = Process.GetProcessesByName(program)

        Dim grxProcess As Process

        For Each grxProcess In processes
            grWindow.Items.Add(grxProcess.MainWindowTitle.ToString())
        Next
    End Function

    Private Sub GetActiveSite(site As String)
        Dim indexCount As Integer = -1
        ' The loop reuses site as its variable, so only grWindow.SelectedItem decides the result.
        ' With items A, B, C and B selected, siteNum becomes 1. If titles repeat, the last match
        ' wins.
        For Each site In grWindow.Items
            indexCount += 1
            If site = grWindow.SelectedItem.ToString Then siteNum = indexCount
        Next
    End Sub

    Private Sub ProgramSelectionChanged(sender As Object, e As EventArgs) Handles GRE.CheckedChanged, GRL2.CheckedChanged, GR2A.CheckedChanged, GRL3.CheckedChanged
        ' Any radio change enables the window list and connect controls, maps the checked button
        ' to a process name and rescans.
        grWindow.Enabled = True
        Refresh.Enabled = True
        ConnectToSite.Enabled = True

        If GR2A.Checked = True Then
            program = "gr2analyst"
        ElseIf GRL3.Checked = True Then
            program = "grlevel3"
        ElseIf GRL2.Checked = True Then
            program = "grlevel2"
        ElseIf GRE.Checked = True Then
            program = "grearth"
        End If

        getGRXwindows()

        Try
            ' Items(0) throws when no matching windows were found, and that exception is how an
            ' empty list is detected. Retry rescans once; Cancel or a second failure ends the
            ' application.
            grWindow.SelectedItem = grWindow.Items(0)
        Catch ex As Exception
            Dim ShowMessage = MsgBox("No active " & program & " windows found.", MsgBoxStyle.RetryCancel)

            Select Case ShowMessage
                Case vbRetry
                    Try
                        getGRXwindows()
                        grWindow.SelectedItem = grWindow.Items(0)
                    Catch eas As Exception
                        MessageBox.Show("No active " & program & " windows found. Please try again later.")
                        End
                    End Try
                Case vbCancel
                    End
                Case Else
                    MessageBox.Show("Invalid Response")
            End Select
        End Try

    End Sub

    Private Sub ConnectToSite_Click(sender As Object, e As EventArgs) Handles ConnectToSite.Click
        ' SelectedIndex is -1 when nothing is chosen, which leads to the invalid-radar message.
        If grWindow.SelectedIndex >= 0 Then
            GetActiveSite(grWindow.Items.ToString)

            grxConnection = New GRX_Connection(program, siteNum)
            Dim success As Boolean = grxConnection.getConnectionStatus

            ' With GRL3 or GRE selected, the success path runs whatever getConnectionStatus
            ' returns.
            If success Or GRL3.Checked Or GRE.Checked Then
                MsgBox("Successfully connected to " & grWindow.SelectedItem.ToString)
                Text = "PSTC - " & grWindow.SelectedItem.ToString
                ' GRL3 and GRE connections unlock only the Basic tool, while GR2A and GRL2 unlock
                ' both tools. Buttons enabled earlier are not disabled here.
                If grxConnection.isGRL3 Or grxConnection.isGRE Then
                    btn_basic.Enabled = True
                ElseIf grxConnection.isGR2A Or grxConnection.isGRL2 Then
                    btn_advanced.Enabled = True
                    btn_basic.Enabled = True
                End If

                ' Rewrites the placefile header with the newly connected window's title.
                ClearPlacefile()
            Else
                MsgBox("Connection to " & grWindow.SelectedItem.ToString & " was unsuccessfully. Please make a new selection and try again.")
            End If
        Else
            MsgBox("Invalid radar selected. Please make a new selection and try again.")
        End If
    End Sub

    Private Sub Refresh_Click(sender As Object, e As EventArgs) Handles Refresh.Click
        getGRXwindows()
    End Sub

    Private Function ClearPlacefile()
        Try
            ' Truncates the file first, so the header below replaces any earlier placefile
            ' contents instead of adding to them.
            My.Computer.FileSystem.WriteAllText(userSettings.getProgramFolder & "pstc_placefile.txt", "", False)
            ' Five slots, but index 4 is never assigned. The written header is therefore: blank
            ' line, Title, Threshold 999, RefreshSeconds 1, then an empty line.
            Dim appendText(4) As String
            appendText(0) = ""
            If grWindow.Text.Length = 0 Then
                appendText(1) = "Title: PSTC - DISCONNECTED"
            Else
                appendText(1) = "Title: PSTC - " & grxConnection.getWindowTitle
            End If
            appendText(2) = "Threshold: 999"
            appendText(3) = "RefreshSeconds: 1"

            Dim objWriter As New System.IO.StreamWriter(userSettings.getProgramFolder & "pstc_placefile.txt", True)
            Dim i As Integer
            For i = 0 To 4
                objWriter.WriteLine(appendText(i))
            Next i

            objWriter.Close()
        Catch ex As Exception
            ' Any file error is shown in a message box instead of propagating, so callers such as
            ' the closing handler always continue.
            MsgBox("ERROR: Unable to clear " & userSettings.getProgramFolder & "pstc_placefile.txt")
        End Try
    End Function

    Private Sub ClearPlacefileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearPlacefileToolStripMenuItem.Click
        ClearPlacefile()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox("Polygon and Storm Track Creator for GRL3 + GR2A" & vbNewLine & "Version 3.1.2 - May 2021" & vbNewLine & vbNewLine & "Developed by Jordan Avery / Storm Tools Studio" & vbNewLine & "www.storm-tools.example" & vbNewLine & vbNewLine & "Special thanks to Pat Morgan")
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Process.Start("https://support.storm-tools.example/support/solutions/14000068979")
    End Sub

    Private Sub PlacefilesToAddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlacefilesToAddToolStripMenuItem.Click
        ' Copies the full placefile path so the user can paste it into the radar program's
        ' placefile manager.
        Clipboard.SetText(userSettings.getProgramFolder & "pstc_placefile.txt")
        MsgBox(userSettings.getProgramFolder & "pstc_placefile.txt copied to clipboard. Please paste (Ctrl+V) this file path into your GRX placefile manager.")
    End Sub
End Class
