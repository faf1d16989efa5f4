''' <summary>
''' Set F variant, 1200 baud; triggers a distance measurement with a single Chr(17).
''' </summary>
Public Class Dortator_Set_F

    Inherits Dortator_Set_ABCF

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Dortator_Set_F
        Baudrate = 1200
    End Sub

End Class
