' Draws a scale bar. The background gets a vertical gradient, and the lower half is cut into
' fifths with red gradient blocks in alternate slots. The caption is centred along the top edge.
' Each paint is drawn into an off-screen bitmap first, which is then copied to the screen in one
' step. Setting the caption repaints the control.
Imports System.Drawing.Drawing2D
Imports Core

Public Class ctrlMaßstab

    Private _Maßstab_Text As String = "100 m"
    Public Property Maßstab_Text As String
        Get
            Return _Maßstab_Text
        End Get
        Set(value As String)
            _Maßstab_Text = value
            ' Invalidate queues a repaint, so the new caption appears on the next paint.
            Invalidate()
        End Set
    End Property

    Dim b As New SolidBrush(Color.Red)
    Dim b_Text As New SolidBrush(Color.Black)
    Dim p As New Pen(Color.Black, 1)
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Using _b As New Bitmap(Width, Height)
            Using g As Graphics = Graphics.FromImage(_b)
                Graphics_HighQuality_Einstellungen_setzen(g, False)

                g.Clear(Color.WhiteSmoke)

                Using _lgb = New LinearGradientBrush(New Rectangle(0, 0, 1, Height), Color.Gainsboro, Color.White, LinearGradientMode.Vertical)
                    g.FillRectangle(_lgb, New Rectangle(0, 0, Width, Height))
                End Using

                Dim onoff As Boolean = True
                ' The step is Width/5 rounded, and i also reaches Width itself. For example, with
                ' Width 100, i runs 0, 20, … 100. The slots at 0, 40 and 80 are filled, and a
                ' divider line is drawn at every i, including the right edge.
                For i = 0 To Width Step CInt(Width / 5)
                    If onoff Then
                        Using _lgb = New LinearGradientBrush(New Rectangle(0, 0, 1, CInt(Height / 2)), Color.LightPink, Color.DarkRed, LinearGradientMode.Vertical)
                            g.FillRectangle(_lgb, New Rectangle(i, CInt(Height / 2), CInt(Width / 5), CInt(Height / 2)))
                        End Using
                        onoff = False
                    Else
                        onoff = True
                    End If
                    g.DrawLine(p, CSng(i), CSng(Height / 2), CSng(i), CSng(Height))
                Next
                g.DrawLine(p, 0.0!, CSng(Height / 2), CSng(Width), CSng(Height / 2))
                g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)

                Using _f As New Font(Font.Name, Font.Size - 4, Font.Style)
                    ' The measured width is used to centre the caption horizontally.
                    Dim _s As SizeF = CType(e.Graphics.MeasureString(Maßstab_Text, _f), SizeF)
                    g.DrawString(Maßstab_Text, _f, b_Text, CSng(Width / 2 - _s.Width / 2), 0.0!)
                End Using

                e.Graphics.DrawImageUnscaled(_b, 0, 0)
            End Using
        End Using
    End Sub


    Public Sub New()
        InitializeComponent()
        DoubleBuffered = True
    End Sub

End Class
