Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32

Public Class frmOptionsTests
    Inherits TestEnvironment

    ''' <summary>
    ''' Opens the Options dialog, sets both boxes and closes it with OK or Cancel.
    ''' </summary>
    Private Shared Sub SetOptions(ByVal autoRun As Boolean, ByVal minToTray As Boolean, ByVal ok As Boolean)
        Using frm As New frmOptions
            frm.Show()
            frm.chbAutoRun.Checked = autoRun
            frm.cbMinToTray.Checked = minToTray
            ' AcceptButton and CancelButton are the form's IButtonControl members, so PerformClick
            ' runs the same path as pressing Enter or Esc.
            If ok Then frm.AcceptButton.PerformClick() Else frm.CancelButton.PerformClick()
        End Using
    End Sub

    Private Shared Sub AssertStored(ByVal expected As Boolean)
        Assert.Equal(expected, W10MPCL.TaskScheduler.TaskExist(Application.ExecutablePath, "StartByTask", "IPSwitcher"))
        ' MinToTray is stored as a DWORD of 1 or 0 under the program's key in HKEY_CURRENT_USER.
        Assert.Equal(If(expected, 1, 0), Registry.CurrentUser.OpenSubKey(configKeyName).GetValue("MinToTray"))
        ' A fresh dialog must load the stored values back into both boxes.
        Using frm As New frmOptions
            frm.Show()
            Assert.Equal(expected, frm.chbAutoRun.Checked)
            Assert.Equal(expected, frm.cbMinToTray.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub OKStoresTheOptionsAndCancelStoresNothing()
        ' The registry is the user's own: the test gives MinToTray back.
        Dim original = MinToTray
        Try
            SetOptions(True, True, True)
            AssertStored(True)
            SetOptions(False, False, True)
            AssertStored(False)
            ' Cancel after both boxes were set True must leave the False values from the previous
            ' OK.
            SetOptions(True, True, False)
            AssertStored(False)
        Finally
            MinToTray = original
        End Try
    End Sub

    <Theory>
    <InlineData("en-US", "Start with Windows")>
    <InlineData("zh-CN", "")>
    Public Sub NumberedEntriesReplaceTextsUnlessChinese(ByVal culture As String, ByVal expected As String)
        Dim uiCulture = Thread.CurrentThread.CurrentUICulture
        ' frmOptions is created on this same thread, so it reads this UI culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(culture)
        Try
            Using frm As New frmOptions
                ' Blanking the text first means an unchanged "" shows that no numbered entry was
                ' applied, which is what zh-CN expects.
                frm.chbAutoRun.Text = ""
                frm.Show()
                Assert.Equal(expected, frm.chbAutoRun.Text)
            End Using
        Finally
            Thread.CurrentThread.CurrentUICulture = uiCulture
        End Try
    End Sub
End Class
