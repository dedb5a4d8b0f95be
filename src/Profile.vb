' Named set of NICProfile entries. XmlInclude lets the untyped ArrayList serialise its NICProfile
' items.
Imports System.Xml.Serialization

<XmlInclude(GetType(NICProfile))> _
Public Class Profile
    Public Name As String = String.Empty 'as select Profile
    <XmlArray("NICProfiles")> _
    Public NICProfiles As New ArrayList

    Public Sub New()

    End Sub

    Public Sub New(ByVal ProfileName As String)
        Name = ProfileName
    End Sub

End Class
