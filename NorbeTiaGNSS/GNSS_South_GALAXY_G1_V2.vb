''' <summary>
''' Describes the South Galaxy G1 V2 by inheriting all behaviour from GNSS_South_Galaxy_G1_Plus and
''' overriding three properties: antenna type SOUTH_GALAXY_G1_V2, height offset 0.1095 and GSM phone
''' support True.
''' </summary>
Public Class GNSS_South_Galaxy_G1_V2
    Inherits GNSS_South_Galaxy_G1_Plus

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Antennentyp = GNSS_Antenne_Basis.mögliche_Antennentypen.SOUTH_GALAXY_G1_V2
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.1095
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return True
        End Get
    End Property
End Class
