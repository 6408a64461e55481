Public Class FrmEtiquetasMovTests

    Private Const Etiqueta As Integer = 101

    Public Sub New()
        Executar("delete from etiquetasmov where idEtiquetas = " & Etiqueta)
    End Sub

    Private Function Abrir(Optional idMov As Long = 0) As NorviNo.FrmEtiquetasMov
        Dim frm As New NorviNo.FrmEtiquetasMov With {.vIdEtiqueta = Etiqueta, .vIdEtiquetaMov = idMov}
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub NovoCampoGravaALinhaEFechaComOK()
        Dim frm = Abrir()
        frm.TxtCampo.Text = "Lote"
        frm.TxtCampoZPL.Text = "FN1"
        frm.CbOrigem.SelectedValue = "producao"
        frm.CbOrigemInterna.SelectedValue = "oplote"
        Using msg As New Mensagens
            frm.Button3.PerformClick()
            Assert.Empty(msg.Textos)
        End Using
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal({"Lote|FN1|producao|oplote"}, Consultar("select concat_ws('|', Campo, CampoZPL, Origem, CampoInterno) v from etiquetasmov where idEtiquetas = " & Etiqueta))
    End Sub

End Class
