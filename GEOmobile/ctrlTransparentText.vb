' A label-like control that paints its own text and background. Changing the text, the alignment
' or the gradient option invalidates the control, which triggers a repaint. With
' AutoSize_anhand_Text on, OnPaint resizes the control to the measured text at (0,0); otherwise
' the text is centred vertically and placed by Text_Alignment. The background is either a vertical
' gradient derived from BackColor or a solid fill, and Transparent is painted as white, so nothing
' behind the control shows through.
Partial Public Class ctrlTransparentText
#Region "Private Felder"
    Private _Text As String = ""
    Private _AutoSize_anhand_Text As Boolean = True
    Private _Text_Alignment As AlignmentModus = AlignmentModus.MiddleLeft
    Private _DrawGradient_Background As Boolean = False
#End Region


    Enum AlignmentModus
        MiddleLeft
        MiddleCenter
        MiddleRight
    End Enum

    Public Overrides Property Text As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
            Invalidate()
        End Set
    End Property

    Public Property AutoSize_anhand_Text As Boolean
        Get
            Return _AutoSize_anhand_Text
        End Get
        Set(value As Boolean)
            ' Does not invalidate, so the change shows only at the next repaint.
            _AutoSize_anhand_Text = value
        End Set
    End Property
    Public Property Text_Alignment As AlignmentModus
        Get
            Return _Text_Alignment
        End Get
        Set(value As AlignmentModus)
            _Text_Alignment = value
            Invalidate()
        End Set
    End Property
    Public Property DrawGradient_Background As Boolean
        Get
            Return _DrawGradient_Background
        End Get
        Set(value As Boolean)
            _DrawGradient_Background = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)

        Using b As New SolidBrush(Me.ForeColor)

            Funktionen.Graphics_HighQuality_Einstellungen_setzen(e.Graphics, False)
            Dim Size As Drawing.SizeF = e.Graphics.MeasureString(Text, Me.Font)
            Dim X As Double = 0
            Dim Y As Double = 0

            If Not _AutoSize_anhand_Text Then
                ' Centres vertically. With Height 30 and a text height of 14, Y = 8.
                Y = Me.Height / 2 - Size.Height / 2

                Select Case Text_Alignment
                    Case AlignmentModus.MiddleLeft
                        X = 0

                    Case AlignmentModus.MiddleCenter
                        X = Me.Width / 2 - Size.Width / 2

                    Case AlignmentModus.MiddleRight
                        X = Me.Width - Size.Width
                End Select

            Else
                ' Resizing during paint raises Resize, whose handler invalidates, so one more
                ' paint follows at the new size. The Single sizes are rounded to whole pixels; the
                ' height gets 2 px extra.
                Width = Size.Width
                Height = Size.Height + 2
            End If


            e.Graphics.DrawString(Text, Me.Font, b, X, Y)
        End Using

    End Sub
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)

        If _DrawGradient_Background AndAlso Me.BackColor <> Color.Transparent Then

            Dim UP_Color_B As Color
            Dim low_Color_B As Color

            ' Builds two colours from BackColor: i = 0 is 60 lighter, i = 1 is 60 darker, each
            ' channel limited to 0–255. For (100,220,30) this gives a top of (160,255,90) and a
            ' bottom of (40,160,0).
            For i As Integer = 0 To 1

                ' Int16 holds the sums past 255 or below 0 until they are limited.
                Dim Red As Int16 = Me.BackColor.R
                Dim Green As Int16 = Me.BackColor.G
                Dim Blue As Int16 = Me.BackColor.B

                Red += 60 * (If(i = 0, 1, -1))
                Green += 60 * (If(i = 0, 1, -1))
                Blue += 60 * (If(i = 0, 1, -1))

                If Red < 0 Then
                    Red = 0
                ElseIf Red > 255 Then
                    Red = 255
                End If
                If Green < 0 Then
                    Green = 0
                ElseIf Green > 255 Then
                    Green = 255
                End If
                If Blue < 0 Then
                    Blue = 0
                ElseIf Blue > 255 Then
                    Blue = 255
                End If

                If i = 0 Then
                    UP_Color_B = Color.FromArgb(Red, Green, Blue)
                Else
                    low_Color_B = Color.FromArgb(Red, Green, Blue)
                End If
            Next
            Funktionen.Graphics_HighQuality_Einstellungen_setzen(e.Graphics, False)
            ' A vertical gradient depends only on Y, so a brush 1 px wide and as high as the
            ' control is enough to fill its full width.
            Using brush As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, 1, Me.Height), UP_Color_B, low_Color_B, Drawing2D.LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brush, New Rectangle(0, 0, Me.Width, Me.Height))
            End Using
        Else
            ' Transparent is not drawn through; it is treated as white.
            If Me.BackColor = Color.Transparent Then
                e.Graphics.Clear(Color.White)
            Else
                e.Graphics.Clear(Me.BackColor)
            End If
        End If

    End Sub
    Private Sub ctrlTransparentText_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Invalidate()
    End Sub
    Public Sub New()
        InitializeComponent()
        DoubleBuffered = True
    End Sub
End Class
