' Exercises the PasswordConfig screen, which shows the password rules in the dgRegras grid and the
' maximum days in upMaxDias. It writes them as attributes of a regras element in the store. Abrir
' sets both callbacks and records their calls in fields. Regras rereads the element from disk, so
' each assertion sees what was actually saved. The tests cover the defaults and saving, the
' rejection of rules below the minimum, and the question asked on close when there are unsaved
' edits.
Imports System.Xml.Linq
Imports Gizmox.WebGUI.Forms

Public Class PasswordConfigTests
    Inherits Ecra

    Private confirmou, fechouSemGravar As Boolean

    Private Function Abrir() As PasswordConfig
        Dim f As New PasswordConfig With {.OnConfirmAction = Sub() confirmou = True, .OnCloseWithoutSave = Sub() fechouSemGravar = True}
        f.PopulateForm("admin")
        f.Show()
        Return f
    End Function

    Private Shared Function Grelha(f As PasswordConfig) As DataGridView
        Return Procurar(Of DataGridView)(f, "dgRegras")
    End Function

    Private Shared Function Regras() As XElement
        ' Nothing until the rules are first saved, since the new store has no regras element; more
        ' than one such element would throw.
        Return Dados().<regras>.SingleOrDefault()
    End Function

    <Fact>
    Public Sub EditarEGravarRegras()
        Dim f = Abrir()
        Dim dg = Grelha(f)
        ' Defaults when no rules are saved: minima of 8, 1, 1 and 1, and 365 days.
        Assert.Equal({"N.º de caracteres (mínimo: 8)", "N.º de maiúsculas (mínimo: 1)", "N.º de dígitos (mínimo: 1)", "N.º de símbolos (mínimo: 1)"},
                     dg.Rows.Select(Function(r) CStr(r.Cells(0).Value)))
        Assert.Equal({8, 1, 1, 1}, dg.Rows.Select(Function(r) CInt(r.Cells(1).Value)))
        Assert.Equal(365D, Procurar(Of NumericUpDown)(f, "upMaxDias").Value)
        Dim btn = Procurar(Of Button)(f, "btnGravar")
        Assert.DoesNotContain("AlertGravarGrande", btn.CustomTemplate)

        ' EndUserEdit takes column then row; an accepted edit returns True and adds
        ' AlertGravarGrande to the save button's template.
        Assert.True(dg.EndUserEdit(1, 0, "10"))
        Procurar(Of NumericUpDown)(f, "upMaxDias").Value = 90
        Assert.Contains("AlertGravarGrande", btn.CustomTemplate)
        btn.PerformClick()

        Assert.Equal("10", Regras().@MinimoCaracteres)
        Assert.Equal("90", Regras().@MaximoDiasAlterar)
        Assert.True(confirmou)
        Assert.False(f.Visible)
        Assert.False(fechouSemGravar)
        ' A newly opened form reads the saved 10 back from the store.
        Assert.Equal("10", Grelha(Abrir()).Rows(0).Cells(1).Value.ToString())
    End Sub

    <Fact>
    Public Sub RegrasAbaixoDoMinimoNaoSeGravam()
        Dim f = Abrir()
        ' Text that isn't a whole number is refused and the cell keeps 8; a 0 for symbols is
        ' accepted by the grid but refused on save with a message and lblAviso, leaving nothing
        ' stored.
        Assert.False(Grelha(f).EndUserEdit(1, 0, "abc"))
        Assert.Equal(8, Grelha(f).Rows(0).Cells(1).Value)
        Assert.True(Grelha(f).EndUserEdit(1, 3, "0"))
        Procurar(Of Button)(f, "btnGravar").PerformClick()

        Assert.Equal({"As regras definidas não cumprem os requisitos mínimos de segurança."}, Mensagens)
        Assert.True(Procurar(Of Label)(f, "lblAviso").Visible)
        Assert.True(f.Visible)
        Assert.Null(Regras())
        Assert.False(confirmou)
    End Sub

    <Fact>
    Public Sub FecharComAlteracoesPerguntaSeGrava()
        Dim f = Abrir()
        ' Closing an untouched form asks nothing.
        f.Close()
        Assert.Empty(Mensagens)
        Assert.False(f.Visible)

        f = Abrir()
        Grelha(f).EndUserEdit(1, 1, "2")
        ' With unsaved edits, closing asks whether to save; RespostaSim makes the hook answer yes,
        ' so MinimoMaisculas 2 is stored.
        RespostaSim = True
        f.Close()
        Assert.Equal({"Pretende gravar as alterações?"}, Mensagens)
        Assert.Equal("2", Regras().@MinimoMaisculas)
        Assert.False(f.Visible)

        f = Abrir()
        Grelha(f).EndUserEdit(1, 2, "0")
        Procurar(Of Button)(f, "btnGravar").PerformClick()
        ' The save attempt with digits at 0 leaves the stored 1 in place, and answering no on
        ' close discards the edit and fires OnCloseWithoutSave.
        RespostaSim = False
        f.Close()
        Assert.Equal("1", Regras().@MinimoDigitos)
        Assert.False(f.Visible)
        Assert.True(fechouSemGravar)
    End Sub
End Class
