''' <summary>
''' Stops execution by aborting the current thread, which raises ThreadAbortException.
''' </summary>
Public Module _Utility

    Public Sub StopDebugging()
        System.Threading.Thread.CurrentThread.Abort()
    End Sub

End Module
