' Lists, for a process name typed in TextBox1, each matching process's ID, its visible titled
' top-level windows, and the child windows of the first of them, all in RichTextBox1.
' Button1_Click calls GetOpenWindowsFromPID once per process. That call sets currentProcessID and
' clears dictWindows, then EnumWindows calls enumWindowsInternal back for each top-level window.
' The callback reads both fields, so they must be set first, and the dictionary it fills is the
' same object that is returned.
Imports System.Text
Imports System.Runtime.InteropServices

Public Class TestBed

    'Code in Progress

    <DllImport("USER32.DLL")>
    Private Shared Function GetShellWindow() As IntPtr

    End Function

    <DllImport("USER32.DLL")>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr,
    ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    <DllImport("USER32.DLL")>
    Private Shared Function GetWindowTextLength(ByVal hWnd As IntPtr) As Integer

    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowThreadProcessId(
    ByVal hWnd As IntPtr, ByRef lpdwProcessId As UInteger) As UInteger

    End Function

    <DllImport("USER32.DLL")>
    Private Shared Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean

    End Function

    <DllImport("USER32.DLL")>
    Private Shared Function EnumWindows(ByVal enumFunc As EnumWindowsProc, ByVal lParam As Integer) As Boolean

    End Function

    Private Shadows Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Boolean

    ''' <summary>
    ''' Read once when the form is built; the callback never lists this window.
    ''' </summary>
    Private hShellWindow As IntPtr = GetShellWindow()
    Private dictWindows As New Dictionary(Of IntPtr, String)
    Private currentProcessID As Integer

    Private Sub TestBed_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim GrxConnect As New GRX_Connection("gr2analyst", 0)
        ' Centers the form in the primary screen's working area: a 1920-wide area and a 400-wide
        ' form give x = 960 - 200 = 760.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width / 2 - Me.Width / 2, Screen.PrimaryScreen.WorkingArea.Height / 2 - Me.Height / 2)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        RichTextBox1.Clear()
        ' Cleared here and again by each GetOpenWindowsFromPID call, so results never carry over
        ' between clicks.
        dictWindows.Clear()

        If TextBox1.Text <> "" Then
            Dim processList() As Process = Process.GetProcessesByName(TextBox1.Text)

            If processList.Count > 0 Then

                For i = 0 To processList.Count - 1

                    RichTextBox1.AppendText(TextBox1.Text + "'s process ID is " + processList(i).Id.ToString + vbCrLf)
                    ' This is the shared dictWindows itself, so the next process's lookup clears
                    ' and refills it.
                    Dim participatingWindowsList As IDictionary(Of IntPtr, String) = GetOpenWindowsFromPID(processList(i).Id)

                    For ii = 0 To participatingWindowsList.Count - 1
                        RichTextBox1.AppendText("    " + participatingWindowsList.Keys(ii).ToString + "    " + participatingWindowsList.Values(ii).ToString + vbCrLf)
                    Next

                    Dim enumerator As ChildWindowsEnumerator = New ChildWindowsEnumerator()
                    ' Only the first window listed for the process has its children shown; a process
                    ' with no titled window has none to show.
                    If participatingWindowsList.Count = 0 Then Continue For
                    For Each window As ApiWindow In enumerator.GetChildWindows(participatingWindowsList.Keys(0))

                        Dim theHWnd As String = window.hWnd.ToString
                        Dim theTitle As String = window.MainWindowTitle
                        Dim theClass As String = window.ClassName

                        If theTitle = "" Then
                            theTitle = "No main window title"
                        End If

                        If theClass = "" Then
                            theClass = "No class name"
                        End If

                        RichTextBox1.AppendText("        " + theHWnd + "    " + theTitle + "    " + theClass + vbCrLf)

                    Next
                Next
            End If

        End If
    End Sub

    Public Function GetOpenWindowsFromPID(processID As Integer) As IDictionary(Of IntPtr, String)
        dictWindows.Clear()
        currentProcessID = processID
        ' EnumWindows returns only after the callback has seen every top-level window, so
        ' dictWindows is complete when it is returned.
        EnumWindows(New EnumWindowsProc(AddressOf enumWindowsInternal), 0)
        Return dictWindows
    End Function

    Private Function enumWindowsInternal(hWnd As IntPtr, lParam As Integer) As Boolean

        If hWnd <> hShellWindow Then
            ' Hidden windows, untitled ones and ones owned by another process are skipped by
            ' returning True, which keeps the enumeration going.
            If Not IsWindowVisible(hWnd) Then Return True
            Dim windowPid As UInteger
            Dim length As Integer = GetWindowTextLength(hWnd)
            If length = 0 Then Return True
            GetWindowThreadProcessId(hWnd, windowPid)
            If windowPid <> currentProcessID Then Return True
            Dim stringBuilder As StringBuilder = New StringBuilder(length)
            ' The buffer holds length characters; nMaxCount is one more to leave room for the
            ' terminating null.
            GetWindowText(hWnd, stringBuilder, length + 1)
            dictWindows.Add(hWnd, stringBuilder.ToString())

        End If

        ' Always True, so no single window stops the enumeration of the rest.
        Return True

    End Function
End Class

''' <summary>
''' Carries one child window's handle, title and class; the strings default to empty, which
''' Button1_Click replaces with placeholder text.
''' </summary>
Public Class ApiWindow
    Public MainWindowTitle As String = ""
    Public ClassName As String = ""
    Public hWnd As Integer
End Class
