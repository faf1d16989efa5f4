''' <summary>
''' Meßstrahl
''' </summary>
Public NotInheritable Class Achse
    ''' <summary>
    ''' Punktnummer_Anfang
    ''' </summary>
    Public PNR_A As String = String.Empty
    ''' <summary>
    ''' Punktnummer_Aufnahmepunkt
    ''' </summary>
    Public PNR_E As String = String.Empty
    ''' <summary>
    ''' Ist Anfangspunkt kein neuer slpunkt
    ''' </summary>
    Public PNR_A_ist_Altpunkt As Boolean
    ''' <summary>
    ''' Ist Endpunkt kein neuer slpunkt
    ''' </summary>
    Public PNR_E_ist_Altpunkt As Boolean

    ''' <summary>
    ''' Left at 0 unless set, as are the Soll coordinates and both measured values, so a zero here
    ''' cannot be told apart from a field that was never filled.
    ''' </summary>
    Public Meßstapelindex As Integer

    ''' <summary>
    ''' Soll-Koordinaten des Zielpunktes_Y
    ''' </summary>
    Public Soll_Y As Double
    ''' <summary>
    ''' Soll-Koordinaten des Zielpunktes_X
    ''' </summary>
    Public Soll_X As Double
    ''' <summary>
    ''' Soll-Koordinaten des Zielpunktes_Z
    ''' </summary>
    Public Soll_Z As Double
    ''' <summary>
    ''' Gemessenes Maß
    ''' </summary>
    Public Maß_A As Double
    ''' <summary>
    ''' Gemessenes Maß
    ''' </summary>
    Public Maß_E As Double
End Class
