''' <summary>
''' Tests of FrmEtiquetasMov, the form that edits one etiquetasmov field row of label 101. Each test
''' seeds etiquetasmov, dadosadd and produtos, then opens the form for a new row (id 0) or an
''' existing one. It sets the controls and confirms through Concluir. Last it checks the messages
''' shown, the DialogResult and the stored columns that Linhas reads back.
''' </summary>
Public Class FrmEtiquetasMovTests

    ''' <summary>
    ''' Kept at 100 or above so the FormEnvioSAPTests cleanup, which deletes idEtiquetas &lt; 100,
    ''' never touches these rows.
    ''' </summary>
    Private Const Etiqueta As Integer = 101

    Public Sub New()
        Executar("delete from etiquetasmov where idEtiquetas = " & Etiqueta)
        Executar("delete from dadosadd")
        Executar("delete from produtos")
    End Sub

    ''' <summary>
    ''' With idMov 0 the form starts a new field; a real id loads that row and shows BtExcluir.
    ''' </summary>
    Private Function Abrir(Optional idMov As Long = 0) As NorviNo.FrmEtiquetasMov
        Dim frm As New NorviNo.FrmEtiquetasMov With {.vIdEtiqueta = Etiqueta, .vIdEtiquetaMov = idMov}
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Button3 confirms. An empty result means no message box appeared during the save.
    ''' </summary>
    Private Function Concluir(frm As NorviNo.FrmEtiquetasMov) As List(Of String)
        Using msg As New Mensagens
            frm.Button3.PerformClick()
            Return msg.Textos
        End Using
    End Function

    Private Function Linhas() As List(Of String)
        ' MySQL's concat_ws skips NULLs but keeps empty strings, and the rows are in insertion
        ' order. So "Lote||0||FN1|producao|oplote||0" reads as Campo Lote, an empty Descrizione,
        ' CampoTipo 0, an empty Formato, FN1, producao, oplote, an empty Expressao and idDadosAdd
        ' 0.
        Return Consultar("select concat_ws('|', Campo, Descrizione, CampoTipo, Formato, CampoZPL, Origem, CampoInterno, Expressao, idDadosAdd) v from etiquetasmov where idEtiquetas = " & Etiqueta & " order by idEtiquetasMov")
    End Function

    Private Function UltimoCampo() As String
        ' The highest id in the whole table, which is the row inserted just before.
        Return Consultar("select max(idEtiquetasMov) v from etiquetasmov").Single()
    End Function

    Private Function Valores(combo As ComboBox) As String()
        Return combo.Items.Cast(Of NorviNo.CaricaCombo).Select(Function(c) c.Valor).ToArray()
    End Function

    <Fact>
    Public Sub NovoCampoGravaALinhaEFechaComOK()
        Dim frm = Abrir()
        frm.TxtCampo.Text = "Lote"
        frm.TxtCampoZPL.Text = "FN1"
        frm.CbOrigem.SelectedValue = "producao"
        frm.CbOrigemInterna.SelectedValue = "oplote"
        Assert.Empty(Concluir(frm))
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        ' With no type chosen and no dadosadd entry, CampoTipo and idDadosAdd are both stored as
        ' 0.
        Assert.Equal({"Lote||0||FN1|producao|oplote||0"}, Linhas())
    End Sub

    <Fact>
    Public Sub NovoCampoFiltradoPorProdutoGravaNomeCampoEIdDadosAdd()
        Executar("insert into produtos (idProduto, Descricao3) values (7, 'Queijo'), (8, 'Leite')")
        ' Row 22 has no product, so it belongs to every product. Row 23 belongs only to product 8.
        Executar("insert into dadosadd (idDadosAdd, Tabella, NomeCampo, Descricao, idProduto) values " &
                 "(21, 'Produtos', 'lote', 'Lote', 7), (22, 'Produtos', 'safra', 'Safra', NULL), (23, 'Produtos', 'cor', 'Cor', 8)")
        Dim frm = Abrir()
        frm.TxtCampo.Text = "LoteProduto"
        frm.TxtCampoZPL.Text = "FN3"
        frm.CbOrigem.SelectedValue = "produtos"
        Assert.True(frm.CbSelProduto.Visible)
        ' The first entry, 0, stands before the products. Products show as "id - Descricao3".
        Assert.Equal({"0", "7", "8"}, Valores(frm.CbSelProduto))
        Assert.Equal("7 - Queijo", frm.CbSelProduto.Items(1).ToString())
        ' Skip(22) passes over the fixed internal fields. Without a product filter, the dadosadd
        ' names come last as bare NomeCampo values.
        Assert.Equal({"lote", "safra", "cor"}, Valores(frm.CbOrigemInterna).Skip(22).ToArray())

        frm.CbSelProduto.SelectedValue = "7"
        ' Once product 7 is picked, cor (product 8) drops out, and each value becomes
        ' "NomeCampo|idDadosAdd".
        Assert.Equal({"lote|21", "safra|22"}, Valores(frm.CbOrigemInterna).Skip(22).ToArray())
        frm.CbOrigemInterna.SelectedValue = "lote|21"
        ' Button1 copies the chosen internal value into TxtExpressao.
        frm.Button1.PerformClick()
        Assert.Equal("lote|21", frm.TxtExpressao.Text)
        Assert.Empty(Concluir(frm))
        ' Worked row: CampoInterno keeps "lote", the part before "|"; Expressao keeps "lote|21",
        ' which adds one more pipe to the line; idDadosAdd is 21.
        Assert.Equal({"LoteProduto||0||FN3|produtos|lote|lote|21|21"}, Linhas())
    End Sub

    <Fact>
    Public Sub NovoCampoValorFixoGravaOTextoComoString()
        Dim frm = Abrir()
        frm.TxtCampo.Text = "Fixo"
        frm.TxtCampoZPL.Text = "FN4"
        frm.CbOrigem.SelectedValue = "ValorFixo"
        Assert.True(frm.rtbDadosFixos.Visible)
        ' Choosing ValorFixo shows the text box and sets the type to String by default.
        Assert.Equal("String", frm.CbTipoDados.SelectedValue)
        frm.rtbDadosFixos.Text = "Brasil"
        Assert.Empty(Concluir(frm))
        ' The fixed text is stored in CampoInterno.
        Assert.Equal({"Fixo||String||FN4|ValorFixo|Brasil||0"}, Linhas())
    End Sub

    <Fact>
    Public Sub ListasEAjudasDoCampoInterno()
        Executar("insert into dadosadd (Tabella, NomeCampo, Descricao) values ('producao', 'turma', 'Turma')")
        Dim frm = Abrir()
        frm.CbOrigem.SelectedValue = "producao"
        ' For producao, dadosadd names sit between digitoEan13 and serialsscc rather than at the
        ' end.
        Assert.Equal({"digitoEan13", "turma", "serialsscc"}, Valores(frm.CbOrigemInterna).Skip(14).ToArray())
        frm.CbOrigemInterna.SelectedValue = "digitoEan13"
        Assert.Equal("Calcula o dígito verificador do código de barras.", frm.lblFormatacaoHelp.Text)
        Assert.Equal("digitoEan13", frm.LblCPInterno.Text)

        frm.CbOrigem.SelectedValue = "balanca"
        frm.CbOrigemInterna.SelectedValue = "pesoformatado"
        Assert.StartsWith("Digite x + quantidade de algarismos", frm.lblFormatacaoHelp.Text)
        frm.CbOrigem.SelectedValue = "produtos"
        frm.CbOrigemInterna.SelectedValue = "validade"
        Assert.StartsWith("Digite 'd' para dígito de dia", frm.lblFormatacaoHelp.Text)
        frm.CbOrigemInterna.SelectedValue = "codigo"
        ' The codigo field has no help text, so choosing it clears the text left by validade.
        Assert.Equal("", frm.lblFormatacaoHelp.Text)

        frm.CbOrigem.SelectedValue = "contadorimpressao"
        Assert.StartsWith("Em 'Formatação de Dados'", frm.lblFormatHelpContador.Text)
        ' contadorimpressao leaves only the 0 entry and hides the product combo.
        Assert.Equal({"0"}, Valores(frm.CbOrigemInterna))
        Assert.False(frm.CbSelProduto.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub CampoExistenteCarregaEAtualiza()
        Executar("insert into etiquetasmov (idEtiquetas, Campo, Descrizione, CampoTipo, Formato, CampoZPL, Origem, CampoInterno, Expressao) values " &
                 "(" & Etiqueta & ", 'Peso', 'Peso liquido', 'Double', 'x4;N2', 'FN5', 'balanca', 'pesoformatado', 'pesoformatado*2')")
        Dim id = UltimoCampo()
        Dim frm = Abrir(id)
        Assert.True(frm.BtExcluir.Visible)
        Assert.Equal({"Peso", "Peso liquido", "FN5", "x4;N2", "pesoformatado*2", "balanca", "pesoformatado", "Double"},
                     {frm.TxtCampo.Text, frm.TxtDescricao.Text, frm.TxtCampoZPL.Text, frm.TxtFormato.Text, frm.TxtExpressao.Text,
                      frm.CbOrigem.SelectedValue, frm.CbOrigemInterna.SelectedValue, frm.CbTipoDados.SelectedValue})

        frm.TxtCampoZPL.Text = "FN6"
        frm.CbOrigemInterna.SelectedValue = "pesobalanca"
        Assert.Empty(Concluir(frm))
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        ' The same row is updated in place: only CampoZPL and CampoInterno change, and Expressao
        ' stays as it was loaded.
        Assert.Equal({"Peso|Peso liquido|Double|x4;N2|FN6|balanca|pesobalanca|pesoformatado*2|0"}, Linhas())
    End Sub

    <Fact>
    Public Sub CampoValorFixoExistenteMostraOTexto()
        Executar("insert into etiquetasmov (idEtiquetas, Campo, CampoTipo, CampoZPL, Origem, CampoInterno) values (" & Etiqueta & ", 'Pais', 'String', 'FN7', 'ValorFixo', 'Brasil')")
        Dim frm = Abrir(UltimoCampo())
        Assert.Equal("ValorFixo", frm.CbOrigem.SelectedValue)
        Assert.Equal("Brasil", frm.rtbDadosFixos.Text)
        frm.rtbDadosFixos.Text = "Portugal"
        Assert.Empty(Concluir(frm))
        Assert.Equal({"Pais||String||FN7|ValorFixo|Portugal||0"}, Linhas())

        ' ValorFixo holds the font size after its comma; with no comma there is none.
        Executar("update etiquetasmov set ValorFixo = 'A0N,1' where idEtiquetas = " & Etiqueta)
        ' "A0N,1" selects font size 1.
        Assert.Equal("1", Abrir(UltimoCampo()).ComboBoxFonte.SelectedItem)
        Executar("update etiquetasmov set ValorFixo = 'A0N', CampoTipo = 'Int32' where idEtiquetas = " & Etiqueta)
        frm = Abrir(UltimoCampo())
        ' With no comma, the fixed text and the type still load.
        Assert.Equal({"Portugal", "Int32"}, {frm.rtbDadosFixos.Text, frm.CbTipoDados.SelectedValue})
    End Sub

    <Fact>
    Public Sub ExcluirApagaComSimESairCancela()
        Executar("insert into etiquetasmov (idEtiquetas, Campo, CampoZPL, Origem) values (" & Etiqueta & ", 'Lote', 'FN1', 'sistema')")
        Dim id = UltimoCampo()
        Dim frm = Abrir(id)
        ' Answering No keeps the row; only Yes deletes it and closes the form with OK.
        Using msg As New Mensagens With {.Resposta = DialogResult.No}
            frm.BtExcluir.PerformClick()
            Assert.Equal({"Tem certeza?"}, msg.Textos)
        End Using
        Assert.Single(Linhas())
        Using msg As New Mensagens With {.Resposta = DialogResult.Yes}
            frm.BtExcluir.PerformClick()
        End Using
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Empty(Linhas())

        frm = Abrir()
        ' Button4 closes the form with Cancel.
        frm.Button4.PerformClick()
        Assert.Equal(DialogResult.Cancel, frm.DialogResult)
    End Sub

    <Fact>
    Public Sub VerificacoesMostramMensagemENaoGravam()
        Executar("insert into etiquetasmov (idEtiquetas, Campo, CampoZPL, Origem, CampoInterno) values (" & Etiqueta & ", 'Lote', 'FN1', 'producao', 'oplote'), (" & Etiqueta & ", 'Serial', 'FN2', 'producao', 'serial')")
        Dim antes = Linhas()
        Dim frm = Abrir()
        frm.CbOrigem.SelectedValue = "producao"
        ' The checks run in order: field name, ZPL name, duplicate name, then fixed text. Fixing
        ' one error brings up the next.
        Assert.Equal({"Digitar nome do campo"}, Concluir(frm))
        frm.TxtCampo.Text = "Lote"
        Assert.Equal({"Digitar nome do campo ZPL"}, Concluir(frm))
        frm.TxtCampoZPL.Text = "FN9"
        ' "Lote" already exists for label 101.
        Assert.Equal({"Campo já existente"}, Concluir(frm))
        frm.CbOrigem.SelectedValue = "ValorFixo"
        frm.TxtCampo.Text = "Outro"
        Assert.Equal({"Digitar nome de valor fixo"}, Concluir(frm))
        frm.Close()

        ' An existing field renamed onto another field's name.
        frm = Abrir(UltimoCampo())
        frm.TxtCampo.Text = "Lote"
        Assert.Equal({"Campo já existente"}, Concluir(frm))
        frm.Close()
        ' None of the failed saves changed the table.
        Assert.Equal(antes, Linhas())
    End Sub

End Class
