''' <summary>
''' Set C variant, 1200 baud; the only model that receives mode-switch commands.
''' </summary>
Public Class Dortator_Set_C

    Inherits Dortator_Set_ABCF

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Dortator_Set_C
        Baudrate = 1200
    End Sub

End Class
