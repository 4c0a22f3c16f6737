''' <summary>
''' Shows the crash form modally over Form1 with an exception's message and stack trace, then
''' disposes Form1 unless told not to.
''' </summary>
Module CrashModule
    Sub ProgramCrashDetected(ByVal ExceptionData As Exception, Optional ByVal boolCloseMainWindow As Boolean = True)
        Dim CrashForm As New Crash
        CrashForm.SetTraceData = ExceptionData.StackTrace
        CrashForm.ExceptionMessage = ExceptionData.Message
        CrashForm.ShowDialog(Form1)
        If boolCloseMainWindow Then Form1.Dispose()
    End Sub
End Module
