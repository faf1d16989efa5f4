''' <summary>
''' ProNivo mit PNR21 => Unterscheidung ohne und mit Schrägmessung.
''' </summary>
Public Class GNSS_ProNivo_PNR21_mit_Schrägmessung
    Inherits GNSS_ProNivo_PNR21

    ''' <summary>
    ''' Reports the slant-measurement member of the antenna enum, overriding the type inherited from
    ''' GNSS_ProNivo_PNR21.
    ''' </summary>
    Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.proNIVO_PNR21_mit_Schrägmessung
        End Get
    End Property

    ''' <summary>
    ''' Fixed to True for this class, with no further condition.
    ''' </summary>
    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Also fixed to True, so this variant reports spirit-level support.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property

End Class
