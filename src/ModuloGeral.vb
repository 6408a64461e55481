Module ModuloGeral

    ''' <summary>ZPL's ^FH hex indicator, used by the .zpf accents and the .itf lines.</summary>
    Public vCaractereFH As String = "_"

    ''' <summary>A new, open connection to the database named by the connection string "NorviNo" of App.config.</summary>
    Public Function ConectarDB() As ADODB.Connection
        Dim DB As New ADODB.Connection
        DB.Open(ConfigurationManager.ConnectionStrings("NorviNo").ConnectionString)
        Return DB
    End Function

    ''' <summary>
    ''' The text after the first inicio up to the next fim: ("^FT100,200,0^A0N,28,28", "^FT", "^A0N,")
    ''' gives "100,200,0".
    ''' </summary>
    Public Function GetEntrePalavras(texto As String, inicio As String, fim As String) As String
        Dim posInicio As Integer = texto.IndexOf(inicio) + inicio.Length
        Return texto.Substring(posInicio, texto.IndexOf(fim, posInicio) - posInicio)
    End Function

End Module
