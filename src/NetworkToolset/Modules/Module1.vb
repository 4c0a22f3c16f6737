' Holds state shared by the program's windows and the helper functions they call. Module-level
' fields keep the port description table, autocomplete data and a reference for each window, and
' Form4 clears its reference when it closes. getMachineIPAddresses walks active IPv4 adapters and
' reads each address from the registry through getIPProperies. getArpData captures arp -a output,
' which getMACFromArpData then searches for one IP. The remaining functions are separate checks
' and lookups for address and domain syntax, administrator membership, reverse DNS and port
' descriptions.
Namespace NetworkToolset.Modules
Module Module1

    Public Const boolPrivateBeta As Boolean = False
    Public Const boolPublicBeta As Boolean = False
    Public Const intBeta As Short = 1
    Public portsDatabaseVersion As String = "(No Database Loaded)"
    Public portsDatabaseModifiedDate As String
    Public portsDatabaseChanges As String
    Public boolWinXP As Boolean = False
    Public boolNetstatWindowExecutedSeparately As Boolean = False
    Public portDescriptions As New Dictionary(Of Integer, String)
    Public autoCompleteData As System.Windows.Forms.AutoCompleteStringCollection
    Public networkScannerWindowInstance As Form2
    Public manageAutoCompleteWindowInstance As Form3
    Public netStatWindowInstance As NetStatWindow
    Public addMACAddressToARPTableWindowInstance As Form4
    Public portsDatabaseWindowInstance As PortsDB
    Public mainWindowInstance As Form1


    Public Structure IPPropertiesStructure
        Public IPAddress As String
        Public GatewayAddress As String
        Public DNSServers As String()
        Public SubnetMask As String
        Public Domain As String
    End Structure

