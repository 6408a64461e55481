' Attaches a handler to the nested Fonte table's FonteRowChanging event.
Partial Class DataSetteste


    Partial Class FonteDataTable

        ''' <summary>
        ''' Handles Me subscribes this method to events raised by this table instance.
        ''' </summary>
        Private Sub FonteDataTable_FonteRowChanging(sender As Object, e As FonteRowChangeEvent) Handles Me.FonteRowChanging

        End Sub

    End Class

End Class
