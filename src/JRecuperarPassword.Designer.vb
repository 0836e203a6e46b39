<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRecuperarPassword
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JRecuperarPassword))
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.lblInfo = New Gizmox.WebGUI.Forms.Label()
        Me.pnlInfo = New Gizmox.WebGUI.Forms.Panel()
        Me.lblInfoValidar = New Gizmox.WebGUI.Forms.Label()
        Me.LinkLabel1 = New Gizmox.WebGUI.Forms.LinkLabel()
        Me.MaskedTextBox1 = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.btnValidarCodigo = New Gizmox.WebGUI.Forms.Button()
        Me.pnlValidarCodigo = New Gizmox.WebGUI.Forms.Panel()
        Me.lblInfoEnviarCodigo = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btnEnviarCodigo = New Gizmox.WebGUI.Forms.Button()
        Me.txtLogin = New Gizmox.WebGUI.Forms.TextBox()
        Me.pnlEnviarCodigo = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlInfo.SuspendLayout()
        Me.pnlValidarCodigo.SuspendLayout()
        Me.pnlEnviarCodigo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(405, 113)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "..."
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.lblInfo)
        Me.pnlInfo.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlInfo.Location = New System.Drawing.Point(0, 589)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(405, 113)
        Me.pnlInfo.TabIndex = 5
        '
        'lblInfoValidar
        '
        Me.lblInfoValidar.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.lblInfoValidar.Location = New System.Drawing.Point(22, 4)
        Me.lblInfoValidar.Name = "lblInfoValidar"
        Me.lblInfoValidar.Size = New System.Drawing.Size(362, 186)
        Me.lblInfoValidar.TabIndex = 0
        Me.lblInfoValidar.Text = resources.GetString("lblInfoValidar.Text")
        Me.lblInfoValidar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(69, 259)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(225, 23)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Reenviar código de verificação"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.CustomStyle = "Masked"
        Me.MaskedTextBox1.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.MaskedTextBox1.Location = New System.Drawing.Point(69, 218)
        Me.MaskedTextBox1.Mask = "0 0 0 0 0 0 0 0"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(150, 25)
        Me.MaskedTextBox1.TabIndex = 4
        Me.MaskedTextBox1.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.MaskedTextBox1.TextMaskFormat = Gizmox.WebGUI.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.Label3.Location = New System.Drawing.Point(72, 201)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Código de verificação"
        '
        'btnValidarCodigo
        '
        Me.btnValidarCodigo.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.btnValidarCodigo.Location = New System.Drawing.Point(246, 218)
        Me.btnValidarCodigo.Name = "btnValidarCodigo"
        Me.btnValidarCodigo.Size = New System.Drawing.Size(93, 25)
        Me.btnValidarCodigo.TabIndex = 3
        Me.btnValidarCodigo.Text = "Validar"
        '
        'pnlValidarCodigo
        '
        Me.pnlValidarCodigo.Controls.Add(Me.lblInfoValidar)
        Me.pnlValidarCodigo.Controls.Add(Me.LinkLabel1)
        Me.pnlValidarCodigo.Controls.Add(Me.MaskedTextBox1)
        Me.pnlValidarCodigo.Controls.Add(Me.Label3)
        Me.pnlValidarCodigo.Controls.Add(Me.btnValidarCodigo)
        Me.pnlValidarCodigo.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlValidarCodigo.Location = New System.Drawing.Point(0, 294)
        Me.pnlValidarCodigo.Name = "pnlValidarCodigo"
        Me.pnlValidarCodigo.Size = New System.Drawing.Size(405, 295)
        Me.pnlValidarCodigo.TabIndex = 4
        '
        'lblInfoEnviarCodigo
        '
        Me.lblInfoEnviarCodigo.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.lblInfoEnviarCodigo.Location = New System.Drawing.Point(22, 25)
        Me.lblInfoEnviarCodigo.Name = "lblInfoEnviarCodigo"
        Me.lblInfoEnviarCodigo.Size = New System.Drawing.Size(362, 118)
        Me.lblInfoEnviarCodigo.TabIndex = 0
        Me.lblInfoEnviarCodigo.Text = resources.GetString("lblInfoEnviarCodigo.Text")
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.Label2.Location = New System.Drawing.Point(64, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(262, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Login"
        '
        'btnEnviarCodigo
        '
        Me.btnEnviarCodigo.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.btnEnviarCodigo.Location = New System.Drawing.Point(64, 241)
        Me.btnEnviarCodigo.Name = "btnEnviarCodigo"
        Me.btnEnviarCodigo.Size = New System.Drawing.Size(262, 25)
        Me.btnEnviarCodigo.TabIndex = 3
        Me.btnEnviarCodigo.Text = "Enviar código"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(64, 193)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(262, 29)
        Me.txtLogin.TabIndex = 1
        '
        'pnlEnviarCodigo
        '
        Me.pnlEnviarCodigo.Controls.Add(Me.lblInfoEnviarCodigo)
        Me.pnlEnviarCodigo.Controls.Add(Me.Label2)
        Me.pnlEnviarCodigo.Controls.Add(Me.btnEnviarCodigo)
        Me.pnlEnviarCodigo.Controls.Add(Me.txtLogin)
        Me.pnlEnviarCodigo.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlEnviarCodigo.Location = New System.Drawing.Point(0, 0)
        Me.pnlEnviarCodigo.Name = "pnlEnviarCodigo"
        Me.pnlEnviarCodigo.Size = New System.Drawing.Size(405, 294)
        Me.pnlEnviarCodigo.TabIndex = 4
        '
        'JRecuperarPassword
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.pnlValidarCodigo)
        Me.Controls.Add(Me.pnlEnviarCodigo)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(405, 300)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "RECUPERAÇÃO DE PASSWORD"
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlValidarCodigo.ResumeLayout(False)
        Me.pnlEnviarCodigo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents lblInfo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlInfo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblInfoValidar As Gizmox.WebGUI.Forms.Label
    Friend WithEvents LinkLabel1 As Gizmox.WebGUI.Forms.LinkLabel
    Friend WithEvents MaskedTextBox1 As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnValidarCodigo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlValidarCodigo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblInfoEnviarCodigo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnEnviarCodigo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtLogin As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlEnviarCodigo As Gizmox.WebGUI.Forms.Panel
End Class
