' Projects a storm center along a fixed bearing and speed on a BackgroundWorker. For each US
' location the storm reaches, it records the earliest arrival time, then writes those arrivals as
' a time-ordered text list. Each of the four start methods validates its inputs, packs them into a
' BGW_Instructions with a mode, replaces the worker and launches bgw_DoWork. The chosen mode
' branch steps the center forward one increment at a time, searches for locations within a radius
' and keeps those that pass the branch's polygon tests. After each step the worker reports a copy
' of the growing list, which bgw_ProgressChanged stores in Results before raising ProgressChanged,
' and OperationComplete follows when the worker ends. Progress, position, timing, cancellation and
' error state live in Shared fields that the nested event-args classes read directly, so callers
' get them from the args rather than the tracker.
Imports System.ComponentModel

Namespace StormTrackingData


    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' A class to evaluate storm travel within a county.
    ''' </summary>
    ''' <remarks>
    ''' All travel time evaluations are based upon travel from the POINT of the center of the
    ''' storm to a location.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------------------
    Public Class StormTracker


#Region "Private Variables"
        ''' <summary>
        ''' Replaced, never appended to, by bgw_ProgressChanged with the list copy carried by each
        ''' progress report. Nothing clears it when a new run starts, so it keeps the previous run's
        ''' list until the new run reports a non-empty one.
        ''' </summary>
        Private _results As List(Of StormTrackingResults)
        ''' <summary>
        ''' Written once by bgw_DoWork at the end of a run that found at least one location. The
        ''' start methods do not clear it, so a run with no matches, a cancelled run or a failed run
        ''' leaves the previous run's text in place. It is assigned on the worker thread, so read it
        ''' after OperationComplete.
        ''' </summary>
        Private _textualResults As String = String.Empty
        ''' <summary>
        ''' Declared WithEvents so the Handles clauses on the three bgw_ handlers attach to
        ''' whichever instance is currently assigned. Each start method disposes the old worker and
        ''' assigns a new one, which moves the handlers to the new instance.
        ''' </summary>
        Private WithEvents bgw As New BackgroundWorker
        ''' <summary>
        ''' Ratio of steps done to total, computed as _currentCount / _totalCount after each step.
        ''' It can exceed 1 when the step size does not divide the span evenly, and
        ''' ProgressChangedEventArgs.PercentComplete clamps it.
        ''' </summary>
        Private Shared _percentComplete As Double
        ''' <summary>
        ''' EvaluationMinutes + 1; it is both the upper bound of the worker's minute counter and the
        ''' denominator for progress.
        ''' </summary>
        Private Shared _totalCount As Integer
        ''' <summary>
        ''' Advanced by IncrementInMinutes after each reported step, not by one, so it counts
        ''' minutes covered rather than steps taken.
        ''' </summary>
        Private Shared _currentCount As Integer
        ''' <summary>
        ''' The storm center for the current step. The worker moves it with
        ''' Utilities.DetermineLocation, and EvaluationEventArgs reads it for display.
        ''' </summary>
        Private Shared _evaluationLocation As LatLon
        ''' <summary>
        ''' Set only when GetLocationName was requested and some location lies within 10 miles of
        ''' the center. It is never cleared, so it can still show a name from an earlier step or
        ''' run.
        ''' </summary>
        Private Shared _evaluationLocationName As String
        ''' <summary>
        ''' Copied from radarTime when the worker begins. Every ETA is this time plus a whole number
        ''' of minutes, so its seconds carry into every ETA.
        ''' </summary>
        Private Shared _evaluationStartDT As DateTime
        ''' <summary>
        ''' Start time plus the current minute counter, set near the end of each step and compared
        ''' with the run's end time to stop the loop.
        ''' </summary>
        Private Shared _evaluationDT As DateTime
        ''' <summary>
        ''' Arc distance in miles from the original storm origin to the center evaluated in the step
        ''' just finished. Results added in the following step store this value as their travel
        ''' distance.
        ''' </summary>
        Private Shared _evaluationDistanceInMiles As Double
        ''' <summary>
        ''' Set by CancelOperation and cleared by each start method. The worker polls it at the top
        ''' of every step.
        ''' </summary>
        Private Shared _userCancel As Boolean = False
        ''' <summary>
        ''' Holds an exception caught inside the worker so OperationCompletedEventArgs can hand it
        ''' to the caller; each start method clears it.
        ''' </summary>
        Private Shared _operationException As Exception = Nothing
        ''' <summary>
        ''' Restarted by each start method and stopped in bgw_RunWorkerCompleted, so Elapsed keeps
        ''' growing while a run is active and is fixed once it completes.
        ''' </summary>
        Private Shared _runtime As New Stopwatch
        ''' <summary>
        ''' Base time for all ETAs. Each start method sets it before launching the worker, and the
        ''' worker reads it once as its first step.
        ''' </summary>
        Private radarTime As DateTime
        ''' <summary>
        ''' Supplies the line format, the time format and the grouping flag for the text output.
        ''' Only the boundary overload of Start_Linear replaces it with MainMenu.userSettings; the
        ''' other start methods use the instance created with the tracker.
        ''' </summary>
        Private userSettings As New UserSettings
#End Region


#Region "Public Properties"
        ''' <summary>
        ''' The towns and ETAs as of the last progress report, a copy that the worker does not change.
        ''' It is replaced on each report and can be Nothing before the first match.
        ''' </summary>
        Public ReadOnly Property Results As List(Of StormTrackingResults)
            Get
                Return _results
            End Get
        End Property

        ''' <summary>
        ''' One line per location, grouped by rounded arrival time, built at the end of a completed
        ''' run. It is empty until some run finds at least one location.
        ''' </summary>
        Public ReadOnly Property TextualResults As String
            Get
                Return _textualResults
            End Get
        End Property

        ''' <summary>
        ''' True while the current worker is running. Each start method checks it first and refuses
        ''' to start a second run over the first.
        ''' </summary>
        Public ReadOnly Property OperationIsBusy As Boolean
            Get
                Return bgw.IsBusy
            End Get
        End Property
#End Region


