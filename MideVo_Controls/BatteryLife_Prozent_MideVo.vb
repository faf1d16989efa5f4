''' <summary>
''' Shows the device's battery charge in percent as a bar with the number; it reads the system's
''' power status every 30 seconds and shows nothing when the system reports no battery.
''' </summary>
Public Class BatteryLife_Prozent_MideVo
    Inherits System.Windows.Forms.Control

    Private WithEvents _Aktualisierung As New Timer With {.Interval = 30000}
    Private _Prozent As Integer = -1

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.Selectable, False)
        Me.TabStop = False
        Me.Size = New Size(40, 16)
        Akkustand_lesen()
        _Aktualisierung.Start()
    End Sub

    ''' <summary>The charge in percent, or -1 when there is no battery or the system tells none.</summary>
    Friend ReadOnly Property Prozent As Integer
        Get
            Return _Prozent
        End Get
    End Property

    Private Sub Akkustand_lesen()
        Dim p As Integer = -1
        Try
            Dim s As PowerStatus = SystemInformation.PowerStatus
            If s.BatteryChargeStatus <> BatteryChargeStatus.NoSystemBattery AndAlso s.BatteryChargeStatus <> BatteryChargeStatus.Unknown AndAlso
               s.BatteryLifePercent >= 0 AndAlso s.BatteryLifePercent <= 1 Then
                p = CInt(Math.Round(s.BatteryLifePercent * 100))
            End If
        Catch ex As Exception
            ' A system that cannot tell its power status has no battery to show.
            p = -1
        End Try
        If p <> _Prozent Then
            _Prozent = p
            Me.Invalidate()
        End If
    End Sub

    Private Sub _Aktualisierung_Tick(sender As Object, e As EventArgs) Handles _Aktualisierung.Tick
        Akkustand_lesen()
    End Sub

    Public Overrides Sub Refresh()
        Akkustand_lesen()
        MyBase.Refresh()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If Me.BackColor.A <> 0 Then
            Using b As New SolidBrush(Me.BackColor)
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            End Using
        End If
        If _Prozent >= 0 Then
            Akku_zeichnen(e.Graphics, New Rectangle(1, 1, Me.Width - 3, Me.Height - 3), _Prozent, Me.ForeColor, Me.Font, _Prozent & " %")
        End If
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>Draws a battery: outline, pole, filled part (red at 20 % and less) and a text.</summary>
    Friend Shared Sub Akku_zeichnen(ByVal g As Graphics, ByVal r As Rectangle, ByVal Prozent As Integer, ByVal Farbe As Color, ByVal Schrift As Font, ByVal Text As String)
        If r.Width < 6 OrElse r.Height < 4 Then Return
        Dim Pol As Integer = Math.Max(2, r.Width \ 12)
        Dim Körper As New Rectangle(r.X, r.Y, r.Width - Pol, r.Height)
        Using p As New Pen(Farbe)
            g.DrawRectangle(p, Körper)
        End Using
        Using b As New SolidBrush(Farbe)
            g.FillRectangle(b, Körper.Right + 1, r.Y + r.Height \ 4, Pol - 1, Math.Max(1, r.Height \ 2))
        End Using
        Dim Füllung As Integer = CInt((Körper.Width - 2) * Math.Max(0, Math.Min(100, Prozent)) / 100)
        Using b As New SolidBrush(If(Prozent <= 20, Color.Red, Color.LimeGreen))
            g.FillRectangle(b, Körper.X + 1, Körper.Y + 1, Füllung, Körper.Height - 1)
        End Using
        If Not String.IsNullOrEmpty(Text) Then
            Using b As New SolidBrush(Color.Black)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap}
                    g.DrawString(Text, Schrift, b, Körper, sf)
                End Using
            End Using
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _Aktualisierung.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
