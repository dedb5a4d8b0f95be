' Options dialog. On load it localises captions, adjusts fonts, then shows the current autorun and
' tray settings in checkboxes. OK writes both back and closes.
Imports W10MPCL

Public Class frmOptions

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MultiLanguage()
        SetControlProperty()
        chbAutoRun.Checked = StartWithWindows
        cbMinToTray.Checked = MinToTray
    End Sub

    Private Sub MultiLanguage()
        ' Captions are replaced by numeric text ID only when the language is not zh_CN. Under
        ' zh_CN the form keeps its existing texts.
        If W10MPCL.MultiLanguage.CurrentLanguage <> W10MPCL.MultiLanguage.LanguageType.zh_CN.ToString Then
            W10MPCL.MultiLanguage.ComponentUpdateLangText(Me, 136) '"Options"
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chbAutoRun, 169) 'Start with Windows
            W10MPCL.MultiLanguage.ComponentUpdateLangText(cbMinToTray, 2016) 'Minimize to the system tray instead of taskbar
            W10MPCL.MultiLanguage.ComponentUpdateLangText(btnXOK, 53) 'OK
            W10MPCL.MultiLanguage.ComponentUpdateLangText(btnXCancel, 54) 'Cancel
        End If
    End Sub

    '设置控件的属性
    Private Sub SetControlProperty()
        FormSetting.SetFormAllControlsFontSize(Me)
    End Sub

    Private Sub btnXOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnXOK.Click
        ' This setter creates or deletes the scheduled task at once, and may show an access-denied
        ' message first.
        StartWithWindows = chbAutoRun.Checked
        MinToTray = cbMinToTray.Checked
        Me.Close()
    End Sub

End Class
