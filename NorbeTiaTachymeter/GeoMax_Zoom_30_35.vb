Public Class GeoMax_Zoom_30_35
    Inherits Alrinor_TPS_1100_kompatibel

    ''' <summary>
    ''' All commands come from Alrinor_TPS_1100_kompatibel; only the type and 9600 baud are set
    ''' here.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.GeoMax_Zoom_30_35
        Baudrate = 9600 'Mes-Elektronik seitens Fa. Brimeto eingestellt!!!
    End Sub

    'Öbernommen von Brimeto S8. Damit Anfahren funktioniert!!!
    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property

End Class
