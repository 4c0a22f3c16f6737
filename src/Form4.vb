' Adds a static ARP entry that pairs an IP address with a MAC address. The add button validates
' both text boxes, runs arp -s in an elevated process and reports the result from its exit code.
' The click and focus handlers only recolor the boxes, and closing the form clears the
' module-level reference to it.
Imports Network_Toolset.NetworkToolset.Modules

Partial Public Class Form4

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        If isItAnIPAddress(txtIP.Text.Trim) = False Then
            MsgBox("Invalid IP Address Syntax.", MsgBoxStyle.Information, Me.Text)
            Return
        ElseIf txtMAC.Text.Trim.Length <> 17 Then
            MsgBox("Invalid MAC Address Syntax.  String is not long enough.", MsgBoxStyle.Information, Me.Text)
            Return
        ElseIf System.Text.RegularExpressions.Regex.IsMatch(txtMAC.Text.Trim, "\A(?:[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2})\Z", System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Singleline) = False Then
            MsgBox("Invalid MAC Address Syntax.  String must be in 00-00-00-00-00-00 or 00:00:00:00:00:00 syntax.", MsgBoxStyle.Information, Me.Text)
            Return
        End If
        Try
            Dim psi As New ProcessStartInfo()
            ' The runas verb requests elevation and needs UseShellExecute set to True. The MAC is
            ' lowercased and its colons are turned into dashes before it is passed to arp.
            psi.Verb = "runas"
            psi.UseShellExecute = True
            psi.FileName = "arp"
            psi.Arguments = String.Format("-s {0} {1}", txtIP.Text.Trim, txtMAC.Text.Trim.ToLower.Replace(":", "-"))
            psi.WindowStyle = ProcessWindowStyle.Minimized

            Dim arpProcess As Process = Process.Start(psi)
            ' Waits for arp to finish so its exit code can pick the message, with zero counting as
            ' success.
            arpProcess.WaitForExit()

            If arpProcess.ExitCode = 0 Then
                MsgBox("Operation Complete.", MsgBoxStyle.Information, Me.Text)
            Else
                MsgBox("The ARP entry could not be added.", MsgBoxStyle.Critical, Me.Text)
            End If
            arpProcess.Dispose()

        Catch ex As ComponentModel.Win32Exception
            ' Raised when the process cannot start, including when the elevation prompt is
            ' declined.
            MsgBox("There was an error while launching the elevated process.", MsgBoxStyle.Critical, Me.Text)
        End Try


    End Sub

    Private Sub txtIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP.Click
        txtIP.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Marks invalid text red when focus leaves the box, and only a click on the box restores the
    ''' normal color.
    ''' </summary>
    Private Sub txtIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP.LostFocus
        If isItAnIPAddress(txtIP.Text.Trim) = False Then
            txtIP.BackColor = Color.Red
        End If
    End Sub

    Private Sub txtMAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMAC.Click
        txtMAC.BackColor = SystemColors.Window
    End Sub

    Private Sub txtMAC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMAC.LostFocus
        If System.Text.RegularExpressions.Regex.IsMatch(txtMAC.Text.Trim, "\A(?:[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2}(?::|-)[0-9A-Fa-f]{2})\Z", System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Singleline) = False Then
            txtMAC.BackColor = Color.Red
        End If
    End Sub

    Private Sub Form4_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Drops the shared module reference so it stops pointing at this closing window.
        addMACAddressToARPTableWindowInstance = Nothing
    End Sub
End Class
