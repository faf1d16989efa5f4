''' <summary>
''' Fixes the inherited SDK receiver to the R6/R8 antenna type and a constant height offset of
''' 0.0649, and sets the driver library path once the base constructor has run.
''' </summary>
Public Class GNSS_Brimeto_R8
    Inherits GNSS_Brimeto_TPSDK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.BRIMETO_R6_R8
        End Get
    End Property

    Sub New()
        MyBase.New()
        GNSS_DLL_Pfad = "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries.Windows.dll"
    End Sub

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0649
        End Get
    End Property

End Class
