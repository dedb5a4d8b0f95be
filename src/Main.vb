''' <summary>
''' Starts the application by applying visual styles and a color scheme, then opening the main form:
''' shown normally with no arguments, or minimized to the tray for "-hide" or the task-start
''' argument. Any other argument ends the process.
''' </summary>
Module Main
    Public blnComArg As Boolean = False
    <STAThread>
    Sub Main(ByVal comArg() As String)
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        W10MPCL.DotNetBarColorSchemeType.SetDotNetBarColorSchemeStyle(New DevComponents.DotNetBar.StyleManager())

        If comArg.Length = 0 Then
            Dim newfrm = New frmMain
            newfrm.Show()
        ElseIf comArg(0).ToLower() = "-hide" OrElse comArg(0) = W10MPCL.PublicEnum.EnumBootArg.StartByTask.ToString() Then
            blnComArg = True
            blnStartByTask = comArg(0) = W10MPCL.PublicEnum.EnumBootArg.StartByTask.ToString()
            Dim newfrm = New frmMain With {
                .WindowState = FormWindowState.Minimized,
                .ShowInTaskbar = False}
            newfrm.Show()
            ' The tray icon is made visible because the form has no taskbar button.
            newfrm.NotifyIcon1.Visible = True
        Else
            End
        End If

        ' The message loop is not tied to any form, so closing frmMain alone does not end it.
        Application.Run()
    End Sub
End Module
