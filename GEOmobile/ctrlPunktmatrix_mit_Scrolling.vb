''' <summary>
''' Hosts a dot-matrix drawing control and picks its backend when constructed. It reads the graphics
''' API setting from the INI file, accepting 0 (GDI) or 1 (Direct2D) and falling back to GDI on any
''' other value or on a read error, then creates the matching inner control and adds it to its
''' Controls. It passes the inner control's four selection events on to its own subscribers, keeps
''' the inner control the same size as itself, redraws it when Panel1 raises Neu_zeichnen, and
''' disposes it with itself. The shared GrafikAPI_unterstützt array keeps a status per API for all
''' instances, so after one Direct2D failure later instances go straight to GDI.
''' </summary>
Public Class ctrlPunktmatrix_mit_Scrolling

    ''' <summary>
    ''' The two slots are indexed by the setting value: 0 is GDI and 1 is Direct2D. Nothing means
    ''' the slot has not been filled yet, and the array keeps its values for the life of the
    ''' process.
    ''' </summary>
    Public Shared GrafikAPI_unterstützt(1) As TriState?

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Die InitializeComponent()-Methode nicht mehr aufrufen.
        ' &H0000_0000: GDI
        ' &H0000_0001: Direct2D
        Dim Gewählte_GrafikAPI As Integer = 0
        Try
            ' CInt throws on a non-numeric value, and the Catch below then keeps GDI.
            Gewählte_GrafikAPI = CInt(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GrafikAPI))
            Select Case Gewählte_GrafikAPI
                ' Only 0 and 1 are accepted, so a stored 2 is reset to 0 and GDI is used.
                Case &H0000_0000, &H0000_0001
                    ' Gewählte_GrafikAPI beinhaltet aktuell einen zulässigen Wert
                Case Else
                    ' Gewählte_GrafikAPI beinhaltet einen ungültigen Wert
                    Gewählte_GrafikAPI = 0      ' Wert zurücksetzen, dann eben doch mit der kompatiblen GrafikAPI starten
            End Select
        Catch Fehler As Exception
            ' Fehler bei der Anfrage
            ' Gewählte_GrafikAPI weiterhin = 0 (GDI)
            Gewählte_GrafikAPI = 0      ' Wert sicherheitshalber zurücksetzen, dann eben doch mit der kompatiblen GrafikAPI starten
        End Try

        ' TriState.UseDefault bedeutet in diesem Fall, dass die GrafikAPI noch nicht getestet wurde und keine Fehlermeldung bei End. gezeigt werden muss
        For x = 0 To GrafikAPI_unterstützt.Count - 1
            ' Filling in UseDefault matters because a Nothing slot would make the Direct2D test
            ' below evaluate to Nothing, which If treats as False, so Direct2D would never be
            ' tried.
            If GrafikAPI_unterstützt(x) Is Nothing Then GrafikAPI_unterstützt(x) = TriState.UseDefault
        Next

        ' Both UseDefault (untested) and True pass this test, so only a slot marked False after a
        ' failure forces GDI.
        If Gewählte_GrafikAPI = &H0000_0001 AndAlso (GrafikAPI_unterstützt(Gewählte_GrafikAPI) <> TriState.False) Then   ' Direct2D gewählt (GrafikAPI_unterstützt = True, wenn noch kein Fehler auftrat oder False, wenn es im letzten Start zu einem Fehler kam
            Try
                ' Assigning to this WithEvents field attaches the Handles CtrlPunktmatrix1
                ' handlers to the new instance.
                CtrlPunktmatrix1 = New ctrlPunktmatrix_D2D
            Catch Ex As Exception
                Try
                    ' Errors during cleanup are swallowed so that the error dialog and the GDI
                    ' fallback still run.
                    If CtrlPunktmatrix1 IsNot Nothing Then
                        CtrlPunktmatrix1.Dispose()
                        CtrlPunktmatrix1 = Nothing
                    End If
                Catch
                End Try
                Fehlerdialog(Ex, "Fehler bei der Initialisierung des Direct2D-Grafikfensters!" & Environment.NewLine & Environment.NewLine & "Bis zum nächsten Start von NorbeTia wird die Grafik zur Sicherheit über die kompatiblere Grafikschnittstelle 'GDI' gezeichnet." & Environment.NewLine & "Bitte passen Sie ggf. die Voreinstellung im Verwaltungsprogramm unter 'Einrichtung' -> 'Grafik' -> 'Grafikschnittstelle' an.")
                ' Here Gewählte_GrafikAPI is 1, so the Direct2D slot becomes False and every later
                ' instance in this process skips Direct2D.
                GrafikAPI_unterstützt(Gewählte_GrafikAPI) = TriState.False     ' markieren, dass get. GrafikAPI nicht funkl.
                ' This GDI constructor is not wrapped in Try, so an exception from it reaches the
                ' caller.
                CtrlPunktmatrix1 = New ctrlPunktmatrix_GDI
            End Try
        Else        ' GDI gewählt
            CtrlPunktmatrix1 = New ctrlPunktmatrix_GDI
        End If

        CtrlPunktmatrix1.Location = New System.Drawing.Point(0, 0)
        CtrlPunktmatrix1.Name = "CtrlPunktmatrix1"
        ' This starting size holds until the Resize handler matches the inner control to this
        ' control.
        CtrlPunktmatrix1.Size = New System.Drawing.Size(100, 100)
        CtrlPunktmatrix1.TabIndex = 0

        Me.Controls.Add(CtrlPunktmatrix1)
    End Sub

    Private Sub ctrlPunktmatrix_mit_Scrolling_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The Nothing check covers Resize events raised before the constructor has assigned the
        ' inner control.
        If CtrlPunktmatrix1 IsNot Nothing Then CtrlPunktmatrix1.Size = New Size(Me.Size.Width, Me.Size.Height)
    End Sub

    Public Event Punkt_gewählt(P As Punktmatrix.Punkt, Punkte_im_Umkreis As List(Of Punktmatrix.Punkt))
    Public Event Punkt_abgewählt(P As Punktmatrix.Punkt)
    Public Event Linie_gewählt(L As Punktmatrix.Linie)
    Public Event Linie_abgewählt(L As Punktmatrix.Linie)

    Private Sub CtrlPunktmatrix1_Punkt_gewählt(P As Punktmatrix.Punkt, Punkte_im_Umkreis As List(Of Punktmatrix.Punkt)) Handles CtrlPunktmatrix1.Punkt_gewählt
        ' Subscribers attach to this control and get the same events whichever backend was chosen.
        RaiseEvent Punkt_gewählt(P, Punkte_im_Umkreis)
    End Sub

    Private Sub CtrlPunktmatrix1_Punkt_abgewählt(P As Punktmatrix.Punkt) Handles CtrlPunktmatrix1.Punkt_abgewählt
        RaiseEvent Punkt_abgewählt(P)
    End Sub

    Private Sub CtrlPunktmatrix1_Linie_gewählt(L As Punktmatrix.Linie) Handles CtrlPunktmatrix1.Linie_gewählt
        RaiseEvent Linie_gewählt(L)
    End Sub

    Private Sub CtrlPunktmatrix1_Linie_abgewählt(L As Punktmatrix.Linie) Handles CtrlPunktmatrix1.Linie_abgewählt
        RaiseEvent Linie_abgewählt(L)
    End Sub

    Private Sub Panel1_Neu_zeichnen() Handles Panel1.Neu_zeichnen
        CtrlPunktmatrix1.Refresh()
    End Sub

    Private Sub ctrlPunktmatrix_mit_Scrolling_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        CtrlPunktmatrix1.Dispose()
    End Sub
