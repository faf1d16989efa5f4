''' <summary>GEO mobile's list of template-drawn rows (the toolkit's AdvancedList).</summary>
Public Class AdvancedList_MideVo
    Inherits Renvaren.Controls.AdvancedList.AdvancedList
End Class
