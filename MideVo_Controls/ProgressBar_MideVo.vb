''' <summary>GEO mobile's progress bar (the toolkit's ProgressBar).</summary>
Public Class ProgressBar_MideVo
    Inherits Renvaren.Controls.ProgressBar.ProgressBar
End Class
