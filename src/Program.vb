' Keeps the application to one instance with a named mutex. The process that creates the mutex
' runs the main form and releases the mutex when the form's message loop ends. Any later process
' posts a custom message to the window titled exactly "LanlaTix" and exits.
Imports System.Runtime.InteropServices

Module Program
    ''' <summary>
    ''' WM_USER + 1, a private message that the running window must handle itself.
    ''' </summary>
    Private Const WM_RESTORE As Integer = &H401

    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    <DllImport("user32.dll", EntryPoint:="EnumWindows")>
    Private Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowText")>
    Private Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="IsWindowVisible")>
    Private Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="PostMessage", SetLastError:=True)>
    Private Function PostMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns the first top-level window whose title equals title exactly, or IntPtr.Zero if none
    ''' matches; titles are read up to 255 characters.
    ''' </summary>
    Private Function FindWindowByTitle(ByVal title As String) As IntPtr
        Dim result As IntPtr = IntPtr.Zero
        EnumWindows(Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                        Dim windowText As New System.Text.StringBuilder(256)
                        GetWindowText(hWnd, windowText, windowText.Capacity)
                        If windowText.Length > 0 AndAlso windowText.ToString() = title Then
                            result = hWnd
                            Return False ' stop enumeration
                        End If
                        Return True
                    End Function, IntPtr.Zero)
        Return result
    End Function

    <STAThread()>
    Public Sub Main()
        Dim CreatedNew As Boolean
        ' CreatedNew is False when another process already created this name.
        Dim Mutex As New Threading.Mutex(True, "LanlaTix_Mutex", CreatedNew)
        If Not CreatedNew Then
            ' Failures locating or notifying the running instance are ignored, and this process
            ' still exits.
            Try
                Dim hWnd = FindWindowByTitle("LanlaTix")
                If hWnd <> IntPtr.Zero Then
                    PostMessage(hWnd, WM_RESTORE, IntPtr.Zero, IntPtr.Zero)
                End If
            Catch
            End Try
        Else

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            Application.Run(New Main())
            ' Runs on the thread that took ownership, after the form closes.
            Mutex.ReleaseMutex()
        End If
    End Sub

End Module
