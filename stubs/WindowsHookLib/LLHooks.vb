' Stand-in for the WindowsHookLib global hook library, which no package registry serves: only the
' members starter uses. There are no Windows hooks here. The keyboard hook polls the X display's
' key map (libX11) on a Forms timer and raises KeyDown on the UI thread for each key newly pressed;
' the mouse hook raises nothing, as this machine has no Windows taskbar whose button it would watch.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace WindowsHookLib
    Public Class LLMouseEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
    End Class

    Public Class LLKeyEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
        Public Property Control As Boolean
        Public Property Shift As Boolean
        Public Property KeyCode As Keys
    End Class

    Public Class LLMouseHook
        Implements IDisposable
        Public Event MouseDown(sender As IntPtr, e As LLMouseEventArgs)
        Public Event MouseUp(sender As IntPtr, e As LLMouseEventArgs)

        ' The flag is taken as the callers pass it and changes nothing here.
        Public Sub InstallHook(ByVal flag As Boolean)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class LLKeyboardHook
        Implements IDisposable
        <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(display As IntPtr) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XQueryKeymap(display As IntPtr, keys As Byte()) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XKeysymToKeycode(display As IntPtr, keysym As IntPtr) As Byte
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XkbKeycodeToKeysym(display As IntPtr, keycode As Byte, group As Integer, level As Integer) As IntPtr
        End Function

        Public Event KeyDown(sender As Object, e As LLKeyEventArgs)
        Private display As IntPtr
        Private WithEvents poll As Timer
        Private before(31) As Byte

        ' The flag is taken as the callers pass it and changes nothing here. Without an X display
        ' the hook reports nothing.
        Public Sub InstallHook(ByVal flag As Boolean)
            display = XOpenDisplay(IntPtr.Zero)
            If display = IntPtr.Zero Then Return
            poll = New Timer With {.Interval = 20}
            poll.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If poll IsNot Nothing Then poll.Dispose()
            poll = Nothing
            If display <> IntPtr.Zero Then XCloseDisplay(display)
            display = IntPtr.Zero
        End Sub

        Private Sub poll_Tick(sender As Object, e As EventArgs) Handles poll.Tick
            Dim now(31) As Byte
            XQueryKeymap(display, now)
            Dim control As Boolean = IsDown(now, &HFFE3) Or IsDown(now, &HFFE4)
            Dim shift As Boolean = IsDown(now, &HFFE1) Or IsDown(now, &HFFE2)
            For code As Integer = 8 To 255
                If IsSet(now, code) And Not IsSet(before, code) Then
                    Dim key As Keys = ToKeys(XkbKeycodeToKeysym(display, CByte(code), 0, 0).ToInt64())
                    If key <> Keys.None Then
                        RaiseEvent KeyDown(Me, New LLKeyEventArgs With {.KeyCode = key, .Control = control, .Shift = shift})
                    End If
                End If
            Next
            before = now
        End Sub

        Private Function IsDown(keymap As Byte(), keysym As Integer) As Boolean
            Dim code As Byte = XKeysymToKeycode(display, New IntPtr(keysym))
            Return code <> 0 AndAlso IsSet(keymap, code)
        End Function

        Private Shared Function IsSet(keymap As Byte(), code As Integer) As Boolean
            Return (keymap(code \ 8) And (1 << (code Mod 8))) <> 0
        End Function

        ' X key symbols of letters, digits and F1 to F12 as Windows Forms key codes.
        Private Shared Function ToKeys(keysym As Long) As Keys
            If keysym >= &H61 And keysym <= &H7A Then Return Keys.A + CInt(keysym - &H61)
            If keysym >= &H30 And keysym <= &H39 Then Return Keys.D0 + CInt(keysym - &H30)
            If keysym >= &HFFBE And keysym <= &HFFC9 Then Return Keys.F1 + CInt(keysym - &HFFBE)
            Return Keys.None
        End Function
    End Class
End Namespace
