''' <summary>
''' Groups one epoch's records: lists for multi-message GSV and GSA, one record per other type.
''' </summary>
Public NotInheritable Class GNSS_Epoche

    Public GSV As New List(Of GNSS_Datensatz)
    Public GSA As New List(Of GNSS_Datensatz)
    Public GGA As GNSS_Datensatz
    Public GGQ As GNSS_Datensatz
    Public LLQ As GNSS_Datensatz

    Public GST As GNSS_Datensatz

End Class
