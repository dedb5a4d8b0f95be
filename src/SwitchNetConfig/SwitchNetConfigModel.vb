' Models switchable network settings for XML serialization, and reads or applies them on adapters
' through WMI. A ConfigWrapper holds Profiles, each Profile holds NICProfiles, and each NICProfile
' carries one adapter's address, mask, gateway, two DNS entries and a DHCP flag. WMIHelper finds
' adapters by exact Caption. The address methods search Win32_NetworkAdapterConfiguration and
' accept only IP-enabled entries, while status and connection ID search Win32_NetworkAdapter by
' the same caption, so GetNICNames supplies the names the other methods take. Each helper queries
' WMI afresh, keeps no state, and turns exceptions into False, Nothing or an empty string instead
' of throwing.
Imports System.Management
Imports System.Xml.Serialization

Namespace SwitchNetConfig
    ''' <summary>
    ''' The ArrayList is untyped, so XmlSerializer needs this XmlInclude to accept Profile items in
    ''' it; without it, serializing a list of profiles throws.
    ''' </summary>
    <XmlInclude(GetType(Profile))> _
    Public Class ConfigWrapper
        ''' <summary>
        ''' The items are written inside a single Profiles wrapper element.
        ''' </summary>
        <XmlArray("Profiles")> _
        Public Profiles As ArrayList
        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to rebuild the object on
        ''' deserialization.
        ''' </summary>
        Public Sub New()

        End Sub
    End Class
    ''' <summary>
    ''' a profile include multi networkcard profiles
    ''' each ncprofile corresponds to a card ipaddress
    ''' when changing profile
    ''' changing all cards to the NICProfile status
    ''' </summary>
    <XmlInclude(GetType(NICProfile))> _
    Public Class Profile

        Public Name As String = String.Empty
        ''' <summary>
        ''' The NICProfile items in this list serialize only because of the XmlInclude on this
        ''' class.
        ''' </summary>
        <XmlArray("NICProfiles")> _
        Public NICProfiles As New ArrayList
        ''' <summary>
        ''' This constructor is required for deserialization; the named constructor below is for
        ''' code that builds profiles.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Sub New(ByVal ProfileName As String)
            Name = ProfileName
        End Sub
    End Class
    ''' <summary>
    ''' a nicProfile stands for a network card's ipaddress
    ''' including both fixed ip and dhcp
    ''' </summary>
    Public Class NICProfile
        Public Name As String = String.Empty
        Public IP As String = String.Empty
        Public Subnet As String = String.Empty
        Public Gateway As String = String.Empty
        Public DNS1 As String = String.Empty
        Public DNS2 As String = String.Empty
        Public UseDHCP As Boolean = False
        Public Sub New()

        End Sub
        Public Sub New(ByVal ProfileName As String)
            Name = ProfileName
        End Sub
    End Class
    ''' <summary>
    ''' Each method enumerates every WMI instance on each call and compares Caption with Equals,
    ''' which is an exact, case-sensitive string match.
    ''' </summary>
    Public Class WMIHelper

        ''' <summary>
        ''' The result is a boxed Boolean from the first matching adapter. False also comes back
        ''' when no IP-enabled adapter has the caption or the query fails, so False alone does not
        ''' mean DHCP is off.
        ''' </summary>
        Public Shared Function GetDHCPEnabled(ByVal nicName As String) As Object
            Try
                Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim moc As ManagementObjectCollection = mc.GetInstances()
                For Each mo As ManagementObject In moc
                    Try
                        ' This inner Try skips an adapter whose properties cannot be read, such as
                        ' a Nothing Caption, and the search goes on with the next one.
                        If (CBool(mo("IPEnabled")) AndAlso mo("Caption").Equals(nicName)) Then
                            Return CBool(mo("DHCPEnabled"))
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
            Return False
        End Function
        ''' <summary>
        ''' The loop does not stop after a switch, so every IP-enabled adapter with this caption is
        ''' switched to DHCP. An exception on one adapter is swallowed, and switched keeps whatever
        ''' value earlier adapters gave it.
        ''' </summary>
        Public Shared Function SetDHCP(ByVal nicName As String) As Boolean
            Dim switched As Boolean = False
            Try
                Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim moc As ManagementObjectCollection = mc.GetInstances()
                For Each mo As ManagementObject In moc
                    Try
                        If (CBool(mo("IPEnabled")) AndAlso mo("Caption").Equals(nicName)) Then
                            Dim newDNS As ManagementBaseObject
                            Dim enableDHCP As ManagementBaseObject
                            Dim setDNS As ManagementBaseObject
                            newDNS = mo.GetMethodParameters("SetDNSServerSearchOrder")
                            ' A Nothing search order clears any fixed DNS servers. EnableDHCP runs
                            ' first and the DNS call second; a failure code (above 1) from either
                            ' gives False, and so does no switched adapter.
                            newDNS("DNSServerSearchOrder") = Nothing
                            enableDHCP = mo.InvokeMethod("EnableDHCP", Nothing, Nothing)
                            If CUInt(enableDHCP("ReturnValue")) > 1 Then Return False
                            setDNS = mo.InvokeMethod("SetDNSServerSearchOrder", newDNS, Nothing)
                            If CUInt(setDNS("ReturnValue")) > 1 Then Return False
                            switched = True
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
                ' This point is reached only when creating or enumerating the WMI class fails.
                Return False
            End Try
            Return switched
        End Function
        ''' <summary>
        ''' DnsSearchOrder must have at least two entries, because both indexes are read. A shorter
        ''' array throws before anything is applied, so the result is False. Only the first matching
        ''' adapter is configured.
        ''' </summary>
        Public Shared Function SetIP(ByVal nicName As String, ByVal IpAddresses As String, _
                                ByVal SubnetMask As String, ByVal Gateway As String, _
                                ByVal DnsSearchOrder() As String) As Boolean
            Try
                Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim moc As ManagementObjectCollection = mc.GetInstances
                For Each mo As ManagementObject In moc
                    Try
                        If CBool(mo.Item("IPEnabled")) AndAlso mo("Caption").Equals(nicName) Then
                            Dim newDNS As ManagementBaseObject
                            Dim setGateWays As ManagementBaseObject
                            Dim setipaddress As ManagementBaseObject
                            Dim enableStatic As ManagementBaseObject
                            Dim setGateWay As ManagementBaseObject
                            Dim setDNS As ManagementBaseObject
                            enableStatic = mo.GetMethodParameters("EnableStatic")
                            setGateWays = mo.GetMethodParameters("SetGateways")
                            newDNS = mo.GetMethodParameters("SetDNSServerSearchOrder")
                            setGateWays("DefaultIPGateway") = New String() {Gateway}
                            ' One metric is given for the one gateway, so the two arrays have
                            ' matching lengths.
                            setGateWays("GatewayCostMetric") = New Integer() {1}
                            enableStatic("IPAddress") = IpAddresses.Split(",")
                            enableStatic("SubnetMask") = New String() {SubnetMask}
                            ' A Nothing entry equals "" in VB. {"", "a,b"} uses {"a", "b"}, and
                            ' {"a,b", ""} uses the same. When both are filled, the array is passed
                            ' whole and unsplit. When both are empty, the parameter is left unset.
                            If DnsSearchOrder(0) = "" Then
                                If DnsSearchOrder(1) <> "" Then
                                    newDNS("DNSServerSearchOrder") = DnsSearchOrder(1).Split(",")
                                End If
                            ElseIf DnsSearchOrder(1) = "" Then
                                If DnsSearchOrder(0) <> "" Then
                                    newDNS("DNSServerSearchOrder") = DnsSearchOrder(0).Split(",")
                                End If
                            Else
                                newDNS("DNSServerSearchOrder") = DnsSearchOrder
                            End If
                            ' The order is address and mask, then gateway, then DNS. A failure code
                            ' (above 1) or an exception at any step skips the remaining steps and
                            ' gives False; the steps before it stay applied.
                            setipaddress = mo.InvokeMethod("EnableStatic", enableStatic, Nothing)
                            If CUInt(setipaddress("ReturnValue")) > 1 Then Return False
                            setGateWay = mo.InvokeMethod("SetGateways", setGateWays, Nothing)
                            If CUInt(setGateWay("ReturnValue")) > 1 Then Return False
                            setDNS = mo.InvokeMethod("SetDNSServerSearchOrder", newDNS, Nothing)
                            If CUInt(setDNS("ReturnValue")) > 1 Then Return False
                            Return True
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
            ' False is returned when no IP-enabled adapter matches or the query fails.
            Return False
        End Function
        ''' <summary>
        ''' Every ByRef output is reset first, so the caller sees Nothing in all four when no
        ''' adapter matches or WMI fails. The arrays come straight from the first matching adapter's
        ''' properties.
        ''' </summary>
        Public Shared Sub GetIP( _
            ByVal nicName As String, _
            ByRef ipAdresses() As String, _
            ByRef subnets() As String, _
            ByRef gateways() As String, ByRef dnses() As String)
            ipAdresses = Nothing
            subnets = Nothing
            gateways = Nothing
            dnses = Nothing
            Try
                Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim moc As ManagementObjectCollection = mc.GetInstances
                For Each mo As ManagementObject In moc
                    Try
                        If CBool(mo.Item("IPEnabled")) AndAlso _
                            mo("Caption").Equals(nicName) Then
                            ipAdresses = mo("IPAddress")
                            subnets = mo("IPSubnet")
                            gateways = mo("DefaultIPGateway")
                            dnses = mo("DNSServerSearchOrder")
                            Return
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Convert a network connection's status code to text
        ''' </summary>
        Private Shared Function Convert_NetconnectionStatus_To_Text(ByVal StatusValue As Int16) As String
            ' Codes outside 0 to 12 fall through the Select and give an empty string.
            Dim result As String = ""
            Select Case StatusValue
                Case 0
                    result = ("未连接")
                Case 1
                    result = ("正在连接")
                Case 2
                    result = ("已连接")
                Case 3
                    result = ("正在断开")
                Case 4
                    result = ("硬件丢失")
                Case 5
                    result = ("硬件中止")
                Case 6
                    result = ("无效凭据")
                Case 7
                    result = ("验证过程超时")
                Case 8
                    result = ("无效地址")
                Case 9
                    result = ("正在刷新地址")
                Case 10
                    result = ("已获得验证")
                Case 11
                    result = ("介质断开")
                Case 12
                    result = ("未经验证")
            End Select
            Return result
        End Function
        ''' <summary>
        ''' Get a network connection's connection status
        ''' </summary>
        Public Shared Function GetNICConnectionStatus(ByVal NICCaption As String) As String
            ' Win32_NetworkAdapter has no IPEnabled filter here and no per-adapter Try. One
            ' adapter with an unreadable Caption ends the whole search with "", and a Nothing
            ' status converts to 0 through CShort.
            Try
                Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapter")
                Dim moc As ManagementObjectCollection = mc.GetInstances
                For Each mo As ManagementObject In moc
                    If mo("Caption").ToString = NICCaption Then
                        Return Convert_NetconnectionStatus_To_Text(CShort(mo("NetconnectionStatus")))
                    End If
                Next
            Catch ex As Exception
            End Try
            Return ""
        End Function

        ''' <summary>
        ''' Get all network card names
        ''' </summary>
        Public Shared Function GetNICNames() As ArrayList
            ' Captions are added in WMI enumeration order, and duplicates are kept. Each item is
            ' the raw Caption value typed as Object.
            Try
                Dim result As New ArrayList
                Dim mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim moc As ManagementObjectCollection = mc.GetInstances
                For Each mo As ManagementObject In moc
                    Try
                        If CBool(mo.Item("IPEnabled")) Then
                            result.Add(mo("Caption"))
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' If no adapter is IP-enabled, the list comes back empty rather than Nothing.
                Return result
            Catch ex As Exception
            End Try
            ' Nothing is returned only when the WMI query itself fails, so callers can tell a
            ' failure from an empty list.
            Return Nothing
        End Function

        ''' <summary>
        ''' This returns the adapter's connection name from Win32_NetworkAdapter for a caption taken
        ''' from the configuration class.
        ''' </summary>
        Public Shared Function GetNetConnectionID(ByVal NICCaption As String) As String

            Try
                Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapter")
                Dim moc As ManagementObjectCollection = mc.GetInstances
                For Each mo As ManagementObject In moc
                    Try
                        If mo("Caption").Equals(NICCaption) Then
                            ' A Nothing NetconnectionID throws on ToString. The inner Catch skips
                            ' that adapter, and the search continues with later ones.
                            Return mo("NetconnectionID").ToString
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
            ' An empty string means no adapter with a readable ID matched, or the query failed.
            Return ""
        End Function

    End Class
End Namespace
