Imports System.Globalization
Imports System.Threading

Public Class ServTests

    ''' <summary>
    ''' A new folder for each instance keeps the tests' log and config files apart.
    ''' </summary>
    Private ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "norvino-log-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Srv As New NorviNo.Serv

    Public Sub New()
        Directory.CreateDirectory(Pasta)
    End Sub

    Private Function Log() As String
        Dim arquivo = Path.Combine(Pasta, "log_" & DateTime.Now.ToString("ddMMyyyy") & ".log")
        Return If(File.Exists(arquivo), File.ReadAllText(arquivo), "")
    End Function

    Private Sub Configurar(ativo As String, nivel As String)
        File.WriteAllText(Path.Combine(Pasta, "LogDalnovio.xml"), "<LogDalnovio><Ativo>" & ativo & "</Ativo><Nivel>" & nivel & "</Nivel></LogDalnovio>")
    End Sub

    <Fact>
    Public Sub LoggingCriaAConfiguracaoEDepoisGravaALinha()
        ' The first call only creates LogDalnovio.xml and writes no line; the second call writes
        ' the line.
        Srv.Logging(NorviNo.Serv.LogNivel.INFO, "primeira", Pasta)
        Assert.True(File.Exists(Path.Combine(Pasta, "LogDalnovio.xml")))
        Assert.Equal("", Log())
        Srv.Logging(NorviNo.Serv.LogNivel.INFO, "segunda", Pasta)
        Assert.EndsWith(" - INFO{segunda}" & Environment.NewLine, Log())
    End Sub

    <Fact>
    Public Sub LoggingSegueAtivoENivel()
        ' When Ativo is False, nothing is written, not even FATAL.
        Configurar("False", "TRACE")
        Srv.Logging(NorviNo.Serv.LogNivel.FATAL, "inativo", Pasta)
        Configurar("True", "ERRO")
        ' With level ERRO, WARN is dropped but ERRO is written, so only lines at or above the set
        ' level are kept.
        Srv.Logging(NorviNo.Serv.LogNivel.WARN, "acima", Pasta)
        Assert.Equal("", Log())
        Srv.Logging(NorviNo.Serv.LogNivel.ERRO, "igual", Pasta)
        Assert.EndsWith(" - ERRO{igual}" & Environment.NewLine, Log())

        Configurar("True", "XYZ")
        Srv.Logging(NorviNo.Serv.LogNivel.INFO, "nivel ruim", Pasta)
        ' An unknown level in the config is written back as TRACE.
        Assert.Equal("TRACE", XElement.Load(Path.Combine(Pasta, "LogDalnovio.xml")).Element("Nivel").Value)
    End Sub

    <Fact>
    Public Sub TratamentoXML()
        Dim xml = "<r><a>1</a><a>2</a></r>"
        ' True returns the last matching tag and False the first; a tag that is missing gives "".
        Assert.Equal("1", Srv.TratamentoXML(xml, "a", False))
        Assert.Equal("2", Srv.TratamentoXML(xml, "a", True))
        Assert.Equal("", Srv.TratamentoXML(xml, "b", False))
    End Sub

    <Fact>
    Public Sub AlteraZPLAcentosDoServEDoModulo()
        ' Serv writes two lowercase hex pairs for each accented letter. The module writes one
        ' uppercase pair, such as ã to _C6.
        Assert.Equal("P_c3_a3o _c3_a7 _c2_b0", Srv.AlteraZPLAcentos("Pão ç °"))
        Assert.Equal("P_C6o _87 _A7 T_A1tulo _E0leo", NorviNo.ModuloAcentosZPL.AlteraZPLAcentos("Pão ç º Título Óleo"))
    End Sub

    <Fact>
    Public Sub SplitatLengthEQuebraLinha()
        Dim nl = Environment.NewLine
        ' Every chunk ends with NewLine, the last one too.
        Assert.Equal("0123" & nl & "4567" & nl, Srv.SplitatLength(4, "01234567"))
        Assert.Equal("0123" & nl & "4567" & nl & "89" & nl, Srv.SplitatLength(4, "0123456789"))
        ' The start is zero-based: position 2 gives "CDE". A length past the end is cut off there,
        ' and a start past the end gives "".
        Assert.Equal("CDE", Srv.quebraLinha("ABCDEF", 2, 3))
        Assert.Equal("CDEF", Srv.quebraLinha("ABCDEF", 2, 10))
        Assert.Equal("", Srv.quebraLinha("ABCDEF", 7, 1))
    End Sub

    <Fact>
    Public Sub DecimaisEApices()
        ' The weight is padded to three decimals, but extra decimals are kept.
        Assert.Equal("12,500", Srv.TrataDecimalPeso("12,5"))
        Assert.Equal("12,000", Srv.TrataDecimalPeso("12"))
        Assert.Equal("12,3456", Srv.TrataDecimalPeso("12,3456"))
        Dim cultura = Thread.CurrentThread.CurrentCulture
        Try
            ' The culture is pinned to pt-BR so that "12.5" comes out with a comma. Finally
            ' restores it for the later tests.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
            Assert.Equal("12,50", Srv.TrataDecimal("12.5", 2))
        Finally
            Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' Single quotes are doubled; DBNull gives "".
        Assert.Equal("d''agua", NorviNo.Serv.DoubleApice("d'agua"))
        Assert.Equal("", NorviNo.Serv.DoubleApice(DBNull.Value))
    End Sub

End Class
