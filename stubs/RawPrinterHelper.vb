' Stand-in for the Windows print spooler, which RawPrinterHelper hands raw printer text to on
' Windows. Here the text goes into the file <printer>.prn in the spool folder: the appSetting
' "PastaSpool" of the program's config, or the working folder when it has none.
Namespace TesteImpresaao

    Public Class RawPrinterHelper

        Public Shared Function SendStringToPrinter(Impressora As String, Texto As String) As Boolean
            If String.IsNullOrWhiteSpace(Impressora) Then Return False
            Try
                Dim pasta As String = If(ConfigurationManager.AppSettings("PastaSpool"), "")
                File.WriteAllText(Path.Combine(pasta, Impressora & ".prn"), Texto)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
