Imports System.Windows.Forms
Public Class Alrinor_TDI
    Inherits Alrinor_TDI_TC1_TCX

    'Schnittstelleneigenschaften sind in XML-File definiert!!

    'Sonder: Kein Einsatz mit PADT-TDI-Eschack
    Public Sub New()
        ' Serial format 2400 baud, even parity, 7 data bits, one stop bit, as for the other
        ' two variants.
        _Tachymetertyp = eTachymetertypen.Alrinor_TDI
        Baudrate = 2400 'Alrinor-Standardeinstellung
        Parität = IO.Ports.Parity.Even
        Datenbits = 7
        Stopbits = IO.Ports.StopBits.One
    End Sub

End Class
