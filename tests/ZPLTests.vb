Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Diagnostics

Public Class ZPLTests

    ''' <summary>
    ''' Accepts one connection on its own thread, and can first write negociacao and wait 500 ms. It
    ''' reads until the sender closes. The returned function joins the thread, so calling it blocks
    ''' until the transfer ends.
    ''' </summary>
    Private Shared Function Receber(ouvinte As TcpListener, Optional negociacao As Byte() = Nothing) As Func(Of Byte())
        Dim recebido As Byte() = Nothing
        Dim t As New Thread(Sub()
                                Using cliente = ouvinte.AcceptTcpClient(), destino As New MemoryStream
                                    If negociacao IsNot Nothing Then
                                        cliente.GetStream().Write(negociacao, 0, negociacao.Length)
                                        Thread.Sleep(500)
                                    End If
                                    cliente.GetStream().CopyTo(destino)
                                    recebido = destino.ToArray()
                                End Using
                            End Sub)
        t.Start()
        Return Function()
                   t.Join()
                   Return recebido
               End Function
    End Function

    <Fact>
    Public Sub EnviaZebraEntregaOTextoInteiroEGravaOLog()
        ' The default folder as MONO_IOMAP maps it. Directory.Exists and CreateDirectory are not mapped:
        ' a folder literally named "C:\Dalnovio\Logs" left by an earlier run is removed outside Mono.
        If Directory.Exists("C:/Dalnovio/Logs") Then Directory.Delete("C:/Dalnovio/Logs", True)
        Directory.CreateDirectory("C:/Dalnovio/Logs")
        If Directory.Exists("C:\Dalnovio\Logs") Then Process.Start("rmdir", "'C:\Dalnovio\Logs'").WaitForExit()
        Dim srv As New NorviNo.Serv
        ' Called before the send because the first Logging call only creates the config. The DEBUG
        ' line from the send is then written.
        srv.Logging(NorviNo.Serv.LogNivel.DEBUG, "inicio")
        Dim ouvinte As New TcpListener(IPAddress.Loopback, 0)
        ouvinte.Start()
        Dim recebido = Receber(ouvinte)
        Dim texto = "^XA" & vbCrLf & "^FO10,10^FDteste^FS" & vbCrLf & "^XZ"

        ' The result carries xOk and xErro, and it comes back only after the whole text has been
        ' written.
        Dim r = New NorviNo.ZPL().EnviaZebra(texto, "127.0.0.1", CType(ouvinte.LocalEndpoint, IPEndPoint).Port)

        Assert.True(r.xOk)
        Assert.Equal("", r.xErro)
        ' The bytes received equal the text exactly, with nothing added before or after.
        Assert.Equal(texto, Text.Encoding.ASCII.GetString(recebido()))
        ouvinte.Stop()
        Assert.Contains("DEBUG{Enviado com sucesso via socket.}", File.ReadAllText("C:\Dalnovio\Logs\log_" & DateTime.Now.ToString("ddMMyyyy") & ".log"))
    End Sub

    ''' <summary>Labels sent one after another: each send ends its reader thread, and the process lives on.</summary>
    <Fact>
    Public Sub EnviaZebraMuitasVezesSeguidas()
        Dim ouvinte As New TcpListener(IPAddress.Loopback, 0)
        ouvinte.Start()
        ' Drains one connection at a time, without end. Stop makes AcceptTcpClient throw, which
        ' ends the loop, and IsBackground keeps this thread from holding the process open.
        Dim impressora As New Thread(Sub()
                                         Try
                                             Do
                                                 Using cliente = ouvinte.AcceptTcpClient()
                                                     cliente.GetStream().CopyTo(Stream.Null)
                                                 End Using
                                             Loop
                                         Catch ex As Exception
                                         End Try
                                     End Sub) With {.IsBackground = True}
        impressora.Start()
        ' Because the reader takes one connection at a time, each send must close its socket
        ' before the next one can be accepted.
        For i = 1 To 2000
            Assert.True(New NorviNo.ZPL().EnviaZebra("^XA^XZ", "127.0.0.1", CType(ouvinte.LocalEndpoint, IPEndPoint).Port).xOk)
        Next
        ouvinte.Stop()
    End Sub

    <Fact>
    Public Sub EnviaZebraAPortaFechadaDaErro()
        ' Nothing listens on that port, so the connect fails. xOk is False and the error text is
        ' not empty.
        Dim r = New NorviNo.ZPL().EnviaZebra("^XA^XZ", "127.0.0.1", PortaFechada())
        Assert.False(r.xOk)
        Assert.NotEqual("", r.xErro)
    End Sub

    ''' <summary>
    ''' The printer negotiates while a long label is being sent, binary (option byte 0) among the options;
    ''' the reader thread answers in one write.
    ''' </summary>
    <Fact>
    Public Sub EnviaZebraRespondeANegociacaoTelnet()
        ' The fake printer writes these bytes before reading; resposta is what EnviaZebra must
        ' send back.
        Dim negociacao As Byte() = {255, 253, 0, 255, 253, 24, 255, 253, 31, 255, 253, 99, 255, 251, 1, 255, 250, 24, 1, 255, 240}
        Dim resposta As Byte() = {255, 251, 0, 255, 251, 24, 255, 251, 31, 255, 250, 31, 0, 132, 0, 0, 255, 240, 255, 252, 99, 255, 253, 1,
                                  255, 250, 24, 0, 86, 84, 49, 48, 48, 255, 240}
        Dim ouvinte As New TcpListener(IPAddress.Loopback, 0)
        ouvinte.Start()
        Dim recebido = Receber(ouvinte, negociacao)

        ' The 16 million-character label keeps the send running while the negotiation arrives.
        Call New NorviNo.ZPL().EnviaZebra(New String("A"c, 16000000), "127.0.0.1", CType(ouvinte.LocalEndpoint, IPEndPoint).Port)

        Dim dados = recebido()
        ouvinte.Stop()
        ' resposta holds no byte 65, the letter A. So the length shows that every A arrived with
        ' no extra bytes, and removing the A's leaves exactly resposta, in order.
        Assert.Equal(16000000 + resposta.Length, dados.Length)
        Assert.Equal(resposta, dados.Where(Function(b) b <> 65).ToArray())
    End Sub

End Class
