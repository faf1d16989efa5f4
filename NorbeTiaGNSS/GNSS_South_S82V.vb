''' <summary>
''' Gives the South S82V all behaviour of GNSS_Stonex_S9_kompatibel and overrides three properties:
''' antenna type SOUTH_S82V, a height offset of 0.0884 and True for GSM phone connection support.
''' </summary>
Public Class GNSS_South_S82V
    Inherits GNSS_Stonex_S9_kompatibel

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.SOUTH_S82V
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0884
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

End Class
