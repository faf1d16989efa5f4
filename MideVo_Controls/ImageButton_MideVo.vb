''' <summary>
''' GEO mobile's image button. It names its symbol (Image_aus_Enum), which the program uses to
''' swap in a larger image when it scales the screen, and can raise Rechtsklick on a right click
''' or a long press when Rechtsklick_möglich is set; a small triangle in the corner marks that.
''' </summary>
Public Class ImageButton_MideVo
    Inherits Renvaren.Controls.OutlookControls.ImageButton

    ''' <summary>The symbols the program's buttons show.</summary>
    Public Enum Image_Enum
        Kein = 0
        nicht_festgelegt
        Haken
        Schließen
        Hinzufügen
        Löschen
        Weiter
        Zurück
        Erster
        Letzter
        Bearbeiten
        Info
        Ordner
    End Enum

    ''' <summary>Time after which a held press counts as a right click.</summary>
    Private Const Haltezeit_ms As Integer = 800

    Private _Image_aus_Enum As Image_Enum = Image_Enum.Kein
    Private _Rechtsklick_möglich As Boolean = False
    Private WithEvents _Haltetimer As New Timer With {.Interval = Haltezeit_ms}
    Private _Rechtsklick_ausgelöst As Boolean = False

    Public Event Rechtsklick(ByVal sender As ImageButton_MideVo)

    Public Property Image_aus_Enum As Image_Enum
        Get
            Return _Image_aus_Enum
        End Get
        Set(value As Image_Enum)
            _Image_aus_Enum = value
        End Set
    End Property

    Public Property Rechtsklick_möglich As Boolean
        Get
            Return _Rechtsklick_möglich
        End Get
        Set(value As Boolean)
            _Rechtsklick_möglich = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overridable Sub OnRechtsklick()
        RaiseEvent Rechtsklick(Me)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        _Rechtsklick_ausgelöst = False
        If _Rechtsklick_möglich AndAlso Me.Enabled Then
            If e.Button = MouseButtons.Right Then
                _Rechtsklick_ausgelöst = True
                OnRechtsklick()
                Return
            ElseIf e.Button = MouseButtons.Left Then
                _Haltetimer.Start()
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        _Haltetimer.Stop()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        ' A press that already raised Rechtsklick is no click.
        If _Rechtsklick_ausgelöst Then
            _Rechtsklick_ausgelöst = False
            Return
        End If
        MyBase.OnClick(e)
    End Sub

    Private Sub _Haltetimer_Tick(sender As Object, e As EventArgs) Handles _Haltetimer.Tick
        _Haltetimer.Stop()
        If Control.MouseButtons = MouseButtons.Left AndAlso Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
            _Rechtsklick_ausgelöst = True
            OnRechtsklick()
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If _Rechtsklick_möglich Then
            Dim s As Integer = Math.Max(4, Math.Min(Me.Width, Me.Height) \ 5)
            Dim r As Integer = Me.Width - 3, u As Integer = Me.Height - 3
            Using b As New SolidBrush(If(Me.Enabled, Color.Black, SystemColors.GrayText))
                e.Graphics.FillPolygon(b, {New Point(r - s, u), New Point(r, u), New Point(r, u - s)})
            End Using
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _Haltetimer.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
