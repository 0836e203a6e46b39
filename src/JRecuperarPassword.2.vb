' Runs a password recovery dialog that moves through states by showing one panel at a time. The
' user enters a login, a verification code is emailed to that user's address, and the user types
' the code back. A correct code swaps the form's content for an AlterarPassword control that sets
' the new password. The code, its expiry and the attempt counter are shared across these steps,
' and returning to the send step discards the pending code. Once the password is changed, the form
' closes and the callback given to Populate receives the login and new password.
Imports System.Web.Security
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports MilaLia.Utilizadores
Imports MilaLia.Utilizadores.Password

Public Class JRecuperarPassword
    Inherits FormBase

    ''' <summary>
    ''' Receives the login and new password after recovery completes; may be Nothing, in which case
    ''' nothing is reported.
    ''' </summary>
    Private _onConfirmAction As Action(Of PasswordRecoveryResult)
    Private _login As String
    ''' <summary>
    ''' Stays Nothing until an email send succeeds without throwing, and goes back to Nothing
    ''' whenever the send state is shown.
    ''' </summary>
    Private _codigo As Integer? = Nothing
    Private _data As DateTime? = Nothing
    ''' <summary>
    ''' Sets the code's lifetime and also feeds the "5 minutos" text shown to the user.
    ''' </summary>
    Private Const _minutosCodigo As Integer = 5
    Private Const _maxTentativas As Integer = 3
    ''' <summary>
    ''' Counts wrong entries for the current code and is reset both in Populate and whenever the
    ''' validation panel is shown.
    ''' </summary>
    Private _tentativas As Integer = 0
    ''' <summary>
    ''' Captures the label's original text once as a format string, so later sends reformat the
    ''' template and not text already filled in.
    ''' </summary>
    Private _infoValidarTemplate As String

    ''' <summary>
    ''' Call this before showing the form, because it sets the login and the starting state.
    ''' </summary>
    Public Sub Populate(ByVal login As String, ByVal onChangedPwd As Action(Of PasswordRecoveryResult))
        _onConfirmAction = onChangedPwd
        _login = login
        _tentativas = 0

        GoToSendCodigo()
    End Sub

#Region "Tratamento dos vários estados da janela"

    Private Sub GoToSendCodigo()
        _codigo = Nothing
        _data = Nothing
        HideAll()
        pnlEnviarCodigo.Visible = True

        txtLogin.Text = _login
    End Sub

    Private Sub GoToValidateCodigo()
        HideAll()
        _tentativas = 0
        pnlValidarCodigo.Visible = True
    End Sub

    Private Sub GoToErro(ByVal msg As String)
        HideAll()
        Me.lblInfo.Text = msg
        pnlInfo.Visible = True
    End Sub

    ''' <summary>
    ''' Only the form's direct children are hidden, so each GoTo method then makes its own panel
    ''' visible.
    ''' </summary>
    Private Sub HideAll()
        For Each ctrl As Control In Me.Controls
            ctrl.Visible = False
        Next
    End Sub

#End Region

