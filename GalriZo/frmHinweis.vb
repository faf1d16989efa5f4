''' <summary>
''' Shows a fading notification window at the bottom-right of the primary screen's working area.
''' ZeigeHinweis measures the texts, resizes and moves the form, redraws its rounded dark
''' background, sets the labels and colors, then starts fadeInTimer and, unless sticky,
''' timeoutTimer. The timeout, the close picture or HinweisSchließen stop the other timers and start
''' fadeOutTimer, which lowers Opacity to 0 and closes the form. Clicks on the panel, the pictures
''' or the labels raise MouseGeklickt.
''' </summary>
Friend Class frmHinweis

    Private Sticky As Boolean = False

    ''' <summary>
    ''' Stops the fade-in too, so its ticks cannot raise Opacity while fadeOutTimer lowers it.
    ''' </summary>
    Public Sub HinweisSchließen()
        fadeInTimer.Stop()
        timeoutTimer.Stop()
        fadeOutTimer.Start()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Hintergrund_zeichnen()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub Hintergrund_zeichnen()
        ' Fuchsia is the transparency key, so every Fuchsia pixel of the form and of the bitmap is
        ' see-through and only the rounded shape stays visible.
        BackColor = Color.Fuchsia
        TransparencyKey = Color.Fuchsia
        AllowTransparency = True
        ' The bitmap takes the current form size, so it must be redrawn after the width changes,
        ' which ZeigeHinweis does.
        Dim _image As New Bitmap(Width, Height)
        Using g As Graphics = Graphics.FromImage(_image)
            Using b As New SolidBrush(Color.Fuchsia), rg As New Region(New Rectangle(0, 0, Width, Height))
                g.FillRegion(b, rg)
            End Using

            Using gp As New Drawing2D.GraphicsPath()
                Dim r As New Rectangle(0, 0, Width, Height)
                Dim _r As Integer = 10

                ' Insets the shape 5 pixels on each side. The arcs use 10-pixel boxes, giving
                ' corners of radius 5. For a 300x100 form the rectangle is 5,5,290,90 and the
                ' top-right arc box starts at x=285.
                r = New Rectangle(5, 5, Width - 10, Height - 10)
                gp.AddArc(r.X, r.Y, _r, _r, 180, 90)
                gp.AddArc(r.X + r.Width - _r, r.Y, _r, _r, 270, 90)
                gp.AddArc(r.X + r.Width - _r, r.Y + r.Height - _r, _r, _r, 0, 90)
                gp.AddArc(r.X, r.Y + r.Height - _r, _r, _r, 90, 90)
                gp.AddLine(r.X, r.Y + r.Height - _r, r.X, CInt(r.Y + _r / 2))
                gp.FillMode = Drawing2D.FillMode.Winding

                Using b As New SolidBrush(Color.FromArgb(53, 53, 53))
                    g.FillPath(b, gp)
                End Using
            End Using
        End Using
        ' Assigns the new image before disposing the old one, so the panel never holds a disposed
        ' image.
        Dim altesBild As Image = Panel1.BackgroundImage
        Panel1.BackgroundImage = _image
        If altesBild IsNot Nothing Then altesBild.Dispose()
    End Sub

    Private Sub timer_timeout_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timeoutTimer.Tick

        ' Hide the message box
        fadeInTimer.[Stop]()
        timeoutTimer.[Stop]()
        fadeOutTimer.Start()

    End Sub

    Private Sub fadeInTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles fadeInTimer.Tick

        ' Show the message box
        If Me.Opacity < 0.8 Then
            ' Adds 0.05 per tick, so rising from 0 to the 0.8 cap takes about 16 ticks.
            Me.Opacity += 0.05
        Else
            Me.Opacity = 0.8
            fadeInTimer.[Stop]()
        End If

    End Sub

    ''' <summary>
    ''' Gets or sets the padding from the outer edge of the message box to the notify area
    ''' </summary>
    Public Property OutPadding() As Integer
        Get
            Return Me._OutPadding
        End Get
        Set(ByVal value As Integer)
            Me._OutPadding = value
        End Set
    End Property
    Private _OutPadding As Integer = 20

    ''' <summary>
    ''' Show the message box
    ''' </summary>
    ''' <param name="Überschrift">The headline of the message box</param>
    ''' <param name="Text">The body of the message box</param>
    ''' <param name="TimeoutSekunden">The duration of the message box in seconds</param>
    ''' <param name="Sticky">Keep the message box open, the timeout is omitted</param>
    Public Sub ZeigeHinweis(Überschrift As String, Text As String, TimeoutSekunden As Integer, Sticky As Boolean, Optional Überschrift_Farbe As Color = Nothing, Optional Body_Farbe As Color = Nothing)
        ' The temporary bitmap only supplies a Graphics for measuring. Both strings are measured
        ' with lblBody's font.
        Dim i As New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(i)
        Dim Text_Größe As SizeF = g.MeasureString(Text, lblBody.Font)
        Dim Überschrift_Größe As SizeF = g.MeasureString(Überschrift, lblBody.Font)
        g.Dispose()
        i.Dispose()
        Dim Größe As SizeF

        If Text_Größe.Width > Überschrift_Größe.Width Then
            Größe = Text_Größe
        Else
            Größe = Überschrift_Größe
        End If

        If Größe.Width <> lblBody.Width Then
            Dim zusätzlicherRand As Integer = Me.Width - lblBody.Width
            ' Width is the form's margin around the label plus the wider text plus 80. For a
            ' 300-wide form, a 200-wide label and text 150.4 wide, it is 100+150.4+80, stored as
            ' 330.
            Me.Width = zusätzlicherRand + Größe.Width + 80
            Dim p As Point = Nothing
            ' Keeps OutPadding between the form and the working area's right and bottom edges. For
            ' a right edge of 1920 and padding 20, x = 1920-(330+20) = 1570.
            p.X = Screen.PrimaryScreen.WorkingArea.Right - (Me.Width + Me._OutPadding)
            p.Y = Screen.PrimaryScreen.WorkingArea.Bottom - (Me._OutPadding + Me.Height)
            Me.Location = p
        End If

        Me.Hintergrund_zeichnen()

        ' Reset values
        timeoutTimer.Stop()
        fadeOutTimer.Stop()

        ' Set new values
        lblHeadline.Text = Überschrift
        lblBody.Text = Text

        ' An omitted Color argument is Color.Empty, so it falls back to white.
        If Überschrift_Farbe = Nothing Then
            lblHeadline.ForeColor = Color.White
        Else
            lblHeadline.ForeColor = Überschrift_Farbe
        End If

        If Body_Farbe = Nothing Then
            lblBody.ForeColor = Color.White
        Else
            lblBody.ForeColor = Body_Farbe
        End If

        lblHeadline.Visible = Überschrift.Length > 0
        picClose.Visible = True
        If Sticky Then
            Me.Sticky = True
        Else
            Me.Sticky = False
            ' Converts seconds to milliseconds, so 5 becomes 5000.
            timeoutTimer.Interval = TimeoutSekunden * 1000
        End If

        ' Start fader animation and timer
        fadeInTimer.Start()
        If Not Sticky Then timeoutTimer.Start()


        ' Processes pending messages so the new size, texts and background paint right away.
        Application.DoEvents()
    End Sub

    Private Sub fadeOutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles fadeOutTimer.Tick
        If Me.Opacity > 0 Then
            Me.Opacity -= 0.05
        Else
            ' Clamps Opacity at 0 before stopping the timer and closing the form.
            Me.Opacity = 0

            fadeOutTimer.Stop()
            Me.Close()
        End If
    End Sub

    Private Sub picClose_Click(sender As Object, e As EventArgs) Handles picClose.Click
        HinweisSchließen()
    End Sub

    Private Sub lblBody_MouseClick(sender As Object, e As MouseEventArgs) Handles Panel1.MouseClick, PictureBox1.MouseClick, lblHeadline.MouseClick, lblBody.MouseClick
        RaiseEvent MouseGeklickt()
    End Sub

    Public Event MouseGeklickt()
End Class
