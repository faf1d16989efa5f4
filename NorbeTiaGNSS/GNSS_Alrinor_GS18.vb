''' <summary>
''' Like GNSS_Alrinor_GS14, but sets Unterstützt_Libelle and Unterstützt_Richtungswinkel to True
''' and reports "Cinterion PLS8" as Modembezeichnung.
''' </summary>
Public Class GNSS_Alrinor_GS18
    Inherits GNSS_Alrinor_GS14
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Antennentyp() As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.ALRINOR_GS18
        End Get
    End Property
    ''' <summary>
    ''' Both flags are fixed True for this receiver; every other capability is inherited from
    ''' GNSS_Alrinor_GS14.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property Unterstützt_Richtungswinkel As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Every read returns this fixed name in place of the inherited modem name.
    ''' </summary>
    Protected Overrides ReadOnly Property Modembezeichnung As String
        Get
            Return "Cinterion PLS8"
        End Get
    End Property
End Class
