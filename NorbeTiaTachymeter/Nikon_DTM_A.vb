''' <summary>
''' Nikon DTM/A-Serie. Das Programm führt den Treiber in der Auswahl, sein Datenprotokoll liegt
''' aber nicht vor: er kann weder messen noch anfahren.
''' </summary>
Public Class Nikon_DTM_A

    Inherits Tachymeter_Basis

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Nikon_DTM_A_Serie
    End Sub

    ''' <summary>
    ''' Anfahren wird nicht unterstützt (unterstützt_Anfahren ist False).
    ''' </summary>
    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)

    End Sub

    ''' <summary>
    ''' Ohne Protokoll keine Messung: gibt False zurück und lässt die Werte unverändert.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        Return False
    End Function

End Class
