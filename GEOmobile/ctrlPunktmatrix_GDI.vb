''' <summary>
''' GDI renderer of the point graphic (frmPunktmatrix): draws the project's areas, the lines and the
''' points of ctrlPunktmatrix_Basis with their numbers and the current position, scrolls by dragging
''' and picks points or lines by tapping them. Positions are graphic coordinates (the zoomed canvas);
''' the visible part starts at the scroll position of the surrounding panel.
''' </summary>
Public Class ctrlPunktmatrix_GDI
    Inherits ctrlPunktmatrix_Basis

    Private _Maus_Start As Point
    Private _Scroll_Start As Point
    Private _Maus_gezogen As Boolean
    Private _Linie_Startindex As Integer = -1

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.White
        ' Fills the scrolling frame: the frame's scaling is not applied a second time to the graphic.
        Dock = DockStyle.Fill
    End Sub

    ''' <summary>The unzoomed graphic is as large as the visible area; the display is rebuilt for it.</summary>
    Public Overrides Sub Aktualisiere_Größe()
        If Parent Is Nothing OrElse Width <= 0 OrElse Height <= 0 Then Exit Sub
        _picGrafik_start_width = Width
        _picGrafik_start_height = Height
        Anzeige_neu_aufbauen(False)
        Invalidate()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        Aktualisiere_Größe()
    End Sub

    Public Overrides Property aktuelle_Position_anzeigen As Boolean
        Get
            Return _aktuelle_Position_anzeigen
        End Get
        Set(value As Boolean)
            _aktuelle_Position_anzeigen = value
            Invalidate()
        End Set
    End Property

    Private Sub Scrollposition_übernehmen()
        Dim tp = Parent_Touchpanel()
        If tp IsNot Nothing Then
            Scroll_X = CInt(tp.Scrolling_X)
            Scroll_Y = CInt(tp.Scrolling_Y)
        End If
        ' The visible part of the graphic, in graphic coordinates (Punkt_vorhanden picks only there).
        DrawingRectangle = New Rectangle(Scroll_X, Scroll_Y, Width, Height)
    End Sub

#Region "Zeichnen"

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If _paint_läuft Then Exit Sub
        Dim g As Graphics = e.Graphics
        g.Clear(BackColor)
        Scrollposition_übernehmen()
        If _Punkte.Count = 0 OrElse _Koordinate_zu_Pixel_Faktor_X = 0 Then Exit Sub
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        If _Gitter_anzeigen Then Gitter_zeichnen(g)
        If _Flächen_anzeigen Then Flächen_zeichnen(g)
        If _Linien_anzeigen Then Linien_zeichnen(g)
        Punkte_zeichnen(g)
        If _aktuelle_Position_anzeigen AndAlso _aktuelle_Position IsNot Nothing Then
            Dim X, Y As Double
            Koordinaten_zu_Grafikposition(_aktuelle_Position.X, _aktuelle_Position.Y, X, Y)
            Dim P As New Point(CInt(X) - Scroll_X, CInt(Y) - Scroll_Y)
            Using Stift As New Pen(Color.Blue, 2)
                g.DrawEllipse(Stift, P.X - 8, P.Y - 8, 16, 16)
                g.DrawLine(Stift, P.X - 12, P.Y, P.X + 12, P.Y)
                g.DrawLine(Stift, P.X, P.Y - 12, P.X, P.Y + 12)
            End Using
        End If
        If _Zoom_Bereich_Modus AndAlso Not Zoom_Bereich_Punkte(0).IsEmpty Then
            Using Stift As New Pen(Color.Gray) With {.DashStyle = Drawing2D.DashStyle.Dash}
                Dim M As Point = PointToClient(Cursor.Position)
                Dim A As New Point(Zoom_Bereich_Punkte(0).X - Scroll_X, Zoom_Bereich_Punkte(0).Y - Scroll_Y)
                g.DrawRectangle(Stift, Math.Min(A.X, M.X), Math.Min(A.Y, M.Y), Math.Abs(M.X - A.X), Math.Abs(M.Y - A.Y))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Lines at round coordinate values (1, 10, 100 … m), the step chosen so that they lie at least
    ''' 60 px apart.
    ''' </summary>
    Private Sub Gitter_zeichnen(g As Graphics)
        Dim Pixel_je_Einheit As Double = _Mittelpunkt_Annäherung / _Koordinate_zu_Pixel_Faktor_X
        If Pixel_je_Einheit <= 0 Then Exit Sub
        Dim Schritt As Double = 1
        Do While Schritt * Pixel_je_Einheit < 60
            Schritt *= 10
        Loop
        ' Coordinate range of the visible part (Y grows to the right, X upwards).
        Dim Y_links As Double = _Mittelpunkt_Koordinaten_X + (Scroll_X - _picGrafik_Width_halbe) / Pixel_je_Einheit
        Dim Y_rechts As Double = Y_links + Width / Pixel_je_Einheit
        Dim X_oben As Double = _Mittelpunkt_Koordinaten_Y + (_picGrafik_Height_halbe - Scroll_Y) / Pixel_je_Einheit
        Dim X_unten As Double = X_oben - Height / Pixel_je_Einheit
        Using Stift As New Pen(Color.FromArgb(225, 225, 225))
            For Y As Double = Math.Ceiling(Y_links / Schritt) * Schritt To Y_rechts Step Schritt
                Dim px, py As Double
                Koordinaten_zu_Grafikposition(0, Y, px, py)
                g.DrawLine(Stift, CSng(px - Scroll_X), 0, CSng(px - Scroll_X), Height)
            Next
            For X As Double = Math.Ceiling(X_unten / Schritt) * Schritt To X_oben Step Schritt
                Dim px, py As Double
                Koordinaten_zu_Grafikposition(X, 0, px, py)
                g.DrawLine(Stift, 0, CSng(py - Scroll_Y), Width, CSng(py - Scroll_Y))
            Next
        End Using
    End Sub

    ''' <summary>The project's areas (Flächen_aus_DB), filled in the colour of their kind.</summary>
    Private Sub Flächen_zeichnen(g As Graphics)
        Flächenarten_initialisieren()
        For Each Fläche_DB As Fläche_aus_Datenbank In Flächen_aus_DB
            If Fläche_DB.Y.Count < 3 OrElse Fläche_DB.X.Count < Fläche_DB.Y.Count Then Continue For
            Dim Farbe As Color = Color.LightGray
            If Fläche_DB.Art IsNot Nothing AndAlso _Flächenarten_Farbe.ContainsKey(Fläche_DB.Art) Then Farbe = _Flächenarten_Farbe(Fläche_DB.Art)
            Dim F As Fläche = Fläche_berechnen(Farbe, Fläche_DB.Y, Fläche_DB.X)
            If F Is Nothing Then Continue For
            Using Pinsel As New SolidBrush(Color.FromArgb(90, F.Farbe)), Stift As New Pen(F.Farbe)
                g.FillPolygon(Pinsel, F.Points)
                g.DrawPolygon(Stift, F.Points)
            End Using
        Next
    End Sub

    Private Sub Linien_zeichnen(g As Graphics)
        For Each L As Punktmatrix.Linie In _Linien
            If L.Punkt_1_Index < 0 OrElse L.Punkt_2_Index < 0 OrElse L.Punkt_1_Index >= _Punkte.Count OrElse L.Punkt_2_Index >= _Punkte.Count Then Continue For
            Dim Altbestand As Boolean = (L.Herkunft = Punktmatrix.Linie.mögliche_Herkunft.Datenbank)
            If Altbestand AndAlso AltbestandAnzeige = eAltbestandAnzeige.nicht_anzeigen Then Continue For
            Dim Farbe As Color = If(L.Markiert, Color_markiert, If(Altbestand AndAlso AltbestandAnzeige <> eAltbestandAnzeige.anzeigen, Altbestand_Farbe_hellgrau, Color_normal))
            Using Stift As New Pen(Farbe, If(L.Markiert, Linie_Maximalbreite, Math.Max(1, Linie_Maximalbreite \ 2)))
                g.DrawLine(Stift, CSng(_Punkte(L.Punkt_1_Index).X - Scroll_X), CSng(_Punkte(L.Punkt_1_Index).Y - Scroll_Y),
                                  CSng(_Punkte(L.Punkt_2_Index).X - Scroll_X), CSng(_Punkte(L.Punkt_2_Index).Y - Scroll_Y))
            End Using
        Next
    End Sub

    Private Sub Punkte_zeichnen(g As Graphics)
        Dim Sichtbar As Rectangle = DrawingRectangle
        Sichtbar.Inflate(Punkt_Maximalgröße * 4, Punkt_Maximalgröße * 2)
        Using Schrift As New Font("Tahoma", Math.Max(Text_Minimalgröße, 7)), Schrift_Pinsel As New SolidBrush(Color_Text), Schrift_Pinsel_neu As New SolidBrush(Color_Text_neu)
            For Each P As Punktmatrix.Punkt In _Punkte
                If P.ist_ALT_Punkt AndAlso Not P.hat_ALT_und_NEU_Lage AndAlso (Not _Altpunkte_anzeigen OrElse AltbestandAnzeige = eAltbestandAnzeige.nicht_anzeigen) Then Continue For
                If P.ist_NEU_Punkt AndAlso Not P.hat_ALT_und_NEU_Lage AndAlso Not _Neupunkte_anzeigen Then Continue For
                If Not Sichtbar.Contains(CInt(P.X), CInt(P.Y)) Then Continue For
                Dim Farbe As Color
                If P.Markiert_readonly Then
                    Farbe = If(P.Punktwahl_markiert_und_bestätigt_readonly, Color_markiert_und_bestätigt, Color_markiert)
                ElseIf _Farbe_anhand_DES AndAlso Not P.GST_bzw_DES_Farbe.IsEmpty Then
                    Farbe = P.GST_bzw_DES_Farbe
                ElseIf P.ist_ALT_Punkt AndAlso AltbestandAnzeige <> eAltbestandAnzeige.anzeigen Then
                    Farbe = Altbestand_Farbe_hellgrau
                Else
                    Farbe = If(P.ist_NEU_Punkt, Color_neu, Color_normal)
                End If
                Dim x As Integer = CInt(P.X) - Scroll_X, y As Integer = CInt(P.Y) - Scroll_Y
                Dim Größe As Integer = If(P.Markiert_readonly, Punkt_Maximalgröße + 4, Punkt_Maximalgröße)
                Using Pinsel As New SolidBrush(Farbe)
                    If P.ist_NEU_Punkt Then
                        g.FillEllipse(Pinsel, x - Größe \ 2, y - Größe \ 2, Größe, Größe)
                    Else
                        g.FillRectangle(Pinsel, x - Größe \ 2, y - Größe \ 2, Größe, Größe)
                    End If
                End Using
                If _Punktnummern_anzeigen AndAlso P.Punktnummer IsNot Nothing Then
                    Dim Text As String = P.Punktnummer
                    If _Punktnummern_Anzahl_Stellen > 0 AndAlso Text.Length > _Punktnummern_Anzahl_Stellen Then Text = Text.Substring(Text.Length - _Punktnummern_Anzahl_Stellen)
                    g.DrawString(Text, Schrift, If(P.ist_NEU_Punkt, Schrift_Pinsel_neu, Schrift_Pinsel), x + Punkt_Maximalgröße_halb + Text_PNR_Offset_X, y + Text_PNR_Offset_Y)
                End If
            Next
        End Using
    End Sub

