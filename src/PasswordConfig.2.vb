' Edits the password policy: minimum counts of characters, uppercase letters, digits and symbols,
' plus a maximum-days value. LoadData fills a four-row grid and a numeric field from the stored
' config. Save reads them back, checks them against the default minimums and stores them only if
' they pass. A dirty-form helper makes closing with unsaved edits ask whether to save.
Imports MilaLia.Utilizadores.Password
Imports MilaLia.Core.Web.Extensions.UI

Public Class PasswordConfig

#Region "controlo alterações ao form"
    Private dirtyWarning As WarningOnDirty = New WarningOnDirty()
    ''' <summary>
    ''' Popula o form
    ''' </summary>
    ''' <param name="userNameLog">utilizador corrente na aplicação</param>
    Public Sub PopulateForm(userNameLog As String)
        ' Warnings are switched off and the watched controls cleared while the data loads, so
        ' filling the grid does not count as a user edit. Afterwards they are turned back on for
        ' the whole form.
        Me.dirtyWarning.SetWarningsToEnableTo(False)
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        Me.dirtyWarning.ClearControlsToHandlerWhenDirty()


        _user = userNameLog
        LoadData()

        Me.dirtyWarning.IsInEditMode = False
        Me.dirtyWarning.SetControlsToHandlerWhenDirty({Me})
        Me.dirtyWarning.SetWarningsToEnableTo(True)
    End Sub
#End Region

#Region "Config"
    ''' <summary>
    ''' _config holds the editable rules. _minConfig holds the default rules, which set the floor
    ''' for validation and give the minimums shown in the grid.
    ''' </summary>
    Private _config As MilaLia.Utilizadores.Password.PasswordConfig = New MilaLia.Utilizadores.Password.PasswordConfig
    Private _minConfig As MilaLia.Utilizadores.Password.PasswordConfig = New MilaLia.Utilizadores.Password.PasswordConfig
    Private _user As String = ""
    Private Sub LoadData()
        _minConfig = MilaLia.Utilizadores.Password.PasswordConfig.GetDefaultNew()
        _config = PasswordService.GetConfig(True)

        'carrega grelha
        CheckRegrasMinimas(False)
        ' Row order (characters, uppercase, digits, symbols) must match the row indices Save
        ' reads. If the default digit minimum is 2, the first cell reads "N.º de dígitos (mínimo:
        ' 2)" and the second holds the current value.
        dgRegras.Clear()
        dgRegras.Rows.Add(FormatTextoMinimos("caracteres", _minConfig.MinimoCaracteres), _config.MinimoCaracteres)
        dgRegras.Rows.Add(FormatTextoMinimos("maiúsculas", _minConfig.MinimoMaisculas), _config.MinimoMaisculas)
        dgRegras.Rows.Add(FormatTextoMinimos("dígitos", _minConfig.MinimoDigitos), _config.MinimoDigitos)
        dgRegras.Rows.Add(FormatTextoMinimos("símbolos", _minConfig.MinimoSimbolos), _config.MinimoSimbolos)

        'carrega max dias
        upMaxDias.Value = _config.MaximoDiasAlterar
    End Sub

    Private Function FormatTextoMinimos(descricao As String, min As Integer) As String
        Return String.Format("N.º de {0} (mínimo: {1})", descricao, min)
    End Function

    Public Sub Save()
        'carrega grelha
        _config.MinimoCaracteres = Utils.CInteger(CStr(dgRegras.Rows(0).Cells(colValor.Index).Value))
        _config.MinimoMaisculas = Utils.CInteger(CStr(dgRegras.Rows(1).Cells(colValor.Index).Value))
        _config.MinimoDigitos = Utils.CInteger(CStr(dgRegras.Rows(2).Cells(colValor.Index).Value))
        _config.MinimoSimbolos = Utils.CInteger(CStr(dgRegras.Rows(3).Cells(colValor.Index).Value))

        'carrega max dias
        _config.MaximoDiasAlterar = Decimal.ToInt32(upMaxDias.Value)

        'valida e grava
        If CheckRegrasMinimas(True) Then
            ' Edit mode is cleared before CloseMe so FormClosing does not prompt again. The
            ' confirm callback runs only after the form is closed and disposed. If the check
            ' fails, nothing is stored and the form stays open.
            PasswordService.SaveConfig(_config, _user, Me.GetCallerIP())
            Me.dirtyWarning.IsInEditMode = False
            CloseMe()
            If Me.OnConfirmAction IsNot Nothing Then Me.OnConfirmAction.Invoke()
        End If
    End Sub
#End Region

#Region "regras mínimas"
    ''' <summary>
    ''' Verifica se as regras cumprem os requisitos mínimos
    ''' </summary>
    Private Function CheckRegrasMinimas(showMsg As Boolean) As Boolean
        Dim result = _config.ValidateMinimumConfig(_minConfig)

        ' The label follows the latest result, so it already shows on load when the stored rules
        ' fall below the defaults.
        lblAviso.Visible = Not result
        If showMsg AndAlso Not result Then
            Utils.ShowMessageBox("As regras definidas não cumprem os requisitos mínimos de segurança.", "AVISO")
        End If
        Return result
    End Function

    Private Sub dgRegras_CellValidating(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellValidatingEventArgs) Handles dgRegras.CellValidating
        If e.ColumnIndex = colValor.Index Then
            ' An entry that converts to -1, the value also given as the fallback, is refused, and
            ' the edit is cancelled.
            If Utils.CInteger(CStr(e.FormattedValue), -1) = -1 Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub dgRegras_CellEndEdit(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dgRegras.CellEndEdit
        If e.ColumnIndex = colValor.Index Then
            'trata null ou formatação inválida
            If Utils.CInteger(CStr(dgRegras.Item(e.ColumnIndex, e.RowIndex).Value), -1) = -1 Then
                ' A cell left empty or unparsable after editing is reset to 0, so Save reads a
                ' number instead of a blank.
                dgRegras.Item(e.ColumnIndex, e.RowIndex).Value = 0
            End If
        End If

    End Sub
#End Region


#Region "Eventos Form"
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Save()
    End Sub
    Private _forceClose As Boolean = False
    Private Sub PasswordConfig_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When there are unsaved edits, the close is cancelled and the user is asked. Yes runs
        ' Save, which closes the form only if the rules pass. No runs CloseMe, which discards the
        ' edits.
        If Not _forceClose AndAlso Me.dirtyWarning.IsInEditMode Then
            e.Cancel = True
            Utils.ShowMessageBoxYesOrNo("Pretende gravar as alterações?", "AVISO", AddressOf Save, AddressOf CloseMe)
        End If
    End Sub

    Private Sub CloseMe()
        ' _forceClose lets the Close call below get through FormClosing without a second prompt.
        _forceClose = True
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub PasswordConfig_FormClosed(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only when _config is below the default minimums, so closing after a successful save
        ' does not trigger it.
        If Me.OnCloseWithoutSave IsNot Nothing AndAlso Not CheckRegrasMinimas(False) Then
            Me.OnCloseWithoutSave.Invoke()
        End If
    End Sub

    Private Sub PasswordConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Para centralizar o alert aquando das alterações feitas
        ' ao grid o que é extremamente importante quando se acede 
        ' à funcionalidade através da consulta de utilizador
        Me.dirtyWarning.SetWarningCostumeTemplate("AlertGravarGrande")
        Me.dirtyWarning.SetWarningControl(btnGravar, True)
    End Sub
#End Region

    Public Property OnCloseWithoutSave As Action
    Public Property OnConfirmAction As Action
End Class
