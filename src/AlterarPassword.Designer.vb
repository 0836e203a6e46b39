<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlterarPassword
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.pnlBottom = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlMain = New Gizmox.WebGUI.Forms.Panel()
        Me.alterarControl = New galnevex.Utilizadores.UI.AlterarPasswordControl()
        Me.pnlInfo = New Gizmox.WebGUI.Forms.Panel()
        Me.lblInfo = New Gizmox.WebGUI.Forms.Label()
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtSoTexto"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(383, 8)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(117, 25)
        Me.btGravar.TabIndex = 8
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Gravar")
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btGravar)
        Me.pnlBottom.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 161)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(506, 37)
        Me.pnlBottom.TabIndex = 9
        Me.pnlBottom.Visible = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.alterarControl)
        Me.pnlMain.Controls.Add(Me.pnlInfo)
        Me.pnlMain.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(506, 161)
        Me.pnlMain.TabIndex = 10
        '
        'alterarControl
        '
        Me.alterarControl.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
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
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.lblInfo)
        Me.pnlInfo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(506, 30)
        Me.pnlInfo.TabIndex = 11
        '
        'lblInfo
        '
        Me.lblInfo.CustomTemplate = "LblAviso"
        Me.lblInfo.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(38, 13)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Label1"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AlterarPassword
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Size = New System.Drawing.Size(506, 198)
        Me.Text = "DEFINIR PASSWORD"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents pnlBottom As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlMain As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents alterarControl As galnevex.Utilizadores.UI.AlterarPasswordControl
    Friend WithEvents pnlInfo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblInfo As Gizmox.WebGUI.Forms.Label
End Class
