' Runs one of three password screens from the console in place of the web host, chosen by the
' first argument: changing a password, recovering one or editing the password rules. Main first
' points the CallBacks hooks at the console, so mails, messages and yes/no questions are printed
' and the answers are read from standard input. Each screen is opened with Show and then driven
' the way a user would drive it: Procurar finds a control by name, and the code sets its value or
' clicks it. DigitarPassword serves both password screens and, before it returns, waits briefly
' for the mail hook to set emailEnviado.
Imports System.Threading
Imports Gizmox.WebGUI.Forms

''' <summary>
''' Does the host application's part: sets the CallBacks hooks, opens the screen named by the first
''' argument and drives it with the values typed on standard input, printing what comes back.
'''   alterar LOGIN | recuperar LOGIN | regras
''' </summary>
Module Exemplo
    Private emailEnviado As Boolean

    Sub Main(args As String())
        ' Besides printing the mail, the hook sets emailEnviado, which ends the wait at the end of
        ' DigitarPassword early.
        CallBacks.OnSendEmail = Function(p)
                                    Console.WriteLine($"--- email para {p.DestEmail}: {p.Assunto}{vbCrLf}{p.Msg}{vbCrLf}---")
                                    emailEnviado = True
                                    Return ""
                                End Function
        CallBacks.OnShowMessage = Sub(m) Console.WriteLine($"[{m.Title}] {m.Msg}")
        CallBacks.OnShowMessageYesOrNo = Sub(m)
                                             Console.WriteLine($"[{m.Title}] {m.Msg} (s/n)")
                                             ' When input has ended, ReadLine gives Nothing and
                                             ' the comparison is False, so the question is
                                             ' answered with OnNo.
                                             If Console.ReadLine()?.Trim().ToLower() = "s" Then m.OnYes.Invoke() Else m.OnNo.Invoke()
                                         End Sub

        ' With no argument the selector is "", which falls through to the usage line.
        Select Case If(args.Length > 0, args(0), "")
            Case "alterar"
                Dim f As New JAlterarPassword
                f.PopulateForm("admin", args(1), MilaLia.Utilizadores.Utilizadores.GalmelioMembership.GetUser(args(1)),
                               Sub(p) Console.WriteLine($"Nova password confirmada: {p}"), True, Sub() Console.WriteLine("Fechado sem alterar."))
                f.Show()
                DigitarPassword(f)
            Case "recuperar"
                Dim f As New JRecuperarPassword
                f.Populate(args(1), Sub(r) Console.WriteLine($"Password recuperada: {r.Username} / {r.Password}"))
                f.Show()
                Procurar(Of Button)(f, "btnEnviarCodigo").PerformClick()
                ' If no control is named pnlValidarCodigo, ?. yields Nothing, which Do While reads
                ' as False, so the loop ends.
                Do While Procurar(Of Panel)(f, "pnlValidarCodigo")?.Visible
                    Console.WriteLine(Procurar(Of Label)(f, "lblInfoValidar").Text)
                    Console.Write("Código: ")
                    Dim codigo = Console.ReadLine()
                    If codigo Is Nothing Then Exit Do
                    ' The raw typed text is given to the MaskedTextBox, and its mask decides what
                    ' Text then reads back.
                    Procurar(Of MaskedTextBox)(f, "MaskedTextBox1").Text = codigo
                    Procurar(Of Button)(f, "btnValidarCodigo").PerformClick()
                Loop
                If Procurar(Of Panel)(f, "pnlInfo")?.Visible Then Console.WriteLine(Procurar(Of Label)(f, "lblInfo").Text)
                DigitarPassword(f)
            Case "regras"
                Dim f As New PasswordConfig With {.OnConfirmAction = Sub() Console.WriteLine("Regras gravadas."),
                                                  .OnCloseWithoutSave = Sub() Console.WriteLine("Fechado com regras abaixo do mínimo.")}
                f.PopulateForm("admin")
                f.Show()
                Dim dg = Procurar(Of DataGridView)(f, "dgRegras")
                ' One prompt per rule row shows the rule's name and current value. An empty answer
                ' keeps the value, and EndUserEdit returns False when the grid's CellValidating
                ' refuses the typed value.
                For i = 0 To dg.Rows.Count - 1
                    Console.Write($"{dg(0, i).Value} [{dg(1, i).Value}]: ")
                    Dim valor = Console.ReadLine()
                    If Not String.IsNullOrEmpty(valor) AndAlso Not dg.EndUserEdit(1, i, valor) Then Console.WriteLine("Valor recusado.")
                Next
                Dim dias = Procurar(Of NumericUpDown)(f, "upMaxDias")
                Console.Write($"Validade em dias [{dias.Value}]: ")
                Dim d = Console.ReadLine()
                If Not String.IsNullOrEmpty(d) Then dias.Value = CDec(d)
                Procurar(Of Button)(f, "btnGravar").PerformClick()
                If f.Visible Then f.Close()
                ' The rules are read back from the store, so the printed line shows what was saved
                ' rather than what was typed.
                Dim c = MilaLia.Utilizadores.Password.PasswordService.GetConfig(True)
                Console.WriteLine($"Guardado: caracteres {c.MinimoCaracteres}, maiúsculas {c.MinimoMaisculas}, dígitos {c.MinimoDigitos}, símbolos {c.MinimoSimbolos}, validade {c.MaximoDiasAlterar} dias")
            Case Else
                Console.WriteLine("Uso: Exemplo.exe alterar LOGIN | recuperar LOGIN | regras")
        End Select
    End Sub

    ''' <summary>Types the new password and its confirmation until the popup closes or the input ends.</summary>
    Private Sub DigitarPassword(f As Form)
        ' The loop stops once the popup is hidden, or when it has no txtPassword.
        Do While f.Visible AndAlso Procurar(Of TextBox)(f, "txtPassword") IsNot Nothing
            Console.Write("Nova password: ")
            Dim pwd = Console.ReadLine()
            Console.Write("Confirmar: ")
            Dim confirmacao = Console.ReadLine()
            ' Only the confirmation is checked, because once input has ended every later ReadLine
            ' also gives Nothing.
            If confirmacao Is Nothing Then Exit Do
            Procurar(Of TextBox)(f, "txtPassword").Text = pwd
            Procurar(Of TextBox)(f, "txtConfirmar").Text = confirmacao
            Procurar(Of Button)(f, "btGravar").PerformClick()
        Loop
        If f.Visible Then f.Close()
        ' The notification mail goes on a task of its own; give it a moment before the program ends.
        Dim fim = Date.Now.AddSeconds(2)
        ' Polls every 50 ms for at most 2 seconds, which is about 40 sleeps when no mail is sent.
        Do Until emailEnviado OrElse Date.Now > fim
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Depth-first by Name, testing c itself before its children, so the first match in that order
    ''' wins; Nothing when no control has the name.
    ''' </summary>
    Private Function Procurar(Of T As Control)(c As Control, nome As String) As T
        If c.Name = nome Then Return c
        For Each filho As Control In c.Controls
            Dim r = Procurar(Of T)(filho, nome)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function
End Module
