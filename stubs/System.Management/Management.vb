' Stand-in for WMI (System.Management), which belongs to Windows: Win32_NetworkAdapter and
' Win32_NetworkAdapterConfiguration instances are kept in one XML file, an Adapter element each, named by the
' environment variable WMI_STANDIN_FILE, else LocalApplicationData/WMIStandIn/Adapters.xml. Where the file does
' not exist it is made from this machine's own interfaces. Nothing reaches a real adapter.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Xml.Linq

Public Class ManagementBaseObject
    Private ReadOnly values As New Dictionary(Of String, Object)

    Default Public Property Item(ByVal name As String) As Object
        Get
            Dim value As Object = Nothing
            ' A name that was never set gives Nothing in this stub, unlike System.Management,
            ' which throws a ManagementException for a property it does not know.
            values.TryGetValue(name, value)
            Return value
        End Get
        Set(ByVal value As Object)
            values(name) = value
        End Set
    End Property
End Class

Public Class ManagementObject
    Inherits ManagementBaseObject
    Private ReadOnly adapter As XElement

    Friend Sub New(ByVal adapter As XElement)
        Me.adapter = adapter
        For Each attribute In adapter.Attributes()
            Dim flag As Boolean
            Item(attribute.Name.LocalName) = If(Boolean.TryParse(attribute.Value, flag), flag, CObj(attribute.Value))
        Next
        For Each list In {"IPAddress", "IPSubnet", "DefaultIPGateway", "GatewayCostMetric", "DNSServerSearchOrder"}
            Dim entries = adapter.Elements(list).Select(Function(entry) entry.Value).ToArray()
            Item(list) = If(entries.Length = 0, Nothing, entries)
        Next
    End Sub

    Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
        ' Gives an empty object that takes any name in this stub, whereas System.Management gives
        ' the method's declared input parameters.
        Return New ManagementBaseObject()
    End Function

    ''' <summary>
    ''' The options argument is ignored in this stub.
    ''' </summary>
    Public Function InvokeMethod(ByVal methodName As String, ByVal inParams As ManagementBaseObject, ByVal options As Object) As ManagementBaseObject
        Dim outParams As New ManagementBaseObject()
        outParams("ReturnValue") = ReturnValue(inParams)
        If CUInt(outParams("ReturnValue")) <> 0UI Then Return outParams
        Select Case methodName
            Case "EnableStatic"
                SetList("IPAddress", inParams("IPAddress"))
                SetList("IPSubnet", inParams("SubnetMask"))
                adapter.SetAttributeValue("DHCPEnabled", False)
            Case "SetGateways"
                SetList("DefaultIPGateway", inParams("DefaultIPGateway"))
                SetList("GatewayCostMetric", inParams("GatewayCostMetric"))
            Case "SetDNSServerSearchOrder"
                SetList("DNSServerSearchOrder", inParams("DNSServerSearchOrder"))
            Case "EnableDHCP"
                adapter.SetAttributeValue("DHCPEnabled", True)
            Case Else
                Throw New NotSupportedException(methodName)
        End Select
        adapter.Document.Save(ManagementClass.StoreFile)
        Return outParams
    End Function

    ''' <summary>
    ''' WMI's code for an entry that is not a dotted IPv4 address: 70 invalid IP address, 66 invalid subnet mask,
    ''' 71 invalid gateway. 0 when every entry given is empty or such an address; only then is anything changed.
    ''' </summary>
    Private Shared Function ReturnValue(ByVal inParams As ManagementBaseObject) As UInteger
        If inParams Is Nothing Then Return 0UI
        For Each check In {Tuple.Create("IPAddress", 70UI), Tuple.Create("SubnetMask", 66UI), Tuple.Create("DefaultIPGateway", 71UI), Tuple.Create("DNSServerSearchOrder", 70UI)}
            Dim entries = TryCast(inParams(check.Item1), IEnumerable)
            If entries IsNot Nothing AndAlso Not entries.Cast(Of String)().All(AddressOf IsIPv4) Then Return check.Item2
        Next
        Return 0UI
    End Function

    Private Shared Function IsIPv4(ByVal entry As String) As Boolean
        Dim address As Net.IPAddress = Nothing
        Return entry = "" OrElse (Net.IPAddress.TryParse(entry, address) AndAlso entry.Split("."c).Length = 4)
    End Function

    Private Sub SetList(ByVal list As String, ByVal entries As IEnumerable)
        adapter.Elements(list).Remove()
        If entries IsNot Nothing Then
            adapter.Add(entries.Cast(Of Object)().Select(Function(entry) New XElement(list, entry)))
        End If
    End Sub
End Class

Public Class ManagementObjectCollection
    Inherits List(Of ManagementObject)
End Class

Public Class ManagementClass
    Private ReadOnly className As String

    Public Sub New(ByVal className As String)
        Me.className = className
    End Sub

    Friend Shared ReadOnly Property StoreFile As String
        Get
            Dim named = Environment.GetEnvironmentVariable("WMI_STANDIN_FILE")
            If Not String.IsNullOrEmpty(named) Then Return named
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "WMIStandIn", "Adapters.xml")
        End Get
    End Property

    Public Function GetInstances() As ManagementObjectCollection
        If className <> "Win32_NetworkAdapter" AndAlso className <> "Win32_NetworkAdapterConfiguration" Then
            ' This stub serves only the two adapter classes and throws NotSupportedException for
            ' any other, whereas System.Management can query any WMI class.
            Throw New NotSupportedException(className)
        End If
        If Not File.Exists(StoreFile) Then MakeStore()
        Dim instances As New ManagementObjectCollection()
        instances.AddRange(XDocument.Load(StoreFile).Root.Elements("Adapter").Select(Function(adapter) New ManagementObject(adapter)))
        Return instances
    End Function

    ''' <summary>Writes this machine's own interfaces to the store.</summary>
    Private Shared Sub MakeStore()
        Dim root As New XElement("Adapters")
        For Each nic In NetworkInterface.GetAllNetworkInterfaces()
            Dim ipProperties = nic.GetIPProperties()
            Dim addresses = ipProperties.UnicastAddresses.Where(Function(address) address.Address.AddressFamily = AddressFamily.InterNetwork).ToList()
            root.Add(New XElement("Adapter",
                New XAttribute("Caption", nic.Description),
                New XAttribute("NetConnectionID", nic.Name),
                New XAttribute("NetConnectionStatus", If(nic.OperationalStatus = OperationalStatus.Up, 2, 7)),
                New XAttribute("IPEnabled", addresses.Count > 0),
                New XAttribute("DHCPEnabled", False),
                addresses.Select(Function(address) New XElement("IPAddress", address.Address)),
                addresses.Select(Function(address) New XElement("IPSubnet", address.IPv4Mask)),
                ipProperties.GatewayAddresses.Where(Function(gateway) gateway.Address.AddressFamily = AddressFamily.InterNetwork).Select(Function(gateway) New XElement("DefaultIPGateway", gateway.Address)),
                ipProperties.DnsAddresses.Where(Function(dns) dns.AddressFamily = AddressFamily.InterNetwork).Select(Function(dns) New XElement("DNSServerSearchOrder", dns))))
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(StoreFile))
        root.Save(StoreFile)
    End Sub
End Class
