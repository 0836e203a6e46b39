' Shared base for the screen tests. Each test instance rewrites the store file and points the
' static CallBacks hooks at its own lists, so messages, yes/no questions and e-mails are captured
' instead of shown or sent. The helpers find controls by name, reread the store from disk, compute
' the expected password hash, poll for work done on other tasks and fill in the password form.
' Because every test class shares the file and the hooks, parallel test runs are turned off.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Xml.Linq
Imports Gizmox.WebGUI.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the host for each test: a fresh store file with two users (ana with an e-mail, rui
''' without) and the CallBacks hooks recording what the screens show and send.
''' </summary>
Public MustInherit Class Ecra
    ''' <summary>
    ''' One path for all tests; the constructor overwrites the file, so no stored state carries from
    ''' one test to the next.
    ''' </summary>
    Protected Shared ReadOnly Ficheiro As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dados-testes.xml")
    Protected ReadOnly Mensagens As New List(Of String)
    Protected ReadOnly Emails As New List(Of CallBacks.SendEmailParam)
    ''' <summary>
    ''' Returned by the send hook; tests set it to a non-empty text to make the send fail with that
    ''' text.
    ''' </summary>
    Protected RespostaEmail As String = ""
    ''' <summary>
    ''' Chooses which action the yes/no hook runs; it is False by default, so OnNo runs.
    ''' </summary>
    Protected RespostaSim As Boolean

    Public Sub New()
        File.WriteAllText(Ficheiro, "<dados><utilizador id=""1"" login=""ana"" email=""ana.silva@escola.pt"" /><utilizador id=""2"" login=""rui"" /></dados>")
        CallBacks.OnShowMessage = Sub(m) Mensagens.Add(m.Msg)
        CallBacks.OnShowMessageYesOrNo = Sub(m)
                                             Mensagens.Add(m.Msg)
                                             If RespostaSim Then m.OnYes.Invoke() Else m.OnNo.Invoke()
                                         End Sub
        CallBacks.OnSendEmail = Function(p)
                                    ' Locked because the screens send e-mail from another task
                                    ' while the test reads Emails.
                                    SyncLock Emails
                                        Emails.Add(p)
                                    End SyncLock
                                    Return RespostaEmail
                                End Function
    End Sub

    Protected Shared Function Procurar(Of T As Control)(c As Control, nome As String) As T
        ' Searches depth-first, checking the control itself before its children, and returns the
        ' first match or Nothing.
        If c.Name = nome Then Return c
        For Each filho In c.Controls
            Dim r = Procurar(Of T)(filho, nome)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    Protected Shared Function Dados() As XElement
        ' Loads from disk on each call, so it reflects the latest writes by the screens.
        Return XElement.Load(Ficheiro)
    End Function

    Protected Shared Function PasswordGuardada(login As String) As String
        ' First throws for an unknown login; the result is Nothing when the user has no password
        ' attribute yet.
        Return Dados().<utilizador>.First(Function(u) u.@login = login).@password
    End Function

    Protected Shared Function Hash(pwd As String) As String
        Using sha = SHA256.Create()
            ' Lowercase hex of SHA-256 over the UTF-8 bytes, 64 characters, which is the form the
            ' tests expect in the store.
            Return String.Concat(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(pwd)).Select(Function(b) b.ToString("x2")))
        End Using
    End Function

    ''' <summary>Waits for what a screen does on its own task.</summary>
    Protected Shared Sub Esperar(condicao As Func(Of Boolean))
        ' Polls every 20 ms for up to 10 seconds; the final Assert reports a timeout as a test
        ' failure.
        Dim fim = Date.Now.AddSeconds(10)
        Do
            If condicao() Then Return
            Thread.Sleep(20)
        Loop While Date.Now < fim
        Assert.True(condicao())
    End Sub

    ''' <summary>Types the new password and its confirmation and presses the button.</summary>
    Protected Shared Sub Gravar(ecra As Control, pwd As String, confirmacao As String)
        Procurar(Of TextBox)(ecra, "txtPassword").Text = pwd
        Procurar(Of TextBox)(ecra, "txtConfirmar").Text = confirmacao
        Procurar(Of Button)(ecra, "btGravar").PerformClick()
    End Sub
End Class
