' Lets an administrator view and edit the password rules. LoadData fills a four-row grid, showing
' each current minimum next to the required minimum, and puts the validity period into upMaxDias.
' Save copies the grid and the day count back into _config, checks them against _minConfig through
' CheckRegrasMinimas, and only then stores them and closes the form. Closing while in edit mode
' asks whether to save. Closing with rules below the minimum invokes OnCloseWithoutSave when it is
' set.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports MilaLia.Utilizadores
''' <summary>
''' jFrame para a de configuração de password
''' </summary>
''' <remarks></remarks>
Public Class PasswordConfig
    ''' <summary>
    ''' Tracks unsaved edits. Its IsInEditMode flag decides whether FormClosing asks to save.
    ''' </summary>
    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Stored configuration being edited. Save writes the grid values into it before validating.
    ''' </summary>
    Private _config As New MilaLia.Utilizadores.Password.PasswordConfig
    ''' <summary>
    ''' Required floor from GetDefaultNew. It is shown in the row labels and used by every minimum
    ''' check.
    ''' </summary>
    Private _minConfig As New MilaLia.Utilizadores.Password.PasswordConfig
    ''' <summary>
    ''' Passed to SaveConfig together with the caller IP.
    ''' </summary>
    Private _user As String = ""
    Public Property OnCloseWithoutSave As Action
    Public Property OnConfirmAction As Action


    ''' <summary>
    ''' Set only by CloseMe, so that FormClosing lets that close through without prompting.
    ''' </summary>
    Private _forceClose As Boolean = False

    ''' <summary>
    ''' Warnings are turned off and handlers cleared before LoadData, then re-enabled afterwards
    ''' with IsInEditMode reset. This way the form starts out not in edit mode once the values are
    ''' loaded.
    ''' </summary>
    Public Sub PopulateForm(ByVal userNameLog As String)
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.ClearControlsToHandlerWhenDirty()

        _user = userNameLog
        LoadData()

        dirtyWarning.IsInEditMode = False
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub LoadData()
        _minConfig = Password.PasswordConfig.GetDefaultNew()
        _config = Password.PasswordService.GetConfig(True)
        ' No message box is shown here, only lblAviso, so a stored configuration already below the
        ' minimum is flagged as soon as the form opens.
        CheckRegrasMinimas(False)

        Extensions.UI.DataGrids.Clear(dgRegras)
        ' Save reads rows 0 to 3 by position, so this order (characters, capitals, digits,
        ' symbols) must be kept. A minimum of 8 gives the label "N.º de caracteres (mínimo: 8)".
        dgRegras.Rows.Add(FormatTextoMinimos("caracteres", _minConfig.MinimoCaracteres), _config.MinimoCaracteres)
        dgRegras.Rows.Add(FormatTextoMinimos("maiúsculas", _minConfig.MinimoMaisculas), _config.MinimoMaisculas)
        dgRegras.Rows.Add(FormatTextoMinimos("dígitos", _minConfig.MinimoDigitos), _config.MinimoDigitos)
        dgRegras.Rows.Add(FormatTextoMinimos("símbolos", _minConfig.MinimoSimbolos), _config.MinimoSimbolos)
        upMaxDias.Value = _config.MaximoDiasAlterar
    End Sub

    Private Function FormatTextoMinimos(descricao As String, min As Integer) As String
        Return $"N.º de {descricao} (mínimo: {min})"
    End Function

    Public Sub Save()
        _config.MinimoCaracteres = CInteger(dgRegras.Rows(0).Cells(colValor.Index).Value)
        _config.MinimoMaisculas = CInteger(dgRegras.Rows(1).Cells(colValor.Index).Value)
        _config.MinimoDigitos = CInteger(dgRegras.Rows(2).Cells(colValor.Index).Value)
        _config.MinimoSimbolos = CInteger(dgRegras.Rows(3).Cells(colValor.Index).Value)
        _config.MaximoDiasAlterar = Decimal.ToInt32(upMaxDias.Value)
        ' On failure the form stays open with lblAviso shown, and _config keeps the rejected
        ' values, which FormClosed later checks.
        If Not CheckRegrasMinimas(True) Then Exit Sub
        Password.PasswordService.SaveConfig(_config, _user, Extensions.UI.General.GetCallerIP(Me))
        ' Clearing edit mode, then CloseMe setting _forceClose, lets the close pass FormClosing
        ' without a second prompt. OnConfirmAction runs only after the form has closed.
        dirtyWarning.IsInEditMode = False
        CloseMe()
        OnConfirmAction?.Invoke()
    End Sub

    Private Function CheckRegrasMinimas(ByVal showMsg As Boolean) As Boolean
        Dim valido = _config.ValidateMinimumConfig(_minConfig)
        lblAviso.Visible = Not valido
        If showMsg AndAlso Not valido Then
            ShowMessageBox("As regras definidas não cumprem os requisitos mínimos de segurança.", "AVISO")
        End If
        Return valido
    End Function

    Private Sub dgRegras_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) _
        Handles dgRegras.CellValidating
        If Not e.ColumnIndex = colValor.Index Then
            Exit Sub
        End If
        ' Any value that CInteger maps to -1, the fallback given here, cancels the edit and keeps
        ' the cell in editing.
        Dim i = CInteger(e.FormattedValue, -1)
        If i = -1 Then
            e.Cancel = True
        End If
    End Sub


    Private Sub dgRegras_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgRegras.CellEndEdit
        If Not e.ColumnIndex = colValor.Index Then
            Exit Sub
        End If

        ' If the committed value still does not convert, the cell is reset to 0.
        Dim i = CInteger(dgRegras.Item(e.ColumnIndex, e.RowIndex).Value, -1)
        If i = -1 Then
            dgRegras.Item(e.ColumnIndex, e.RowIndex).Value = 0
        End If
    End Sub
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Save()
    End Sub

    Private Sub PasswordConfig_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _forceClose Then
            Exit Sub
        End If
        If Not dirtyWarning.IsInEditMode Then
            Exit Sub
        End If
        e.Cancel = True
        ' Yes calls Save, which leaves the form open if the rules fail the minimum. No calls
        ' CloseMe, discarding the edits.
        ShowMessageBoxYesOrNo("Pretende gravar as alterações?", "AVISO", AddressOf Save, AddressOf CloseMe)
    End Sub
    Private Sub CloseMe()
        _forceClose = True
        Close()
        Dispose()
    End Sub
    Private Sub PasswordConfig_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Runs whenever the form closes, including after a save, but invokes the callback only
        ' when it is set and _config fails the minimum check.
        If OnCloseWithoutSave IsNot Nothing AndAlso Not CheckRegrasMinimas(False) Then
            OnCloseWithoutSave.Invoke()
        End If
    End Sub

    Private Sub PasswordConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        dirtyWarning.SetWarningCostumeTemplate("AlertGravarGrande")
        dirtyWarning.SetWarningControl(btnGravar, True)
    End Sub
End Class
