''' <summary>GEO mobile's rich text box (help and connection logs), zoomed by ZoomFactor.</summary>
Public Class RichTextBox
    Inherits System.Windows.Forms.RichTextBox
End Class
