' Shows the AlterarPassword control as a popup for changing one user's password. PopulateForm sets
' the title, keeps the caller's callbacks and gives the control CloseOnSave as its completion
' action, so a successful change closes the popup and passes the new password on. When the form
' closes and the control reports no change, the close-without-save callback runs instead.
Imports System.Web.Security
Imports Gizmox.WebGUI.Forms
Public Class JAlterarPassword
    Private _onConfirmAction As Action(Of String)
    Private _onCloseWithoutSave As Action
    Private Sub JAlterarPassword_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    ''' <summary>
    ''' Passes Nothing as the close-without-save callback, so FormClosed never invokes one.
    ''' </summary>
    Public Sub PopulateForm(ByVal userNameLog As String, ByVal login As String, cUser As MembershipUser, onConfirmAction As Action(Of String), ByVal canSave As Boolean)
        PopulateForm(userNameLog, login, cUser, onConfirmAction, canSave, Nothing)
    End Sub
    ''' <summary>
    ''' Abre o formulário de alteração de palavra-passe
    ''' </summary>
    ''' <param name="userNameLog">Utilizador que está a realizar a operação</param>
    ''' <param name="cUser">Objeto MembershipUser para alterar a palavra-passe</param>
    ''' <param name="onConfirmAction">Ação a realizar após a alteração ter sido efetuada com sucesso. Recebe a nova palavra-passe como parâmetro</param>
    ''' <param name="canSave">Se a palavra-passe pode ser gravada.</param>
    Public Sub PopulateForm(ByVal userNameLog As String, ByVal login As String, cUser As MembershipUser, onConfirmAction As Action(Of String), ByVal canSave As Boolean, onCloseWithoutSave As Action, Optional titulo As String = "EDITAR PASSWORD", Optional info As String = "")
        Me.Text = titulo
        _onConfirmAction = onConfirmAction
        alterarControl.PopulateForm(userNameLog, login, cUser, AddressOf CloseOnSave, canSave, True, info)
        _onCloseWithoutSave = onCloseWithoutSave
    End Sub

    ''' <summary>
    ''' Closes first, then hands the new password to the caller's action if one was given.
    ''' </summary>
    Private Sub CloseOnSave(newPassword As String)
        Close()
        _onConfirmAction?.Invoke(newPassword)
    End Sub

    Private Sub JAlterarPassword_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Not alterarControl.IsPasswordAlterada AndAlso _onCloseWithoutSave IsNot Nothing Then
            _onCloseWithoutSave.Invoke()
        End If
    End Sub
End Class
