''' <summary>
''' Brimeto R12 with tilt measurement and static mode enabled. Its offset and DLL are the same as
''' the plain R12.
''' </summary>
Public Class GNSS_Brimeto_R12_mit_Schrägmessung
    Inherits GNSS_Brimeto_TPSDK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.BRIMETO_R12_mit_Schrägmessung
        End Get
    End Property

    Public Sub New()
        GNSS_DLL_Pfad = "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries.Windows.dll"
    End Sub

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            'Mittelpunktauswertungen der Brimeto R12 ergeben, dass sich der mechanischen Zentrum ca.14,91 cm über der Standplatte befindet
            Return 0.1491
        End Get
    End Property

    ''' <summary>
    ''' True here marks this type as using tilt measurement, unlike the plain R12.
    ''' </summary>
    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_StatischenModus As Boolean
        Get
            Return True
        End Get
    End Property

End Class
