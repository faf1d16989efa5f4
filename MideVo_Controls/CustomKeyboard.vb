''' <summary>GEO mobile's on-screen keyboard (the toolkit's CustomKeyboard).</summary>
Public Class CustomKeyboard
    Inherits Renvaren.Controls.Keyboard.CustomKeyboard
End Class
