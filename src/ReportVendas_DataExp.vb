' Each of the four handlers disables Button4 and Button5 when the grouping or product selection
' changes or when the text of TxtRGPallet or TxtOE is edited. None of them turns the buttons back
' on, so after any such change both stay off.
Imports System.Drawing.Printing
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Xml.Serialization
Imports C1.Win.C1Input
Partial Public Class ReportVendas_DataExp
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button

    Private Sub CbAgrupa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbAgrupa.SelectedIndexChanged
        Button5.Enabled = False
        Button4.Enabled = False

    End Sub

    Private Sub CbProduto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbProduto.SelectedIndexChanged
        Button5.Enabled = False
        Button4.Enabled = False

    End Sub

    Private Sub TxtRGPallet_TextChanged(sender As Object, e As EventArgs) Handles TxtRGPallet.TextChanged
        Button5.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub TxtOE_TextChanged(sender As Object, e As EventArgs) Handles TxtOE.TextChanged
        Button5.Enabled = False
        Button4.Enabled = False
    End Sub

End Class