#Region "Subs and Functions"
        ''' <summary>
        ''' Mode Method1 follows the storm along its bearing and records each location within half
        ''' of a slightly enlarged diameter of the center, with no boundary. The checks reject a
        ''' null origin, a non-positive diameter, speed, evaluation time or step, and a bearing
        ''' outside 0 up to but not including 360. A busy worker or failed check is rethrown to the
        ''' caller before any field is changed.
        ''' </summary>
        Public Sub Start(ByVal stormOrigin As LatLon, ByVal stormDiameter As Double, ByVal bearingDegrees As Double, ByVal speedInMPH As Double,
                         ByVal evaluationMinutes As Integer, Optional ByVal incrementInMinutes As Integer = 5,
                         Optional ByVal GetLocationName As Boolean = False)
            Try
                If Me.OperationIsBusy Then
                    Throw New ArgumentException("The operation is currently busy." & vbCrLf & vbCrLf &
                                                "Terminate the current operation before starting another one.")
                End If
                If stormOrigin Is Nothing Then Throw New ArgumentNullException("The storm origin instance cannot be null.")
                If stormDiameter <= 0 Then Throw New ArgumentOutOfRangeException("Storm Diameter",
                                                                                 "The diameter of the storm (in miles) must be " & _
                                                                                 "a positive value." & vbCrLf)
                If bearingDegrees < 0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be a positive value." & _
                                                                                 vbCrLf)
                If bearingDegrees >= 360 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be less than 360°." & _
                                                                                    vbCrLf)
                If speedInMPH <= 0 Then Throw New ArgumentOutOfRangeException("Speed In Miles Per Hour", "The storm's speed must be a positive value." & _
                                                                              vbCrLf)
                If evaluationMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Evaluation Minutes", "The evaluation time (in minutes) must be a positive value." & _
                                                                                     vbCrLf)
                If incrementInMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Increment In Minutes", "The increment must be a positive value." & _
                                                                                      vbCrLf)

                ' The instructions object is passed to RunWorkerAsync and arrives as e.Argument in
                ' bgw_DoWork. It is the worker's only copy of the inputs; besides it, the worker
                ' reads just radarTime and userSettings from the tracker.
                Dim bgwInstructions As New BGW_Instructions With {.BearingDegrees = bearingDegrees,
                                                                  .EvaluationMinutes = evaluationMinutes,
                                                                  .GetLocationName = GetLocationName,
                                                                  .IncrementInMinutes = incrementInMinutes,
                                                                  .StormOrigin = stormOrigin,
                                                                  .StormSize = stormDiameter,
                                                                  .SpeedInMPH = speedInMPH,
                                                                  .Mode = BGW_Instructions.ModeType.Method1}
                ' With no radar time given, ETAs count from the clock at the start of the run.
                radarTime = Now

                ' Runs after validation, so a rejected call leaves the previous worker and its
                ' results in place. The busy check above means the worker being dropped has
                ' already finished.
                Me.Dispose()

                ' Assigning the WithEvents field attaches the DoWork, ProgressChanged and
                ' RunWorkerCompleted handlers to the new worker.
                bgw = New BackgroundWorker
                ' The Shared flags are reset here rather than in the worker, so a cancellation or
                ' error left over from the previous run is not seen by this one.
                _userCancel = False
                _operationException = Nothing
                ' Restart zeroes and starts the stopwatch in one call, so Elapsed measures only
                ' this run.
                _runtime.Restart()

                With bgw
                    ' Both flags must be set before RunWorkerAsync: BackgroundWorker throws on
                    ' ReportProgress without the first and on CancelAsync without the second.
                    .WorkerReportsProgress = True
                    .WorkerSupportsCancellation = True
                    .RunWorkerAsync(bgwInstructions)
                End With
            Catch ex As Exception
                ' The bare Throw keeps the original exception and its stack trace for the caller.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Mode Method2 uses the same moving circle as the first overload, but only locations
        ''' inside the caller's boundary polygon are kept. The run ends once the next center falls
        ''' outside that polygon. The boundary needs at least three vertices; the other checks match
        ''' the first overload.
        ''' </summary>
        Public Sub Start(ByVal stormOrigin As LatLon, ByVal stormDiameter As Double, ByVal boundaryList As List(Of LatLon),
                         ByVal bearingDegrees As Double, ByVal speedInMPH As Double, ByVal evaluationMinutes As Integer,
                         Optional ByVal incrementInMinutes As Integer = 5, Optional ByVal GetLocationName As Boolean = False)
            Try
                If Me.OperationIsBusy Then
                    Throw New ArgumentException("The operation is currently busy." & vbCrLf & vbCrLf &
                                                "Terminate the current operation before starting another one.")
                End If
                If stormOrigin Is Nothing Then Throw New ArgumentNullException("The storm origin instance cannot be null.")
                If stormDiameter <= 0 Then Throw New ArgumentOutOfRangeException("Storm Diameter",
                                                                                 "The diameter of the storm (in miles) must be " & _
                                                                                 "a positive value." & vbCrLf)
                ' Three vertices is the smallest polygon, so a list of two or fewer points is
                ' rejected before any polygon is built.
                If boundaryList Is Nothing Then
                    Throw New ArgumentNullException("The collection of LatLon which represents" & vbCrLf &
                                                    "the boundary polygon cannot be null.")

                ElseIf boundaryList.Count < 3 Then
                    Throw New ArgumentOutOfRangeException("Polygon Vertex Count", "This is not a valid boundary polygon." & _
                                                          vbCrLf)

                End If
                If bearingDegrees < 0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be a positive value." & _
                                                                                 vbCrLf)
                If bearingDegrees >= 360 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be less than 360°." & _
                                                                                    vbCrLf)
                If speedInMPH <= 0 Then Throw New ArgumentOutOfRangeException("Speed In Miles Per Hour",
                                                                              "The storm's speed must be a positive value." & _
                                                                              vbCrLf)
                If evaluationMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Evaluation Minutes",
                                                                                     "The evaluation time (in minutes) must be a " & _
                                                                                     "positive value." & vbCrLf)
                If incrementInMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Increment In Minutes",
                                                                                      "The increment must be a positive value." & _
                                                                                      vbCrLf)

                ' Builds the polygon from the list in order, starting with the first point, so the
                ' order of the list defines the polygon's edges.
                Dim stormOrigin_Boundary As New LatLonPolygon(boundaryList(0))
                For i = 1 To boundaryList.Count - 1
                    LatLonPolygon.AddVertex(stormOrigin_Boundary, boundaryList(i))
                Next

                Dim bgwInstructions As New BGW_Instructions With {.BearingDegrees = bearingDegrees,
                                                                  .Boundary = stormOrigin_Boundary,
                                                                  .EvaluationMinutes = evaluationMinutes,
                                                                  .GetLocationName = GetLocationName,
                                                                  .IncrementInMinutes = incrementInMinutes,
                                                                  .StormOrigin = stormOrigin,
                                                                  .StormSize = stormDiameter,
                                                                  .SpeedInMPH = speedInMPH,
                                                                  .Mode = BGW_Instructions.ModeType.Method2}
                radarTime = Now

                Me.Dispose()

                bgw = New BackgroundWorker
                _userCancel = False
                _operationException = Nothing
                _runtime.Restart()

                With bgw
                    .WorkerReportsProgress = True
                    .WorkerSupportsCancellation = True
                    .RunWorkerAsync(bgwInstructions)
                End With
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Mode Method3 uses a band instead of a circle. The band is stormExtents_Miles wide, lies
        ''' across the bearing and is swept forward from a trailing edge to the current center's
        ''' edge each step. ETAs count from currentRadarTime rather than from the clock.
        ''' </summary>
        Public Sub Start_Linear(ByVal stormOrigin As LatLon, ByVal stormExtents_Miles As Double, ByVal bearingDegrees As Double,
                                ByVal speedInMPH As Double, ByVal evaluationMinutes As Integer, ByVal currentRadarTime As DateTime,
                                Optional ByVal incrementInMinutes As Integer = 5, Optional ByVal GetLocationName As Boolean = False)
            Try
                If Me.OperationIsBusy Then
                    Throw New ArgumentException("The operation is currently busy." & vbCrLf & vbCrLf &
                                                "Terminate the current operation before starting another one.")
                End If
                If stormOrigin Is Nothing Then Throw New ArgumentNullException("The storm origin instance cannot be null.")
                If stormExtents_Miles <= 0 Then _
                    Throw New ArgumentOutOfRangeException("Storm Extents", "The extents of the storm (in miles) must be a positive value." & _
                                                          vbCrLf)

                If bearingDegrees < 0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be a positive value." & _
                                                                                 vbCrLf)
                If bearingDegrees >= 360 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be less than 360°." & _
                                                                                    vbCrLf)
                If speedInMPH <= 0 Then Throw New ArgumentOutOfRangeException("Speed In Miles Per Hour",
                                                                              "The storm's speed must be a positive value." & _
                                                                              vbCrLf)
                If evaluationMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Evaluation Minutes",
                                                                                     "The evaluation time (in minutes) must be a " & _
                                                                                     "positive value." & vbCrLf)
                If incrementInMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Increment In Minutes",
                                                                                      "The increment must be a positive value." & _
                                                                                      vbCrLf)
                ' Set before the worker starts; bgw_DoWork reads it once into _evaluationStartDT.
                radarTime = currentRadarTime
                Dim bgwInstructions As New BGW_Instructions With {.BearingDegrees = bearingDegrees,
                                                                  .EvaluationMinutes = evaluationMinutes,
                                                                  .GetLocationName = GetLocationName,
                                                                  .IncrementInMinutes = incrementInMinutes,
                                                                  .StormOrigin = stormOrigin,
                                                                  .StormSize = stormExtents_Miles,
                                                                  .SpeedInMPH = speedInMPH,
                                                                  .Mode = BGW_Instructions.ModeType.Method3}

                Me.Dispose()

                bgw = New BackgroundWorker
                _userCancel = False
                _operationException = Nothing
                _runtime.Restart()

                With bgw
                    .WorkerReportsProgress = True
                    .WorkerSupportsCancellation = True
                    .RunWorkerAsync(bgwInstructions)
                End With
            Catch ex As Exception
                ' Unlike the other three start methods, any failure here is shown in a message box
                ' and not rethrown, including the busy check and every validation. The caller sees
                ' no exception, and no worker is started when a check fails.
                MsgBox("Error processing pathcast parameters.")
            End Try
        End Sub

        ''' <summary>
        ''' Mode Method4 uses the swept band of the first Start_Linear and also drops locations
        ''' outside the caller's boundary polygon. Unlike Method2, the run does not stop when the
        ''' storm center leaves the boundary.
        ''' </summary>
        Public Sub Start_Linear(ByVal stormOrigin As LatLon, ByVal stormExtents_Miles As Double, ByVal boundaryList As List(Of LatLon),
                                ByVal bearingDegrees As Double, ByVal speedInMPH As Double, ByVal evaluationMinutes As Integer,
                                ByVal currentRadarTime As DateTime, Optional ByVal incrementInMinutes As Integer = 5,
                                Optional ByVal GetLocationName As Boolean = False)
            Try
                ' Replaces the settings used for text output before any check runs. Even a
                ' rejected call therefore changes the settings that later runs of any start method
                ' format with.
                userSettings = MainMenu.userSettings
                If Me.OperationIsBusy Then
                    Throw New ArgumentException("The operation is currently busy." & vbCrLf & vbCrLf &
                                                "Terminate the current operation before starting another one.")
                End If
                If stormOrigin Is Nothing Then Throw New ArgumentNullException("The storm origin instance cannot be null.")
                If stormExtents_Miles <= 0 Then
                    Throw New ArgumentOutOfRangeException("Storm Extents", "The extents of the storm (in miles) must be a positive value." & _
                                                          vbCrLf)
                End If
                If boundaryList Is Nothing Then
                    Throw New ArgumentNullException("The collection of LatLon which represents" & vbCrLf &
                                                    "the boundary polygon cannot be null.")

                ElseIf boundaryList.Count < 3 Then
                    Throw New ArgumentOutOfRangeException("Polygon Vertex Count", "This is not a valid boundary polygon." & _
                                                          vbCrLf)

                End If
                If bearingDegrees < 0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be a positive value." & _
                                                                                 vbCrLf)
                If bearingDegrees >= 360 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "The bearing must be less than 360°." & _
                                                                                    vbCrLf)
                If speedInMPH <= 0 Then Throw New ArgumentOutOfRangeException("Speed In Miles Per Hour",
                                                                              "The storm's speed must be a positive value." & _
                                                                              vbCrLf)
                If evaluationMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Evaluation Minutes",
                                                                                     "The evaluation time (in minutes) must be a " & _
                                                                                     "positive value." & vbCrLf)
                If incrementInMinutes <= 0 Then Throw New ArgumentOutOfRangeException("Increment In Minutes",
                                                                                      "The increment must be a positive value." & _
                                                                                      vbCrLf)

                Dim stormOrigin_Boundary As New LatLonPolygon(boundaryList(0))
                For i = 1 To boundaryList.Count - 1
                    LatLonPolygon.AddVertex(stormOrigin_Boundary, boundaryList(i))
                Next

                radarTime = currentRadarTime
                Dim bgwInstructions As New BGW_Instructions With {.BearingDegrees = bearingDegrees,
                                                                  .Boundary = stormOrigin_Boundary,
                                                                  .EvaluationMinutes = evaluationMinutes,
                                                                  .GetLocationName = GetLocationName,
                                                                  .IncrementInMinutes = incrementInMinutes,
                                                                  .StormOrigin = stormOrigin,
                                                                  .StormSize = stormExtents_Miles,
                                                                  .SpeedInMPH = speedInMPH,
                                                                  .Mode = BGW_Instructions.ModeType.Method4}

                Me.Dispose()

                bgw = New BackgroundWorker
                _userCancel = False
                _operationException = Nothing
                _runtime.Restart()

                With bgw
                    .WorkerReportsProgress = True
                    .WorkerSupportsCancellation = True
                    .RunWorkerAsync(bgwInstructions)
                End With
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Only sets the Shared flag. The worker sees it at the start of its next step, calls
        ''' CancelAsync and leaves DoWork, after which OperationComplete is raised. The immediate
        ''' ProgressChanged, raised on the calling thread, lets listeners show
        ''' UserCancelledOperation at once; it is raised even when no run is active.
        ''' </summary>
        Public Sub CancelOperation()
            _userCancel = True
            Me.OnProgressChanged()
        End Sub

        ''' <summary>
        ''' Runs on a thread-pool thread. It reads its inputs from e.Argument, sets the Shared run
        ''' state, runs the stepping loop chosen by Mode, and builds the text output from the
        ''' collected results. Each loop follows one pattern per step: check for cancellation,
        ''' optionally name a nearby place, find candidate locations, keep new ones with an ETA,
        ''' report progress, update progress and timing, stop past the end time, and move the center
        ''' one increment.
        ''' </summary>
        Private Sub bgw_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgw.DoWork
            If e.Argument IsNot Nothing Then
                Try
                    ' CType throws if the argument is of another type; that lands in the Catch
                    ' below and is stored as the run's exception.
                    Dim bgwParams As BGW_Instructions = CType(e.Argument, BGW_Instructions)

                    If bgwParams IsNot Nothing Then
                        ' Gains one result per distinct location FullName. It stays Nothing until
                        ' the first match, which is why early progress reports carry Nothing.
                        Dim stormArea_USLocations As List(Of StormTrackingResults) = Nothing

                        Dim stormOrigin_Boundary As LatLonPolygon = Nothing

                        Dim evaluationStormOrigin As LatLon

                        Dim evaluationEndDT As DateTime
                        ' Basis for the search radius. Method1 and Method2 set it from the storm
                        ' size; in Method3 and Method4 it starts at zero and is computed once on
                        ' the first evaluated step.
                        Dim evaluationDistance As Double

                        Dim evaluationLocations_USLocations As List(Of USLocations)
                        Dim evaluationTimeStartDT As DateTime
                        Dim unqETAs As IOrderedEnumerable(Of DateTime)


                        ' Every ETA and evaluation time is an offset from radarTime, which every
                        ' Start overload assigns.
                        _evaluationStartDT = radarTime
                        _evaluationLocation = bgwParams.StormOrigin
                        ' End time is the start plus EvaluationMinutes; a step whose evaluation
                        ' time passes it ends the loop.
                        evaluationEndDT = _evaluationStartDT.AddMinutes(bgwParams.EvaluationMinutes)

                        ' The span plus one lets the minute counter, which starts at 1, reach the
                        ' end time. With 30 minutes and a 5-minute step, the counter takes the
                        ' values 1, 6, 11, 16, 21, 26 and 31. Matches at those steps get ETAs of
                        ' start +0, +5 and so on up to +30 minutes, and the pass at 31 stops the
                        ' loop after its report.
                        _totalCount = bgwParams.EvaluationMinutes + 1
                        _currentCount = 0


                        Select Case bgwParams.Mode
                            Case BGW_Instructions.ModeType.Method1

                                ' The search radius is half the diameter enlarged by 3 percent: a
                                ' 10-mile storm gives 10.3 miles and a radius of 5.15 miles around
                                ' the center.
                                evaluationDistance = bgwParams.StormSize * 1.03
                                _evaluationLocation = bgwParams.StormOrigin

                                ' The counter runs one ahead of elapsed minutes, which is why ETAs
                                ' use minute - 1 while the end test uses minute itself.
                                For minute As Integer = 1 To _totalCount Step bgwParams.IncrementInMinutes
                                    ' Cancellation is checked once per step, so a slow search
                                    ' delays it by up to one step. Leaving without setting
                                    ' e.Cancel still completes the worker normally, and the text
                                    ' output for this run is not built.
                                    If _userCancel Then
                                        bgw.CancelAsync()
                                        Exit Sub
                                    End If
                                    ' The 10-mile lookup is only for display. Its first hit names
                                    ' the current center for EvaluationEventArgs and plays no part
                                    ' in the results.
                                    If bgwParams.GetLocationName Then
                                        Dim usLoc As List(Of USLocations) = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, 10)
                                        If usLoc IsNot Nothing AndAlso usLoc.Count > 0 Then
                                            _evaluationLocationName = usLoc(0).FullName
                                        End If
                                    End If
                                    ' Candidates are every location within the radius of the
                                    ' current center, so this mode treats the storm's reach as a
                                    ' circle moving along the track.
                                    evaluationLocations_USLocations = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, evaluationDistance / 2D)

                                    If evaluationLocations_USLocations IsNot Nothing AndAlso _
                                    evaluationLocations_USLocations.Count > 0 Then

                                        If stormArea_USLocations Is Nothing Then
                                            stormArea_USLocations = New List(Of StormTrackingResults)
                                        End If

                                        ' Matching is by FullName, so a location is recorded only
                                        ' at the first step that reaches it and keeps that
                                        ' earliest ETA. Two locations sharing a FullName count as
                                        ' one, and each check scans the whole result list.
                                        For Each usl As USLocations In evaluationLocations_USLocations
                                            Dim unq = From str As StormTrackingResults In
                                                              stormArea_USLocations
                                                  Where str.Location.FullName = usl.FullName

                                            If unq IsNot Nothing AndAlso unq.Count = 0 Then
                                                ' At minute 1 the ETA is the start time itself; at
                                                ' minute 6 with a 5-minute step it is start + 5
                                                ' minutes.
                                                evaluationTimeStartDT = _evaluationStartDT.AddMinutes(minute - 1)
                                                ' Stores the current center as the storm location
                                                ' and the distance computed at the end of the
                                                ' previous step as the travel distance.
                                                stormArea_USLocations.Add(New StormTrackingResults(usl, _evaluationLocation, _evaluationDistanceInMiles, evaluationTimeStartDT))
                                            End If
                                        Next
                                    Else
                                        ' An empty search ends the loop before reporting. A
                                        ' stretch with no locations therefore stops the run before
                                        ' the end time, and the final list holds whatever was
                                        ' found up to here.
                                        Exit For
                                    End If
                                    ' The percentage argument is always 0. Listeners read the
                                    ' Shared _percentComplete instead. The UI thread gets a copy
                                    ' of the list, which the worker goes on appending to, and
                                    ' Nothing until the first match.
                                    bgw.ReportProgress(0, stormArea_USLocations?.ToList())
                                    ' The count grows by the step size. With 30 minutes and
                                    ' 5-minute steps it reaches 35 against a total of 31, so the
                                    ' ratio passes 1, about 1.13, and the progress args clamp it.
                                    _currentCount += bgwParams.IncrementInMinutes
                                    _percentComplete = _currentCount / _totalCount
                                    ' Measured from the original origin rather than the last step,
                                    ' so it is the whole distance from the start to the center
                                    ' just evaluated.
                                    _evaluationDistanceInMiles = Utilities.GetArcLengthDistance(bgwParams.StormOrigin, _evaluationLocation, Utilities.DistanceUnits.Miles)
                                    _evaluationDT = _evaluationStartDT.AddMinutes(minute)
                                    ' The end test follows the report and precedes the move, so
                                    ' the last evaluated center stays the displayed location once
                                    ' the run ends.
                                    If _evaluationDT > evaluationEndDT Then Exit For
                                    ' Moves the center one increment using the same bearing and
                                    ' speed every step; neither changes during a run.
                                    _evaluationLocation = Utilities.DetermineLocation(_evaluationLocation, bgwParams.SpeedInMPH,
                                                                                      bgwParams.BearingDegrees, bgwParams.IncrementInMinutes)
                                Next
                            Case BGW_Instructions.ModeType.Method2
                                ' Same radius rule as Method1: the diameter enlarged by 3 percent
                                ' and then halved.
                                evaluationDistance = bgwParams.StormSize * 1.03
                                _evaluationLocation = bgwParams.StormOrigin

                                For minute As Integer = 1 To _totalCount Step bgwParams.IncrementInMinutes
                                    If _userCancel Then
                                        bgw.CancelAsync()
                                        Exit Sub
                                    End If
                                    If bgwParams.GetLocationName Then
                                        Dim usLoc As List(Of USLocations) = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, 10)
                                        If usLoc IsNot Nothing AndAlso usLoc.Count > 0 Then
                                            _evaluationLocationName = usLoc(0).FullName
                                        End If
                                    End If
                                    evaluationLocations_USLocations = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, evaluationDistance / 2D)

                                    ' Unlike Method1, finding no candidates does not end the loop
                                    ' here; the step still reports and the storm moves on.
                                    If evaluationLocations_USLocations IsNot Nothing AndAlso evaluationLocations_USLocations.Count > 0 Then
                                        Dim visibleLocations As New List(Of USLocations)
                                        ' Above 2000 candidates the point-in-polygon test runs in
                                        ' parallel through PLINQ; otherwise a sequential query
                                        ' runs the test. Both select candidates outside the
                                        ' boundary, which are then removed, so the parallel
                                        ' query's order does not matter.
                                        If evaluationLocations_USLocations.Count > 2000 Then
                                            Dim visibleLocations_P = From loc As USLocations In evaluationLocations_USLocations.AsParallel
                                                                     Where LatLonPolygon.PointIsInPolygon(bgwParams.Boundary, New LatLonPoint(loc.Latitude, loc.Longitude)) = False
                                            ' The query is deferred, so Count runs the polygon
                                            ' test over all candidates and ToList runs it again.
                                            If visibleLocations_P.Count > 0 Then
                                                visibleLocations = visibleLocations_P.ToList
                                            End If
                                        Else
                                            Dim visibleLocations_1 = From loc As USLocations In evaluationLocations_USLocations
                                                                     Where LatLonPolygon.PointIsInPolygon(bgwParams.Boundary, New LatLonPoint(loc.Latitude, loc.Longitude)) = False
                                            If visibleLocations_1 IsNot Nothing AndAlso visibleLocations_1.Count > 0 Then
                                                visibleLocations = visibleLocations_1.ToList
                                            End If
                                        End If

                                        ' Removes each outside candidate by matching exact
                                        ' latitude and longitude. A candidate is removed only when
                                        ' exactly one entry has those coordinates, so candidates
                                        ' that share a position with another stay in the list.
                                        For Each visLoc As USLocations In visibleLocations
                                            Dim lat As Double = visLoc.Latitude
                                            Dim lon As Double = visLoc.Longitude

                                            Dim loc As IEnumerable(Of USLocations) = From location As USLocations In evaluationLocations_USLocations _
                                            Where (location.Latitude = lat AndAlso location.Longitude = lon)
                                            If loc IsNot Nothing AndAlso loc.Count = 1 Then evaluationLocations_USLocations.Remove(loc.First)
                                        Next

                                        ' If every candidate lay outside the boundary, the loop
                                        ' ends here without a report for this step.
                                        If evaluationLocations_USLocations.Count > 0 Then
                                            If stormArea_USLocations Is Nothing Then
                                                stormArea_USLocations = New List(Of StormTrackingResults)
                                            End If

                                            For Each usl As USLocations In evaluationLocations_USLocations
                                                Dim unq = From str As StormTrackingResults In _
                                                                  stormArea_USLocations
                                                      Where str.Location.FullName = usl.FullName

                                                If unq IsNot Nothing AndAlso unq.Count = 0 Then
                                                    evaluationTimeStartDT = _evaluationStartDT.AddMinutes(minute - 1)
                                                    stormArea_USLocations.Add(New StormTrackingResults(usl, _evaluationLocation, _evaluationDistanceInMiles, evaluationTimeStartDT))
                                                End If
                                            Next
                                        Else
                                            Exit For
                                        End If
                                    End If
                                    bgw.ReportProgress(0, stormArea_USLocations?.ToList())
                                    _currentCount += bgwParams.IncrementInMinutes
                                    _percentComplete = _currentCount / _totalCount
                                    _evaluationDistanceInMiles = Utilities.GetArcLengthDistance(bgwParams.StormOrigin, _evaluationLocation, Utilities.DistanceUnits.Miles)
                                    _evaluationDT = _evaluationStartDT.AddMinutes(minute)
                                    If _evaluationDT > evaluationEndDT Then Exit For
                                    _evaluationLocation = Utilities.DetermineLocation(_evaluationLocation, bgwParams.SpeedInMPH,
                                                                                      bgwParams.BearingDegrees, bgwParams.IncrementInMinutes)
                                    ' The check follows the move, so the last evaluated center is
                                    ' either the origin or a center inside the boundary.
                                    If LatLonPolygon.PointIsInPolygon(bgwParams.Boundary, _evaluationLocation) = False Then Exit For
                                Next
                            Case BGW_Instructions.ModeType.Method3

                                evaluationStormOrigin = bgwParams.StormOrigin
                                ' These are the bearings perpendicular to the track on each side.
                                ' A bearing of 45 gives a left bearing of -45, wrapped to 315, and
                                ' a right bearing of 135.
                                Dim evalBearing_Left As Double = bgwParams.BearingDegrees - 90D
                                Dim evalBearing_Right As Double = bgwParams.BearingDegrees + 90D
                                If evalBearing_Left < 0 Then evalBearing_Left += 360D
                                If evalBearing_Right < 0 Then evalBearing_Right += 360D
                                ' The two ends of the band's starting edge: points half the storm
                                ' extent to each side of the origin along the perpendicular
                                ' bearings.
                                Dim evalLocation_Left_Initial_1 As LatLon = Utilities.GetDestinationLocation(evaluationStormOrigin, evalBearing_Left, bgwParams.StormSize / 2D)
                                Dim evalLocation_Right_Initial_1 As LatLon = Utilities.GetDestinationLocation(evaluationStormOrigin, evalBearing_Right, bgwParams.StormSize / 2D)

                                ' The stepping center begins at the origin; the first pass
                                ' evaluates nothing and only moves it.
                                _evaluationLocation = evaluationStormOrigin

                                ' Ends of the band's trailing edge for the current step. They are
                                ' Nothing until the first evaluated step, which sets them to the
                                ' origin edge.
                                Dim stormOrigin_LeftBoundary_Initial As LatLon = Nothing
                                Dim stormOrigin_RightBoundary_Initial As LatLon = Nothing

                                For minute As Integer = 1 To _totalCount Step bgwParams.IncrementInMinutes
                                    If _userCancel Then
                                        bgw.CancelAsync()
                                        Exit Sub
                                    End If
                                    If bgwParams.GetLocationName Then
                                        Dim usLoc As List(Of USLocations) = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, 10)
                                        If usLoc IsNot Nothing AndAlso usLoc.Count > 0 Then
                                            _evaluationLocationName = usLoc(0).FullName
                                        End If
                                    End If
                                    ' The first pass, at minute 1, does no search because a band
                                    ' needs two edges; it only reports and moves the center away
                                    ' from the origin.
                                    If minute > 1 Then
                                        Dim evalLocation_Left_Initial_2 As LatLon = Utilities.GetDestinationLocation(_evaluationLocation, evalBearing_Left, bgwParams.StormSize / 2D)
                                        Dim evalLocation_Right_Initial_2 As LatLon = Utilities.GetDestinationLocation(_evaluationLocation, evalBearing_Right, bgwParams.StormSize / 2D)

                                        ' On the first evaluated step the band runs from the
                                        ' origin edge to the current edge. Afterward the trailing
                                        ' edge is the perpendicular through the most recently
                                        ' added location, so the band spans from that location to
                                        ' the current center. With no matches yet, the trailing
                                        ' edge stays at the origin and the band keeps lengthening
                                        ' from there.
                                        If stormOrigin_LeftBoundary_Initial Is Nothing Then
                                            stormOrigin_LeftBoundary_Initial = evalLocation_Left_Initial_1
                                            stormOrigin_RightBoundary_Initial = evalLocation_Right_Initial_1
                                        Else
                                            If stormArea_USLocations IsNot Nothing AndAlso stormArea_USLocations.Count > 0 Then
                                                ' Uses the location's own coordinates, not the storm
                                                ' center stored with it.
                                                Dim currentLat As Double = stormArea_USLocations(stormArea_USLocations.Count - 1).Location.Latitude
                                                Dim currentLon As Double = stormArea_USLocations(stormArea_USLocations.Count - 1).Location.Longitude
                                                Dim prevLoc As LatLon = New LatLon(currentLat, currentLon)
                                                stormOrigin_LeftBoundary_Initial = Utilities.GetDestinationLocation(prevLoc, evalBearing_Left, bgwParams.StormSize / 2D)
                                                stormOrigin_RightBoundary_Initial = Utilities.GetDestinationLocation(prevLoc, evalBearing_Right, bgwParams.StormSize / 2D)
                                            End If
                                        End If

                                        ' The vertices go left-trailing, right-trailing,
                                        ' right-leading, left-leading, which traces the band's
                                        ' outline in order around its edge.
                                        stormOrigin_Boundary = New LatLonPolygon(stormOrigin_LeftBoundary_Initial)
                                        LatLonPolygon.AddVertex(stormOrigin_Boundary, stormOrigin_RightBoundary_Initial)
                                        LatLonPolygon.AddVertex(stormOrigin_Boundary, evalLocation_Right_Initial_2)
                                        LatLonPolygon.AddVertex(stormOrigin_Boundary, evalLocation_Left_Initial_2)

                                        ' Midpoint of a diagonal of the first band, from the
                                        ' origin's left end to the current right end; the distance
                                        ' to that end is half the diagonal and becomes the search
                                        ' radius.
                                        Dim lat As Double = (evalLocation_Left_Initial_1.Latitude + evalLocation_Right_Initial_2.Latitude) / 2D
                                        Dim lon As Double = (evalLocation_Left_Initial_1.Longitude + evalLocation_Right_Initial_2.Longitude) / 2D

                                        Dim center As New LatLon(lat, lon)

                                        ' For a Double, = Nothing compares with zero, so the
                                        ' radius is computed on the first evaluated step only and
                                        ' reused after that. For a 10-mile extent and a first band
                                        ' 5 miles long, the diagonal is about 11.2 miles and the
                                        ' radius about 5.6.
                                        If evaluationDistance = Nothing Then
                                            evaluationDistance = Utilities.GetArcLengthDistance(center, evalLocation_Left_Initial_1, Utilities.DistanceUnits.Miles)
                                        End If

                                        ' The search circle is centered on the current storm
                                        ' center, not on the band's midpoint; the band test below
                                        ' then trims the candidates.
                                        evaluationLocations_USLocations = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, evaluationDistance)

                                        If evaluationLocations_USLocations IsNot Nothing AndAlso evaluationLocations_USLocations.Count > 0 Then
                                            ' Walks backward so removing an element does not shift
                                            ' the ones still to be visited.
                                            For z As Integer = evaluationLocations_USLocations.Count - 1 To 0 Step -1
                                                Dim usl As USLocations = evaluationLocations_USLocations(z)
                                                ' A candidate outside the band polygon is dropped;
                                                ' the test takes a LatLonPoint built from the
                                                ' candidate's coordinates.
                                                If LatLonPolygon.PointIsInPolygon(stormOrigin_Boundary, New LatLonPoint(usl.Latitude, usl.Longitude)) = False Then
                                                    evaluationLocations_USLocations.Remove(usl)
                                                End If
                                            Next

                                            If evaluationLocations_USLocations.Count > 0 Then
                                                If stormArea_USLocations Is Nothing Then stormArea_USLocations = New List(Of StormTrackingResults)

                                                For Each usl As USLocations In evaluationLocations_USLocations
                                                    Dim unq = From str As StormTrackingResults In _
                                                                      stormArea_USLocations
                                                          Where str.Location.FullName = usl.FullName

                                                    If unq IsNot Nothing AndAlso unq.Count = 0 Then
                                                        evaluationTimeStartDT = _evaluationStartDT.AddMinutes(minute - 1)
                                                        stormArea_USLocations.Add(New StormTrackingResults(usl, _evaluationLocation, _evaluationDistanceInMiles, evaluationTimeStartDT))
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                    ' Reports on every pass, including the first pass and steps
                                    ' that added nothing.
                                    bgw.ReportProgress(0, stormArea_USLocations?.ToList())
                                    _currentCount += bgwParams.IncrementInMinutes
                                    _percentComplete = _currentCount / _totalCount
                                    _evaluationDistanceInMiles = Utilities.GetArcLengthDistance(bgwParams.StormOrigin, _evaluationLocation, Utilities.DistanceUnits.Miles)
                                    _evaluationDT = _evaluationStartDT.AddMinutes(minute)
                                    If _evaluationDT > evaluationEndDT Then Exit For
                                    _evaluationLocation = Utilities.DetermineLocation(_evaluationLocation, bgwParams.SpeedInMPH,
                                                                                      bgwParams.BearingDegrees, bgwParams.IncrementInMinutes)
                                Next

                            Case BGW_Instructions.ModeType.Method4

                                evaluationStormOrigin = bgwParams.StormOrigin
                                ' Same perpendicular bearings as Method3, but the loops wrap both
                                ' into range. A bearing of 300 gives a left bearing of 210 and a
                                ' right bearing of 390, wrapped to 30; a bearing of 10 gives a
                                ' left bearing of -80, wrapped to 280.
                                Dim evalBearing_Left As Double = bgwParams.BearingDegrees - 90D
                                Dim evalBearing_Right As Double = bgwParams.BearingDegrees + 90D
                                While evalBearing_Left < 0
                                    evalBearing_Left += 360D
                                End While
                                While evalBearing_Left > 360
                                    evalBearing_Left -= 360D
                                End While

                                While evalBearing_Right < 0
                                    evalBearing_Right += 360D
                                End While
                                While evalBearing_Right > 360
                                    evalBearing_Right -= 360D
                                End While
                                Dim evalLocation_Left_Initial_1 As LatLon = Utilities.GetDestinationLocation(evaluationStormOrigin, evalBearing_Left, bgwParams.StormSize / 2D)
                                Dim evalLocation_Right_Initial_1 As LatLon = Utilities.GetDestinationLocation(evaluationStormOrigin, evalBearing_Right, bgwParams.StormSize / 2D)

                                _evaluationLocation = evaluationStormOrigin

                                Dim stormOrigin_LeftBoundary_Initial As LatLon = Nothing
                                Dim stormOrigin_RightBoundary_Initial As LatLon = Nothing

                                For minute As Integer = 1 To _totalCount Step bgwParams.IncrementInMinutes
                                    If _userCancel Then
                                        bgw.CancelAsync()
                                        Exit Sub
                                    End If
                                    If bgwParams.GetLocationName Then
                                        Dim usLoc As List(Of USLocations) = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, 10)
                                        If usLoc IsNot Nothing AndAlso usLoc.Count > 0 Then
                                            _evaluationLocationName = usLoc(0).FullName
                                        End If
                                    End If
                                    If minute > 1 Then
                                        Dim evalLocation_Left_Initial_2 As LatLon = Utilities.GetDestinationLocation(_evaluationLocation, evalBearing_Left, bgwParams.StormSize / 2D)
                                        Dim evalLocation_Right_Initial_2 As LatLon = Utilities.GetDestinationLocation(_evaluationLocation, evalBearing_Right, bgwParams.StormSize / 2D)

                                        ' Same trailing-edge rule as Method3: first the origin
                                        ' edge, then the edge through the last recorded location.
                                        If stormOrigin_LeftBoundary_Initial Is Nothing Then
                                            stormOrigin_LeftBoundary_Initial = evalLocation_Left_Initial_1
                                            stormOrigin_RightBoundary_Initial = evalLocation_Right_Initial_1
                                        Else
                                            If stormArea_USLocations IsNot Nothing AndAlso stormArea_USLocations.Count > 0 Then
                                                Dim currentLat As Double = stormArea_USLocations(stormArea_USLocations.Count - 1).Location.Latitude
                                                Dim currentLon As Double = stormArea_USLocations(stormArea_USLocations.Count - 1).Location.Longitude
                                                Dim prevLoc As LatLon = New LatLon(currentLat, currentLon)
                                                stormOrigin_LeftBoundary_Initial = Utilities.GetDestinationLocation(prevLoc, evalBearing_Left, bgwParams.StormSize / 2D)
                                                stormOrigin_RightBoundary_Initial = Utilities.GetDestinationLocation(prevLoc, evalBearing_Right, bgwParams.StormSize / 2D)
                                            End If
                                        End If

                                        stormOrigin_Boundary = New LatLonPolygon(stormOrigin_LeftBoundary_Initial)
                                        LatLonPolygon.AddVertex(stormOrigin_Boundary, stormOrigin_RightBoundary_Initial)
                                        LatLonPolygon.AddVertex(stormOrigin_Boundary, evalLocation_Right_Initial_2)
                                        LatLonPolygon.AddVertex(stormOrigin_Boundary, evalLocation_Left_Initial_2)

                                        Dim lat As Double = (evalLocation_Left_Initial_1.Latitude + evalLocation_Right_Initial_2.Latitude) / 2D
                                        Dim lon As Double = (evalLocation_Left_Initial_1.Longitude + evalLocation_Right_Initial_2.Longitude) / 2D

                                        Dim center As New LatLon(lat, lon)

                                        ' As in Method3, the radius is set once from the first
                                        ' band and reused.
                                        If evaluationDistance = Nothing Then
                                            evaluationDistance = Utilities.GetArcLengthDistance(center, evalLocation_Left_Initial_1, Utilities.DistanceUnits.Miles)
                                        End If

                                        evaluationLocations_USLocations = USLocations.GetLocationsWithinStatedDistance(_evaluationLocation, evaluationDistance)

                                        If evaluationLocations_USLocations IsNot Nothing AndAlso evaluationLocations_USLocations.Count > 0 Then
                                            For z As Integer = evaluationLocations_USLocations.Count - 1 To 0 Step -1
                                                Dim usl As USLocations = evaluationLocations_USLocations(z)
                                                Dim uslLatLonPoint As New LatLonPoint(usl.Latitude, usl.Longitude)
                                                ' A candidate must lie inside both the swept band
                                                ' and the caller's boundary; failing either test
                                                ' removes it.
                                                If LatLonPolygon.PointIsInPolygon(stormOrigin_Boundary, uslLatLonPoint) = False OrElse _
                                                LatLonPolygon.PointIsInPolygon(bgwParams.Boundary, uslLatLonPoint) = False Then
                                                    evaluationLocations_USLocations.Remove(usl)
                                                End If
                                            Next

                                            If evaluationLocations_USLocations.Count > 0 Then
                                                If stormArea_USLocations Is Nothing Then stormArea_USLocations = New List(Of StormTrackingResults)

                                                For Each usl As USLocations In evaluationLocations_USLocations
                                                    Dim unq = From str As StormTrackingResults In _
                                                                      stormArea_USLocations
                                                          Where str.Location.FullName = usl.FullName

                                                    If unq IsNot Nothing AndAlso unq.Count = 0 Then
                                                        evaluationTimeStartDT = _evaluationStartDT.AddMinutes(minute - 1)
                                                        stormArea_USLocations.Add(New StormTrackingResults(usl, _evaluationLocation, _evaluationDistanceInMiles, evaluationTimeStartDT))
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                    bgw.ReportProgress(0, stormArea_USLocations?.ToList())
                                    _currentCount += bgwParams.IncrementInMinutes
                                    _percentComplete = _currentCount / _totalCount
                                    _evaluationDistanceInMiles = Utilities.GetArcLengthDistance(bgwParams.StormOrigin, _evaluationLocation, Utilities.DistanceUnits.Miles)
                                    _evaluationDT = _evaluationStartDT.AddMinutes(minute)
                                    If _evaluationDT > evaluationEndDT Then Exit For
                                    ' Method4 has no boundary exit, so the storm keeps stepping
                                    ' until the end time even outside the boundary, and only the
                                    ' band-and-boundary test limits results.
                                    _evaluationLocation = Utilities.DetermineLocation(_evaluationLocation, bgwParams.SpeedInMPH,
                                                                                      bgwParams.BearingDegrees, bgwParams.IncrementInMinutes)
                                Next
                        End Select

                        ' Reached only when the stepping loop finishes; a cancelled run or an
                        ' exception returns earlier, leaving the previous text in place.
                        If stormArea_USLocations IsNot Nothing AndAlso stormArea_USLocations.Count > 0 Then
                            ' Distinct ETAs in ascending order; each becomes one group of output
                            ' lines.
                            unqETAs = (From str As StormTrackingResults In stormArea_USLocations
                                       Select str.ETA).Distinct.OrderBy(Function(ETA) ETA)

                            If unqETAs IsNot Nothing AndAlso unqETAs.Count > 0 Then
                                Dim output As New System.Text.StringBuilder
                                For Each etaDT As DateTime In unqETAs
                                    ' Rounds the ETA to the nearest minute for display: 14:07:45
                                    ' becomes 14:08 and 14:07:20 becomes 14:07. Every ETA is the
                                    ' start time plus whole minutes, so all ETAs share the same
                                    ' seconds and round the same way.
                                    Dim etaDT_Sorted As New DateTime(etaDT.Year, etaDT.Month, etaDT.Day, etaDT.Hour, etaDT.Minute, 0)
                                    If etaDT.Second >= 30 Then
                                        etaDT_Sorted = etaDT_Sorted.AddMinutes(1)
                                    End If

                                    ' Locations arriving at exactly this ETA, in alphabetical
                                    ' order of full name.
                                    Dim unqLocations As IOrderedEnumerable(Of StormTrackingResults) = _
                                    (From str As StormTrackingResults In stormArea_USLocations
                                     Where str.ETA = etaDT
                                     Order By str.Location.FullName)

                                    If unqLocations IsNot Nothing AndAlso unqLocations.Count > 0 Then
                                        For Each item As StormTrackingResults In unqLocations
                                            ' getPathcastOutput supplies a format string; its {0}
                                            ' receives the rounded time formatted with
                                            ' getTimeFormat and its {1} receives the city name.
                                            output.AppendLine(String.Format(userSettings.getPathcastOutput(), etaDT_Sorted.ToString(userSettings.getTimeFormat()), item.Location.CityName))
                                        Next
                                        ' A nonzero setting puts a blank line after each time
                                        ' group.
                                        If userSettings.GroupPathcastByTime() <> 0 Then
                                            output.AppendLine()
                                        End If
                                    End If
                                Next

                                If output.Length > 0 Then _textualResults = output.ToString
                            End If

                        End If
                    End If
                Catch ex As Exception
                    ' The error is kept for OperationCompletedEventArgs rather than rethrown.
                    ' RunWorkerCompleted still runs and raises OperationComplete, with Results
                    ' holding the last reported list.
                    _operationException = ex
                    bgw.CancelAsync()
                    Exit Sub
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Raised by the worker's ReportProgress. BackgroundWorker delivers it through the
        ''' synchronization context captured at RunWorkerAsync, so when started from a UI thread it
        ''' runs there and handlers may touch controls.
        ''' </summary>
        Private Sub bgw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
            If e.UserState IsNot Nothing Then
                ' A Nothing state is ignored, so Results keeps the last non-empty list. The list
                ' assigned is a copy that the worker no longer changes.
                _results = CType(e.UserState, List(Of StormTrackingResults))
            End If
            ' Raised after Results is updated, so handlers of the tracker's event already see the
            ' new list.
            Me.OnProgressChanged()
        End Sub

        ''' <summary>
        ''' Stops the stopwatch before raising OperationComplete, so the Elapsed reported at
        ''' completion is final. The framework's e.Error and e.Cancelled are not passed on; the
        ''' outcome is read from the Shared error and cancel fields.
        ''' </summary>
        Private Sub bgw_RunWorkerCompleted(ByVal sender As Object, e As RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
            _runtime.Stop()
            Me.OnCompleted()
        End Sub
#End Region


#Region "Custom Classes"
        ''' <summary>
        ''' One location reached by the storm, with the storm center when it was recorded, the
        ''' distance traveled and the arrival time; all values are fixed at construction and exposed
        ''' read-only.
        ''' </summary>
        Public Class StormTrackingResults
            Private _location As USLocations
            Private _stormLocation As LatLon
            Private _stormTravelMiles As Double
            Private _eTA As DateTime


