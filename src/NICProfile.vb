' Holds one network adapter's saved address settings. The public fields and parameterless
' constructor let XmlSerializer round-trip it inside a Profile.
Imports System.Xml.Serialization

Public Class NICProfile
    Public name As String = String.Empty '名称
    Public ip As String = String.Empty 'IP地址
    Public subnet As String = String.Empty '子网掩码
    Public gateway As String = String.Empty '默认网关
    Public dns1 As String = String.Empty 'DNS1
    Public dns2 As String = String.Empty 'DNS2
    Public useDHCP As Boolean = False '使用DHCP

    Public Sub New()

    End Sub

    Public Sub New(ByVal ProfileName As String)
        name = ProfileName
    End Sub

End Class
