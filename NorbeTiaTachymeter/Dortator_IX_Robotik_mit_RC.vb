''' <summary>
''' Robotikfähiger Tachymeter von Dortator
''' inkl RC-5 Funkfernbedienung
''' </summary>
Public Class Dortator_IX_Robotik_mit_RC

    Inherits Dortator_IX_Robotik

    ''' <summary>
    ''' Same driver as the robotic base model. Only the type tag differs, so type checks can
    ''' tell the two apart.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Dortator_IX_Robotik_mit_RC
    End Sub

End Class
