''' <summary>
''' A borderless form that lies over the program's active window and hosts a control (program
''' info, pick lists, dialogs). It takes the active window's place and size and shows a darkened
''' picture of it behind the hosted control.
''' </summary>
Public Class NorbeTia_OverlayForm
    Inherits Form

    Private _Hintergrund As Bitmap

    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.BackColor = Color.DimGray
        Me.DoubleBuffered = True
        Dim Fenster As System.Windows.Forms.Form = System.Windows.Forms.Form.ActiveForm
        If Fenster Is Nothing AndAlso Application.OpenForms.Count > 0 Then Fenster = Application.OpenForms(0)
        If Fenster IsNot Nothing AndAlso Not Fenster.IsDisposed Then
            Me.Bounds = Fenster.Bounds
            Me.Owner = Fenster
            Try
                Dim bmp As New Bitmap(Math.Max(1, Fenster.Width), Math.Max(1, Fenster.Height))
                Fenster.DrawToBitmap(bmp, New Rectangle(Point.Empty, Fenster.Size))
                Using g As Graphics = Graphics.FromImage(bmp)
                    Using b As New SolidBrush(Color.FromArgb(140, Color.Black))
                        g.FillRectangle(b, 0, 0, bmp.Width, bmp.Height)
                    End Using
                End Using
                _Hintergrund = bmp
            Catch ex As Exception
                ' Without a picture of the window the plain back colour shows.
                _Hintergrund = Nothing
            End Try
        Else
            Me.Bounds = Screen.PrimaryScreen.WorkingArea
        End If
    End Sub

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        If _Hintergrund IsNot Nothing Then
            e.Graphics.DrawImageUnscaled(_Hintergrund, 0, 0)
        Else
            MyBase.OnPaintBackground(e)
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso _Hintergrund IsNot Nothing Then
            _Hintergrund.Dispose()
            _Hintergrund = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
