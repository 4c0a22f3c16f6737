Imports Network_Toolset.NetworkToolset
Imports Network_Toolset.NetworkToolset.Modules
Imports Network_Toolset.NetworkToolset.NetStat

Public Class NetStatWindow
    Private sortedColumn As Integer = -1
    Private columnSortOrder As SortOrder = SortOrder.None

    Private Sub NetStatWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillConnections()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        fillConnections()
    End Sub

    'List the TCP connections and UDP endpoints with the process that owns each
    Sub fillConnections()
        listConnections.BeginUpdate()
        listConnections.Items.Clear()
        For Each row As TcpRow In ManagedIpHelper.GetExtendedTcpTable(True)
            addConnection("TCP", row, row.RemoteEndPoint.Address.ToString, row.RemoteEndPoint.Port.ToString, row.State.ToString)
        Next
        ' UDP endpoints have no remote end and no state.
        For Each row As TcpRow In ManagedIpHelper.GetExtendedUDPTable(True)
            addConnection("UDP", row, "", "", "")
        Next
        listConnections.EndUpdate()
    End Sub

    Private Sub addConnection(ByVal protocol As String, ByVal row As TcpRow, ByVal remoteAddress As String, ByVal remotePort As String, ByVal state As String)
        listConnections.Items.Add(New ListViewItem(New String() {protocol, row.LocalEndPoint.Address.ToString, row.LocalEndPoint.Port.ToString, remoteAddress, remotePort, state, row.ProcessId.ToString}))
    End Sub

    'Sort on a column click; a second click on the same column reverses the order
    Private Sub listConnections_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listConnections.ColumnClick
        If e.Column = sortedColumn And columnSortOrder = SortOrder.Ascending Then
            columnSortOrder = SortOrder.Descending
        Else
            columnSortOrder = SortOrder.Ascending
        End If
        sortedColumn = e.Column
        ' Setting the sorter sorts the list.
        listConnections.ListViewItemSorter = New ListViewComparer(sortedColumn, columnSortOrder)
    End Sub

    Private Sub NetStatWindow_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        netStatWindowInstance = Nothing 'Reset instance of form
    End Sub
End Class