#Region "Initialization"
            ''' <summary>
            ''' Rejects a null location or storm location and a negative distance; a distance of
            ''' zero is allowed.
            ''' </summary>
            Public Sub New(ByVal location As USLocations, ByVal stormLocation As LatLon, ByVal stormTravelMiles As Double,
                           ByVal eta As DateTime)
                Try
                    If location Is Nothing Then Throw New ArgumentNullException("The instance of USLocations cannot be null.")
                    If stormLocation Is Nothing Then Throw New ArgumentNullException("The storm location cannot be null.")
                    If stormTravelMiles < 0 Then
                        Throw New ArgumentOutOfRangeException("Storm Travel Miles", "The travel distance must be a non-negative value." & _
                                                              vbCrLf)
                    End If
                    _location = location
                    _stormLocation = stormLocation
                    _stormTravelMiles = stormTravelMiles
                    _eTA = eta
                Catch ex As Exception
                    Throw
                End Try
            End Sub
#End Region


#Region "Public Properties"
            Public ReadOnly Property ETA As DateTime
                Get
                    Return _eTA
                End Get
            End Property

            ''' <summary>
            ''' Date and time parts use the current culture's long or short patterns.
            ''' TwentyFourHourTimeOnly uses HH:mm, for example 14:05, and a value not listed returns
            ''' an empty string.
            ''' </summary>
            Public ReadOnly Property ETA_String(Optional ByVal format As DateTimeFormat = DateTimeFormat.LongDateLongTime) As String
                Get
                    Select Case format
                        Case DateTimeFormat.LongDateLongTime
                            Return _eTA.ToLongDateString & " " & _eTA.ToLongTimeString
                        Case DateTimeFormat.LongDateOnly
                            Return _eTA.ToLongDateString
                        Case DateTimeFormat.LongDateShortTime
                            Return _eTA.ToLongDateString & " " & _eTA.ToShortTimeString
                        Case DateTimeFormat.LongTimeOnly
                            Return _eTA.ToLongTimeString
                        Case DateTimeFormat.ShortDateLongTime
                            Return _eTA.ToShortDateString & " " & _eTA.ToLongTimeString
                        Case DateTimeFormat.ShortDateOnly
                            Return _eTA.ToShortDateString
                        Case DateTimeFormat.ShortDateShortTime
                            Return _eTA.ToShortDateString & " " & _eTA.ToShortTimeString
                        Case DateTimeFormat.ShortTimeOnly
                            Return _eTA.ToShortTimeString
                        Case DateTimeFormat.TwentyFourHourTimeOnly
                            Return _eTA.ToString("HH:mm")
                        Case Else
                            Return String.Empty
                    End Select
                End Get
            End Property

            Public ReadOnly Property Location As USLocations
                Get
                    Return _location
                End Get
            End Property

            Public ReadOnly Property StormLocation As LatLon
                Get
                    Return _stormLocation
                End Get
            End Property

            Public ReadOnly Property StormTravelMiles As Double
                Get
                    Return _stormTravelMiles
                End Get
            End Property

            ''' <summary>
            ''' Places below 0 or above 8 fall back to 1. With the fixed-point f format, 12.37 miles
            ''' and 1 place gives "12.4 Miles", with the decimal separator set by the current
            ''' culture.
            ''' </summary>
            Public ReadOnly Property StormTravelMiles_String(Optional ByVal decimalPlaces As Integer = 1) As String
                Get
                    If decimalPlaces < 0 OrElse decimalPlaces > 8 Then decimalPlaces = 1
                    Dim format = "f" & decimalPlaces.ToString
                    Return _stormTravelMiles.ToString(format) & " " & "Miles"
                End Get
            End Property
