' Exposes two user settings as module-level properties. Autorun is backed by a scheduled logon
' task, and minimise-to-tray is backed by a DWORD flag under the current user's config registry
' key. Each getter reads the live task or registry value on every call instead of caching it.
Imports Microsoft.Win32
Imports W10MPCL

Module Module_Other

    Public appTitle As String = My.Application.Info.Title
    Public configKeyName As String = SoftwareInfo.SubProgramRegistryConfigKey

    '开机启动
    Public Property StartWithWindows() As Boolean
        Get
            ' Autorun counts as on when a task exists for this executable with the StartByTask
            ' argument, the one Main checks for.
            Return W10MPCL.TaskScheduler.TaskExist(Application.ExecutablePath, PublicEnum.EnumBootArg.StartByTask.ToString(), My.Application.Info.CompanyName)
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Try
                    W10MPCL.TaskScheduler.CreateTaskOnLog(appTitle, Application.ExecutablePath, PublicEnum.EnumBootArg.StartByTask.ToString(), My.Application.Info.CompanyName)
                Catch ex As Exception
                    MessageBox.Show("An error occurred when creating the task for AutoRun, it's because the Access Denied.", "Important", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            Else
                ' Deletion is keyed by title and company, while the getter looks the task up by
                ' executable path.
                W10MPCL.TaskScheduler.DeleteTask(appTitle, My.Application.Info.CompanyName)
            End If
        End Set
    End Property

    '关闭最小化至托盘
    Public Property MinToTray() As Boolean
        Get
            Return OperateRegistry.REG_DWORD_Boolean_GetValue(Registry.CurrentUser, configKeyName, "MinToTray")
        End Get
        Set(ByVal Value As Boolean)
            OperateRegistry.REG_DWORD_Boolean_SetValue(Registry.CurrentUser, configKeyName, "MinToTray", Value)
        End Set
    End Property

End Module
