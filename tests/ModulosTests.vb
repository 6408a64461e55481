''' <summary>
''' Tests of shared modules. ConvertZPL300To202 scales the numbers of a ZPL text, Encryption64
''' encrypts and decrypts, and the ModuloSQL CREATE texts are run on the test database.
''' </summary>
Public Class ModulosTests

    <Fact>
    Public Sub ConvertZPL300To202EscalaOsNumeros()
        Dim zpl = String.Join(vbCrLf, {"^XA", "^PW812", "^FT100,200,0^A0N,28,28^FH\^FDx^FS", "^FT300,400,0^A0B,30,30^FH\^FDy^FS",
                                       "^BY2,3,100^FT50,60^BXN,13,200^FDz^FS", "^BY4,3,150^FT500,600^BCB,,Y,N^FDw^FS",
                                       "^FO10,20^GB700,300,3^FS", "^XZ"})
        ' Worked numbers: ^PW812 becomes 550, ^FT100,200 becomes 68,135, and font 28 becomes 19.
        ' ^FT loses its third parameter, ^GB700,300,3 becomes 474,203,2, and the result ends with
        ' one extra vbNewLine.
        Assert.Equal(String.Join(vbNewLine, {"^XA", "^PW550", "^FT68,135^A0N,19,19^FH\^FDx^FS", "^FT203,271^A0B,20,20^FH\^FDy^FS",
                                             "^BY1,2^FT34,41^BXN,9,200^FDz^FS", "^BY3,2,102^FT338,406^BCB,,Y,N^FDw^FS",
                                             "^FO7,14^GB474,203,2^FS", "^XZ", ""}), NorviNo.ModuloAcentosZPL.ConvertZPL300To202(zpl))
    End Sub

    <Fact>
    Public Sub Encryption64IdaEVolta()
        Dim cripto As New NorviNo.Encryption64
        Dim cifrado = cripto.Encrypt("Etiqueta 123", "chave123extra")
        ' Only the key's first 8 characters count, so "chave123extra" and "chave123" match. A
        ' wrong key or text that is not base64 gives "?!?".
        Assert.Equal("Etiqueta 123", cripto.Decrypt(cifrado, "chave123"))
        Assert.Equal("?!?", cripto.Decrypt(cifrado, "outra999"))
        Assert.Equal("?!?", cripto.Decrypt("isto nao e base64!", "chave123"))
        ' A key shorter than 8 bytes is an error, not a ciphertext.
        Assert.ThrowsAny(Of Exception)(Function() cripto.Encrypt("Etiqueta 123", "curta"))
    End Sub

    <Fact>
    Public Sub ModuloSQLCriaAsTabelas()
        For Each tabela In {"producaoarc", "estoquevendido", "producaozpl"}
            Executar("drop table if exists " & tabela)
        Next
        Executar(NorviNo.ModuloSQL.xSqlProducaoArc)
        Executar(NorviNo.ModuloSQL.xSQLEstoqueVendido)
        Executar(NorviNo.ModuloSQL.xSQLProducaoZPL)
        Assert.Equal({"estoquevendido", "producaoarc", "producaozpl"}, Consultar("select table_name v from information_schema.tables where table_schema = 'dalnovio_aplicador' and table_name like 'producao%' or table_name = 'estoquevendido' order by 1"))
    End Sub

End Class
