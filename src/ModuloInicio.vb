Module ModuloInicio

    ''' <summary>
    ''' No argument opens FormEnvioSAP. "campo idEtiquetas [idEtiquetasMov]" opens FrmEtiquetasMov as a
    ''' dialog and returns its DialogResult as the exit code (1 OK, 2 Cancel).
    ''' "vendas" opens ReportVendas_DataExp.
    ''' </summary>
    Function Main(args As String()) As Integer
        Application.EnableVisualStyles()
        If args.Length > 1 AndAlso args(0) = "campo" Then
            Dim frm As New FrmEtiquetasMov With {.vIdEtiqueta = CLng(args(1))}
            If args.Length > 2 Then frm.vIdEtiquetaMov = CLng(args(2))
            Return frm.ShowDialog()
        End If
        If args.Length > 0 AndAlso args(0) = "vendas" Then
            Application.Run(New ReportVendas_DataExp)
        Else
            Application.Run(New FormEnvioSAP)
        End If
        Return 0
    End Function

End Module
