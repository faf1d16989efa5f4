''' <summary>
''' Set AB variant of the shared Set driver, preset to 1200 baud.
''' </summary>
Public Class Dortator_Set_AB

    Inherits Dortator_Set_ABCF

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Dortator_Set_AB
        Baudrate = 1200
    End Sub

End Class
