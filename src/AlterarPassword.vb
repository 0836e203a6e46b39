' A user control that reads a new password from an inner control, optionally saves it for a
' membership user and passes it back through a callback. PopulateForm must run first, because Save
' depends on the user, logged-in name, callback and save permission it stores. When saving is
' allowed and a user is set, the button changes the password and starts a background notification
' email. It then sets the flag that IsPasswordAlterada reports. The callback gets the password
' whenever the inner control reports success, saved or not.
Imports MilaLia.Utilizadores.Password
Imports System.Web.Security
Imports MilaLia.Utilizadores

Public Class AlterarPassword
    Inherits MilaLia.Core.Web.UserControlBase
    Private _cUser As MembershipUser
    Private _onConfirmAction As Action(Of String)
    Private _canSave As Boolean = False
    Private _passwordAlterada As Boolean = False
    Private _user As String = ""

    Public Sub PopulateForm(userNameLog As String, login As String, cUser As MembershipUser, onConfirmAction As Action(Of String), canSave As Boolean, showSave As Boolean)
        ' Passing Nothing as info makes IsNullOrWhiteSpace true below, so the info panel is
        ' hidden.
        PopulateForm(userNameLog, login, cUser, onConfirmAction, canSave, showSave, Nothing)
    End Sub

    Public Sub PopulateForm(userNameLog As String, login As String, cUser As MembershipUser, onConfirmAction As Action(Of String), canSave As Boolean, showSave As Boolean, Optional info As String = "")
        _user = userNameLog
        lblInfo.Text = info
        pnlBottom.Visible = showSave
        If showSave = False Then
            ' Removes the hidden panel's height so the control leaves no empty gap.
            Me.Height = Me.Height - pnlBottom.Height
        End If

        If String.IsNullOrWhiteSpace(info) Then
            Me.Height = Me.Height - pnlInfo.Height
            pnlInfo.Visible = False
        Else
            pnlInfo.Visible = True
        End If

        _cUser = cUser
        _onConfirmAction = onConfirmAction
        _canSave = canSave
        ' The label tells the user whether the button will store the password or only confirm it.
        btGravar.Text = If(canSave, "Gravar", "Confirmar")
        alterarControl.PopulateForm(login)
    End Sub

    Public Function IsPasswordAlterada() As Boolean
        Return _passwordAlterada
    End Function

    Private Sub Save()
        Dim result = alterarControl.GetPassword()
        If result.Sucess Then
            Dim password = result.Password
            ' Without save permission or a user, the password is not stored and the flag stays
            ' False; only the callback runs.
            If _canSave AndAlso _cUser IsNot Nothing Then
                Dim callerIP As String = MilaLia.Core.Web.Extensions.UI.General.GetCallerIP(Me)
                ' ProviderUserKey goes through CInt, so it must convert to an integer or this call
                ' throws.
                InovarMembership.ChangePassword(CInt(_cUser.ProviderUserKey), _cUser.UserName, password, _user, callerIP)
                ' Not awaited, so the success message appears without waiting for the email.
                TrySendEmailAsync(_cUser, _user, callerIP)
                _passwordAlterada = True
                Utils.ShowMessageBox("Password alterada com sucesso.", "AVISO")
            End If
            If _onConfirmAction IsNot Nothing Then _onConfirmAction.Invoke(password)
        End If
    End Sub

    Private Sub TrySendEmailAsync(user As MembershipUser, userLog As String, ip As String)
        ' Runs apart from the request; a missing address, a returned error text or an exception
        ' becomes errorTxt instead of reaching the caller.
        Dim t As New Task(Sub()
                              Dim errorTxt As String = ""

                              If user Is Nothing OrElse String.IsNullOrWhiteSpace(user.Email) Then
                                  errorTxt = "Não tem email configurado"
                              Else
                                  Dim assunto As String = "Alteração de password no sistema Inovar"
                                  Dim msg As String = $"A sua password de acesso aos programas Inovar foi alterada.{Environment.NewLine}Se esta alteração não foi feita por si, contacte imediatamente um dos responsáveis pelas aplicações na sua escola."
                                  Try
                                      errorTxt = CallBacks.OnSendEmail.Invoke(New CallBacks.SendEmailParam With {
                                                                              .Assunto = assunto,
                                                                              .Msg = msg,
                                                                              .DestEmail = user.Email
                                                                  })
                                  Catch ex As Exception
                                      errorTxt = ex.ToString()
                                  End Try
                              End If

                              ' An empty or whitespace result means the email went out, so only
                              ' failures are logged.
                              If Not String.IsNullOrWhiteSpace(errorTxt) Then
                                  Password.PasswordService.SaveLogAlterarPasswordEnvioEmail(user, errorTxt, userLog, ip)
                              End If
                          End Sub)
        t.Start()
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        Save()

    End Sub
End Class
