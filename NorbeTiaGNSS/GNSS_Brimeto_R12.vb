''' <summary>
''' Brimeto R12 without tilt measurement. It has the same driver DLL and offset as the R10.
''' </summary>
Public Class GNSS_Brimeto_R12
    Inherits GNSS_Brimeto_TPSDK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.BRIMETO_R12
        End Get
    End Property

    Public Sub New()
        GNSS_DLL_Pfad = "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries.Windows.dll"
    End Sub

    ''' <summary>
    ''' In metres. The comment's 14.91 cm is 0.1491.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            'Mittelpunktauswertungen der Brimeto R12 ergeben, dass sich der mechanischen Zentrum ca.14,91 cm über der Standplatte befindet
            Return 0.1491
        End Get
    End Property

End Class
