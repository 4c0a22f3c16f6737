' Reacts to two application-wide events: a change in network availability shows an information box
' naming the new state, and an unhandled exception goes to CrashModule.ProgramCrashDetected.
Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
            ' IsNetworkAvailable holds the state after the change, so a loss and a restoration
            ' each raise one box.
            If Not e.IsNetworkAvailable Then
                MsgBox("Network connectivity appears to have been lost.", MsgBoxStyle.Information, "Network Toolset")
            Else
                MsgBox("Network connectivity restored.", MsgBoxStyle.Information, "Network Toolset")
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            CrashModule.ProgramCrashDetected(e.Exception, True)
        End Sub

    End Class
End Namespace
