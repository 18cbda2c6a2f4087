' Holds the settings form: it shows the license holder, loads and saves configuration.xml in the
' program folder, and downloads data files from the program server. On load, Settings_Load reads
' license.xml, fills both font lists, then getUserSettings copies each saved element into its
' control. SaveSettings_Click writes every control back into configuration.xml, and the reader and
' writer use the same element names and the same "True" and "R G B" text forms. The change
' handlers keep the colour swatches, the offset and the Label22 pathcast sample in step with the
' controls while the user edits. MainMenu is hidden while this form is open.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class Settings
    ''' <summary>
    ''' The user's Documents folder, which the program folder is built under.
    ''' </summary>
    Dim MyDocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' Ends with a path separator, so file names are joined to it with &amp; and no extra
    ''' separator.
    ''' </summary>
    Dim ProgramFolder As String = Path.Combine(MyDocuments, "Northwind Addons\PSTC for GRL3 + GR2A\")
    ''' <summary>
    ''' Base address for the downloads; it ends in a slash, so a file name is appended directly with
    ''' &amp;.
    ''' </summary>
    Dim ProgramServer As String = "https://northwind-addons.example/data/pstc/program_files/"
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim reader As XmlReader
        ' Without license.xml the two labels keep whatever text they already have.
        If My.Computer.FileSystem.FileExists(ProgramFolder & "license.xml") Then
            reader = New XmlTextReader(ProgramFolder & "license.xml")
            ' Scans every node and matches elements by name alone, so a Name or AccountType
            ' element at any depth fills the label, and a later duplicate overwrites an earlier
            ' one.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If reader.Name = "Name" Then
                            ' ReadInnerXml returns the element's content and moves the reader past
                            ' the element.
                            lbl_user.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "AccountType" Then
                            lbl_type.Text = reader.ReadInnerXml.ToString
                        End If
                End Select
            Loop
            reader.Close()
        End If

        ' The main menu is hidden while this form is open and shown again in Settings_Closing.
        MainMenu.Hide()

        ' The installed fonts are listed before the saved font names are applied to the same combo
        ' boxes.
        AddFonts()
        getUserSettings()

        ' The offset label is a string that VB converts to Double for AddHours. With a clock of
        ' 18:30, an offset of "-5" and format "HHmm", this gives "1330". A bad saved format shows
        ' "invalid format", as TimeFormat_TextChanged does.
        Try
            CurrentFormat.Text = Now.AddHours(utcOffset.Text).ToString(TimeFormat.Text)
        Catch ex As Exception
            CurrentFormat.Text = "invalid format"
        End Try
        ' {0} and {1} are replaced literally rather than through String.Format, so other braces
        ' stay as typed. For example, "{0} {1}" with "1330" becomes "1330 Atlanta".
        pathcastPreview.Text = pathcastOutputFormat.Text.Replace("{0}", CurrentFormat.Text).Replace("{1}", "Atlanta")
        ' Label22 is the styled sample. It also takes its colours and font from the pathcast
        ' handlers further down.
        Label22.Text = pathcastPreview.Text

    End Sub
    Private Sub Settings_Closing(sender As Object, e As EventArgs) Handles Me.Closing
        ' TopMost is turned off first so that this form does not stay above the main menu when the
        ' menu is shown again.
        Me.TopMost = False
        MainMenu.Show()
    End Sub
    Private Sub Activate_Click(sender As Object, e As EventArgs) Handles Activate.Click
        ' Opened modally, so this form waits until the activation dialog closes.
        ProductActivation.ShowDialog()
    End Sub
    Private Sub Purchase_Click(sender As Object, e As EventArgs) Handles Purchase.Click
        ' Opens the store page in the default browser.
        System.Diagnostics.Process.Start("https://www.northwind-addons.example/store")
    End Sub
    Private Sub Delete_Click(sender As Object, e As EventArgs) Handles Delete.Click
        ' Only the file is removed. The labels are reset here by hand because nothing reloads
        ' them.
        If My.Computer.FileSystem.FileExists(ProgramFolder & "license.xml") Then
            My.Computer.FileSystem.DeleteFile(ProgramFolder & "license.xml")
        End If
        lbl_user.Text = "UNREGISTERED"
        lbl_type.Text = "UNREGISTERED"
    End Sub
    Private Sub StartDownload_Click(sender As Object, e As EventArgs) Handles StartDownload.Click
        ProgressBar1.Visible = True
        Label2.Visible = True
        Label2.Text = "Downloading Files..."
        ' The progress maximum counts files, not checkboxes. CheckBox3 fetches two files, so it
        ' adds 2. With boxes 1 and 3 checked, the maximum is 3.
        Dim count As Integer
        count = 0

        'Check how many files we need to download
        If CheckBox1.Checked = True Then
            count = count + 1
        End If
        If CheckBox2.Checked = True Then
            count = count + 1
        End If
        If CheckBox3.Checked = True Then
            count = count + 2
        End If
        If CheckBox4.Checked = True Then
            count = count + 1
        End If

        ' Value is set to 0 before Maximum changes, so the old value can never lie above a smaller
        ' new maximum.
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = count

        If CheckBox1.Checked = True Then
            ' Each file is fetched to a .part file first, and the existing file is replaced only
            ' once the download is complete, so a failed download leaves it in place.
            My.Computer.Network.DownloadFile(ProgramServer & "pstc_placefile.txt", ProgramFolder & "pstc_placefile.txt.part", "", "", False, 100000, True)
            ' The old file is deleted first because MoveFile does not replace an existing target
            ' in this overload.
            If My.Computer.FileSystem.FileExists(ProgramFolder & "pstc_placefile.txt") Then
                My.Computer.FileSystem.DeleteFile(ProgramFolder & "pstc_placefile.txt")
            End If
            My.Computer.FileSystem.MoveFile(ProgramFolder & "pstc_placefile.txt.part", ProgramFolder & "pstc_placefile.txt")
            ProgressBar1.Value += 1
        End If

        'Download MapMarker.png
        If CheckBox2.Checked = True Then
            ' Same download, replace and count pattern as the place file.
            My.Computer.Network.DownloadFile(ProgramServer & "MapMarker.png", ProgramFolder & "MapMarker.png.part", "", "", False, 100000, True)
            If My.Computer.FileSystem.FileExists(ProgramFolder & "MapMarker.png") Then
                My.Computer.FileSystem.DeleteFile(ProgramFolder & "MapMarker.png")
            End If
            My.Computer.FileSystem.MoveFile(ProgramFolder & "MapMarker.png.part", ProgramFolder & "MapMarker.png")
            ProgressBar1.Value += 1
        End If

        'Download pstc_location_database.xml
        If CheckBox3.Checked = True Then
            ' This checkbox fetches the location database in two formats, XML and CSV, each
            ' replaced separately. A failure on the CSV leaves a new XML file beside the old CSV.
            My.Computer.Network.DownloadFile(ProgramServer & "pstc_location_database.xml", ProgramFolder & "pstc_location_database.xml.part", "", "", False, 100000, True)
            If My.Computer.FileSystem.FileExists(ProgramFolder & "pstc_location_database.xml") Then
                My.Computer.FileSystem.DeleteFile(ProgramFolder & "pstc_location_database.xml")
            End If
            My.Computer.FileSystem.MoveFile(ProgramFolder & "pstc_location_database.xml.part", ProgramFolder & "pstc_location_database.xml")
            ProgressBar1.Value += 1
            ' Second file of the pair. It is the reason CheckBox3 counts as 2 above.
            My.Computer.Network.DownloadFile(ProgramServer & "pstc_location_database.csv", ProgramFolder & "pstc_location_database.csv.part", "", "", False, 100000, True)
            If My.Computer.FileSystem.FileExists(ProgramFolder & "pstc_location_database.csv") Then
                My.Computer.FileSystem.DeleteFile(ProgramFolder & "pstc_location_database.csv")
            End If
            My.Computer.FileSystem.MoveFile(ProgramFolder & "pstc_location_database.csv.part", ProgramFolder & "pstc_location_database.csv")
            ProgressBar1.Value += 1
        End If

        If CheckBox4.Checked = True Then
            ' Downloading configuration.xml replaces any settings saved locally.
            My.Computer.Network.DownloadFile(ProgramServer & "configuration.xml", ProgramFolder & "configuration.xml.part", "", "", False, 100000, True)
            If My.Computer.FileSystem.FileExists(ProgramFolder & "configuration.xml") Then
                My.Computer.FileSystem.DeleteFile(ProgramFolder & "configuration.xml")
            End If
            My.Computer.FileSystem.MoveFile(ProgramFolder & "configuration.xml.part", ProgramFolder & "configuration.xml")
            ProgressBar1.Value += 1
            ' Reloads the controls from the file just downloaded, so the form shows the server's
            ' settings.
            getUserSettings()
        End If

        ' Reached only when every checked download succeeded. An exception earlier leaves this
        ' label at "Downloading Files..." and skips the remaining files.
        Label2.Text = "Download Complete"
    End Sub
    ''' <summary>
    ''' Reads configuration.xml element by element by name, so a repeated element leaves its last
    ''' value. Any exception, such as a missing file, a non-numeric value or a number outside a
    ''' control's Minimum/Maximum, stops the reading silently; the file is closed either way.
    ''' Fields not yet reached keep their previous values.
    ''' </summary>
    Private Function getUserSettings()
        Dim reader As XmlReader = Nothing
        Try
            ' Opening happens inside Try, so a missing file just leaves every control unchanged.
            reader = New XmlTextReader(ProgramFolder & "\configuration.xml")
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If reader.Name = "timeZone" Then
                            TimeZone.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "offset" Then
                            utcOffset.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "dst" Then
                            ' Any text other than exactly "True", including "true", unchecks DST.
                            If reader.ReadInnerXml.ToString = "True" Then
                                DST.Checked = True
                            Else
                                DST.Checked = False
                            End If
                        End If
                        If reader.Name = "timeFormat" Then
                            TimeFormat.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "lineColor" Then
                            Dim color = reader.ReadInnerXml.ToString
                            ' splitRGB expects three space-separated numbers. Fewer parts throw,
                            ' which ends the whole read through the Catch below.
                            splitRGB(color, "lineColor")
                        End If
                        If reader.Name = "lineWidth" Then
                            ' The string is converted implicitly to the control's Decimal Value.
                            ' Setting it can fire pointOffset_ValueChanged and the other change
                            ' handlers during loading.
                            lineWidth.Value = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "pointOffset" Then
                            pointOffset.Value = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "textFont" Then
                            fontName.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "textSize" Then
                            fontSize.Value = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "startPosition" Then
                            Dim startAtPrevious As String = reader.ReadInnerXml.ToString
                            ' "True" selects currentPosition. The save handler writes
                            ' currentPosition.Checked into this element, so the value round-trips.
                            If startAtPrevious = "True" Then
                                previousPosition.Checked = False
                                currentPosition.Checked = True
                            Else
                                previousPosition.Checked = True
                                currentPosition.Checked = False
                            End If
                        End If
                        If reader.Name = "outputFormat" Then
                            ' Assigning this fires pathcastOutputFormat_TextChanged, which
                            ' refreshes the preview immediately.
                            pathcastOutputFormat.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "pathcastWindowColor" Then
                            Dim wColor = reader.ReadInnerXml.ToString
                            splitRGB(wColor, "pathcastWindowColor")
                        End If
                        If reader.Name = "pathcastTextColor" Then
                            Dim tColor = reader.ReadInnerXml.ToString
                            splitRGB(tColor, "pathcastTextColor")
                        End If
                        If reader.Name = "pathcastTextFont" Then
                            PathcastTextFont.Text = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "pathcastTextSize" Then
                            PathcastTextSize.Value = reader.ReadInnerXml.ToString
                        End If
                        If reader.Name = "groupPathcastByTime" Then
                            Dim groupCitiesString As String = reader.ReadInnerXml.ToString
                            ' Only the exact text "True" checks the box. SaveSettings_Click writes
                            ' the Boolean, which produces "True" or "False".
                            If groupCitiesString = "True" Then
                                groupCitiesByTime.Checked = True
                            Else
                                groupCitiesByTime.Checked = False
                            End If
                        End If
                End Select
            Loop
        Catch ex As Exception
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Both Save buttons share this handler, which rewrites the whole file from every tab. TimeZone
    ''' needs a selected item; typed text alone leaves SelectedItem as Nothing, and then the file is
    ''' not opened. Any failure ends in the Catch message, and the writer is closed either way.
    ''' </summary>
    Private Sub SaveSettings_Click(sender As Object, e As EventArgs) Handles SaveSettings1.Click, SaveSettings2.Click
        Dim xw As XmlWriter = Nothing
        Try
            Dim xws As XmlWriterSettings
            xws = New System.Xml.XmlWriterSettings
            xws.Indent = True
            ' Read before the file is opened and emptied, so a missing time zone leaves it as it was.
            Dim zone As String = TimeZone.SelectedItem.ToString

            ' XmlWriter.Create truncates an existing file, and a file open elsewhere makes this
            ' throw. In that case the Catch shows its message and the old contents survive.
            xw = XmlWriter.Create(ProgramFolder & "configuration.xml", xws)
            With xw
                .WriteStartDocument()
                .WriteComment("PSTC for GRL3 + GR2A Configuration")
                ' Elements are grouped under TimeSettings, PathcastStyle and StormTrackStyle.
                ' getUserSettings ignores the grouping and matches leaf names only.
                .WriteStartElement("Configuration")

                .WriteStartElement("TimeSettings")

                .WriteStartElement("timeZone")
                .WriteString(zone)
                .WriteEndElement()

                .WriteStartElement("offset")
                .WriteString(utcOffset.Text)
                .WriteEndElement()

                .WriteStartElement("dst")
                ' The Boolean becomes "True" or "False" by implicit conversion, which is the form
                ' getUserSettings tests for.
                .WriteString(DST.Checked)
                .WriteEndElement()

                .WriteStartElement("timeFormat")
                .WriteString(TimeFormat.Text)
                .WriteEndElement()

                .WriteEndElement()

                .WriteStartElement("PathcastStyle")

                .WriteStartElement("outputFormat")
                .WriteString(pathcastOutputFormat.Text)
                .WriteEndElement()

                .WriteStartElement("pathcastWindowColor")
                ' Stored as "R G B" with single spaces, for example "255 128 0", which splitRGB
                ' splits back into the three spinners.
                .WriteString(PathcastWindowR.Value & " " & PathcastWindowG.Value & " " & PathcastWindowB.Value)
                .WriteEndElement()

                .WriteStartElement("pathcastTextColor")
                .WriteString(PathcastTextR.Value & " " & PathcastTextG.Value & " " & PathcastTextB.Value)
                .WriteEndElement()

                .WriteStartElement("pathcastTextFont")
                .WriteString(PathcastTextFont.Text)
                .WriteEndElement()

                .WriteStartElement("pathcastTextSize")
                ' The Decimal spinner value is written as its string form, for example "12".
                .WriteString(PathcastTextSize.Value)
                .WriteEndElement()

                .WriteStartElement("pathcastTextSize")
                .WriteString(PathcastTextSize.Value)
                .WriteEndElement()

                .WriteStartElement("groupPathcastByTime")
                .WriteString(groupCitiesByTime.Checked)
                .WriteEndElement()

                .WriteEndElement()

                .WriteStartElement("StormTrackStyle")

                .WriteStartElement("lineColor")
                .WriteString(R.Value & " " & G.Value & " " & B.Value)
                .WriteEndElement()

                .WriteStartElement("lineWidth")
                .WriteString(lineWidth.Value)
                .WriteEndElement()

                .WriteStartElement("textFont")
                .WriteString(fontName.Text)
                .WriteEndElement()

                .WriteStartElement("textSize")
                .WriteString(fontSize.Value)
                .WriteEndElement()

                .WriteStartElement("pointOffset")
                .WriteString(pointOffset.Value)
                .WriteEndElement()

                .WriteStartElement("startPosition")
                ' True means the current position is selected, matching the "True" branch in
                ' getUserSettings.
                .WriteString(currentPosition.Checked)
                .WriteEndElement()

                .WriteEndElement()

                .WriteEndDocument()
                ' The writer is closed here before the message and the reload, so the file is
                ' fully flushed when MainMenu rereads it. The Close in Finally then runs on a
                ' writer that is already closed.
                .Close()
            End With

            MsgBox("Settings Updated.")
            ' Asks MainMenu's userSettings to reread the file that was just written.
            MainMenu.userSettings.getUserSettings()

        Catch ex As Exception
            ' The same message appears for every exception, including a time zone that was never
            ' selected.
            MsgBox("Unable to produce user settings. " & ProgramFolder & "configuration.xml was already in use. Please try again.")
        Finally
            If xw IsNot Nothing Then xw.Close()
        End Try
    End Sub
    Private Sub AddFonts()
        ' Each family name goes into both font boxes, in the order InstalledFontCollection returns
        ' them.
        Dim fontCollection As New Drawing.Text.InstalledFontCollection()
        Dim installedFonts() As FontFamily = fontCollection.Families

        For Each font As FontFamily In installedFonts
            fontName.Items.Add(font.Name)
            PathcastTextFont.Items.Add(font.Name)
        Next
    End Sub
    ''' <summary>
    ''' Recomputes the time sample whenever the format changes. utcOffset must convert to a number;
    ''' a blank or non-numeric offset also ends in "invalid format".
    ''' </summary>
    Private Sub TimeFormat_TextChanged(sender As Object, e As EventArgs) Handles TimeFormat.TextChanged
        Try
            CurrentFormat.Text = Now.AddHours(utcOffset.Text).ToString(TimeFormat.Text)
            ' This handler leaves Label22 unchanged, and on an exception pathcastPreview keeps its
            ' previous text.
            pathcastPreview.Text = pathcastOutputFormat.Text.Replace("{0}", CurrentFormat.Text).Replace("{1}", "Atlanta")
        Catch ex As Exception
            CurrentFormat.Text = "invalid format"
        End Try
    End Sub
    Private Sub pathcastOutputFormat_TextChanged(sender As Object, e As EventArgs) Handles pathcastOutputFormat.TextChanged
        ' No Try is needed here: Replace does not parse the text, so any typed format is accepted.
        pathcastPreview.Text = pathcastOutputFormat.Text.Replace("{0}", CurrentFormat.Text).Replace("{1}", "Atlanta")
        Label22.Text = pathcastPreview.Text
    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        'Restoring default format for pathcast output
        pathcastOutputFormat.Text = "{0} {1}"
    End Sub
    ''' <summary>
    ''' Runs for both a DST toggle and a new time-zone selection. Each zone's standard offset moves
    ''' one hour toward UTC when DST is checked, so Eastern gives -5 without DST and -4 with it.
    ''' Zulu stays at 0 either way.
    ''' </summary>
    Private Sub DST_CheckedChanged(sender As Object, e As EventArgs) Handles DST.CheckedChanged, TimeZone.SelectedIndexChanged
        ' SelectedItem is compared with the exact list text. An item not listed here, or no
        ' selection, leaves utcOffset as it was.
        If TimeZone.SelectedItem = "Zulu Time (UTC)" Then
            If DST.Checked = True Then
                utcOffset.Text = "0"
            Else
                utcOffset.Text = "0"
            End If
        ElseIf TimeZone.SelectedItem = "Eastern (UTC-05)" Then
            If DST.Checked = True Then
                ' Changing the offset here does not refresh CurrentFormat; that sample is
                ' recomputed only on load and when TimeFormat changes.
                utcOffset.Text = "-4"
            Else
                utcOffset.Text = "-5"
            End If
        ElseIf TimeZone.SelectedItem = "Central (UTC-06)" Then
            If DST.Checked = True Then
                utcOffset.Text = "-5"
            Else
                utcOffset.Text = "-6"
            End If
        ElseIf TimeZone.SelectedItem = "Mountain (UTC-07)" Then
            If DST.Checked = True Then
                utcOffset.Text = "-6"
            Else
                utcOffset.Text = "-7"
            End If
        ElseIf TimeZone.SelectedItem = "Pacific (UTC-08)" Then
            If DST.Checked = True Then
                utcOffset.Text = "-7"
            Else
                utcOffset.Text = "-8"
            End If
        ElseIf TimeZone.SelectedItem = "Alaska (UTC-09)" Then
            If DST.Checked = True Then
                utcOffset.Text = "-8"
            Else
                utcOffset.Text = "-9"
            End If
        ElseIf TimeZone.SelectedItem = "Hawaii (UTC-10)" Then
            If DST.Checked = True Then
                utcOffset.Text = "-9"
            Else
                utcOffset.Text = "-10"
            End If
        End If
    End Sub
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start("https://docs.microsoft.com/en-us/dotnet/standard/base-types/standard-date-and-time-format-strings")
    End Sub
    Private Sub pointOffset_ValueChanged(sender As Object, e As EventArgs) Handles pointOffset.ValueChanged
        ' Fires on every change that reaches 20 or more, including a value set by getUserSettings
        ' while loading.
        If pointOffset.Value >= 20 Then
            MsgBox("This value will show very few points and may cause errors in calculation. It is recommended you use a value less than 20.")
        End If
    End Sub
    Private Sub RGB_ValueChanged(sender As Object, e As EventArgs) Handles R.ValueChanged, G.ValueChanged, B.ValueChanged
        ' The three spinner values convert implicitly to integers for FromArgb, which gives an
        ' opaque colour. Each must lie between 0 and 255.
        colorPreview.BackColor = (Color.FromArgb(R.Value, G.Value, B.Value))
    End Sub
    Private Sub splitRGB(rgbString As String, colorType As String)
        ' Splits on single spaces only, so a doubled space creates an empty part that fails the
        ' numeric conversion.
        Dim RGB As String() = rgbString.Split(New Char() {" "c})
        ' An unrecognised colorType changes nothing. Parts beyond the third are ignored.
        If colorType = "lineColor" Then
            ' Implicit string-to-Decimal conversion. Text that is not a number, or a value outside
            ' the spinner's limits, throws back to the caller.
            R.Value = RGB(0)
            G.Value = RGB(1)
            B.Value = RGB(2)
        ElseIf colorType = "pathcastWindowColor" Then
            PathcastWindowR.Value = RGB(0)
            PathcastWindowG.Value = RGB(1)
            PathcastWindowB.Value = RGB(2)
        ElseIf colorType = "pathcastTextColor" Then
            PathcastTextR.Value = RGB(0)
            PathcastTextG.Value = RGB(1)
            PathcastTextB.Value = RGB(2)
        End If

    End Sub
    Private Sub PathcastWindowRGB_ValueChanged(sender As Object, e As EventArgs) Handles PathcastWindowR.ValueChanged, PathcastWindowG.ValueChanged, PathcastWindowB.ValueChanged
        ' The window colour drives both the swatch and the background of the sample label.
        pathcastWindowColor.BackColor = (Color.FromArgb(PathcastWindowR.Value, PathcastWindowG.Value, PathcastWindowB.Value))
        Label22.BackColor = (Color.FromArgb(PathcastWindowR.Value, PathcastWindowG.Value, PathcastWindowB.Value))
    End Sub
    Private Sub PathcastTextRGB_ValueChanged(sender As Object, e As EventArgs) Handles PathcastTextR.ValueChanged, PathcastTextG.ValueChanged, PathcastTextB.ValueChanged
        ' The background is set again here as well, so the sample keeps the window colour
        ' whichever set of spinners changed last.
        Label22.BackColor = (Color.FromArgb(PathcastWindowR.Value, PathcastWindowG.Value, PathcastWindowB.Value))
        Label22.ForeColor = (Color.FromArgb(PathcastTextR.Value, PathcastTextG.Value, PathcastTextB.Value))
    End Sub
    Private Sub PathcastTextFont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PathcastTextFont.SelectedIndexChanged, PathcastTextSize.ValueChanged
        ' Handles both a font selection and a size change. The Decimal size converts to the Single
        ' that the Font constructor takes.
        Label22.Font = New System.Drawing.Font(PathcastTextFont.Text, PathcastTextSize.Value)
    End Sub
    Private Sub DatabaseEditor_Click(sender As Object, e As EventArgs) Handles DatabaseEditor.Click
        ' Shown modelessly, so this form stays usable while the database editor is open.
        PathcastDatabase.Show()
    End Sub
End Class
