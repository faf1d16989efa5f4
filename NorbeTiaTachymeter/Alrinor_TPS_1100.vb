''' <summary>
''' Sets the instrument type and takes the baud rate from a special setting; all commands are
''' inherited, and pointing to a target is reported as supported.
''' </summary>
Public Class Alrinor_TPS_1100
    Inherits Alrinor_TPS_1100_kompatibel

    'Schnittstelleneigenschaften sind in XML-File definiert!!

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Alrinor_TPS_1100_Serie
        Baudrate = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.TPS1100_BR)
    End Sub

    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property

End Class
