''' <summary>
''' Sets the antenna type to BRIMETO_MOCK, points the inherited GNSS_DLL_Pfad at the MockGnss driver
''' DLL in its constructor, and reports a height offset of zero.
''' </summary>
Public Class GNSS_Brimeto_MOCK
    Inherits GNSS_Brimeto_TPSDK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.BRIMETO_MOCK
        End Get
    End Property

    Public Sub New()
        GNSS_DLL_Pfad = "Brimeto.Brasatec.Driver.MockGnss.Windows.dll"
    End Sub

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property

End Class
