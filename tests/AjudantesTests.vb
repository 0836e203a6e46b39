' Checks the shared helpers the screens use: WarningOnDirty, the Utils message and integer
' functions, and DisposeChildren. The WarningOnDirty test drives one tracker through its whole
' life, so its assertions depend on order. It covers a change before warnings are enabled, the
' alert after they are, the reset by the warning button, the grid column exclusion, and no
' reaction after Dispose. The message test relies on the hooks Ecra installs, then removes one to
' reach the console fallback.
Imports System.IO
Imports Gizmox.WebGUI.Forms

Public Class AjudantesTests
    Inherits Ecra

    <Fact>
    Public Sub WarningOnDirtyPintaRepoeExcluiColunasEDescarta()
        ' The grid sits in a panel inside pnl, so marking must reach nested containers; the button
        ' starts with template "btn" so the appended " AlertGravar" can be checked exactly.
        Dim btn As New Button With {.CustomTemplate = "btn"}
        Dim txt As New TextBox
        Dim dg As New DataGridView With {.Name = "dg"}
        dg.Rows.Add("a", "b")
        Dim interior As New Panel
        interior.Controls.Add(dg)
        Dim pnl As New Panel
        pnl.Controls.AddRange({txt, interior})
        Dim w As New WarningOnDirty
        w.SetWarningControl(btn)
        w.SetControlsToHandlerWhenDirty(pnl)
        w.SetDataGridColumnExclusions(dg, {0})

        ' Before SetWarningsToEnableTo(True), a change sets IsInEditMode but leaves the button
        ' template alone.
        txt.Text = "x"
        Assert.True(w.IsInEditMode)
        Assert.Equal("btn", btn.CustomTemplate)
        w.SetWarningsToEnableTo(True)
        txt.Text = "y"
        Assert.Equal("btn AlertGravar", btn.CustomTemplate)
        ' Clicking the warning control clears edit mode and strips the alert suffix.
        btn.PerformClick()
        Assert.False(w.IsInEditMode)
        Assert.Equal("btn", btn.CustomTemplate)

        ' EndUserEdit takes column then row; column 0 is excluded, so editing it doesn't mark the
        ' form, while column 1 does.
        dg.EndUserEdit(0, 0, "c")
        Assert.False(w.IsInEditMode)
        dg.EndUserEdit(1, 0, "d")
        Assert.Equal("btn AlertGravar", btn.CustomTemplate)

        ' After Dispose, edits in the textbox or grid no longer set edit mode or change the
        ' template.
        w.IsInEditMode = False
        w.Dispose()
        txt.Text = "z"
        dg.EndUserEdit(1, 0, "e")
        Assert.False(w.IsInEditMode)
        Assert.Equal("btn", btn.CustomTemplate)
    End Sub

    <Fact>
    Public Sub MensagensVaoAoGanchoOuAoMessageBox()
        Dim resposta = ""
        ' RespostaSim defaults to False, so the Ecra hook runs the OnNo action.
        Utils.ShowMessageBox("Texto", "AVISO")
        Utils.ShowMessageBoxYesOrNo("Continuar?", "PERGUNTA", Sub() resposta = "sim", Sub() resposta = "não")
        Assert.Equal({"Texto", "Continuar?"}, Mensagens)
        Assert.Equal("não", resposta)

        ' With no hook the message goes to the console with its caption; Console.Out is restored
        ' in Finally so later output isn't captured even if the call throws.
        CallBacks.OnShowMessage = Nothing
        Dim consola As New StringWriter
        Dim antes = Console.Out
        Console.SetOut(consola)
        Try
            Utils.ShowMessageBox("Sem gancho", "ERRO")
        Finally
            Console.SetOut(antes)
        End Try
        Assert.Contains("ERRO", consola.ToString())
        Assert.Contains("Sem gancho", consola.ToString())
    End Sub

    <Fact>
    Public Sub CIntegerEIsInteger()
        ' Surrounding blanks are tolerated; a decimal and a value beyond Int32.MaxValue
        ' (2147483647) both yield the given default, and Nothing yields 0 when no default is
        ' given.
        Assert.Equal(42, Utils.CInteger(" 42 "))
        Assert.Equal(-1, Utils.CInteger("4.2", -1))
        Assert.Equal(-1, Utils.CInteger("99999999999", -1))
        Assert.Equal(0, Utils.CInteger(Nothing))
        Assert.True(Utils.IsInteger(" 7"))
        Assert.False(Utils.IsInteger("abc"))
    End Sub

    <Fact>
    Public Sub DisposeChildrenLimpaAArvore()
        Dim neto As New TextBox
        Dim filho As New Panel
        filho.Controls.Add(neto)
        Dim raiz As New Panel
        raiz.Controls.AddRange({filho, New Button})

        ' Removes and disposes every direct child and, through filho, the grandchild, leaving both
        ' raiz and filho without controls.
        raiz.DisposeChildren()

        Assert.False(raiz.HasChildren)
        Assert.True(filho.IsDisposed)
        Assert.True(neto.IsDisposed)
        Assert.Empty(filho.Controls)
    End Sub
End Class
