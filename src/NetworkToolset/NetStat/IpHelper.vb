Imports System.Runtime.InteropServices

Namespace NetworkToolset.NetStat

    ''' <summary>
    ''' The calls of iphlpapi.dll that ManagedIpHelper makes, and the native tables they fill.
    ''' Addresses and ports are in network byte order, as Windows gives them.
    ''' </summary>
    Public NotInheritable Class IpHelper
        Private Sub New()
        End Sub

        ' Return 0 on success; with a buffer too small, 122 (ERROR_INSUFFICIENT_BUFFER) and the
        ' size needed in the length argument.
        Public Declare Auto Function GetExtendedTcpTable Lib "iphlpapi.dll" (ByVal tcpTable As IntPtr, ByRef tcpTableLength As Integer, ByVal sort As Boolean, ByVal ipVersion As Integer, ByVal tableClass As TcpTableType, ByVal reserved As Integer) As Integer
        Public Declare Auto Function GetExtendedUdpTable Lib "iphlpapi.dll" (ByVal udpTable As IntPtr, ByRef udpTableLength As Integer, ByVal sort As Boolean, ByVal ipVersion As Integer, ByVal tableClass As UdpTableType, ByVal reserved As Integer) As Integer

        ''' <summary>
        ''' TCP_TABLE_CLASS: OwnerPidAll lists listeners and connections with their process id.
        ''' </summary>
        Public Enum TcpTableType
            OwnerPidAll = 5
        End Enum

        ''' <summary>
        ''' UDP_TABLE_CLASS: OwnerPid lists endpoints with their process id.
        ''' </summary>
        Public Enum UdpTableType
            OwnerPid = 1
        End Enum

        ''' <summary>
        ''' The count that starts both tables; the rows follow it.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure TcpTable
            Public length As UInteger
        End Structure

        ''' <summary>
        ''' MIB_TCPROW_OWNER_PID. Each port is a DWORD whose first two bytes hold it, high byte
        ''' first.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure TcpRow
            Public state As System.Net.NetworkInformation.TcpState
            Public localAddr As UInteger
            Public localPort1 As Byte
            Public localPort2 As Byte
            Public localPort3 As Byte
            Public localPort4 As Byte
            Public remoteAddr As UInteger
            Public remotePort1 As Byte
            Public remotePort2 As Byte
            Public remotePort3 As Byte
            Public remotePort4 As Byte
            Public owningPid As Integer
        End Structure

        ''' <summary>
        ''' MIB_UDPROW_OWNER_PID: the local end only.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure UdpRow
            Public localAddr As UInteger
            Public localPort1 As Byte
            Public localPort2 As Byte
            Public localPort3 As Byte
            Public localPort4 As Byte
            Public owningPid As Integer
        End Structure
    End Class
End Namespace