#End Region


#Region "Overridden Subs and Functions"
            ''' <summary>
            ''' Builds three lines: the storm center to six decimal places, the ETA as short date
            ''' and long time, and the location's full name. AppendLine ends each with the
            ''' environment newline, including the last.
            ''' </summary>
            Public Overrides Function ToString() As String
                Dim locationInfo As New System.Text.StringBuilder
                locationInfo.AppendLine(String.Format("Storm Center: Latitude: {0} / Longitude: {1}", _
                                                      _stormLocation.Latitude_String(6), _stormLocation.Longitude_String(6)))
                locationInfo.AppendLine("ETA: " & Me.ETA_String(DateTimeFormat.ShortDateLongTime))
                locationInfo.AppendLine("Location: " & _location.FullName)
                Return locationInfo.ToString
            End Function

            ''' <summary>
            ''' Splits on carriage return and line feed as separate characters, so each CRLF yields
            ''' an empty piece that the blank-line test drops. The remaining lines are trimmed and
            ''' re-indented by prefaceSpaces, which falls back to 0 outside 0 to 10.
            ''' </summary>
            Public Overloads Function ToString(ByVal prefaceSpaces As Integer) As String
                Dim output As New System.Text.StringBuilder
                If prefaceSpaces < 0 OrElse prefaceSpaces > 10 Then prefaceSpaces = 0
                Dim lines() As String = Me.ToString.Split(vbCrLf.ToCharArray())
                For Each line As String In lines
                    If line.Trim <> String.Empty Then
                        output.AppendLine(Space(prefaceSpaces) & line.Trim)
                    End If
                Next
                Return output.ToString
            End Function
