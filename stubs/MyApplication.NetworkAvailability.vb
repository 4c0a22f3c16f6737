' Stand-in for the one member of the Visual Basic run-time seen to fail here: Mono's
' WindowsFormsApplicationBase keeps the NetworkAvailabilityChanged handlers but never raises
' the event. Compiled in only when the build isn't on Windows (NetworkToolset.vbproj): at
' Startup it hands System.Net's NetworkChange.NetworkAvailabilityChanged on to
' MyApplication_NetworkAvailabilityChanged, on the UI thread, as the real run-time does.
Namespace My
    Partial Friend Class MyApplication
        Private uiThread As System.Threading.SynchronizationContext

        Private Sub HandOnNetworkAvailability(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            uiThread = New WindowsFormsSynchronizationContext
            AddHandler System.Net.NetworkInformation.NetworkChange.NetworkAvailabilityChanged, AddressOf NetworkChange_NetworkAvailabilityChanged
        End Sub

        Private Sub NetworkChange_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As System.Net.NetworkInformation.NetworkAvailabilityEventArgs)
            uiThread.Post(Sub() MyApplication_NetworkAvailabilityChanged(Me, New Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs(e.IsAvailable)), Nothing)
        End Sub
    End Class
End Namespace
