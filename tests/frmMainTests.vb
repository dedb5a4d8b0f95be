''' <summary>
''' Drives frmMain through three lifetimes on one data folder: saving a profile with entries for two
''' adapters, reopening it to switch, and reopening it to delete. Each new form reads the profiles
''' file again at Load, so the later asserts prove the profile survived on disk.
''' </summary>
Public Class frmMainTests
    Inherits TestEnvironment

    <Fact>
    Public Sub SavedProfileComesBackSwitchesAndIsDeleted()
        Using frm As New frmMain
            frm.Show()
            frm.cboProfile.Text = "Office"
            frm.txtIP.Text = "10.0.0.2,10.0.0.3"
            frm.txtSubnet.Text = "255.0.0.0"
            frm.txtGateway.Text = "10.0.0.1"
            frm.txtDNS1.Text = "10.0.0.53"
            frm.chbDHCP.Checked = False
            frm.btnXSave.PerformClick()
            ' Choosing Wi-Fi refills every field from that adapter through ShowNIC, so only the
            ' DHCP box is set before the second save.
            frm.cboNIC.SelectedItem = "Realtek Wi-Fi"
            frm.chbDHCP.Checked = True
            frm.btnXSave.PerformClick()
        End Using

        Using frm As New frmMain
            frm.Show()
            Assert.Equal({"Office"}, frm.cboProfile.Items.Cast(Of String)())
            Assert.Equal("Ethernet  Connected", frm.lblConnection.Text)
            Assert.True(frm.chbDHCP.Checked)
            ' Choosing the profile overwrites the fields with its saved Ethernet entry.
            frm.cboProfile.SelectedIndex = 0
            Assert.Equal("10.0.0.2,10.0.0.3", frm.txtIP.Text)
            Assert.False(frm.chbDHCP.Checked)
            frm.btnXSwitch.PerformClick()
        End Using
        Dim ipAdresses As String() = Nothing, subnets As String() = Nothing, gateways As String() = Nothing, dnses As String() = Nothing
        WMIHelper.GetIP("Intel Ethernet", ipAdresses, subnets, gateways, dnses)
        Assert.Equal({"10.0.0.2", "10.0.0.3"}, ipAdresses)
        Assert.Equal({"10.0.0.53"}, dnses)
        Assert.False(WMIHelper.GetDHCPEnabled("Intel Ethernet"))
        ' Switching applied both entries of the profile, not only the adapter shown.
        Assert.True(WMIHelper.GetDHCPEnabled("Realtek Wi-Fi"))

        Using frm As New frmMain
            frm.Show()
            frm.cboProfile.SelectedIndex = 0
            frm.btnXDelete.PerformClick()
        End Using
        ' The file is rewritten, not removed, so reading it still succeeds.
        Assert.DoesNotContain("Office", File.ReadAllText(frmMain.ProfilesFile))
    End Sub
End Class
