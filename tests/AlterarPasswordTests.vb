' Drives the change-password screen JAlterarPassword against the store file that Ecra recreates
' for each test. Abrir fills the form for a given user and records its two callbacks in fields.
' Gravar from Ecra types the passwords and presses the button. The assertions then read the stored
' hash, the captured messages, the callback values and the e-mails or log entries. E-mail goes out
' on its own task, so those checks poll with Esperar.
Imports System.Xml.Linq
Imports Gizmox.WebGUI.Forms

Public Class AlterarPasswordTests
    Inherits Ecra

    ''' <summary>
    ''' Receives the password passed to the confirm callback; stays Nothing when that callback is
    ''' never invoked.
    ''' </summary>
    Private confirmada As String
    Private fechouSemGravar As Boolean

    Private Function Abrir(login As String, canSave As Boolean, Optional info As String = "") As JAlterarPassword
        Dim f As New JAlterarPassword
        ' The user object comes from GalmelioMembership for the login; canSave chooses between
        ' storing the password and only confirming it, and info fills the optional info panel.
        f.PopulateForm("admin", login, MilaLia.Utilizadores.Utilizadores.GalmelioMembership.GetUser(login), Sub(p) confirmada = p, canSave, Sub() fechouSemGravar = True, "TITULO", info)
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub GravarGuardaAvisaPorEmailEFecha()
        Dim f = Abrir("ana", True)
        Gravar(f, "Nova#Pass1", "Nova#Pass1")

        ' The store keeps the lowercase SHA-256 hex of the password, not the text, while the
        ' confirm callback still receives the plain text.
        Assert.Equal(Hash("Nova#Pass1"), PasswordGuardada("ana"))
        Assert.Equal({"Password alterada com sucesso."}, Mensagens)
        Assert.Equal("Nova#Pass1", confirmada)
        Assert.False(f.Visible)
        Assert.False(fechouSemGravar)
        Esperar(Function() Emails.Count = 1)
        Assert.Equal("ana.silva@escola.pt", Emails(0).DestEmail)
    End Sub

    <Fact>
    Public Sub EmailFalhadoOuImpossivelFicaNoLog()
        ' A non-empty reply from the send hook counts as a failed send and its text is logged; rui
        ' has no e-mail address, so his entry carries a fixed error instead.
        RespostaEmail = "SMTP em baixo"
        Gravar(Abrir("ana", True), "Nova#Pass1", "Nova#Pass1")
        Gravar(Abrir("rui", True), "Nova#Pass1", "Nova#Pass1")

        Esperar(Function() Dados().<log>.Count(Function(l) l.@tipo = "EnvioEmail") = 2)
        ' ToDictionary would throw on a repeated user, so this also checks there is one EnvioEmail
        ' entry per login.
        Dim erros = Dados().<log>.Where(Function(l) l.@tipo = "EnvioEmail").ToDictionary(Function(l) l.@utilizador, Function(l) l.@erro)
        Assert.Equal("SMTP em baixo", erros("ana"))
        Assert.Equal("Não tem email configurado", erros("rui"))
    End Sub

    <Fact>
    Public Sub PasswordRecusadaNaoGuardaEFicaAberto()
        ' With a 12-character minimum, "Nova#Pass1" (10 characters) and "nova#passe12" (12
        ' characters, no capital) both fail, and both messages begin with the length rule.
        MilaLia.Utilizadores.Password.PasswordService.SaveConfig(New MilaLia.Utilizadores.Password.PasswordConfig With {.MinimoCaracteres = 12, .MinimoMaisculas = 1, .MinimoDigitos = 1, .MinimoSimbolos = 1}, "admin", "")
        Dim f = Abrir("ana", True)
        Gravar(f, "", "")
        Gravar(f, "Nova#Pass1", "Nova#Pass2")
        Gravar(f, "Nova#Pass1", "Nova#Pass1")
        Gravar(f, "nova#passe12", "nova#passe12")

        Assert.Equal(4, Mensagens.Count)
        Assert.Equal("Não preencheu a password.", Mensagens(0))
        Assert.Equal("A confirmação não é igual à password.", Mensagens(1))
        Assert.All(Mensagens.Skip(2), Sub(m) Assert.StartsWith("A password deve ter pelo menos 12 caracteres", m))
        Assert.Null(PasswordGuardada("ana"))
        Assert.Null(confirmada)
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub SemGravarSoConfirma()
        Dim f = Abrir("ana", False)
        ' Without canSave the button reads "Confirmar"; pressing it only hands the password to the
        ' callback, with no storage, message or log entry.
        Assert.Equal("Confirmar", Procurar(Of Button)(f, "btGravar").Text)
        Gravar(f, "Nova#Pass1", "Nova#Pass1")

        Assert.Equal("Nova#Pass1", confirmada)
        Assert.Null(PasswordGuardada("ana"))
        Assert.Empty(Mensagens)
        Assert.Empty(Dados().<log>)
    End Sub

    <Fact>
    Public Sub FecharSemAlterarEMostrarInfo()
        Dim f = Abrir("ana", True, "Defina uma nova password.")
        Assert.Equal("TITULO", f.Text)
        Assert.True(Procurar(Of Panel)(f, "pnlInfo").Visible)
        Assert.Equal("Defina uma nova password.", Procurar(Of Label)(f, "lblInfo").Text)
        ' Closing without saving fires the close callback; a form opened with an empty info hides
        ' pnlInfo.
        f.Close()

        Assert.True(fechouSemGravar)
        Assert.False(Procurar(Of Panel)(Abrir("ana", True), "pnlInfo").Visible)
    End Sub
End Class
