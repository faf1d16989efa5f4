''' <summary>
''' A GS18 receiver that reports its own antenna type and returns True for Verwendet_Schrägmessung
''' and Unterstützt_Absteckung_in_Antennenrichtung. It keeps all other members, including the GS18
''' modem name, from its base class.
''' </summary>
Public Class GNSS_Alrinor_GS18_mit_Schrägmessung
    Inherits GNSS_Alrinor_GS18
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides ReadOnly Property Antennentyp() As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.ALRINOR_GS18_mit_Schrägmessung
        End Get
    End Property
    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property Unterstützt_Absteckung_in_Antennenrichtung As Boolean
        Get
            Return True
        End Get
    End Property
End Class
