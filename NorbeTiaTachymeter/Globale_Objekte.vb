''' <summary>
''' Angaben zur letzten Tachymetermessung, die das Programm mit dem Messpunkt speichert, und der
''' Abbruchwunsch für eine laufende Prismensuche.
''' </summary>
Public Module Globale_Objekte

    ''' <summary>
    ''' Date.MinValue: keine Messung seit dem letzten Zurücksetzen.
    ''' </summary>
    Public Tachymeter_letzte_Messung_Datum As Date = Date.MinValue
    Public Tachymeter_letzte_Messung_Prismenname As String = String.Empty
    ''' <summary>
    ''' Double.MinValue: kein Wert vom Instrument.
    ''' </summary>
    Public Tachymeter_letzte_Messung_Prismenkonstante As Double = Double.MinValue
    Public Tachymeter_letzte_Messung_PPM As Double = Double.MinValue

    ''' <summary>
    ''' Wird gesetzt, um eine laufende Prismensuche abzubrechen; die Suche setzt es zurück.
    ''' </summary>
    Public Tachymeter_Prismensuche_abbrechen As Boolean = False

End Module
