' Marks a chosen warning control, such as a save button, as dirty when watched controls change. It
' does this by appending a CSS class to the control's CustomTemplate and forcing the style to
' apply. SetWarningControl must run first, since it records the template that restores put back,
' and nothing is painted until SetWarningsToEnableTo(True). Watched controls are registered
' through Set/AddControlsToHandlerWhenDirty, which walk each control's tree; grid edits in
' excluded columns do not paint. IsInEditMode follows the last paint or restore, and an optional
' external action runs after each one. Dispose runs Disable over the watched controls and removes
' the click handler.
Imports System.Collections
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Style
Imports MilaLia.Core.Web

Partial Public Class WarningOnDirty
    Implements IDisposable


    Public Sub New()

    End Sub

    ''' <summary>
    ''' The control being painted; while it is Nothing, every paint and restore returns early.
    ''' </summary>
    Private gCtrl As Gizmox.WebGUI.Forms.Control
    Private lblCtrl As Gizmox.WebGUI.Forms.LinkLabel

    '
    ' Por defeito, tentamos usar a classe "AlertGravar", que deve existir no CSS da aplicação
    '
    Private gWStyle As String = "AlertGravar"
    ''' <summary>
    ''' Template the warning control had when SetWarningControl ran; restores put it back, and
    ''' paints place it in front of gWStyle.
    ''' </summary>
    Private gWOriginalStyle As String = ""

    '
    ' Constrói uma lista de controles da janela. Válido apenas para windows burras e sem partiais
    ' Usar noutros contextos
    '
    Private gWatchedCtrls As List(Of Gizmox.WebGUI.Forms.Control)

    '
    ' Se definido a true, activa as proteções descorridas
    '
    Private gEnabled As Boolean
    ''' <summary>
    ''' When True, painting also sets the warning control's Enabled to True; restoring never
    ''' disables it again.
    ''' </summary>
    Private gEnableControlWhenPainted As Boolean

    '
    ' Lambda para executar código à mudança de estado
    '
    Private _IsInEditMode As Boolean
    ''' <summary>
    ''' Runs after each paint or restore that reaches the warning control, even when the template
    ''' was already in the target state.
    ''' </summary>
    Private _dirtyChangedExternalAction As Action

    ''' <summary>
    ''' Indica que controle(s) da janela está(ão) em alterações. Cada controle
    ''' tem um ponto de ativação inicial, consoante. Isto é gerido apenas por controles no modo Burro. Por ter 
    ''' referência aos controlles através de códigos na Jscript, abaixo. 
    ''' </summary>
    Public Sub SetWarningControl(ctrl As Gizmox.WebGUI.Forms.Control, Optional paintToOriginalColorOnClick As Boolean = True)
        gCtrl = ctrl
        ' Call this before anything is painted. The template captured here counts as the original,
        ' so capturing it while the warning class is applied would leave that class on after a
        ' restore.
        gWOriginalStyle = ctrl.CustomTemplate
        ' Clicking the warning control then clears the dirty mark.
        If paintToOriginalColorOnClick Then AddHandler ctrl.Click, AddressOf PaintWarningControlToOriginalColor
    End Sub

    ''' <summary>
    ''' Chamada para configurar o estilo a usar pelo warning. Se nao existir, funciona, mas sem estilo.
    ''' </summary>
    ''' <param name="style">Estilo a configurar</param>
    ''' <remarks>Tem que estar no CSS que é partilho da aplicação</remarks>
    Public Sub SetWarningCostumeTemplate(style As String)
        gWStyle = style
    End Sub

    ''' <summary>
    ''' Chamada para configurar o controle/se a cor quando alterados para indicar modificação. Apenas tem sentido ao debug da aplicação
    ''' </summary>
    ''' <remarks>Deve ser chamada após o SetWarningControl</remarks>
    Public Sub SetControlsToHandlerWhenDirty(ParamArray ctrl() As Gizmox.WebGUI.Forms.Control)
        ' Starts a new list, so earlier entries drop out of it; nothing here detaches handlers
        ' from them.
        gWatchedCtrls = New List(Of Gizmox.WebGUI.Forms.Control)
        AddControlsToHandlerWhenDirty(ctrl)
    End Sub

    ''' <summary>
    ''' Chamada para indicar controles os quais tomar atenção ao estado dirty
    ''' </summary>
    ''' <remarks>Deve ser chamada após o SetWarningControl</remarks>
    Public Sub AddControlsToHandlerWhenDirty(ParamArray ctrl() As Gizmox.WebGUI.Forms.Control)
        If gWatchedCtrls Is Nothing Then gWatchedCtrls = New List(Of Gizmox.WebGUI.Forms.Control)

        For Each c As Gizmox.WebGUI.Forms.Control In ctrl
            ' Null entries, and entries without a Controls collection, are skipped. A leaf control
            ' is passed on itself, while for a container only its descendants are passed on, not
            ' the container.
            If c Is Nothing OrElse c.Controls Is Nothing Then 'Pode criar buracos nos controles, se for um OrElse inloco
            ElseIf c.Controls.Count = 0 Then
                SearchHandlersToSetIfDirty(c)
            Else
                SearchHandlersToSetIfDirty(c.Controls)
            End If
        Next
    End Sub

    Public Sub RemoveControlToHandlerWhenDirty(control As Gizmox.WebGUI.Forms.Control)
        If gWatchedCtrls Is Nothing Then Return

        ' Handlers are detached before the entry leaves the list; with no list yet, nothing is
        ' done.
        Disable(control)
        gWatchedCtrls.Remove(control)
    End Sub

    Public Sub ClearControlsToHandlerWhenDirty()
        If gWatchedCtrls Is Nothing Then Return
        Disable()

        ' Beyond detaching, this disposes every child of each watched control, so their child
        ' controls are no longer usable afterwards.
        For Each ctrl In gWatchedCtrls
            ctrl.DisposeChildren()
        Next
        gWatchedCtrls = New List(Of Gizmox.WebGUI.Forms.Control)

    End Sub
    ''' <summary>
    ''' Chamada para configurar, se a pintura é activa por defeito. Requer chamada posterior (antes do beginUpdate Init) de SetWarningToEnableTo(True)
    ''' Um exemplo, é o todo das pastas I9FINAN, onde se pretede avisar sem interromper os utilizadores recorrentes
    ''' </summary>
    ''' <param name="enabledValue">Se o boneco é para ser pintado quando dirty</param>
    Public Sub SetWarningsToEnableTo(enabledValue As Boolean)
        ' Defaults to False; until it is set to True, changes update IsInEditMode but paint
        ' nothing.
        gEnabled = enabledValue
    End Sub

    ''' <summary>
    ''' Chamada para manualmente configurar o estilo do controle de warning no Original, mesmo que está are suposto ter
    ''' Usado quando a pintura à gravar ja está à mostra, mas se pretede re-harmonizar o estilo
    ''' </summary>
    Public Sub SetOriginalWarningControlTemplate()
          ' Also sets IsInEditMode to False and runs the external action.
          PaintWarningControlToOriginalColor(Nothing, Nothing)
    End Sub

    '
    ' Paint warning control
    '
    Private Sub PaintWarningControl(sender As Object, e As EventArgs)
        ' Set before the guard so edit mode is tracked even when painting is disabled or no
        ' warning control is set.
        _IsInEditMode = True
        If gCtrl Is Nothing OrElse gEnabled = False Then Return

        ' For example, an original of "btn" gives "btn AlertGravar", while an empty original gives
        ' " AlertGravar" with a leading space.
        Dim newTemplate As String = String.Join(" ", gWOriginalStyle, gWStyle)

        ' Comparing first avoids forcing a restyle on every change event once the control is
        ' already painted.
        If gCtrl.CustomTemplate <> newTemplate Then
            gCtrl.CustomTemplate = newTemplate
            MilaLia.Core.Web.Style.Styler.ForceApply(gCtrl)
        End If
        If _dirtyChangedExternalAction IsNot Nothing Then _dirtyChangedExternalAction.Invoke()
        If gEnableControlWhenPainted = True Then gCtrl.Enabled = True
    End Sub

    '
    ' Paint warning control to original color
    '
    Private Sub PaintWarningControlToOriginalColor(sender As Object, e As EventArgs)
        _IsInEditMode = False
        If gCtrl Is Nothing Then Return

        ' Restores and forces the style unconditionally, even when the template is already the
        ' original.
        gCtrl.CustomTemplate = gWOriginalStyle
        MilaLia.Core.Web.Style.Styler.ForceApply(gCtrl)
        If _dirtyChangedExternalAction IsNot Nothing Then _dirtyChangedExternalAction.Invoke()

    End Sub

    Public Property IsInEditMode As Boolean
        Get
            Return _IsInEditMode
        End Get
        Set(value As Boolean)
            ' The setter uses the same paint and restore paths, so setting True while warnings are
            ' disabled only records the state.
            If value Then
                PaintWarningControl(Nothing, Nothing)
            Else
                PaintWarningControlToOriginalColor(Nothing, Nothing)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Define uma acção externa a executar, caso exista código necessário, para além de
    ''' alterar a coloração da componente. Por exemplo, caso precise no modo novo registo
    ''' enabled de controles específicos, etc
    ''' </summary>
    ''' <param name="action">Acção Lambda a executar</param>
    Public Sub SetExternalActionToDirtyChanged(action As Action)
        _dirtyChangedExternalAction = action
    End Sub

    Public Sub EnableButtonWhenPainted(enableIt As Boolean)
        gEnableControlWhenPainted = enableIt
    End Sub

    Private _dataGridColumnExclusions As Generic.Dictionary(Of String, List(Of Integer))
    ''' <summary>
    ''' Key - Data Grid Name
    ''' Value - Array of column indexes (-1)
    ''' </summary>
    Public Sub SetDataGridColumnExclusions(dg As Gizmox.WebGUI.Forms.DataGridView, colIndexes As Integer())
        ' Created on first use. Entries are keyed by grid Name, so a second call for the same name
        ' replaces its list, and grids sharing a name share their exclusions.
        If _dataGridColumnExclusions Is Nothing Then _
        _dataGridColumnExclusions = New Generic.Dictionary(Of String, List(Of Integer))
        _dataGridColumnExclusions(dg.Name) = colIndexes.ToList()
    End Sub

    Private Sub SearchHandlersToSetIfDirty(ctrl As Gizmox.WebGUI.Forms.Control.ControlCollection)

        ' Works depth-first: each control is handed to the single-control overload, then its own
        ' children are walked, so descendants at every depth are reached.
        For Each ctt As Gizmox.WebGUI.Forms.Control In ctrl
            SearchHandlersToSetIfDirty(ctt)
            If ctt.HasChildren Then SearchHandlersToSetIfDirty(ctt.Controls)
        Next
    End Sub

    Private Sub DataGridEndEdit(sender As Object, e As DataGridViewCellEventArgs)
        Dim dg As DataGridView = CType(sender, DataGridView)

        ' For example, with exclusions {"dgUsers": [0, 3]}, ending an edit in column 3 of dgUsers
        ' paints nothing. Column 2, or any column of an unlisted grid, paints the warning.
        If _dataGridColumnExclusions IsNot Nothing AndAlso _dataGridColumnExclusions.ContainsKey(dg.Name) Then
            If _dataGridColumnExclusions(dg.Name) IsNot Nothing AndAlso _dataGridColumnExclusions(dg.Name).Contains(e.ColumnIndex) Then Exit Sub
        End If

        PaintWarningControl(sender, e)
    End Sub

    Private Sub Disable()
        ' Without a list there is nothing to detach.
        If gWatchedCtrls Is Nothing Then Return

        For Each ctrl As Gizmox.WebGUI.Forms.Control In gWatchedCtrls
            Disable(ctrl)
        Next
    End Sub

    Private Sub Enable()
        ' Uses the same leaf-versus-container rule as AddControlsToHandlerWhenDirty, applied to
        ' the current list.
        For Each ctrl As Gizmox.WebGUI.Forms.Control In gWatchedCtrls
            If ctrl.Controls.Count = 0 Then
                SearchHandlersToSetIfDirty(ctrl)
            Else
                SearchHandlersToSetIfDirty(ctrl.Controls)
            End If
        Next
    End Sub

    Private Sub CleanWarningControl()
        If gCtrl Is Nothing Then Return

        ' Removing a handler that was never added has no effect, so this also works when
        ' SetWarningControl ran with paintToOriginalColorOnClick False.
        RemoveHandler gCtrl.Click, AddressOf PaintWarningControlToOriginalColor
        gCtrl = Nothing
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Para detectar chamadas redundantes

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            ' Managed cleanup runs once, and only through Dispose(). Handlers are detached while
            ' the list still exists, before it is set to Nothing.
            If disposing Then
                Disable()
                CleanWarningControl()
                gWatchedCtrls = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Este código foi adicionado por Visual Basic para implementar corretamente o padrão descartável.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Não altere este código. Coloque o código de limpeza em Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