#Region "Subs"
    Public Function isDomain(ByVal domain As String) As Boolean

        ' Matches labels of 1 to 63 letters, digits or inner hyphens, each followed by a dot, then
        ' a suffix of 2 to 6 letters. For example, a.bc matches but a.b does not.
        Dim reg As New Text.RegularExpressions.Regex("^([a-zA-Z0-9]([a-zA-Z0-9\-]{0,61}[a-zA-Z0-9])?\.)+[a-zA-Z]{2,6}$")
        Return reg.IsMatch(domain)

    End Function

    Public Function isIP(ByVal ip As String) As Boolean

        Dim reg As New Text.RegularExpressions.Regex("^(?:(?:25[0-5]|2[0-4]\d|[01]\d\d|\d?\d)(?(\.?\d)\.)){4}$")
        Return reg.IsMatch(ip)

    End Function

    Public Function GetInfoServer(ByVal queryTxt As String) As String
        ' The match runs from the label to the end of its line. Substring(14) drops the
        ' 13-character label plus one whitespace character, so "Whois Server: X" yields X, and no
        ' match gives an empty string.
        Dim Reg As New System.Text.RegularExpressions.Regex("Whois Server:\s+(.+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        Dim M As System.Text.RegularExpressions.Match = Reg.Match(queryTxt)

        If M.Value <> "" Then
            Return M.Value.Substring(14)
        Else
            Return ""
        End If
    End Function

    Public Function getMachineIPAddresses() As ArrayList
        Dim IPAddresses As New ArrayList
        Dim TempIPProperties As IPPropertiesStructure
        For Each adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            ' And binds tighter than Or here, so loopback, isatap and teredo tunneling adapters
            ' are skipped whatever their state, while bluetooth ones are skipped only when not up.
            If adapter.Name.ToLower.Contains("loopback") Or adapter.Name.ToLower.Contains("isatap") _
            Or adapter.Name.ToLower.Contains("teredo tunneling") Or adapter.Name.ToLower.Contains("bluetooth") _
            And Not adapter.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up Then
                Continue For
            End If
            If adapter.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up Then
                If adapter.Supports(Net.NetworkInformation.NetworkInterfaceComponent.IPv4) AndAlso Not isItNull(adapter.GetIPProperties.GetIPv4Properties) Then
                    ' adapter.Id names the adapter's key under the Tcpip interfaces. A static
                    ' adapter with several addresses adds one comma-joined string.
                    TempIPProperties = getIPProperies(adapter.Id, adapter.GetIPProperties.GetIPv4Properties.IsDhcpEnabled)
                    IPAddresses.Add(TempIPProperties.IPAddress)
                End If
            End If
        Next

        Return IPAddresses

    End Function
    Public Function getArpData() As String

        Dim psi As New ProcessStartInfo()
        psi.CreateNoWindow = True
        ' Output is redirected so that ReadToEnd can collect it, and that call returns only after
        ' arp closes its output stream.
        psi.RedirectStandardOutput = True
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        psi.FileName = "arp"
        psi.Arguments = "-a"

        Dim arpProcess As Process = Process.Start(psi)
        psi = Nothing

        Dim strResult As String = arpProcess.StandardOutput.ReadToEnd
        arpProcess.Dispose()
        Return strResult

    End Function
    Public Function getMACFromArpData(ByVal arpData As String, ByVal ip As String) As String

        Dim macAddress As String = Nothing

        Try
            ' Escapes the dots so they match literally. An IP text that still forms a bad pattern
            ' raises the ArgumentException caught below.
            ip = ip.Replace(".", "\.")

            ' Takes the 17 lowercase hex-or-dash characters that follow the IP and its spaces,
            ' then swaps the dashes for colons. With no match the group is empty, so an empty
            ' string comes back rather than Nothing.
            macAddress = Text.RegularExpressions.Regex.Match(arpData, ip + " +(?<mac>[0-9a-z-]{17})").Groups("mac").Value.Replace("-", ":")
            Return macAddress
        Catch ex As ArgumentException
            Return Nothing
        End Try

    End Function
    Public Function isItAnIPAddress(ByVal input As String) As Boolean

        input = input.Trim
        'Check for IPv4
        If System.Text.RegularExpressions.Regex.IsMatch(input, "\A(?:\A(?:25[0-5]|2[0-4][0-9]|1[0-9]{2}|[1-9]?[0-9])\.(?:25[0-5]|2[0-4][0-9]|1[0-9]{2}|[1-9]?[0-9])\.(?:25[0-5]|2[0-4][0-9]|1[0-9]{2}|[1-9]?[0-9])\.(?:25[0-5]|2[0-4][0-9]|1[0-9]{2}|[1-9]?[0-9])\Z)\Z") Then
            Return True
            'Check for IPv6
        ElseIf System.Text.RegularExpressions.Regex.IsMatch(input, "^[0-9a-f]*(:[0-9a-f]*){2,7}$", System.Text.RegularExpressions.RegexOptions.Multiline) Then
            Return True
        Else
            Return False
        End If

    End Function
    Public Function areWeAnAdministrator() As Boolean

        Try
            Dim WindowsIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent
            Dim windowsPrincipal As New System.Security.Principal.WindowsPrincipal(WindowsIdentity)

            If windowsPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Function getIPProperies(ByVal guid As String, ByVal dhcp As Boolean) As IPPropertiesStructure
        Dim regKey1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        ' The key is opened read-only. The DHCP branch reads the Dhcp-prefixed values, and the
        ' static branch reads the plain ones with (none specified) as defaults.
        Dim regKey2 As Microsoft.Win32.RegistryKey = regKey1.OpenSubKey("SYSTEM\CurrentControlSet\services\Tcpip\Parameters\Interfaces\" + guid, False)

        Dim ipProperties As New IPPropertiesStructure

        If dhcp = True Then 'DHCP
            ipProperties.IPAddress = regKey2.GetValue("DhcpIPAddress", Nothing).ToString
            Try
                ' DhcpNameServer separates its servers with spaces, while the static NameServer
                ' value below is split on commas.
                ipProperties.DNSServers = regKey2.GetValue("DhcpNameServer", Nothing).ToString.Split(" ")
            Catch ex As Exception
                ipProperties.DNSServers = Nothing
            End Try
            Try
                ' Takes the first entry of the gateway value. Any failure, such as the value being
                ' absent, leaves the gateway as Nothing.
                ipProperties.GatewayAddress = regKey2.GetValue("DhcpDefaultGateway", Nothing)(0)
            Catch ex As Exception
                ipProperties.GatewayAddress = Nothing
            End Try
            ipProperties.SubnetMask = regKey2.GetValue("DhcpSubnetMask", Nothing)
            ipProperties.Domain = regKey2.GetValue("DhcpDomain", Nothing)
        Else 'Static IP
            ipProperties.IPAddress = regKey2.GetValue("IPAddress", "(none specified)").ToString

            ' Multi-string registry values come back as String arrays, and ToString on them yields
            ' "System.String[]". Their addresses are then joined with commas.
            If ipProperties.IPAddress = "System.String[]" Then
                ipProperties.IPAddress = String.Join(",", CType(regKey2.GetValue("IPAddress"), String()))
            End If

            Try
                ipProperties.DNSServers = regKey2.GetValue("NameServer", Nothing).split(",")
            Catch ex As Exception
                ipProperties.DNSServers = Nothing
            End Try
            ' A missing DefaultGateway falls back to a one-element array, so the join yields (none
            ' specified).
            ipProperties.GatewayAddress = String.Join(",", CType(regKey2.GetValue("DefaultGateway", New String() {"(none specified)"}), String()))
            ipProperties.SubnetMask = regKey2.GetValue("SubnetMask", "(none specified)").ToString

            If ipProperties.SubnetMask = "System.String[]" Then
                ipProperties.SubnetMask = String.Join(",", CType(regKey2.GetValue("SubnetMask"), String()))
            End If

            ipProperties.Domain = regKey2.GetValue("Domain", "(none specified)")
        End If

        regKey2.Close()
        regKey1.Close()
        Return ipProperties
    End Function
    Public Function ConvertIPToName(ByVal ip As String) As String

        Try
            Return Net.Dns.GetHostEntry(ip).HostName.ToString
        Catch ex As Exception
            Return ip
        End Try

    End Function
    Public Function getPortDescription(ByVal port As Long) As String
        ' The Long port is narrowed to Integer for the lookup, so a port outside the Integer range
        ' raises an overflow error. An unknown port gives an empty string.
        If portDescriptions.ContainsKey(port) Then
            Return portDescriptions.Item(port)
        Else
            Return ""
        End If
    End Function
    Public Function MakeByteArray(ByVal length As Short) As Byte()

        Dim stringdata As String = ""
        ' Builds length copies of the letter a, so 3 gives the three ASCII bytes of aaa. A length
        ' of zero or less gives an empty array.
        For i As Integer = 1 To length
            stringdata = stringdata + "a"
        Next
        Return System.Text.Encoding.ASCII.GetBytes(stringdata)

    End Function
    Public Function isItNull(ByVal varObject) As Boolean

        ' The parameter is untyped, so any value can be passed, and only Nothing yields True.
        If varObject Is Nothing Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region
End Module
End Namespace