#End Region

#Region "Bedienung"

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        _Maus_Start = e.Location
        _Scroll_Start = New Point(Scroll_X, Scroll_Y)
        _Maus_gezogen = False
    End Sub

    ''' <summary>Dragging scrolls the graphic.</summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.Button <> MouseButtons.Left OrElse _Zoom_Bereich_Modus Then
            If _Zoom_Bereich_Modus AndAlso Not Zoom_Bereich_Punkte(0).IsEmpty Then Invalidate()
            Exit Sub
        End If
        If Not _Maus_gezogen AndAlso Math.Abs(e.X - _Maus_Start.X) + Math.Abs(e.Y - _Maus_Start.Y) < 6 Then Exit Sub
        _Maus_gezogen = True
        Dim tp = Parent_Touchpanel()
        If tp Is Nothing Then Exit Sub
        tp.Scrolling_X = Math.Max(0, Math.Min(CLng(Width_Grafik - Width), _Scroll_Start.X - (e.X - _Maus_Start.X)))
        tp.Scrolling_Y = Math.Max(0, Math.Min(CLng(Height_Grafik - Height), _Scroll_Start.Y - (e.Y - _Maus_Start.Y)))
    End Sub

    ''' <summary>
    ''' A tap (no drag) picks: in area-zoom mode the two corners of the area to zoom to, in point
    ''' search the nearest point (again: drops it), in line search the nearest line.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If _Maus_gezogen Then
            _Maus_gezogen = False
            Exit Sub
        End If
        Dim X As Integer = e.X + Scroll_X, Y As Integer = e.Y + Scroll_Y

        If _Zoom_Bereich_Modus Then
            If Zoom_Bereich_Punkte(0).IsEmpty Then
                Zoom_Bereich_Punkte(0) = New Point(X, Y)
            Else
                Dim A As Point = Zoom_Bereich_Punkte(0)
                Zoom_Bereich_Modus = False
                Zoom_Optimal(A.X, A.Y, X, Y)
                If TypeOf FindForm() Is frmPunktmatrix Then CType(FindForm(), frmPunktmatrix).ZoomBereich_UnCheck()
            End If
            Invalidate()
            Exit Sub
        End If

        If _Linienmodus_löschen Then
            ' Line delete mode: the tapped line goes into the undo cache (Rückgängig_letzte_gelöschte_Linie).
            Dim Index As Integer = Linie_vorhanden(X, Y)
            If Index >= 0 Then
                _Linien_Löschen_Cache.Add(_Linien(Index))
                _Linien.RemoveAt(Index)
            End If
        ElseIf _Punktsuche Then
            Dim Index As Integer = Punkt_vorhanden(X, Y)
            If Index < 0 Then Exit Sub
            Dim dX As Double = _Punkte(Index).X - X, dY As Double = _Punkte(Index).Y - Y
            If dX * dX + dY * dY > (Punkt_Maximalgröße * 3) ^ 2 Then Exit Sub
            Dim P As Punktmatrix.Punkt = _Punkte(Index)
            If _Linienmodus_hinzu Then
                ' Line add mode: the first tap marks the start, the second draws the line of the current kind.
                If _Linie_Startindex < 0 OrElse _Linie_Startindex >= _Punkte.Count OrElse _Linie_Startindex = Index Then
                    _Linie_Startindex = Index
                    P.Markiert = True
                Else
                    Linie_Hinzufügen(_Punkte(_Linie_Startindex).Punktnummer, P.Punktnummer, Art:=Linienart_aktuell_bei_Hinzu,
                                     PunktIndex1:=_Linie_Startindex, PunktIndex2:=Index)
                    _Punkte(_Linie_Startindex).Markiert = False
                    _Linie_Startindex = -1
                End If
            ElseIf P.Markiert_readonly Then
                P.Markiert = False
                OnPunkt_abgewählt(P)
            Else
                P.Markiert = True
                Dim Umkreis As New List(Of Punktmatrix.Punkt)
                For Each Q As Punktmatrix.Punkt In _Punkte
                    If Q IsNot P AndAlso (Q.X - P.X) ^ 2 + (Q.Y - P.Y) ^ 2 <= (Punkt_Maximalgröße * 2) ^ 2 Then Umkreis.Add(Q)
                Next
                OnPunkt_gewählt(P, Umkreis)
            End If
        ElseIf _Liniensuche Then
            Dim Index As Integer = Linie_vorhanden(X, Y)
            If Index < 0 Then Exit Sub
            Dim L As Punktmatrix.Linie = _Linien(Index)
            L.Markiert = Not L.Markiert
            If L.Markiert Then OnLinie_gewählt(L) Else OnLinie_abgewählt(L)
        End If
        Invalidate()
    End Sub

#End Region

End Class

''' <summary>
''' The Direct2D renderer is not to be had on this system: creating it fails, and
''' ctrlPunktmatrix_mit_Scrolling then falls back to the GDI renderer, as it does when Direct2D fails.
''' </summary>
Public Class ctrlPunktmatrix_D2D
    Inherits ctrlPunktmatrix_GDI

    Public Sub New()
        MyBase.New()
        Throw New PlatformNotSupportedException("Direct2D steht auf diesem System nicht zur Verfügung.")
    End Sub
End Class
