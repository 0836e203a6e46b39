<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAlterarPassword
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.alterarControl = New AlterarPassword()
        Me.SuspendLayout()
        '
        'alterarControl
        '
        Me.alterarControl.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.[On]
        Me.alterarControl.BackColor = System.Drawing.Color.Transparent
        Me.alterarControl.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.alterarControl.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.alterarControl.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.alterarControl.CustomTemplate = "PopUpMove"
        Me.alterarControl.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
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
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "DEFINIR PASSWORD"
        Me.ResumeLayout(False)

    End Sub

End Class
