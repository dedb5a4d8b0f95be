' Stand-in for the maker's own W10MPCL library, which no registry serves: just the members that IPSwitcher calls.
' The Windows Task Scheduler is not on this machine: TaskScheduler keeps the logon tasks in a file of the user's.
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class PublicEnum
    Public Enum EnumBootArg
        StartByTask
    End Enum
End Class

Public Class FormSetting
    ''' <summary>The one font size that SetFormAllControlsFontSize gives every control.</summary>
    Public Shared Property FontSize As Single = 9.0F

    Public Shared Sub SubMainStart(Of T As {Form, New})()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New T)
    End Sub

    Public Shared Sub SetFormAllControlsFontSize(ByVal ctl As Control)
        ctl.Font = New Font(ctl.Font.FontFamily, FontSize, ctl.Font.Style)
        For Each child As Control In ctl.Controls
            SetFormAllControlsFontSize(child)
        Next
    End Sub
End Class

Public Class SoftwareInfo
    ''' <summary>SOFTWARE\company\title of the running program, under HKEY_CURRENT_USER.</summary>
    Public Shared ReadOnly Property SubProgramRegistryConfigKey As String
        Get
            Dim info As New ApplicationServices.AssemblyInfo(If(Assembly.GetEntryAssembly(), Assembly.GetCallingAssembly()))
            Return "SOFTWARE\" & info.CompanyName & "\" & info.Title
        End Get
    End Property
End Class

Public Class OperateRegistry
    Public Shared Function REG_DWORD_Boolean_GetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String) As Boolean
        Using subKey = root.OpenSubKey(key)
            Return subKey IsNot Nothing AndAlso CInt(subKey.GetValue(name, 0)) = 1
        End Using
    End Function

    Public Shared Sub REG_DWORD_Boolean_SetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal value As Boolean)
        Using subKey = root.CreateSubKey(key)
            subKey.SetValue(name, If(value, 1, 0), RegistryValueKind.DWord)
        End Using
    End Sub
End Class

''' <summary>Logon tasks, a line each: folder, name, program path and arguments, split by tabs.</summary>
Public Class TaskScheduler
    Public Shared ReadOnly Property TaskFile As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "W10MPCL", "LogonTasks.txt")
        End Get
    End Property

    Private Shared Function Tasks() As List(Of String())
        If Not File.Exists(TaskFile) Then Return New List(Of String())
        Return File.ReadAllLines(TaskFile).Select(Function(line) line.Split(ControlChars.Tab)).ToList()
    End Function

    Private Shared Sub Save(ByVal list As List(Of String()))
        Directory.CreateDirectory(Path.GetDirectoryName(TaskFile))
        File.WriteAllLines(TaskFile, list.Select(Function(task) String.Join(ControlChars.Tab, task)))
    End Sub

    Public Shared Sub CreateTaskOnLog(ByVal name As String, ByVal programPath As String, ByVal args As String, ByVal folder As String)
        Dim list = Tasks()
        list.RemoveAll(Function(task) task(0) = folder AndAlso task(1) = name)
        list.Add({folder, name, programPath, args})
        Save(list)
    End Sub

    Public Shared Sub DeleteTask(ByVal name As String, ByVal folder As String)
        Dim list = Tasks()
        If list.RemoveAll(Function(task) task(0) = folder AndAlso task(1) = name) > 0 Then Save(list)
    End Sub

    Public Shared Function TaskExist(ByVal programPath As String, ByVal args As String, ByVal folder As String) As Boolean
        Return Tasks().Any(Function(task) task(0) = folder AndAlso task(2) = programPath AndAlso task(3) = args)
    End Function
End Class

Public Class MultiLanguage
    Public Enum LanguageType
        zh_CN
        en_US
    End Enum

    ''' <summary>The user's UI language where it is a LanguageType, else en_US.</summary>
    Public Shared ReadOnly Property CurrentLanguage As String
        Get
            Dim name = CultureInfo.CurrentUICulture.Name.Replace("-", "_")
            Return If([Enum].IsDefined(GetType(LanguageType), name), name, LanguageType.en_US.ToString())
        End Get
    End Property

    ''' <summary>The numbered entries of Languages.txt beside this library: an id, then a text a language.</summary>
    Private Shared ReadOnly Entries As String()() = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(New Uri(GetType(MultiLanguage).Assembly.CodeBase).LocalPath), "Languages.txt")).Select(Function(line) line.Split(ControlChars.Tab)).ToArray()

    ''' <summary>Sets the control's text to entry id of the current language.</summary>
    Public Shared Sub ComponentUpdateLangText(ByVal ctl As Control, ByVal id As Integer)
        ctl.Text = Entries.First(Function(entry) entry(0) = id.ToString())(Array.IndexOf(Entries(0), CurrentLanguage))
    End Sub
End Class

Public Class DotNetBarColorSchemeType
    Public Shared Sub SetDotNetBarColorSchemeStyle(ByVal styleManager As DevComponents.DotNetBar.StyleManager)
        styleManager.ManagerStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    End Sub
End Class