#Region "Validar codigo"

    ''' <summary>
    ''' The checks run in a fixed order: code exists, not expired, input filled, attempts left, then
    ''' match. With a limit of 3, three wrong codes leave _tentativas at 3, so the fourth click
    ''' forces a resend even if that entry is correct.
    ''' </summary>
    Private Sub ValidateCodigo()
        If Not _codigo.HasValue Then
            Utils.ShowMessageBox("É necessário reenviar o código.", "AVISO")
            Exit Sub
        End If

        If Not _data.HasValue OrElse _data.Value < DateTime.Now Then
            Utils.ShowMessageBox("O código expirou. É necessário reenviar o código.", "AVISO")
            GoToSendCodigo()
            Exit Sub
        End If

        Dim codigoInput As String = Me.MaskedTextBox1.Text

        If String.IsNullOrWhiteSpace(codigoInput) Then
            Utils.ShowMessageBox("Não preencheu o código.", "AVISO")
            Exit Sub
        End If

        If _tentativas = _maxTentativas Then
            Utils.ShowMessageBox("Atingiu o limite de tentativas. É necessário reenviar o código", "AVISO")
            GoToSendCodigo()
            Exit Sub
        End If

        ' The stored integer is compared as text, so code 42 matches only "42" exactly.
        If Not _codigo.Value.ToString.Equals(codigoInput) Then
            _tentativas += 1
            Utils.ShowMessageBox("Código inválido.", "AVISO")
            Exit Sub
        End If

        GoToChangePassword()
    End Sub

    ''' <summary>
    ''' Clearing the controls removes every panel, and from then on only the AlterarPassword
    ''' control, which calls CloseMeValid with the new password, remains.
    ''' </summary>
    Private Sub GoToChangePassword()
        Me.Width = 480
        Me.Height = 200

        Dim user As MembershipUser = MilaLia.Utilizadores.Utilizadores.InovarMembership.GetUser(_login)

        Dim changePassword As New AlterarPassword
        changePassword.PopulateForm("", _login, user, AddressOf CloseMeValid, True, True, "Defina uma nova password.")
        changePassword.Dock = DockStyle.Fill

        Me.Controls.Clear()
        Me.Controls.Add(changePassword)
    End Sub

#End Region

#Region "Enviar código"

    Private Sub TryEnviarCodigo()
        _login = txtLogin.Text

        If String.IsNullOrWhiteSpace(_login) Then
            Utils.ShowMessageBox("Não preencheu o nome de utilizador", "ERRO")
            Exit Sub
        End If

        Dim user As MembershipUser = MilaLia.Utilizadores.Utilizadores.InovarMembership.GetUser(_login)

        If user Is Nothing Then
            Utils.ShowMessageBox("O nome de utilizador fornecido não existe", "ERRO")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(user.Email) Then
            GoToErro("O email associado ao utilizador não é válido")
            Exit Sub
        End If

        ' An empty string from TrySendEmailCodigo means success, and any other text means failure.
        If Not String.IsNullOrWhiteSpace(TrySendEmailCodigo(user.Email)) Then
            GoToErro("Não foi possível enviar o email com o código de verificação.")
            Exit Sub
        End If

        If _infoValidarTemplate Is Nothing Then
            _infoValidarTemplate = lblInfoValidar.Text
        End If
        lblInfoValidar.Text = String.Format(_infoValidarTemplate, MaskEmailForDisplay(user.Email), _minutosCodigo.ToString("#0") & " minutos")

        GoToValidateCodigo()
    End Sub

    Private Sub btnEnviarCodigo_Click(sender As Object, e As EventArgs) Handles btnEnviarCodigo.Click
        TryEnviarCodigo()
    End Sub

    ''' <summary>
    ''' Returns an empty string on success. The callback's return value is passed through as the
    ''' error, and a thrown exception's text becomes the error without storing a code.
    ''' </summary>
    Private Function TrySendEmailCodigo(ByVal email As String) As String
        Dim msgErr As String = String.Empty

        If String.IsNullOrWhiteSpace(email) Then
            msgErr = "Não tem email configurado"
        Else
            Dim codigo = PasswordService.GerarCodigoVerificacao()
            Dim assunto As String = "Recuperação de password no sistema Inovar"
            Dim msg As String = String.Format("Código de verificação: <b>{0}</b>", codigo)

            Try
                msgErr = CallBacks.OnSendEmail.Invoke(New CallBacks.SendEmailParam With {.Assunto = assunto, .Msg = msg,
                                                                                         .DestEmail = email})

                _codigo = CInt(codigo)
                _data = DateTime.Now.AddMinutes(_minutosCodigo)
            Catch ex As Exception
                msgErr = ex.ToString
            End Try
        End If

        Return msgErr
    End Function

#End Region

    Private Sub btnValidarCodigo_Click(sender As Object, e As EventArgs) Handles btnValidarCodigo.Click
        ValidateCodigo()
    End Sub

    ''' <summary>
    ''' The form is closed and disposed before the callback runs, and the callback only uses values
    ''' held in fields.
    ''' </summary>
    Private Sub CloseMeValid(ByVal newPwd As String)
        CloseMe()

        If (_onConfirmAction IsNot Nothing) Then
            _onConfirmAction.Invoke(New PasswordRecoveryResult With {.Username = _login, .Password = newPwd})
        End If
    End Sub
    Private Sub CloseMe()
        Me.Close()
        Me.Dispose()
    End Sub


#Region "Utils"

    ''' <summary> Faz display do email com *** no meio, preservando o domínio. </summary>
    Public Shared Function MaskEmailForDisplay(ByVal email As String) As String
        If String.IsNullOrWhiteSpace(email) Then Return String.Empty
        Dim parts = email.Split("@"c)
        If parts.Length <> 2 Then Return email ' Formato inesperado, devolve como está

        Dim userPart = parts(0)
        Dim domainPart = parts(1)

        Dim displayUser As String

        If userPart.Length > 2 Then
            displayUser = String.Format("{0}***{1}", userPart.First, userPart.Last)
        Else
            displayUser = New String(CChar("*"), userPart.Length)
        End If

        Return String.Format("{0}@{1}", displayUser, domainPart)
    End Function

#End Region

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Going back to the send state drops the pending code, so any new attempt needs a fresh
        ' email.
        GoToSendCodigo()
    End Sub
End Class
