' Provides shared helpers for showing messages and parsing integers. Message calls go through the
' handlers registered on CallBacks when set, so a host can replace the dialogs. The integer
' helpers trim input and return a default instead of throwing.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Utilizadores.Business
Imports InovarMais.Utilizadores


Public Class Utils
    Public Shared Sub ShowMessageBox(msg As String, title As String)
        If Not CallBacks.OnShowMessage Is Nothing Then
            CallBacks.OnShowMessage.Invoke(New CallBacks.Message() With {.Title = title, .Msg = msg})
        Else
            MessageBox.Show(msg, title, MessageBoxButtons.OK, True)
        End If
    End Sub
    Public Shared Sub ShowMessageBoxYesOrNo(msg As String, title As String, yes As Action, no As Action)
        ' With no handler registered, nothing is shown and neither the yes nor the no action runs.
        If Not CallBacks.OnShowMessageYesOrNo Is Nothing Then
            CallBacks.OnShowMessageYesOrNo.Invoke(
                    New CallBacks.MessageYesOrNo() With {.Title = title,
                                                        .Msg = msg,
                                                        .OnYes = yes,
                                                        .OnNo = no}
                    )

        End If
    End Sub

    Public Shared Function CInteger(Valor As String) As Integer
        Return CInteger(Valor, 0)
    End Function
    Public Shared Function IsInteger(Valor As String) As Boolean
        Return Int32.TryParse(Trim(Valor), 0)
    End Function
    Public Shared Function CInteger(Valor As String, ifCant As Integer) As Integer
        Dim result As Integer = ifCant
        ' Example: " 42 " trims to "42" and returns 42. "abc", an overflowing value or Nothing
        ' fails TryParse and returns ifCant.
        Return If(Int32.TryParse(Trim(Valor), result), result, ifCant)
    End Function
End Class
