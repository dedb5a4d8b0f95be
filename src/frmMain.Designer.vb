<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lblNIC = New System.Windows.Forms.Label()
        Me.lblIP = New System.Windows.Forms.Label()
        Me.lblSubnet = New System.Windows.Forms.Label()
        Me.lblGateway = New System.Windows.Forms.Label()
        Me.lblDNS1 = New System.Windows.Forms.Label()
        Me.lblDNS2 = New System.Windows.Forms.Label()
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.cboNIC = New System.Windows.Forms.ComboBox()
        Me.chbDHCP = New System.Windows.Forms.CheckBox()
        Me.txtIP = New System.Windows.Forms.TextBox()
        Me.txtSubnet = New System.Windows.Forms.TextBox()
        Me.txtGateway = New System.Windows.Forms.TextBox()
        Me.txtDNS1 = New System.Windows.Forms.TextBox()
        Me.txtDNS2 = New System.Windows.Forms.TextBox()
        Me.cboProfile = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnXSwitch = New DevComponents.DotNetBar.ButtonX()
        Me.btnXSave = New DevComponents.DotNetBar.ButtonX()
        Me.btnXDelete = New DevComponents.DotNetBar.ButtonX()
        Me.btnXOptions = New DevComponents.DotNetBar.ButtonX()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = System.Drawing.SystemIcons.Application
        Me.NotifyIcon1.Text = "IPSwitcher"
        '
        'lblNIC
        '
        Me.lblNIC.AutoSize = True
        Me.lblNIC.Location = New System.Drawing.Point(12, 15)
        Me.lblNIC.Name = "lblNIC"
        Me.lblNIC.Text = "Adapter"
        '
        'lblIP
        '
        Me.lblIP.AutoSize = True
        Me.lblIP.Location = New System.Drawing.Point(12, 98)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Text = "IP address"
        '
        'lblSubnet
        '
        Me.lblSubnet.AutoSize = True
        Me.lblSubnet.Location = New System.Drawing.Point(12, 128)
        Me.lblSubnet.Name = "lblSubnet"
        Me.lblSubnet.Text = "Subnet mask"
        '
        'lblGateway
        '
        Me.lblGateway.AutoSize = True
        Me.lblGateway.Location = New System.Drawing.Point(12, 158)
        Me.lblGateway.Name = "lblGateway"
        Me.lblGateway.Text = "Gateway"
        '
        'lblDNS1
        '
        Me.lblDNS1.AutoSize = True
        Me.lblDNS1.Location = New System.Drawing.Point(12, 188)
        Me.lblDNS1.Name = "lblDNS1"
        Me.lblDNS1.Text = "DNS 1"
        '
        'lblDNS2
        '
        Me.lblDNS2.AutoSize = True
        Me.lblDNS2.Location = New System.Drawing.Point(12, 218)
        Me.lblDNS2.Name = "lblDNS2"
        Me.lblDNS2.Text = "DNS 2"
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Location = New System.Drawing.Point(12, 253)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Text = "Profile"
        '
        'lblConnection
        '
        Me.lblConnection.AutoSize = True
        Me.lblConnection.Location = New System.Drawing.Point(110, 42)
        Me.lblConnection.Name = "lblConnection"
        '
        'cboNIC
        '
        Me.cboNIC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNIC.Location = New System.Drawing.Point(110, 12)
        Me.cboNIC.Name = "cboNIC"
        Me.cboNIC.Size = New System.Drawing.Size(350, 23)
        Me.cboNIC.TabIndex = 0
        '
        'chbDHCP
        '
        Me.chbDHCP.AutoSize = True
        Me.chbDHCP.Location = New System.Drawing.Point(110, 68)
        Me.chbDHCP.Name = "chbDHCP"
        Me.chbDHCP.TabIndex = 1
        Me.chbDHCP.Text = "Obtain an IP address automatically (DHCP)"
        Me.chbDHCP.UseVisualStyleBackColor = True
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(110, 95)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(350, 23)
        Me.txtIP.TabIndex = 2
        '
        'txtSubnet
        '
        Me.txtSubnet.Location = New System.Drawing.Point(110, 125)
        Me.txtSubnet.Name = "txtSubnet"
        Me.txtSubnet.Size = New System.Drawing.Size(350, 23)
        Me.txtSubnet.TabIndex = 3
        '
        'txtGateway
        '
        Me.txtGateway.Location = New System.Drawing.Point(110, 155)
        Me.txtGateway.Name = "txtGateway"
        Me.txtGateway.Size = New System.Drawing.Size(350, 23)
        Me.txtGateway.TabIndex = 4
        '
        'txtDNS1
        '
        Me.txtDNS1.Location = New System.Drawing.Point(110, 185)
        Me.txtDNS1.Name = "txtDNS1"
        Me.txtDNS1.Size = New System.Drawing.Size(350, 23)
        Me.txtDNS1.TabIndex = 5
        '
        'txtDNS2
        '
        Me.txtDNS2.Location = New System.Drawing.Point(110, 215)
        Me.txtDNS2.Name = "txtDNS2"
        Me.txtDNS2.Size = New System.Drawing.Size(350, 23)
        Me.txtDNS2.TabIndex = 6
        '
        'cboProfile
        '
        Me.cboProfile.Location = New System.Drawing.Point(110, 250)
        Me.cboProfile.Name = "cboProfile"
        Me.cboProfile.Size = New System.Drawing.Size(350, 23)
        Me.cboProfile.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnXSwitch)
        Me.Panel1.Controls.Add(Me.btnXSave)
        Me.Panel1.Controls.Add(Me.btnXDelete)
        Me.Panel1.Controls.Add(Me.btnXOptions)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 290)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 44)
        Me.Panel1.TabIndex = 8
        '
        'btnXSwitch
        '
        Me.btnXSwitch.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSwitch.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXSwitch.Location = New System.Drawing.Point(368, 7)
        Me.btnXSwitch.Name = "btnXSwitch"
        Me.btnXSwitch.Size = New System.Drawing.Size(86, 30)
        Me.btnXSwitch.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXSwitch.TabIndex = 1
        Me.btnXSwitch.Text = "Switch"
        '
        'btnXSave
        '
        Me.btnXSave.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSave.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXSave.Location = New System.Drawing.Point(276, 7)
        Me.btnXSave.Name = "btnXSave"
        Me.btnXSave.Size = New System.Drawing.Size(86, 30)
        Me.btnXSave.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXSave.TabIndex = 2
        Me.btnXSave.Text = "Save"
        '
        'btnXDelete
        '
        Me.btnXDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXDelete.Location = New System.Drawing.Point(184, 7)
        Me.btnXDelete.Name = "btnXDelete"
        Me.btnXDelete.Size = New System.Drawing.Size(86, 30)
        Me.btnXDelete.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXDelete.TabIndex = 3
        Me.btnXDelete.Text = "Delete"
        '
        'btnXOptions
        '
        Me.btnXOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOptions.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXOptions.Location = New System.Drawing.Point(8, 7)
        Me.btnXOptions.Name = "btnXOptions"
        Me.btnXOptions.Size = New System.Drawing.Size(86, 30)
        Me.btnXOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXOptions.TabIndex = 4
        Me.btnXOptions.Text = "Options"
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnXSwitch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(472, 334)
        Me.Controls.Add(Me.lblNIC)
        Me.Controls.Add(Me.lblIP)
        Me.Controls.Add(Me.lblSubnet)
        Me.Controls.Add(Me.lblGateway)
        Me.Controls.Add(Me.lblDNS1)
        Me.Controls.Add(Me.lblDNS2)
        Me.Controls.Add(Me.lblProfile)
        Me.Controls.Add(Me.lblConnection)
        Me.Controls.Add(Me.cboNIC)
        Me.Controls.Add(Me.chbDHCP)
        Me.Controls.Add(Me.txtIP)
        Me.Controls.Add(Me.txtSubnet)
        Me.Controls.Add(Me.txtGateway)
        Me.Controls.Add(Me.txtDNS1)
        Me.Controls.Add(Me.txtDNS2)
        Me.Controls.Add(Me.cboProfile)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IPSwitcher"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents lblNIC As System.Windows.Forms.Label
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents lblSubnet As System.Windows.Forms.Label
    Friend WithEvents lblGateway As System.Windows.Forms.Label
    Friend WithEvents lblDNS1 As System.Windows.Forms.Label
    Friend WithEvents lblDNS2 As System.Windows.Forms.Label
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents cboNIC As System.Windows.Forms.ComboBox
    Friend WithEvents chbDHCP As System.Windows.Forms.CheckBox
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents txtSubnet As System.Windows.Forms.TextBox
    Friend WithEvents txtGateway As System.Windows.Forms.TextBox
    Friend WithEvents txtDNS1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDNS2 As System.Windows.Forms.TextBox
    Friend WithEvents cboProfile As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnXSwitch As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXSave As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXDelete As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXOptions As DevComponents.DotNetBar.ButtonX
End Class
