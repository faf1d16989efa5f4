''' <summary>
''' Inherits everything from GNSS_Stonex_S10 and overrides two properties: antenna type
''' STONEX_S10_mit_Schrägmessung, and True for Verwendet_Schrägmessung.
''' </summary>
Public Class GNSS_Stonex_S10_mit_Schrägmessung
    Inherits GNSS_Stonex_S10

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.STONEX_S10_mit_Schrägmessung
        End Get
    End Property

    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property
#End Region
End Class
