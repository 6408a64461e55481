Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers of the tests: SQL on the test database, and the message boxes of the forms.</summary>
Module Auxiliar

    Sub Executar(sql As String)
        Dim DB As ADODB.Connection = NorviNo.ConectarDB()
        DB.Execute(sql)
        DB.Close()
    End Sub

    ''' <summary>The column v of each row that the query gives.</summary>
    Function Consultar(sql As String) As List(Of String)
        Dim DB As ADODB.Connection = NorviNo.ConectarDB()
        Dim RS As New ADODB.Recordset
        RS.Open(sql, DB, ADODB.CursorTypeEnum.adOpenKeyset)
        Dim linhas As New List(Of String)
        Do Until RS.EOF
            linhas.Add(RS.Fields("v").Value.ToString)
            RS.MoveNext()
        Loop
        DB.Close()
        Return linhas
    End Function

    ''' <summary>A port of 127.0.0.1 on which nothing listens.</summary>
    Function PortaFechada() As Integer
        Dim ouvinte As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ouvinte.Start()
        PortaFechada = CType(ouvinte.LocalEndpoint, Net.IPEndPoint).Port
        ouvinte.Stop()
    End Function

End Module

''' <summary>
''' While it lives, answers every message box that the code under test shows (on this thread) with
''' Resposta, and keeps its text.
''' </summary>
Class Mensagens
    Implements IDisposable

    Public ReadOnly Textos As New List(Of String)
    Public Resposta As DialogResult = DialogResult.OK
    Private WithEvents Relogio As New Timer With {.Interval = 50}

    Sub New()
        Relogio.Start()
    End Sub

    Private Sub Relogio_Tick(sender As Object, e As EventArgs) Handles Relogio.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Textos.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.DialogResult = Resposta
            End If
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Relogio.Dispose()
    End Sub

End Class
