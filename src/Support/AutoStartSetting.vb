' Exposes an autostart flag that is read from and written to the Autorun value under a
' current-user registry key.
Imports W7MPCL.MyClsBlnREG_DWORD
Imports Microsoft.Win32
Namespace Support
Module AutoStartSetting
    ''' <summary>
    ''' A title such as "X - Y" gives the key SOFTWARE\Company\X\Y; a title with no hyphen makes
    ''' this initializer fail.
    ''' </summary>
    Private RegistryKeyPath As String = "SOFTWARE\" + Trim(AppHost.AppInfo.Info.CompanyName) + "\" + Trim(AppHost.AppInfo.Info.Title.ToString.Split("-")(0)) + "\" + Trim(AppHost.AppInfo.Info.Title.ToString.Split("-")(1))
    Public Property AutoStart() As Boolean
        Get
            Return RegIsSeted(Registry.CurrentUser, RegistryKeyPath, "Autorun")
        End Get
        Set(ByVal value As Boolean)
            SetRegValue(Registry.CurrentUser, RegistryKeyPath, "Autorun", value)
        End Set
    End Property
End Module
End Namespace
