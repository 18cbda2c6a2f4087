Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Public Class PathcastDatabase

    Public userSettings As New UserSettings

    Private Sub PathcastDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This replaces the locally created settings with the main menu's instance, so both forms
        ' share one program folder.
        userSettings = MainMenu.userSettings

        xmlExport.Visible = False

        ' On first load the table is replaced, not merged.
        UpdateDatabase(userSettings.getProgramFolder & "pstc_location_database.csv", True)

    End Sub

    Private Sub SaveAndExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAndExitToolStripMenuItem.Click
        xmlExport.Text = "<ZipCodes>"
        ' The CSV that the editor loads is written too, so saved locations are there next time.
        Dim csvExport As New System.Text.StringBuilder

        ' The maximum matches the number of exported rows, which excludes the new-entry row.
        ProgressBar.Maximum = DataGridView1.Rows.Count - 1

        ' The grid's last row is the empty new-entry row, so stopping at Count - 2 exports only
        ' real records.
        For i As Integer = 0 To DataGridView1.Rows.Count - 2
            ' Each grid row becomes one Listing. ZipCode, StateFullName and StateInitials are
            ' always written empty. The name is escaped, so "&" or "<" in it keeps the XML valid.
            xmlExport.AppendText("<Listing><ZipCode></ZipCode><CityName>" + Security.SecurityElement.Escape(DataGridView1.Rows(i).Cells("LocationName").Value) + "</CityName>" + "<StateFullName>" + "</StateFullName>" + "<StateInitials>" + "</StateInitials>" + "<Latitude>" + DataGridView1.Rows(i).Cells("Latitude").Value + "</Latitude>" + "<Longitude>" + DataGridView1.Rows(i).Cells("Longitude").Value + "</Longitude>" + "</Listing>")
            ' Latitude, longitude and the name in quotes, with any quote in it doubled.
            csvExport.AppendLine(DataGridView1.Rows(i).Cells("Latitude").Value & "," & DataGridView1.Rows(i).Cells("Longitude").Value & ",""" & Replace(DataGridView1.Rows(i).Cells("LocationName").Value, """", """""") & """")
            ProgressBar.Increment(1)
        Next

        xmlExport.AppendText("</ZipCodes>")

        IO.File.WriteAllText(userSettings.getProgramFolder & "pstc_location_database.xml", xmlExport.Text)
        IO.File.WriteAllText(userSettings.getProgramFolder & "pstc_location_database.csv", csvExport.ToString)
        IO.File.Delete(userSettings.getProgramFolder & "pstc_location_database.bin")

        MsgBox("Database successfully updated.")

        ProgressBar.Value = 0
        Me.Close()
    End Sub

    Private Sub LoadCustomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadCustomToolStripMenuItem.Click
        Dim dlg As New OpenFileDialog()

        dlg.InitialDirectory = userSettings.getProgramFolder
        dlg.Title = "Select a Location Database File"
        dlg.Filter = "CSV Files|*.csv"

        Dim Result As DialogResult = dlg.ShowDialog()

        If Result = DialogResult.OK Then
            Dim Response As DialogResult
            Response = MessageBox.Show("Do you want to overwrite the existing location database?", "PSTC Database Overwrite Warning", MessageBoxButtons.YesNoCancel)
            ' No merges the chosen file into the current rows, Yes replaces them, and Cancel
            ' leaves the table untouched.
            If Response = DialogResult.No Then
                UpdateDatabase(dlg.FileName, False)
            ElseIf Response = DialogResult.Yes Then
                UpdateDatabase(dlg.FileName, True)
            End If
        End If

    End Sub

    Private Sub AddLocation_Click(sender As Object, e As EventArgs) Handles AddLocation.Click
        DataGridView1.Rows.Add(New String() {newLat.Value, newLon.Value, newLocation.Text})

        ' Subtracting one leaves out the empty new-entry row from the count.
        numOfRecords.Text = "Total Records: " & FormatNumber(DataGridView1.Rows.Count - 1, 0)

        MsgBox(newLocation.Text & " (" & newLat.Value.ToString & ", " & newLon.Value.ToString & ")" & " added to database.")
    End Sub

    Private Function UpdateDatabase(FilePath As String, overwrite As Boolean)
        ProgressBar.Maximum = System.IO.File.ReadAllLines(FilePath).Length
        ' Rows are read first, so a file that can't be parsed leaves the table as it was.
        Dim rows As New List(Of String())

        Try
            Using CsvParser As New TextFieldParser(FilePath)
            CsvParser.Delimiters = New String() {","}

            While Not CsvParser.EndOfData

                Dim currentRow As String() = CsvParser.ReadFields()

                If DataGridView1.Columns.Count = 0 AndAlso currentRow.Count > 0 Then 'columns not yet defined
                    For i As Integer = 0 To currentRow.Count - 1 'define columns
                        DataGridView1.Columns.Add("Column" & i + 1, "Column" & i + 1)
                    Next
                End If

                ' CSV fields fill the columns in order, so each line must be latitude, longitude,
                ' name.
                rows.Add(currentRow)

                ProgressBar.Increment(1)
            End While
            End Using

            If overwrite Then DataGridView1.Rows.Clear()
            For Each row In rows
                DataGridView1.Rows.Add(row)
            Next

            numOfRecords.Text = "Total Records: " & FormatNumber(DataGridView1.Rows.Count - 1, 0)

            MsgBox("Database successfully loaded. " & FormatNumber(DataGridView1.Rows.Count - 1, 0) & " records found.")
            ProgressBar.Value = 0

        Catch ex As Exception
            MsgBox("Error loading database file. Expected: Latitude, Longitude, City")
        End Try

    End Function

End Class
