<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportVendas_DataExp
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
        Me.CbAgrupa = New System.Windows.Forms.ComboBox()
        Me.CbProduto = New System.Windows.Forms.ComboBox()
        Me.TxtRGPallet = New System.Windows.Forms.TextBox()
        Me.TxtOE = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CbAgrupa
        '
        Me.CbAgrupa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbAgrupa.FormattingEnabled = True
        Me.CbAgrupa.Location = New System.Drawing.Point(12, 12)
        Me.CbAgrupa.Name = "CbAgrupa"
        Me.CbAgrupa.Size = New System.Drawing.Size(200, 21)
        Me.CbAgrupa.TabIndex = 0
        '
        'CbProduto
        '
        Me.CbProduto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbProduto.FormattingEnabled = True
        Me.CbProduto.Location = New System.Drawing.Point(218, 12)
        Me.CbProduto.Name = "CbProduto"
        Me.CbProduto.Size = New System.Drawing.Size(200, 21)
        Me.CbProduto.TabIndex = 1
        '
        'TxtRGPallet
        '
        Me.TxtRGPallet.Location = New System.Drawing.Point(12, 39)
        Me.TxtRGPallet.Name = "TxtRGPallet"
        Me.TxtRGPallet.Size = New System.Drawing.Size(200, 20)
        Me.TxtRGPallet.TabIndex = 2
        '
        'TxtOE
        '
        Me.TxtOE.Location = New System.Drawing.Point(218, 39)
        Me.TxtOE.Name = "TxtOE"
        Me.TxtOE.Size = New System.Drawing.Size(200, 20)
        Me.TxtOE.TabIndex = 3
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 65)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 30)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(118, 65)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(100, 30)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ReportVendas_DataExp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 107)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TxtOE)
        Me.Controls.Add(Me.TxtRGPallet)
        Me.Controls.Add(Me.CbProduto)
        Me.Controls.Add(Me.CbAgrupa)
        Me.Name = "ReportVendas_DataExp"
        Me.Text = "ReportVendas_DataExp"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CbAgrupa As System.Windows.Forms.ComboBox
    Friend WithEvents CbProduto As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRGPallet As System.Windows.Forms.TextBox
    Friend WithEvents TxtOE As System.Windows.Forms.TextBox
End Class
