' Drives a recovery pop-up through three docked panels: Populate stores the caller's action and
' login and shows the send panel. TryEnviarCodigo looks up the membership user, e-mails a
' generated code through CallBacks.OnSendEmail, and records the code and its expiry in _codigo and
' _data. ValidateCodigo checks the typed code against those fields and counts wrong tries. On a
' match, the form's controls are replaced by an AlterarPassword control, whose callback
' CloseMeValid closes the pop-up and hands the login and new password to the stored action.
Imports System
Imports System.Web.Security
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports MilaLia.Utilizadores
Imports MilaLia.Utilizadores.Password

Public Class JRecuperarPassword
    Inherits FormBase

    Private _onConfirmAction As Action(Of PasswordRecoveryResult)

    Private _login As String
    ''' <summary>
    ''' _codigo and _data are set together only when the send callback returns without throwing, and
    ''' GoToSendCodigo clears both, so a null code means no code is pending.
    ''' </summary>
    Private _codigo As Integer? = Nothing
    Private _data As Date? = Nothing

    Const _minutosCodigo As Integer = 5
    Const _maxTentativas As Integer = 3

    Private _tentativas As Integer = 0

    ''' <summary>
    ''' Holds the designer text of lblInfoValidar, captured on the first send, so each later send
    ''' formats from that template rather than from text that was already formatted.
    ''' </summary>
    Private _infoValidarFormato As String

    Public Sub Populate(ByVal login As String, ByVal onChangedPwd As Action(Of PasswordRecoveryResult))
        _onConfirmAction = onChangedPwd
        _login = login
        _tentativas = 0
        GoToSendCodigo()
    End Sub

#Region "LOAD"

    Private Sub GoToSendCodigo()
        _codigo = Nothing
        _data = Nothing
        HideAll()
        pnlEnviarCodigo.Visible = True
        txtLogin.Text = _login
    End Sub

    Private Sub GoToValidateCodigo()
        HideAll()
        ' The tries counter restarts whenever the validate panel is shown after a send.
        _tentativas = 0
        pnlValidarCodigo.Visible = True

    End Sub

    Private Sub GoToErro(msg As String)
        HideAll()
        lblInfo.Text = msg
        pnlInfo.Visible = True

    End Sub

    Private Sub HideAll()
        ' Only direct children are hidden, which here are the three panels; each GoTo method then
        ' shows exactly one.
        For Each c As Control In Me.Controls
            c.Visible = False
        Next
    End Sub

#End Region

#Region "VALIDAR CODIGO"


    Private Sub ValidateCodigo()

        If Not _codigo.HasValue Then
            Utils.ShowMessageBox("É necessário reenviar o código.", "AVISO")
            Return
        End If

        ' The expiry is the send time plus _minutosCodigo; a code sent at 10:00 and submitted at
        ' 10:05:01 is refused, and the user is sent back with the code cleared.
        If (Not _data.HasValue) OrElse (_data.Value < Date.Now) Then
            Utils.ShowMessageBox("O código expirou. É necessário reenviar o código.", "AVISO")
            GoToSendCodigo()
            Return
        End If

        Dim cod As String = MaskedTextBox1.Text
        If String.IsNullOrWhiteSpace(cod) Then
            Utils.ShowMessageBox("Não preencheu o código.", "AVISO")
            Return
        End If

        ' This is checked before comparing, and the count rises only on a mismatch, so after three
        ' wrong codes the fourth press lands here even if the code is correct.
        If _tentativas = _maxTentativas Then
            Utils.ShowMessageBox("Atingiu o limite de tentativas. É necessário reenviar o código", "AVISO")
            GoToSendCodigo()
            Return
        End If

        ' The mask drops its spaces and prompts from Text, so eight typed digits arrive as one
        ' string and are compared with the stored number's decimal form.
        If Not _codigo.Value.ToString.Equals(cod) Then
            _tentativas += 1
            Utils.ShowMessageBox("Código inválido.", "AVISO")
            Return
        End If

        GoToChangePassword()

    End Sub

    Private Sub GoToChangePassword()

        ' Clearing the controls removes all three panels, so from here only the AlterarPassword
        ' control drives the form.
        Me.Width = 480
        Me.Height = 200

        Dim user As MembershipUser = MilaLia.Utilizadores.Utilizadores.GalmelioMembership.GetUser(_login)

        Dim alterarControl As New AlterarPassword()
        alterarControl.PopulateForm("", _login, user, AddressOf CloseMeValid, True, True, "Defina uma nova password.")
        alterarControl.Dock = DockStyle.Top

        Me.Controls.Clear()
        Me.Controls.Add(alterarControl)

    End Sub

