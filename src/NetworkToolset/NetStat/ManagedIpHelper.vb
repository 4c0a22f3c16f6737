' Reads the IPv4 TCP and UDP endpoint tables, with owning process ids, through IpHelper native
' calls and turns them into managed objects. Each shared function of ManagedIpHelper asks for the
' buffer size, allocates unmanaged memory, calls again to fill it, copies each native row into a
' TcpRow and frees the buffer in a Finally block. TcpRow converts split port bytes and raw
' addresses into IPEndPoint values, and TcpTable wraps the list for enumeration; UDP results reuse
' both classes.
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.NetworkInformation

Namespace NetworkToolset.NetStat

    ''' <summary>
    ''' Holds the sequence it is given without copying it; Rows and both enumerators hand out that
    ''' same sequence, which is why UDP rows fit here as well.
    ''' </summary>
    Public Class TcpTable
        Implements IEnumerable(Of TcpRow)

        Private tcpRows As IEnumerable(Of TcpRow)

        Public Sub New(ByVal tcpRows As IEnumerable(Of TcpRow))
            Me.tcpRows = tcpRows
        End Sub

        Public ReadOnly Property Rows() As IEnumerable(Of TcpRow)
            Get
                Return tcpRows
            End Get
        End Property

#Region "IEnumerable(Of TcpRow) Members"

        Public Function GetEnumerator() As IEnumerator(Of TcpRow) Implements IEnumerable(Of TcpRow).GetEnumerator
            Return tcpRows.GetEnumerator()
        End Function

#End Region

#Region "IEnumerable Members"

        Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return tcpRows.GetEnumerator()
        End Function

