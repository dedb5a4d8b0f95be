<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs on its own WMI stand-in file of three adapters and its own data folder.
''' </summary>
Public MustInherit Class TestEnvironment
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new test-class instance per test, so each test gets a fresh random folder.
    ''' </summary>
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Environment variables are process-wide, which is why the assembly attribute above turns
        ' off parallel tests.
        Environment.SetEnvironmentVariable("WMI_STANDIN_FILE", Path.Combine(Folder, "Adapters.xml"))
        ' Mono maps LocalApplicationData to XDG_DATA_HOME, so profile and task files also land in
        ' this folder.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Folder)
        ' Ethernet is connected and uses DHCP, Wi-Fi is disconnected and static, and Bluetooth is
        ' not IP-enabled.
        Dim adapters = <Adapters>
                           <Adapter Caption="Intel Ethernet" NetConnectionID="Ethernet" NetConnectionStatus="2" IPEnabled="true" DHCPEnabled="true">
                               <IPAddress>192.168.1.10</IPAddress>
                               <IPSubnet>255.255.255.0</IPSubnet>
                           </Adapter>
                           <Adapter Caption="Realtek Wi-Fi" NetConnectionID="Wi-Fi" NetConnectionStatus="7" IPEnabled="true" DHCPEnabled="false"/>
                           <Adapter Caption="Bluetooth" NetConnectionID="Bluetooth Network" NetConnectionStatus="7" IPEnabled="false" DHCPEnabled="true"/>
                       </Adapters>
        adapters.Save(Environment.GetEnvironmentVariable("WMI_STANDIN_FILE"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
