''' <summary>
''' GTS 3B variant with the same port settings as GTS. Its measurement reads extra intermediate
''' replies around the acknowledgement.
''' </summary>
Public Class TOPCON_GTS_3B

    Inherits Topcon_CTS_GTS

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.TOPCON_GTS_3B
        Baudrate = 1200
        Parität = IO.Ports.Parity.Even
        Datenbits = 7
        Stopbits = IO.Ports.StopBits.One
    End Sub

End Class
