Imports System.IO.Ports

Public Class Alrinor_TCx00_1x10
    Inherits Alrinor_TDI_TC1_TCX

    'Schnittstelleneigenschaften sind in XML-File definiert!!

    'Sonder: Einsatz mit PDT-TDI-Eschack erforderlich
    Public Sub New()
        ' Measuring sends GET/M/WI commands and then SET/160/0; serial format 2400 baud 7E1.
        _Tachymetertyp = eTachymetertypen.Alrinor_TCx00_1x10
        Baudrate = 2400 'Alrinor-Standardeinstellung
        Parität = IO.Ports.Parity.Even
        Datenbits = 7
        Stopbits = IO.Ports.StopBits.One
    End Sub

End Class