#End Region
    End Class

    Public Class TcpRow
        Private m_localEndPoint As IPEndPoint
        Private m_remoteEndPoint As IPEndPoint
        Private m_state As TcpState
        Private m_processId As Integer

        ''' <summary>
        ''' Builds managed endpoints from one native TCP row; the state and owning process id pass
        ''' through unchanged.
        ''' </summary>
        Public Sub New(ByVal row As IpHelper.TcpRow)
            Me.m_state = row.state
            Me.m_processId = row.owningPid

            ' The port arrives as two bytes, high byte first: for example 1 and 187 give 1 * 256 +
            ' 187 = 443.
            Dim localPort As Integer = row.localPort1 * 256 + row.localPort2
            Dim localAddress As Long = row.localAddr
            Me.m_localEndPoint = New IPEndPoint(localAddress, localPort)

            Dim remotePort As Integer = row.remotePort1 * 256 + row.remotePort2
            Dim remoteAddress As Long = row.remoteAddr
            Me.m_remoteEndPoint = New IPEndPoint(remoteAddress, remotePort)
        End Sub

        ''' <summary>
        ''' A UDP endpoint has only its local end and process: RemoteEndPoint stays Nothing and
        ''' State Unknown.
        ''' </summary>
        Public Sub New(ByVal udpRow As IpHelper.UdpRow)
            Me.m_processId = udpRow.owningPid
            ' Uses the same high-byte-first port arithmetic as the TCP constructor.
            Me.m_localEndPoint = New IPEndPoint(udpRow.localAddr, udpRow.localPort1 * 256 + udpRow.localPort2)
        End Sub

        Public ReadOnly Property LocalEndPoint() As IPEndPoint
            Get
                Return m_localEndPoint
            End Get
        End Property

        Public ReadOnly Property RemoteEndPoint() As IPEndPoint
            Get
                Return m_remoteEndPoint
            End Get
        End Property

        Public ReadOnly Property State() As TcpState
            Get
                Return m_state
            End Get
        End Property

        Public ReadOnly Property ProcessId() As Integer
            Get
                Return m_processId
            End Get
        End Property
    End Class

    Public NotInheritable Class ManagedIpHelper
        ''' <summary>
        ''' Private constructor: the class serves only as a holder for its shared functions.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function GetExtendedTcpTable(ByVal sorted As Boolean) As TcpTable
            Dim tcpRows As New List(Of TcpRow)()

            Dim tcpTablePtr As IntPtr = IntPtr.Zero
            Dim tcpTableLength As Integer = 0

            ' The first call passes a zero pointer and zero length; a nonzero result is taken to
            ' mean tcpTableLength now holds the buffer size needed. A zero result here leaves the
            ' list empty.
            If IpHelper.GetExtendedTcpTable(tcpTablePtr, tcpTableLength, sorted, Sockets.AddressFamily.InterNetwork, IpHelper.TcpTableType.OwnerPidAll, 0) <> 0 Then
                Try
                    ' If AllocHGlobal throws, tcpTablePtr is still IntPtr.Zero, so the Finally
                    ' block frees nothing.
                    tcpTablePtr = Marshal.AllocHGlobal(tcpTableLength)
                    If IpHelper.GetExtendedTcpTable(tcpTablePtr, tcpTableLength, sorted, Sockets.AddressFamily.InterNetwork, IpHelper.TcpTableType.OwnerPidAll, 0) = 0 Then
                        ' The header struct is read to obtain table.length, the number of rows
                        ' that follow it in the buffer.
                        Dim table As IpHelper.TcpTable = CType(Marshal.PtrToStructure(tcpTablePtr, GetType(IpHelper.TcpTable)), IpHelper.TcpTable)

                        ' Rows start right after the count field, so the first offset is the
                        ' marshaled size of table.length, for example 4 bytes for an Integer
                        ' count.
                        Dim rowPtr As IntPtr = New IntPtr(tcpTablePtr.ToInt64() + Marshal.SizeOf(table.length))
                        For i As Integer = 0 To table.length - 1
                            tcpRows.Add(New TcpRow(CType(Marshal.PtrToStructure(rowPtr, GetType(IpHelper.TcpRow)), IpHelper.TcpRow)))
                            ' Each step advances by the marshaled size of one native TCP row, so
                            ' rows are read back to back.
                            rowPtr = New IntPtr(rowPtr.ToInt64() + Marshal.SizeOf(GetType(IpHelper.TcpRow)))
                        Next
                    End If
                Finally
                    If tcpTablePtr <> IntPtr.Zero Then
                        Marshal.FreeHGlobal(tcpTablePtr)
                    End If
                End Try
            End If

            ' When either native call fails, the returned table is empty rather than Nothing.
            Return New TcpTable(tcpRows)
        End Function

        ''' <summary>
        ''' Follows the same size query, allocate, read and free sequence as GetExtendedTcpTable,
        ''' with the UDP owner-PID table, its rows read and stepped as UDP rows.
        ''' </summary>
        Public Shared Function GetExtendedUDPTable(ByVal sorted As Boolean) As TcpTable
            Dim udpRows As New List(Of TcpRow)()

            Dim udpTablePtr As IntPtr = IntPtr.Zero
            Dim udpTableLength As Integer = 0

            If IpHelper.GetExtendedUdpTable(udpTablePtr, udpTableLength, sorted, Sockets.AddressFamily.InterNetwork, IpHelper.UdpTableType.OwnerPid, 0) <> 0 Then
                Try
                    udpTablePtr = Marshal.AllocHGlobal(udpTableLength)
                    If IpHelper.GetExtendedUdpTable(udpTablePtr, udpTableLength, sorted, Sockets.AddressFamily.InterNetwork, IpHelper.UdpTableType.OwnerPid, 0) = 0 Then
                        Dim table As IpHelper.TcpTable = CType(Marshal.PtrToStructure(udpTablePtr, GetType(IpHelper.TcpTable)), IpHelper.TcpTable)

                        Dim rowPtr As IntPtr = New IntPtr(udpTablePtr.ToInt64() + Marshal.SizeOf(table.length))
                        For i As Integer = 0 To table.length - 1
                            ' Each native UDP row becomes a TcpRow through the UDP constructor, so
                            ' callers see one row type for both protocols.
                            udpRows.Add(New TcpRow(CType(Marshal.PtrToStructure(rowPtr, GetType(IpHelper.UdpRow)), IpHelper.UdpRow)))
                            rowPtr = New IntPtr(rowPtr.ToInt64() + Marshal.SizeOf(GetType(IpHelper.UdpRow)))
                        Next
                    End If
                Finally
                    If udpTablePtr <> IntPtr.Zero Then
                        Marshal.FreeHGlobal(udpTablePtr)
                    End If
                End Try
            End If

            ' Callers get a TcpTable here too, and an empty one if either native call fails.
            Return New TcpTable(udpRows)
        End Function
    End Class
End Namespace
