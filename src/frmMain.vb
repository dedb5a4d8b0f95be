Imports System.IO
Imports System.Xml.Serialization
Imports W10MPCL

Public Class frmMain

    Private profiles As New List(Of Profile)
    ''' <summary>
    ''' Load and SaveProfiles share this one serializer, so the profiles file holds the XML of the
    ''' whole list and is read back as a whole.
    ''' </summary>
    Private ReadOnly serializer As New XmlSerializer(GetType(List(Of Profile)))

    ''' <summary>
    ''' All profiles are kept in this one file of the user's.
    ''' </summary>
    Public Shared ReadOnly Property ProfilesFile As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), appTitle, "Profiles.xml")
        End Get
    End Property

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetControlProperty()
        ' With no profiles file yet, the list stays empty and the first save creates the file.
        If File.Exists(ProfilesFile) Then
            Using reader = File.OpenRead(ProfilesFile)
                ' This replaces the empty list. The file is read only here, so later changes live
                ' in memory until SaveProfiles rewrites it.
                profiles = DirectCast(serializer.Deserialize(reader), List(Of Profile))
            End Using
        End If
        ' The combo holds names only. Every later lookup matches by text, so of two profiles with
        ' one name only the first is ever found.
        cboProfile.Items.AddRange(profiles.Select(Function(profile) profile.Name).ToArray())
        Dim nicNames = WMIHelper.GetNICNames()
        If nicNames IsNot Nothing Then cboNIC.Items.AddRange(nicNames.ToArray())
        ' Setting the index raises SelectedIndexChanged, which fills the fields through ShowNIC.
        ' With no adapter listed, the fields stay empty.
        If cboNIC.Items.Count > 0 Then cboNIC.SelectedIndex = 0
    End Sub

    '设置控件的属性
    Private Sub SetControlProperty()
        FormSetting.SetFormAllControlsFontSize(Me)
    End Sub

    Private Sub cboNIC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNIC.SelectedIndexChanged
        ShowNIC()
    End Sub

    ''' <summary>
    ''' Shows the chosen adapter's connection and its current settings.
    ''' </summary>
    Private Sub ShowNIC()
        Dim nicName = cboNIC.Text
        lblConnection.Text = WMIHelper.GetNetConnectionID(nicName) & "  " & WMIHelper.GetNICConnectionStatus(nicName)
        Dim ipAdresses As String() = Nothing, subnets As String() = Nothing, gateways As String() = Nothing, dnses As String() = Nothing
        WMIHelper.GetIP(nicName, ipAdresses, subnets, gateways, dnses)
        ShowNICProfile(New NICProfile(nicName) With {
            .ip = If(ipAdresses Is Nothing, "", String.Join(",", ipAdresses)),
            .subnet = Entry(subnets, 0),
            .gateway = Entry(gateways, 0),
            .dns1 = Entry(dnses, 0),
            .dns2 = Entry(dnses, 1),
            .useDHCP = WMIHelper.GetDHCPEnabled(nicName)})
    End Sub

    Private Shared Function Entry(ByVal list As String(), ByVal index As Integer) As String
        Return If(list IsNot Nothing AndAlso list.Length > index, list(index), "")
    End Function

    Private Sub ShowNICProfile(ByVal nic As NICProfile)
        chbDHCP.Checked = nic.useDHCP
        txtIP.Text = nic.ip
        txtSubnet.Text = nic.subnet
        txtGateway.Text = nic.gateway
        txtDNS1.Text = nic.dns1
        txtDNS2.Text = nic.dns2
    End Sub

    ''' <summary>
    ''' The profile named in the combo, or Nothing.
    ''' </summary>
    Private Function ChosenProfile() As Profile
        Return profiles.Find(Function(profile) profile.Name = cboProfile.Text)
    End Function

    ''' <summary>
    ''' The profile's settings for the chosen adapter, or Nothing.
    ''' </summary>
    Private Function ChosenNICProfile(ByVal profile As Profile) As NICProfile
        ' A profile of Nothing gives Nothing through the "?." operator. Otherwise this is the
        ' first entry whose name equals the adapter shown in cboNIC.
        Return profile?.NICProfiles.Cast(Of NICProfile)().FirstOrDefault(Function(nic) nic.name = cboNIC.Text)
    End Function

    Private Sub cboProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProfile.SelectedIndexChanged
        Dim nic = ChosenNICProfile(ChosenProfile())
        ' When the profile has no entry for the shown adapter, the fields keep what they showed.
        If nic IsNot Nothing Then ShowNICProfile(nic)
    End Sub

    Private Sub btnXSave_Click(sender As Object, e As EventArgs) Handles btnXSave.Click
        Dim profile = ChosenProfile()
        If profile Is Nothing Then
            ' Any text typed into cboProfile that matches no profile names a new one.
            profile = New Profile(cboProfile.Text)
            profiles.Add(profile)
            cboProfile.Items.Add(profile.Name)
        End If
        ' The adapter's old entry is dropped before the new one is added, so saving keeps at most
        ' one entry per adapter in each profile.
        profile.NICProfiles.Remove(ChosenNICProfile(profile))
        ' The fields are stored as typed, with no check here. Bad addresses only show up when
        ' switching, where WMIHelper reports the failure.
        profile.NICProfiles.Add(New NICProfile(cboNIC.Text) With {
            .ip = txtIP.Text,
            .subnet = txtSubnet.Text,
            .gateway = txtGateway.Text,
            .dns1 = txtDNS1.Text,
            .dns2 = txtDNS2.Text,
            .useDHCP = chbDHCP.Checked})
        SaveProfiles()
    End Sub

    Private Sub btnXDelete_Click(sender As Object, e As EventArgs) Handles btnXDelete.Click
        Dim profile = ChosenProfile()
        ' When no profile has the text, Remove gets Nothing and changes nothing, but the file is
        ' still rewritten.
        profiles.Remove(profile)
        cboProfile.Items.Remove(cboProfile.Text)
        cboProfile.Text = ""
        SaveProfiles()
    End Sub

    Private Sub SaveProfiles()
        ' CreateDirectory does nothing when the folder exists. It is needed before the first save,
        ' when the appTitle folder may not exist yet.
        Directory.CreateDirectory(Path.GetDirectoryName(ProfilesFile))
        ' File.Create truncates, so the file always holds exactly the current list.
        Using writer = File.Create(ProfilesFile)
            serializer.Serialize(writer, profiles)
        End Using
    End Sub

    ''' <summary>
    ''' Every adapter of the chosen profile is switched, each that fails is named in a message, then the
    ''' shown settings are read again.
    ''' </summary>
    Private Sub btnXSwitch_Click(sender As Object, e As EventArgs) Handles btnXSwitch.Click
        Dim profile = ChosenProfile()
        If profile Is Nothing Then Return
        ' Every adapter in the profile is switched, not only the one shown. A failure only shows a
        ' message and the loop goes on.
        For Each nic As NICProfile In profile.NICProfiles
            Dim switched As Boolean
            If nic.useDHCP Then
                switched = WMIHelper.SetDHCP(nic.name)
            Else
                switched = WMIHelper.SetIP(nic.name, nic.ip, nic.subnet, nic.gateway, {nic.dns1, nic.dns2})
            End If
            If Not switched Then MessageBox.Show(Me, "Switching " & nic.name & " failed.", appTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Next
        ' The fields are read back from the adapter, so they show what was really applied rather
        ' than the profile.
        ShowNIC()
    End Sub

    Private Sub btnXOptions_Click(sender As Object, e As EventArgs) Handles btnXOptions.Click
        Using frm As New frmOptions
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The -hide start shows only the tray icon.
        If blnComArg Then HideToTray()
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If WindowState = FormWindowState.Minimized AndAlso MinToTray Then HideToTray()
    End Sub

    Private Sub HideToTray()
        ' The tray icon is made visible before Hide, so the double-click handler below stays
        ' reachable while the window is hidden.
        NotifyIcon1.Visible = True
        Hide()
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ShowInTaskbar = True
        Show()
        ' Show comes before restoring the state, so a window hidden while minimized comes back at
        ' normal size, and Activate brings it to the front.
        WindowState = FormWindowState.Normal
        Activate()
    End Sub

    ''' <summary>
    ''' Main runs the message loop with no main form, so closing this window ends the program here.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The tray icon is hidden before exit, so it does not linger in the tray after the process
        ' ends.
        NotifyIcon1.Visible = False
        Application.Exit()
    End Sub

End Class
