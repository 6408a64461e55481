' Groups several helpers. Logging writes to a daily log file, controlled by an XML config. Other
' helpers pull a tag's text out of an XML string, rewrite accented characters as underscore hex
' escapes, split text into fixed-width lines, pad comma decimals and double apostrophes. Logging
' stores the chosen folder in LocalPasta, and the config readers, CriarConfig and PastaCriar all
' build their paths from it, so they depend on Logging setting it first. On each call the config
' is read before anything else; if it is missing or invalid it is rewritten with defaults, and the
' line is appended only when logging is active and the level passes.
Imports System.Text
Imports ADODB
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.IO
Imports System.Xml
Imports C1.Win.C1FlexGrid
Imports System.Xml.XPath
Imports System.Globalization.CultureInfo
Imports System.Windows
Imports C1.Win.C1Input
Imports System.Net.NetworkInformation
Imports System.Drawing.Printing

Public Class Serv

#Region "Variáveis"
    'Pasta Local
    Private LocalPasta As String = ""

#End Region

#Region "Log"

    ''' <summary>Nível de log</summary>
    Public Enum LogNivel
        ''' <summary>
        ''' Lower values are more severe. A message is written when the configured level is
        ''' numerically at least the message level, so TRACE (6) lets every message through and
        ''' FATAL (1) only fatal ones.
        ''' </summary>
        FATAL = 1
        ERRO = 2
        WARN = 3
        INFO = 4
        DEBUG = 5
        TRACE = 6
    End Enum

    ''' <summary>Pode ser usado para gravar log em arquivo.</summary>
    ''' <param name="nivelSolicitado">Nível da mensagem.</param>
    ''' <param name="mensagem">Mensagem</param>
    ''' <param name="local">Caminho para a localização para o arquivo de log.</param>
    Public Sub Logging(nivelSolicitado As LogNivel, mensagem As String, Optional local As String = "")
        ' Every exception is swallowed, so a missing folder, locked file or config failure never
        ' reaches the caller; the message is simply lost.
        Try

            ' An empty argument selects the default folder. The config file is read from the
            ' chosen folder, so each folder has its own LogDalnovio.xml.
            If local <> "" Then
                LocalPasta = local
            Else
                LocalPasta = "C:\Dalnovio\Logs"
            End If


            Dim status As Boolean = BuscarConfiguracaoAtivo()
            Dim nivelAtual As LogNivel = BuscarConfiguracaoNivel()
            ' Example: with Nivel WARN (3) in the config, an ERRO (2) message is written and a
            ' DEBUG (5) message is dropped.
            If status = True AndAlso nivelAtual >= nivelSolicitado Then
                ' The timestamp uses a 12-hour clock with an AM/PM designator. The level name and
                ' the message, in braces, follow the time, as in "... - INFO{texto}".
                Dim x As String() = {((DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss.fff tt")) & " - " & nivelSolicitado.ToString() & "{" & mensagem & "}")}
                PastaCriar(local)
                ' There is one file per day, named log_ddMMyyyy.log, and each call appends to it.
                Dim arquivoNome As String = LocalPasta & "\log_" + (DateTime.Now.ToString("ddMMyyyy") + ".log")
                File.AppendAllLines(arquivoNome, x)

            End If

        Catch
        End Try
    End Sub

    Private Sub PastaCriar(local As String)

        If Not Directory.Exists(LocalPasta) Then
            Directory.CreateDirectory(LocalPasta)

        End If

    End Sub

    ''' <summary>Retorna se o log está ativo no arquivo.</summary>
    ''' <returns>Retorna True se o log estiver ativo.</returns>
    Protected Function BuscarConfiguracaoAtivo() As Boolean

        Dim xml As XElement

        Try

            xml = XElement.Load(LocalPasta & "\LogDalnovio.xml")
            ' A missing file or a non-boolean Ativo rewrites the default config and reports
            ' logging as off. The call that triggers the rewrite therefore logs nothing.
            Return Convert.ToBoolean(xml.Element("Ativo").Value)
        Catch ex As Exception
            CriarConfig()
            Return False
        End Try
    End Function


    ''' <summary>Retorna nível de log gravado no arquivo.</summary>
    ''' <returns>Retorna nível de log.</returns>
    Protected Function BuscarConfiguracaoNivel() As LogNivel

        Dim xml As XElement

        Try

            xml = XElement.Load(LocalPasta & "\LogDalnovio.xml")
            Dim nivelTexto As String = xml.Element("Nivel").Value
            ' Case is ignored. A name that is not a LogNivel member throws, which leads to the
            ' rewrite and the INFO default.
            Return [Enum].Parse(GetType(LogNivel), nivelTexto, True)

        Catch ex As Exception
            CriarConfig()
            Return LogNivel.INFO
        End Try
    End Function

    ''' <summary>
    ''' Cria o arquivo de configuração do log.
    ''' </summary>
    Private Sub CriarConfig()

        ' This writer replaces any existing file. A config with only one bad element therefore
        ' loses both settings and gets Ativo True and Nivel TRACE.
        Dim xtw As New XmlTextWriter(LocalPasta & "\LogDalnovio.xml", System.Text.Encoding.UTF8)

        xtw.WriteStartElement("LogDalnovio") 'Começa a escrever
        xtw.WriteElementString("Ativo", "True")
        xtw.WriteComment("FATAL, ERRO, WARN, INFO, DEBUG, TRACE")
        xtw.WriteElementString("Nivel", "TRACE")
        xtw.WriteEndElement() 'Fecha a tag
        xtw.Close() 'Fecha o objeto e o arquivo

    End Sub

#End Region

#Region "Tratativa XML"
    Public Function TratamentoXML(XMLRecebido As String, Tag As String, LastIndex As Boolean) As String
        Try


            Dim ValorTratado As String = ""

            ' The first branch uses the first occurrence of the tag and the LastIndex branch the
            ' last one; an empty input or tag yields "".
            If XMLRecebido.Length > 0 And Tag.Length > 0 And LastIndex = False Then
                Dim TamanhoTag As Integer = Tag.Length + 2
                ' The opening tag's length is Tag.Length + 2, covering "<" and ">". Example:
                ' "<a><b>12</b></a>" with Tag "b" starts at 3 + 3 = 6, runs to the "</b>" at index
                ' 8, and returns "12". A missing closing tag gives a negative length, which
                ' throws, and the catch returns "".
                ValorTratado = XMLRecebido.Substring(XMLRecebido.IndexOf("<" & Tag & ">") + TamanhoTag, XMLRecebido.IndexOf("</" & Tag & ">") - (XMLRecebido.IndexOf("<" & Tag & ">") + TamanhoTag))
            Else
                If XMLRecebido.Length > 0 And Tag.Length > 0 And LastIndex = True Then
                    Dim TamanhoTag As Integer = Tag.Length + 2
                    ValorTratado = XMLRecebido.Substring(XMLRecebido.LastIndexOf("<" & Tag & ">") + TamanhoTag, XMLRecebido.LastIndexOf("</" & Tag & ">") - (XMLRecebido.LastIndexOf("<" & Tag & ">") + TamanhoTag))
                Else
                    ValorTratado = ""
                End If
            End If

            Return ValorTratado

        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

#Region "Tag  Receita"
    ''' <summary>
    ''' Each listed character becomes its UTF-8 bytes written as "_xx" hex pairs. For example, ç is
    ''' C3 A7 in UTF-8, so it becomes "_c3_a7". Characters not in the list, such as ü or Ò, pass
    ''' through unchanged.
    ''' </summary>
    Public Function AlteraZPLAcentos(ByVal codZPL As String) As String
        Dim tmpZPL As String = codZPL
        tmpZPL = tmpZPL.Replace("à", "_c3_a0")
        tmpZPL = tmpZPL.Replace("á", "_c3_a1")
        tmpZPL = tmpZPL.Replace("ã", "_c3_a3")
        tmpZPL = tmpZPL.Replace("â", "_c3_a2")
        tmpZPL = tmpZPL.Replace("À", "_c3_80")
        tmpZPL = tmpZPL.Replace("Á", "_c3_81")
        tmpZPL = tmpZPL.Replace("Ã", "_c3_83")
        tmpZPL = tmpZPL.Replace("Â", "_c3_82")
        tmpZPL = tmpZPL.Replace("è", "_c3_a8")
        tmpZPL = tmpZPL.Replace("é", "_c3_a9")
        tmpZPL = tmpZPL.Replace("ê", "_c3_aa")
        tmpZPL = tmpZPL.Replace("È", "_c3_88")
        tmpZPL = tmpZPL.Replace("É", "_c3_89")
        tmpZPL = tmpZPL.Replace("Ê", "_c3_8a")
        tmpZPL = tmpZPL.Replace("ì", "_c3_ac")
        tmpZPL = tmpZPL.Replace("í", "_c3_ad")
        tmpZPL = tmpZPL.Replace("Í", "_c3_8d")
        tmpZPL = tmpZPL.Replace("ò", "_c3_b2")
        tmpZPL = tmpZPL.Replace("ó", "_c3_b3")
        tmpZPL = tmpZPL.Replace("õ", "_c3_b5")
        tmpZPL = tmpZPL.Replace("ô", "_c3_b4")
        tmpZPL = tmpZPL.Replace("Ó", "_c3_93")
        tmpZPL = tmpZPL.Replace("Õ", "_c3_95")
        tmpZPL = tmpZPL.Replace("Ô", "_c3_94")
        tmpZPL = tmpZPL.Replace("ù", "_c3_b9")
        tmpZPL = tmpZPL.Replace("ú", "_c3_ba")
        tmpZPL = tmpZPL.Replace("Ù", "_c3_99")
        tmpZPL = tmpZPL.Replace("Ú", "_c3_9a")
        tmpZPL = tmpZPL.Replace("ç", "_c3_a7")
        tmpZPL = tmpZPL.Replace("Ç", "_c3_87")
        tmpZPL = tmpZPL.Replace("°", "_c2_b0")
        tmpZPL = tmpZPL.Replace("Ø", "_c3_98")

        Return tmpZPL
    End Function

    ''' <summary>
    ''' LineLength must be greater than zero. Example: "0123456789" with 4 gives "0123", "4567" and
    ''' "89", each on its own line; "01234567" with 4 gives two lines.
    ''' </summary>
    Public Function SplitatLength(ByVal LineLength As Integer, ByVal InputString As String) As String
        Dim sb As New StringBuilder
        Dim j As Integer = InputString.Length
        ' Every chunk, the last one included, gets a line break, and an empty input returns "".
        For i As Integer = 0 To j - 1 Step LineLength
            If (i + LineLength) <= InputString.Length Then
                sb.AppendLine(InputString.Substring(i, LineLength))
            Else
                sb.AppendLine(InputString.Substring(i, InputString.Length - i))
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Returns tam characters starting at the zero-based posini, or the rest of the string when
    ''' fewer remain. Example: "ABCDEFG" with posini 2 and tam 3 gives "CDE"; with posini 5 and tam
    ''' 4 only 2 characters remain, so it gives "FG".
    ''' </summary>
    Public Function quebraLinha(ByVal sString As String, ByVal posini As Integer, ByVal tam As Integer) As String
        Logging(Serv.LogNivel.TRACE, "Tamanho String [" & Len(sString) & "] Posição inicial [" & posini & "] Tamanho [" & tam & "]", "")
        ' A posini equal to the length passes this check and yields "" from Substring.
        If Not posini > Len(sString) Then
            If Len(sString) - posini < tam Then
                Return sString.Substring(posini)
            Else
                Logging(Serv.LogNivel.TRACE, "Tamanho [" & tam & "]", "")
                If tam <= 0 Then
                    tam = 1
                End If
                Return sString.Substring(posini, tam)
            End If
        Else
            Logging(Serv.LogNivel.TRACE, "SERV:quebraLinha:Posição inicial maior que o tamanho da string:Tamanho String [" & Len(sString) & "] Posição inicial [" & posini & "]", "")
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Pads the part after the comma to at least three digits and leaves longer fractions
    ''' untouched. Example: "12,5" has one decimal, so CasasDecimais is 2 and the loop runs for 2
    ''' and 3, giving "12,500". Likewise "12," becomes "12,000", and text without a comma gets
    ''' ",000" appended.
    ''' </summary>
    Public Function TrataDecimalPeso(Peso As String) As String

        Dim PesoTotalString As String = Peso

        Logging(Serv.LogNivel.TRACE, $"PesoTotalString [{PesoTotalString}] - 1")

        If PesoTotalString.Contains(",") Then
            Dim PesoTotalString2 As String = PesoTotalString.Substring(PesoTotalString.IndexOf(",") + 1)
            Logging(Serv.LogNivel.TRACE, $"PesoTotalString2 [{PesoTotalString2}] - 1")

            Dim CasasDecimais As Integer = PesoTotalString2.Length + 1
            For ii As Integer = CasasDecimais To 3
                PesoTotalString = PesoTotalString & "0"
            Next
            Logging(Serv.LogNivel.TRACE, $"PesoTotalString [{PesoTotalString}] - 2")
        Else
            PesoTotalString = PesoTotalString & ",000"
            Logging(Serv.LogNivel.TRACE, $"PesoTotalString [{PesoTotalString}] - 3")
        End If
        Return PesoTotalString

    End Function

#End Region

    Public Function TrataDecimal(Valor As String, QuantidadeCasas As Integer)

        ' Dots become commas before FormatNumber reads the text with the current culture. Under a
        ' comma-decimal culture, "1.5" with 2 places gives "1,50".
        Return FormatNumber(Valor.Replace(".", ","), QuantidadeCasas)
    End Function

    ''' <summary>
    ''' Doubles each apostrophe so the text can sit inside a single-quoted SQL literal, so "a'b"
    ''' becomes "a''b". Mid is one-based, and DBNull returns "".
    ''' </summary>
    Shared Function DoubleApice(xString)
        Dim digitado As String = xString.ToString,
            buffer As Object = "", ii As Integer, jj As Integer

        If IsDBNull(xString) Then
            Return ""
        End If

        jj = Len(digitado)

        For ii = 1 To jj
            If Mid(digitado, ii, 1) = "'" Then
                buffer = buffer & "''"
            Else
                buffer = buffer + Mid(digitado, ii, 1)
            End If
        Next

        Return buffer

    End Function

End Class
