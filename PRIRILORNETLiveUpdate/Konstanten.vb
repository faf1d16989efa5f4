''' <summary>
''' Feste Werte des Live Updates.
''' </summary>
Friend NotInheritable Class Konstanten

    ''' <summary>
    ''' Dateiendungen im Ordner "Programm", die die zweite Installationsstufe nicht löscht:
    ''' Einstellungen und Lizenzdateien.
    ''' </summary>
    Public Shared ReadOnly GEODateiExclude As String() = {".ini", ".xml", ".lic", ".gslic"}

End Class
