' Edits one field definition row of etiquetasMov that belongs to the label vIdEtiqueta. When
' vIdEtiquetaMov is 0 the form creates the row; otherwise it loads, updates or deletes it. Load
' fills the origin, type and product combos. For an existing row, CarregaEtiquetaMov then selects
' the saved origin, and through CbOrigem's change handler CarregaCampos rebuilds the
' internal-field list before the saved internal field and type are matched. Picking a product
' under the products origin rebuilds that list with product extra fields whose values carry
' "name|idDadosAdd". The save button validates the input, rejects a duplicate name under the same
' label, and builds one INSERT or UPDATE by string concatenation.
Imports ADODB
Imports NorviNo.Serv
Imports C1.Win.C1FlexGrid


''' <summary>
''' Load reads vIdEtiqueta, vIdEtiquetaMov and vOrigemInternaC1F2, so they must be set before the
''' form is shown. The dialog result is OK after a save or a delete and Cancel from Button4.
''' </summary>
Public Class FrmEtiquetasMov

    ''' <summary>
    ''' Parent label id, written into idEtiquetas on insert and used to scope the duplicate-name
    ''' check.
    ''' </summary>
    Public vIdEtiqueta As Long
    ''' <summary>
    ''' Row being edited. A value of 0 means a new row: Load skips CarregaEtiquetaMov and the save
    ''' builds an INSERT instead of an UPDATE.
    ''' </summary>
    Public vIdEtiquetaMov As Long = 0
    ''' <summary>
    ''' Text put into CbOrigemInterna during Load, before CarregaCampos has bound any list to that
    ''' combo.
    ''' </summary>
    Public vOrigemInternaC1F2 As String
    ''' <summary>
    ''' Campo name the row had when loaded. The duplicate check on update excludes it, so saving a
    ''' row under its own name is not reported as a duplicate.
    ''' </summary>
    Dim xCampoVec As String = ""
    ''' <summary>
    ''' Overwritten by CarregaProdutos for each product row, so after Load it holds the last
    ''' product's id.
    ''' </summary>
    Dim vIdProduto As String
    ''' <summary>
    ''' True while Load binds the combos, so CbOrigem's change handler skips CarregaCampos for the
    ''' selection that binding makes.
    ''' </summary>
    Dim xLoad As Boolean
    Dim TamanhoSelecionado As String = ""
    Private Sub FrmEtiquetasMov_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        xLoad = True

        ' CarregaOrigem binds CbOrigem while xLoad is True, so the internal-field list stays
        ' unbound until a later origin change. xLoad is cleared before CarregaEtiquetaMov so that
        ' its selection loop does reload the internal fields.
        CarregaOrigem()
        CarregaTipo()
        CarregaProdutos()
        CbSelProduto.Visible = False
        lblSelProduto.Visible = False

        ' Font-size choices are a blank entry, then 1 to 14. CarregaEtiquetaMov selects the entry
        ' whose trimmed text equals the size stored after the comma in ValorFixo.
        ComboBoxFonte.Items.Add(" ")
        ComboBoxFonte.Items.Add("1")
        ComboBoxFonte.Items.Add("2")
        ComboBoxFonte.Items.Add("3")
        ComboBoxFonte.Items.Add("4")
        ComboBoxFonte.Items.Add("5")
        ComboBoxFonte.Items.Add("6")
        ComboBoxFonte.Items.Add("7")
        ComboBoxFonte.Items.Add("8")
        ComboBoxFonte.Items.Add("9")
        ComboBoxFonte.Items.Add("10")
        ComboBoxFonte.Items.Add("11")
        ComboBoxFonte.Items.Add("12")
        ComboBoxFonte.Items.Add("13")
        ComboBoxFonte.Items.Add("14")

        CbOrigemInterna.Text = vOrigemInternaC1F2
        xLoad = False
        lblFormatHelpContador.Text = ""

        ' Only an existing row is loaded, and only then is the delete button made visible.
        If vIdEtiquetaMov > 0 Then
            CarregaEtiquetaMov()
            BtExcluir.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving, so the caller sees DialogResult Cancel.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Valor is the code stored in the Origem column and compared by CarregaCampos and the change
    ''' handlers. "sistema" is the blank placeholder that the save rejects.
    ''' </summary>
    Private Sub CarregaOrigem()
        Dim eptArr As New ArrayList
        eptArr.Add(New CaricaCombo("sistema", ""))
        eptArr.Add(New CaricaCombo("produtos", "Tabela de Produtos"))
        eptArr.Add(New CaricaCombo("producao", "Tabela de Produção"))
        eptArr.Add(New CaricaCombo("pallet", "Tabela de Pallets"))
        eptArr.Add(New CaricaCombo("leitor1", "Leitor Barcode 1"))
        eptArr.Add(New CaricaCombo("leitor2", "Leitor Barcode 2"))
        eptArr.Add(New CaricaCombo("balanca", "Peso Balança"))
        eptArr.Add(New CaricaCombo("dataatual", "Data/Hora Atual"))
        eptArr.Add(New CaricaCombo("contadorimpressao", "Contador de Impressão"))
        eptArr.Add(New CaricaCombo("teclado", "Input por teclado"))
        eptArr.Add(New CaricaCombo("turnos", "Dados de Turnos"))
        eptArr.Add(New CaricaCombo("combinado", "Combinado (experto)"))
        eptArr.Add(New CaricaCombo("ValorFixo", "Valor Fixo (criação de .itf)"))
        ' DisplayMember and ValueMember name CaricaCombo's Descrizione and Valor; like the other
        ' loaders, they are set before DataSource.
        CbOrigem.DisplayMember = "Descrizione"
        CbOrigem.ValueMember = "Valor"
        CbOrigem.DataSource = eptArr
    End Sub

    ''' <summary>
    ''' Rebuilds CbOrigemInterna for an origin code, or for a product id when a product is picked.
    ''' Each list starts with a blank "0" entry. A value matching no named origin falls to the last
    ''' branch only while the product filter is visible with a real product chosen. Otherwise the
    ''' list holds just the blank entry, as for sistema, dataatual or teclado.
    ''' </summary>
    Private Sub CarregaCampos(ByVal eptOrigem As String)
        Dim eptArr As New ArrayList
        Dim strSql As String
        Dim eptCn As Connection = ConectarDB()
        Dim eptRs As New Recordset
        eptArr.Add(New CaricaCombo("0", ""))
        If eptOrigem = "produtos" Then
            eptArr.Add(New CaricaCombo("codigo", "Código"))
            eptArr.Add(New CaricaCombo("CodigoERP", "Código ERP"))
            eptArr.Add(New CaricaCombo("descricao", "Descrição"))
            eptArr.Add(New CaricaCombo("descricao2", "Descrição 2a Ln"))
            eptArr.Add(New CaricaCombo("descricao3", "Descrição 3a Ln"))
            eptArr.Add(New CaricaCombo("barcode", "Código de barras"))
            eptArr.Add(New CaricaCombo("qrcode", "Código QR Code"))
            eptArr.Add(New CaricaCombo("valorvenda", "Valor de Venda"))
            eptArr.Add(New CaricaCombo("validade", "Validade"))
            eptArr.Add(New CaricaCombo("taraembalagem", "Tara Embalagem"))
            eptArr.Add(New CaricaCombo("tarastrech", "Tara Strech"))
            eptArr.Add(New CaricaCombo("taracantoneira", "Tara Cantoneira"))
            eptArr.Add(New CaricaCombo("tarapallet", "Tara Pallet"))
            eptArr.Add(New CaricaCombo("tararack", "Tara Rack"))
            eptArr.Add(New CaricaCombo("taraoutras", "Outras Taras"))
            eptArr.Add(New CaricaCombo("taracaixa", "Tara Caixa"))
            eptArr.Add(New CaricaCombo("taratotalemb", "Tara Embalagem + Caixas"))
            eptArr.Add(New CaricaCombo("prefixogs1", "Prefixo GS1"))
            eptArr.Add(New CaricaCombo("processor_zpl", "Processor ZPL"))
            eptArr.Add(New CaricaCombo("TEXTO_EXTRA_1", "GTIN"))
            eptArr.Add(New CaricaCombo("QtEmbalagem", "Qtde por embalagem"))

            eptRs = New Recordset
            ' Extra product fields come from dadosadd in id order, after the fixed ones, with
            ' NomeCampo as Valor. A null name or description becomes an empty string.
            strSql = "select * from dadosadd where Tabella = 'Produtos' order by idDadosAdd"
            eptRs.Open(strSql, eptCn, CursorTypeEnum.adOpenKeyset)
            If eptRs.RecordCount > 0 Then
                Do While Not eptRs.EOF
                    eptArr.Add(New CaricaCombo(IIf(IsDBNull(eptRs.Fields("NomeCampo").Value), "", eptRs.Fields("nomeCampo").Value), IIf(IsDBNull(eptRs.Fields("Descricao").Value), "", eptRs.Fields("Descricao").Value)))
                    eptRs.MoveNext()
                Loop
            End If
            eptRs.Close()
            eptRs = Nothing
        ElseIf eptOrigem = "producao" Then
            eptArr.Add(New CaricaCombo("datahora", "Data / Hora produção"))
            eptArr.Add(New CaricaCombo("pesobalanca", "Peso da Balança"))
            eptArr.Add(New CaricaCombo("rgproduto", "RG do produto"))
            eptArr.Add(New CaricaCombo("serial", "Serial"))
            eptArr.Add(New CaricaCombo("RG", "Pre Etiqueta"))
            eptArr.Add(New CaricaCombo("diaano", "Dias do inicio ano"))
            eptArr.Add(New CaricaCombo("opnumeroop", "Numero O.P"))
            eptArr.Add(New CaricaCombo("oplote", "Lote"))
            eptArr.Add(New CaricaCombo("oputente", "Usuario Operador"))
            eptArr.Add(New CaricaCombo("liderprod", "Lider de Produção"))
            eptArr.Add(New CaricaCombo("processor_zpl", "Processor (Printer)"))
            eptArr.Add(New CaricaCombo("validade_op", "Validade OP"))
            eptArr.Add(New CaricaCombo("datahoraop", "Data - Hora OP"))
            eptArr.Add(New CaricaCombo("digitoEan13", "Dígito verificador EAN13"))
            eptRs = New Recordset
            strSql = "select * from dadosadd where Tabella = 'producao' order by idDadosAdd"
            eptRs.Open(strSql, eptCn, CursorTypeEnum.adOpenKeyset)
            If eptRs.RecordCount > 0 Then
                Do While Not eptRs.EOF
                    eptArr.Add(New CaricaCombo(IIf(IsDBNull(eptRs.Fields("NomeCampo").Value), "", eptRs.Fields("nomeCampo").Value), IIf(IsDBNull(eptRs.Fields("Descricao").Value), "", eptRs.Fields("Descricao").Value)))
                    eptRs.MoveNext()
                Loop
            End If
            eptRs.Close()
            eptRs = Nothing
            ' Added after the dadosadd rows, so it closes the producao list.
            eptArr.Add(New CaricaCombo("serialsscc", "SSCC com serial"))
        ElseIf eptOrigem = "pallet" Then
            eptArr.Add(New CaricaCombo("datahoraprint", "Data / Hora impressão"))
            eptArr.Add(New CaricaCombo("pesototal", "Peso Total Pallet"))
            eptArr.Add(New CaricaCombo("pesoliq", "Peso Liq. Pallet"))
            eptArr.Add(New CaricaCombo("rgpallet", "RG do Pallet"))
            eptArr.Add(New CaricaCombo("qtcaixas", "Qtde. Caixas"))
            eptArr.Add(New CaricaCombo("pesototcx", "Peso Total Caixas"))
            eptArr.Add(New CaricaCombo("taratotembalagem", "Tara Total Embalagens"))
            eptArr.Add(New CaricaCombo("taratotal", "Tara Total"))
            eptArr.Add(New CaricaCombo("pserialsscc", "SSCC com serial"))
            eptArr.Add(New CaricaCombo("pserial", "Serial do Pallet"))
        ElseIf eptOrigem = "leitor1" Then
            eptArr.Add(New CaricaCombo("leitura1", "Leitura"))
        ElseIf eptOrigem = "leitor2" Then
            eptArr.Add(New CaricaCombo("leitura2", "Leitura"))
        ElseIf eptOrigem = "balanca" Then
            eptArr.Add(New CaricaCombo("pesobalanca", "Peso balanca"))
            eptArr.Add(New CaricaCombo("pesoformatado", "Peso Balança Formatado"))
        ElseIf eptOrigem = "turnos" Then
            eptArr.Add(New CaricaCombo("turno_Desc", "Turno Descricao"))
            eptArr.Add(New CaricaCombo("turno_Value", "Turno Valor"))
            eptArr.Add(New CaricaCombo("turno_Ini", "Turno Hora Inicio"))
            eptArr.Add(New CaricaCombo("turno_Fin", "Turno Hora Final"))
        ElseIf CbSelProduto.Visible = True AndAlso CbSelProduto.SelectedIndex > 0 Then
            eptArr.Add(New CaricaCombo("codigo", "Código"))
            eptArr.Add(New CaricaCombo("CodigoERP", "Código ERP"))
            eptArr.Add(New CaricaCombo("descricao", "Descrição"))
            eptArr.Add(New CaricaCombo("descricao2", "Descrição 2a Ln"))
            eptArr.Add(New CaricaCombo("descricao3", "Descrição 3a Ln"))
            eptArr.Add(New CaricaCombo("barcode", "Código de barras"))
            eptArr.Add(New CaricaCombo("qrcode", "Código QR Code"))
            eptArr.Add(New CaricaCombo("valorvenda", "Valor de Venda"))
            eptArr.Add(New CaricaCombo("validade", "Validade"))
            eptArr.Add(New CaricaCombo("taraembalagem", "Tara Embalagem"))
            eptArr.Add(New CaricaCombo("tarastrech", "Tara Strech"))
            eptArr.Add(New CaricaCombo("taracantoneira", "Tara Cantoneira"))
            eptArr.Add(New CaricaCombo("tarapallet", "Tara Pallet"))
            eptArr.Add(New CaricaCombo("tararack", "Tara Rack"))
            eptArr.Add(New CaricaCombo("taraoutras", "Outras Taras"))
            eptArr.Add(New CaricaCombo("taracaixa", "Tara Caixa"))
            eptArr.Add(New CaricaCombo("taratotalemb", "Tara Embalagem + Caixas"))
            eptArr.Add(New CaricaCombo("prefixogs1", "Prefixo GS1"))
            eptArr.Add(New CaricaCombo("processor_zpl", "Processor ZPL"))
            eptArr.Add(New CaricaCombo("TEXTO_EXTRA_1", "GTIN"))
            eptArr.Add(New CaricaCombo("QtEmbalagem", "Qtde por embalagem"))

            Try

                eptRs = New Recordset
                strSql = "select * from dadosadd where idproduto = '" & DoubleApice(eptOrigem) & "' OR idProduto IS NULL OR idproduto = 0 order by Descricao"
                eptRs.Open(strSql, eptCn, CursorTypeEnum.adOpenKeyset)
                If eptRs.RecordCount > 0 Then
                    Do While Not eptRs.EOF
                        ' Valor joins the field name and its idDadosAdd with a bar, e.g. "peso|7".
                        ' The save splits it back to store CampoInterno and idDadosAdd separately.
                        eptArr.Add(New CaricaCombo((IIf(IsDBNull(eptRs.Fields("NomeCampo").Value), "", eptRs.Fields("nomeCampo").Value) & "|" & (IIf(IsDBNull(eptRs.Fields("idDadosAdd").Value), "", eptRs.Fields("idDadosAdd").Value))), IIf(IsDBNull(eptRs.Fields("Descricao").Value), "", eptRs.Fields("Descricao").Value)))

                        eptRs.MoveNext()
                    Loop
                End If
                eptRs.Close()
                eptRs = Nothing
            Catch ex As Exception
                MsgBox(ex.StackTrace)
            End Try
        End If

        CbOrigemInterna.DisplayMember = "Descrizione"
        CbOrigemInterna.ValueMember = "Valor"
        CbOrigemInterna.DataSource = eptArr
        eptCn.Close()
        eptCn = Nothing
    End Sub

    ''' <summary>
    ''' Types are stored in CampoTipo as .NET type names. The blank "0" entry is what the type
    ''' search in CarregaEtiquetaMov falls back to.
    ''' </summary>
    Private Sub CarregaTipo()
        Dim eptArr As New ArrayList
        eptArr.Add(New CaricaCombo("0", ""))
        eptArr.Add(New CaricaCombo("DateTime", "Data/hora"))
        eptArr.Add(New CaricaCombo("Int32", "Número Inteiro"))
        eptArr.Add(New CaricaCombo("Double", "Número decimal"))
        eptArr.Add(New CaricaCombo("String", "Stringa de texto"))
        CbTipoDados.DisplayMember = "Descrizione"
        CbTipoDados.ValueMember = "Valor"
        CbTipoDados.DataSource = eptArr
    End Sub

    ''' <summary>
    ''' Runs on each origin change, including the selections made by binding and by
    ''' CarregaEtiquetaMov. The internal-field list is rebuilt first. Then the product filter is
    ''' shown only for produtos, the fixed-value box only for ValorFixo, and the counter help only
    ''' for contadorimpressao.
    ''' </summary>
    Private Sub CbOrigem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbOrigem.SelectedIndexChanged
        If xLoad = False Then
            CarregaCampos(CType(CbOrigem.SelectedItem, CaricaCombo).Valor)
        End If
        ' Setting the product to -1 fires CbSelProduto_SelectedIndexChanged, which ignores indexes
        ' below 1, so the list just built for the origin stays.
        If CbSelProduto.SelectedIndex > 0 Then
            CbSelProduto.SelectedIndex = -1
        End If
        If CType(CbOrigem.SelectedItem, CaricaCombo).Valor = "produtos" Then
            CbSelProduto.Visible = True
            lblSelProduto.Visible = True
        Else
            If CbSelProduto.SelectedIndex > 0 Then
                CbSelProduto.SelectedIndex = -1
            End If
            CbSelProduto.Visible = False
            lblSelProduto.Visible = False
        End If

        If CType(CbOrigem.SelectedItem, CaricaCombo).Valor = "ValorFixo" Then
            rtbDadosFixos.Visible = True
            lblDadosFixos.Visible = True
            ' A fixed value is text, so the type is preset to String; the user can still change
            ' it.
            CbTipoDados.SelectedValue = "String"
        Else
            rtbDadosFixos.Visible = False
            lblDadosFixos.Visible = False
        End If


        If CType(CbOrigem.SelectedItem, CaricaCombo).Valor = "contadorimpressao" Then
            lblFormatHelpContador.Text = "Em 'Formatação de Dados', digite a quantidade de caracteres" & vbCrLf & "para o contador." & vbCrLf & "Padrão = 3 dígitos (Resultado: 001)"
        Else
            lblFormatHelpContador.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves the field. The checks run in order: field name, ZPL name, fixed text when that origin
    ''' is chosen, then a real origin. Each failure shows a message and leaves the form open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TxtCampo.Text.Trim = "" Then
            MsgBox("Digitar nome do campo", MsgBoxStyle.Critical)
            TxtCampo.Focus()
            Exit Sub
        End If
        If TxtCampoZPL.Text.Trim = "" Then
            MsgBox("Digitar nome do campo ZPL", MsgBoxStyle.Critical)
            TxtCampoZPL.Focus()
            Exit Sub
        End If
        ' This check compares the displayed origin text, while the origin checks elsewhere compare
        ' Valor codes.
        If CbOrigem.Text = "Valor Fixo (criação de .itf)" AndAlso rtbDadosFixos.Text.Trim() = "" Then
            MsgBox("Digitar nome de valor fixo", MsgBoxStyle.Critical)
            rtbDadosFixos.Focus()
            Exit Sub
        End If
        If CType(CbOrigem.SelectedItem, CaricaCombo).Valor = "sistema" Then
            MsgBox("Selecionar origem dos dados", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The connection is opened only after all input checks have passed.
        Dim eptCn As Connection = ConectarDB()
        Dim eptRs As Recordset
        Dim eptSql As String
        Try
            eptRs = New Recordset
            ' On update the row's loaded name is excluded, so keeping the name passes but renaming
            ' to another name of the same label fails. Str turns an id such as 5 into " 5", which
            ' the SQL accepts.
            If vIdEtiquetaMov > 0 Then
                eptSql = "select campo from etiquetasMov where idEtiquetas = " & Str(vIdEtiqueta) & " and campo = '" & DoubleApice(TxtCampo.Text) & "' and campo <> '" & DoubleApice(xCampoVec) & "'"
            Else
                eptSql = "select campo from etiquetasMov where idEtiquetas = " & Str(vIdEtiqueta) & " and campo = '" & DoubleApice(TxtCampo.Text) & "'"
            End If
            eptRs.Open(eptSql, eptCn, CursorTypeEnum.adOpenKeyset)
            ' Any matching row means the name is already used under this label. The recordset and
            ' connection are released before leaving.
            If eptRs.RecordCount > 0 Then
                eptRs.Close()
                eptRs = Nothing
                eptCn.Close()
                eptCn = Nothing
                MsgBox("Campo já existente", MsgBoxStyle.Critical)
                Exit Sub
            End If
            eptRs.Close()
            eptRs = Nothing

            Dim vtxt() As Object
            Dim vcoltxt As String
            Dim viddadosadd As Integer

            ' Values with a bar are built by the per-product branch of CarregaCampos and split
            ' into name and id; e.g. "peso|7" gives vcoltxt "peso" and viddadosadd 7. Without a
            ' bar, viddadosadd stays 0. An empty id after the bar makes Integer.Parse throw, which
            ' the Catch below reports.
            If DoubleApice(CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor.ToString()).Contains("|") Then
                vtxt = Strings.Split(DoubleApice(CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor.ToString()), "|")
                vcoltxt = vtxt(0)
                viddadosadd = Integer.Parse(vtxt(1).ToString())
            Else
                vcoltxt = DoubleApice(CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor.ToString())
            End If

            ' The update and the insert each come in three shapes. A product extra field also
            ' writes idDadosAdd; a fixed value stores the typed text in CampoInterno; any other
            ' origin stores vcoltxt.
            If vIdEtiquetaMov > 0 Then


                If DoubleApice(CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor.ToString()).Contains("|") Then

                    ' Backslashes in the expression are doubled before DoubleApice, so a\b enters
                    ' the SQL text as a\\b.
                    eptSql = "update etiquetasMov set " & _
                             "Campo = '" & DoubleApice(TxtCampo.Text) & "'," & _
                             "Descrizione ='" & DoubleApice(TxtDescricao.Text) & "'," & _
                             "CampoTipo = '" & DoubleApice(CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                             "Formato = '" & DoubleApice(TxtFormato.Text) & "'," & _
                             "CampoZPL = '" & DoubleApice(TxtCampoZPL.Text) & "'," & _
                             "Origem = '" & DoubleApice(CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                             "CampoInterno = '" & vcoltxt & "'," & _
                             "Expressao = '" & DoubleApice(TxtExpressao.Text.Replace("\", "\\")) & "'," & _
                             "idDadosAdd = '" & viddadosadd & "' " & _
                             "where idEtiquetasMov = " & Str(vIdEtiquetaMov)
                Else
                    If CType(CbOrigem.SelectedItem, CaricaCombo).Valor = "ValorFixo" Then

                        ' The fixed text is trimmed here, while the insert for a fixed value below
                        ' stores it untrimmed.
                        eptSql = "update etiquetasMov set " & _
                             "Campo = '" & DoubleApice(TxtCampo.Text) & "'," & _
                             "Descrizione ='" & DoubleApice(TxtDescricao.Text) & "'," & _
                             "CampoTipo = '" & DoubleApice(CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                             "Formato = '" & DoubleApice(TxtFormato.Text) & "'," & _
                             "CampoZPL = '" & DoubleApice(TxtCampoZPL.Text) & "'," & _
                             "Origem = '" & DoubleApice(CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                             "CampoInterno = '" & DoubleApice(rtbDadosFixos.Text.Trim()) & "'," & _
                             "Expressao = '" & DoubleApice(TxtExpressao.Text.Replace("\", "\\")) & "' " & _
                             "where idEtiquetasMov = " & Str(vIdEtiquetaMov)
                    Else
                        eptSql = "update etiquetasMov set " & _
                                 "Campo = '" & DoubleApice(TxtCampo.Text) & "'," & _
                                 "Descrizione ='" & DoubleApice(TxtDescricao.Text) & "'," & _
                                 "CampoTipo = '" & DoubleApice(CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                                 "Formato = '" & DoubleApice(TxtFormato.Text) & "'," & _
                                 "CampoZPL = '" & DoubleApice(TxtCampoZPL.Text) & "'," & _
                                 "Origem = '" & DoubleApice(CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                                 "CampoInterno = '" & vcoltxt & "'," & _
                                 "Expressao = '" & DoubleApice(TxtExpressao.Text.Replace("\", "\\")) & "' " & _
                                 "where idEtiquetasMov = " & Str(vIdEtiquetaMov)
                    End If
                End If

            Else
                If DoubleApice(CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor.ToString()).Contains("|") Then

                    ' idDadosAdd is written as a quoted number, e.g. '7'.
                    eptSql = "insert into etiquetasMov " & _
                             "(idEtiquetas,Campo,Descrizione,CampoTipo,Formato,CampoZPL,Origem,CampoInterno,Expressao,idDadosAdd) values " & _
                             "(" & Str(vIdEtiqueta) & "," & _
                             "'" & DoubleApice(TxtCampo.Text) & "'," & _
                             "'" & DoubleApice(TxtDescricao.Text) & "'," & _
                             "'" & DoubleApice(CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                             "'" & DoubleApice(TxtFormato.Text) & "'," & _
                             "'" & DoubleApice(TxtCampoZPL.Text) & "'," & _
                             "'" & DoubleApice(CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                             "'" & vcoltxt & "'," & _
                             "'" & DoubleApice(TxtExpressao.Text.Replace("\", "\\")) & "'," & _
                             "'" & viddadosadd & "')"
                Else

                    If CType(CbOrigem.SelectedItem, CaricaCombo).Valor = "ValorFixo" Then

                        ' This branch runs only when the internal value has no bar, so viddadosadd
                        ' keeps its default 0 and the row gets idDadosAdd 0.
                        eptSql = "insert into etiquetasMov " & _
                                 "(idEtiquetas,Campo,Descrizione,CampoTipo,Formato,CampoZPL,Origem,CampoInterno,Expressao,idDadosAdd) values " & _
                                 "(" & Str(vIdEtiqueta) & "," & _
                                 "'" & DoubleApice(TxtCampo.Text) & "'," & _
                                 "'" & DoubleApice(TxtDescricao.Text) & "'," & _
                                 "'" & DoubleApice(CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                                 "'" & DoubleApice(TxtFormato.Text) & "'," & _
                                 "'" & DoubleApice(TxtCampoZPL.Text) & "'," & _
                                 "'" & DoubleApice(CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                                 "'" & DoubleApice(rtbDadosFixos.Text) & "'," & _
                                 "'" & DoubleApice(TxtExpressao.Text.Replace("\", "\\")) & "'," & _
                                  "'" & viddadosadd & "')"
                    Else
                        ' Other origins leave idDadosAdd out of the column list.
                        eptSql = "insert into etiquetasMov " & _
                                 "(idEtiquetas,Campo,Descrizione,CampoTipo,Formato,CampoZPL,Origem,CampoInterno,Expressao) values " & _
                                 "(" & Str(vIdEtiqueta) & "," & _
                                 "'" & DoubleApice(TxtCampo.Text) & "'," & _
                                 "'" & DoubleApice(TxtDescricao.Text) & "'," & _
                                 "'" & DoubleApice(CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                                 "'" & DoubleApice(TxtFormato.Text) & "'," & _
                                 "'" & DoubleApice(TxtCampoZPL.Text) & "'," & _
                                 "'" & DoubleApice(CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString) & "'," & _
                                 "'" & vcoltxt & "'," & _
                                 "'" & DoubleApice(TxtExpressao.Text.Replace("\", "\\")) & "')"
                    End If
                End If
            End If

            ' A single statement for insert or update. DialogResult is set to OK only after it
            ' runs without error. On error the connection is closed and the form stays open with
            ' the error shown.
            eptCn.Execute(eptSql)
            eptCn.Close()
            eptCn = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            eptCn.Close()
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form from the stored row. CbOrigem is matched first because each selection there
    ''' rebuilds CbOrigemInterna. Only then can the stored CampoInterno be matched in the rebuilt
    ''' list; the data type comes last.
    ''' </summary>
    Private Sub CarregaEtiquetaMov()
        Dim strSql As String
        Dim eptCn As Connection
        Dim eptRs As Recordset
        Dim eptTipo As String = ""
        Dim eptOrigem As String = ""
        Dim eptOrigeminterna As String = ""
        Dim eptValorFixo As String = ""
        Dim eptIndice As Integer = 0

        eptCn = ConectarDB()
        eptRs = New Recordset
        strSql = "select * from EtiquetasMov where idEtiquetasMov = " & Str(vIdEtiquetaMov)
        ' When no row has this id, the controls keep their Load state and the resources are still
        ' released.
        eptRs.Open(strSql, eptCn, CursorTypeEnum.adOpenKeyset)
        If eptRs.RecordCount > 0 Then
            TxtCampo.Text = IIf(IsDBNull(eptRs.Fields("Campo").Value), "", eptRs.Fields("Campo").Value)
            xCampoVec = IIf(IsDBNull(eptRs.Fields("Campo").Value), "", eptRs.Fields("Campo").Value)
            TxtDescricao.Text = IIf(IsDBNull(eptRs.Fields("Descrizione").Value), "", eptRs.Fields("Descrizione").Value)
            TxtCampoZPL.Text = IIf(IsDBNull(eptRs.Fields("CampoZPL").Value), "", eptRs.Fields("CampoZPL").Value)
            TxtFormato.Text = IIf(IsDBNull(eptRs.Fields("Formato").Value), "", eptRs.Fields("Formato").Value)
            TxtExpressao.Text = IIf(IsDBNull(eptRs.Fields("Expressao").Value), "", eptRs.Fields("Expressao").Value)
            eptOrigem = IIf(IsDBNull(eptRs.Fields("Origem").Value), "", eptRs.Fields("Origem").Value)
            eptOrigeminterna = IIf(IsDBNull(eptRs.Fields("CampoInterno").Value), "", eptRs.Fields("CampoInterno").Value)
            eptTipo = IIf(IsDBNull(eptRs.Fields("CampoTipo").Value), "", eptRs.Fields("CampoTipo").Value)
            eptValorFixo = IIf(IsDBNull(eptRs.Fields("ValorFixo").Value), "", eptRs.Fields("ValorFixo").Value)

            ' Searches by stepping SelectedIndex, and each miss resets the index to 0 before the
            ' next try, so an unknown code ends on entry 0. Each change of index fires the origin
            ' handler, which reloads the internal fields.
            For eptIndice = 0 To CbOrigem.Items.Count - 1
                CbOrigem.SelectedIndex = eptIndice
                If CType(CbOrigem.SelectedItem, CaricaCombo).Valor.ToString = eptOrigem Then
                    Exit For
                Else
                    CbOrigem.SelectedIndex = 0
                End If
            Next

            ' The test uses the text the selected item's ToString returns. In that case the stored
            ' CampoInterno goes back into the fixed-value box. The font size is the part of
            ' ValorFixo after the first comma, so "x,12" selects 12.
            If CbOrigem.SelectedItem.ToString().ToLower().Contains("valor fixo") Or CbOrigem.SelectedItem.ToString().ToLower().Contains("fonte") Then
                rtbDadosFixos.Text = eptOrigeminterna
                Dim vFonte() As String = eptValorFixo.Split(",")
                If eptValorFixo.Trim.Length > 0 AndAlso vFonte.Length > 1 Then


                    For eptIndice = 0 To ComboBoxFonte.Items.Count - 1
                        ' Only the item equal to the stored size is selected; with no comma there is
                        ' no size to select.
                        If ComboBoxFonte.Items.Item(eptIndice).ToString.Trim = vFonte(1).Trim Then
                            ComboBoxFonte.SelectedIndex = eptIndice
                        End If
                    Next
                End If

            Else

                ' Same step-and-reset search over the list rebuilt for the stored origin. A
                ' CampoInterno not in that list leaves the blank entry selected.
                For eptIndice = 0 To CbOrigemInterna.Items.Count - 1
                    CbOrigemInterna.SelectedIndex = eptIndice
                    If CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor.ToString = eptOrigeminterna Then
                        Exit For
                    Else
                        CbOrigemInterna.SelectedIndex = 0
                    End If
                Next

            End If


            ' Same search for the stored CampoTipo; an unknown type leaves the blank "0" entry.
            For eptIndice = 0 To CbTipoDados.Items.Count - 1
                CbTipoDados.SelectedIndex = eptIndice
                If CType(CbTipoDados.SelectedItem, CaricaCombo).Valor.ToString = eptTipo Then
                    Exit For
                Else
                    CbTipoDados.SelectedIndex = 0
                End If
            Next


        End If
        eptRs.Close()
        eptRs = Nothing
        eptCn.Close()
        eptCn = Nothing
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the row and returns OK. Answering No leaves the row and
    ''' the form unchanged.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        Dim eptRet As Integer = MsgBox("Tem certeza?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical)
        If eptRet = MsgBoxResult.Yes Then
            CancelaEtiquetaMov(vIdEtiquetaMov)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes only the row with this id; other fields of the same label are left as they are.
    ''' </summary>
    Private Sub CancelaEtiquetaMov(ByVal eptIdEtiquetasMov As Long)
        Dim eptCn As Connection = ConectarDB()
        Dim strSql As String
        strSql = "delete from etiquetasmov where idetiquetasmov = " & Str(eptIdEtiquetasMov)
        eptCn.Execute(strSql)
        eptCn.Close()
        eptCn = Nothing
    End Sub

    ''' <summary>
    ''' Shows the selected internal code in LblCPInterno, which Button1 copies into the expression,
    ''' and picks the format help. The formatted weight and the validity date are recognised by
    ''' display text, the EAN13 check digit by code.
    ''' </summary>
    Private Sub CbOrigemInterna_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbOrigemInterna.SelectedIndexChanged
        LblCPInterno.Text = CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor
        Dim textoCodBarras As String = String.Format("Digite x + quantidade de algarismos para formato.{0}Exemplo: x6 para 6 algarismos (Padrão = x5){0}Digite N + quantidade de casas decimais a serem consideradas{1}no código de barras.", vbCrLf, vbCrLf) & vbCrLf & "Exemplo: N2 para 2 casas decimais (Padrão = N3)" & vbCrLf & "Para configurar os dois parâmetros, separe com ;" & vbCrLf & "Exemplo: x4;N2"
        If CbOrigemInterna.Text = "Peso Balança Formatado" Then
            lblFormatacaoHelp.Text = textoCodBarras
        ElseIf CbOrigemInterna.Text = "Validade" Then
            lblFormatacaoHelp.Text = "Digite 'd' para dígito de dia, 'M' para mês e 'y' para ano." & vbCrLf & "Ex.: para 31/12/2010, ddMMyy=311210"
        ElseIf CType(CbOrigemInterna.SelectedItem, CaricaCombo).Valor = "digitoEan13" Then
            lblFormatacaoHelp.Text = "Calcula o dígito verificador do código de barras."
        Else
            lblFormatacaoHelp.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Appends at the end of the text, not at the caret, so two clicks can give e.g. codigolote
    ''' with no separator.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TxtExpressao.AppendText(LblCPInterno.Text)
    End Sub

    ''' <summary>
    ''' Fills the product filter with Valor set to idProduto and text set to "id - Descricao3".
    ''' An error is shown, and the list may then be empty or partial.
    ''' </summary>
    Private Sub CarregaProdutos()
        Dim eptCn As Connection
        Dim eptArr As New ArrayList
        Dim eptConc As String
        Dim eptRs As New Recordset
        Dim eptSql As String
        Dim eptDescricao As String
        eptCn = ConectarDB()
        Try
            ' The blank "0" entry at index 0 is why the product handler reacts only to indexes
            ' above 0.
            eptArr.Add(New CaricaCombo("0", ""))
            eptSql = "select * from produtos"
            eptRs.Open(eptSql, eptCn, CursorTypeEnum.adOpenKeyset)
            ' The loop tests only EOF, so an empty table leaves just the blank entry.
            Do While Not eptRs.EOF
                ' Each product overwrites the form-level vIdProduto. The display text joins the id
                ' and Descricao3, e.g. "12 - X".
                vIdProduto = IIf(IsDBNull(eptRs.Fields("idProduto").Value), "", eptRs.Fields("idProduto").Value)
                eptDescricao = IIf(IsDBNull(eptRs.Fields("Descricao3").Value), "", eptRs.Fields("Descricao3").Value)
                eptConc = vIdProduto & " - " & eptDescricao
                eptArr.Add(New CaricaCombo(vIdProduto, eptConc))
                eptRs.MoveNext()
            Loop

            CbSelProduto.DisplayMember = "Descrizione"
            CbSelProduto.ValueMember = "Valor"
            CbSelProduto.DataSource = eptArr

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        eptRs.Close()
        eptRs = Nothing

        eptCn.Close()
        eptCn = Nothing
    End Sub

    ''' <summary>
    ''' A real product rebuilds CbOrigemInterna with that product's fields. The id is passed as the
    ''' origin, so CarregaCampos reaches its per-product branch. Index 0 or -1 is ignored, so
    ''' clearing the product keeps the current list.
    ''' </summary>
    Private Sub CbSelProduto_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CbSelProduto.SelectedIndexChanged
        If CbSelProduto.SelectedIndex > 0 Then
            CarregaCampos(CType(CbSelProduto.SelectedItem, CaricaCombo).Valor.ToString)
        End If
    End Sub

    Private Sub CbTipoDados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbTipoDados.SelectedIndexChanged
    End Sub
End Class
