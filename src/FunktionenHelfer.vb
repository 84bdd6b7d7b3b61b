''' <summary>
''' Kleine allgemeine Hilfsfunktionen
''' </summary>
Friend Module FunktionenHelfer

    ''' <summary>
    ''' Gibt Nothing zurück, wenn die Tabelle fehlt oder keine Zeilen hat, sonst die Tabelle
    ''' </summary>
    Public Function PrüfeDatatable(dt As DataTable) As DataTable
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
        Return dt
    End Function

End Module
