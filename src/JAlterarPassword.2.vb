' Wraps a password-change control in a form and passes the outcome back to the caller. When the
' control saves, it calls CloseOnSave, which closes the form and hands the new password on. If the
' form closes while the control reports no change, the optional close-without-save callback runs
' instead.
Imports System.Web.Security
Public Class JAlterarPassword

    Private _onConfirmAction As Action(Of String)
    Private _onCloseWithoutSave As Action

    Private Sub JAlterarPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub PopulateForm(userNameLog As String, login As String, cUser As MembershipUser, onConfirmAction As Action(Of String), canSave As Boolean)
        ' Passes no close-without-save callback, so nobody is told when the form closes without a
        ' password change.
        PopulateForm(userNameLog, login, cUser, onConfirmAction, canSave, Nothing, "EDITAR PASSWORD", "")
    End Sub

    Public Sub PopulateForm(userNameLog As String, login As String, cUser As MembershipUser, onConfirmAction As Action(Of String), canSave As Boolean, onCloseWithoutSave As Action, _
                            Optional titulo As String = "EDITAR PASSWORD", Optional info As String = "")
        Me.Text = titulo
        _onConfirmAction = onConfirmAction
        Me.alterarControl.PopulateForm(userNameLog, login, cUser, AddressOf CloseOnSave, canSave, True)
        _onCloseWithoutSave = onCloseWithoutSave
    End Sub

    ''' <summary>
    ''' The form is closed before the callback runs, so the caller acts after the form is gone.
    ''' </summary>
    Private Sub CloseOnSave(newPassword As String)
        Me.Close()
        If _onConfirmAction IsNot Nothing Then
            _onConfirmAction.Invoke(newPassword)
        End If
    End Sub

    Private Sub JAlterarPassword_FormClosed(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.alterarControl.IsPasswordAlterada() AndAlso _onCloseWithoutSave IsNot Nothing Then
            _onCloseWithoutSave.Invoke()
        End If
    End Sub
End Class
