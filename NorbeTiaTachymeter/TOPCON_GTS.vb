''' <summary>
''' GTS variant: 1200 baud, even parity, 7 data bits, one stop bit. It reports turning as supported,
''' which uses the shared Anfahren sequence.
''' </summary>
Public Class TOPCON_GTS

    Inherits Topcon_CTS_GTS

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.TOPCON_GTS
        Baudrate = 1200
        Parität = IO.Ports.Parity.Even
        Datenbits = 7
        Stopbits = IO.Ports.StopBits.One
    End Sub

    Overrides ReadOnly Property unterstützt_Anfahren() As Boolean
        Get

            Return True
        End Get
    End Property

End Class
