<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEnvioSAP
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado no Windows Form Designer.  
    'Não o modifique usando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEnvioSAP))
        Me.LabelImpressora = New System.Windows.Forms.Label()
        Me.LabelEtiquetas = New System.Windows.Forms.Label()
        Me.ButtonGerar = New System.Windows.Forms.Button()
        Me.DataGridViewEtiquetas = New System.Windows.Forms.DataGridView()
        Me.NomeEtiqueta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Enivar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewImpressora = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.txtPathITF = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DataGridViewEtiquetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewImpressora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelImpressora
        '
        Me.LabelImpressora.AutoSize = True
        Me.LabelImpressora.Location = New System.Drawing.Point(12, 186)
        Me.LabelImpressora.Name = "LabelImpressora"
        Me.LabelImpressora.Size = New System.Drawing.Size(137, 13)
        Me.LabelImpressora.TabIndex = 1
        Me.LabelImpressora.Text = "Impressora(s) Cadastrada(s)"
        '
        'LabelEtiquetas
        '
        Me.LabelEtiquetas.AutoSize = True
        Me.LabelEtiquetas.Location = New System.Drawing.Point(12, 8)
        Me.LabelEtiquetas.Name = "LabelEtiquetas"
        Me.LabelEtiquetas.Size = New System.Drawing.Size(125, 13)
        Me.LabelEtiquetas.TabIndex = 3
        Me.LabelEtiquetas.Text = "Etiqueta(s) Cadastrada(s)"
        '
        'ButtonGerar
        '
        Me.ButtonGerar.Location = New System.Drawing.Point(12, 362)
        Me.ButtonGerar.Name = "ButtonGerar"
        Me.ButtonGerar.Size = New System.Drawing.Size(173, 36)
        Me.ButtonGerar.TabIndex = 4
        Me.ButtonGerar.Text = "Gerar Arquivos SAP e Zebra"
        Me.ButtonGerar.UseVisualStyleBackColor = True
        '
        'DataGridViewEtiquetas
        '
        Me.DataGridViewEtiquetas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewEtiquetas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewEtiquetas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NomeEtiqueta, Me.Enivar})
        Me.DataGridViewEtiquetas.Location = New System.Drawing.Point(12, 33)
        Me.DataGridViewEtiquetas.MultiSelect = False
        Me.DataGridViewEtiquetas.Name = "DataGridViewEtiquetas"
        Me.DataGridViewEtiquetas.Size = New System.Drawing.Size(562, 144)
        Me.DataGridViewEtiquetas.TabIndex = 5
        '
        'NomeEtiqueta
        '
        Me.NomeEtiqueta.HeaderText = "Nome Etiqueta"
        Me.NomeEtiqueta.Name = "NomeEtiqueta"
        Me.NomeEtiqueta.ReadOnly = True
        '
        'Enivar
        '
        Me.Enivar.HeaderText = "Enviar"
        Me.Enivar.Name = "Enivar"
        '
        'DataGridViewImpressora
        '
        Me.DataGridViewImpressora.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewImpressora.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewImpressora.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewCheckBoxColumn1})
        Me.DataGridViewImpressora.Location = New System.Drawing.Point(15, 212)
        Me.DataGridViewImpressora.MultiSelect = False
        Me.DataGridViewImpressora.Name = "DataGridViewImpressora"
        Me.DataGridViewImpressora.Size = New System.Drawing.Size(562, 144)
        Me.DataGridViewImpressora.TabIndex = 6
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Impressora"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Enviar"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'txtPathITF
        '
        Me.txtPathITF.Location = New System.Drawing.Point(191, 378)
        Me.txtPathITF.Name = "txtPathITF"
        Me.txtPathITF.Size = New System.Drawing.Size(383, 20)
        Me.txtPathITF.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(191, 362)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(327, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Digite o caminho para salvar o arquivo .itf (padrão: C:\Dalnovio\ITF)"
        '
        'FormEnvioSAP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(590, 411)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPathITF)
        Me.Controls.Add(Me.DataGridViewImpressora)
        Me.Controls.Add(Me.DataGridViewEtiquetas)
        Me.Controls.Add(Me.ButtonGerar)
        Me.Controls.Add(Me.LabelEtiquetas)
        Me.Controls.Add(Me.LabelImpressora)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(610, 454)
        Me.MinimumSize = New System.Drawing.Size(610, 454)
        Me.Name = "FormEnvioSAP"
        Me.Text = "Envio Dados Impressora / SAP"
        CType(Me.DataGridViewEtiquetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewImpressora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelImpressora As System.Windows.Forms.Label
    Friend WithEvents LabelEtiquetas As System.Windows.Forms.Label
    Friend WithEvents ButtonGerar As System.Windows.Forms.Button
    Friend WithEvents DataGridViewEtiquetas As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImpressora As System.Windows.Forms.DataGridView
    Friend WithEvents NomeEtiqueta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Enivar As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtPathITF As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
