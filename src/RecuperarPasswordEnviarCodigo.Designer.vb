<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecuperarPasswordEnviarCodigo
    Inherits Gizmox.WebGUI.Forms.UserControl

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
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.txtLogin = New Gizmox.WebGUI.Forms.TextBox
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.btnEnviarCodigo = New Gizmox.WebGUI.Forms.Button
        Me.pnlEnviarCodigo = New Gizmox.WebGUI.Forms.Panel
        Me.Label3 = New Gizmox.WebGUI.Forms.Label
        Me.btnValidarCodigo = New Gizmox.WebGUI.Forms.Button
        Me.pnlValidarCodigo = New Gizmox.WebGUI.Forms.Panel
        Me.MaskedTextBox1 = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.LinkLabel1 = New Gizmox.WebGUI.Forms.LinkLabel
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.pnlErro = New Gizmox.WebGUI.Forms.Panel
        Me.lblErro = New Gizmox.WebGUI.Forms.Label
        Me.pnlEnviarCodigo.SuspendLayout()
        Me.pnlValidarCodigo.SuspendLayout()
        Me.pnlErro.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(325, 50)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Para recuperar a sua password introduza o seu nome de utilizador e será enviado u" & _
            "m código de verificação para a conta de email associada à credencial Inovar."
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(30, 77)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(262, 29)
        Me.txtLogin.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nome de utilizador"
        '
        'btnEnviarCodigo
        '
        Me.btnEnviarCodigo.Location = New System.Drawing.Point(30, 125)
        Me.btnEnviarCodigo.Name = "btnEnviarCodigo"
        Me.btnEnviarCodigo.Size = New System.Drawing.Size(262, 25)
        Me.btnEnviarCodigo.TabIndex = 3
        Me.btnEnviarCodigo.Text = "Enviar código de verificação"
        '
        'pnlEnviarCodigo
        '
        Me.pnlEnviarCodigo.Controls.Add(Me.Label1)
        Me.pnlEnviarCodigo.Controls.Add(Me.Label2)
        Me.pnlEnviarCodigo.Controls.Add(Me.btnEnviarCodigo)
        Me.pnlEnviarCodigo.Controls.Add(Me.txtLogin)
        Me.pnlEnviarCodigo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlEnviarCodigo.Location = New System.Drawing.Point(0, 0)
        Me.pnlEnviarCodigo.Name = "pnlEnviarCodigo"
        Me.pnlEnviarCodigo.Size = New System.Drawing.Size(404, 170)
        Me.pnlEnviarCodigo.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Código de verificação"
        '
        'btnValidarCodigo
        '
        Me.btnValidarCodigo.Location = New System.Drawing.Point(196, 112)
        Me.btnValidarCodigo.Name = "btnValidarCodigo"
        Me.btnValidarCodigo.Size = New System.Drawing.Size(93, 25)
        Me.btnValidarCodigo.TabIndex = 3
        Me.btnValidarCodigo.Text = "Validar"
        '
        'pnlValidarCodigo
        '
        Me.pnlValidarCodigo.Controls.Add(Me.Label4)
        Me.pnlValidarCodigo.Controls.Add(Me.LinkLabel1)
        Me.pnlValidarCodigo.Controls.Add(Me.MaskedTextBox1)
        Me.pnlValidarCodigo.Controls.Add(Me.Label3)
        Me.pnlValidarCodigo.Controls.Add(Me.btnValidarCodigo)
        Me.pnlValidarCodigo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlValidarCodigo.Location = New System.Drawing.Point(0, 170)
        Me.pnlValidarCodigo.Name = "pnlValidarCodigo"
        Me.pnlValidarCodigo.Size = New System.Drawing.Size(404, 193)
        Me.pnlValidarCodigo.TabIndex = 4
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.CustomStyle = "Masked"
        Me.MaskedTextBox1.Location = New System.Drawing.Point(27, 112)
        Me.MaskedTextBox1.Mask = "0 0 0 0 0 0 0 0"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(166, 25)
        Me.MaskedTextBox1.TabIndex = 4
        Me.MaskedTextBox1.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'LinkLabel1
        '
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(22, 159)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(171, 23)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Reenviar código de verificação"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(325, 74)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Introduza o código que recebeu na sua conta de email."
        '
        'pnlErro
        '
        Me.pnlErro.Controls.Add(Me.lblErro)
        Me.pnlErro.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.pnlErro.Location = New System.Drawing.Point(0, 363)
        Me.pnlErro.Name = "pnlErro"
        Me.pnlErro.Size = New System.Drawing.Size(404, 146)
        Me.pnlErro.TabIndex = 5
        '
        'lblErro
        '
        Me.lblErro.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblErro.Location = New System.Drawing.Point(0, 0)
        Me.lblErro.Name = "lblErro"
        Me.lblErro.Size = New System.Drawing.Size(404, 146)
        Me.lblErro.TabIndex = 0
        Me.lblErro.Text = "..."
        '
        'RecuperarPasswordEnviarCodigo
        '
        Me.Controls.Add(Me.pnlErro)
        Me.Controls.Add(Me.pnlValidarCodigo)
        Me.Controls.Add(Me.pnlEnviarCodigo)
        Me.Size = New System.Drawing.Size(404, 523)
        Me.pnlEnviarCodigo.ResumeLayout(False)
        Me.pnlValidarCodigo.ResumeLayout(False)
        Me.pnlErro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtLogin As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnEnviarCodigo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlEnviarCodigo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnValidarCodigo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlValidarCodigo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents MaskedTextBox1 As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents LinkLabel1 As Gizmox.WebGUI.Forms.LinkLabel
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlErro As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblErro As Gizmox.WebGUI.Forms.Label

End Class
