''' <summary>
''' Takes all device handling from GNSS_Stonex_S9_kompatibel and overrides the antenna type
''' STONEX_S9 and the fixed height offset 0.0884.
''' </summary>
Public Class GNSS_Stonex_S9
    Inherits GNSS_Stonex_S9_kompatibel

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.STONEX_S9
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0884
        End Get
    End Property
#End Region

End Class
