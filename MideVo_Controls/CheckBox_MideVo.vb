''' <summary>GEO mobile's check box.</summary>
Public Class CheckBox_MideVo
    Inherits System.Windows.Forms.CheckBox
End Class
