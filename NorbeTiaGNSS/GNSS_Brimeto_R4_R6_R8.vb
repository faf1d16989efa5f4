''' <summary>
''' Brimeto R4, R6 and R8 share one type, the same driver DLL and one height offset.
''' </summary>
Public Class GNSS_Brimeto_R4_R6_R8
    Inherits GNSS_Brimeto_TPSDK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.BRIMETO_R4_R6_R8
        End Get
    End Property

    Public Sub New()
        GNSS_DLL_Pfad = "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries.Windows.dll"
    End Sub

    ''' <summary>
    ''' In metres, so 6.49 cm.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0649
        End Get
    End Property

End Class
