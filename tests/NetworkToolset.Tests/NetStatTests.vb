Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports Network_Toolset.NetworkToolset.Modules
Imports Network_Toolset.NetworkToolset.NetStat

''' <summary>
''' Opens real sockets and checks that the NetStat window reports them with this process's id.
''' </summary>
Public Class NetStatTests
    <Fact>
    Sub NetStatListsThisProcessListenerAndUdpEndpoint()
        ' Port 0 lets the system choose a free port, which is read back below.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Dim pid = Process.GetCurrentProcess().Id.ToString
            Dim tcpPort = CType(listener.LocalEndpoint, IPEndPoint).Port.ToString
            Dim udpPort = CType(udp.Client.LocalEndPoint, IPEndPoint).Port.ToString

            NewMainWindow().NetStatToolStripMenuItem.PerformClick()
            Dim list = netStatWindowInstance.listConnections
            Dim rows = list.Items.Cast(Of ListViewItem)().Select(Function(item) String.Join(" ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
            Assert.Contains($"TCP 127.0.0.1 {tcpPort} 0.0.0.0 0 Listen {pid}", rows)
            Assert.Contains($"UDP 127.0.0.1 {udpPort}    {pid}", rows)

            ' A click on Local Port sorts by it; a second click reverses.
            Dim localPorts = Function() list.Items.Cast(Of ListViewItem)().Select(Function(item) CInt(item.SubItems(2).Text)).ToList()
            ' Invokes the protected OnColumnClick to raise ColumnClick; column 2 is the local
            ' port.
            Dim clickLocalPort = Sub() GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {New ColumnClickEventArgs(2)})
            clickLocalPort()
            ' Ports are compared as integers, which shows that the comparer sorts numerically
            ' rather than as text.
            Assert.Equal(localPorts().OrderBy(Function(port) port), localPorts())
            clickLocalPort()
            Assert.Equal(localPorts().OrderByDescending(Function(port) port), localPorts())
            netStatWindowInstance.Close()
            ' Closing the window clears netStatWindowInstance, so the menu can later open a new
            ' window.
            Assert.Null(netStatWindowInstance)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Sub TcpRowDecodesNetworkOrderPortsAndAddresses()
        ' Each port is read high byte first: 1*256+187 gives 443, and 0*256+80 gives 80. &H100007F
        ' is stored as the bytes 7F 00 00 01 in memory, which gives 127.0.0.1.
        Dim row As New TcpRow(New IpHelper.TcpRow With {
            .state = TcpState.Established, .owningPid = 42,
            .localAddr = &H100007FUI, .localPort1 = 1, .localPort2 = 187,
            .remoteAddr = &H1002A8C0UI, .remotePort1 = 0, .remotePort2 = 80})
        Assert.Equal(New IPEndPoint(IPAddress.Parse("127.0.0.1"), 443), row.LocalEndPoint)
        Assert.Equal(New IPEndPoint(IPAddress.Parse("192.168.2.16"), 80), row.RemoteEndPoint)
        Assert.Equal(TcpState.Established, row.State)
        Assert.Equal(42, row.ProcessId)
    End Sub
End Class
