' Shows the login whose password is being changed and takes the new password with its
' confirmation. GetPassword hands the password on only when both are filled, equal and meet the
' stored rules; otherwise it tells the user why.
Imports MilaLia.Utilizadores.Password

Public Class AlterarPasswordControl

    Public Class Resultado
        Public Property Sucess As Boolean
        Public Property Password As String
    End Class

    Public Sub PopulateForm(login As String)
        lblLogin.Text = login
        txtPassword.Text = ""
        txtConfirmar.Text = ""
    End Sub

    Public Function GetPassword() As Resultado
        Dim pwd As String = txtPassword.Text
        Dim msg As String = ""
        Dim regras = PasswordService.GetConfig(True)

        If String.IsNullOrEmpty(pwd) Then
            msg = "Não preencheu a password."
        ElseIf pwd <> txtConfirmar.Text Then
            msg = "A confirmação não é igual à password."
        ElseIf pwd.Length < regras.MinimoCaracteres OrElse pwd.Count(AddressOf Char.IsUpper) < regras.MinimoMaisculas OrElse
               pwd.Count(AddressOf Char.IsDigit) < regras.MinimoDigitos OrElse pwd.Count(Function(c) Not Char.IsLetterOrDigit(c)) < regras.MinimoSimbolos Then
            msg = $"A password deve ter pelo menos {regras.MinimoCaracteres} caracteres, {regras.MinimoMaisculas} maiúsculas, {regras.MinimoDigitos} dígitos e {regras.MinimoSimbolos} símbolos."
        End If

        If msg <> "" Then
            Utils.ShowMessageBox(msg, "AVISO")
            Return New Resultado With {.Sucess = False}
        End If
        Return New Resultado With {.Sucess = True, .Password = pwd}
    End Function
End Class