#End Region

#Region "ENVIAR CODIGO"

    Private Sub TryEnviarCodigo()

        _login = txtLogin.Text
        If String.IsNullOrWhiteSpace(_login) Then
            Utils.ShowMessageBox("Não preencheu o nome de utilizador", "ERRO")
            Return
        End If

        Dim user As MembershipUser = MilaLia.Utilizadores.Utilizadores.GalmelioMembership.GetUser(_login)

        If user Is Nothing Then
            Utils.ShowMessageBox("O nome de utilizador fornecido não existe", "ERRO")
            Return
        End If

        If String.IsNullOrWhiteSpace(user.Email) Then
            GoToErro("O email associado ao utilizador não é válido")
            Return
        End If

        Dim msg As String = TrySendEmailCodigo(user.Email)

        ' Any non-blank result counts as failure, whether it is the callback's reply or the text
        ' of an exception.
        If (Not String.IsNullOrWhiteSpace(msg)) Then
            GoToErro("Não foi possível enviar o email com o código de verificação.")
            Return
        End If

        If _infoValidarFormato Is Nothing Then
            _infoValidarFormato = lblInfoValidar.Text
        End If
        lblInfoValidar.Text = String.Format(_infoValidarFormato, MaskEmailForDisplay(user.Email), _minutosCodigo.ToString("#0") & " minutos")
        GoToValidateCodigo()

    End Sub

    Private Sub btnEnviarCodigo_Click(sender As Object, e As EventArgs) Handles btnEnviarCodigo.Click
        TryEnviarCodigo()
    End Sub

    ''' <summary>
    ''' Returns an empty string on success, otherwise an error text; the code and expiry are stored
    ''' even when the callback returns a message.
    ''' </summary>
    Private Function TrySendEmailCodigo(email As String) As String

        Dim r As String = ""

        If String.IsNullOrWhiteSpace(email) Then
            r = "Não tem email configurado"
            Return r
        End If

        Dim codigo As String = PasswordService.GerarCodigoVerificacao()

        Dim assunto As String = "Recuperação de password no sistema Galmelio"
        Dim msg As String = $"Código de verificação: <b>{codigo}</b>"

        Try
            r = CallBacks.OnSendEmail(New CallBacks.SendEmailParam() With {.Assunto = assunto, .Msg = msg, .DestEmail = email})
            _codigo = CInt(codigo)
            _data = Date.Now.AddMinutes(_minutosCodigo)
        Catch ex As Exception
            r = ex.ToString
        End Try

        Return r

    End Function


#End Region

    Private Sub btnValidarCodigo_Click(sender As Object, e As EventArgs) Handles btnValidarCodigo.Click
        ValidateCodigo()
    End Sub


    ''' <summary>
    ''' The pop-up is closed first, so the caller receives the result after it is gone.
    ''' </summary>
    Private Sub CloseMeValid(ByVal newPwd As String)
        CloseMe()
        If Not _onConfirmAction Is Nothing Then
            _onConfirmAction(New PasswordRecoveryResult() With {.Username = _login, .Password = newPwd})
        End If
    End Sub

    Private Sub CloseMe()
        Me.Close()
        Me.Dispose()
    End Sub

    Public Shared Function MaskEmailForDisplay(email As String) As String

        If String.IsNullOrWhiteSpace(email) Then
            Return String.Empty
        End If

        Dim parts As String() = email.Split("@"c)
        If (parts.Length <> 2) Then
            Return email
        End If

        Dim first As String = parts(0)
        Dim last As String = parts(1)

        Dim m1 As String
        If first.Length > 2 Then
            m1 = $"{first(0)}***{first(first.Length - 1)}"
        Else
            m1 = New String("*"c, first.Length)
        End If

        Return $"{m1}@{last}"

    End Function

    ''' <summary>
    ''' Resending returns to the send panel and discards the pending code and its expiry.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        GoToSendCodigo()
    End Sub
End Class
