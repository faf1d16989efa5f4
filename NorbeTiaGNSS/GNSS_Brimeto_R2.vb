''' <summary>
''' Brimeto R2 on the Precision SDK. Only the type, driver DLL and height offset are set here.
''' </summary>
Public Class GNSS_Brimeto_R2
    Inherits GNSS_Brimeto_TPSDK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.BRIMETO_R2
        End Get
    End Property

    Public Sub New()
        GNSS_DLL_Pfad = "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries.Windows.dll"
    End Sub

    ''' <summary>
    ''' In metres. The comment's 11.2 cm is 0.112.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            'Mittelpunktauswertungen der Brimeto R2 ergeben, dass sich das mechanischen Zentrum
            'ca. 11,2 cm über der Standplatte befindet
            Return 0.112
        End Get
    End Property

End Class
