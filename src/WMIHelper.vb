' Reads and changes the IP settings of network adapters through WMI, picking an adapter by the
' caption string it reports. Each public method opens its own Win32_NetworkAdapterConfiguration or
' Win32_NetworkAdapter class, walks every instance, and acts on those whose Caption equals the
' given name, so the class holds no state and calls can come in any order. GetNICNames lists the
' captions of IP-enabled configurations, which are the names the other methods expect. Failures
' are swallowed and come back as False, Nothing or an empty string rather than as exceptions.
Imports System.Management
Imports System.Net.NetworkInformation


Public Class WMIHelper


    ''' <summary>
    ''' Returns the DHCPEnabled flag of the first IP-enabled configuration whose caption matches;
    ''' with no match or on any exception it gives False, the same answer as an adapter with DHCP
    ''' off.
    ''' </summary>
    Public Shared Function GetDHCPEnabled(ByVal nicName As String)
        Try
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC
                If CBool(objMO("IPEnabled")) AndAlso Convert.ToString(objMO("Caption")) = nicName Then
                    Return CBool(objMO("DHCPEnabled"))
                End If
            Next
        Catch ex As Exception

        End Try
        Return False

    End Function

    Public Shared Function SetDHCP(ByVal nicName As String) As Boolean
        ' True once every matching adapter took both calls; a failure code or an exception gives False.
        Dim switched As Boolean = False
        Try
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC
                If CBool(objMO("IPEnabled")) AndAlso Convert.ToString(objMO("Caption")) = nicName Then
                    ' Passing Nothing as the search order clears the static DNS list, so after
                    ' EnableDHCP the servers can come from DHCP as well.
                    Dim objMP As ManagementBaseObject = objMO.GetMethodParameters("SetDNSServerSearchOrder")
                    objMP("DNSServerSearchOrder") = Nothing
                    ' The loop does not stop at a match, and EnableDHCP runs before the DNS call;
                    ' a failure on a later duplicate caption returns False even though earlier
                    ' adapters were already switched.
                    If CUInt(objMO.InvokeMethod("EnableDHCP", Nothing, Nothing)("ReturnValue")) > 1 Then Return False
                    If CUInt(objMO.InvokeMethod("SetDNSServerSearchOrder", objMP, Nothing)("ReturnValue")) > 1 Then Return False
                    switched = True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return switched
    End Function

    ''' <summary>
    ''' Sets static addresses on the first IP-enabled configuration whose caption matches.
    ''' IpAddresses is a comma-separated list, while SubnetMask and Gateway each give a single
    ''' value, and the gateway is sent with a cost metric of 1.
    ''' </summary>
    Public Shared Function SetIP(ByVal nicName As String, ByVal IpAddresses As String, ByVal SubnetMask As String, ByVal Gateway As String, ByVal DnsSearchOrder As String()) As Boolean
        Try
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC

                If CBool(objMO("IPEnabled")) AndAlso Convert.ToString(objMO("Caption")) = nicName Then

                    Dim objMPIP As ManagementBaseObject = objMO.GetMethodParameters("EnableStatic")
                    Dim objMPGateway As ManagementBaseObject = objMO.GetMethodParameters("SetGateways")
                    Dim objMPDNS As ManagementBaseObject = objMO.GetMethodParameters("SetDNSServerSearchOrder")
                    objMPGateway("DefaultIPGateway") = New String() {Gateway}
                    objMPGateway("GatewayCostMetric") = New Integer() {1}

                    objMPIP("IPAddress") = IpAddresses.Split(",")
                    objMPIP("SubnetMask") = New String() {SubnetMask}


                    If DnsSearchOrder(0) = "" Then

                        If DnsSearchOrder(1) <> "" Then
                            objMPDNS("DNSServerSearchOrder") = DnsSearchOrder(1).Split(",")
                        End If

                    ElseIf DnsSearchOrder(1) = "" Then

                        If DnsSearchOrder(0) <> "" Then
                            objMPDNS("DNSServerSearchOrder") = DnsSearchOrder(0).Split(",")
                        End If

                    Else

                        objMPDNS("DNSServerSearchOrder") = DnsSearchOrder

                    End If

                    ' The three calls run in this order. A failure code (above 1, the reboot-required
                    ' success) or an exception skips the remaining calls and gives False; the calls
                    ' before it stay applied.
                    If CUInt(objMO.InvokeMethod("EnableStatic", objMPIP, Nothing)("ReturnValue")) > 1 Then Return False
                    If CUInt(objMO.InvokeMethod("SetGateways", objMPGateway, Nothing)("ReturnValue")) > 1 Then Return False
                    If CUInt(objMO.InvokeMethod("SetDNSServerSearchOrder", objMPDNS, Nothing)("ReturnValue")) > 1 Then Return False
                    ' Only the first matching configuration is changed; the method returns here
                    ' without looking at later ones, unlike SetDHCP.
                    Return True
                End If

            Next
        Catch ex As Exception

        End Try
        ' No matching adapter, or an exception.
        Return False
    End Function


    ''' <summary>
    ''' Fills the four ByRef arrays from the first IP-enabled configuration whose caption matches.
    ''' They are reset to Nothing first, so with no match every one stays Nothing; a property WMI
    ''' leaves empty also comes back as Nothing, and an exception part way leaves the later arrays
    ''' Nothing.
    ''' </summary>
    Public Shared Sub GetIP(ByVal nicName As String, ByRef ipAdresses As String(), ByRef subnets As String(), ByRef gateways As String(), ByRef dnses As String())

        ipAdresses = Nothing
        subnets = Nothing
        gateways = Nothing
        dnses = Nothing

        Try
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC
                If CBool(objMO("IPEnabled")) AndAlso Convert.ToString(objMO("Caption")) = nicName Then
                    ipAdresses = DirectCast(objMO("IPAddress"), String())
                    subnets = DirectCast(objMO("IPSubnet"), String())
                    gateways = DirectCast(objMO("DefaultIPGateway"), String())
                    dnses = DirectCast(objMO("DNSServerSearchOrder"), String())
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Maps the NetConnectionStatus codes 0 to 12 to readable text; any other code gives an empty
    ''' string.
    ''' </summary>
    Private Shared Function NetConnectionStatus(ByVal StatusValue As Int16) As String
        Select Case StatusValue
            Case 0 : Return "Disconnected"
            Case 1 : Return "Connecting"
            Case 2 : Return "Connected"
            Case 3 : Return "Disconnecting"
            Case 4 : Return "Hardware not present"
            Case 5 : Return "Hardware disabled"
            Case 6 : Return "Hardware malfunction"
            Case 7 : Return "Media disconnected"
            Case 8 : Return "Authenticating"
            Case 9 : Return "Authentication succeeded"
            Case 10 : Return "Authentication failed"
            Case 11 : Return "Invalid address"
            Case 12 : Return "Credentials required"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Searches Win32_NetworkAdapter rather than the configuration class and does not require IP to
    ''' be enabled. A missing status converts to 0 and so reads as "Disconnected"; no match or an
    ''' exception gives an empty string.
    ''' </summary>
    Public Shared Function GetNICConnectionStatus(ByVal NICCaption As String) As String

        Try
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapter")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC
                If Convert.ToString(objMO("Caption")) = NICCaption Then
                    Return NetConnectionStatus(Convert.ToInt16(objMO("NetConnectionStatus")))
                End If
            Next
        Catch ex As Exception

        End Try
        Return ""

    End Function

    ''' <summary>
    ''' Returns the captions as Objects in WMI enumeration order: an empty list when no adapter is
    ''' IP-enabled, and Nothing only if the query throws.
    ''' </summary>
    Public Shared Function GetNICNames() As ArrayList
        Try
            Dim nicNames As New ArrayList
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC
                If CBool(objMO("IPEnabled")) Then
                    nicNames.Add(objMO("Caption"))
                End If
            Next
            Return nicNames
        Catch ex As Exception

        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Gives the connection name of the first Win32_NetworkAdapter with this caption.
    ''' Convert.ToString turns a missing NetConnectionID into an empty string, so that case, no
    ''' match and an exception all look the same.
    ''' </summary>
    Public Shared Function GetNetConnectionID(ByVal NICCaption As String) As String
        Try
            Dim objMC As ManagementClass = New ManagementClass("Win32_NetworkAdapter")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances()
            For Each objMO As ManagementObject In objMOC
                If Convert.ToString(objMO("Caption")) = NICCaption Then
                    Return Convert.ToString(objMO("NetConnectionID"))
                End If
            Next
        Catch ex As Exception

        End Try
        Return ""
    End Function

End Class
