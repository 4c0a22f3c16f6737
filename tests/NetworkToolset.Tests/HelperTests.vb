Imports System.Security.Cryptography
Imports System.Text
Imports Network_Toolset.NetworkToolset
Imports Network_Toolset.NetworkToolset.Modules
Imports Network_Toolset.NetworkToolset.PortsDatabase.SharedModule

''' <summary>
''' Each fact calls the shared helper functions on fixed inputs and checks the exact result, empty
''' strings included.
''' </summary>
Public Class HelperTests
    <Fact>
    Sub AddressRules()
        ' In these cases a domain needs at least one dot ("localhost" fails), no label may start
        ' with a hyphen, and the last label must be longer than one letter ("example.c" fails).
        Assert.True(isDomain("example.com"))
        Assert.True(isDomain("a-b.sub.example.co.uk"))
        Assert.False(isDomain("localhost"))
        Assert.False(isDomain("-bad.example.com"))
        Assert.False(isDomain("example.c"))

        ' isIP takes only four dotted IPv4 parts, each from 0 to 255, so three or five parts fail.
        Assert.True(isIP("192.168.0.1"))
        Assert.False(isIP("256.1.1.1"))
        Assert.False(isIP("1.2.3"))
        Assert.False(isIP("1.2.3.4.5"))

        ' isItAnIPAddress trims outer spaces first and also accepts IPv6 forms such as "::1"; the
        ' empty string and plain names fail.
        Assert.True(isItAnIPAddress(" 10.0.0.1 "))
        Assert.False(isItAnIPAddress("10.0.0.256"))
        Assert.True(isItAnIPAddress("fe80::1"))
        Assert.True(isItAnIPAddress("::1"))
        Assert.False(isItAnIPAddress("server1"))
        Assert.False(isItAnIPAddress("bad host!"))
        Assert.False(isItAnIPAddress(""))
    End Sub

    <Fact>
    Sub GetIPProperiesReadsAStaticAdapterFromTheRegistry()
        ' The adapter key is created under LocalMachine, so this test needs write access there;
        ' the Finally below deletes the whole tree even when an assert fails.
        Dim path = "SYSTEM\CurrentControlSet\services\Tcpip\Parameters\Interfaces\{nt-test}"
        Using adapter = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(path)
            adapter.SetValue("IPAddress", {"10.0.0.5", "10.0.0.6"}, Microsoft.Win32.RegistryValueKind.MultiString)
            adapter.SetValue("SubnetMask", {"255.255.255.0", "255.255.0.0"}, Microsoft.Win32.RegistryValueKind.MultiString)
            adapter.SetValue("DefaultGateway", {"10.0.0.1"}, Microsoft.Win32.RegistryValueKind.MultiString)
        End Using
        Try
            Dim properties = getIPProperies("{nt-test}", False)
            Assert.Equal("10.0.0.5,10.0.0.6", properties.IPAddress)
            Assert.Equal("255.255.255.0,255.255.0.0", properties.SubnetMask)
            Assert.Equal("10.0.0.1", properties.GatewayAddress)
        Finally
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(path)
        End Try
    End Sub

    <Fact>
    Sub GetInfoServerReadsTheWhoisServerLine()
        ' The "Whois Server:" label is matched on any line and in any case. The third case shows
        ' that only one character after the colon is dropped, so "   whois" keeps two leading
        ' spaces. Text without the label gives "".
        Assert.Equal("whois.example.net", GetInfoServer("Domain Name: EXAMPLE.COM" & vbLf & "Whois Server: whois.example.net" & vbLf & "Status: ok"))
        Assert.Equal("whois.example.net", GetInfoServer("whois server: whois.example.net"))
        Assert.Equal("  whois.example.net", GetInfoServer("Whois Server:   whois.example.net"))
        Assert.Equal("", GetInfoServer("Domain Name: EXAMPLE.COM"))
    End Sub

    <Fact>
    Sub GetMACFromArpDataReadsWindowsListing()
        Dim listing = "Interface: 192.168.1.10 --- 0xb" & vbCrLf &
                      "  Internet Address      Physical Address      Type" & vbCrLf &
                      "  192.168.1.100         66-77-88-99-aa-bb     dynamic" & vbCrLf &
                      "  192.168.1.1           00-11-22-33-44-55     dynamic" & vbCrLf &
                      "  192x168y1z2           00-11-22-33-44-66     dynamic" & vbCrLf
        Assert.Equal("00:11:22:33:44:55", getMACFromArpData(listing, "192.168.1.1"))
        Assert.Equal("66:77:88:99:aa:bb", getMACFromArpData(listing, "192.168.1.100"))
        Assert.Equal("", getMACFromArpData(listing, "192.168.1.2"))
    End Sub

    <Fact>
    Sub GetPortDescriptionKnowsOnlyLoadedPorts()
        ' portDescriptions is shared state, so the Finally removes the entry to keep other tests
        ' unaffected. A port that was never loaded gives "".
        portDescriptions(8080) = "HTTP alternate"
        Try
            Assert.Equal("HTTP alternate", getPortDescription(8080))
            Assert.Equal("", getPortDescription(8081))
        Finally
            portDescriptions.Remove(8080)
        End Try
    End Sub

    <Fact>
    Sub MakeByteArrayRepeatsTheLetterA()
        ' 97 is the ASCII code of "a". A size of zero or below gives an empty array rather than an
        ' error.
        Assert.Equal(New Byte() {97, 97, 97, 97}, MakeByteArray(4))
        Assert.Empty(MakeByteArray(0))
        Assert.Empty(MakeByteArray(-1))
    End Sub

    <Fact>
    Sub HashesInterleaveTheHalvesOfTwoDigests()
        ' hex hashes the UTF-16 bytes of the text and writes lower-case hex with no separators.
        ' interleave joins the first half of each digest and then the second half of each.
        Dim hex = Function(algorithm As HashAlgorithm) BitConverter.ToString(algorithm.ComputeHash(Encoding.Unicode.GetBytes("Network Toolset"))).Replace("-", "").ToLower()
        Dim interleave = Function(first As String, second As String) first.Substring(0, first.Length \ 2) & second.Substring(0, second.Length \ 2) & first.Substring(first.Length \ 2) & second.Substring(second.Length \ 2)

        Dim legacy = makeLegacyHash("Network Toolset")
        ' SHA-1 gives 40 hex characters and MD5 gives 32, so the total is 72.
        Assert.Equal(72, legacy.Length)
        Assert.Equal(interleave(hex(SHA1.Create()), hex(MD5.Create())), legacy)

        Dim current = makeHash("Network Toolset")
        ' SHA-512 gives 128 hex characters, plus 32 for MD5, so the total is 160.
        Assert.Equal(160, current.Length)
        Assert.Equal(interleave(hex(SHA512.Create()), hex(MD5.Create())), current)
    End Sub

    <Fact>
    Sub ListViewComparerOrdersNumbersDatesAndTextBothWays()
        ' Builds two-column items and sorts them on column 1 with ListViewComparer, then returns
        ' that column's text in the sorted order.
        Dim sorted = Function(order As SortOrder, texts As String())
                         Dim items = texts.Select(Function(t) New ListViewItem({"row", t})).ToList()
                         items.Sort(AddressOf New ListViewComparer(1, order).Compare)
                         Return items.Select(Function(i) i.SubItems(1).Text).ToArray()
                     End Function
        ' Numbers compare by value, so "9" comes before "100" even though plain text order would
        ' put it last.
        Assert.Equal({"9", "10", "100"}, sorted(SortOrder.Ascending, {"100", "9", "10"}))
        Assert.Equal({"100", "10", "9"}, sorted(SortOrder.Descending, {"100", "9", "10"}))
        Assert.Equal({"2024-01-05", "2024-02-01"}, sorted(SortOrder.Ascending, {"2024-02-01", "2024-01-05"}))
        Assert.Equal({"2024-02-01", "2024-01-05"}, sorted(SortOrder.Descending, {"2024-01-05", "2024-02-01"}))
        ' Text compares without regard to case, so "Listen" falls between "apple" and "pear".
        Assert.Equal({"apple", "Listen", "pear"}, sorted(SortOrder.Ascending, {"pear", "Listen", "apple"}))
        Assert.Equal({"pear", "Listen", "apple"}, sorted(SortOrder.Descending, {"apple", "pear", "Listen"}))

        ' A row without the column sorts as empty text.
        Dim shortRow = New ListViewItem("only")
        Assert.True(New ListViewComparer(1, SortOrder.Ascending).Compare(shortRow, New ListViewItem({"row", "a"})) < 0)
    End Sub
End Class
