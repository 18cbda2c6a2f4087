Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' Lists the child windows of a window with their text and class names.
''' </summary>
Public Class ChildWindowsEnumerator

    ''' <summary>
    ''' EnumChildWindows calls the callback once for each descendant window of hWndParent and
    ''' returns only after the last call, so the list is complete by then; lParam is passed through
    ''' and unused here.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function EnumChildWindows(ByVal hWndParent As IntPtr, ByVal enumFunc As EnumChildProc, ByVal lParam As Integer) As Boolean

    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetClassName(ByVal hWnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    ''' <summary>
    ''' Callback signature for EnumChildWindows; returning False would stop the enumeration early.
    ''' </summary>
    Private Delegate Function EnumChildProc(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Boolean

    ''' <summary>
    ''' Filled by enumChildWindowsInternal and replaced at the start of each GetChildWindows call,
    ''' so a call's result holds only its own windows.
    ''' </summary>
    Private childWindows As New List(Of ApiWindow)

    Public Function GetChildWindows(ByVal hwnd As IntPtr) As List(Of ApiWindow)
        childWindows = New List(Of ApiWindow)
        EnumChildWindows(hwnd, New EnumChildProc(AddressOf enumChildWindowsInternal), 0)
        Return childWindows
    End Function

    Private Function enumChildWindowsInternal(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Boolean
        ' Fixed 256-character buffers, so longer texts come back cut to fit.
        Dim title As New StringBuilder(256)
        Dim className As New StringBuilder(256)
        GetWindowText(hWnd, title, title.Capacity)
        GetClassName(hWnd, className, className.Capacity)
        ' The handle is kept as an Integer; GRX_Connection turns it back with New
        ' IntPtr(child.hWnd).
        childWindows.Add(New ApiWindow With {.hWnd = hWnd.ToInt32, .MainWindowTitle = title.ToString, .ClassName = className.ToString})
        Return True
    End Function
End Class
