Imports Network_Toolset

Public Class CrashTests
    <Fact>
    Sub CrashReportShowsMessageAndStackTraceAndClosingEndsTheProgram()
        Dim main = NewMainWindow()
        ' Closing the report calls Application.Exit from its FormClosing. Mono's Application.Exit
        ' raises FormClosing on every open form again with no guard against that, so the main
        ' window declines the exit here to keep the test process alive; it records the request.
        Dim exitRequested As Boolean
        AddHandler main.FormClosing, Sub(sender, e)
                                         exitRequested = e.CloseReason = CloseReason.ApplicationExitCall
                                         e.Cancel = True
                                     End Sub
        Dim failure As Exception = Nothing
        Try
            Throw New InvalidOperationException("Something broke.")
        Catch ex As Exception
            failure = ex
        End Try
        Control.CheckForIllegalCrossThreadCalls = True
        Dim shown = Answer(Sub() CrashModule.ProgramCrashDetected(failure, False))
        Assert.Single(shown)
        Assert.StartsWith("Something broke." & vbCrLf & vbCrLf & "Exception occured at", shown(0))
        Assert.Contains(NameOf(CrashReportShowsMessageAndStackTraceAndClosingEndsTheProgram), shown(0))
        Assert.True(exitRequested)
        ' The header blinks through the UI thread and leaves the cross-thread check on.
        Assert.True(Control.CheckForIllegalCrossThreadCalls)
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub
End Class
