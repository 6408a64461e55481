Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Tests of FormEnvioSAP. Each one seeds the etiquetas, etiquetasmov and printers tables, then
''' drives the form's two grids and its button. It then checks what was produced: the .zpf, the
''' .itf, the bytes sent over the socket and the spool file.
''' </summary>
Public Class FormEnvioSAPTests

    ''' <summary>
    ''' Shown once for each ticked printer that succeeds, so two printers give two copies in the
    ''' list that Gerar returns.
    ''' </summary>
    Private Const Sucesso As String = "Arquivos criados e ZPF enviado."

    ' CRLF template: text before ^XA, ^FH\, ^FDFN, ^FD>:FN, ^CI28^FD, a lone ^CI28 and accents.
    Private Const Modelo As String = "CT~~CD,~CC^~CT~" & vbCrLf & "^FXcabecalho^FS" & vbCrLf & "^XA" & vbCrLf &
        "^CI28" & vbCrLf & "^FO50,50^A0N,30,30^FH\^FDFN1^FS" & vbCrLf & "^FO50,100^CI28^FDDescrição^FS" & vbCrLf &
        "^FO50,150^BCN,100^FD>:FN2^FS" & vbCrLf & "^XZ"
    ''' <summary>
    ''' The expected conversion of Modelo. The text before ^XA and the header are dropped, and
    ''' ^DFE:&lt;NAME&gt;.ZPL^FS is put after ^XA. The lone ^CI28 becomes ^CI27 and ^FH\ becomes
    ''' ^FH_. Both ^FDFN and ^FD&gt;:FN become ^FN. ^CI28^FD becomes ^CI13^FD, and the accents
    ''' become the same _hex codes that ModuloAcentosZPL.AlteraZPLAcentos gives.
    ''' </summary>
    Private Const Zpf As String = "^XA" & vbCrLf & "^DFE:CAIXA.ZPL^FS" & vbCrLf & "^CI27" & vbCrLf &
        "^FO50,50^A0N,30,30^FH_^FN1^FS" & vbCrLf & "^FO50,100^CI13^FDDescri_87_C6o^FS" & vbCrLf &
        "^FO50,150^BCN,100^FN2^FS" & vbCrLf & "^XZ"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with empty output folders
    ''' and tables. Auxiliar turns off parallel runs, so tests that share these folders and tables
    ''' never overlap.
    ''' </summary>
    Public Sub New()
        For Each pasta In {"C:/Dalnovio/Printers", "C:/Dalnovio/ITF", "C:/Dalnovio/Logs", "spool", "itf"}
            If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
            Directory.CreateDirectory(pasta)
        Next
        ' Only ids below 100 are removed, which leaves the rows of label 101 that
        ' FrmEtiquetasMovTests owns.
        Executar("delete from etiquetasmov where idEtiquetas < 100")
        Executar("delete from etiquetas")
        Executar("delete from printers")
    End Sub

    Private Sub NovaEtiqueta(id As Integer, nome As String, zpl As String)
        ' Backslashes are doubled because MySQL string literals treat \ as an escape. Without
        ' this, the ^FH\ in Modelo would lose its backslash.
        Executar("insert into etiquetas (idEtiquetas, Nome, CodZPL) values (" & id & ", '" & nome & "', '" & zpl.Replace("\", "\\") & "')")
        ' Gives every label two fields, FN1 from oplote and FN2 from codigo. The expected .itf
        ' writes these CampoInterno names as the ^FD data.
        Executar("insert into etiquetasmov (idEtiquetas, Campo, CampoZPL, CampoInterno) values (" & id & ", 'Lote', 'FN1', 'oplote'), (" & id & ", 'Codigo', 'FN2', 'codigo')")
    End Sub

    Private Sub NovaImpressora(nome As String, tipo As String, Optional porta As String = "", Optional printerWindows As String = "")
        ' Every printer points at 127.0.0.1. The port is stored as text, so the empty default lets
        ' ErrosTerminamEmMensagem force a failure.
        Executar("insert into printers (Nome, ip, Porta, PrinterWindows, TipoPrinter) values ('" & nome & "', '127.0.0.1', '" & porta & "', '" & printerWindows & "', '" & tipo & "')")
    End Sub

    ''' <summary>Opens the form, ticks every label and printer, clicks the button: the messages shown.</summary>
    Private Function Gerar(Optional pastaITF As String = "", Optional impressoraSemNome As Boolean = False) As List(Of String)
        Dim frm As New NorviNo.FormEnvioSAP
        ' The form must be shown so that its grids get loaded.
        frm.Show()
        ' Ticking the printer grid's new-row line adds a row with no name.
        If impressoraSemNome Then frm.DataGridViewImpressora.Rows.Add()
        For Each grade In {frm.DataGridViewEtiquetas, frm.DataGridViewImpressora}
            For Each linha As DataGridViewRow In grade.Rows
                ' Column 1 holds the tick box; column 0 holds the name, as the nomes lambda reads
                ' it.
                If Not linha.IsNewRow Then linha.Cells(1).Value = True
            Next
        Next
        frm.txtPathITF.Text = pastaITF
        Using msg As New Mensagens
            ' PerformClick runs the handler before it returns. Meanwhile the Mensagens timer
            ' answers each message box, so Textos holds their texts in order.
            frm.ButtonGerar.PerformClick()
            frm.Close()
            Return msg.Textos
        End Using
    End Function

    <Fact>
    Public Sub AbrirListaEtiquetasPorNomeEImpressoras()
        NovaEtiqueta(1, "Pallet", "^XA^XZ")
        NovaEtiqueta(2, "Caixa", "^XA^XZ")
        NovaImpressora("Zebra1", "Rede")
        NovaImpressora("ZebraWin", "Windows")
        Dim frm As New NorviNo.FormEnvioSAP
        frm.Show()
        Dim nomes = Function(g As DataGridView) g.Rows.Cast(Of DataGridViewRow).Where(Function(l) Not l.IsNewRow).Select(Function(l) l.Cells(0).Value).ToArray()
        ' The labels come out sorted by name: Caixa before Pallet, although Pallet was inserted
        ' first.
        Assert.Equal({"Caixa", "Pallet"}, nomes(frm.DataGridViewEtiquetas))
        Assert.Equal({"Zebra1", "ZebraWin"}, nomes(frm.DataGridViewImpressora))
        ' Moving the current cell onto row 1's tick column must not throw.
        frm.DataGridViewEtiquetas.CurrentCell = frm.DataGridViewEtiquetas.Rows(1).Cells(1)
        frm.Close()
    End Sub

    <Fact>
    Public Sub GerarEnviaOZpfAImpressoraDeRedeEWindowsEGravaArquivos()
        NovaEtiqueta(1, "Caixa", Modelo)
        Dim ouvinte As New TcpListener(IPAddress.Loopback, 0)
        ouvinte.Start()
        ' Port 0 lets the OS pick a free port. The connection waits in the backlog until Gerar
        ' returns, and ReadToEnd ends only after the form closes its side.
        NovaImpressora("Zebra1", "Rede", CType(ouvinte.LocalEndpoint, IPEndPoint).Port)
        NovaImpressora("ZebraWin", "Windows", printerWindows:="ZDesigner")

        Assert.Equal({Sucesso, Sucesso}, Gerar())

        ' The .zpf is named after the label, upper-cased, under the Printers folder.
        Assert.Equal(Zpf, File.ReadAllText("C:\Dalnovio\Printers\CAIXA.zpf"))
        Using cliente = ouvinte.AcceptTcpClient(), leitor As New StreamReader(cliente.GetStream())
            Assert.Equal(Zpf, leitor.ReadToEnd())
        End Using
        ouvinte.Stop()
        Assert.Equal(Zpf, File.ReadAllText("spool/ZDesigner.prn"))
        ' In the .itf every line starts with "/ ". ^XF recalls the stored format, and each
        ' etiquetasmov row gives one ^FN line with its CampoInterno as the data.
        Assert.Equal("/:NEW-PAGE" & vbCrLf & "/ ^FX[Recall]^FS" & vbCrLf & "/ ^XA" & vbCrLf & "/ ^XFE:CAIXA.ZPL" & vbCrLf &
                     "/ ^CI27" & vbCrLf & "/ ^FN1^FH_^FDoplote^FS" & vbCrLf & "/ ^FN2^FH_^FDcodigo^FS" & vbCrLf &
                     "/ ^XZ" & vbCrLf & "/ ^FX End of job", File.ReadAllText("C:\Dalnovio\ITF\CAIXA.itf"))
    End Sub

    <Fact>
    Public Sub ItfVaiParaAPastaDigitadaEZpfDeTextoLF()
        NovaEtiqueta(1, "Pallet", "^XA" & vbLf & "^FO10,10^FDFN1^FS" & vbLf & "^XZ")
        NovaImpressora("ZebraWin", "Windows", printerWindows:="ZDesigner")
        ' A folder typed into txtPathITF replaces the default .itf folder.
        Assert.Equal({Sucesso}, Gerar(Path.GetFullPath("itf")))
        Assert.True(File.Exists("itf/PALLET.itf"))
        Assert.False(File.Exists("C:/Dalnovio/ITF/PALLET.itf"))
        ' LF-only template lines still come out joined with CRLF. With no ^CI in the template, no
        ' ^CI27 line appears.
        Assert.Equal("^XA" & vbCrLf & "^DFE:PALLET.ZPL^FS" & vbCrLf & "^FO10,10^FN1^FS" & vbCrLf & "^XZ", File.ReadAllText("spool/ZDesigner.prn"))
    End Sub

    <Fact>
    Public Sub ErrosTerminamEmMensagem()
        ' A template with no ^XA writes no file.
        NovaEtiqueta(1, "SemXA", "^FO10,10^FDFN1^FS")
        NovaImpressora("ZebraWin", "Windows", printerWindows:="ZDesigner")
        ' Single holds because exactly one printer is ticked.
        Assert.StartsWith("Erro ao enviar", Gerar().Single())
        Assert.False(File.Exists("C:/Dalnovio/Printers/SEMXA.zpf"))

        ' An unreachable printer shows the socket's error; the files are still written.
        Executar("delete from printers")
        NovaEtiqueta(2, "Caixa", Modelo)
        ' PortaFechada gives a port where nothing listens, so the connect fails.
        NovaImpressora("Zebra1", "Rede", PortaFechada())
        ' Removing SemXA leaves Caixa as the only label generated.
        Executar("delete from etiquetas where Nome = 'SemXA'")
        Dim texto = Gerar().Single()
        Assert.NotEqual(Sucesso, texto)
        Assert.DoesNotContain("Erro ao enviar", texto)
        Assert.True(File.Exists("C:/Dalnovio/ITF/CAIXA.itf"))

        ' An empty port ends the call before the .itf.
        File.Delete("C:/Dalnovio/ITF/CAIXA.itf")
        ' An empty port makes the send fail before anything is connected.
        Executar("update printers set Porta = ''")
        Assert.StartsWith("Erro ao enviar", Gerar().Single())
        Assert.False(File.Exists("C:/Dalnovio/ITF/CAIXA.itf"))

        ' A ticked printer row with no name stops the loop with a message of its own.
        Executar("delete from printers")
        ' Only the added unnamed row is ticked, because the printers table is empty.
        Assert.NotEqual(Sucesso, Gerar(impressoraSemNome:=True).Single())
    End Sub

End Class
