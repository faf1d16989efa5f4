''' <summary>
''' CTS variant: 1200 baud, even parity, 7 data bits, one stop bit. Its measurement frames end with
''' ETX only.
''' </summary>
Public Class TOPCON_CTS

    Inherits Topcon_CTS_GTS

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.TOPCON_CTS
        Baudrate = 1200
        Parität = IO.Ports.Parity.Even
        Datenbits = 7
        Stopbits = IO.Ports.StopBits.One
    End Sub

End Class