#End Region

        End Class

        ''' <summary>
        ''' Carries one run's inputs from a start method to bgw_DoWork as the RunWorkerAsync
        ''' argument. Boundary is set only for Method2 and Method4, the modes that read it.
        ''' StormSize holds the diameter for Method1 and Method2 and the band width for Method3 and
        ''' Method4.
        ''' </summary>
        Private Class BGW_Instructions
            Public Mode As ModeType
            Public StormOrigin As LatLon
            Public StormSize As Double
            Public Boundary As LatLonPolygon
            Public BearingDegrees As Double
            Public EvaluationMinutes As Integer
            Public SpeedInMPH As Double
            Public GetLocationName As Boolean
            Public IncrementInMinutes As Integer

            ''' <summary>
            ''' Selects the stepping loop: Method1 is a circle only, Method2 a circle within a
            ''' boundary, Method3 a swept band, Method4 a swept band within a boundary. Each start
            ''' method sets exactly one of them.
            ''' </summary>
            Public Enum ModeType
                Method1
                Method2
                Method3
                Method4
            End Enum
        End Class

        ''' <summary>
        ''' Holds no data of its own; every property reads the tracker's Shared fields when called,
        ''' so values reflect the run's state at read time rather than when the event was raised.
        ''' Its name matches System.ComponentModel.ProgressChangedEventArgs, which is why
        ''' bgw_ProgressChanged spells out the framework type in full.
        ''' </summary>
        Public Class ProgressChangedEventArgs
            Inherits EventArgs


#Region "Public Properties"
            ''' <summary>
            ''' Returns a new EvaluationEventArgs on each access, which likewise reads the Shared
            ''' fields directly.
            ''' </summary>
            Public ReadOnly Property Evaluation As EvaluationEventArgs
                Get
                    Return New EvaluationEventArgs
                End Get
            End Property

            ''' <summary>
            ''' Overshoot is clamped to 1. The final branch is reached only when _percentComplete is
            ''' NaN, since every comparison with NaN is false.
            ''' </summary>
            Public ReadOnly Property PercentComplete As Double
                Get
                    If _percentComplete <= 1 Then
                        Return _percentComplete
                    ElseIf _percentComplete > 1 Then
                        Return 1
                    Else
                        Return 0
                    End If
                End Get
            End Property

            ''' <summary>
            ''' The p format multiplies by 100: 0.4194 with 1 place shows as 41.9 percent, with
            ''' spacing and symbol set by the current culture. Places outside 0 to 4 fall back to 1.
            ''' </summary>
            Public ReadOnly Property PercentComplete_String(Optional ByVal decimalPlaces As Integer = 1) As String
                Get
                    If decimalPlaces < 0 OrElse decimalPlaces > 4 Then decimalPlaces = 1
                    Dim format As String = "p" & decimalPlaces.ToString
                    Return Me.PercentComplete.ToString(format)
                End Get
            End Property

            ''' <summary>
            ''' Scales to a whole number for a progress bar: 30/31, about 0.968, gives 97, and a
            ''' clamped 1 gives 100.
            ''' </summary>
            Public ReadOnly Property PercentCompleteForProgressBar As Integer
                Get
                    Return CInt(Me.PercentComplete * 100)
                End Get
            End Property

            Public ReadOnly Property CurrentCount As Integer
                Get
                    Return _currentCount
                End Get
            End Property

            Public ReadOnly Property CurrentCount_String As String
                Get
                    Return _currentCount.ToString("n0")

                End Get
            End Property

            Public ReadOnly Property TotalCount As Integer
                Get
                    Return _totalCount
                End Get
            End Property

            Public ReadOnly Property TotalCount_String As String
                Get
                    Return _totalCount.ToString("n0")
                End Get
            End Property

            ''' <summary>
            ''' Stays True after a cancelled run until the next start method clears it.
            ''' </summary>
            Public ReadOnly Property UserCancelledOperation As Boolean
                Get
                    Return _userCancel
                End Get
            End Property

            Public ReadOnly Property Elapsed As TimeSpan
                Get
                    Return _runtime.Elapsed
                End Get
            End Property

            Public ReadOnly Property Elapsed_String As String
                Get
                    ' Runs longer than an hour pass True as the third argument to
                    ' Utilities.ConvertSecsToString; shorter runs pass False.
                    If _runtime.Elapsed.TotalSeconds > 3600 Then
                        Return Utilities.ConvertSecsToString(Me.Elapsed.TotalSeconds, False, True)
                    Else
                        Return Utilities.ConvertSecsToString(Me.Elapsed.TotalSeconds, False, False)
                    End If
                End Get
            End Property
