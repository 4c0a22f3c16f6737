Imports System.Collections.Specialized
Imports System.Net.NetworkInformation
Imports Network_Toolset.NetworkToolset.Modules
Imports Network_Toolset.NetworkToolset.UACImage

Public Class Form1

    'On FORM1 load, give txtHost the saved hosts as its AutoComplete suggestions
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mainWindowInstance = Me

        autoCompleteData = New AutoCompleteStringCollection
        ' Nothing on a first run, before any host has been saved.
        If My.Settings.AutoCompleteData IsNot Nothing Then
            For Each host As String In My.Settings.AutoCompleteData
                autoCompleteData.Add(host)
            Next
        End If
        txtHost.AutoCompleteCustomSource = autoCompleteData
    End Sub

    'Ping Button; Enter in txtHost presses it too, as the form's AcceptButton
    Private Sub btnPing_Click(sender As Object, e As EventArgs) Handles btnPing.Click
        Dim host As String = txtHost.Text.Trim
        If Not (isItAnIPAddress(host) Or isDomain(host)) Then
            MsgBox("Please enter a valid IP address or domain name.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        'Remember the host once, for txtHost and for Manage AutoComplete
        If Not autoCompleteData.Contains(host) Then
            autoCompleteData.Add(host)
            If My.Settings.AutoCompleteData Is Nothing Then My.Settings.AutoCompleteData = New StringCollection
            My.Settings.AutoCompleteData.Add(host)
        End If

        txtOutput.Clear()
        Dim buffer As Byte() = MakeByteArray(32)
        Using pinger As New Ping
            For i As Integer = 1 To 4
                Try
                    Dim reply As PingReply = pinger.Send(host, 1000, buffer)
                    If reply.Status = IPStatus.Success Then
                        txtOutput.AppendText(String.Format("Reply from {0}: bytes={1} time={2}ms", reply.Address, buffer.Length, reply.RoundtripTime) & vbCrLf)
                    ElseIf reply.Status = IPStatus.TimedOut Then
                        txtOutput.AppendText("Request timed out." & vbCrLf)
                    Else
                        txtOutput.AppendText(reply.Status.ToString & vbCrLf)
                    End If
                Catch ex As PingException
                    ' The host name could not be resolved or no request could be sent.
                    txtOutput.AppendText(ex.Message & vbCrLf)
                    Exit For
                End Try
            Next
        End Using
    End Sub

    'Tools Menu: one window of each kind at a time
    Private Sub ManageAutoCompleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageAutoCompleteToolStripMenuItem.Click
        If manageAutoCompleteWindowInstance Is Nothing Then
            manageAutoCompleteWindowInstance = New Form3
            manageAutoCompleteWindowInstance.Show()
        Else
            manageAutoCompleteWindowInstance.Activate()
        End If
    End Sub

    Private Sub AddStaticARPEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddStaticARPEntryToolStripMenuItem.Click
        If addMACAddressToARPTableWindowInstance Is Nothing Then
            addMACAddressToARPTableWindowInstance = New Form4
            ' Form4 runs arp elevated, so its button carries the shield when we are not.
            If areWeAnAdministrator() = False Then AddShieldToButton(addMACAddressToARPTableWindowInstance.btnAdd)
            addMACAddressToARPTableWindowInstance.Show()
        Else
            addMACAddressToARPTableWindowInstance.Activate()
        End If
    End Sub

    Private Sub NetStatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NetStatToolStripMenuItem.Click
        If netStatWindowInstance Is Nothing Then
            netStatWindowInstance = New NetStatWindow
            netStatWindowInstance.Show()
        Else
            netStatWindowInstance.Activate()
        End If
    End Sub
End Class
