<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PasswordConfig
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgRegras = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.upMaxDias = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.lblAviso = New Gizmox.WebGUI.Forms.Label()
        CType(Me.dgRegras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.upMaxDias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgRegras
        '
        Me.dgRegras.AllowDrag = False
        Me.dgRegras.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRegras.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colDescricao, Me.colValor})
        Me.dgRegras.CustomTemplate = "TemporarioNovoStyle"
        Me.dgRegras.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.dgRegras.Location = New System.Drawing.Point(3, 17)
        Me.dgRegras.Name = "dgRegras"
        Me.dgRegras.RowHeadersVisible = False
        Me.dgRegras.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgRegras.Size = New System.Drawing.Size(437, 146)
        Me.dgRegras.TabIndex = 0
        '
        'colDescricao
        '
        Me.colDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescricao.DefaultCellStyle = DataGridViewCellStyle1
        Me.colDescricao.HeaderText = "Regra"
        Me.colDescricao.Name = "colDescricao"
        Me.colDescricao.ReadOnly = True
        Me.colDescricao.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        '
        'colValor
        '
        Me.colValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.colValor.DefaultCellStyle = DataGridViewCellStyle2
        Me.colValor.HeaderText = "Número"
        Me.colValor.Name = "colValor"
        Me.colValor.Width = 70
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGravar.CustomTemplate = "BtGravarGrandeInativo"
        Me.btnGravar.Location = New System.Drawing.Point(379, 257)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(73, 31)
        Me.btnGravar.TabIndex = 1
        Me.btnGravar.Text = "Guardar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgRegras)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(443, 166)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Validação de passwords"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.upMaxDias)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Location = New System.Drawing.Point(9, 192)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(443, 57)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Configurações"
        '
        'upMaxDias
        '
        Me.upMaxDias.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableValidation
        Me.upMaxDias.CurrentValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.upMaxDias.HideButtons = True
        Me.upMaxDias.Location = New System.Drawing.Point(286, 18)
        Me.upMaxDias.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.upMaxDias.Name = "upMaxDias"
        Me.upMaxDias.Size = New System.Drawing.Size(56, 21)
        Me.upMaxDias.TabIndex = 2
        Me.upMaxDias.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Location = New System.Drawing.Point(3, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Validade, em dias, das passwords (forçando alteração):"
        '
        'lblAviso
        '
        Me.lblAviso.CustomTemplate = "LblAvisoDarkRed"
        Me.lblAviso.Location = New System.Drawing.Point(9, 257)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(348, 31)
        Me.lblAviso.TabIndex = 4
        Me.lblAviso.Text = "As regras definidas não cumprem os requisitos mínimos de segurança."
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAviso.Visible = False
        '
        'PasswordConfig
        '
        Me.Controls.Add(Me.lblAviso)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGravar)
        Me.CustomTemplate = "PopupMove"
        Me.Size = New System.Drawing.Size(464, 297)
        Me.Text = "Configuração de passwords"
        CType(Me.dgRegras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.upMaxDias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgRegras As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents upMaxDias As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents lblAviso As Gizmox.WebGUI.Forms.Label
End Class
