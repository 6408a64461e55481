''' <summary>
''' Changing any one filter, either the text of a text box or a combo's item, must disable Button4
''' and Button5. Each combo gets two items first, so that index 1 is a real selection.
''' </summary>
Public Class ReportVendas_DataExpTests

    <Theory>
    <InlineData("TxtRGPallet")>
    <InlineData("TxtOE")>
    <InlineData("CbAgrupa")>
    <InlineData("CbProduto")>
    Public Sub MudarUmFiltroDesligaOsBotoes(controle As String)
        Dim frm As New NorviNo.ReportVendas_DataExp
        frm.Show()
        Dim filtro = frm.Controls(controle)
        If TypeOf filtro Is ComboBox Then
            CType(filtro, ComboBox).Items.AddRange({"A", "B"})
            CType(filtro, ComboBox).SelectedIndex = 1
        Else
            filtro.Text = "123"
        End If
        Assert.False(frm.Button4.Enabled)
        Assert.False(frm.Button5.Enabled)
        frm.Close()
    End Sub

End Class
