''' <summary>
''' Tachymeter von Dortator der Serien DX / IX / SRX ohne Robotik.
''' </summary>
Public Class Dortator_DX

    Inherits Dortator_DX_kompatibel

    ''' <summary>
    ''' Same protocol and default of 38400 baud as the robotic model; only the type tag differs.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Dortator_DX_IX_SRX
        Baudrate = 38400 ' Vorgabewert
    End Sub

End Class