#End Region


#Region "Public Sub and Functions"
#End Region


            ''' <summary>
            ''' Describes the storm center of the step just reported, read live from the Shared
            ''' fields.
            ''' </summary>
            Public Class EvaluationEventArgs
                Inherits EventArgs

                Public ReadOnly Property CurrentEvaluationLocation As LatLon
                    Get
                        Return _evaluationLocation
                    End Get
                End Property

                ''' <summary>
                ''' prefixSpaces from 1 to 49 indents every line, and any other value leaves the
                ''' coordinate lines unindented. The name line appears only when a place name has
                ''' been found, and the last line has no trailing newline.
                ''' </summary>
                Public ReadOnly Property CurrentEvaluationLocation_String(Optional ByVal prefixSpaces As Integer = 0,
                                                                          Optional ByVal decimalPlaces As Integer = 4) As String
                    Get
                        ' Nothing before any run has started, so the property returns an empty
                        ' string then.
                        If _evaluationLocation IsNot Nothing Then
                            Dim locationInfo As New System.Text.StringBuilder

                            If prefixSpaces > 0 AndAlso prefixSpaces < 50 Then
                                ' display with the indicated spaces
                                If Not String.IsNullOrWhiteSpace(_evaluationLocationName) Then
                                    locationInfo.AppendLine(Space(prefixSpaces) & _evaluationLocationName)
                                End If
                                locationInfo.AppendLine(String.Format("{0}Latitude: {1}", Space(prefixSpaces), _
                                                                      _evaluationLocation.Latitude_String(decimalPlaces)))
                                locationInfo.AppendFormat("{0}Longitude: {1}", Space(prefixSpaces),
                                                                       _evaluationLocation.Longitude_String(decimalPlaces))
                            Else
                                ' display with NO spaces 
                                If Not String.IsNullOrWhiteSpace(_evaluationLocationName) Then
                                    locationInfo.AppendLine(Space(prefixSpaces) & _evaluationLocationName)
                                End If
                                locationInfo.AppendLine("Latitude: " & _evaluationLocation.Latitude_String(decimalPlaces))
                                locationInfo.Append("Longitude: " & _evaluationLocation.Longitude_String(decimalPlaces))
                            End If
                            Return locationInfo.ToString
                        Else
                            Return String.Empty
                        End If
                    End Get
                End Property

                ''' <summary>
                ''' Distance in miles from the original origin to the center of the step just
                ''' finished.
                ''' </summary>
                Public ReadOnly Property EvaluationDistanceFromOrigin As Double
                    Get
                        Return _evaluationDistanceInMiles
                    End Get
                End Property

                ''' <summary>
                ''' The n format adds group separators: 1234.56 with 1 place gives "1,234.6 Miles"
                ''' under an English culture. Places outside 0 to 4 fall back to 1, and prefixSpaces
                ''' from 1 to 49 indents the text.
                ''' </summary>
                Public ReadOnly Property EvaluationDistanceFromOrigin_String(Optional ByVal prefixSpaces As Integer = 0,
                                                                             Optional ByVal decimalPlaces As Integer = 1) As String
                    Get
                        If decimalPlaces < 0 OrElse decimalPlaces > 4 Then decimalPlaces = 1
                        Dim format As String = "n" & decimalPlaces.ToString
                        If prefixSpaces > 0 AndAlso prefixSpaces < 50 Then
                            Return String.Format("{0}{1} Miles", Space(prefixSpaces), _evaluationDistanceInMiles.ToString(format))
                        Else
                            Return String.Format("{0} Miles", _evaluationDistanceInMiles.ToString(format))
                        End If
                    End Get
                End Property

                ''' <summary>
                ''' One minute counter ahead of the ETA given to locations found in the same step;
                ''' this is the value tested against the run's end time.
                ''' </summary>
                Public ReadOnly Property EvaluationDateTime As DateTime
                    Get
                        Return _evaluationDT
                    End Get
                End Property

                ''' <summary>
                ''' prefixSpaces from 1 to 49 adds an indent before the formatted time, and other
                ''' values format without one. A format value not listed returns an empty string.
                ''' </summary>
                Public ReadOnly Property EvaluationDateTime_String(Optional ByVal prefixSpaces As Integer = 0,
                                                                   Optional ByVal format As DateTimeFormat = DateTimeFormat.LongDateLongTime) As String
                    Get
                        If prefixSpaces > 0 AndAlso prefixSpaces < 50 Then
                            Select Case format
                                Case DateTimeFormat.LongDateLongTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationDT.ToLongDateString, _evaluationDT.ToLongTimeString())
                                Case DateTimeFormat.LongDateOnly
                                    Return _evaluationDT.ToLongDateString
                                Case DateTimeFormat.LongDateShortTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationDT.ToLongDateString, _evaluationDT.ToShortTimeString())
                                Case DateTimeFormat.LongTimeOnly
                                    Return Space(prefixSpaces) & _evaluationDT.ToLongTimeString
                                Case DateTimeFormat.ShortDateLongTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationDT.ToShortDateString, _evaluationDT.ToLongTimeString())
                                Case DateTimeFormat.ShortDateOnly
                                    Return Space(prefixSpaces) & _evaluationDT.ToShortDateString
                                Case DateTimeFormat.ShortDateShortTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationDT.ToShortDateString, _evaluationDT.ToShortTimeString())
                                Case DateTimeFormat.ShortTimeOnly
                                    Return Space(prefixSpaces) & _evaluationDT.ToShortTimeString
                                Case DateTimeFormat.TwentyFourHourTimeOnly
                                    Return Space(prefixSpaces) & _evaluationDT.ToString("HH:mm")
                                Case Else
                                    Return String.Empty
                            End Select
                        Else
                            Select Case format
                                Case DateTimeFormat.LongDateLongTime
                                    Return String.Format("{0} {1}", _evaluationDT.ToLongDateString, _evaluationDT.ToLongTimeString())
                                Case DateTimeFormat.LongDateOnly
                                    Return _evaluationDT.ToLongDateString
                                Case DateTimeFormat.LongDateShortTime
                                    Return String.Format("{0} {1}", _evaluationDT.ToLongDateString, _evaluationDT.ToShortTimeString())
                                Case DateTimeFormat.LongTimeOnly
                                    Return _evaluationDT.ToLongTimeString
                                Case DateTimeFormat.ShortDateLongTime
                                    Return String.Format("{0} {1}", _evaluationDT.ToShortDateString, _evaluationDT.ToLongTimeString())
                                Case DateTimeFormat.ShortDateOnly
                                    Return _evaluationDT.ToShortDateString
                                Case DateTimeFormat.ShortDateShortTime
                                    Return String.Format("{0} {1}", _evaluationDT.ToShortDateString, _evaluationDT.ToShortTimeString())
                                Case DateTimeFormat.ShortTimeOnly
                                    Return _evaluationDT.ToShortTimeString
                                Case DateTimeFormat.TwentyFourHourTimeOnly
                                    Return _evaluationDT.ToString("HH:mm")
                                Case Else
                                    Return String.Empty
                            End Select
                        End If
                    End Get
                End Property

                ''' <summary>
                ''' The run's base time: the clock when Start ran, or the radar time passed to
                ''' Start_Linear.
                ''' </summary>
                Public ReadOnly Property EvaluationStartDateTime As DateTime
                    Get
                        Return _evaluationStartDT
                    End Get
                End Property

                ''' <summary>
                ''' Same layout rules as EvaluationDateTime_String, applied to the run's start time.
                ''' </summary>
                Public ReadOnly Property EvaluationStartDateTime_String(Optional ByVal prefixSpaces As Integer = 0,
                                                                        Optional ByVal format As DateTimeFormat = DateTimeFormat.LongDateLongTime) As String
                    Get
                        If prefixSpaces > 0 AndAlso prefixSpaces < 50 Then
                            Select Case format
                                Case DateTimeFormat.LongDateLongTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationStartDT.ToLongDateString, _evaluationStartDT.ToLongTimeString())
                                Case DateTimeFormat.LongDateOnly
                                    Return _evaluationStartDT.ToLongDateString
                                Case DateTimeFormat.LongDateShortTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationStartDT.ToLongDateString, _evaluationStartDT.ToShortTimeString())
                                Case DateTimeFormat.LongTimeOnly
                                    Return Space(prefixSpaces) & _evaluationStartDT.ToLongTimeString
                                Case DateTimeFormat.ShortDateLongTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationStartDT.ToShortDateString, _evaluationStartDT.ToLongTimeString())
                                Case DateTimeFormat.ShortDateOnly
                                    Return Space(prefixSpaces) & _evaluationStartDT.ToShortDateString
                                Case DateTimeFormat.ShortDateShortTime
                                    Return String.Format("{0}{1} {2}", Space(prefixSpaces), _
                                                         _evaluationStartDT.ToShortDateString, _evaluationStartDT.ToShortTimeString())
                                Case DateTimeFormat.ShortTimeOnly
                                    Return Space(prefixSpaces) & _evaluationStartDT.ToShortTimeString
                                Case DateTimeFormat.TwentyFourHourTimeOnly
                                    Return Space(prefixSpaces) & _evaluationStartDT.ToString("HH:mm")
                                Case Else
                                    Return String.Empty
                            End Select
                        Else
                            Select Case format
                                Case DateTimeFormat.LongDateLongTime
                                    Return String.Format("{0} {1}", _evaluationStartDT.ToLongDateString, _evaluationStartDT.ToLongTimeString())
                                Case DateTimeFormat.LongDateOnly
                                    Return _evaluationStartDT.ToLongDateString
                                Case DateTimeFormat.LongDateShortTime
                                    Return String.Format("{0} {1}", _evaluationStartDT.ToLongDateString, _evaluationStartDT.ToShortTimeString())
                                Case DateTimeFormat.LongTimeOnly
                                    Return _evaluationStartDT.ToLongTimeString
                                Case DateTimeFormat.ShortDateLongTime
                                    Return String.Format("{0} {1}", _evaluationStartDT.ToShortDateString, _evaluationStartDT.ToLongTimeString())
                                Case DateTimeFormat.ShortDateOnly
                                    Return _evaluationStartDT.ToShortDateString
                                Case DateTimeFormat.ShortDateShortTime
                                    Return String.Format("{0} {1}", _evaluationStartDT.ToShortDateString, _evaluationStartDT.ToShortTimeString())
                                Case DateTimeFormat.ShortTimeOnly
                                    Return _evaluationStartDT.ToShortTimeString
                                Case DateTimeFormat.TwentyFourHourTimeOnly
                                    Return _evaluationStartDT.ToString("HH:mm")
                                Case Else
                                    Return String.Empty
                            End Select
                        End If
                    End Get
                End Property

            End Class

        End Class

        ''' <summary>
        ''' Passed with OperationComplete. Like the progress args it reads Shared fields, so it
        ''' reports the exception, cancellation and elapsed time of the most recent run at the
        ''' moment it is read.
        ''' </summary>
        Public Class OperationCompletedEventArgs
            Inherits EventArgs

            ''' <summary>
            ''' Not Nothing when the worker caught an exception; the text output was then not built,
            ''' and Results holds the last reported list.
            ''' </summary>
            Public ReadOnly Property OperationException As Exception
                Get
                    Return _operationException
                End Get
            End Property

            Public ReadOnly Property UserCancelledOperation As Boolean
                Get
                    Return _userCancel
                End Get
            End Property

            Public ReadOnly Property Elapsed As TimeSpan
                Get
                    Return _runtime.Elapsed
                End Get
            End Property

            Public ReadOnly Property Elapsed_String As String
                Get
                    ' Same hour threshold as the progress args: over an hour passes True as the
                    ' third argument, otherwise False.
                    If _runtime.Elapsed.TotalSeconds > 3600 Then
                        Return Utilities.ConvertSecsToString(Me.Elapsed.TotalSeconds, False, True)
                    Else
                        Return Utilities.ConvertSecsToString(Me.Elapsed.TotalSeconds, False, False)
                    End If
                End Get
            End Property
        End Class
