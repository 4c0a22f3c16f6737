Imports System.Net.NetworkInformation
Imports Network_Toolset.NetworkToolset.Modules

''' <summary>
''' These change the ARP table, so they run only inside the network namespace that tests/run
''' makes, where nt-veth0 holds 10.77.0.1/24; stubs/ stands first on PATH there.
''' </summary>
Public Class ArpTests
    Public Sub New()
        Assert.True(NetworkInterface.GetAllNetworkInterfaces().Any(Function(n) n.Name = "nt-veth0"), "Run by tests/run, inside its network namespace.")
    End Sub

    <Fact>
    Sub AddStaticEntryPutsItInTheArpTable()
        Dim main = NewMainWindow()
        main.AddStaticARPEntryToolStripMenuItem.PerformClick()
        Dim add = addMACAddressToARPTableWindowInstance
        add.txtIP.Text = "10.77.0.5"
        add.txtMAC.Text = "00:11:22:33:44:55"
        Assert.Equal({"Operation Complete."}, Answer(AddressOf add.btnAdd.PerformClick))
        Assert.Equal("00:11:22:33:44:55", getMACFromArpData(getArpData(), "10.77.0.5"))
        ' No route leads to 10.78.0.5, so arp fails.
        add.txtIP.Text = "10.78.0.5"
        Assert.Equal({"The ARP entry could not be added."}, Answer(AddressOf add.btnAdd.PerformClick))
        ' Here no shield is drawn, and the shield image still builds.
        Network_Toolset.NetworkToolset.UACImage.GetUACShieldImage()
        add.Close()
        Assert.Null(addMACAddressToARPTableWindowInstance)
    End Sub

    <Fact>
    Sub BadAddressesStopBeforeArpRuns()
        Dim add As New Network_Toolset.Form4
        add.Show()
        For Each attempt In {({"10.77.0.256", "00:11:22:33:44:66"}, "Invalid IP Address Syntax."),
                             ({"10.77.0.6", "00:11:22:33:44"}, "Invalid MAC Address Syntax.  String is not long enough."),
                             ({"10.77.0.6", "00:11:22:33:44_66"}, "Invalid MAC Address Syntax.  String must be in 00-00-00-00-00-00 or 00:00:00:00:00:00 syntax."),
                             ({"10.77.0.6", "00:11:22:33:44:6g"}, "Invalid MAC Address Syntax.  String must be in 00-00-00-00-00-00 or 00:00:00:00:00:00 syntax.")}
            add.txtIP.Text = attempt.Item1(0)
            add.txtMAC.Text = attempt.Item1(1)
            Assert.Equal({attempt.Item2}, Answer(AddressOf add.btnAdd.PerformClick))
        Next
        Assert.Equal("", getMACFromArpData(getArpData(), "10.77.0.6"))
        add.Close()
    End Sub
End Class
