' Entry point that sets blnStartByTask when the only argument matches the StartByTask name, then
' starts frmMain.
Imports W10MPCL

Module Module_Main

    Public blnStartByTask As Boolean = False

    Sub Main(ByVal comArg() As String)

        If comArg.Length = 1 Then
            Select Case comArg(0)
                Case PublicEnum.EnumBootArg.StartByTask.ToString
                    blnStartByTask = True
            End Select
        End If

        FormSetting.SubMainStart(Of frmMain)()

    End Sub
End Module
