Imports System.Runtime.InteropServices

''' <summary>
''' Finds the shown top-level windows of another program on the X display, clicks into them through
''' the XTEST extension and closes them as a window manager's close button does, with WM_DELETE_WINDOW.
''' </summary>
Module X11
    ''' <summary>
    ''' Bindings to libX11 and libXtst. Each routine below opens its own display connection and
    ''' closes it, and XCloseDisplay sends any requests still queued.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (Name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (Display As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (Display As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (Display As IntPtr, Window As IntPtr, ByRef Root As IntPtr, ByRef Parent As IntPtr, ByRef Children As IntPtr, ByRef Count As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (Display As IntPtr, Window As IntPtr, ByRef Name As IntPtr) As Integer
    ''' <summary>
    ''' 34 Integers give the 136 bytes of XWindowAttributes on a 64-bit system. Index 23 is byte 92
    ''' (23 × 4).
    ''' </summary>
    Private Declare Function XGetWindowAttributes Lib "libX11.so.6" (Display As IntPtr, Window As IntPtr, Attributes() As Integer) As Integer
    Private Declare Function XInternAtom Lib "libX11.so.6" (Display As IntPtr, Name As String, OnlyIfExists As Boolean) As IntPtr
    ''' <summary>
    ''' The message is passed as 24 Longs, the 192 bytes of an XEvent.
    ''' </summary>
    Private Declare Function XSendEvent Lib "libX11.so.6" (Display As IntPtr, Window As IntPtr, Propagate As Boolean, Mask As IntPtr, Message() As Long) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (Display As IntPtr, Screen As Integer, X As Integer, Y As Integer, Delay As IntPtr) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (Display As IntPtr, Button As Integer, Press As Boolean, Delay As IntPtr) As Integer

    ''' <summary>
    ''' Only direct children of the root window are checked. A window is kept only if its title
    ''' matches exactly and it is viewable, so unnamed or hidden windows are skipped and the list is
    ''' empty when none match.
    ''' </summary>
    Function TopWindows(Title As String) As List(Of IntPtr)
        Dim Found As New List(Of IntPtr)
        Dim Display = XOpenDisplay(IntPtr.Zero), Root, Parent, Children As IntPtr, Count As Integer
        XQueryTree(Display, XDefaultRootWindow(Display), Root, Parent, Children, Count)
        For I = 0 To Count - 1
            Dim Window = Marshal.ReadIntPtr(Children, I * IntPtr.Size), Name As IntPtr
            ' XWindowAttributes holds map_state at byte 92; 2 is IsViewable.
            Dim Attributes(33) As Integer
            XGetWindowAttributes(Display, Window, Attributes)
            If XFetchName(Display, Window, Name) <> 0 AndAlso Marshal.PtrToStringAnsi(Name) = Title AndAlso Attributes(23) = 2 Then Found.Add(Window)
        Next
        XCloseDisplay(Display)
        Return Found
    End Function

    Sub ClickAt(X As Integer, Y As Integer)
        Dim Display = XOpenDisplay(IntPtr.Zero)
        ' Screen -1 moves the pointer on the current screen, using root coordinates. Pressing and
        ' releasing button 1 then makes a left click there.
        XTestFakeMotionEvent(Display, -1, X, Y, IntPtr.Zero)
        XTestFakeButtonEvent(Display, 1, True, IntPtr.Zero)
        XTestFakeButtonEvent(Display, 1, False, IntPtr.Zero)
        XCloseDisplay(Display)
    End Sub

    ''' <summary>
    ''' With propagate off and an empty event mask, the event goes only to the client that created
    ''' the window.
    ''' </summary>
    Sub CloseWindow(Window As IntPtr)
        Dim Display = XOpenDisplay(IntPtr.Zero)
        ' A ClientMessage event (type 33) of format 32, laid out as the longs of an XEvent.
        Dim Message(23) As Long
        ' On 64-bit each field fills a Long: after type come serial, send_event and display, so
        ' the window is at 4, message_type at 5, format at 6 and data.l[0] at 7.
        Message(0) = 33
        Message(4) = Window.ToInt64()
        Message(5) = XInternAtom(Display, "WM_PROTOCOLS", False).ToInt64()
        Message(6) = 32
        Message(7) = XInternAtom(Display, "WM_DELETE_WINDOW", False).ToInt64()
        XSendEvent(Display, Window, False, IntPtr.Zero, Message)
        XCloseDisplay(Display)
    End Sub
End Module
