''' <summary>
''' Adapts ZPL label text before printing. AlteraZPLAcentos swaps accented Portuguese letters for a
''' hex escape built from the shared prefix vCaractereFH. ConvertZPL300To202 walks the label line by
''' line and rescales the numbers in recognised commands through ConvertPara200, which multiplies
''' each numeric parameter by 0.676957, rounds it and leaves non-numeric text untouched. The
''' conversion returns either a fully rewritten label or, if any line fails, the original text
''' unchanged. The two public functions do not call each other, so callers choose whether to apply
''' them and in which order.
''' </summary>
Module ModuloAcentosZPL

    Public vIsAlteraZplAcentos As Integer = 0

    ''' <summary>
    ''' Runs one full-string Replace per character, each producing the prefix followed by two
    ''' hexadecimal digits, the form a ZPL field with ^FH decodes. Matching is exact, so uppercase
    ''' and lowercase forms need separate entries, and letters without an entry, such as Í or Ì,
    ''' pass through unchanged.
    ''' </summary>
    Public Function AlteraZPLAcentos(codZPL As String) As String

        Dim retorno As String
        retorno = codZPL

        retorno = retorno.Replace("à", vCaractereFH & "85")
        retorno = retorno.Replace("á", vCaractereFH & "A0")
        retorno = retorno.Replace("ã", vCaractereFH & "C6")
        retorno = retorno.Replace("â", vCaractereFH & "83")
        retorno = retorno.Replace("À", vCaractereFH & "B7")
        retorno = retorno.Replace("Á", vCaractereFH & "B5")
        retorno = retorno.Replace("Ã", vCaractereFH & "C7")
        retorno = retorno.Replace("Â", vCaractereFH & "B6")

        retorno = retorno.Replace("è", vCaractereFH & "8A")
        retorno = retorno.Replace("é", vCaractereFH & "82")
        retorno = retorno.Replace("ê", vCaractereFH & "88")
        retorno = retorno.Replace("È", vCaractereFH & "D4")
        retorno = retorno.Replace("É", vCaractereFH & "90")
        retorno = retorno.Replace("Ê", vCaractereFH & "D2")

        retorno = retorno.Replace("ì", vCaractereFH & "8D")
        retorno = retorno.Replace("í", vCaractereFH & "A1")

        retorno = retorno.Replace("ò", vCaractereFH & "95")
        retorno = retorno.Replace("ó", vCaractereFH & "A2")
        retorno = retorno.Replace("õ", vCaractereFH & "E4")
        retorno = retorno.Replace("ô", vCaractereFH & "93")
        retorno = retorno.Replace("Ó", vCaractereFH & "E0")
        retorno = retorno.Replace("Õ", vCaractereFH & "E5")
        retorno = retorno.Replace("Ô", vCaractereFH & "E2")

        retorno = retorno.Replace("ù", vCaractereFH & "97")
        retorno = retorno.Replace("ú", vCaractereFH & "A3")
        retorno = retorno.Replace("Ù", vCaractereFH & "EB")
        retorno = retorno.Replace("Ú", vCaractereFH & "E9")

        ' Example: with a prefix P, the word ação becomes aP87PC6o, since ç maps to 87 and ã to
        ' C6.
        retorno = retorno.Replace("ç", vCaractereFH & "87")
        retorno = retorno.Replace("Ç", vCaractereFH & "80")

        retorno = retorno.Replace("º", vCaractereFH & "A7")

        Return retorno

    End Function

    ''' <summary>
    ''' Uses WinForms TextBox controls only as a line splitter and a string builder. Lines yields
    ''' the input split into lines, and AppendText adds each rewritten line plus vbNewLine, so every
    ''' line written out, including the last, ends with a newline. Each line goes through exactly
    ''' one branch below, and the first branch whose markers are all present wins.
    ''' </summary>
    Public Function ConvertZPL300To202(ByVal eptZPL As String) As String

        Dim retorno As String
        Dim txtTexto As New TextBox
        Dim txtConvertida As New TextBox
        txtConvertida.Text = ""
        txtTexto.Text = eptZPL

        Dim umaLinha As String

        Dim Resultado() As String

        Dim txtGetComando As String = ""


        Try
            For i As Integer = 0 To txtTexto.Lines.Count - 1

                umaLinha = txtTexto.Lines(i)

                ' Any line containing ^PW lands here, ahead of the other checks. Everything except
                ' the ^PW text is passed as one value, so ^PW812 becomes ^PW550 (812 × 0.676957 =
                ' 549.69, rounded). A line such as ^PW812^LL1218 is not numeric after the removal
                ' and is written back as it was.
                If umaLinha.Contains("^PW") Then
                    txtGetComando = umaLinha.Replace("^PW", "")
                    txtConvertida.AppendText("^PW" & ConvertPara200(txtGetComando) & vbNewLine)

                ElseIf umaLinha.Contains("^FT") And umaLinha.Contains("^A0B") And umaLinha.Contains("^FS") Then
                    ' ^FTx,y,z ( x=posição vertical, y= posição horizontal )
                    txtGetComando = GetEntrePalavras(umaLinha, "^FT", "^A0B,")
                    ' The text between ^FT and ^A0B, is split on commas. A segment with fewer than
                    ' two values makes Resultado(1) throw, and the outer Catch then returns the
                    ' whole label unconverted. Example: ^FT100,200^A0B,30,25^FH becomes
                    ' ^FT68,135^A0B,20,17^FH after both steps.
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    ' The Replace rebuilds the exact original substring from the markers, so it
                    ' matches only if the extracted text sat directly between them. Only the first
                    ' two values are written back, so a third value in that segment is not carried
                    ' over.
                    umaLinha = umaLinha.Replace("^FT" & txtGetComando & "^A0B,", "^FT" & Resultado(0) & "," & Resultado(1) & "^A0B,")

                    ' This pass reads the already updated line and scales the font height and
                    ' width after ^A0B, the same way.
                    txtGetComando = GetEntrePalavras(umaLinha, "^A0B,", "^FH")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^A0B," & txtGetComando & "^FH", "^A0B," & Resultado(0) & "," & Resultado(1) & "^FH")

                    txtConvertida.AppendText(umaLinha & vbNewLine)

                ElseIf umaLinha.Contains("^FT") And umaLinha.Contains("^A0N") And umaLinha.Contains("^FS") Then
                    ' ^FTx,y,z ( x=posição vertical, y= posição horizontal )
                    txtGetComando = GetEntrePalavras(umaLinha, "^FT", "^A0N,")
                    ' Same two steps as the ^A0B branch: the position first, then the font height
                    ' and width up to ^FH.
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^FT" & txtGetComando & "^A0N,", "^FT" & Resultado(0) & "," & Resultado(1) & "^A0N,")

                    txtGetComando = GetEntrePalavras(umaLinha, "^A0N,", "^FH")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^A0N," & txtGetComando & "^FH", "^A0N," & Resultado(0) & "," & Resultado(1) & "^FH")

                    txtConvertida.AppendText(umaLinha & vbNewLine)

                ElseIf umaLinha.Contains("^BY") And umaLinha.Contains("^BXB") Then
                    'Comando: BY para configuração do código de Barras         Sintax: ^BYw,r,h 
                    'w = Largura, r = Ratio (W para W * 3), h = Height (Altura)
                    txtGetComando = GetEntrePalavras(umaLinha, "^BY", "^FT")
                    Resultado = txtGetComando.Split(",")
                    ' Only the first two ^BY values are scaled and rebuilt, and a third value in
                    ' this segment is dropped by the rebuild. Because ^FT is the closing marker,
                    ' the segment must end exactly where the ^FT command starts.
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^BY" & txtGetComando & "^FT", "^BY" & Resultado(0) & "," & Resultado(1) & "^FT")

                    'Comando: FT para posição Horizontal x Vertical           Sintax: ^FTx,y,z
                    'x = In Right Is Positive : Left Is Negative , y = Down Is Positive : Top Is Negative , z = Base Line for fonts
                    txtGetComando = GetEntrePalavras(umaLinha, "^FT", "^BXB")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^FT" & txtGetComando & "^BXB", "^FT" & Resultado(0) & "," & Resultado(1) & "^BXB")
                    ' This is a fixed text substitution rather than a computed one. 13 × 0.676957
                    ' = 8.80 rounds to 9, so it agrees with the scale factor, but only the literal
                    ' ,13 after ^BXB is changed.
                    umaLinha = umaLinha.Replace("^BXB,13", "^BXB,9")

                    txtConvertida.AppendText(umaLinha & vbNewLine)


                ElseIf umaLinha.Contains("^BY") And umaLinha.Contains("^BXN") Then
                    'Comando: BY para configuração do código de Barras         Sintax: ^BYw,r,h 
                    'w = Largura, r = Ratio (W para W * 3), h = Height (Altura)
                    txtGetComando = GetEntrePalavras(umaLinha, "^BY", "^FT")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^BY" & txtGetComando & "^FT", "^BY" & Resultado(0) & "," & Resultado(1) & "^FT")

                    'Comando: FT para posição Horizontal x Vertical           Sintax: ^FTx,y,z
                    'x = In Right Is Positive : Left Is Negative , y = Down Is Positive : Top Is Negative , z = Base Line for fonts
                    txtGetComando = GetEntrePalavras(umaLinha, "^FT", "^BXN")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^FT" & txtGetComando & "^BXN", "^FT" & Resultado(0) & "," & Resultado(1) & "^BXN")
                    ' Same literal substitution as for ^BXB; any other value after ^BXN, stays as
                    ' it was.
                    umaLinha = umaLinha.Replace("^BXN,13", "^BXN,9")

                    txtConvertida.AppendText(umaLinha & vbNewLine)


                ElseIf umaLinha.Contains("^FO") And umaLinha.Contains("^GB") Then
                    ' For graphic box lines, the ^FO position and the first three ^GB values are
                    ' scaled. Example: ^FO50,60^GB700,3,3^FS becomes ^FO34,41^GB474,2,2^FS (700 ×
                    ' 0.676957 = 473.87 → 474; 3 × 0.676957 = 2.03 → 2). The ^GB segment needs at
                    ' least three comma values, or Resultado(2) throws and the label is returned
                    ' unconverted.
                    txtGetComando = GetEntrePalavras(umaLinha, "^FO", "^GB")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^FO" & txtGetComando & "^GB", "^FO" & Resultado(0) & "," & Resultado(1) & "^GB")

                    txtGetComando = GetEntrePalavras(umaLinha, "^GB", "^FS")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    Resultado(2) = ConvertPara200(Resultado(2))
                    umaLinha = umaLinha.Replace("^GB" & txtGetComando & "^FS", "^GB" & Resultado(0) & "," & Resultado(1) & "," & Resultado(2) & "^FS")

                    txtConvertida.AppendText(umaLinha & vbNewLine)

                ElseIf umaLinha.Contains("^BY") And umaLinha.Contains("^BCB") Then
                    'Comando: BY para configuração do código de Barras         Sintax: ^BYw,r,h 
                    'w = Largura, r = Ratio (W para W * 3), h = Height (Altura)
                    txtGetComando = GetEntrePalavras(umaLinha, "^BY", "^FT")
                    Resultado = txtGetComando.Split(",")
                    ' Unlike the ^BXB and ^BXN branches, all three ^BY values are scaled here, so
                    ' the second one changes too; for example, 3 becomes 2. The ^BCB parameters
                    ' themselves are left as they are.
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    Resultado(2) = ConvertPara200(Resultado(2))
                    umaLinha = umaLinha.Replace("^BY" & txtGetComando & "^FT", "^BY" & Resultado(0) & "," & Resultado(1) & "," & Resultado(2) & "^FT")

                    'Comando: FT para posição Horizontal x Vertical           Sintax: ^FTx,y,z
                    'x = In Right Is Positive : Left Is Negative , y = Down Is Positive : Top Is Negative , z = Base Line for fonts
                    txtGetComando = GetEntrePalavras(umaLinha, "^FT", "^BCB")
                    Resultado = txtGetComando.Split(",")
                    Resultado(0) = ConvertPara200(Resultado(0))
                    Resultado(1) = ConvertPara200(Resultado(1))
                    umaLinha = umaLinha.Replace("^FT" & txtGetComando & "^BCB", "^FT" & Resultado(0) & "," & Resultado(1) & "^BCB")
                    txtConvertida.AppendText(umaLinha & vbNewLine)

                Else
                    'Mantendo a linha como estava antes..
                    txtConvertida.AppendText(umaLinha & vbNewLine)
                End If

            Next

            retorno = txtConvertida.Text

        Catch ex As Exception
            ' A failure on any line discards all work so far. The error is shown in a message box
            ' and the caller gets the input back untouched, so the result is never half-converted.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return eptZPL
        End Try


        Return retorno

    End Function

    Private Function ConvertPara200(eptStringa As String) As String

        ' Non-numeric input, including an empty parameter, comes back unchanged, so blank or
        ' symbolic ZPL parameters pass through. Math.Round with 0 digits sends an exact half to
        ' the even neighbour, so 2.5 → 2 and 3.5 → 4. Examples: 300 → 203.087 → 203, and -50 →
        ' -33.85 → -34, where Format with ##0 keeps the minus sign.
        If IsNumeric(eptStringa) Then
            Dim resultado As Double
            resultado = (Math.Round((Val(eptStringa) * 0.676957), 0))
            Return Format(resultado, "##0")
        Else
            Return eptStringa
        End If

    End Function


End Module
