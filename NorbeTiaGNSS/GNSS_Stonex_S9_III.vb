''' <summary>
''' Takes all device handling from GNSS_Stonex_S9_III_kompatibel and overrides two values: antenna
''' type STONEX_S9_III and the fixed height offset 0.0850.
''' </summary>
Public Class GNSS_Stonex_S9_III
    Inherits GNSS_Stonex_S9_III_kompatibel

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.STONEX_S9_III
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0850
        End Get
    End Property
#End Region

End Class
