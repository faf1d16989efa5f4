' Draws a combobox item's label so that its '&' shortcut marker shows: the marked character is
' drawn underlined in LabelShortcutForeColor over an optional LabelShortcutBackColor strip, and
' the '&' itself is hidden. Both draw overrides first apply
' Graphics_HighQuality_Einstellungen_setzen. A label without '&', or LabelDrawShortcuts set to
' False, uses the base drawing.
Imports Renvaren.Controls.DetailView
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Public NotInheritable Class ItemCombobox_MideVo
    Inherits ItemComboBox
    Public Property LabelShortcutBackColor As Color = Color.Transparent
    Public Property LabelShortcutForeColor As Color = Color.Red
    Public Property LabelDrawShortcuts As Boolean = True

    Protected Overrides Sub DrawItemLabelArea(ByVal gr As Graphics, ByVal labelBounds As Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)
        If Label.IndexOf("&") >= 0 Then
            If LabelDrawShortcuts Then
                DrawItemLabelArea_mit_Shortcuts(gr, labelBounds)
            Else
                MyBase.DrawItemLabelArea(gr, labelBounds)
            End If

        Else

            MyBase.DrawItemLabelArea(gr, labelBounds)
        End If


    End Sub
    Protected Overrides Sub DrawItemTextArea(ByVal gr As Graphics, ByRef textBounds As Rectangle)
        Funktionen.Graphics_HighQuality_Einstellungen_setzen(gr, False)

        MyBase.DrawItemTextArea(gr, textBounds)
    End Sub

    Public Sub DrawItemLabelArea_mit_Shortcuts(ByVal gr As Graphics, ByVal labelBounds As Rectangle)

        ' When the item or its parent is disabled, both text brushes use Parent.DisabledForeColor.
        ' The background is filled only when LabelBackColor is not Transparent and both are
        ' enabled.
        Using KeyHintsBack As New SolidBrush(MyBase.LabelBackColor),
              KeyHintshortcutback As New SolidBrush(LabelShortcutBackColor),
              KeyHintsFore As New SolidBrush(If(Enabled AndAlso Parent.Enabled,
                                                MyBase.LabelForeColor,
                                                Parent.DisabledForeColor)),
          KeyHintShortcutFore As New SolidBrush(If(Enabled AndAlso Parent.Enabled,
                                                   LabelShortcutForeColor,
                                                   Parent.DisabledForeColor)),
          KeyHintFont As New Font(MyBase.LabelFont.Name,
                                      MyBase.LabelFont.Size,
                                      MyBase.LabelFont.Style Or FontStyle.Underline)

            If KeyHintsBack.Color <> Color.Transparent AndAlso Enabled AndAlso Parent.Enabled Then
                gr.FillRectangle(KeyHintsBack, labelBounds)
            End If


            ' Horizontal offset from labelBounds.X at which the next character is drawn.
            Dim runningWidth As Double = 0

            If Label.Length > 0 Then
                Dim hint As Boolean = False
                For i As Integer = 0 To Label.Length - 1

                    ' A first '&' only sets hint, so the character after it is drawn as the
                    ' shortcut; "&&" draws one literal '&' with no shortcut styling.
                    If Not Label(i) = "&" OrElse hint Then

                        Dim tx As Char = If(Label(i) = " ",
                                            "_",
                                            Label(i))
                        ' The advance of one character is width("cc") minus width("c"), which
                        ' cancels the padding MeasureString adds on each call; with widths 20 and
                        ' 12 the advance is 8. A space is measured as '_' so it still advances.
                        Dim totalsize As Single = gr.MeasureString(tx & tx, LabelFont).Width
                        Dim firstsize As Single = gr.MeasureString(tx, LabelFont).Width
                        Dim hintSize As Single = totalsize - firstsize
                        ' A disabled item or parent turns off the shortcut styling.
                        If Not Enabled OrElse
                        Not Parent.Enabled OrElse Label(i) = "&" Then
                            hint = False
                        End If
                        If hint Then

                            ' The strip starts one pixel left of the character and is LabelHeight
                            ' tall, or the item Height when LabelHeight is 0 or less.
                            If Not KeyHintshortcutback.Color = Color.Transparent Then gr.FillRectangle(KeyHintshortcutback, CSng(labelBounds.X + runningWidth - 1), labelBounds.Y, hintSize + 1,
                                                If(LabelHeight <= 0, Height, LabelHeight))
                        End If
                        ' A shortcut with a Transparent fore colour is not drawn, but its width is
                        ' still added below.
                        If Not (hint AndAlso KeyHintShortcutFore.Color = Color.Transparent) Then
                            If hint Then

                                gr.DrawString(Label(i), KeyHintFont, If(hint,
                                                         KeyHintShortcutFore,
                                                         KeyHintsFore), labelBounds.X + runningWidth, labelBounds.Y)

                            Else

                                gr.DrawString(Label(i), LabelFont,
                                              If(hint, KeyHintShortcutFore,
                                                 KeyHintsFore), labelBounds.X + runningWidth, labelBounds.Y)
                            End If
                        End If
                        runningWidth += hintSize
                        hint = False
                    Else
                        ' A single "&" is not drawn and takes no width. It only marks the next character
                        ' as the shortcut.
                        hint = True
                    End If

                Next
            End If

        End Using

    End Sub
End Class
