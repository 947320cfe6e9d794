Imports System.Runtime.InteropServices

''' <summary>
''' A global low-level keyboard hook (WH_KEYBOARD_LL), installed when it is created. Each key
''' pressed or released in any window is raised as KeyDown or KeyUp; a handler that sets e.Handled
''' swallows the key, so that it never reaches the window.
''' </summary>
Public Class KeyboardHook
    Public Event KeyDown As KeyEventHandler
    Public Event KeyUp As KeyEventHandler

    Private Delegate Function LowLevelKeyboardProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Private Declare Function SetWindowsHookEx Lib "user32.dll" Alias "SetWindowsHookExA" (ByVal idHook As Integer, ByVal lpfn As LowLevelKeyboardProc, ByVal hMod As IntPtr, ByVal dwThreadId As Integer) As IntPtr
    Private Declare Function CallNextHookEx Lib "user32.dll" (ByVal hhk As IntPtr, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Friend Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Integer) As Short
    Friend Declare Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Integer) As Short

    Const WH_KEYBOARD_LL As Integer = 13

    ' Kept in a field, so that the delegate handed to Windows is not collected.
    Private ReadOnly proc As LowLevelKeyboardProc = AddressOf HookProc
    Private ReadOnly hook As IntPtr

    Public Sub New()
        hook = SetWindowsHookEx(WH_KEYBOARD_LL, proc, Marshal.GetHINSTANCE(GetType(KeyboardHook).Module), 0)
    End Sub

    ''' <summary>
    ''' The hook runs before Windows records the key as down, so a modifier key counts as held on
    ''' its own KeyDown: pressing Alt and then Shift reports both on Shift's KeyDown.
    ''' </summary>
    Private Shared Function Held(ByVal vk As Keys, ByVal modifier As Keys, ByVal left As Keys, ByVal right As Keys) As Boolean
        Return vk = modifier Or vk = left Or vk = right Or GetAsyncKeyState(modifier) < 0
    End Function

    Private Function HookProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        If nCode >= 0 Then
            ' The first field of KBDLLHOOKSTRUCT is the virtual key code.
            Dim vk As Keys = Marshal.ReadInt32(lParam)
            Dim keyData As Keys = vk
            If Held(vk, Keys.Menu, Keys.LMenu, Keys.RMenu) Then keyData = keyData Or Keys.Alt
            If Held(vk, Keys.ControlKey, Keys.LControlKey, Keys.RControlKey) Then keyData = keyData Or Keys.Control
            If Held(vk, Keys.ShiftKey, Keys.LShiftKey, Keys.RShiftKey) Then keyData = keyData Or Keys.Shift
            Dim e As New KeyEventArgs(keyData)
            ' WM_KEYDOWN and WM_SYSKEYDOWN (&H100, &H104) are even; WM_KEYUP and WM_SYSKEYUP odd.
            If (wParam.ToInt32() And 1) = 0 Then
                RaiseEvent KeyDown(Me, e)
            Else
                RaiseEvent KeyUp(Me, e)
            End If
            If e.Handled Then Return New IntPtr(1)
        End If
        Return CallNextHookEx(hook, nCode, wParam, lParam)
    End Function
End Class
