Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Sends a printer command string over raw TCP and answers the Telnet option negotiation the
''' printer sends while the connection is open.
''' </summary>
Public Class ZPL

    Private srv As New Serv

    ''' <summary>Estrutura de Retornos.</summary>
    Public Structure RetornoZebra
        Public xOk As Boolean
        Public xErro As String
    End Structure

    'TELNET
    Const OPT_BIN = 0           'Hexadecimal: 00
    Const OPT_ECHO = 1          'Hexadecimal: 01
    Const OPT_RECN = 2          'Hexadecimal: 02
    Const OPT_SUPP = 3          'Hexadecimal: 03
    Const OPT_APRX = 4          'Hexadecimal: 04
    'RFC 860
    Const OPT_STAT = 5          'Hexadecimal: 05
    Const OPT_TIM = 6           'Hexadecimal: 06
    Const OPT_REM = 7           'Hexadecimal: 07
    'RFC 652
    Const OPT_OLW = 8           'Hexadecimal: 08
    Const OPT_OPS = 9           'Hexadecimal: 09
    'RFC 653
    Const OPT_OCRD = 10         'Hexadecimal: 0A
    'RFC 654
    Const OPT_OHT = 11          'Hexadecimal: 0B
    Const OPT_OHTD = 12         'Hexadecimal: 0C
    'RFC 655
    Const OPT_OFD = 13          'Hexadecimal: 0D
    'RFC 656
    Const OPT_OVT = 14          'Hexadecimal: 0E
    Const OPT_OVTD = 15         'Hexadecimal: 0F
    'RFC 657
    Const OPT_OLD = 16          'Hexadecimal: 10
    'RFC 698
    Const OPT_EXT = 17          'Hexadecimal: 11
    'RFC 727
    Const OPT_LOGO = 18         'Hexadecimal: 12
    Const OPT_BYTE = 19         'Hexadecimal: 13
    'RFC 735
    Const OPT_DATA = 20         'Hexadecimal: 14
    'RFC 736
    Const OPT_SUP = 21          'Hexadecimal: 15
    Const OPT_SUPO = 22         'Hexadecimal: 16
    'RFC 749
    Const OPT_SNDL = 23         'Hexadecimal: 17
    'RFC 779
    Const OPT_TERM = 24         'Hexadecimal: 18
    'RFC 885
    Const OPT_EOR = 25          'Hexadecimal: 19
    'RFC 927
    Const OPT_TACACS = 26       'Hexadecimal: 1A
    'RFC 933
    Const OPT_OM = 27           'Hexadecimal: 1B
    'RFC 946
    Const OPT_TLN = 28          'Hexadecimal: 1C
    'RFC 1041
    Const OPT_3270 = 29         'Hexadecimal: 1D
    'RFC 1043
    Const OPT_X3 = 30           'Hexadecimal: 1E
    'RFC 1073
    Const OPT_NAWS = 31         'Hexadecimal: 1F
    'RFC 1079
    Const OPT_TS = 32           'Hexadecimal: 20
    'RFC 1091
    Const OPT_RFC = 33          'Hexadecimal: 21
    'RFC 1184
    Const OPT_LINE = 34         'Hexadecimal: 22
    'RFC 1372
    Const OPT_XDL = 35          'Hexadecimal: 23
    'RFC 1408
    Const OPT_ENVIR = 36        'Hexadecimal: 24
    'RFC 1571
    Const OPT_AUTH = 37         'Hexadecimal: 25
    'TELCOM OPTION RFC 5135
    Const OPT_NENVIR = 39       'Hexadecimal: 27
    'Flags for EOR_OPT
    Const CMD_SE = 240          'Hexadecimal: F0		End of Subcommand
    Const CMD_NOP = 241         'Hexadecimal: F1		No Operation
    Const CMD_DM = 242          'Hexadecimal: F2		Data Mark
    Const CMD_BRK = 243         'Hexadecimal: F3		Operator pressed the Break key
    Const CMD_IP = 244          'Hexadecimal: F4		Interrupt Process
    Const CMD_AO = 245          'Hexadecimal: F5		Abort Output
    Const CMD_AYT = 246         'Hexadecimal: F6		Are you there? Solicita uma resposta demonstrando que está vivo.
    Const CMD_EC = 247          'Hexadecimal: F7		Erase Character
    Const CMD_EL = 248          'Hexadecimal: F8		Erase Line
    Const CMD_GA = 249          'Hexadecimal: F9		Go Ahead
    Const CMD_SB = 250          'Hexadecimal: FA		Subnegotiation Begins
    Const CMD_WILL = 251        'Hexadecimal: FB		Envio da opção do lado do cliente não suportada.
    Const CMD_WONT = 252        'Hexadecimal: FC		Confirmação da recusa da opção
    Const CMD_DO = 253          'Hexadecimal: FD		Envio da opção do lado do servidor. Esperando confirmação.
    Const CMD_DONT = 254        'Hexadecimal: FE		Confirmação da Recusa da opção e pedido de desativar
    Const CMD_IAC = 255         'Hexadecimal: FF		Interpret As Command. Indica que o próximo byte é um comando e deve ser tratado.

    'VARIAVEIS NEGOCIAÇÃO OPÇÃO CLIENTE
    Const MOD_INIT = 0          'iState
    ''' <summary>
    ''' Parser states for GetDispData3: data bytes are copied in MOD_INIT, IAC moves to
    ''' MOD_IAC_START, and a verb then takes exactly one option byte.
    ''' </summary>
    Const MOD_IAC_START = 1     'iState
    Const MOD_DONT = 2          'iState
    Const MOD_DO = 3            'iState
    Const MOD_WONT = 4          'iState
    Const MOD_WILL = 5          'iState
    Const MOD_SB = 6            'iState
    Const MOD_WAITFOR_SE = 7    'iState

    Private clientSocket As System.Net.Sockets.TcpClient = New System.Net.Sockets.TcpClient
    Private serverStream As NetworkStream
    Private readData As String
    Private infiniteCounter As Integer
    Dim DispBuf() As Byte
    Dim DispData As String

    Private clientSocket3 As System.Net.Sockets.TcpClient = New System.Net.Sockets.TcpClient
    Private serverStream3 As NetworkStream
    Private readData3 As String
    Private infiniteCounter3 As Integer
    Dim DispBuf3() As Byte
    Dim DispData3 As String

    Private telnetThread3 As Thread 'define thread

#Region "Funções Zebra"
    ''' <summary>
    ''' Each call opens a new connection, starts a reader thread, writes the whole string and
    ''' closes. ASCII encoding turns characters outside ASCII into "?", so accented text must go
    ''' through AlteraZPLAcentos first.
    ''' </summary>
    Public Function EnviaZebra(eptZPL As String, eptIP As String, eptPorta As Integer) As RetornoZebra

        Dim xRetorno As New RetornoZebra
        xRetorno.xErro = ""
        xRetorno.xOk = False

        Try

            clientSocket3 = New System.Net.Sockets.TcpClient()

            ' A SendTimeout of 0 means no timeout, so Write blocks until the data is accepted.
            clientSocket3.SendTimeout = 0
            clientSocket3.Connect(eptIP, eptPorta)
            serverStream3 = clientSocket3.GetStream()
            ' The reader starts before the write so negotiation the printer sends during the send
            ' gets answered.
            telnetThread3 = New Thread(New ThreadStart(AddressOf RunClient3))
            telnetThread3.Start()

        Catch ex As Exception
            xRetorno.xErro = ex.Message
            clientSocket3.Close()
            Return xRetorno
        End Try

        If clientSocket3.Connected Then

            Dim outStream As Byte() = System.Text.Encoding.ASCII.GetBytes(eptZPL)
            ' An error in this write, such as the printer resetting the connection, becomes the
            ' returned error, and the cleanup below still runs.
            Try
                serverStream3.Write(outStream, 0, outStream.Length)
            Catch ex As Exception
                xRetorno.xErro = ex.Message
            End Try
            outStream = Nothing
        Else
            xRetorno.xErro = "Desconectado"
            xRetorno.xOk = False
        End If

        Try

            If Not IsNothing(clientSocket3) Then
                ' Closing the client comes first. A blocked Read then ends and RunClient3 leaves
                ' its loop. The thread gets a second to end by itself, since aborting it while it
                ' ends can crash Mono; Abort stops it only if it is still running after that.
                clientSocket3.Close()
            End If
            If Not IsNothing(telnetThread3) Then
                If Not telnetThread3.Join(1000) Then telnetThread3.Abort()
                telnetThread3 = Nothing
            End If

            ' A failed connection or write keeps its error and xOk False.
            If xRetorno.xErro <> "" Then Return xRetorno
            xRetorno.xOk = True

            xRetorno.xErro = ""

            srv.Logging(Serv.LogNivel.DEBUG, "Enviado com sucesso via socket.")

            Return xRetorno

        Catch ex As Exception

            xRetorno.xErro = ex.Message
            xRetorno.xOk = False

            srv.Logging(Serv.LogNivel.DEBUG, "Erro ao enviar via socket. " & ex.Message)

            Return xRetorno

        End Try

    End Function

    Private Sub ShowText3()

    End Sub

    ''' <summary>
    ''' Runs on the reader thread. The VB array bound is the upper index, so the buffer holds
    ''' ReceiveBufferSize+1 bytes. The count from Read is only tested for 0 (connection closed), and
    ''' unread positions stay zero.
    ''' Any exception ends the thread silently.
    ''' </summary>
    Private Sub RunClient3()

        Try

            While clientSocket3.Connected 'Roda enquanto estiver conectado

                serverStream3 = clientSocket3.GetStream

                Dim buffSize As Integer
                buffSize = clientSocket3.ReceiveBufferSize
                Dim inStream3(buffSize) As Byte

                ' Read gives 0 once the printer has closed its side; the loop ends there.
                If serverStream3.Read(inStream3, 0, buffSize) = 0 Then Exit While
                GetDispData3(inStream3)
                ' DispData3 is cleared right after, so readData3 holds only the text decoded from
                ' the latest read.
                readData3 = DispData3 'conteudo recebido acumulado 
                DispData3 = ""

                ShowText3()
            End While

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Separates received bytes into display text and Telnet commands, and returns the number of
    ''' data bytes. Zero data bytes are skipped, since the unread end of the buffer is zero; an option
    ''' byte of zero (binary) is read as any other option.
    ''' </summary>
    Function GetDispData3(ByRef RecvData3() As Byte) As Long

        Dim Idx, Idx1 As Long
        Dim TmpDta3, FinalDta3 As String
        Dim TmpByte3, TmpOpcao3 As Byte
        Dim ModoOpcao3 As Integer
        Dim vDta3
        Dim FinalDta() As Byte
        Dim Posicao3 As String

        TmpDta3 = ""
        FinalDta3 = ""
        ModoOpcao3 = MOD_INIT

        ' UBound is the last index, so the loop covers every byte.
        Dim RcvSize3 As Long = UBound(RecvData3)
        ReDim DispBuf3(CInt(RcvSize3))
        Idx1 = 0

        For Idx = 0 To RcvSize3
            TmpByte3 = RecvData3(Idx)
            If TmpByte3 = 0 AndAlso ModoOpcao3 = MOD_INIT Then
            Else

                Select Case ModoOpcao3

                    Case MOD_INIT

                        If TmpByte3 = CMD_IAC Then
                            ModoOpcao3 = MOD_IAC_START
                        Else
                            DispBuf3(Idx1) = RecvData3(Idx)
                            Idx1 = Idx1 + 1
                        End If

                    Case MOD_IAC_START

                        ' IAC IAC is one data byte 255. Any other verb not listed (NOP, GA, ...)
                        ' is a command of its own, and the next byte is data again.
                        Select Case TmpByte3
                            Case CMD_DONT
                                ModoOpcao3 = MOD_DONT
                            Case CMD_DO
                                ModoOpcao3 = MOD_DO
                            Case CMD_WONT
                                ModoOpcao3 = MOD_WONT
                            Case CMD_WILL
                                ModoOpcao3 = MOD_WILL
                            Case CMD_SB
                                ModoOpcao3 = MOD_SB
                            Case CMD_IAC
                                DispBuf3(Idx1) = TmpByte3
                                Idx1 = Idx1 + 1
                                ModoOpcao3 = MOD_INIT
                            Case Else
                                ModoOpcao3 = MOD_INIT
                        End Select

                    Case MOD_DO
                        Select Case RecvData3(Idx)
                            Case OPT_BIN
                                ' Replies are built as comma-separated decimal byte values and
                                ' turned back into bytes at the end. For example, DO 24 gives
                                ' "255,251,24".
                                TmpDta3 = CMD_IAC & "," & CMD_WILL & "," & RecvData3(Idx)
                            Case OPT_SUPP
                                TmpDta3 = CMD_IAC & "," & CMD_WILL & "," & RecvData3(Idx)
                            Case OPT_TERM
                                TmpDta3 = CMD_IAC & "," & CMD_WILL & "," & RecvData3(Idx)
                            Case OPT_NAWS
                                ' Accepts NAWS and sends the window size at once: width bytes
                                ' 0,132 mean 132 columns, and height 0,0.
                                TmpDta3 = CMD_IAC & "," & CMD_WILL & "," & RecvData3(Idx) & "," &
                                CMD_IAC & "," & CMD_SB & "," & OPT_NAWS & ",0,132,0,0," &
                                CMD_IAC & "," & CMD_SE
                            Case Else
                                TmpDta3 = CMD_IAC & "," & CMD_WONT & "," & RecvData3(Idx)
                        End Select
                        ModoOpcao3 = MOD_INIT

                    Case MOD_WILL
                        Select Case RecvData3(Idx)
                            Case OPT_BIN
                                TmpDta3 = CMD_IAC & "," & CMD_DO & "," & RecvData3(Idx)
                            Case OPT_ECHO
                                TmpDta3 = CMD_IAC & "," & CMD_DO & "," & RecvData3(Idx)
                            Case OPT_SUPP
                                TmpDta3 = CMD_IAC & "," & CMD_DO & "," & RecvData3(Idx)
                            Case Else
                                TmpDta3 = CMD_IAC & "," & CMD_DONT & "," & RecvData3(Idx)
                        End Select
                        ModoOpcao3 = MOD_INIT

                    Case MOD_WONT
                        ' WONT or DONT for an option not listed here sends no reply.
                        Select Case RecvData3(Idx)
                            Case OPT_ECHO
                                TmpDta3 = CMD_IAC & "," & CMD_DONT & "," & RecvData3(Idx)
                            Case OPT_SUPP
                                TmpDta3 = CMD_IAC & "," & CMD_DONT & "," & RecvData3(Idx)
                        End Select
                        ModoOpcao3 = MOD_INIT

                    Case MOD_DONT
                        Select Case RecvData3(Idx)
                            Case OPT_ECHO
                                TmpDta3 = CMD_IAC & "," & CMD_WONT & "," & RecvData3(Idx)
                            Case OPT_NAWS
                                TmpDta3 = CMD_IAC & "," & CMD_WONT & "," & RecvData3(Idx)
                        End Select
                        ModoOpcao3 = MOD_INIT

                    Case MOD_SB
                        ' Only terminal-type and new-environ subnegotiations are tracked. Any
                        ' other option returns to MOD_INIT at once.
                        Select Case RecvData3(Idx)
                            Case OPT_TERM
                                TmpOpcao3 = OPT_TERM
                                ModoOpcao3 = MOD_WAITFOR_SE

                            Case OPT_NENVIR
                                TmpOpcao3 = OPT_NENVIR
                                ModoOpcao3 = MOD_WAITFOR_SE
                            Case Else
                                ModoOpcao3 = MOD_INIT
                        End Select

                    Case MOD_WAITFOR_SE
                        ' Every byte up to SE is skipped, including the IAC just before it. Only
                        ' terminal type gets a reply: 0 (IS), then the terminal name bytes.
                        ' New-environ gets none.
                        If RecvData3(Idx) = CMD_SE Then
                            If TmpOpcao3 = OPT_TERM Then
                                TmpDta3 = CMD_IAC & "," & CMD_SB & "," & OPT_TERM & ",0,86,84,49,48,48," &
                                CMD_IAC & "," & CMD_SE
                            End If

                            ModoOpcao3 = MOD_INIT
                        End If

                End Select

                ' All replies from one read are joined with commas, so they go out in a single
                ' write.
                If TmpDta3 <> "" Then
                    If FinalDta3 = "" Then
                        Posicao3 = ""
                    Else
                        Posicao3 = ","
                    End If
                    FinalDta3 = FinalDta3 & Posicao3 & TmpDta3
                    TmpDta3 = ""
                End If

            End If

        Next

        If Idx1 > 0 Then
            ' Normalises line endings: CRLF becomes LF, a lone CR is dropped, then every LF
            ' becomes CRLF. Example: "a"+CR+LF+"b"+CR+"c"+LF gives "a"+CR+LF+"bc"+CR+LF.
            ReDim Preserve DispBuf3(Idx1 - 1)

            Dim kk3 As Byte
            For Each kk3 In DispBuf3
                ' Chr maps bytes above 127 through the system ANSI code page. This appends to
                ' DispData3, which RunClient3 clears after each call.
                DispData3 = DispData3 & Chr(kk3)
            Next

            Dim x3 As String

            x3 = Replace(DispData3, vbCrLf, vbLf)
            x3 = Replace(x3, vbCr, "")
            x3 = Replace(x3, vbLf, vbCrLf)
            DispData3 = x3
        Else
            DispData3 = ""
        End If

        GetDispData3 = Idx1

        If FinalDta3 <> "" Then
            vDta3 = Split(FinalDta3, ",")
            ReDim FinalDta(UBound(vDta3))
            Dim aux3 As Long
            For aux3 = 0 To UBound(vDta3)
                ' Val parses each decimal text, and assigning it to a Byte narrows it. Every value
                ' built above is in 0-255.
                FinalDta(aux3) = Val(vDta3(aux3))
            Next

            serverStream3.Write(FinalDta, 0, FinalDta.Length)
        End If

    End Function 'GetDispData

#End Region

End Class
