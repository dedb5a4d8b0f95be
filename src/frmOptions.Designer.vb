<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.chbAutoRun = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX()
        Me.btnXOK = New DevComponents.DotNetBar.ButtonX()
        Me.cbMinToTray = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chbAutoRun
        '
        Me.chbAutoRun.AutoSize = True
        Me.chbAutoRun.Location = New System.Drawing.Point(27, 30)
        Me.chbAutoRun.Name = "chbAutoRun"
        Me.chbAutoRun.Size = New System.Drawing.Size(128, 19)
        Me.chbAutoRun.TabIndex = 42
        Me.chbAutoRun.Text = "Start with Windows"
        Me.chbAutoRun.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Controls.Add(Me.btnXOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 374)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(624, 44)
        Me.Panel1.TabIndex = 43
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXCancel.Location = New System.Drawing.Point(530, 7)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXCancel.TabIndex = 2
        Me.btnXCancel.Text = "Cancel"
        '
        'btnXOK
        '
        Me.btnXOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXOK.Location = New System.Drawing.Point(438, 7)
        Me.btnXOK.Name = "btnXOK"
        Me.btnXOK.Size = New System.Drawing.Size(86, 30)
        Me.btnXOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXOK.TabIndex = 1
        Me.btnXOK.Text = "OK"
        '
        'cbMinToTray
        '
        Me.cbMinToTray.AutoSize = True
        Me.cbMinToTray.Location = New System.Drawing.Point(27, 69)
        Me.cbMinToTray.Name = "cbMinToTray"
        Me.cbMinToTray.Size = New System.Drawing.Size(249, 19)
        Me.cbMinToTray.TabIndex = 48
        Me.cbMinToTray.Text = "Minimize to the system tray instead of taskbar"
        Me.cbMinToTray.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnXOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(624, 418)
        Me.Controls.Add(Me.cbMinToTray)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chbAutoRun)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chbAutoRun As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Private WithEvents btnXOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbMinToTray As System.Windows.Forms.CheckBox
End Class