End Class


''' <summary>
''' Holds X and Y scroll offsets and their maxima as Long values. Setting an offset through any
''' property raises Neu_zeichnen with Nothing arguments, while setting a maximum raises nothing and
''' leaves the offsets unclamped.
''' </summary>
Public Class Scrolling_Panel_Wrapper
    Public Event Neu_zeichnen(sender As Object, e As EventArgs)

    Public Property AutoScrollPosition As Point
        Get
            ' Point takes Integer values, so an offset above 2147483647 cannot be converted and
            ' causes an OverflowException.
            Return New Point(Scrolling_X, Scrolling_Y)
        End Get
        Set(value As Point)
            ' Writing the backing fields directly means one Neu_zeichnen event is raised here
            ' instead of one per axis.
            _Scrolling_X = value.X
            _Scrolling_Y = value.Y
            RaiseEvent Neu_zeichnen(Nothing, Nothing)
        End Set
    End Property

    Public Property Scrolling_X As Long
        Get
            Return _Scrolling_X
        End Get
        Set(value As Long)
            _Scrolling_X = value
            RaiseEvent Neu_zeichnen(Nothing, Nothing)
        End Set
    End Property

    Public Property Scrolling_Y As Long
        Get
            Return _Scrolling_Y
        End Get
        Set(value As Long)
            _Scrolling_Y = value
            RaiseEvent Neu_zeichnen(Nothing, Nothing)
        End Set
    End Property

    Private _Scrolling_X As Long
    Private _Scrolling_Y As Long

    Public Property Scrolling_X_Maximum As Long
        Get
            Return _Scrolling_X_Maximum
        End Get
        Set(value As Long)
            _Scrolling_X_Maximum = value
        End Set
    End Property

    Public Property Scrolling_Y_Maximum As Long
        Get
            Return _Scrolling_Y_Maximum
        End Get
        Set(value As Long)
            _Scrolling_Y_Maximum = value
        End Set
    End Property

    Private _Scrolling_X_Maximum As Long
    Private _Scrolling_Y_Maximum As Long
End Class
