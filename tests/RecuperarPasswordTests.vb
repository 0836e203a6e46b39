' Tests the password recovery screen JRecuperarPassword through its steps: sending a code by
' e-mail, validating it, and setting the new password. The code is never read from the form.
' CodigoDoEmail takes it from the last message the Ecra hook captured, so a resent code is picked
' up. The final step reuses Ecra's Gravar, so this screen has the same txtPassword, txtConfirmar
' and btGravar controls as the change screen. Success shows in the stored hash and in the
' PasswordRecoveryResult passed to the callback.
Imports System.Text.RegularExpressions
Imports Gizmox.WebGUI.Forms

Public Class RecuperarPasswordTests
    Inherits Ecra

    ''' <summary>
    ''' Set by the callback given to Populate; stays Nothing when recovery doesn't finish.
    ''' </summary>
    Private resultado As PasswordRecoveryResult

    Private Function Abrir(login As String) As JRecuperarPassword
        Dim f As New JRecuperarPassword
        f.Populate(login, Sub(r) resultado = r)
        f.Show()
        Return f
    End Function

    Private Shared Sub Enviar(f As JRecuperarPassword)
        Procurar(Of Button)(f, "btnEnviarCodigo").PerformClick()
    End Sub

    Private Shared Sub Validar(f As JRecuperarPassword, codigo As String)
        Procurar(Of MaskedTextBox)(f, "MaskedTextBox1").Text = codigo
        Procurar(Of Button)(f, "btnValidarCodigo").PerformClick()
    End Sub

    Private Function CodigoDoEmail() As String
        ' Takes the eight digits between <b> tags in the latest e-mail body; gives an empty string
        ' when there is no match.
        Return Regex.Match(Emails.Last().Msg, "<b>(\d{8})</b>").Groups(1).Value
    End Function

    <Fact>
    Public Sub CodigoEnviadoPorEmailDeixaDefinirNovaPassword()
        Dim f = Abrir("ana")
        Enviar(f)
        Assert.Equal("ana.silva@escola.pt", Emails.Single().DestEmail)
        Assert.True(Procurar(Of Panel)(f, "pnlValidarCodigo").Visible)
        ' The address is masked as MaskEmailForDisplay does, and the text gives five minutes for
        ' the code.
        Assert.Contains("a***a@escola.pt", Procurar(Of Label)(f, "lblInfoValidar").Text)
        Assert.Contains("5 minutos", Procurar(Of Label)(f, "lblInfoValidar").Text)

        ' The code is typed with spaces between its digits, and validation still accepts it.
        Validar(f, String.Join(" ", CodigoDoEmail().ToCharArray()))
        Gravar(f, "Nova#Pass1", "Nova#Pass1")

        Assert.Equal(Hash("Nova#Pass1"), PasswordGuardada("ana"))
        Assert.Equal("ana", resultado.Username)
        Assert.Equal("Nova#Pass1", resultado.Password)
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub EnvioRecusado()
        ' Empty and unknown logins are refused by message; a user without e-mail and a failed send
        ' show their reason in lblInfo instead.
        Dim f = Abrir("")
        Enviar(f)
        Procurar(Of TextBox)(f, "txtLogin").Text = "quem"
        Enviar(f)
        Assert.Equal({"Não preencheu o nome de utilizador", "O nome de utilizador fornecido não existe"}, Mensagens)

        f = Abrir("rui")
        Enviar(f)
        Assert.True(Procurar(Of Panel)(f, "pnlInfo").Visible)
        Assert.Equal("O email associado ao utilizador não é válido", Procurar(Of Label)(f, "lblInfo").Text)

        RespostaEmail = "SMTP em baixo"
        f = Abrir("ana")
        Enviar(f)
        Assert.Equal("Não foi possível enviar o email com o código de verificação.", Procurar(Of Label)(f, "lblInfo").Text)
    End Sub

    <Fact>
    Public Sub CodigoRecusado()
        Dim f = Abrir("ana")
        Enviar(f)
        ' Picks a wrong code that cannot equal the real one.
        Dim errado = If(CodigoDoEmail() = "11111111", "22222222", "11111111")
        Validar(f, "")
        ' The empty entry is answered first; after three wrong codes even the right code is
        ' refused with the limit message, and the screen returns to pnlEnviarCodigo.
        For i = 1 To 3
            Validar(f, errado)
        Next
        Validar(f, CodigoDoEmail())
        Assert.Equal({"Não preencheu o código.", "Código inválido.", "Código inválido.", "Código inválido.",
                      "Atingiu o limite de tentativas. É necessário reenviar o código"}, Mensagens)
        Assert.True(Procurar(Of Panel)(f, "pnlEnviarCodigo").Visible)

        ' After a resend, clicking LinkLabel1 makes the next validation, even with the new code,
        ' ask for another resend, and the callback is never reached.
        Enviar(f)
        Procurar(Of LinkLabel)(f, "LinkLabel1").ClickLink()
        Validar(f, CodigoDoEmail())
        Assert.Equal("É necessário reenviar o código.", Mensagens.Last())
        Assert.Null(resultado)
    End Sub

    <Fact>
    Public Sub MaskEmailForDisplay()
        ' Blank input gives an empty string and text without @ comes back unchanged; otherwise the
        ' local part keeps its first and last letter around ***, so "joao" becomes "j***o", and a
        ' two-letter local part becomes "**".
        Assert.Equal("", JRecuperarPassword.MaskEmailForDisplay(" "))
        Assert.Equal("sem-arroba", JRecuperarPassword.MaskEmailForDisplay("sem-arroba"))
        Assert.Equal("j***o@escola.pt", JRecuperarPassword.MaskEmailForDisplay("joao@escola.pt"))
        Assert.Equal("**@escola.pt", JRecuperarPassword.MaskEmailForDisplay("jo@escola.pt"))
    End Sub
End Class
