' The other part of WarningOnDirty: attaching and detaching the change handlers of one control.

Partial Public Class WarningOnDirty

    ''' <summary>
    ''' Keeps the control in gWatchedCtrls and paints the warning when its value changes: the text
    ''' of a TextBox or MaskedTextBox, the value of a NumericUpDown, or an ended edit of a
    ''' DataGridView, which goes through DataGridEndEdit so the column exclusions apply. Other
    ''' controls are not watched.
    ''' </summary>
    Private Sub SearchHandlersToSetIfDirty(ctrl As Gizmox.WebGUI.Forms.Control)
        If TypeOf ctrl Is Gizmox.WebGUI.Forms.TextBox OrElse TypeOf ctrl Is Gizmox.WebGUI.Forms.MaskedTextBox Then
            AddHandler ctrl.TextChanged, AddressOf PaintWarningControl
        ElseIf TypeOf ctrl Is Gizmox.WebGUI.Forms.NumericUpDown Then
            AddHandler CType(ctrl, Gizmox.WebGUI.Forms.NumericUpDown).ValueChanged, AddressOf PaintWarningControl
        ElseIf TypeOf ctrl Is Gizmox.WebGUI.Forms.DataGridView Then
            AddHandler CType(ctrl, Gizmox.WebGUI.Forms.DataGridView).CellEndEdit, AddressOf DataGridEndEdit
        Else
            Return
        End If
        If Not gWatchedCtrls.Contains(ctrl) Then gWatchedCtrls.Add(ctrl)
    End Sub

    ''' <summary>
    ''' Detaches what SearchHandlersToSetIfDirty attached; the control stays in the list.
    ''' </summary>
    Private Sub Disable(ctrl As Gizmox.WebGUI.Forms.Control)
        If TypeOf ctrl Is Gizmox.WebGUI.Forms.TextBox OrElse TypeOf ctrl Is Gizmox.WebGUI.Forms.MaskedTextBox Then
            RemoveHandler ctrl.TextChanged, AddressOf PaintWarningControl
        ElseIf TypeOf ctrl Is Gizmox.WebGUI.Forms.NumericUpDown Then
            RemoveHandler CType(ctrl, Gizmox.WebGUI.Forms.NumericUpDown).ValueChanged, AddressOf PaintWarningControl
        ElseIf TypeOf ctrl Is Gizmox.WebGUI.Forms.DataGridView Then
            RemoveHandler CType(ctrl, Gizmox.WebGUI.Forms.DataGridView).CellEndEdit, AddressOf DataGridEndEdit
        End If
    End Sub
End Class
