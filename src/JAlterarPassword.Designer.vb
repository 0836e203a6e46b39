<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JAlterarPassword
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.alterarControl = New galnevex.Utilizadores.UI.AlterarPassword()
        Me.SuspendLayout()
        '
        'alterarControl
        '
        Me.alterarControl.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableValidation
        Me.alterarControl.BackColor = System.Drawing.Color.Transparent
        Me.alterarControl.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.alterarControl.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.alterarControl.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.alterarControl.CustomTemplate = "PopUpMove"
        Me.alterarControl.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.alterarControl.Location = New System.Drawing.Point(0, 30)
        Me.alterarControl.Name = "alterarControl"
        Me.alterarControl.Size = New System.Drawing.Size(506, 131)
        Me.alterarControl.TabIndex = 10
        Me.alterarControl.Text = "EDITAR UTILIZADOR"
        '
        'JAlterarPassword
        '
        Me.Controls.Add(Me.alterarControl)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(506, 198)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterParent
        Me.Text = "DEFINIR PASSWORD"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents alterarControl As AlterarPassword
End Class
