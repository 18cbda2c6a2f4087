' Runs a storm pathcast from a form. Start reads heading, speed, extent, endurance and a bounding
' polygon from dataProcessor and hands them to a StormTracker, which reports back through its
' ProgressChanged and OperationComplete events. The stormTracker field is created anew on each
' Start, and Cancel and both handlers read it, so it must exist before any of them run. On
' completion the progress display is reset, and the form shows an error summary, a cancel notice,
' or the textual results restyled from userSettings. GeographicCoordinate holds a latitude and
' longitude, either parsed from a comma-separated string or given as numbers.
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math

Imports System.Diagnostics

Public Class CreatePathcast

	Public dataProcessor As New StormDataProcessor(False)
	Private WithEvents stormTracker As StormTrackingData.StormTracker
	Private userSettings As New UserSettings

	Private Sub CreatePathcast_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.DoubleBuffered = True
		btn_Cancel.Enabled = False
		' The field's own New instance is replaced here by MainMenu's, so the time format and
		' pathcast colors follow the main settings.
		userSettings = MainMenu.userSettings

		With TextBox1
			.ReadOnly = True
			.BackColor = Me.BackColor
			.ForeColor = Color.Black
			.BorderStyle = BorderStyle.None
			.Font = New Font("Calibri", 11)
			.TabStop = False
		End With

		With ProgressBar1
			.Minimum = 0
			.Maximum = 100
			.Visible = False
		End With

		With lbl_Progress
			.Font = New Font("Calibri", 11, FontStyle.Italic Or FontStyle.Bold)
			.ForeColor = Color.DarkRed
			.Text = ""
		End With

		lbl_StatusLeft.Text = ""
	End Sub

	Private Sub btn_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Start.Click
		' When the data is not valid nothing happens, and both buttons keep their state.
		If dataProcessor.ValidData Then
			Dim time As Date = dataProcessor.getCurrentTime
			Dim heading As Double = dataProcessor.getStormHeading
			Dim velocity As Double = dataProcessor.getStormVelocity_MPH
			Dim fullCircle As Double = dataProcessor.getExtent_MI
			Dim fullCircleEndurance As Double = dataProcessor.getEndurance_Minutes
			Dim accuracy As Integer = 1
			Dim BoundingPolygon As List(Of StormTrackingData.LatLon)

			' Fewer than six points counts as no polygon, so one is built before it is read back;
			' its first vertex then serves as the origin passed to Start_Linear.
			If dataProcessor.getPolygon.Count < 6 Then
				'no polygon yet
				dataProcessor.createPolygon()
			End If
			BoundingPolygon = dataProcessor.getPolygon

			stormTracker = New StormTrackingData.StormTracker
			'note: this is a nonblocking async call to the new process
			stormTracker.Start_Linear(BoundingPolygon(0), fullCircle, BoundingPolygon, heading, velocity, CInt(fullCircleEndurance), time, accuracy, False)
			' Cancel becomes enabled only here, after stormTracker exists, which keeps the Cancel
			' handler from reaching a Nothing tracker.
			btn_Start.Enabled = False
			btn_Cancel.Enabled = True
		End If
	End Sub

	Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
		' The buttons are swapped at once, without waiting for OperationComplete, which re-enables
		' Start again when it fires.
		stormTracker.CancelOperation()
		btn_Cancel.Enabled = False
		btn_Start.Enabled = True
	End Sub

	Private Sub stormTracker_ProgressChanged(ByVal sender As Object, ByVal e As StormTrackingData.StormTracker.ProgressChangedEventArgs) Handles stormTracker.ProgressChanged
		Dim SB As New StringBuilder
		SB.AppendLine("Evaluation Time:")
		SB.AppendLine(e.Evaluation.EvaluationDateTime.ToString(userSettings.getTimeFormat))
		SB.AppendLine()
		SB.AppendLine("Location:")
		SB.AppendLine(e.Evaluation.CurrentEvaluationLocation.Latitude_String(6) & ", " & e.Evaluation.CurrentEvaluationLocation.Longitude_String(6))
		SB.AppendLine()
		SB.AppendLine("Distance From Origin:")
		SB.AppendLine(e.Evaluation.EvaluationDistanceFromOrigin_String(0, 1))
		SB.AppendLine()

		' The bar stays hidden until the first report with a nonzero percentage.
		' PercentCompleteForProgressBar must fall within the 0 to 100 range set at load.
		If e.PercentComplete > 0 Then
			With ProgressBar1
				.Visible = True
				.Value = e.PercentCompleteForProgressBar
			End With
		End If
		lbl_Progress.Text = String.Format("Progress: {0} of {1} ({2} Complete)", e.CurrentCount_String, e.TotalCount_String, e.PercentComplete_String(1))

		' Results may still be Nothing early in the run, so the count line is added only once it
		' exists.
		If Me.stormTracker.Results IsNot Nothing Then
			SB.AppendLine("# of Locations in Box: " & Me.stormTracker.Results.Count)
		End If
		lbl_StatusLeft.Text = "Elapsed: " & e.Elapsed_String

		If SB.Length > 0 Then
			With TextBox1
				.Text = SB.ToString
				' Puts the caret past the end of the text.
				.SelectionStart = .Text.Length + 1
			End With
		End If
	End Sub

	''' <summary>
	''' All progress elements are cleared first, then one of three outcomes is chosen in order. An
	''' exception takes precedence over a cancel, and only a clean finish shows results; Start is
	''' re-enabled in every case.
	''' </summary>
	Private Sub stormTracker_OperationComplete(ByVal sender As Object, ByVal e As StormTrackingData.StormTracker.OperationCompletedEventArgs) Handles stormTracker.OperationComplete

		'clear progress
		btn_Cancel.Enabled = False
		TextBox1.Clear()
		With ProgressBar1
			.Visible = False
			.Value = 0
		End With
		lbl_Progress.Text = ""
		lbl_StatusLeft.Text = ""
		Me.Refresh()

		' The parameters are read again from dataProcessor the same way Start reads them, so the
		' message lists the values that were sent. Accuracy is restated as 1 to match.
		If Not e.OperationException Is Nothing Then
			'There was a problem
			Dim heading As Double = dataProcessor.getStormHeading
			Dim velocity As Double = dataProcessor.getStormVelocity_MPH
			Dim fullCircle As Double = dataProcessor.getExtent_MI
			Dim fullCircleEndurance As Double = dataProcessor.getEndurance_Minutes
			Dim accuracy As Integer = 1
			Dim polygon As List(Of StormTrackingData.LatLon)
			If dataProcessor.getPolygon.Count < 6 Then
				'no polygon yet
				dataProcessor.createPolygon()
			End If
			polygon = dataProcessor.getPolygon

			Dim errString As String = e.OperationException.StackTrace
			Dim errMsg As String = e.OperationException.Message
			MsgBox("An error has occured during pathcast calculations, please check input parameters." & vbNewLine & vbNewLine & _
				   "heading = " & heading & vbNewLine & _
				   "speed = " & velocity & vbNewLine & _
				   "extent = " & fullCircle & vbNewLine & _
				   "endurance = " & fullCircleEndurance & vbNewLine & _
				   "accuracy = " & accuracy & vbNewLine & _
				   "polygon = " & polygon.ToString & vbNewLine & vbNewLine & _
				   "Error Info:" & errMsg & vbNewLine & errString)
		ElseIf e.UserCancelledOperation Then
			MsgBox("Pathcast calculation cancelled")
		Else
			' Empty text means the run finished with nothing to show, and this is reported as no
			' locations in the box.
			If Me.stormTracker.TextualResults.Length > 0 Then
				' The text box is moved to the corner and sized to nearly the whole form, and the
				' status strip is hidden, so the results fill the window in the user's chosen
				' colors and font.
				Me.TextBox1.Location = New Point(0, 0)
				Me.TextBox1.ForeColor = splitRGB(userSettings.getPathcastTextColor)
				Me.TextBox1.BackColor = splitRGB(userSettings.getPathcastWindowColor)
				Me.BackColor = Me.TextBox1.BackColor
				Me.TextBox1.Font = New Font(userSettings.getPathcastTextFont, CSng(userSettings.getPathcastTextSize))

				Me.TextBox1.Height = Me.Height - 20
				Me.TextBox1.Width = Me.Width - 16
				Me.TextBox1.Text = Me.stormTracker.TextualResults
				Me.StatusStrip1.Hide()
			Else
				MsgBox("No locations in the box. Please try again.")
			End If
		End If
		btn_Start.Enabled = True

	End Sub

	Private Function splitRGB(ByVal rgbString As String) As Color
		'generates a color from a string
		'colorstring is
		'"## ## ##"
		'### represents the red value
		'## rep green 
		'## rep blue

		Dim colorRGB() = rgbString.Split(" "c)
		' For "255 128 0" the parts are 255, 128 and 0, which give that color. Fewer than three
		' parts, non-numeric parts or values outside 0 to 255 throw.
		Return Color.FromArgb(CInt(colorRGB(0)), CInt(colorRGB(1)), CInt(colorRGB(2)))
	End Function

End Class

#Region "Geography -- helps to represent the model's 'world'"
''' <summary>
''' Stores one point as two Doubles, and ToString writes them back as "lat, lon".
''' </summary>
Public Class GeographicCoordinate
	'I made this class so that any geographic
	'functions can be developed here and used
	'throughout import of coordinates

	Private Latitude As Double
	Private Longitude As Double

	''' <summary>
	''' For "40.5, -105.2" the split gives "40.5" and " -105.2", each converted implicitly to
	''' Double. The string is split once for each field.
	''' </summary>
	Public Sub New(ByVal LatLon As String)
		'need to parse out the lat/lon from latLonString
		Latitude = splitLatLon(LatLon)(0)
		Longitude = splitLatLon(LatLon)(1)
	End Sub

	Public Sub New(ByVal lat As Double, ByVal lon As Double)
		Latitude = lat
		Longitude = lon
	End Sub

	Private Function splitLatLon(ByRef latLonString As String) As String()
		' RemoveEmptyEntries drops empty pieces, so "40.5,,-105.2" still yields two values.
		Dim delim() As Char = ",".ToCharArray
		Return latLonString.Split(delim, StringSplitOptions.RemoveEmptyEntries)
	End Function

	Public Function getLat() As Double
		Return Latitude
	End Function

	Public Function getLon() As Double
		Return Longitude
	End Function

	Public Overrides Function ToString() As String
		Return Latitude & ", " & Longitude
	End Function
End Class
#End Region
