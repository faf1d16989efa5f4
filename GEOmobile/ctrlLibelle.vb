''' <summary>
''' Draws the cross and length inclination read from the instrument driver, using Libelle_zeichnen.
''' Each Timer1 tick starts a background thread that queries the driver into thread-side fields. The
''' tick then pumps messages until that thread clears the running flag or five seconds pass.
''' Afterwards the results are copied into the displayed values, and only on a change does the
''' control repaint and raise NeueWerte. The Aktiv flag and the thread fields are Shared, so all
''' instances share one query, and switching Aktiv waits for or ends any query that is still
''' running.
''' </summary>
Public Class ctrlLibelle

#Region "Ereignis: NeueWerte"
    ''' <summary>
    ''' Raised from Timer1_Tick after a query whose angles or success flag differ from the previous
    ''' one.
    ''' </summary>
    Public Event NeueWerte(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Property Variablen"
    ''' <summary>
    ''' Aktueller Wert der Querneigung in Grad
    ''' </summary>
    ''' <remarks></remarks>
    Private _CrossIncline As Double = 0

    ''' <summary>
    ''' Aktueller Wert der Längsneigung in Grad
    ''' </summary>
    ''' <remarks></remarks>
    Private _LengthIncline As Double = 0

    ''' <summary>
    ''' Shared by all instances; the Aktiv setter changes it only after it has dealt with any
    ''' running query thread.
    ''' </summary>
    Private Shared _Aktiv As Boolean = False
#End Region

    ''' <summary>
    ''' Together with the running flag, this allows at most one query across all instances: a tick
    ''' starts a query only when this is Nothing and the flag is False.
    ''' </summary>
    Private Shared _Thread_Neigungswinkel As System.Threading.Thread = Nothing
    Private Shared _ermittle_Neigungswinkel_läuft As Boolean
    Private _ermittle_Neigungswinkel_ERFOLG As Boolean
    ''' <summary>
    ''' Written by the worker thread and copied into _CrossIncline/_LengthIncline by the tick after
    ''' the wait, so Paint reads the copied values rather than the ones being written.
    ''' </summary>
    Private _CrossIncline_Thread As Double
    Private _LengthIncline_Thread As Double

#Region "Ereignis: ctrlLibelle_Paint"
    Private Sub ctrlLibelle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using bild As New Bitmap(Me.Width, Me.Height)
            ' After a failed query, NaN is passed for both angles instead of the last stored
            ' values.
            If _ermittle_Neigungswinkel_ERFOLG Then
                Libelle_zeichnen(bild, _CrossIncline, _LengthIncline, Nothing, False, 2, 2)
            Else
                Libelle_zeichnen(bild, Double.NaN, Double.NaN, Nothing, False, 2, 2)
            End If
            ' Fertges Bild ausgeben
            e.Graphics.DrawImage(bild, 0, 0)
        End Using
    End Sub
#End Region

    Public Shared Property Aktiv() As Boolean
        Get
            Return _Aktiv
        End Get
        Set(ByVal value As Boolean)
            ' Does work only on a real change. A running query gets up to five seconds to finish
            ' while the wait cursor shows; if it is still alive, it is aborted and the reference
            ' is dropped.
            If _Aktiv <> value Then
                If _Thread_Neigungswinkel IsNot Nothing Then
                    Cursor_Waitcursor()
                    _Thread_Neigungswinkel.Join(5000)
                    If _Thread_Neigungswinkel.IsAlive Then
                        Try
                            _Thread_Neigungswinkel.Abort()
                        Catch ex As Exception

                        End Try
                    End If
                    _Thread_Neigungswinkel = Nothing
                    Cursor_Default()
                End If
                _Aktiv = value
            End If
        End Set
    End Property


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped for the whole tick so DoEvents in the wait loop cannot run another
        ' tick inside this one. It is re-enabled at the end.
        Timer1.Enabled = False

        If Aktiv AndAlso _ermittle_Neigungswinkel_läuft = False AndAlso _Thread_Neigungswinkel Is Nothing Then
            _Thread_Neigungswinkel = New System.Threading.Thread(AddressOf ermittle_Neigungswinkel)
            _Thread_Neigungswinkel.IsBackground = True
            _ermittle_Neigungswinkel_läuft = True
            ' Remembered so that a switch between success and failure counts as a change even when
            ' the angles are equal.
            Dim erfolg_vorher As Boolean = _ermittle_Neigungswinkel_ERFOLG
            _ermittle_Neigungswinkel_ERFOLG = False
            _Thread_Neigungswinkel.Start()

            Dim diff As New Stopwatch

            diff.Start()

            ' Auf das beenden des Threads warten
            Do While _ermittle_Neigungswinkel_läuft
                System.Threading.Thread.Sleep(25)
                ' Die Zeit von allen anderen Threats (UI Thread) verarbeiten lassen
                System.Windows.Forms.Application.DoEvents()

                ' Nach 5 Sekunden wird der Thread abgebrochen
                If diff.ElapsedMilliseconds > 5000 Then
                    Try
                        If _Thread_Neigungswinkel IsNot Nothing Then
                            _Thread_Neigungswinkel.Abort()
                        End If
                    Catch ex As Exception
                    End Try
                    _ermittle_Neigungswinkel_läuft = False
                End If
            Loop
            diff.Stop()
            _Thread_Neigungswinkel = Nothing

            ' Values are copied, repainted and NeueWerte raised only when a value or the success
            ' flag changed. The sender and args are Nothing.
            If _CrossIncline <> _CrossIncline_Thread OrElse _LengthIncline <> _LengthIncline_Thread OrElse erfolg_vorher <> _ermittle_Neigungswinkel_ERFOLG Then
                _CrossIncline = _CrossIncline_Thread
                _LengthIncline = _LengthIncline_Thread
                Me.Invalidate()

                ' Ereignis auslösen!
                RaiseEvent NeueWerte(Nothing, Nothing)


            End If
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub ermittle_Neigungswinkel()

        Try
            ' Runs on the background thread. The two thread-side fields are passed to the driver,
            ' whose return value becomes the success flag; an exception counts as failure.
            _ermittle_Neigungswinkel_ERFOLG = Tachymetertreiber.Neigungssensor_ermittle_Position(_CrossIncline_Thread, _LengthIncline_Thread)
        Catch ex As Exception
            _ermittle_Neigungswinkel_ERFOLG = False
        End Try

        ' Clearing the flag last is what ends the tick's wait loop, so the results above are set
        ' before the tick reads them.
        _ermittle_Neigungswinkel_läuft = False
    End Sub

    Public ReadOnly Property CrossIncline As Double
        Get
            Return _CrossIncline
        End Get
    End Property

    Public ReadOnly Property LengthIncline As Double
        Get
            Return _LengthIncline
        End Get
    End Property

    ''' <summary>
    ''' Gibt an ob die letzte Ermittlung erfolgreich war oder nicht 
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ermittle_Neigungswinkel_ERFOLG As Boolean
        Get
            Return _ermittle_Neigungswinkel_ERFOLG
        End Get
    End Property

    ''' <summary>
    ''' Left empty so the background is not erased before Paint, which covers the whole area with
    ''' one full-size bitmap.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

End Class