#End Region


#Region "Events and Delegates"
        ''' <summary>
        ''' Raised after each worker step on the thread the worker reports to, and on the caller's
        ''' thread by CancelOperation.
        ''' </summary>
        Public Event ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        ''' <summary>
        ''' Raised once per run from RunWorkerCompleted, whether the run finished, was cancelled or
        ''' stopped on an exception.
        ''' </summary>
        Public Event OperationComplete(ByVal sender As Object, ByVal e As OperationCompletedEventArgs)

        ''' <summary>
        ''' An override that does not call the base stops the event from being raised. The args
        ''' object is new each time but holds no snapshot of the run's state.
        ''' </summary>
        Protected Overridable Sub OnProgressChanged()
            RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs())
        End Sub

        Protected Overridable Sub OnCompleted()
            RaiseEvent OperationComplete(Me, New OperationCompletedEventArgs)
        End Sub
#End Region


#Region "IDisposable stuff"
        ''' <summary>
        ''' Private, so callers cannot release the worker; each start method calls it to drop the
        ''' finished worker before creating a new one. Setting bgw to Nothing also detaches the
        ''' WithEvents handlers from the old instance.
        ''' </summary>
        Private Sub Dispose()
            If bgw IsNot Nothing Then
                bgw.Dispose()
                bgw = Nothing
            End If
        End Sub
#End Region

    End Class

End Namespace
