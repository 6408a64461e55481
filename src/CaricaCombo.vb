''' <summary>
''' One entry of a bound ComboBox: Valor is the key (ValueMember) and Descrizione the text shown
''' (DisplayMember), which ToString also gives.
''' </summary>
Public Class CaricaCombo
    Public Property Valor As String
    Public Property Descrizione As String

    Public Sub New(valor As String, descrizione As String)
        Me.Valor = valor
        Me.Descrizione = descrizione
    End Sub

    Public Overrides Function ToString() As String
        Return Descrizione
    End Function
End Class
