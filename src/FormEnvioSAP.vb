' Sends label templates stored in the database to printers. On load, one grid is filled with
' template names and another with printer names. When ButtonGerar is clicked, every checked
' template is read with its CodZPL and its field rows from etiquetasmov, which refill DT and DT2.
' Then, for every checked printer, that printer's record is looked up and TratamentoPRN is called.
' TratamentoPRN rewrites the ZPL into a stored format (^DF), writes it as a .zpf file, sends it by
' network or Windows driver, and writes a matching .itf recall file built from DT.
Imports System.Drawing.Printing
Imports System.IO
Imports TesteImpresaao

Public Class FormEnvioSAP
    ''' <summary>
    ''' True only while CarregaEtiquetasLoad fills the label grid, so
    ''' DataGridViewEtiquetas_SelectionChanged ignores the selection events raised by Rows.Add.
    ''' </summary>
    Private Carregando As Boolean = False
    ''' <summary>
    ''' DT holds one row per field (CampoZPL, CampoInterno) and DT2 only the fields with a non-blank
    ''' ValorFixo. Both are refilled per template in ButtonGerar_Click and read by TratamentoPRN,
    ''' so they must be filled before that call.
    ''' </summary>
    Dim DT As DataTable = New DataSetteste.DadosDataTable
    Dim DT2 As DataTable = New DataSetteste.FonteDataTable
    Dim streamToPrint As String


    ''' <summary>
    ''' Loads the labels first and then the printers; each loader opens and closes its own
    ''' connection and reports errors in a message box instead of aborting the form load.
    ''' </summary>
    Private Sub FormEnvioSAP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregaEtiquetasLoad()
        CarregaImpressorasLoad()
    End Sub
    Private Sub CarregaEtiquetasLoad()
        Try
            ' Set before any row is added and cleared on both the success and the exception path,
            ' so the selection handler is never left disabled.
            Carregando = True
            Dim sSQL As String

            Dim DB As ADODB.Connection = ConectarDB()

            Dim RS As New ADODB.Recordset
            Dim Nome As String

            sSQL = "select nome,idEtiquetas" & " from etiquetas" & " order by nome"
            RS.Open(sSQL, DB, ADODB.CursorTypeEnum.adOpenKeyset)


            ' With a keyset cursor RecordCount is the real row count; an empty table simply leaves
            ' the grid without rows.
            If RS.RecordCount > 0 Then
                While Not RS.EOF
                    Nome = IIf(IsDBNull(RS.Fields("nome").Value.ToString), "", RS.Fields("nome").Value.ToString)
                    ' Only the name column is filled; the check cell in column 1 stays empty, and
                    ' CBool of an empty value gives False, so every row starts unchecked.
                    DataGridViewEtiquetas.Rows.Add(Nome)
                    RS.MoveNext()
                End While
            End If

            ' Fecha conexão com o banco de dados
            RS.Close()
            RS = Nothing
            DB.Close()
            DB = Nothing
            Carregando = False
        Catch ex As Exception
            Carregando = False
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub CarregaImpressorasLoad()
        Try
            Dim sSQL As String

            Dim DB As ADODB.Connection = ConectarDB()

            Dim RS As New ADODB.Recordset
            Dim Nome As String

            'Carrega Impressoras no GRID
            sSQL = "SELECT idPrinter, Nome, TipoPrinter FROM dalnovio_aplicador.printers;"
            ' Only the Nome column is used here; ButtonGerar_Click reads ip, Porta, PrinterWindows
            ' and TipoPrinter again by name when sending.
            RS.Open(sSQL, DB, ADODB.CursorTypeEnum.adOpenKeyset)


            If RS.RecordCount > 0 Then
                While Not RS.EOF
                    Nome = IIf(IsDBNull(RS.Fields("nome").Value.ToString), "", RS.Fields("nome").Value.ToString)
                    DataGridViewImpressora.Rows.Add(Nome)
                    RS.MoveNext()
                End While
            End If

            ' Fecha conexão com o banco de dados
            RS.Close()
            RS = Nothing
            DB.Close()
            DB = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ButtonGerar_Click(sender As Object, e As EventArgs) Handles ButtonGerar.Click
        Try
            'Início do processamento para enviar dados SAP
            Dim Etiqueta As String
            Dim EnviarEtiq As Boolean
            ' Stops one row short of Rows.Count, so the last grid row is never processed; the
            ' printer loop below uses the same bound.
            For lnth As Integer = 0 To DataGridViewEtiquetas.Rows.Count - 2
                Etiqueta = DataGridViewEtiquetas.Rows(lnth).Cells(0).Value
                ' Column 1 is the send check box; a row whose box was never touched converts to
                ' False and is skipped.
                EnviarEtiq = CBool(DataGridViewEtiquetas.Rows(lnth).Cells(1).Value)
                If EnviarEtiq Then
                    Dim sSQL As String
                    ' Each checked template gets its own connection. Further connections are
                    ' opened per template record and per checked printer, and each is closed at
                    ' the end of its own block.
                    Dim DB As ADODB.Connection = ConectarDB()
                    Dim RS As New ADODB.Recordset
                    Dim CodZPL As String = ""


                    sSQL = "SELECT idEtiquetas, Nome, CodZPL FROM dalnovio_aplicador.etiquetas WHERE Nome=?;"
                    Dim Cmd As New ADODB.Command
                    Cmd.ActiveConnection = DB
                    Cmd.CommandText = sSQL
                    ' ADO needs a positive size for a varchar parameter, so an empty or Nothing
                    ' name is sent as "" with size 1 instead of failing.
                    Cmd.Parameters.Append(Cmd.CreateParameter("Nome", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Etiqueta)), If(Etiqueta, "")))
                    RS.Open(Cmd, , ADODB.CursorTypeEnum.adOpenKeyset)


                    ' If several templates share the same name, each one is processed and sent in
                    ' turn.
                    If RS.RecordCount > 0 Then
                        Do Until RS.EOF
                            'ZPL
                            CodZPL = ""

                            Dim IdEtiqueta As Integer = CInt(IIf(IsDBNull(RS.Fields("idEtiquetas").Value.ToString), "", RS.Fields("idEtiquetas").Value.ToString))
                            CodZPL = IIf(IsDBNull(RS.Fields("CodZPL").Value), "", RS.Fields("CodZPL").Value)

                            Dim DBMOV As ADODB.Connection = ConectarDB()
                            Dim RSNovoMOV As New ADODB.Recordset


                            ' IdEtiqueta comes from CInt, so only digits are concatenated into
                            ' this query.
                            sSQL = "SELECT idEtiquetas, CampoZPL, Descrizione, Origem, CampoInterno, ValorFixo FROM dalnovio_aplicador.etiquetasmov WHERE idEtiquetas=" & IdEtiqueta & ";"
                            RSNovoMOV.Open(sSQL, DBMOV, ADODB.CursorTypeEnum.adOpenKeyset)

                            If RSNovoMOV.RecordCount > 0 Then
                                ' The tables are recreated per template, so field rows from a
                                ' previous template never reach TratamentoPRN or its ITF file.
                                DT = New DataSetteste.DadosDataTable
                                DT2 = New DataSetteste.FonteDataTable

                                Dim CampoZPL As String = ""
                                Dim Descricao As String = ""
                                Dim CampoInterno As String = ""
                                Dim Origem As String = ""
                                Dim ValorFixo As String = ""

                                Do Until RSNovoMOV.EOF
                                    Dim EtiquetaID As Object = IIf(IsDBNull(RS.Fields("idEtiquetas").Value), 0, RS.Fields("idEtiquetas").Value)
                                    CampoZPL = IIf(IsDBNull(RSNovoMOV.Fields("CampoZPL").Value.ToString), "", RSNovoMOV.Fields("CampoZPL").Value.ToString)
                                    Descricao = IIf(IsDBNull(RSNovoMOV.Fields("Descrizione").Value.ToString), "", RSNovoMOV.Fields("Descrizione").Value.ToString)
                                    CampoInterno = IIf(IsDBNull(RSNovoMOV.Fields("CampoInterno").Value.ToString), "", RSNovoMOV.Fields("CampoInterno").Value.ToString)
                                    Origem = IIf(IsDBNull(RSNovoMOV.Fields("Origem").Value.ToString), "", RSNovoMOV.Fields("Origem").Value.ToString)
                                    ValorFixo = IIf(IsDBNull(RSNovoMOV.Fields("ValorFixo").Value.ToString), "", RSNovoMOV.Fields("ValorFixo").Value.ToString)

                                    ' Every field row goes to DT, whose rows become ^FN lines in
                                    ' the ITF file; DT2 only keeps fields with a non-blank fixed
                                    ' value.
                                    DT.Rows.Add(CampoZPL, CampoInterno)
                                    If ValorFixo.Trim.Length > 0 Then
                                        DT2.Rows.Add(CampoZPL, ValorFixo)
                                    End If
                                    RSNovoMOV.MoveNext()
                                Loop

                                'PESQUISA IMPRESSORAS PARA ENVIO
                                For lnth1 As Integer = 0 To DataGridViewImpressora.Rows.Count - 2
                                    ' The name is trimmed both here and in the parameter, so
                                    ' trailing spaces in the grid still match the printers row.
                                    Dim NomeImpressora As String = DataGridViewImpressora.Rows(lnth1).Cells(0).Value.ToString.Trim
                                    Dim EnviarImp As Boolean = CBool(DataGridViewImpressora.Rows(lnth1).Cells(1).Value)
                                    If EnviarImp Then

                                        Dim DBImp As ADODB.Connection = ConectarDB()
                                        Dim RSImp As New ADODB.Recordset
                                        sSQL = "SELECT idPrinter, Nome, ip, Porta, PrinterWindows, TipoPrinter FROM dalnovio_aplicador.printers WHERE Nome=?;"
                                        Dim CmdImp As New ADODB.Command
                                        CmdImp.ActiveConnection = DBImp
                                        CmdImp.CommandText = sSQL
                                        CmdImp.Parameters.Append(CmdImp.CreateParameter("Nome", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(NomeImpressora.Trim)), NomeImpressora.Trim))
                                        RSImp.Open(CmdImp, , ADODB.CursorTypeEnum.adOpenKeyset)
                                        Dim IPImpressora As String
                                        ' A checked printer that has no printers row is skipped
                                        ' silently, with no message.
                                        If RSImp.RecordCount > 0 Then
                                            Do Until RSImp.EOF
                                                IPImpressora = IIf(IsDBNull(RSImp.Fields("ip").Value.ToString), "", RSImp.Fields("ip").Value.ToString)
                                                Dim Porta As String = IIf(IsDBNull(RSImp.Fields("Porta").Value.ToString), "", RSImp.Fields("Porta").Value.ToString)
                                                Dim PrinterWindows As String = IIf(IsDBNull(RSImp.Fields("PrinterWindows").Value.ToString), "", RSImp.Fields("PrinterWindows").Value.ToString)
                                                Dim Driver As String = IIf(IsDBNull(RSImp.Fields("TipoPrinter").Value.ToString), "", RSImp.Fields("TipoPrinter").Value.ToString)
                                                ' Only the directory part of this PRN path is used
                                                ' by TratamentoPRN. The stored PrinterWindows goes
                                                ' into its Driver parameter and TipoPrinter into
                                                ' TipoDriver, which selects the send method.
                                                TratamentoPRN("C:\Dalnovio\Printers\" & Etiqueta & ".prn", CodZPL, Etiqueta, IPImpressora, Porta, PrinterWindows, Driver)
                                                RSImp.MoveNext()
                                            Loop
                                        End If
                                        RSImp.Close()
                                        RSImp = Nothing
                                        DBImp.Close()
                                        DBImp = Nothing
                                    End If
                                Next
                            End If

                            'FECHA E LIMPA OBJETOS MOVIMENTAÇÃO
                            RSNovoMOV.Close()
                            RSNovoMOV = Nothing
                            DBMOV.Close()
                            DBMOV = Nothing

                            ' The inner connection is closed before moving on, so only one
                            ' movement recordset is open at a time.
                            RS.MoveNext()
                        Loop
                    End If

                    ' Fecha conexão com o banco de dados
                    RS.Close()
                    RS = Nothing
                    DB.Close()
                    DB = Nothing

                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DataGridViewEtiquetas_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewEtiquetas.SelectionChanged

        ' Skips the handler while the grid is being filled at load.
        If Carregando = True Then
            Exit Sub
        End If
        Dim Linha As Integer = DataGridViewEtiquetas.CurrentCell.RowIndex
        Dim Etiqueta As String = DataGridViewEtiquetas.Rows(Linha).Cells(0).Value

    End Sub

    ''' <summary>
    ''' NomeArquivo is used only for its directory; NomeZPL names the stored format and both output
    ''' files; IP and Porta serve "Rede" printers, and Driver is the Windows printer name used for
    ''' "Windows".
    ''' </summary>
    Private Sub TratamentoPRN(ByVal NomeArquivo As String, ByVal CodZPL As String, ByVal NomeZPL As String, ByVal IP As String, ByVal Porta As String, ByVal Driver As String, ByVal TipoDriver As String)
        Try
            'Variáveis
            Dim servidor As New Serv
            Dim VarITF As String
            Dim Novolinha As String
            ' Upper-casing keeps the ^DFE: name, the ^XFE: recall in the ITF and the file names
            ' identical.
            NomeZPL = NomeZPL.ToUpper

            Novolinha = "^FX[Fonts]^FS" & vbNewLine
            Novolinha = Novolinha & "^FX[Graphics]^FS" & vbNewLine
            Novolinha = Novolinha & "^FX[Format]^FS" & vbNewLine

            ' Removes a standalone ^XA/^CI27/^XZ block and a tilde control prefix before the lines
            ' are split.
            CodZPL = CodZPL.Replace("^XA" & vbNewLine & "^CI27" & vbNewLine & "^XZ", "")
            CodZPL = CodZPL.Replace("CT~~CD,~CC^~CT~", "")
            Dim Linhas() As String
            ' CRLF text is split on the whole line break, so no LF is left in the lines.
            If CodZPL.Contains(vbNewLine) Then
                Linhas = CodZPL.Split({vbNewLine}, StringSplitOptions.None)
            Else
                Linhas = CodZPL.Split(vbLf)
            End If

            Dim Codigonovo As String = ""
            For i = 0 To Linhas.Count - 1
                Dim Linha As String = Linhas(i)

                'Remover comandos do arquivo
                If Linha.Trim = "^XA" Then
                    ' A line that is just ^XA gets a store-format command after it, for example
                    ' "^XA" then "^DFE:ETQ1.ZPL^FS" for template "etq1", so the label is stored on
                    ' the printer's E: drive rather than printed.
                    Codigonovo += Linhas(i) & vbNewLine & "^DFE:" & NomeZPL & ".ZPL^FS" & vbNewLine
                Else
                    Dim Nfonte As String = ""
                    For j = 0 To DT2.Rows.Count - 1
                        Dim ValorZPL As String = DT2.Rows(j).Item(0).ToString
                        For C = 0 To DT2.Rows.Count - 1
                            Dim ValorZPL2 As String = DT2.Rows(C).Item(0).ToString
                            If Linhas(i).Contains(ValorZPL) Then

                                If ValorZPL = ValorZPL2 Then
                                    Dim array() As String = DT2.Rows(C).Item(1).ToString.Split(","c)
                                    Dim ResultLast As String = 0

                                    While ResultLast.Length < 3
                                        ResultLast = 0 & ResultLast.Trim
                                    End While

                                End If
                            End If
                        Next
                    Next

                    ' The first matching case wins. "^FO10,10^FDFN1^FS" becomes "^FO10,10^FN1^FS",
                    ' turning fixed data into a field-number slot the ITF fills later.
                    If Linhas(i).Contains("^FDFN") Then
                        Codigonovo += Linhas(i).Replace("^FD", "^") & vbNewLine
                    ElseIf Linhas(i).Contains("^CI28^FD") Then
                        Codigonovo += Linhas(i).Replace("^CI28^FD", "^CI13^FD") & vbNewLine
                    ElseIf Linhas(i).Contains("^FD>:FN") Then
                        ' Barcode data such as "^FD>:FN2" becomes "^FN2", removing the >: prefix
                        ' along with ^FD.
                        Codigonovo += Linhas(i).Replace("^FD>:FN", "^FN") & vbNewLine
                    Else
                        ' Lines that match none of the cases keep their text; only a ^CI27^FD pair
                        ' is switched to ^CI13^FD.
                        Codigonovo += Linhas(i).Replace("^CI27^FD", "^CI13^FD") & vbNewLine
                    End If
                End If
            Next

            '===== organizar variáveis =====
            Codigonovo = Codigonovo.Replace("^CI27", "^CI27").Trim
            ' Any ^CI28 left after the line pass becomes ^CI27, the encoding the ITF also selects.
            Codigonovo = Codigonovo.Replace("^CI28", "^CI27").Trim
            ' Drops everything before the first ^XA. If no ^XA is present, IndexOf returns -1,
            ' Substring throws, and the catch below reports it.
            Codigonovo = Codigonovo.Substring(Codigonovo.IndexOf("^XA"))
            Codigonovo = AlteraZPLAcentos(Codigonovo)
            ' Every ^FH\ field-hex indicator is rewritten to use the escape character held in
            ' vCaractereFH, after AlteraZPLAcentos has processed the text.
            Codigonovo = Codigonovo.Replace("^FH\", "^FH" & vCaractereFH)
            '=====  enviar impressora e gerar arquivos =====
            Dim NomeArquivoPRN As String = NomeArquivo
            Dim DirectoryPRN As String
            'Verificar diretório do arquivo PRN
            DirectoryPRN = NomeArquivoPRN.Substring(0, NomeArquivoPRN.LastIndexOf("\") + 1)
            'Criar arquivo ZPF


            Dim NomeArquivoZPF As String
            NomeArquivoZPF = DirectoryPRN & NomeZPL & ".zpf"

            ' The .zpf file is written before sending, so it exists even when sending fails; an
            ' existing file of the same name is overwritten.
            File.WriteAllText(NomeArquivoZPF, Codigonovo.Trim)

            Dim ZComando As New ZPL
            ' "Rede" sends over TCP to IP and Porta; "Windows" sends raw text through the named
            ' Windows printer. Any other type sends nothing, but both files are still written.
            If TipoDriver = "Rede" Then
                ' CInt(Porta) throws on a blank or non-numeric port; the exception skips the ITF
                ' file and is reported by the catch.
                Dim EnvioZebra As ZPL.RetornoZebra = ZComando.EnviaZebra(Codigonovo.Trim, IP, CInt(Porta))
                If EnvioZebra.xErro <> "" Then
                    MessageBox.Show(EnvioZebra.xErro)
                Else
                    MessageBox.Show("Arquivos criados e ZPF enviado.")
                End If
            ElseIf TipoDriver = "Windows" Then
                ' RawPrinterHelper returns False on failure instead of throwing, so the result is
                ' checked here.
                Dim Print As Boolean = RawPrinterHelper.SendStringToPrinter(Driver, Codigonovo.Trim)
                If Print = False Then
                    MessageBox.Show("Erro ao enviar utilizando driver.")
                Else
                    MessageBox.Show("Arquivos criados e ZPF enviado.")
                End If
            End If

            'Criar arquivo ITF
            VarITF = ""
            ' The ITF recalls the stored format with ^XF and selects ^CI27, then supplies one
            ' field line per DT row.
            VarITF += "/:NEW-PAGE" & vbNewLine
            VarITF += "/ ^FX[Recall]^FS" & vbNewLine
            VarITF += "/ ^XA" & vbNewLine
            VarITF += "/ ^XFE:" & NomeZPL & ".ZPL" & vbNewLine
            VarITF += "/ ^CI27" & vbNewLine

            For i = 0 To DT.Rows.Count - 1
                ' A DT row ("FN1", "Lote") produces "/ ^FN1^FH_^FDLote^FS", with _ as the hex
                ' escape for that field's data.
                VarITF += "/ ^" & DT.Rows(i).Item(0).ToString & "^FH_^FD" & DT.Rows(i).Item(1).ToString & "^FS" & vbNewLine
            Next

            VarITF += "/ ^XZ" & vbNewLine
            VarITF += "/ ^FX End of job"

            'Gerar arquivo
            Dim DirectoryITF As String = ""
            ' An empty path box falls back to the fixed ITF folder; a typed path gets a backslash
            ' appended, so it must be given without one.
            If txtPathITF.Text = "" Then
                DirectoryITF = "C:\Dalnovio\ITF\"
            Else
                DirectoryITF = txtPathITF.Text & "\"
            End If
            Dim NomeArquivoITF As String
            NomeArquivoITF = DirectoryITF & NomeZPL & ".itf"
            ' Written after sending, whether or not sending succeeded; a file with the same name
            ' is overwritten.
            File.WriteAllText(NomeArquivoITF, VarITF.Trim)

        Catch ex As Exception
            ' Any failure in the rewrite, file writes or sending ends up here, for one printer
            ' only; ButtonGerar_Click then goes on with the next printer.
            MessageBox.Show("Erro ao enviar " & ex.StackTrace & " - " & ex.Message)
        End Try
    End Sub


End Class
