Imports System.Runtime.InteropServices
''' <summary>
''' Centres the next window activated on the hooked thread over the window GetParent returns for it.
''' The hook removes itself after the first activation.
''' </summary>
Public Class MsgBoxExHook
    Private Const WH_CBT As Long = 5
    Private Const HCBT_ACTIVATE As Long = 5
    Private Const SWP_NOSIZE As Long = &H1
    Private Const SWP_NOZORDER As Long = &H4
    Private Const SWP_NOACTIVATE As Long = 16
    Private Const STM_SETICON As Long = &H170

    Private Const ID_BUT_OK As Integer = 1
    Private Const ID_BUT_CANCEL As Integer = 2
    Private Const ID_BUT_ABORT As Integer = 3
    Private Const ID_BUT_RETRY As Integer = 4
    Private Const ID_BUT_IGNORE As Integer = 5
    Private Const ID_BUT_YES As Integer = 6
    Private Const ID_BUT_NO As Integer = 7

    Private Const BUT_OK As String = "Weiter"
    Private Const BUT_CANCLE As String = "Abbruch"
    Private Const BUT_ABORT As String = "Abbrechen"
    Private Const BUT_RETRY As String = "Wiederholen"
    Private Const BUT_IGNORE As String = "Ignorieren"
    Private Const BUT_YES As String = "Ja"
    Private Const BUT_NO As String = "Nein"

    Private _hook As IntPtr
    Private _hookProc As HookProc


    <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SetWindowsHookEx(ByVal idHook As Int32, ByVal lpfn As HookProc, ByVal hInstance As IntPtr, ByVal threadId As Int32) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function UnhookWindowsHookEx(ByVal idHook As IntPtr) As Int32
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function CallNextHookEx(ByVal idHook As IntPtr, ByVal nCode As Int32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function SetDlgItemText(ByVal hWnd As IntPtr, _
                                        ByVal nIDDlgItem As Int32, _
                                        ByVal lpString As String) As Boolean
    End Function


    Private Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    <DllImport("user32.dll", SetLastError:=True)> _
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As Int32, _
        ByVal X As Int32, ByVal Y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal uFlags As UInt32) As Boolean
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function GetWindowRect(ByVal hWnd As IntPtr, _
                                      ByRef lpRect As RECT) As Boolean
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto, ExactSpelling:=True)> _
    Public Shared Function GetParent( _
        ByVal hWnd As IntPtr) As IntPtr
    End Function

    Public Sub HookDialog()

        ' Removes any hook still held in _hook before a new one is set.
        UnHookDialog()

        'determine the thread of the current process
        Dim myProcess As Process = Process.GetCurrentProcess
        Dim myThreads As ProcessThreadCollection = myProcess.Threads
        Dim myThread As ProcessThread
        Dim threadId As Integer = 0

        ' Takes the thread whose Id matches the calling thread. If none is found, threadId stays 0 and no
        ' hook is set.
        For Each myThread In myThreads
            If myThread.Id = AppDomain.GetCurrentThreadId() Then
                threadId = myThread.Id
                Exit For
            End If
        Next

        'set hook to the current thread
        _hookProc = New HookProc(AddressOf DialogHookProc)
        If threadId <> 0 Then _hook = SetWindowsHookEx(WH_CBT, _hookProc, IntPtr.Zero, threadId)
    End Sub

    Public Sub UnHookDialog()
        If _hook.Equals(IntPtr.Zero) = False Then
            UnhookWindowsHookEx(_hook)
        End If
    End Sub

    Private Function DialogHookProc(ByVal nCode As Integer, _
                ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

        ' Windows hook rule: a negative nCode must go straight to the next hook without
        ' processing.
        If nCode < 0 Then
            Return CallNextHookEx(_hook, nCode, wParam, lParam)
        End If

        ' Notification that a window is about to be activated 
        If nCode = HCBT_ACTIVATE Then
            Dim boxRect As RECT
            GetWindowRect(wParam, boxRect)
            Dim half_height As Integer
            half_height = boxRect.Bottom - boxRect.Top
            ' CType rounds a .5 result to even, so a height of 301 gives 150 and 303 gives 152.
            half_height = CType(half_height / 2, Integer)
            Dim half_width As Integer
            half_width = boxRect.Right - boxRect.Left
            half_width = CType(half_width / 2, Integer)

            ' Get a handle to dialog box.(parent window of the control)
            Dim parentHandle As IntPtr
            ' Centring uses the window that GetParent returns for the activated window.
            parentHandle = GetParent(wParam)
            ' Get the window rectangle.
            Dim windowRect As RECT
            GetWindowRect(parentHandle, windowRect)

            Dim parentCenterX As Integer
            Dim parentCenterY As Integer
            ' Centre of the parent. For example, Left 100 and Right 900 give parentCenterX 500.
            parentCenterY = CType(windowRect.Top + (windowRect.Bottom - windowRect.Top) / 2, Integer)
            parentCenterX = CType(windowRect.Left + (windowRect.Right - windowRect.Left) / 2, Integer)

            Dim boxLeft As Integer
            Dim boxTop As Integer
            ' Top-left corner that puts the box centre on the parent centre. A box 300 wide with
            ' parentCenterX 500 starts at X 350.
            boxLeft = parentCenterX - half_width
            boxTop = parentCenterY - half_height

            ' With SWP_NOSIZE, SWP_NOZORDER and SWP_NOACTIVATE only X and Y take effect. The size
            ' 0, 0 and insert-after 0 are ignored.
            SetWindowPos(wParam, 0, boxLeft, boxTop, 0, 0, SWP_NOSIZE Or SWP_NOZORDER Or SWP_NOACTIVATE)

            ' Unhook the dialog window.
            UnhookWindowsHookEx(_hook)
        End If

        Return CallNextHookEx(_hook, nCode, wParam, lParam)
    End Function

    ''' <summary>
    ''' Must match the native CBT hook callback signature: code, wParam, lParam, result.
    ''' </summary>
    Private Delegate Function HookProc(ByVal nCode As Integer, _
            ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
End Class

''' <summary>
''' MessageBox centred over its parent by MsgBoxExHook. Where the hook can't be set (no Windows
''' API), the box is shown uncentred.
''' </summary>
Public Class MessageBoxEx
    Public Shared Function Show(ByVal sText As String, Optional ByVal sCaption As String = "", _
            Optional ByVal eButtons As MessageBoxButtons = MessageBoxButtons.OK, _
            Optional ByVal eIcon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Dim oHook As New MsgBoxExHook
        Try
            oHook.HookDialog()
        Catch ex As Exception
        End Try
        Show = MessageBox.Show(sText, sCaption, eButtons, eIcon)
        Try
            oHook.UnHookDialog()
        Catch ex As Exception
        End Try
    End Function
End Class
