Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' The link to one running GRLevelX viewer (GR2Analyst, GRLevel3, GRLevel2 or GREarth). It finds the
''' viewer's main window and status bar, and reads the position under the cursor and the volume time
''' from the viewer's windows on every call.
''' </summary>
Public Class GRX_Connection

    <DllImport("user32.dll")>
    Private Shared Function EnumWindows(ByVal enumFunc As EnumWindowsProc, ByVal lParam As Integer) As Boolean

    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As UInteger) As UInteger

    End Function

    <DllImport("user32.dll")>
    Private Shared Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean

    End Function

    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Boolean

    Private program As String
    Private processID As Integer = -1
    Private mainWindow As IntPtr = IntPtr.Zero
    Private statusBar As IntPtr = IntPtr.Zero
    Private windowTitle As String = ""
    Private processWindows As New List(Of IntPtr)

    ''' <summary>
    ''' siteNum is the index of the viewer among Process.GetProcessesByName(program). With no such
    ''' viewer running, the connection is made but getConnectionStatus is False.
    ''' </summary>
    Public Sub New(program As String, siteNum As Integer)
        Me.program = program
        Dim processes As Process() = Process.GetProcessesByName(program)
        If siteNum < 0 Or siteNum >= processes.Length Then Exit Sub
        processID = processes(siteNum).Id

        For Each hWnd As IntPtr In getProcessWindows()
            If getText(hWnd) = "Product/Tilt" Then Continue For
            For Each child As ApiWindow In New ChildWindowsEnumerator().GetChildWindows(hWnd)
                If child.ClassName = "msctls_statusbar32" Then
                    mainWindow = hWnd
                    statusBar = New IntPtr(child.hWnd)
                    windowTitle = getText(hWnd)
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Public Function getConnectionStatus() As Boolean
        Return mainWindow <> IntPtr.Zero And statusBar <> IntPtr.Zero
    End Function

    Public Function isGR2A() As Boolean
        Return program = "gr2analyst"
    End Function

    Public Function isGRL3() As Boolean
        Return program = "grlevel3"
    End Function

    Public Function isGRL2() As Boolean
        Return program = "grlevel2"
    End Function

    Public Function isGRE() As Boolean
        Return program = "grearth"
    End Function

    Public Function getWindowTitle() As String
        Return windowTitle
    End Function

    ''' <summary>
    ''' The status bar shows the position under the cursor as "lat, lon".
    ''' </summary>
    Public Function getLatLon() As GeographicCoordinate
        Return New GeographicCoordinate(getText(statusBar))
    End Function

    ''' <summary>
    ''' The volume time (UTC) shown in the Product/Tilt window, on the latest date that is not
    ''' later than now. Nothing (00:00:00) while that window is closed or shows no time.
    ''' </summary>
    Public Function getTime() As Date
        For Each hWnd As IntPtr In getProcessWindows()
            If getText(hWnd) <> "Product/Tilt" Then Continue For
            For Each child As ApiWindow In New ChildWindowsEnumerator().GetChildWindows(hWnd)
                Dim volumeTime As TimeSpan
                If TimeSpan.TryParseExact(child.MainWindowTitle, "hh\:mm\:ss", Nothing, volumeTime) Then
                    Dim time As Date = DateTime.UtcNow.Date.Add(volumeTime)
                    If time > DateTime.UtcNow Then time = time.AddDays(-1)
                    Return time
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The viewer process's visible top-level windows that have a title.
    ''' </summary>
    Private Function getProcessWindows() As List(Of IntPtr)
        processWindows = New List(Of IntPtr)
        If processID >= 0 Then EnumWindows(New EnumWindowsProc(AddressOf enumWindowsInternal), 0)
        Return processWindows
    End Function

    Private Function enumWindowsInternal(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim windowPid As UInteger
        GetWindowThreadProcessId(hWnd, windowPid)
        If windowPid = processID AndAlso IsWindowVisible(hWnd) AndAlso getText(hWnd) <> "" Then processWindows.Add(hWnd)
        Return True
    End Function

    Private Function getText(ByVal hWnd As IntPtr) As String
        Dim text As New StringBuilder(256)
        GetWindowText(hWnd, text, text.Capacity)
        Return text.ToString
    End Function
End Class
