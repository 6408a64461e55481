' Stand-in for the ADO COM library (ADODB), which this machine does not have. It holds only the
' members that NorviNo calls and hands the work on to MySqlConnector: a Recordset reads all of its
' rows at Open, and the positional ? parameters of a Command reach the server as parameters.
Imports MySqlConnector

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
    End Enum

    Public Enum DataTypeEnum
        adVarChar = 200
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Friend Conexao As MySqlConnection

        Public Sub Open(ConnectionString As String)
            Conexao = New MySqlConnection(ConnectionString)
            Conexao.Open()
        End Sub

        Public Sub Execute(CommandText As String)
            Using cmd As New MySqlCommand(CommandText, Conexao)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Conexao.Close()
        End Sub
    End Class

    Public Class Recordset
        Private Tabela As DataTable
        Private Posicao As Integer

        ''' <summary>Source is an SQL text run on ActiveConnection, or a Command with its own connection.</summary>
        Public Sub Open(Source As Object, Optional ActiveConnection As Connection = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenKeyset)
            Dim cmd As MySqlCommand
            If TypeOf Source Is Command Then
                cmd = CType(Source, Command).CriarComando()
            Else
                cmd = New MySqlCommand(CStr(Source), ActiveConnection.Conexao)
            End If
            Tabela = New DataTable
            Using cmd
                Using adaptador As New MySqlDataAdapter(cmd)
                    adaptador.Fill(Tabela)
                End Using
            End Using
            Posicao = 0
        End Sub

        Public ReadOnly Property RecordCount As Integer
            Get
                Return Tabela.Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Posicao >= Tabela.Rows.Count
            End Get
        End Property

        Public Sub MoveNext()
            Posicao += 1
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Tabela.Rows(Posicao))
            End Get
        End Property

        Public Sub Close()
            Tabela = Nothing
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly Linha As DataRow

        Friend Sub New(linha As DataRow)
            Me.Linha = linha
        End Sub

        ''' <summary>The column's name is matched without regard to case, as ADO does.</summary>
        Default Public ReadOnly Property Item(Nome As String) As Field
            Get
                Return New Field(Linha(Nome))
            End Get
        End Property
    End Class

    Public Class Field
        ''' <summary>DBNull.Value for a NULL column.</summary>
        Public ReadOnly Value As Object

        Friend Sub New(valor As Object)
            Value = valor
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public ReadOnly Parameters As New Parameters

        Public Function CreateParameter(Name As String, Type As DataTypeEnum, Direction As ParameterDirectionEnum, Size As Integer, Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        Friend Function CriarComando() As MySqlCommand
            Dim cmd As New MySqlCommand(CommandText, ActiveConnection.Conexao)
            For Each p As Parameter In Parameters.Lista
                cmd.Parameters.Add(New MySqlParameter With {.Value = p.Value})
            Next
            Return cmd
        End Function
    End Class

    Public Class Parameter
        Public Value As Object
    End Class

    Public Class Parameters
        Friend ReadOnly Lista As New List(Of Parameter)

        Public Sub Append(Parametro As Parameter)
            Lista.Add(Parametro)
        End Sub
    End Class

End Namespace
