Public Class WMIHelperTests
    Inherits TestEnvironment

    <Fact>
    Public Sub ListsIPEnabledAdaptersWithTheirConnections()
        ' Adapters are listed by Caption. Bluetooth is left out because its IPEnabled is false.
        Assert.Equal({"Intel Ethernet", "Realtek Wi-Fi"}, WMIHelper.GetNICNames().Cast(Of String)())
        Assert.Equal("Media disconnected", WMIHelper.GetNICConnectionStatus("Realtek Wi-Fi"))
        Assert.Equal("Wi-Fi", WMIHelper.GetNetConnectionID("Realtek Wi-Fi"))
        ' An unknown adapter gives "" rather than an exception.
        Assert.Equal("", WMIHelper.GetNICConnectionStatus("Unknown"))
        Assert.Equal("", WMIHelper.GetNetConnectionID("Unknown"))
    End Sub

    <Fact>
    Public Sub SetIPAndSetDHCPAreReadBack()
        Dim ipAdresses As String() = Nothing, subnets As String() = Nothing, gateways As String() = Nothing, dnses As String() = Nothing
        Assert.True(WMIHelper.SetIP("Intel Ethernet", "10.0.0.2,10.0.0.3", "255.0.0.0", "10.0.0.1", {"10.0.0.53", "8.8.8.8"}))
        WMIHelper.GetIP("Intel Ethernet", ipAdresses, subnets, gateways, dnses)
        ' The comma-separated address string is split into separate entries.
        Assert.Equal({"10.0.0.2", "10.0.0.3"}, ipAdresses)
        Assert.Equal({"255.0.0.0"}, subnets)
        Assert.Equal({"10.0.0.1"}, gateways)
        Assert.Equal({"10.0.0.53", "8.8.8.8"}, dnses)
        Assert.False(WMIHelper.GetDHCPEnabled("Intel Ethernet"))

        WMIHelper.SetIP("Intel Ethernet", "10.0.0.2", "255.0.0.0", "10.0.0.1", {"", "8.8.4.4"})
        WMIHelper.GetIP("Intel Ethernet", ipAdresses, subnets, gateways, dnses)
        Assert.Equal({"8.8.4.4"}, dnses)

        Assert.True(WMIHelper.SetDHCP("Intel Ethernet"))
        Assert.True(WMIHelper.GetDHCPEnabled("Intel Ethernet"))
        WMIHelper.GetIP("Intel Ethernet", ipAdresses, subnets, gateways, dnses)
        ' After switching to DHCP, the DNS list reads back as Nothing rather than an empty array.
        Assert.Null(dnses)
    End Sub

    <Fact>
    Public Sub FailedSwitchIsReported()
        Dim ipAdresses As String() = Nothing, subnets As String() = Nothing, gateways As String() = Nothing, dnses As String() = Nothing
        Assert.False(WMIHelper.SetIP("Intel Ethernet", "10.0.0.2", "255.0.0.300", "10.0.0.1", {"", ""}))
        WMIHelper.GetIP("Intel Ethernet", ipAdresses, subnets, gateways, dnses)
        Assert.Equal({"192.168.1.10"}, ipAdresses)
        Assert.False(SwitchNetConfig.WMIHelper.SetIP("Intel Ethernet", "10.0.0.2", "255.0.0.0", "10.0.0.300", {"", ""}))
        Assert.False(WMIHelper.SetDHCP("Unknown"))
        Assert.False(SwitchNetConfig.WMIHelper.SetDHCP("Unknown"))
    End Sub
End Class
