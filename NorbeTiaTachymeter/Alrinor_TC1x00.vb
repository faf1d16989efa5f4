Imports System.IO.Ports

Public Class Alrinor_TC1x00
    Inherits Alrinor_TDI_TC1_TCX

    'Schnittstelleneigenschaften sind in XML-File definiert!!

    'Sonder: Aktuell kein Einsatz mit PDT-TDI-Eschack
    Public Sub New()
        ' Measuring sends the short command "u" or "p"; the serial format is the same 2400
        ' baud 7E1.
        _Tachymetertyp = eTachymetertypen.Alrinor_TC1x00
        Baudrate = 2400 'Alrinor-Standardeinstellung
        Parität = IO.Ports.Parity.Even
        Datenbits = 7
        Stopbits = IO.Ports.StopBits.One
    End Sub

End Class
