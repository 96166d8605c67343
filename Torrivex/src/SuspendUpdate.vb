Imports System.Windows.Forms
''' <summary>
''' Every Suspend must be paired with EndSuspend, ideally in a Finally, or the control never
''' repaints. Reading Handle creates the control's window if it does not exist yet.
''' </summary>
Public Module SuspendUpdate
    ''' <summary>
    ''' WM_SETREDRAW. wParam 0 stops redrawing, and 1 resumes it, followed by Invalidate to repaint.
    ''' </summary>
    Const WM_SETREDRAW As Int32 = 11
    ''' <summary>
    ''' Suspends rendering of a specified Control.
    ''' </summary>
    ''' <param name="control">The Control whose rendering should be suspended.</param>
    Public Sub Suspend(ByVal control As Control)
        'Message used to suspend the specified Control.
        Dim msgSuspendUpdate As Message = _
            Message.Create(control.Handle, WM_SETREDRAW, _
                           IntPtr.Zero, IntPtr.Zero)

        'Get default message queue for specified Control.
        Dim prevWndProc As NativeWindow = _
            NativeWindow.FromHandle(control.Handle)

        'Send message to suspend rendering of the Control.
        prevWndProc.DefWndProc(msgSuspendUpdate)
    End Sub
    ''' <summary>
    ''' Resumes rendering of a specified Control.
    ''' </summary>
    ''' <param name="control">The Control whose rendering should be resumed.</param>
    Public Sub EndSuspend(ByVal control As Control)
        'Resume the specified control. Wparam of the message should be 1.
        Dim wParam As IntPtr = New IntPtr(1)

        'Message used to Resume the specified control.
        Dim msgResumeUpdate As Message = _
                    Message.Create(control.Handle, WM_SETREDRAW, _
                    wParam, IntPtr.Zero)

        'Get default message queue for specified Control.
        Dim prevWndProc As NativeWindow = _
                    NativeWindow.FromHandle(control.Handle)

        'Send message to resume rendering of the Control.
        prevWndProc.DefWndProc(msgResumeUpdate)

        'Invalidate the specified Control and force repaint.
        control.Invalidate()
    End Sub
End Module
