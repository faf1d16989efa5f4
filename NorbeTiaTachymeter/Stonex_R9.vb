''' <summary>
''' Robotikfähiger Tachymeter 
''' </summary>
Public Class Stonex_R9

    Inherits Alrinor_TPS_TS_kompatibel

    ''' <summary>
    ''' Uses the Alrinor-compatible protocol at 115200 baud by default. It also reports support
    ''' for turning and telemetry.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Stonex_R9
        Baudrate = 115200 ' Vorgabewert
    End Sub


    Overrides ReadOnly Property unterstützt_Anfahren() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Telemetrie() As Boolean
        Get

            Return True
        End Get
    End Property


End Class
