''' <summary>
''' Behaves like GNSS_Alrinor_GS14 and reports only its own antenna type.
''' </summary>
Public Class GNSS_Alrinor_GS16
    Inherits GNSS_Alrinor_GS14
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides ReadOnly Property Antennentyp() As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.ALRINOR_GS16
        End Get
    End Property
End Class
