''' <summary>
''' Shares the GNSS_Stonex_S9_III_kompatibel base and the 0.0850 height offset with the S9 III. It
''' differs in reporting antenna type STONEX_S9i and in returning True for Unterstützt_Libelle.
''' </summary>
Public Class GNSS_Stonex_S9i
    Inherits GNSS_Stonex_S9_III_kompatibel

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.STONEX_S9i
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0850
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

End Class
