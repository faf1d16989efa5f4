' Three DetailView item types (a text box, a numeric field and a link) get custom painting of "&"
' shortcut markers. Each DrawItemLabelArea override first calls
' Funktionen.Graphics_HighQuality_Einstellungen_setzen. Labels that contain "&" then go to the
' class's own DrawItemLabelArea_mit_Shortcuts, which walks the label one character at a time,
' advances an x offset by measured widths and underlines the marked character in the shortcut
' colours; all other labels use the base drawing. The text box and numeric field also select their
' text on focus and store a Beschreibung_OnScreen_Tastatur string that always ends in a colon. The
' link paints its own gradient background and shortcut text: a click sets a flag and refreshes the
' parent DetailView, and the next text paint uses that flag and then clears it.
Imports Renvaren.Controls.DetailView

''' <summary>
''' A text item whose label can show an "&amp;"-marked shortcut character, underlined and coloured.
''' Its text is fully selected whenever it gets focus.
''' </summary>
Public NotInheritable Class ItemTextBox_MideVo
    Inherits ItemTextBox
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Stored with a trailing colon by the setter below, so readers can show it directly as a
    ''' caption.
    ''' </summary>
    Private _Beschreibung_OnScreen_Tastatur As String = ""
    Public Property Beschreibung_OnScreen_Tastatur() As String
        Get
            Return _Beschreibung_OnScreen_Tastatur
        End Get
        Set(ByVal value As String)
            ' Appends ":" only to non-blank values that do not already end in one after trimming.
            ' "Länge" becomes "Länge:", "Länge:" is kept, and "Länge: " is kept unchanged with its
            ' trailing space. A blank or all-space value is stored as given. A Nothing value fails
            ' on Trim.
            If value.Trim <> "" AndAlso Not value.Trim.EndsWith(":") Then
                value &= ":"
            End If
            _Beschreibung_OnScreen_Tastatur = value
        End Set
    End Property
    Private _Disto_unterstützt As Boolean = False
    Public Property Disto_unterstützt() As Boolean
        Get
            Return _Disto_unterstützt
        End Get
        Set(ByVal value As Boolean)
            _Disto_unterstützt = value
        End Set
    End Property
    Private _ist_PNR_Feld As Boolean = False
    Public Property ist_PNR_Feld() As Boolean
        Get
            Return _ist_PNR_Feld
        End Get
        Set(ByVal value As Boolean)
            _ist_PNR_Feld = value
        End Set
    End Property
    Private _PNR_AltNeu_Einfärbung As Boolean = False
    Public Property PNR_AltNeu_Einfärbung() As Boolean
        Get
            Return _PNR_AltNeu_Einfärbung
        End Get
        Set(ByVal value As Boolean)
            _PNR_AltNeu_Einfärbung = value
        End Set
    End Property

    ''' <summary>
    ''' Transparent by default, so by default no box is filled behind the shortcut character.
    ''' </summary>
    Private _LabelShortcutBackColor As Color = Color.Transparent
    Public Property LabelShortcutBackColor() As Color
        Get
            Return _LabelShortcutBackColor
        End Get
        Set(ByVal value As Color)
            _LabelShortcutBackColor = value
        End Set
    End Property
    ''' <summary>
    ''' Red by default, so the shortcut character stands out from the normal LabelForeColor.
    ''' </summary>
    Private _LabelShortcutForeColor As Color = Color.Red
    Public Property LabelShortcutForeColor() As Color
        Get
            Return _LabelShortcutForeColor
        End Get
        Set(ByVal value As Color)
            _LabelShortcutForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' When False, labels containing "&amp;" are also handed to the base DrawItemLabelArea instead
    ''' of the shortcut drawing.
    ''' </summary>
    Private _LabelDrawShortcuts As Boolean = True
    Public Property LabelDrawShortcuts() As Boolean
        Get
            Return _LabelDrawShortcuts
        End Get
        Set(ByVal value As Boolean)
            _LabelDrawShortcuts = value
        End Set
    End Property
    ''' <summary>
    ''' Runs for every label paint. The custom per-character path is taken only when the label has
    ''' at least one "&amp;" and LabelDrawShortcuts is True.
    ''' </summary>
    Protected Overrides Sub DrawItemLabelArea(ByVal gr As Graphics, ByVal labelBounds As System.Drawing.Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        If Me.Label.IndexOf("&") >= 0 AndAlso LabelDrawShortcuts Then
            DrawItemLabelArea_mit_Shortcuts(gr, labelBounds)
        Else
            MyBase.DrawItemLabelArea(gr, labelBounds)
        End If
    End Sub
    ''' <summary>
    ''' The text area keeps the base drawing; only the graphics settings call is added before it.
    ''' </summary>
    Protected Overrides Sub DrawItemTextArea(ByVal gr As System.Drawing.Graphics, ByRef textBounds As System.Drawing.Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        MyBase.DrawItemTextArea(gr, textBounds)
    End Sub
    ''' <summary>
    ''' Draws the label character by character at labelBounds.X plus a running offset. A single
    ''' "&amp;" marks the next character as the shortcut. The disabled state (item disabled,
    ''' ReadOnly, or parent DetailView disabled) switches both brushes to the parent's
    ''' DisabledForeColor and suppresses the back fill and shortcut highlight. Parent must be a
    ''' DetailView, or the DirectCast calls throw.
    ''' </summary>
    Sub DrawItemLabelArea_mit_Shortcuts(ByVal gr As Graphics, ByVal labelBounds As Rectangle)
        Using labelBackBrush As New SolidBrush(Me.LabelBackColor)
            Using labelShortcutBackBrush As New SolidBrush(Me.LabelShortcutBackColor)
                Using labelForeBrush As New SolidBrush(If(Me.Enabled AndAlso Not [ReadOnly] AndAlso DirectCast(Parent, DetailView).Enabled, Me.LabelForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                    Using labelShortcutForeBrush As New SolidBrush(If(Me.Enabled AndAlso Not [ReadOnly] AndAlso DirectCast(Parent, DetailView).Enabled, Me.LabelShortcutForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                        Using LabelShortcutFont As New Font(Me.LabelFont.Name, LabelFont.Size, LabelFont.Style Or System.Drawing.FontStyle.Underline)
                            ' The label background is filled only for a non-transparent
                            ' LabelBackColor and only in the enabled, editable state; otherwise
                            ' whatever is already under the label stays visible.
                            If labelBackBrush.Color <> Color.Transparent AndAlso Me.Enabled AndAlso Not [ReadOnly] AndAlso DirectCast(Parent, DetailView).Enabled Then gr.FillRectangle(labelBackBrush, labelBounds)
                            If Me.Label.Length > 0 Then
                                ' Offset from labelBounds.X in pixels. It grows by each drawn
                                ' character's advance width, while a lone "&" adds nothing.
                                Dim actualX As Single = 0
                                Dim s_nextCharIsShortcut As Boolean = False
                                For i As Integer = 0 To Me.Label.Length - 1
                                    'wenn aktuelles Zeichen ist "&" dann als next char Shortcut markieren, ansonsten
                                    If Me.Label.Chars(i) <> "&" OrElse s_nextCharIsShortcut Then
                                        'Zeichenkette finden, die als größer in der selben Schrift geschrieben werden kann, als das Zeichen,
                                        'und vom verdoppelten Zeichen abziehen, um den Leerraum zu bekommen, da trotzdem verdoppelt gezeichenet wird
                                        Dim puffer_char As Char = If(Me.Label.Chars(i) = " ", "_", Me.Label.Chars(i))
                                        ' Worked example: if "WW" measures 31 and "W" measures 19,
                                        ' the advance is 12. MeasureString pads every result by
                                        ' the same amount, so subtracting removes the padding. A
                                        ' space is measured as "_" because MeasureString does not
                                        ' count trailing spaces by default and would give a space
                                        ' too little width.
                                        Dim grösserChar As Single = gr.MeasureString(puffer_char & puffer_char, LabelFont).Width
                                        Dim normalChar As Single = gr.MeasureString(puffer_char, LabelFont).Width

                                        Dim breiteVonShortcutChar As Single = grösserChar - normalChar
                                        ' In the disabled or read-only state the pending shortcut
                                        ' is dropped, so the marked character is drawn like any
                                        ' other. It is also dropped when the current character is
                                        ' the second "&" of "&&", so that ampersand is drawn as
                                        ' plain text.
                                        If Not Me.Enabled OrElse [ReadOnly] OrElse Not DirectCast(Parent, DetailView).Enabled OrElse Me.Label.Chars(i) = "&" Then s_nextCharIsShortcut = False
                                        If s_nextCharIsShortcut Then
                                            'sicherstellen dass bei Shortcut die Back-Farbe nicht transparent ist
                                            If labelShortcutBackBrush.Color <> Color.Transparent Then gr.FillRectangle(labelShortcutBackBrush, labelBounds.X + actualX - 1, labelBounds.Y, breiteVonShortcutChar + 1, If(Me.LabelHeight <= 0, Me.Height, Me.LabelHeight))
                                        End If
                                        'nur zeichnen, wenn nicht: backColor.Transparent
                                        If Not (s_nextCharIsShortcut AndAlso labelShortcutForeBrush.Color = Color.Transparent) Then
                                            ' A transparent LabelShortcutForeColor hides only the shortcut
                                            ' character; the other characters are drawn.
                                            If s_nextCharIsShortcut Then
                                                ' For the label "&Datei", index 0 only sets the
                                                ' flag. Index 1, "D", reaches this line and is drawn
                                                ' underlined in LabelShortcutForeColor, and "atei"
                                                ' follows in LabelFont and LabelForeColor.
                                                gr.DrawString(Me.Label.Chars(i), LabelShortcutFont, If(s_nextCharIsShortcut, labelShortcutForeBrush, labelForeBrush), labelBounds.X + actualX, labelBounds.Y)
                                            Else
                                                gr.DrawString(Me.Label.Chars(i), LabelFont, If(s_nextCharIsShortcut, labelShortcutForeBrush, labelForeBrush), labelBounds.X + actualX, labelBounds.Y)
                                            End If
                                        End If
                                        ' The offset advances even when the character was not
                                        ' drawn, so the characters after a hidden shortcut keep
                                        ' their positions.
                                        actualX += breiteVonShortcutChar
                                        ' The shortcut mark applies to exactly one character, so
                                        ' it is cleared after each drawn character.
                                        s_nextCharIsShortcut = False
                                    Else
                                        ' A single "&" is not drawn and takes no width. It only marks
                                        ' the next character as the shortcut. In "&&", the second
                                        ' "&" is drawn as a literal ampersand. A trailing "&" has no effect.
                                        s_nextCharIsShortcut = True
                                    End If
                                Next
                            End If
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Selecting the whole text on focus means the first keystroke replaces the old value. An empty
    ''' or Nothing Text is left alone.
    ''' </summary>
    Private Sub ItemTextBox_MideVo_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Me.GotFocus
        If Me.Text IsNot Nothing AndAlso Me.Text.Length > 0 Then
            MyBase.SelectionStart = 0
            MyBase.SelectionLength = Me.Text.Length
        End If
    End Sub
End Class
''' <summary>
''' A numeric field for the DetailView with the same shortcut-label drawing and select-on-focus
''' behaviour as ItemTextBox_MideVo.
''' </summary>
Public NotInheritable Class ItemNumeric_MideVo
    Inherits ItemNumeric
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Same rule as the text box: a non-blank value is stored with a trailing ":" unless it already
    ''' ends in one after trimming.
    ''' </summary>
    Private _Beschreibung_OnScreen_Tastatur As String = ""
    Public Property Beschreibung_OnScreen_Tastatur() As String
        Get
            Return _Beschreibung_OnScreen_Tastatur
        End Get
        Set(ByVal value As String)
            If value.Trim <> "" AndAlso Not value.Trim.EndsWith(":") Then
                value &= ":"
            End If
            _Beschreibung_OnScreen_Tastatur = value
        End Set
    End Property
    Private _Disto_unterstützt As Boolean = False
    Public Property Disto_unterstützt() As Boolean
        Get
            Return _Disto_unterstützt
        End Get
        Set(ByVal value As Boolean)
            _Disto_unterstützt = value
        End Set
    End Property
    ''' <summary>
    ''' Shortcut colours default to no back fill and a red character, as in the text box.
    ''' </summary>
    Private _LabelShortcutBackColor As Color = Color.Transparent
    Public Property LabelShortcutBackColor() As Color
        Get
            Return _LabelShortcutBackColor
        End Get
        Set(ByVal value As Color)
            _LabelShortcutBackColor = value
        End Set
    End Property
    Private _LabelShortcutForeColor As Color = Color.Red
    Public Property LabelShortcutForeColor() As Color
        Get
            Return _LabelShortcutForeColor
        End Get
        Set(ByVal value As Color)
            _LabelShortcutForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' When False, labels with "&amp;" are drawn by the base class as well.
    ''' </summary>
    Private _LabelDrawShortcuts As Boolean = True
    Public Property LabelDrawShortcuts() As Boolean
        Get
            Return _LabelDrawShortcuts
        End Get
        Set(ByVal value As Boolean)
            _LabelDrawShortcuts = value
        End Set
    End Property
    ''' <summary>
    ''' Same dispatch as the text box: the per-character path only for labels containing "&amp;"
    ''' with LabelDrawShortcuts set.
    ''' </summary>
    Protected Overrides Sub DrawItemLabelArea(ByVal gr As Graphics, ByVal labelBounds As System.Drawing.Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        If Me.Label.IndexOf("&") >= 0 AndAlso LabelDrawShortcuts Then
            DrawItemLabelArea_mit_Shortcuts(gr, labelBounds)
        Else
            MyBase.DrawItemLabelArea(gr, labelBounds)
        End If
    End Sub
    Protected Overrides Sub DrawItemTextArea(ByVal gr As Graphics, ByRef textBounds As Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        MyBase.DrawItemTextArea(gr, textBounds)
    End Sub

    ''' <summary>
    ''' Same algorithm as the text box version. It draws the label per character, advances by
    ''' measured widths, lets a lone "&amp;" mark the next character, and lets "&amp;&amp;" produce
    ''' a literal ampersand.
    ''' </summary>
    Public Sub DrawItemLabelArea_mit_Shortcuts(ByVal gr As Graphics, ByVal labelBounds As Rectangle)
        Using labelBackBrush As New SolidBrush(Me.LabelBackColor)
            Using labelShortcutBackBrush As New SolidBrush(Me.LabelShortcutBackColor)
                Using labelForeBrush As New SolidBrush(If(Me.Enabled AndAlso Not [ReadOnly] AndAlso DirectCast(Parent, DetailView).Enabled, Me.LabelForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                    Using labelShortcutForeBrush As New SolidBrush(If(Me.Enabled AndAlso Not [ReadOnly] AndAlso DirectCast(Parent, DetailView).Enabled, Me.LabelShortcutForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                        Using LabelShortcutFont As New System.Drawing.Font(Me.LabelFont.Name, LabelFont.Size, LabelFont.Style Or System.Drawing.FontStyle.Underline)
                            If labelBackBrush.Color <> Color.Transparent AndAlso Me.Enabled AndAlso Not [ReadOnly] AndAlso DirectCast(Parent, DetailView).Enabled Then gr.FillRectangle(labelBackBrush, labelBounds)
                            Dim actualX As Single = 0
                            If Me.Label.Length > 0 Then
                                Dim s_nextCharIsShortcut As Boolean = False
                                For i As Integer = 0 To Me.Label.Length - 1
                                    'wenn aktuelles Zeichen ist "&" dann als next char Shortcut markieren, ansonsten
                                    If Me.Label.Chars(i) <> "&" OrElse s_nextCharIsShortcut Then
                                        'Zeichenkette finden, die als größer in der selben Schrift geschrieben werden kann, als das Zeichen,
                                        'und vom verdoppelten Zeichen abziehen, um den Leerraum zu bekommen, da trotzdem verdoppelt gezeichenet wird
                                        Dim puffer_char As Char = If(Me.Label.Chars(i) = " ", "_", Me.Label.Chars(i))
                                        Dim grösserChar As Single = gr.MeasureString(puffer_char & puffer_char, LabelFont).Width
                                        Dim normalChar As Single = gr.MeasureString(puffer_char, LabelFont).Width

                                        Dim breiteVonShortcutChar As Single = grösserChar - normalChar
                                        ' Disabled, read-only or a disabled parent DetailView
                                        ' cancels the shortcut highlight. A second "&" also
                                        ' cancels it, so that "&" is drawn as text.
                                        If Not Me.Enabled OrElse [ReadOnly] OrElse Not DirectCast(Parent, DetailView).Enabled OrElse Me.Label.Chars(i) = "&" Then s_nextCharIsShortcut = False
                                        If s_nextCharIsShortcut Then
                                            'sicherstellen dass bei Shortcut die Back-Farbe nicht transparent ist
                                            If labelShortcutBackBrush.Color <> Color.Transparent Then gr.FillRectangle(labelShortcutBackBrush, labelBounds.X + actualX - 1, labelBounds.Y, breiteVonShortcutChar + 1, If(Me.LabelHeight <= 0, Me.Height, Me.LabelHeight))
                                        End If
                                        'nur zeichnen, wenn nicht: backColor.Transparent
                                        If Not (s_nextCharIsShortcut AndAlso labelShortcutForeBrush.Color = Color.Transparent) Then
                                            ' The shortcut character uses the underlined copy of
                                            ' LabelFont and LabelShortcutForeColor; every other
                                            ' character uses LabelFont and LabelForeColor.
                                            If s_nextCharIsShortcut Then
                                                gr.DrawString(Me.Label.Chars(i), LabelShortcutFont, If(s_nextCharIsShortcut, labelShortcutForeBrush, labelForeBrush), labelBounds.X + actualX, labelBounds.Y)
                                            Else
                                                gr.DrawString(Me.Label.Chars(i), LabelFont, If(s_nextCharIsShortcut, labelShortcutForeBrush, labelForeBrush), labelBounds.X + actualX, labelBounds.Y)
                                            End If
                                        End If
                                        ' The advance width is added for every non-marker
                                        ' character, drawn or not, keeping later characters
                                        ' aligned.
                                        actualX += breiteVonShortcutChar
                                        s_nextCharIsShortcut = False
                                    Else
                                        s_nextCharIsShortcut = True
                                    End If
                                Next
                            End If
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' When the field has text, the selection starts at 0 with a fixed length of 255 instead of
    ''' Text.Length.
    ''' </summary>
    Private Sub ItemNumeric_MideVo_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Me.GotFocus
        If Text IsNot Nothing AndAlso Text.Length > 0 Then
            MyBase.SelectionStart = 0
            MyBase.SelectionLength = 255
        End If
    End Sub
End Class
''' <summary>
''' A clickable DetailView link item that paints both its label and its text itself. The background
''' is a vertical gradient chosen by pressed, focused or normal state, and "&amp;" markers are shown
''' in both label and text. An optional corner triangle is drawn when Rechtsklick_möglich is set.
''' </summary>
Public NotInheritable Class ItemLink_MideVo
    Inherits ItemLink

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Setting _Clicked and refreshing the parent makes the next text paint use the pressed
    ''' gradient. That paint then clears the flag, so the pressed look lasts for one repaint.
    ''' </summary>
    Private Sub ItemLink_MideVo_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Me.Clicked
        _Clicked = True

        DirectCast(Me.Parent, DetailView).Refresh()
    End Sub
    Private _LabelShortcutBackColor As Color = Color.Transparent
    Public Property LabelShortcutBackColor() As Color
        Get
            Return _LabelShortcutBackColor
        End Get
        Set(ByVal value As Color)
            _LabelShortcutBackColor = value
        End Set
    End Property
    Private _LabelShortcutForeColor As Color = Color.Red
    Public Property LabelShortcutForeColor() As Color
        Get
            Return _LabelShortcutForeColor
        End Get
        Set(ByVal value As Color)
            _LabelShortcutForeColor = value
        End Set
    End Property
    Private _LabelDrawShortcuts As Boolean = True
    Public Property LabelDrawShortcuts() As Boolean
        Get
            Return _LabelDrawShortcuts
        End Get
        Set(ByVal value As Boolean)
            _LabelDrawShortcuts = value
        End Set
    End Property

    ''' <summary>
    ''' Text shortcut defaults are a black box with a white character, so the marked character
    ''' appears inverted against the gradient.
    ''' </summary>
    Private _TextShortcutBackColor As Color = Color.Black
    Public Property TextShortcutBackColor() As Color
        Get
            Return _TextShortcutBackColor
        End Get
        Set(ByVal value As Color)
            _TextShortcutBackColor = value
        End Set
    End Property
    Private _TextShortcutForeColor As Color = Color.White
    Public Property TextShortcutForeColor() As Color
        Get
            Return _TextShortcutForeColor
        End Get
        Set(ByVal value As Color)
            _TextShortcutForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' The text drawing does not consult this flag: the per-character path is chosen by whether
    ''' Text contains "&amp;".
    ''' </summary>
    Private _TextDrawShortcuts As Boolean = True
    Public Property TextDrawShortcuts() As Boolean
        Get
            Return _TextDrawShortcuts
        End Get
        Set(ByVal value As Boolean)
            _TextDrawShortcuts = value
        End Set
    End Property
    Private _Rechtsklick_möglich As Boolean
    ''' <summary>
    ''' muss gesetzt werden, wenn in DVC_ItemCreating CustomDraw = CustomDrawParts.None, sonst wird weiß auf Hintergrund gezeichnet
    ''' </summary>
    Public Property Rechtsklick_möglich() As Boolean
        Get
            Return _Rechtsklick_möglich
        End Get
        Set(ByVal value As Boolean)
            _Rechtsklick_möglich = value
        End Set
    End Property
    ''' <summary>
    ''' Label dispatch matches the other items: the per-character path only when the label has
    ''' "&amp;" and LabelDrawShortcuts is True.
    ''' </summary>
    Protected Overrides Sub DrawItemLabelArea(ByVal gr As Graphics, ByVal labelBounds As System.Drawing.Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        If Me.Label.IndexOf("&") >= 0 AndAlso LabelDrawShortcuts Then
            DrawItemLabelArea_mit_Shortcuts(gr, labelBounds)
        Else
            MyBase.DrawItemLabelArea(gr, labelBounds)
        End If
    End Sub
    ''' <summary>
    ''' Holds the text bounds from the most recent DrawItemTextArea call. It is the default empty
    ''' rectangle until the first paint.
    ''' </summary>
    Private _ItemTextAreaBounds As Rectangle
    Public ReadOnly Property ItemTextAreaBounds() As Rectangle
        Get
            Return _ItemTextAreaBounds
        End Get
    End Property
    ''' <summary>
    ''' Draws the gradient and text through DrawItemTextArea_mit_Shortcuts, records the bounds, then
    ''' optionally adds the triangle. Because the helper takes textBounds ByVal, the recorded value
    ''' equals the bounds passed in.
    ''' </summary>
    Protected Overrides Sub DrawItemTextArea(ByVal gr As Graphics, ByRef textBounds As Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        DrawItemTextArea_mit_Shortcuts(gr, textBounds)
        _ItemTextAreaBounds = textBounds
        ' The triangle sits in the bottom-right corner, inset by border. With Skalierungsfaktor_X
        ' = 1, textBounds Left 100, Width 200, Top 10 and Height 30, the points are (292,38),
        ' (298,38) and (298,32). Its vertical position uses the item's Height, not
        ' textBounds.Height.
        If _Rechtsklick_möglich Then
            Dim dreieckFarbe As Color = Color.Black

            Using Pinsel As New SolidBrush(dreieckFarbe)
                Dim border As Integer = 2
                Dim dreieck1 As Integer = 6 * Globale_Objekte.Skalierungsfaktor_X
                Dim puffer_shape(2) As Point
                puffer_shape(0) = New Point(textBounds.Left + textBounds.Width - dreieck1 - border, textBounds.Top + Me.Height - border)
                puffer_shape(1) = New Point(textBounds.Left + textBounds.Width - border, textBounds.Top + Me.Height - border)
                puffer_shape(2) = New Point(textBounds.Left + textBounds.Width - border, textBounds.Top + Me.Height - dreieck1 - border)
                gr.FillPolygon(Pinsel, puffer_shape)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' True only while the parent DetailView has focus and this item is its SelectedItem; otherwise
    ''' the normal gradient is used.
    ''' </summary>
    Private ReadOnly Property Selected() As Boolean
        Get
            If Me.Parent.Focused AndAlso Me.Parent.SelectedItem Is Me Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Used for the unselected background only when its CanDraw is True; otherwise
    ''' Globale_Objekte.Button_GradientStandard_Normal is used.
    ''' </summary>
    Private _GradientColor_Normal As New Renvaren.Drawing.GradientColor
    Public Property GradientColor_Normal() As Renvaren.Drawing.GradientColor
        Get
            Return _GradientColor_Normal
        End Get
        Set(ByVal value As Renvaren.Drawing.GradientColor)
            _GradientColor_Normal = value
        End Set
    End Property
    ''' <summary>
    ''' Used for the selected background only when its CanDraw is True; otherwise
    ''' Globale_Objekte.Button_GradientStandard_Focused is used.
    ''' </summary>
    Private _GradientColor_Focused As New Renvaren.Drawing.GradientColor
    Public Property GradientColor_Focused() As Renvaren.Drawing.GradientColor
        Get
            Return _GradientColor_Focused
        End Get
        Set(ByVal value As Renvaren.Drawing.GradientColor)
            _GradientColor_Focused = value
        End Set
    End Property
    ''' <summary>
    ''' Runs in three phases. It fills the background gradient, measures the text to get its width w
    ''' and height h, computes the alignment offsets x and y, and then draws the text. Text
    ''' containing "&amp;" is drawn per character with the marked character underlined in the
    ''' shortcut colours; other text is drawn in one DrawString call. The method ends by clearing
    ''' _Clicked.
    ''' </summary>
    Public Sub DrawItemTextArea_mit_Shortcuts(ByVal gr As Graphics, ByVal textBounds As Rectangle)

        Using TextShortcutBackBrush As New SolidBrush(Me.TextShortcutBackColor)
            Using TextForeBrush As New SolidBrush(If(Me.Enabled AndAlso DirectCast(Parent, DetailView).Enabled, Me.TextForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                Using TextShortcutForeBrush As New SolidBrush(If(Me.Enabled AndAlso DirectCast(Parent, DetailView).Enabled, Me.TextShortcutForeColor, DirectCast(Parent, DetailView).DisabledForeColor))

                    ' Priority is pressed first, then selected, then normal. In each case the
                    ' gradient rectangle is one pixel wide at x 0 but spans textBounds.Top to its
                    ' bottom, which is enough because a vertical gradient varies only with y.
                    If _Clicked = False Then
                        If Me.Selected Then
                            'sonst undefiniert
                            If Not _GradientColor_Focused.CanDraw Then
                                Using lb As New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, textBounds.Top, 1, textBounds.Height), Globale_Objekte.Button_GradientStandard_Focused.StartColor, Globale_Objekte.Button_GradientStandard_Focused.EndColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                                    gr.FillRectangle(lb, textBounds)
                                End Using
                            Else
                                Using lb As New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, textBounds.Top, 1, textBounds.Height), _GradientColor_Focused.StartColor, _GradientColor_Focused.EndColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                                    gr.FillRectangle(lb, textBounds)
                                End Using
                            End If
                        Else
                            If Not _GradientColor_Normal.CanDraw Then 'sonst undefiniert
                                Using lb As New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, textBounds.Top, 1, textBounds.Height), Globale_Objekte.Button_GradientStandard_Normal.StartColor, Globale_Objekte.Button_GradientStandard_Normal.EndColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                                    gr.FillRectangle(lb, textBounds)
                                End Using
                            Else
                                Using lb As New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, textBounds.Top, 1, textBounds.Height), _GradientColor_Normal.StartColor, _GradientColor_Normal.EndColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                                    gr.FillRectangle(lb, textBounds)
                                End Using
                            End If
                        End If
                    Else
                        Using lb As New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, textBounds.Top, 1, textBounds.Height), Globale_Objekte.Button_GradientStandard_Pressed.StartColor, Globale_Objekte.Button_GradientStandard_Pressed.EndColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical) 'sonst undefiniert
                            gr.FillRectangle(lb, textBounds)
                        End Using
                    End If

                    ' The list stays Nothing for text without "&". The drawing phase relies on
                    ' that to choose the single DrawString call instead of the per-character loop.
                    Dim text_breite_pro_zeichen As List(Of Single) = Nothing
                    Dim w As Integer
                    Dim h As Integer
                    If Me.Text.Length > 0 Then
                        ' Every "&" is stored with width 0 so that list indexes match character
                        ' indexes in Text. Each other character gets its advance width, and w is
                        ' the sum of those widths. h is the tallest single-character height.
                        If Me.Text.IndexOf("&") >= 0 Then
                            text_breite_pro_zeichen = New List(Of Single)
                            'breite der zeichen auslesen
                            For i As Integer = 0 To Me.Text.Length - 1
                                'wenn aktuelles Zeichen ist "&" dann als next char Shortcut markieren, ansonsten
                                If Me.Text.Chars(i) <> "&" Then
                                    'Zeichenkette finden, die als größer in der selben Schrift geschrieben werden kann, als das Zeichen,
                                    'und vom verdoppelten Zeichen abziehen, um den Leerraum zu bekommen, da trotzdem verdoppelt gezeichenet wird
                                    Dim puffer_char As String = Me.Text.Chars(i)
                                    ' A space is measured as "_" because MeasureString ignores
                                    ' trailing spaces by default. Without this, a space would
                                    ' contribute almost no width.
                                    If puffer_char = " " Then puffer_char = "_" 'Leerzeichen durch "_" ersetzen
                                    Dim charSize As SizeF = gr.MeasureString(puffer_char, Me.TextFont)
                                    Dim grösserChar As Single = gr.MeasureString(puffer_char & puffer_char, Me.TextFont).Width
                                    Dim normalChar As Single = charSize.Width
                                    If charSize.Height > h Then h = charSize.Height
                                    Dim breiteVonShortcutChar As Single = grösserChar - normalChar
                                    text_breite_pro_zeichen.Add(breiteVonShortcutChar)
                                    w += breiteVonShortcutChar
                                Else
                                    text_breite_pro_zeichen.Add(0)
                                End If
                            Next
                        Else
                            ' Without markers the whole string is measured once, and w and h come
                            ' straight from that size.
                            Dim textSize As SizeF = gr.MeasureString(Me.Text, Me.TextFont)
                            w = textSize.Width
                            h = textSize.Height
                        End If
                    End If

                    Dim x As Integer
                    ' x is the left offset inside textBounds. With textBounds.Width 200 and w 80,
                    ' Right gives 120, Center gives 60, and Left keeps the default 0.
                    Select Case Me.TextAlign
                        Case System.Windows.Forms.HorizontalAlignment.Right : x = (textBounds.Width - w)
                        Case System.Windows.Forms.HorizontalAlignment.Center : x = (textBounds.Width / 2) - (w / 2)
                        Case System.Windows.Forms.HorizontalAlignment.Left
                    End Select

                    Dim y As Integer
                    ' y works the same way vertically. With textBounds.Height 30 and h 14, Center
                    ' gives 8, Bottom gives 16, and Top keeps 0.
                    Select Case Me.LineAlign
                        Case Renvaren.Controls.DetailView.VerticalAlignment.Center : y = (textBounds.Height / 2) - (h / 2)
                        Case Renvaren.Controls.DetailView.VerticalAlignment.Bottom : y = (textBounds.Height - h)
                        Case Renvaren.Controls.DetailView.VerticalAlignment.Top
                    End Select
                    If Me.Text.Length > 0 Then
                        If Not text_breite_pro_zeichen Is Nothing Then
                            Dim s_nextCharIsShortcut As Boolean = False
                            Dim actualX As Single = 0
                            Using shortcutFont As New Font(Me.TextFont.Name, Me.TextFont.Size, Me.TextFont.Style Or System.Drawing.FontStyle.Underline)
                                ' Unlike the label loop, every "&" here only sets the flag and
                                ' takes no width. In "A&&B", both ampersands set it, so "B"
                                ' becomes the shortcut character.
                                For i As Integer = 0 To Me.Text.Length - 1
                                    'wenn aktuelles Zeichen ist "&" dann als next char Shortcut markieren, ansonsten
                                    If Me.Text.Chars(i) <> "&" Then

                                        'sicherstellen dass bei Shortcut die Back-Farbe nicht transparent ist
                                        If s_nextCharIsShortcut AndAlso TextShortcutBackBrush.Color <> Color.Transparent Then gr.FillRectangle(TextShortcutBackBrush, textBounds.X + x + actualX - 1, textBounds.Y, text_breite_pro_zeichen(i) + 1, If(Me.Height <= 0, Me.LabelHeight, Me.Height))

                                        'nur zeichnen, wenn nicht: backColor.Transparent
                                        If TextShortcutForeBrush.Color <> Color.Transparent Then
                                            If s_nextCharIsShortcut Then
                                                ' The marked character is drawn with the underlined
                                                ' copy of TextFont in TextShortcutForeColor, shifted
                                                ' by the x and y alignment offsets.
                                                gr.DrawString(Me.Text.Chars(i), shortcutFont, If(s_nextCharIsShortcut, TextShortcutForeBrush, TextForeBrush), textBounds.X + x + actualX, textBounds.Y + y)
                                            Else
                                                gr.DrawString(Me.Text.Chars(i), TextFont, If(s_nextCharIsShortcut, TextShortcutForeBrush, TextForeBrush), textBounds.X + x + actualX, textBounds.Y + y)
                                            End If
                                        End If
                                        ' The offset advances by the width measured for this index
                                        ' in the first phase, so the draw positions match the
                                        ' width used for alignment.
                                        actualX += text_breite_pro_zeichen(i)
                                        s_nextCharIsShortcut = False
                                    Else
                                        s_nextCharIsShortcut = True
                                    End If
                                Next
                            End Using
                        Else
                            ' The text has no markers, so it is drawn whole in TextForeColor, or
                            ' in the parent's DisabledForeColor when disabled.
                            gr.DrawString(Me.Text, TextFont, TextForeBrush, textBounds.X + x, textBounds.Y + y)
                        End If
                    End If
                    ' Clearing the flag here means only the first paint after a click uses the
                    ' pressed gradient.
                    _Clicked = False
                End Using
            End Using
        End Using
    End Sub
    Private _Clicked As Boolean
    ''' <summary>
    ''' Same per-character label drawing as the other items, with two differences. ReadOnly is not
    ''' checked, and the label back fill is drawn whenever LabelBackColor is not transparent. The
    ''' shortcut flag is cleared only by a second "&amp;", so a disabled link still gets the
    ''' shortcut box and underline, drawn in DisabledForeColor.
    ''' </summary>
    Public Sub DrawItemLabelArea_mit_Shortcuts(ByVal gr As Graphics, ByVal labelBounds As Rectangle)
        Using labelBackBrush As New SolidBrush(Me.LabelBackColor)
            Using labelShortcutBackBrush As New SolidBrush(Me.LabelShortcutBackColor)
                Using labelForeBrush As New SolidBrush(If(Me.Enabled AndAlso DirectCast(Parent, DetailView).Enabled, Me.LabelForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                    Using labelShortcutForeBrush As New SolidBrush(If(Me.Enabled AndAlso DirectCast(Parent, DetailView).Enabled, Me.LabelShortcutForeColor, DirectCast(Parent, DetailView).DisabledForeColor))
                        Using LabelShortcutFont As New Font(Me.LabelFont.Name, LabelFont.Size, LabelFont.Style Or System.Drawing.FontStyle.Underline)
                            If labelBackBrush.Color <> Color.Transparent Then gr.FillRectangle(labelBackBrush, labelBounds)
                            Dim actualX As Single = 0
                            If Me.Label.Length > 0 Then
                                Dim s_nextCharIsShortcut As Boolean = False
                                For i As Integer = 0 To Me.Label.Length - 1
                                    'wenn aktuelles Zeichen ist "&" dann als next char Shortcut markieren, ansonsten
                                    If Me.Label.Chars(i) <> "&" OrElse s_nextCharIsShortcut Then
                                        'Zeichenkette finden, die als grösser in der selben Schrift geschrieben werden kann, als das Zeichen,
                                        'und vom verdoppelten Zeichen abziehen, um den Leerraum zu bekommen, da trotzdem verdoppelt gezeichenet wird

                                        Dim puffer_char As String = Me.Label.Chars(i)
                                        ' A space is measured as "_" so that it gets its full
                                        ' advance width, because MeasureString would not count it
                                        ' as a trailing character.
                                        If puffer_char = " " Then puffer_char = "_" 'Leerzeichen durch "_" ersetzen
                                        Dim grösserChar As Single = gr.MeasureString(puffer_char & puffer_char, Me.LabelFont).Width
                                        Dim normalChar As Single = gr.MeasureString(puffer_char, Me.LabelFont).Width

                                        Dim breiteVonShortcutChar As Single = grösserChar - normalChar
                                        ' Only the second "&" of "&&" cancels the shortcut here,
                                        ' so that "&" is drawn as a literal ampersand.
                                        If Me.Label.Chars(i) = "&" Then s_nextCharIsShortcut = False
                                        If s_nextCharIsShortcut Then
                                            'sicherstellen dass bei Shortcut die Back-Farbe nicht transparent ist
                                            If labelShortcutBackBrush.Color <> Color.Transparent Then
                                                ' The highlight box height is LabelHeight, or the
                                                ' item's Height when LabelHeight is zero or
                                                ' negative, and the box is one pixel wider on the
                                                ' left.
                                                gr.FillRectangle(labelShortcutBackBrush, labelBounds.X + actualX - 1, labelBounds.Y, breiteVonShortcutChar + 1, If(Me.LabelHeight <= 0, Me.Height, Me.LabelHeight))
                                            End If
                                        End If
                                        'nur zeichnen, wenn nicht: backColor.Transparent
                                        If Not (s_nextCharIsShortcut AndAlso labelShortcutForeBrush.Color = Color.Transparent) Then
                                            If s_nextCharIsShortcut Then
                                                gr.DrawString(Me.Label.Chars(i), LabelShortcutFont, If(s_nextCharIsShortcut, labelShortcutForeBrush, labelForeBrush), labelBounds.X + actualX, labelBounds.Y)
                                            Else
                                                gr.DrawString(Me.Label.Chars(i), LabelFont, If(s_nextCharIsShortcut, labelShortcutForeBrush, labelForeBrush), labelBounds.X + actualX, labelBounds.Y)
                                            End If
                                        End If
                                        ' The advance is added whether or not the character was
                                        ' drawn, so a hidden shortcut leaves its space in the
                                        ' label.
                                        actualX += breiteVonShortcutChar
                                        s_nextCharIsShortcut = False
                                    Else
                                        s_nextCharIsShortcut = True
                                    End If
                                Next
                            End If
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub
End Class
