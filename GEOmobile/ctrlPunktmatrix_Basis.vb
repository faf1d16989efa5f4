' Draws and manages an interactive point and line map as an abstract WinForms control. ReInit
' takes the source point list and display settings, Punkte_neu_anordnen turns the points'
' coordinates into graphic positions for the current zoom, and Linien_neu_auswerten rebuilds lines
' that refer to points by their index in _Punkte. Zooming changes Zoom_Faktor, after which
' Anzeige_neu_aufbauen resizes the graphic, updates the parent scrolling panel and repositions the
' points. Hit testing, selection with events, jumping to a point and saving manual line edits all
' work on the same _Punkte and _Linien lists, so code that reorders or clears _Punkte must also
' rebuild the lines. Derived classes must supply Aktualisiere_Größe and
' aktuelle_Position_anzeigen.
Imports System.Drawing.Imaging
Imports GEO_mobile.DA_Server.SQL.Rückgabewerte
Imports NorbeTia.Basis
Imports IniParser
Imports IniParser.Model

Public MustInherit Class ctrlPunktmatrix_Basis
    Inherits Control

#Region "Konstruktor & Allgemein"
    Protected Sub New()
    End Sub

    ''' <summary>
    ''' _Punkte holds the displayed points and is the list that every line index (Punkt_1_Index,
    ''' Punkt_2_Index and so on) points into. Punkte_neu_anordnen refills it from _MideVo_Punkte and
    ''' sorts it by Punktnummer_Decimal, which the binary searches in Punktindex rely on.
    ''' </summary>
    Protected _Punkte As New List(Of Punktmatrix.Punkt)
    Protected _Linien As New List(Of Punktmatrix.Linie)
    ''' <summary>
    ''' Punktsuche and Liniensuche always switch these two flags together, so after either call
    ''' exactly one of them is True.
    ''' </summary>
    Protected _Liniensuche As Boolean = False
    Protected _Punktsuche As Boolean = True

    Protected _Linienmodus_hinzu As Boolean = False
    ''' <summary>
    ''' Turning the add mode on switches the delete mode off. Turning it off leaves the delete mode
    ''' as it is, so through these setters both modes can be False but never both True.
    ''' </summary>
    Public Property Linienmodus_hinzu As Boolean
        Get
            Return _Linienmodus_hinzu
        End Get
        Set(value As Boolean)
            _Linienmodus_hinzu = value
            If value Then
                _Linienmodus_löschen = False
            End If
        End Set
    End Property

    Protected _Update_alles As Boolean = True
    Public Property Update_alles As Boolean
        Get
            Return _Update_alles
        End Get
        Set(value As Boolean)
            _Update_alles = value
        End Set
    End Property

    Protected _Linienmodus_löschen As Boolean = False
    ''' <summary>
    ''' Mirror of Linienmodus_hinzu: enabling deletion clears the add mode.
    ''' </summary>
    Public Property Linienmodus_löschen As Boolean
        Get
            Return _Linienmodus_löschen
        End Get
        Set(value As Boolean)
            _Linienmodus_löschen = value
            If value Then
                _Linienmodus_hinzu = False
            End If
        End Set
    End Property

    Public Linienart_aktuell_bei_Hinzu As String = ""

    ''' <summary>
    ''' Collects removed lines in the order they were removed. Rückgängig_letzte_gelöschte_Linie
    ''' takes them back last-in-first-out, and Linien_Änderungen_speichern deletes from the database
    ''' those with a Datenbank_ID above 0. ReInit empties the list.
    ''' </summary>
    Protected _Linien_Löschen_Cache As New List(Of Punktmatrix.Linie)

    ''' <summary>
    ''' Lines whose Art equals this value are skipped when Linien_Änderungen_speichern writes manual
    ''' lines to the database.
    ''' </summary>
    Public Const Linienart_Punktwahl As String = "punktwahl"

    Public MustOverride Sub Aktualisiere_Größe()
#End Region

#Region "Zoomen"

    ''' <summary>
    ''' Upper bound for Zoom_Faktor. Anzeige_neu_aufbauen clamps to it, Zoom_vergrößern stops once
    ''' it is reached, and Zoom_Optimal counts down from it.
    ''' </summary>
    Public Shared ReadOnly Property Max_Zoom_Faktor As Double
        Get
            Return 1500000.0
        End Get
    End Property

    ''' <summary>
    ''' Graphic size at zoom factor 0. Width_Grafik and Height_Grafik are this size times
    ''' Zoom_Faktor + 1, so at the starting factor 1 the graphic is twice this size.
    ''' </summary>
    Protected _picGrafik_start_width As Integer
    Protected _picGrafik_start_height As Integer

    Protected Ausgangsgröße As Double = 2
    Public Zoom_Faktor As Double = 1
    Public Zoomschritt As Double = 0.5

    ''' <summary>
    ''' Field initialisers run in declaration order, so these start from Ausgangsgröße 2 as 1 and 2.
    ''' Anzeige_neu_aufbauen recomputes them as Ausgangsgröße * Zoom_Faktor / 2 and its double; for
    ''' example, factor 3 gives 3 and 6.
    ''' </summary>
    Public Zentrum_Add As Double = Ausgangsgröße / 2
    Public Zentrum_Add_doppelt As Double = Ausgangsgröße

    Protected Scroll_X As Integer = 0
    Protected Scroll_Y As Integer = 0

    Protected Scrollmodus_Aktivieren_Dauer_ms As Integer = 200

    ''' <summary>
    ''' The two corners of a zoom rectangle. The Zoom_Bereich_Modus setter resets both to
    ''' Point.Empty whichever value is set, and losing focus switches the mode off in the same way.
    ''' </summary>
    Protected Zoom_Bereich_Punkte(1) As System.Drawing.Point
    Protected _Zoom_Bereich_Modus As Boolean = False
    Public Property Zoom_Bereich_Modus As Boolean
        Get
            Zoom_Bereich_Modus = _Zoom_Bereich_Modus
        End Get
        Set(value As Boolean)
            _Zoom_Bereich_Modus = value
            Zoom_Bereich_Punkte(0) = System.Drawing.Point.Empty
            Zoom_Bereich_Punkte(1) = System.Drawing.Point.Empty
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy, so callers that add, remove or reorder entries
    ''' change what the line indices refer to.
    ''' </summary>
    Public ReadOnly Property Punkte As List(Of Punktmatrix.Punkt)
        Get
            Punkte = _Punkte
        End Get
    End Property

    Public ReadOnly Property Linien As List(Of Punktmatrix.Linie)
        Get
            Linien = _Linien
        End Get
    End Property

    Protected _Punktwahl_Anzahl As Integer = 0
    Public Property Punktwahl_Anzahl As Integer
        Get
            Return _Punktwahl_Anzahl
        End Get
        Set(value As Integer)
            _Punktwahl_Anzahl = value
        End Set
    End Property

    Protected _Punktwahl_Linien_ziehen As Boolean = False
    Public Property Punktwahl_Linien_ziehen As Boolean
        Get
            Return _Punktwahl_Linien_ziehen
        End Get
        Set(value As Boolean)
            _Punktwahl_Linien_ziehen = value
        End Set
    End Property

#Region "Events"
    ''' <summary>
    ''' Punkte_im_Umkreis is the distance-sorted neighbour list from Punkt_wählen_mit_Umkreissuche.
    ''' Springe_zu_PNR raises this event with Nothing in that argument.
    ''' </summary>
    Public Event Punkt_gewählt(P As Punktmatrix.Punkt, Punkte_im_Umkreis As List(Of Punktmatrix.Punkt))
    Public Event Punkt_abgewählt(P As Punktmatrix.Punkt)
    Public Event Linie_gewählt(L As Punktmatrix.Linie)
    Public Event Linie_abgewählt(L As Punktmatrix.Linie)

    ''' <summary>
    ''' Visual Basic lets only the declaring class raise an event, so derived controls raise the
    ''' four selection events through these protected helpers.
    ''' </summary>
    Protected Sub OnPunkt_gewählt(P As Punktmatrix.Punkt, Punkte_im_Umkreis As List(Of Punktmatrix.Punkt))
        RaiseEvent Punkt_gewählt(P, Punkte_im_Umkreis)
    End Sub

    Protected Sub OnPunkt_abgewählt(P As Punktmatrix.Punkt)
        RaiseEvent Punkt_abgewählt(P)
    End Sub

    Protected Sub OnLinie_gewählt(L As Punktmatrix.Linie)
        RaiseEvent Linie_gewählt(L)
    End Sub

    Protected Sub OnLinie_abgewählt(L As Punktmatrix.Linie)
        RaiseEvent Linie_abgewählt(L)
    End Sub
#End Region

#Region "Neupunkt"
    Protected _Neupunkte_anzeigen As Boolean = True
    Public Property Neupunkte_anzeigen As Boolean
        Get
            Return _Neupunkte_anzeigen
        End Get
        Set(value As Boolean)
            _Neupunkte_anzeigen = value
        End Set
    End Property

    ''' <summary>
    ''' IDs of points picked during point selection, in the order they were picked.
    ''' Punktwahl_neu_zeichnen marks each one and compares its position in this list against
    ''' Aktuelle_Position.
    ''' </summary>
    Public Punktwahl_bisher_selektiert_IDs As New List(Of Integer)

#Region "Farbdefinitionen"
    Protected Color_markiert_und_bestätigt As Color = Color.DarkOrange
    Protected Color_markiert As Color = Color.Red
    Protected Color_normal As Color = Color.Black
    Protected Color_neu As Color = Color.FromArgb(254, 0, 0)
    Protected Color_Text As Color = Color.DarkViolet
    Protected Color_Text_neu As Color = Color.DarkRed

#End Region

    Protected _Punktnummern_anzeigen As Boolean = False
    Public Property Punktnummern_anzeigen As Boolean
        Get
            Return _Punktnummern_anzeigen
        End Get
        Set(value As Boolean)
            _Punktnummern_anzeigen = value
        End Set
    End Property

    Protected _Punktnummern_Anzahl_Stellen As Integer = 0
    ''' <summary>
    ''' Negative input and 0 both store 0; only positive digit counts are kept.
    ''' </summary>
    Public Property Punktnummern_Anzahl_Stellen As Integer
        Get
            Return _Punktnummern_Anzahl_Stellen
        End Get
        Set(value As Integer)
            If value > 0 Then
                _Punktnummern_Anzahl_Stellen = value
            Else
                _Punktnummern_Anzahl_Stellen = 0
            End If
        End Set
    End Property

    Protected _auch_alternative_LSTs_verwenden As Boolean = True
    Public Property auch_alternative_LSTs_verwenden As Boolean
        Get
            Return _auch_alternative_LSTs_verwenden
        End Get
        Set(value As Boolean)
            _auch_alternative_LSTs_verwenden = value
        End Set
    End Property

#End Region

#Region "Altbestand-Anzeige"
    Protected _Altpunkte_anzeigen As Boolean = True
    Public Property Altpunkte_anzeigen As Boolean
        Get
            Return _Altpunkte_anzeigen
        End Get
        Set(value As Boolean)
            _Altpunkte_anzeigen = value
        End Set
    End Property

    ''' <summary>
    ''' Source point list handed to ReInit. Punkte_neu_anordnen builds Punktmatrix.Punkt objects
    ''' from it only while _Punkte_aus_Punktspeicher_ermitteln is True.
    ''' </summary>
    Protected _MideVo_Punkte As List(Of Punkt)
    ''' <summary>
    ''' Filled from Parameter in ReInit once form loading has finished, then passed to each
    ''' Punktmatrix.Punkt constructor. Points whose Lage_zu_aktuellen_LSTs_gefunden is False
    ''' afterwards are dropped.
    ''' </summary>
    Protected _Standard_LST As String = ""
    Protected _Standard_HST As String = ""
#End Region

#Region "Anzeige_neu_aufbauen"
    ''' <summary>
    ''' Makes ReInit reset Zoom_Faktor to 1 only on its first call, so later reinitialisations keep
    ''' the current zoom.
    ''' </summary>
    Protected _Größe_einmalig_initialisiert As Boolean = False
    Protected _Farbe_anhand_DES As Boolean = False
    Protected _Punktwahl_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn
#End Region

#End Region

#Region "Neu Initialisieren"
    Public Sub ReInit(Punkte As List(Of Punkt),
                      Optional Letzte_Zoomstufe_wiederhergestellt As Boolean = False,
                      Optional Punktwahl_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn)

        ' These settings are read again on every ReInit, so edited INI values take effect from the
        ' next reinitialisation.
        Punkt_Maximalgröße = CInt(INI_Wert_lesen(INIWert.Grafik_Punkt_Maximalgröße))
        Linie_Maximalbreite = CInt(INI_Wert_lesen(INIWert.Grafik_Linie_Maximalbreite))
        Text_Minimalgröße = CInt(INI_Wert_lesen(INIWert.Grafik_Text_Minimalgröße))
        _Farbe_anhand_DES = (INI_Wert_lesen(INIWert.Grafik_Farbe_anhand_DES) = "1")

        ' CInt rounds halves to the nearest even integer, so a Punkt_Maximalgröße of 9 gives a
        ' half size of 4 (4.5 rounds down), while 11 gives 6 (5.5 rounds up).
        Punkt_Maximalgröße_halb = CInt(Punkt_Maximalgröße / 2)

        ' Zoomfaktor nur beim erstmaligen Aufruf als Default-Wert hinterlegen
        If _Größe_einmalig_initialisiert = False Then
            Zoom_Faktor = 1
            _Größe_einmalig_initialisiert = True
        End If

        _Punktwahl_Berechnungsart = Punktwahl_Berechnungsart

        ' Lines and pending deletions refer to indices in the old point list, so both are dropped
        ' here. TrimExcess also releases their capacity.
        _Linien.Clear()
        _Linien.TrimExcess()
        _Linien_Löschen_Cache.Clear()
        _Linien_Löschen_Cache.TrimExcess()

        ' Accessing Parameter can throw before parameters are loaded. The exception is swallowed
        ' and the previous LST and HST values stay.
        Try
            If Forms_laden_abgeschlossen Then
                _Standard_LST = Parameter.LST
                _Standard_HST = Parameter.HST
            End If
        Catch ex As Exception
            ' es wurden noch keine Parameter geladen (beim Datenbankschema-Update der Fall) --> zunächst egal
        End Try

        ' Only the reference is stored. Positions are recomputed here only when
        ' Letzte_Zoomstufe_wiederhergestellt is True; otherwise the caller must trigger
        ' Anzeige_neu_aufbauen or Punkte_neu_anordnen. ReInit does not set
        ' _Punkte_aus_Punktspeicher_ermitteln, so this list is read again only while that flag is
        ' True.
        _MideVo_Punkte = Punkte

        If Letzte_Zoomstufe_wiederhergestellt Then
            Punkte_neu_anordnen()
        End If
    End Sub

    ''' <summary>
    ''' Set this to True to make the next Punkte_neu_anordnen rebuild _Punkte from the source list
    ''' and rerun Linien_neu_auswerten. Punkte_neu_anordnen resets it to False at the end, so later
    ''' calls only recompute positions.
    ''' </summary>
    Public Property Punkte_aus_Punktspeicher_ermitteln As Boolean
        Get
            Return _Punkte_aus_Punktspeicher_ermitteln
        End Get
        Set(value As Boolean)
            _Punkte_aus_Punktspeicher_ermitteln = value
        End Set
    End Property
#End Region

#Region "Punkte neu anordnen"

    ' Attribute für die Grafikumrechnung:
    Protected _Maßstab_je_Pixel As Double = 0
    ''' <summary>
    ''' Gives coordinate units per pixel. _Maßstab_je_Pixel is twice the coordinate-to-pixel factor
    ''' and _Mittelpunkt_Annäherung is 0.45, so a factor of 0.6 gives 1.2 / 0.9 ≈ 0.667, which
    ''' equals factor / 0.45 as used in Koordinaten_zu_Grafikposition. Before the first arrangement
    ''' both values are 0, and the division yields NaN.
    ''' </summary>
    Public ReadOnly Property Maßstab_je_Pixel As Double
        Get
            Maßstab_je_Pixel = _Maßstab_je_Pixel / (_Mittelpunkt_Annäherung * 2)
        End Get
    End Property
    ''' <summary>
    ''' Coordinate units per pixel before the 0.45 shrink is applied. Punkte_neu_anordnen sets both
    ''' to the same, larger value so the map keeps its aspect ratio.
    ''' </summary>
    Protected _Koordinate_zu_Pixel_Faktor_X As Double
    Protected _Koordinate_zu_Pixel_Faktor_Y As Double

    ''' <summary>
    ''' _Mittelpunkt_Koordinaten_X holds the centre of the Y coordinates and
    ''' _Mittelpunkt_Koordinaten_Y the centre of the X coordinates, because coordinate Y runs
    ''' horizontally on screen and coordinate X runs vertically.
    ''' </summary>
    Protected _Mittelpunkt_Koordinaten_X As Double
    Protected _Mittelpunkt_Koordinaten_Y As Double

    Protected _picGrafik_Width_halbe As Double
    Protected _picGrafik_Height_halbe As Double

    ''' <summary>
    ''' Share of half the graphic that the point extent fills. Punkte_neu_anordnen fixes it at 0.45,
    ''' which leaves a margin around the outermost points.
    ''' </summary>
    Protected _Mittelpunkt_Annäherung As Double

    Protected _Punkte_aus_Punktspeicher_ermitteln As Boolean = True

    ''' <summary>
    ''' Maps a coordinate pair to graphic pixels: Y goes right from the horizontal centre and X goes
    ''' up from the vertical centre, because it is subtracted from the screen's half height. Example
    ''' with half width 500, centre 2000 and factor 0.5: Y = 2100 gives 500 + 100 / 0.5 * 0.45 =
    ''' 590. The results are not shifted by scrolling; Fläche_berechnen subtracts Scroll_X and
    ''' Scroll_Y itself.
    ''' </summary>
    Protected Sub Koordinaten_zu_Grafikposition(ByVal X_Koordinate As Double,
                                                ByVal Y_Koordinate As Double,
                                                ByRef X_Grafik As Double,
                                                ByRef Y_Grafik As Double)

        X_Grafik = _picGrafik_Width_halbe + (Y_Koordinate - _Mittelpunkt_Koordinaten_X) / _Koordinate_zu_Pixel_Faktor_X * _Mittelpunkt_Annäherung
        Y_Grafik = _picGrafik_Height_halbe - (X_Koordinate - _Mittelpunkt_Koordinaten_Y) / _Koordinate_zu_Pixel_Faktor_Y * _Mittelpunkt_Annäherung

    End Sub

    ''' <summary>
    ''' Rotiert einen Punkt um ein gegebenes Zentrum um einen bestimmten Winkel
    ''' </summary>
    ''' <param name="QuellPunkt">Ausgangspunkt, der rotiert werden soll</param>
    ''' <param name="Zentrum">Rotationszentrum</param>
    ''' <param name="WinkelInGrad">Rotationswinkel in Grad</param>
    ''' <returns>Der rotierte Punkt.</returns>
    Protected Shared Function PunktUmZentrumRotieren(ByVal QuellPunkt As Point, ByVal Zentrum As Point, ByVal WinkelInGrad As Double) As Point
        ' An angle of 0 returns the input unchanged and skips the trigonometry. Otherwise the
        ' offset from the centre is rotated with the standard rotation matrix and rounded by CInt.
        ' Rotating (10, 0) by 90° about (0, 0) gives (0, 10), because the tiny cosine rounds to 0.
        ' Since screen Y points down, positive angles turn clockwise on screen.
        If WinkelInGrad <> 0 Then
            Dim WinkelInRadians = Math.PI / 180 * WinkelInGrad
            Dim WinkelCos = Math.Cos(WinkelInRadians)
            Dim WinkelSin = Math.Sin(WinkelInRadians)
            PunktUmZentrumRotieren = New Point With {
                .X = CInt((WinkelCos * (QuellPunkt.X - Zentrum.X) - WinkelSin * (QuellPunkt.Y - Zentrum.Y)) + Zentrum.X),
                .Y = CInt((WinkelSin * (QuellPunkt.X - Zentrum.X) + WinkelCos * (QuellPunkt.Y - Zentrum.Y)) + Zentrum.Y)
            }
        Else
            PunktUmZentrumRotieren = QuellPunkt
        End If
    End Function

    ''' <summary>
    ''' Group of points used only while Punkte_neu_anordnen splits the point set into separate
    ''' areas.
    ''' </summary>
    Protected Class Bereich
        Public Punkte As New List(Of Punktmatrix.Punkt)
    End Class

    ''' <summary>
    ''' Rebuilds graphic positions in four stages: it remembers the marked point IDs, optionally
    ''' rebuilds _Punkte from the source and reduces it to one area, derives the scale from the
    ''' bounding box, and then converts every point and restores its marks. It does nothing until
    ''' form loading has finished. Errors are shown in a dialog, and the cursor is reset in Finally.
    ''' </summary>
    Public Sub Punkte_neu_anordnen()
        If Not Forms_laden_abgeschlossen Then Exit Sub

        Dim MyStopwatch = New Stopwatch()
        MyStopwatch.Start()

        Try
            Cursor_Waitcursor()

            ' IDs gewählter Punkte speichern
            ' HashSet, um IDs nur 1x zu speichern und Suchvorgänge innerhalb der Schleife zu beschleunigen
            Dim Gewählte_Punkte_IDs As New HashSet(Of Integer)
            Dim Gewählte_Punkte_IDs_ohne_Berechnungspunkte As New HashSet(Of Integer)

            ' Marks live on the point objects, which are replaced when the source is read again.
            ' The IDs are therefore collected first and reapplied after the positions are
            ' recomputed.
            For Each P In _Punkte
                If P.Markiert_readonly Then
                    Gewählte_Punkte_IDs.Add(P.PunktID)
                End If
                If P.Punktwahl_markiert_und_bestätigt_readonly Then
                    Gewählte_Punkte_IDs_ohne_Berechnungspunkte.Add(P.PunktID)
                End If
            Next

            ' Only a rebuild from the source empties the list. Otherwise the existing objects keep
            ' their marks, and only their positions change below.
            If _Punkte_aus_Punktspeicher_ermitteln = True Then
                _Punkte.Clear()
            End If

            If _MideVo_Punkte IsNot Nothing AndAlso _MideVo_Punkte.Count > 0 Then
                Dim Y1 = Double.MaxValue
                Dim Y2 = Double.MinValue
                Dim X1 = Double.MaxValue
                Dim X2 = Double.MinValue
                Dim X_Diff, Y_Diff, Width_Grafik_Real, Height_Grafik_Real As Double

                If _Punkte_aus_Punktspeicher_ermitteln = True Then
                    ' Der erste Durchlauf sortiert die Punkte per Bereich vor (so als wären die Punkte unterschiedlichen Fluren und LSTs zugeordnet).
                    ' Im zweiten Durchlauf wird dann der zu zoomende Bereich ermittelt!
                    For i = 0 To _MideVo_Punkte.Count - 1
                        ' Points for which the constructor finds no position for the current LST
                        ' and HST values are left out entirely.
                        Dim Grafikpunkt As New Punktmatrix.Punkt(_MideVo_Punkte.Item(i), _Standard_LST, _Standard_HST, _auch_alternative_LSTs_verwenden, _Farbe_anhand_DES)
                        If Grafikpunkt.Lage_zu_aktuellen_LSTs_gefunden Then
                            _Punkte.Add(Grafikpunkt)
                        End If
                    Next

                    ' Punkte in mehrere separate Bereiche aufteilen
                    Dim Bereiche As New List(Of Bereich)
                    ' 1. Bereich:
                    If _Punkte.Count > 0 Then
                        Dim PunkteBereich As New Bereich
                        PunkteBereich.Punkte.Add(_Punkte(0))
                        Bereiche.Add(PunkteBereich)
                        Dim ZuZoomenderBereich As Bereich
                        ' alle weiteren Bereiche:
                        If _Punkte.Count > 1 Then
                            ' Each point joins the first area whose first point lies within 10000
                            ' of it in both X and Y (a square test, not a distance); otherwise it
                            ' opens a new area. Points are compared only with an area's first
                            ' point, so an area can span almost 20000 between its outermost
                            ' points. The loop costs points × areas comparisons.
                            For i = 1 To _Punkte.Count - 1
                                Dim Punkt_zugeordnet As Boolean = False
                                For j = 0 To Bereiche.Count - 1
                                    ' Abstandsgrenze je Bereich nicht überschreiten
                                    If Math.Abs(Bereiche(j).Punkte(0).X - _Punkte(i).X) < 10000 AndAlso
                                       Math.Abs(Bereiche(j).Punkte(0).Y - _Punkte(i).Y) < 10000 Then
                                        Bereiche(j).Punkte.Add(_Punkte(i))
                                        Punkt_zugeordnet = True
                                        Exit For
                                    End If
                                Next
                                If Punkt_zugeordnet = False Then
                                    ' Neuen Bereich erzeugen:
                                    Dim NeuerBereich As New Bereich
                                    NeuerBereich.Punkte.Add(_Punkte(i))
                                    Bereiche.Add(NeuerBereich)
                                End If
                            Next
                        End If
                        ' By default the area with the most points wins. When counts are equal,
                        ' the earlier area stays, because the comparison is strictly greater.
                        ZuZoomenderBereich = Bereiche(0)
                        If Bereiche.Count > 0 Then
                            For i = 1 To Bereiche.Count - 1
                                If Bereiche(i).Punkte.Count > ZuZoomenderBereich.Punkte.Count Then
                                    ZuZoomenderBereich = Bereiche(i)
                                End If
                            Next

                            ' Falls Berechnungszoom-Punkte vorhanden: Bereich anhand dessen festlegen
                            If Berechnungszoom_zu_berücksichtigende_Punkte.Any Then
                                ' When calculation-zoom numbers are set, the first area that
                                ' contains every one of them replaces the default choice, and an
                                ' area is abandoned as soon as one number is missing. If no area
                                ' contains all of them, ZuZoomenderBereich stays Nothing and
                                ' _Punkte keeps the points of every area.
                                ZuZoomenderBereich = Nothing
                                Try
                                    For i = 0 To Bereiche.Count - 1
                                        Dim gefundene_PNRs = 0

                                        For j = 0 To Berechnungszoom_zu_berücksichtigende_Punkte.Count - 1
                                            Dim punkt_gefunden = False
                                            'für alle PNR im Bereich schauen, ob vorhanden, dann Anzahl erhöhen (max. soviel wie Anzahl Berechnungszoom-Punkte)
                                            For k = 0 To Bereiche(i).Punkte.Count - 1
                                                If Bereiche(i).Punkte(k).Punktnummer_Decimal = Berechnungszoom_zu_berücksichtigende_Punkte(j) Then
                                                    punkt_gefunden = True
                                                    gefundene_PNRs += 1
                                                    Exit For
                                                End If
                                            Next
                                            If Not punkt_gefunden Then
                                                ' Fortsetzung der Überprüfung dieses Bereichs hat keinen Sinn mehr, da alle Punkte enthalten sein müssen
                                                Exit For
                                            End If
                                        Next

                                        If gefundene_PNRs = Berechnungszoom_zu_berücksichtigende_Punkte.Count Then
                                            'Bereich gefunden, alle Berechnungszoom_Punkte befinden sich hier:
                                            ZuZoomenderBereich = Bereiche(i)
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception
                                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Ermittlung des anzuzeigenden Punktbereichs (Berechnungszoom)!", False)
                                End Try
                            End If
                        End If

                        ' If an area was chosen, _Punkte is cut down to it. The sort that follows
                        ' puts the list into Punktnummer_Decimal order, which BinarySearch in
                        ' Punktindex and Linie_aus_Autograf_Generieren needs, since their probe
                        ' point has only that number set.
                        If ZuZoomenderBereich IsNot Nothing Then
                            _Punkte.Clear()
                            _Punkte.AddRange(ZuZoomenderBereich.Punkte)
                        End If
                    End If

                    ' Punkteliste nach Punktnummer sortieren (Liste wird fürs Zeichnen benötigt!)
                    _Punkte.Sort(Function(p1 As Punktmatrix.Punkt, p2 As Punktmatrix.Punkt) p1.Punktnummer_Decimal.CompareTo(p2.Punktnummer_Decimal))
                End If

                ' Bounding box of the coordinates of every point now in _Punkte, whether the list
                ' was rebuilt or kept.
                For i = 0 To _Punkte.Count - 1
                    If _Punkte.Item(i).X_Koordinate_LST < X1 Then X1 = _Punkte.Item(i).X_Koordinate_LST
                    If _Punkte.Item(i).X_Koordinate_LST > X2 Then X2 = _Punkte.Item(i).X_Koordinate_LST
                    If _Punkte.Item(i).Y_Koordinate_LST < Y1 Then Y1 = _Punkte.Item(i).Y_Koordinate_LST
                    If _Punkte.Item(i).Y_Koordinate_LST > Y2 Then Y2 = _Punkte.Item(i).Y_Koordinate_LST
                Next i

                ' X_Diff, which drives the horizontal pixel factor, is the range of the Y
                ' coordinates, and Y_Diff is the range of the X coordinates. This matches the axis
                ' swap in Koordinaten_zu_Grafikposition.
                X_Diff = Y2 - Y1
                Y_Diff = X2 - X1

                ' erster Attributwert zur Grafikumrechnung:
                _Mittelpunkt_Koordinaten_X = (Y1 + Y2) / 2
                _Mittelpunkt_Koordinaten_Y = (X1 + X2) / 2

                _Mittelpunkt_Annäherung = 0.45

                ' Width_Grafik and Height_Grafik are normally set by Anzeige_neu_aufbauen. Only
                ' when both are still 0 are they derived here from the start size and Zoom_Faktor;
                ' for example, 800 × (1 + 1) = 1600.
                If Width_Grafik = 0 AndAlso Height_Grafik = 0 Then
                    Width_Grafik = CLng(_picGrafik_start_width * (Zoom_Faktor + 1))
                    Height_Grafik = CLng(_picGrafik_start_height * (Zoom_Faktor + 1))
                End If

                Width_Grafik_Real = Width_Grafik
                Height_Grafik_Real = Height_Grafik

                ' weitere Attributwerte zur Grafikumrechnung:
                _picGrafik_Width_halbe = Width_Grafik_Real / 2
                _picGrafik_Height_halbe = Height_Grafik_Real / 2

                ' Example: a Y extent of 200 over a width of 1000 gives 0.2, and an X extent of
                ' 300 over a height of 500 gives 0.6. The larger value, 0.6, is then used for
                ' both, so the taller extent fits and the other axis gets spare room. A single
                ' point, or points lying on one axis, give a zero factor. That factor then takes
                ' the other axis's value, or 0.01 if both are 0, so Koordinaten_zu_Grafikposition
                ' never divides by zero.
                _Koordinate_zu_Pixel_Faktor_X = X_Diff / Width_Grafik_Real
                _Koordinate_zu_Pixel_Faktor_Y = Y_Diff / Height_Grafik_Real

                ' nach unten sauber abfangen
                If _Koordinate_zu_Pixel_Faktor_X = 0 Then _Koordinate_zu_Pixel_Faktor_X = If(_Koordinate_zu_Pixel_Faktor_Y = 0, 0.01, _Koordinate_zu_Pixel_Faktor_Y)
                If _Koordinate_zu_Pixel_Faktor_Y = 0 Then _Koordinate_zu_Pixel_Faktor_Y = If(_Koordinate_zu_Pixel_Faktor_X = 0, 0.01, _Koordinate_zu_Pixel_Faktor_X)
                ' immer den kompletten Maßstab berücksichtigen
                If _Koordinate_zu_Pixel_Faktor_X > _Koordinate_zu_Pixel_Faktor_Y Then
                    _Koordinate_zu_Pixel_Faktor_Y = _Koordinate_zu_Pixel_Faktor_X
                Else
                    _Koordinate_zu_Pixel_Faktor_X = _Koordinate_zu_Pixel_Faktor_Y
                End If
                ' Stored doubled; Maßstab_je_Pixel divides it by 2 × _Mittelpunkt_Annäherung to
                ' get units per pixel.
                _Maßstab_je_Pixel = _Koordinate_zu_Pixel_Faktor_X * 2

                ' frst_punkt stays True only while remembered IDs remain; once both sets are
                ' empty, no further point is checked. Because .X and .Y are passed ByRef,
                ' Koordinaten_zu_Grafikposition writes straight into the point's values.
                Dim frst_punkt As Boolean = True
                For i = 0 To _Punkte.Count - 1
                    With _Punkte.Item(i)
                        Koordinaten_zu_Grafikposition(.X_Koordinate_LST, .Y_Koordinate_LST, .X, .Y)
                        If frst_punkt Then
                            ' anstatt jeden Punkt auf "Markiert = True/False" zu prüfen, die jeweiligen IDs entfernen
                            ' und die Prüfung beenden, sobald keine IDs mehr übrig sind
                            If Gewählte_Punkte_IDs.Contains(.PunktID) Then
                                .Markiert = True
                                Gewählte_Punkte_IDs.Remove(.PunktID)
                            End If
                            If Gewählte_Punkte_IDs_ohne_Berechnungspunkte.Contains(.PunktID) Then
                                .Punktwahl_markiert_und_bestätigt = True
                                Gewählte_Punkte_IDs_ohne_Berechnungspunkte.Remove(.PunktID)
                            End If
                            If Gewählte_Punkte_IDs.Count = 0 AndAlso Gewählte_Punkte_IDs_ohne_Berechnungspunkte.Count = 0 Then
                                frst_punkt = False
                            End If
                        End If
                    End With
                Next i
            End If

            ' die Linien neu auswerten, wenn die Punkte neu aus dem Punktspeicher ermittelt wurden
            If _Punkte_aus_Punktspeicher_ermitteln Then Linien_neu_auswerten()

            ' Lines store indices into _Punkte, so Linien_neu_auswerten above ran only when the
            ' list was rebuilt and resorted. The flag is then cleared, so later calls only
            ' reposition the points.
            _Punkte_aus_Punktspeicher_ermitteln = False

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Neuanordnung der Punkte!")
        Finally
            Cursor_Default()
        End Try

        MyStopwatch.Stop()
        MyStopwatch.Stop()

    End Sub

    Protected _Rotation As Double = 0
    ''' <summary>
    ''' Every assignment clears _paint_läuft, recomputes all positions and invalidates the control,
    ''' even if the value has not changed.
    ''' </summary>
    Public Property Rotation As Double
        Get
            Rotation = _Rotation
        End Get
        Set(Wert As Double)
            _Rotation = Wert
            _paint_läuft = False
            Punkte_neu_anordnen()
            Invalidate()
        End Set
    End Property
#End Region

#Region "Zoomschritte"
    ''' <summary>
    ''' Below factor 10 the step is a fixed 0.5. From 10 on it is a tenth of the current factor, so
    ''' each step grows the zoom by about 10 %, for example 20 → 22 → 24.2.
    ''' </summary>
    Protected Sub Zoomschritt_aktualisieren()
        If Zoom_Faktor < 10 Then
            Zoomschritt = 0.5
        Else
            Zoomschritt = Zoom_Faktor / 10
        End If
    End Sub

    ''' <summary>
    ''' Zooms in only while the factor is not exactly at the maximum. An overshoot such as 1,400,000
    ''' + 140,000 is clamped back to Max_Zoom_Faktor by Anzeige_neu_aufbauen, after which this check
    ''' stops further steps.
    ''' </summary>
    Public Sub Zoom_vergrößern()
        If Zoom_Faktor <> Max_Zoom_Faktor Then
            Zoomschritt_aktualisieren()
            Zoom_Faktor += Zoomschritt
            Anzeige_neu_aufbauen()
        End If
    End Sub

    ''' <summary>
    ''' Factors off the 0.5 grid, such as 1.2 from Zoom_Optimal, can drop below 1 here;
    ''' Anzeige_neu_aufbauen then clamps them back to 1.
    ''' </summary>
    Public Sub Zoom_verkleinern()
        If Zoom_Faktor <> 1 Then
            Zoomschritt_aktualisieren()
            Zoom_Faktor -= Zoomschritt
            Anzeige_neu_aufbauen()
        End If
    End Sub
#End Region

#Region "Wertehöhe - und Breite"
    Protected _Width_Grafik As Long
    Protected _Height_Grafik As Long

    ''' <summary>
    ''' Current graphic size in pixels, which grows with the zoom factor. Zoom_Optimal also uses it
    ''' as the starting minimum when no bounds are given.
    ''' </summary>
    Protected Property Width_Grafik As Long
        Get
            Return _Width_Grafik
        End Get
        Set(value As Long)
            _Width_Grafik = value
        End Set
    End Property

    Protected Property Height_Grafik As Long
        Get
            Return _Height_Grafik
        End Get
        Set(value As Long)
            _Height_Grafik = value
        End Set
    End Property

    ''' <summary>
    ''' Applies Zoom_Faktor: it clamps the factor to 1..Max_Zoom_Faktor, recomputes the centre
    ''' offsets and the graphic size, and passes the size to the scrolling panel as the scroll
    ''' maximum. It then repositions the points and optionally refreshes. If
    ''' _Anzeige_bereits_initialisiert is True, this one call is skipped and the flag is reset, so
    ''' setting the flag suppresses exactly one rebuild.
    ''' </summary>
    Public Sub Anzeige_neu_aufbauen(Optional neuzeichnen As Boolean = True)
        If Not _Anzeige_bereits_initialisiert Then
            Try
                If Zoom_Faktor > Max_Zoom_Faktor Then Zoom_Faktor = Max_Zoom_Faktor
                If Zoom_Faktor < 1 Then Zoom_Faktor = 1

                Zentrum_Add = Ausgangsgröße * Zoom_Faktor / 2
                Zentrum_Add_doppelt = Zentrum_Add * 2

                ' _paint_läuft is raised while the scroll maxima change; it is the same flag that
                ' Neuzeichnen_unterbinden sets. Parent_Touchpanel needs a parent of type
                ' ctrlPunktmatrix_mit_Scrolling.
                _paint_läuft = True
                ' Example: a start width of 800 at factor 2.5 gives 800 × 3.5 = 2800 pixels.
                Width_Grafik = CLng(_picGrafik_start_width * (Zoom_Faktor + 1))
                Height_Grafik = CLng(_picGrafik_start_height * (Zoom_Faktor + 1))
                Parent_Touchpanel().Scrolling_X_Maximum = Width_Grafik
                Parent_Touchpanel().Scrolling_Y_Maximum = Height_Grafik
                _paint_läuft = False

                Punkte_neu_anordnen()

                If neuzeichnen Then
                    Refresh()
                End If
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler beim Neuaufbau der Anzeige!")
            End Try
        End If
        _Anzeige_bereits_initialisiert = False
    End Sub
#End Region

#Region "Neuzeichnen / Scrolling"
    ''' <summary>
    ''' When True, the next Anzeige_neu_aufbauen call does nothing except clear this flag again.
    ''' </summary>
    Protected _Anzeige_bereits_initialisiert As Boolean = False

    ''' <summary>
    ''' Environment.TickCount at the moment the current mouse press began; Klick_Dauer measures from
    ''' it.
    ''' </summary>
    Protected _Mausklick_StartZeit As Integer

    Protected _Scrolling_Modus As Boolean = False

    Protected _Scrolling_Wiederherstellen_Position As Point

    ''' <summary>
    ''' Clears every point and line mark, raising one Punkt_abgewählt or Linie_abgewählt event for
    ''' each item that was marked, so handlers see each deselection separately.
    ''' </summary>
    Public Sub Selektion_Aufheben()
        If _Punkte.Count > 0 Then
            For i = _Punkte.Count - 1 To 0 Step -1
                If _Punkte(i).Markiert_readonly Then
                    _Punkte(i).Markiert = False
                    OnPunkt_abgewählt(_Punkte(i))
                End If
            Next
        End If
        If _Linien.Count > 0 Then
            For i = 0 To _Linien.Count - 1
                If _Linien(i).Markiert Then
                    _Linien(i).Markiert = False
                    OnLinie_abgewählt(_Linien(i))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the visible point nearest to (X, Y) among the points inside
    ''' DrawingRectangle, or -1 if there is none. There is no maximum distance, so the caller
    ''' decides whether the nearest point is close enough. Squared distances are compared, which
    ''' gives the same order without square roots.
    ''' </summary>
    Protected Function Punkt_vorhanden(X As Integer, Y As Integer) As Integer
        Dim Index As Integer = -1
        Try
            Dim dX As Double
            Dim Minimum As Double = Double.MaxValue
            Dim Abstand As Double
            For i = 0 To _Punkte.Count - 1
                With _Punkte(i)
                    ' Old points are never hit while the old-data display is set to
                    ' nicht_anzeigen. Otherwise a point counts if it is old and old points are
                    ' shown, if it is new and new points are shown, or if it has both an old and a
                    ' new position.
                    If .ist_ALT_Punkt AndAlso AltbestandAnzeige = eAltbestandAnzeige.nicht_anzeigen Then Continue For
                    If (.ist_ALT_Punkt AndAlso _Altpunkte_anzeigen) OrElse (.ist_NEU_Punkt AndAlso _Neupunkte_anzeigen) OrElse .hat_ALT_und_NEU_Lage Then
                        If DrawingRectangle.Contains(CInt(.X), CInt(.Y)) Then
                            dX = .X - X
                            Dim dY As Double = .Y - Y
                            Abstand = dY * dY + dX * dX
                            If Abstand < Minimum Then
                                Minimum = Abstand
                                Index = i
                            End If
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Ermittlung des nächsten Punktes!")
        End Try
        Return Index
    End Function

    ''' <summary>
    ''' Works like Punkt_vorhanden for lines: returns the index of the nearest line by
    ''' Linienentfernung, or -1, again with no maximum distance. Lines from the database are ignored
    ''' while old data is hidden. The endpoints are read from _Punkte through Punkt_1_Index and
    ''' Punkt_2_Index.
    ''' </summary>
    Protected Function Linie_vorhanden(X As Integer, Y As Integer) As Integer
        Dim Index As Integer = -1
        Try
            Dim Minimum As Double = Double.MaxValue
            If _Linien.Count > 0 Then
                For i = _Linien.Count - 1 To 0 Step -1
                    If AltbestandAnzeige <> eAltbestandAnzeige.nicht_anzeigen OrElse _Linien(i).Herkunft <> Punktmatrix.Linie.mögliche_Herkunft.Datenbank Then
                        Dim Entfernung As Double = Linienentfernung(X, Y,
                                                                    _Punkte(_Linien(i).Punkt_1_Index).X, _Punkte(_Linien(i).Punkt_1_Index).Y,
                                                                    _Punkte(_Linien(i).Punkt_2_Index).X, _Punkte(_Linien(i).Punkt_2_Index).Y)
                        If Entfernung < Minimum Then
                            Minimum = Entfernung
                            Index = i
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Ermittlung der nächsten Linie!")
        End Try
        Return Index
    End Function

    ''' <summary>
    ''' Distance from point C to segment AB. r is the position of C's projection along AB (0 at A, 1
    ''' at B). When the projection lies on the segment, the perpendicular distance |cross| / |AB| is
    ''' used; otherwise the distance to the nearer endpoint. Example with A(0,0) and B(10,0): C(5,3)
    ''' gives r = 0.5 and a distance of 3, while C(15,0) gives r = 1.5 and a distance of 5 to B.
    ''' </summary>
    Protected Shared Function Linienentfernung(cx As Double, cy As Double, ax As Double, ay As Double, bx As Double, by As Double) As Double
        Dim r_Zähler As Double = (cx - ax) * (bx - ax) + (cy - ay) * (by - ay)
        Dim r_Nenner As Double = (bx - ax) * (bx - ax) + (by - ay) * (by - ay)
        ' For a zero-length segment r_Nenner is 0, so r becomes NaN or infinite, the range test
        ' fails, and the endpoint distance is returned.
        Dim r As Double = r_Zähler / r_Nenner

        If r >= 0 AndAlso r <= 1 Then
            Linienentfernung = Math.Abs(((ay - cy) * (bx - ax) - (ax - cx) * (by - ay)) / r_Nenner) * Math.Sqrt(r_Nenner)
        Else
            Dim Abstand_A As Double = (cx - ax) * (cx - ax) + (cy - ay) * (cy - ay)
            Dim Abstand_B As Double = (cx - bx) * (cx - bx) + (cy - by) * (cy - by)
            If Abstand_A < Abstand_B Then
                Linienentfernung = Math.Sqrt(Abstand_A)
            Else
                Linienentfernung = Math.Sqrt(Abstand_B)
            End If
        End If
    End Function

    ''' <summary>
    ''' Losing focus ends scrolling and zoom-rectangle mode; the Zoom_Bereich_Modus setter also
    ''' clears the rectangle corners.
    ''' </summary>
    Private Sub ctrlPunktmatrix_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        _Scrolling_Modus = False
        Zoom_Bereich_Modus = False
    End Sub

    ''' <summary>
    ''' Turns negative mouse coordinates into positive ones by adding 32767 + 32767, repeating while
    ''' a value is still negative, then makes the result relative to the MDI parent form's screen
    ''' origin. Example: Y = -10 becomes 32767 + 32757 = 65524. The returned MouseEventArgs keeps
    ''' the button but carries -1 as the click count and the wheel delta.
    ''' </summary>
    Protected Shared Function Korrigiere_Mauskoordinaten(e As MouseEventArgs) As MouseEventArgs
        Dim Y As Integer = e.Y
        Dim X As Integer = e.X
        Dim Max_Wert As Integer = 32767
        Dim Min_Wert As Integer = -32768
        Dim Versatz As Point

        Try
            ' The inner loop tries bands of 32768 times Faktor. A value of -40000 fails for Faktor
            ' 1 and becomes 32767 + 32767 - 40000 = 25534 at Faktor 2.
            While X < 0 OrElse Y < 0
                For Faktor = 1 To 16
                    If Y >= Min_Wert * Faktor AndAlso Y < 0 Then
                        Y = Max_Wert + (Max_Wert + Y)
                    End If
                    If X >= Min_Wert * Faktor AndAlso X < 0 Then
                        X = Max_Wert + (Max_Wert + X)
                    End If
                    If X >= 0 AndAlso Y >= 0 Then Exit For
                Next
            End While
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Auswertung der Mauskoordinaten!")
        End Try

        Versatz = myMDIParentform.PointToScreen(New Point(0, 0))
        X -= Versatz.X
        Y -= Versatz.Y

        Return New MouseEventArgs(e.Button, -1, X, Y, -1)
    End Function

    ''' <summary>
    ''' Current mouse position in graphic pixels: the screen position plus the scroll offset, minus
    ''' the frame form's Left and Top, passed through Korrigiere_Mauskoordinaten.
    ''' </summary>
    Protected Function Mausposition() As Point
        Dim Position As Point = Mausposition_aktuell()
        Dim e As New MouseEventArgs(MouseButtons.None, -1, Position.X + Scroll_X - myfrmPunktmatrix.Left, Position.Y + Scroll_Y - myfrmPunktmatrix.Top, -1)
        e = Korrigiere_Mauskoordinaten(e)
        Return New Point(e.X, e.Y)
    End Function

    ''' <summary>
    ''' Milliseconds since the press started, taken as the difference of two Environment.TickCount
    ''' readings.
    ''' </summary>
    Protected Function Klick_Dauer() As Integer
        Return Environment.TickCount - _Mausklick_StartZeit
    End Function

    ''' <summary>
    ''' Binary search by point number over _Punkte, which Punkte_neu_anordnen keeps sorted by
    ''' Punktnummer_Decimal. The probe point is built without source data and has only its number
    ''' set. As with List.BinarySearch, a missing number gives a negative value, so callers test for
    ''' &lt; 0 or &gt; -1.
    ''' </summary>
    Protected Function Punktindex(PNR As Decimal) As Integer
        Return _Punkte.BinarySearch(New Punktmatrix.Punkt(Nothing, "", "", True, False) With {.Punktnummer_Decimal = PNR})
    End Function

    ''' <summary>
    ''' Dots are replaced by commas before CDec, which parses using the current culture settings.
    ''' </summary>
    Protected Function Punktindex(PNR As String) As Integer
        Return Punktindex(CDec(PNR.Replace(".", ",")))
    End Function

    ''' <summary>
    ''' Marks the point with the given number and collects every point inside a square reaching 10 ×
    ''' Skalierungsfaktor_X pixels each way around it, including the point itself; old points are
    ''' skipped while they are hidden. The neighbours are sorted by
    ''' Umkreissuche_Entfernung_zum_gewählten_Punkt, the field passed first to
    ''' Funktionen.Richtungswinkel together with both graphic positions. They are sent with the
    ''' Punkt_gewählt event. Other marks are not cleared. Returns False if the number is not in the
    ''' list.
    ''' </summary>
    Public Function Punkt_wählen_mit_Umkreissuche(PNR As String) As Boolean
        Dim Index = Punktindex(PNR.Replace(".", ","))
        If Index < 0 Then
            Punkt_wählen_mit_Umkreissuche = False
        Else
            _Punkte(Index).Markiert = True

            ' Example: with Skalierungsfaktor_X at 1.5, the square reaches 15 pixels in each
            ' direction.
            Dim Umkreis As Integer = CInt(10 * Skalierungsfaktor_X)
            Dim Punkte_im_Umkreis As New List(Of Punktmatrix.Punkt)
            For i = 0 To _Punkte.Count - 1
                If Not _Punkte(i).ist_ALT_Punkt OrElse AltbestandAnzeige <> eAltbestandAnzeige.nicht_anzeigen Then
                    If Math.Abs(_Punkte(i).X - _Punkte(Index).X) <= Umkreis AndAlso Math.Abs(_Punkte(i).Y - _Punkte(Index).Y) <= Umkreis Then
                        Funktionen.Richtungswinkel(_Punkte(i).Umkreissuche_Entfernung_zum_gewählten_Punkt, 0, _Punkte(i).Y, _Punkte(i).X, _Punkte(Index).Y, _Punkte(Index).X, True, 1)
                        Punkte_im_Umkreis.Add(_Punkte(i))
                    End If
                End If
            Next

            Punkte_im_Umkreis.Sort(Function(p1 As Punktmatrix.Punkt, p2 As Punktmatrix.Punkt) p1.Umkreissuche_Entfernung_zum_gewählten_Punkt.CompareTo(p2.Umkreissuche_Entfernung_zum_gewählten_Punkt))

            OnPunkt_gewählt(_Punkte(Index), Punkte_im_Umkreis)
            Punkt_wählen_mit_Umkreissuche = True
        End If
    End Function

    ''' <summary>
    ''' Only the sign of Delta counts: each wheel event is one zoom step, however far the wheel
    ''' turned.
    ''' </summary>
    Private Sub ctrlPunktmatrix_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If e.Delta < 0 Then
            Zoom_verkleinern()
        ElseIf e.Delta > 0 Then
            Zoom_vergrößern()
        End If
    End Sub

    ''' <summary>
    ''' Redraws the marks of a point-selection sequence. Every mark is cleared, then each ID in
    ''' Punktwahl_bisher_selektiert_IDs marks one point. The entry at the 1-based Aktuelle_Position
    ''' is only marked; all others are also confirmed. Example: Aktuelle_Position 3 leaves the third
    ''' ID unconfirmed, while the default -1 matches no entry, so every point is confirmed.
    ''' </summary>
    Public Sub Punktwahl_neu_zeichnen(Optional Aktuelle_Position As Integer = -1)
        For i = _Punkte.Count - 1 To 0 Step -1
            _Punkte(i).Markiert = False
            _Punkte(i).Punktwahl_markiert_und_bestätigt = False
        Next

        For i = 0 To Punktwahl_bisher_selektiert_IDs.Count - 1
            ' Because the search runs from the end, the last point in _Punkte with that ID is the
            ' one that gets marked.
            For j = _Punkte.Count - 1 To 0 Step -1
                If _Punkte(j).PunktID = Punktwahl_bisher_selektiert_IDs(i) Then
                    _Punkte(j).Markiert = True
                    If i <> Aktuelle_Position - 1 Then
                        _Punkte(j).Punktwahl_markiert_und_bestätigt = True
                    End If
                    Exit For
                End If
            Next
        Next

        Invalidate()
    End Sub

    Public Property Scrolling_Wiederherstellen_Position As Point
        Get
            Return _Scrolling_Wiederherstellen_Position
        End Get
        Set(value As Point)
            _Scrolling_Wiederherstellen_Position = value
        End Set
    End Property

    ''' <summary>
    ''' Scrolls so that the middle of the graphic sits in the middle of the view: with a graphic
    ''' 1600 pixels wide and a view 800 pixels wide, Scrolling_X becomes 400. When the drawing
    ''' rectangle is empty or square, the parent's size is used as the view size instead. Also
    ''' records the current zoom as _letzter_Zoomfaktor.
    ''' </summary>
    Public Sub Zentriere_Mittelpunkt_der_Grafik()
        Dim tp = Parent_Touchpanel()
        _paint_läuft = True
        _letzter_Zoomfaktor = Zoom_Faktor

        Dim Breite As Integer = DrawingRectangle.Width
        Dim Höhe As Integer = DrawingRectangle.Height
        If Breite = 0 OrElse Höhe = 0 OrElse Breite = Höhe Then
            Breite = Parent.Width
            Höhe = Parent.Height
        End If

        tp.Scrolling_X = CLng(Width_Grafik / 2 - Breite / 2)
        tp.Scrolling_Y = CLng(Height_Grafik / 2 - Höhe / 2)
        _paint_läuft = False
        Refresh()
    End Sub

#Region "Sichtbarkeiten / Modi"
    Protected _Linien_anzeigen As Boolean = True
    Public Property Linien_anzeigen As Boolean
        Get
            Linien_anzeigen = _Linien_anzeigen
        End Get
        Set(value As Boolean)
            _Linien_anzeigen = value
        End Set
    End Property

    Protected _Beschriftungen_anzeigen As Boolean = True
    Public Property Beschriftungen_anzeigen As Boolean
        Get
            Beschriftungen_anzeigen = _Beschriftungen_anzeigen
        End Get
        Set(value As Boolean)
            _Beschriftungen_anzeigen = value
        End Set
    End Property


    Protected _Flächen_anzeigen As Boolean = True
    Public Property Flächen_anzeigen As Boolean
        Get
            Flächen_anzeigen = _Flächen_anzeigen
        End Get
        Set(value As Boolean)
            _Flächen_anzeigen = value
        End Set
    End Property

    Protected _Gitter_anzeigen As Boolean = True
    Public Property Gitter_anzeigen As Boolean
        Get
            Gitter_anzeigen = _Gitter_anzeigen
        End Get
        Set(value As Boolean)
            _Gitter_anzeigen = value
        End Set
    End Property


    Protected _Berechnungspunkte_markieren As Boolean = True
    Public Property Berechnungspunkte_markieren As Boolean
        Get
            Berechnungspunkte_markieren = _Berechnungspunkte_markieren
        End Get
        Set(value As Boolean)
            _Berechnungspunkte_markieren = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Controls how old data is shown. nicht_anzeigen also removes old points and database lines
    ''' from hit testing and from the neighbour search.
    ''' </summary>
    Public Enum eAltbestandAnzeige
        anzeigen = 0
        nicht_anzeigen = 1
        hellgrau = 2
    End Enum
    Protected _AltbestandAnzeige As eAltbestandAnzeige = eAltbestandAnzeige.anzeigen
    Public Property AltbestandAnzeige As eAltbestandAnzeige
        Get
            AltbestandAnzeige = _AltbestandAnzeige
        End Get
        Set(value As eAltbestandAnzeige)
            _AltbestandAnzeige = value
        End Set
    End Property

    ''' <summary>
    ''' Zentriert die Grafik und zeichnet den zuletzt dargestellten Bereich neu
    ''' </summary>
    ''' <remarks>
    ''' wird bspw. nach der Projektanlage gesetzt, damit die gezoomte bzw. in einem Büroprojekt ungünstig liegende Grafik neu auf den resultierenden Mittelpunkt zentriert wird
    ''' </remarks>
    Public Projektwechsel_zentriere_Grafik As Boolean
    ''' <summary>
    ''' Field initialisers run in order, so this starts at Zoom_Faktor's initial value of 1.
    ''' Zentriere_Mittelpunkt_der_Grafik and Zoom_Optimal update it.
    ''' </summary>
    Protected _letzter_Zoomfaktor As Double = Zoom_Faktor
    Public WriteOnly Property letzter_Zoomfaktor As Double
        Set(value As Double)
            _letzter_Zoomfaktor = value
        End Set
    End Property

    Protected _Grafik_Detailmodus_ab_n_Metern As Integer = Integer.MaxValue ' Default: kein Detailmodus
    Protected g_attribute As New ImageAttributes()
    ''' <summary>
    ''' Visible drawing area. Punkt_vorhanden hits only points inside it, and
    ''' Zentriere_Mittelpunkt_der_Grafik uses its size as the view size.
    ''' </summary>
    Protected DrawingRectangle As Rectangle
    ''' <summary>
    ''' Raised around scroll-panel changes in this class and set directly by
    ''' Neuzeichnen_unterbinden; the internal scroll code sets it back to False afterwards.
    ''' </summary>
    Protected _paint_läuft As Boolean = False
    ''' <summary>
    ''' Zentriert die Grafik nach dem Neuaufbau
    ''' </summary>
    Public Zentriert As Boolean

    ''' <summary>Standardschriftgröße</summary>
    Protected _Schrift_Größe As Double
    ''' <summary>Wahlweise den Detailmodus anwenden</summary>
    Protected _Detailmodus As Boolean = False
    ''' <summary>Wenn der Punkt selektiert ist</summary>
    Protected _Punkt_ist_selektiert As Boolean = False

    ''' <summary>
    ''' Default value until ReInit reads Grafik_Linie_Maximalbreite from the INI file.
    ''' </summary>
    Protected Linie_Maximalbreite As Integer = 4

    Protected Shared ReadOnly Property Altbestand_Farbe_hellgrau As Color
        Get
            Return Color.FromArgb(220, 220, 220)
        End Get
    End Property

    ''' <summary>
    ''' Label styles keyed by type name, filled once by Beschriftungsarten_initialisieren. Values
    ''' not set from the INI file or the database stay at size 1.0 and black.
    ''' </summary>
    Protected _Beschriftungsarten As Dictionary(Of String, Beschriftungsart)
    Protected Class Beschriftungsart
        Public Größe As Double = 1.0
        Public Farbe As Color = Color.Black
    End Class

    Protected _Flächenarten_Farbe As Dictionary(Of String, Color)

    Protected Text_Minimalgröße As Integer = 9
    ''' <summary>
    ''' Initial values that ReInit overwrites from the INI file. Punkt_Maximalgröße_halb is computed
    ''' here from the field initialiser, CInt(4.5) = 4, and computed again in ReInit.
    ''' </summary>
    Protected Punkt_Maximalgröße As Integer = 9
    Protected Punkt_Maximalgröße_halb As Integer = CInt(Punkt_Maximalgröße / 2)
    Protected Text_PNR_Offset_X As Integer = 2
    Protected Text_PNR_Offset_Y As Integer = 2

    ''' <summary>Füllt das Dictionary _Beschriftungsarten</summary>
    Protected Sub Beschriftungsarten_initialisieren()

        ' Runs only while the dictionary is Nothing. The dictionary is created before reading, so
        ' after one call, even a failed one, later calls do nothing. INI sections are read first,
        ' then database entries whose Art is not yet a key, so an INI entry wins over a database
        ' entry with the same name.
        If _Beschriftungsarten Is Nothing Then

            _Beschriftungsarten = New Dictionary(Of String, Beschriftungsart)

            Try
                ' erst Beschriftungen.ini einlesen
                Dim Dateiname = IO.Path.Combine(ParameterPfad, "Beschriftungen.ini")
                If IO.File.Exists(Dateiname) = True Then
                    Dim Ini_Parser As New FileIniDataParser()
                    Ini_Parser.Parser.Configuration.CaseInsensitive = True
                    Dim Ini_Daten As IniData = Ini_Parser.ReadFile(Dateiname, System.Text.Encoding.Default)
                    For Each Section As SectionData In Ini_Daten.Sections
                        Dim Art_Name = Section.SectionName
                        Dim B As New Beschriftungsart()
                        For Each Element As KeyData In Section.Keys
                            ' Blank values are skipped and keep the defaults. Key names are
                            ' compared trimmed and lowercased. A bad value is logged for this
                            ' type, and the rest of its keys are still read.
                            If Not String.IsNullOrWhiteSpace(Element.Value) Then
                                Dim Wert = Element.Value.Trim
                                Try
                                    Select Case Element.KeyName.Trim.ToLower
                                        Case "größe"
                                            If IsNumeric(Wert) Then
                                                ' Dots are turned into commas before CDbl, which
                                                ' parses using the current culture settings;
                                                ' IsNumeric has already tested the original text.
                                                B.Größe = CDbl(Wert.Replace(".", ","))
                                            End If
                                        Case "farbe"
                                            ' Only six hex digits in RRGGBB order are accepted;
                                            ' for example, FF8000 gives 255, 128, 0. Any other
                                            ' length keeps black, and non-hex characters throw and
                                            ' are logged.
                                            If Wert.Length = 6 Then
                                                Dim Rot = CInt("&H" & Wert.Substring(0, 2))
                                                Dim Grün = CInt("&H" & Wert.Substring(2, 2))
                                                Dim Blau = CInt("&H" & Wert.Substring(4, 2))
                                                B.Farbe = Color.FromArgb(Rot, Grün, Blau)
                                            End If
                                    End Select
                                Catch ex As Exception
                                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                                    Fehler_Log_Datei_schreiben(ex, "Ungültiger Wert in der 'Beschriftungen.ini' (Art " & Art_Name & ")!", False)
                                End Try
                            End If
                        Next Element
                        _Beschriftungsarten.Add(Art_Name, B)
                    Next Section
                End If

                ' Beschriftungen der DB hinzufügen
                For Each Beschriftung As Beschriftung_aus_Datenbank In Beschriftungen_aus_DB
                    ' Database label types carry their style in the name as R;G;B or R;G;B;size;
                    ' for example, "0;128;255;1.5" gives that colour at size 1.5. Entries without
                    ' a semicolon, with fewer than three numeric parts, or already known are
                    ' skipped.
                    If Not Beschriftung.Art Is Nothing AndAlso Beschriftung.Art.Contains(";") AndAlso Not _Beschriftungsarten.ContainsKey(Beschriftung.Art) Then
                        Dim Attribute = Beschriftung.Art.Split(";"c)
                        If Attribute.Length >= 3 AndAlso IsNumeric(Attribute(0)) AndAlso IsNumeric(Attribute(1)) AndAlso IsNumeric(Attribute(2)) Then
                            Dim B As New Beschriftungsart
                            B.Farbe = Color.FromArgb(CInt(Attribute(0).Trim), CInt(Attribute(1).Trim), CInt(Attribute(2).Trim))
                            If Attribute.Length >= 4 AndAlso IsNumeric(Attribute(3)) Then
                                B.Größe = CDbl(Attribute(3).Replace(".", ","))
                            End If
                            _Beschriftungsarten.Add(Beschriftung.Art, B)
                        End If
                    End If
                Next

            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                Fehler_Log_Datei_schreiben(ex, "Fehler beim Einlesen der 'Beschriftungen.ini'!", False)
            End Try

        End If

    End Sub

    Protected Sub Flächenarten_initialisieren()

        ' Follows the same scheme as Beschriftungsarten_initialisieren but reads only the colour:
        ' first the farbe key of each Flächen.ini section, then R;G;B database types not yet
        ' present. The dictionary is created first, so this also runs at most once per instance.
        If _Flächenarten_Farbe Is Nothing Then

            _Flächenarten_Farbe = New Dictionary(Of String, Color)

            Try
                ' erst Flächen.ini einlesen
                Dim Dateiname = IO.Path.Combine(ParameterPfad, "Flächen.ini")
                If IO.File.Exists(Dateiname) = True Then
                    Dim Ini_Parser As New FileIniDataParser()
                    Ini_Parser.Parser.Configuration.CaseInsensitive = True
                    Dim Ini_Daten As IniData = Ini_Parser.ReadFile(Dateiname, System.Text.Encoding.Default)

                    For Each Section As SectionData In Ini_Daten.Sections
                        Dim Flächenart = Section.SectionName
                        Try
                            Dim Farbe As KeyData = Section.Keys.GetKeyData("farbe")
                            If Not Farbe Is Nothing Then
                                Dim Wert = Farbe.Value.Trim
                                ' Sections without a six-digit colour are not added at all, so
                                ' lookups for those area types find nothing.
                                If Wert.Length = 6 Then
                                    Dim Rot = CInt("&H" & Wert.Substring(0, 2))
                                    Dim Grün = CInt("&H" & Wert.Substring(2, 2))
                                    Dim Blau = CInt("&H" & Wert.Substring(4, 2))
                                    _Flächenarten_Farbe.Add(Flächenart, Color.FromArgb(Rot, Grün, Blau))
                                End If
                            End If

                        Catch ex As Exception
                            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                            Fehler_Log_Datei_schreiben(ex, "Ungültiger Wert in der 'Flächen.ini' (Art " & Flächenart & ")!", False)
                        End Try
                    Next Section
                End If

                ' Flächen der DB hinzufügen
                For Each Fläche_DB As Fläche_aus_Datenbank In Flächen_aus_DB
                    If Not Fläche_DB.Art Is Nothing AndAlso Fläche_DB.Art.Contains(";") AndAlso Not _Flächenarten_Farbe.ContainsKey(Fläche_DB.Art) Then
                        Dim Attribute = Fläche_DB.Art.Split(";"c)
                        If Attribute.Length >= 3 AndAlso IsNumeric(Attribute(0)) AndAlso IsNumeric(Attribute(1)) AndAlso IsNumeric(Attribute(2)) Then
                            Dim Farbe = Color.FromArgb(CInt(Attribute(0).Trim), CInt(Attribute(1).Trim), CInt(Attribute(2).Trim))
                            _Flächenarten_Farbe.Add(Fläche_DB.Art, Farbe)
                        End If
                    End If
                Next

            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                Fehler_Log_Datei_schreiben(ex, "Fehler beim Einlesen der 'Flächen.ini'!", False)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Polygon in control pixels, ready for drawing. Fläche_berechnen fills only Points and Farbe,
    ''' so ist_Exclude and ist_Kreis stay False.
    ''' </summary>
    Protected Class Fläche
        Public Points() As Point
        Public Farbe As Color
        Public ist_Exclude As Boolean
        Public ist_Kreis As Boolean
    End Class

    Protected Class Bogen_Indizes
        Public BA As Integer
        Public BM As Integer
        Public BE As Integer
    End Class

    ''' <summary>
    ''' Converts coordinate lists into a Fläche in visible-area pixels: each pair goes through
    ''' Koordinaten_zu_Grafikposition and is then shifted by Scroll_X and Scroll_Y. The point count
    ''' comes from Y_Koordinaten, so X_Koordinaten must be at least as long. The Y list is the first
    ''' argument and the X list the second.
    ''' </summary>
    Protected Function Fläche_berechnen(ByVal Farbe As Color,
                                        ByVal Y_Koordinaten As List(Of Double),
                                        ByVal X_Koordinaten As List(Of Double)) As Fläche

        Dim Points(Y_Koordinaten.Count - 1) As Point

        For i = 0 To Points.Length - 1
            Dim X_Koordinate_Grafik, Y_Koordinate_Grafik As Double
            Koordinaten_zu_Grafikposition(X_Koordinaten(i), Y_Koordinaten(i), X_Koordinate_Grafik, Y_Koordinate_Grafik)
            ' durch das Scrollen können die Werte außerhalb des gültigen Bereichs liegen
            If Math.Abs(X_Koordinate_Grafik) > Int32.MaxValue OrElse Math.Abs(Y_Koordinate_Grafik) > Int32.MaxValue Then
                ' zu weit hinaus gescrollt, die Fläche wird nicht berechnet
                Fläche_berechnen = Nothing
                Exit Function
            Else
                Points(i) = New Point(CInt(X_Koordinate_Grafik - Scroll_X), CInt(Y_Koordinate_Grafik - Scroll_Y))
            End If
        Next i

        Fläche_berechnen = New Fläche With {
            .Farbe = Farbe,
            .Points = Points
        }

    End Function
#End Region

#Region "Such- und Selektionsfunktionen"
    ''' <summary>
    ''' Clears all selections, raising deselection events, before switching to point search and
    ''' repainting.
    ''' </summary>
    Public Sub Punktsuche()
        Selektion_Aufheben()
        _Liniensuche = False
        _Punktsuche = True
        Invalidate()
    End Sub

    Public Sub Liniensuche()
        Selektion_Aufheben()
        _Liniensuche = True
        _Punktsuche = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' Turns off the flag for calculation-zoom lines and rebuilds the display, which rearranges the
    ''' points and redraws.
    ''' </summary>
    Public Sub Berechnungszoom_Linien_ausblenden()
        _Berechnungszoom_Linien_zeigen = False
        Anzeige_neu_aufbauen()
    End Sub

    Protected _Berechnungszoom_Linien_zeigen As Boolean = False
    ''' <summary>
    ''' Point numbers that the next calculation zoom must show. Punkte_neu_anordnen also uses them
    ''' to pick the area that contains all of them, so leftover numbers keep affecting later
    ''' rebuilds until Berechnungszoom_initialisiere_Punkte replaces them.
    ''' </summary>
    Public Berechnungszoom_zu_berücksichtigende_Punkte As New HashSet(Of Decimal)
    Public Berechnungszoom_Linien As New List(Of Punktmatrix.Linie)
    Protected _Berechnungszoom_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn
    Protected _Berechnungszoom_Daten As List(Of Object)

    ''' <summary>
    ''' Zooms onto the calculation points. It finds each number in _Punkte and adds the calculation
    ''' lines as temporary lines; Linie_Hinzufügen drops lines whose points are missing. It then
    ''' takes the pixel bounding box of the points found, lets Zoom_Optimal fit it with the ring
    ''' factor, and updates the scale on the frame form. Nothing happens without numbers, and no
    ''' zoom happens if none of them is in _Punkte.
    ''' </summary>
    Public Sub Berechnungszoom_durchführen()

        If Berechnungszoom_zu_berücksichtigende_Punkte.Count > 0 Then
            Dim PunkteListe As New List(Of Punktmatrix.Punkt)

            ' Only the first point with each number is used.
            For i = 0 To Berechnungszoom_zu_berücksichtigende_Punkte.Count - 1
                For j = 0 To _Punkte.Count - 1
                    If _Punkte(j).Punktnummer_Decimal = Berechnungszoom_zu_berücksichtigende_Punkte(i) Then
                        PunkteListe.Add(_Punkte(j))
                        Exit For
                    End If
                Next
            Next

            'Linien übernehmen:
            If Berechnungszoom_Linien.Count > 0 Then
                For i = 0 To Berechnungszoom_Linien.Count - 1
                    With Berechnungszoom_Linien(i)
                        ' Each call appends to _Linien, so running the calculation zoom again adds
                        ' these lines a second time.
                        Linie_Hinzufügen(.Punkt_1_Nummer, .Punkt_2_Nummer,
                                         Herkunft:=Punktmatrix.Linie.mögliche_Herkunft.Berechnung,
                                         ist_temporäre_Linie_aus_Berechnung:=True,
                                         ist_temporäre_Linie_aus_Berechnung_Berechnungsart:=_Berechnungszoom_Berechnungsart,
                                         PNR1_Beschriftung:=.Beschriftung_Punkt_1,
                                         PNR2_Beschriftung:=.Beschriftung_Punkt_2,
                                         Linie_aus_Berechnung_Punktcode:=.Berechnung_Punktcode)
                    End With
                Next
            End If
            _Berechnungszoom_Linien_zeigen = True

            'Zoomparameter ermitteln:
            Dim xMin = Double.MaxValue, xMax = Double.MinValue, yMin = Double.MaxValue, yMax = Double.MinValue
            If PunkteListe.Count > 0 Then
                For i = 0 To PunkteListe.Count - 1
                    If PunkteListe(i).X < xMin Then xMin = PunkteListe(i).X
                    If PunkteListe(i).X > xMax Then xMax = PunkteListe(i).X
                    If PunkteListe(i).Y < yMin Then yMin = PunkteListe(i).Y
                    If PunkteListe(i).Y > yMax Then yMax = PunkteListe(i).Y
                Next

                'Zoomen
                Zoom_Optimal(xMin, yMin, xMax, yMax, True)
                myfrmPunktmatrix.Maßstab_aktualisieren()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Replaces the numbers and also clears Berechnungszoom_Linien, so call it before
    ''' Berechnungszoom_initialisiere_Linien. Dots become commas before Convert.ToDecimal, which
    ''' uses the current culture, and duplicate numbers collapse in the HashSet.
    ''' </summary>
    Public Sub Berechnungszoom_initialisiere_Punkte(ParamArray PNR() As String)
        Berechnungszoom_zu_berücksichtigende_Punkte.Clear()
        Berechnungszoom_Linien.Clear()
        If Not PNR Is Nothing AndAlso PNR.Length > 0 Then
            For i = 0 To PNR.Length - 1
                Berechnungszoom_zu_berücksichtigende_Punkte.Add(Convert.ToDecimal(PNR(i).Replace(".", ",")))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Stores the caller's list itself rather than a copy, so a later
    ''' Berechnungszoom_initialisiere_Punkte clears that same list.
    ''' </summary>
    Public Sub Berechnungszoom_initialisiere_Linien(Linienliste As List(Of Punktmatrix.Linie), Berechnungsart As Berechnung.Typdefinitionen, Optional Berechnungsdaten As List(Of Object) = Nothing)
        Berechnungszoom_Linien = Linienliste
        _Berechnungszoom_Berechnungsart = Berechnungsart
        _Berechnungszoom_Daten = Berechnungsdaten
    End Sub

    Public Berechungszoom_PNR_und_Punktcode As New List(Of PNR_und_Punktcode)
    ''' <summary>
    ''' Passing Nothing clears the current list; any other list replaces it by reference.
    ''' </summary>
    Public Sub Berechungszoom_initialisiere_Punktcodes(PNR_und_Punktcode As List(Of PNR_und_Punktcode))
        If Not PNR_und_Punktcode Is Nothing Then
            Berechungszoom_PNR_und_Punktcode = PNR_und_Punktcode
        Else
            Berechungszoom_PNR_und_Punktcode.Clear()
        End If
    End Sub

    ''' <summary>
    ''' 0 means the value has not been read yet; Zoom_Optimal loads it once from the INI file.
    ''' </summary>
    Protected _Berechnungszoom_Umringsfaktor As Double = 0

    ''' <summary>
    ''' Finds the largest zoom factor at which a pixel bounding box fits the parent, rebuilds the
    ''' display at that factor, and scrolls the box into the middle. Without bounds (all four -1),
    ''' the box around all current point positions is used, with Width_Grafik, 0, Height_Grafik and
    ''' 0 as starting values. Bounds are in pixels at the current zoom. With mit_Umring_Faktor the
    ''' box must still fit after being multiplied by the ring factor, which leaves room around it.
    ''' </summary>
    Public Sub Zoom_Optimal(Optional X1 As Double = -1, Optional Y1 As Double = -1,
                            Optional X2 As Double = -1, Optional Y2 As Double = -1, Optional mit_Umring_Faktor As Boolean = False)

        Dim X_Min, X_Max, Y_Min, Y_Max As Double
        ' Captures the factor before the loop below overwrites Zoom_Faktor.
        Dim Zoom_Divisor As Double = Zoom_Faktor + 1

        If X1 = -1 AndAlso X2 = -1 AndAlso Y1 = -1 AndAlso Y2 = -1 Then

            X_Min = Width_Grafik
            X_Max = 0
            Y_Min = Height_Grafik
            Y_Max = 0

            If _Punkte.Count > 0 Then
                For i = 0 To _Punkte.Count - 1
                    If _Punkte(i).X < X_Min Then X_Min = _Punkte(i).X
                    If _Punkte(i).X > X_Max Then X_Max = _Punkte(i).X
                    If _Punkte(i).Y < Y_Min Then Y_Min = _Punkte(i).Y
                    If _Punkte(i).Y > Y_Max Then Y_Max = _Punkte(i).Y
                Next
            End If
        Else
            X_Min = X1
            X_Max = X2
            Y_Min = Y1
            Y_Max = Y2

            ' Bounds may be given in either order; they are swapped so that the minimum is not
            ' above the maximum.
            If X_Min > X_Max Then
                Dim tmp As Integer = CInt(X_Max)
                X_Max = X_Min
                X_Min = tmp
            End If

            If Y_Min > Y_Max Then
                Dim tmp As Integer = CInt(Y_Max)
                Y_Max = Y_Min
                Y_Min = tmp
            End If
        End If

        ' The parent's full size serves as the view size that the box must fit into.
        Dim Width_Form As Integer = Me.Parent.Width
        Dim Height_Form As Integer = Me.Parent.Height

        ' Screen positions grow with Zoom_Faktor + 1. Dividing by it gives the extent per unit of
        ' that multiplier, which the loop then scales by each candidate factor + 1.
        X_Max /= Zoom_Divisor
        X_Min /= Zoom_Divisor
        Y_Min /= Zoom_Divisor
        Y_Max /= Zoom_Divisor

        ' Read once per control. Values outside 1..10, or a value that cannot be converted, give
        ' 1.75.
        If _Berechnungszoom_Umringsfaktor = 0 Then
            Try
                Dim Wert = CDbl(INI_Wert_lesen(INIWert.Berechnungszoom_Umringsfaktor))
                If Wert < 1 OrElse Wert > 10 Then
                    _Berechnungszoom_Umringsfaktor = 1.75
                Else
                    _Berechnungszoom_Umringsfaktor = Wert
                End If
            Catch ex As Exception
                _Berechnungszoom_Umringsfaktor = 1.75
            End Try
        End If

        Dim Scroll_X_Ziel As Integer = 0
        Dim Scroll_Y_Ziel As Integer = 0

        ' The first factor, counting down from the maximum in steps of 0.1, at which the extent
        ' fits the parent is taken. With the ring factor 1.75 a normalised width of 100 must
        ' satisfy 100 * (factor + 1) * 1.75 < 800, so the factor ends just below 3.57. In the worst
        ' case the loop runs about 15 million times.
        For i = Max_Zoom_Faktor To 1 Step -0.1
            Zoom_Faktor = i
            Dim X2_Zoom As Double = X_Max * (Zoom_Faktor + 1)
            Dim Y2_Zoom As Double = Y_Max * (Zoom_Faktor + 1)
            Dim X1_Zoom As Double = X_Min * (Zoom_Faktor + 1)
            Dim Y1_Zoom As Double = Y_Min * (Zoom_Faktor + 1)
            Dim Grafik_Breite As Double = X2_Zoom - X1_Zoom
            Dim Grafik_Höhe As Double = Y2_Zoom - Y1_Zoom

            If (Not mit_Umring_Faktor AndAlso Grafik_Breite < Width_Form AndAlso Grafik_Höhe < Height_Form) OrElse (mit_Umring_Faktor AndAlso Grafik_Breite * _Berechnungszoom_Umringsfaktor < Width_Form AndAlso Grafik_Höhe * _Berechnungszoom_Umringsfaktor < Height_Form) Then
                Dim Zentrum_berechnen As Boolean = True
                ' For a calculation zoom the view is centred on the points lying exactly on the
                ' given bounds, read after the rebuild. This is only done if all four are found.
                ' Otherwise the view is centred on the midpoint of the scaled extent.
                If mit_Umring_Faktor Then
                    Dim iX1 = -1, iX2 = -1, iY1 = -1, iY2 = -1
                    For j = 0 To _Punkte.Count - 1
                        With _Punkte(j)
                            ' Positions are compared before the rebuild, while the points are
                            ' still at the zoom the bounds were taken from; exact equality works
                            ' when the bounds were taken from these same positions, as
                            ' Berechnungszoom_durchführen does. Because of the ElseIf branches, a
                            ' point can match only X1 or X2, and only Y1 or Y2, and the last match
                            ' wins.
                            If .X = X1 Then
                                iX1 = j
                            ElseIf .X = X2 Then
                                iX2 = j
                            End If
                            If .Y = Y1 Then
                                iY1 = j
                            ElseIf .Y = Y2 Then
                                iY2 = j
                            End If
                        End With
                    Next
                    If iX1 > -1 AndAlso iX2 > -1 AndAlso iY1 > -1 AndAlso iY2 > -1 Then
                        Zentrum_berechnen = False
                        ' After the rebuild the four points have positions at the new factor, so
                        ' the scroll target is computed from them only after this call.
                        Anzeige_neu_aufbauen()
                        Scroll_X_Ziel = CInt((_Punkte(iX1).X + _Punkte(iX2).X) / 2 - Width_Form / 2)
                        Scroll_Y_Ziel = CInt((_Punkte(iY1).Y + _Punkte(iY2).Y) / 2 - Height_Form / 2)
                    End If
                End If
                If Not Zentrum_berechnen Then Exit For

                Scroll_X_Ziel = CInt(X1_Zoom + Grafik_Breite / 2 - Width_Form / 2)
                Scroll_Y_Ziel = CInt(Y1_Zoom + Grafik_Höhe / 2 - Height_Form / 2)
                Anzeige_neu_aufbauen()
                Exit For
            End If
        Next i

        ' If no factor fits, Zoom_Faktor keeps the last value the loop assigned (close to 1), no
        ' rebuild happens, and the scroll target stays at 0, 0.
        _paint_läuft = True
        _letzter_Zoomfaktor = Zoom_Faktor
        Dim tp = Parent_Touchpanel()
        tp.Scrolling_X = Scroll_X_Ziel
        tp.Scrolling_Y = Scroll_Y_Ziel
        _paint_läuft = False

        Invalidate()

    End Sub

    ''' <summary>
    ''' Sets the same _paint_läuft flag that the scroll code raises, so callers can hold off
    ''' repaints across several changes. The next internal scroll update resets it to False.
    ''' </summary>
    Public Sub Neuzeichnen_unterbinden(Unterbinden As Boolean)
        _paint_läuft = Unterbinden
    End Sub

    ''' <summary>
    ''' Searches linearly for the first point with the number, after turning dots into commas and
    ''' parsing with the current culture. With Selektieren, all marks are cleared with deselection
    ''' events and only this point is marked; Punkt_gewählt then carries Nothing instead of a
    ''' neighbour list. Returns the scroll target from Springe_zu_Position, or Point.Empty if the
    ''' number is not found.
    ''' </summary>
    Public Function Springe_zu_PNR(PNR As String, Selektieren As Boolean, Optional direkt_scrollen As Boolean = True) As Point
        'Punkt finden:
        Dim PNR_Searching As Decimal = Convert.ToDecimal(PNR.Trim.Replace(".", ","))
        For i = 0 To _Punkte.Count - 1
            If _Punkte(i).Punktnummer_Decimal = PNR_Searching Then

                If Selektieren Then
                    Selektion_Aufheben()
                    _Punkte(i).Markiert = True
                    OnPunkt_gewählt(_Punkte(i), Nothing)
                End If

                Springe_zu_PNR = Springe_zu_Position(CInt(_Punkte(i).X), CInt(_Punkte(i).Y), direkt_scrollen)

                Exit Function
            End If
        Next
        Springe_zu_PNR = Point.Empty
    End Function

    ''' <summary>
    ''' Computes the scroll offsets that centre (X, Y) in the parent as X - width / 2 and Y - height
    ''' / 2; for example, point (1000, 600) in an 800 × 600 parent gives (600, 300). With
    ''' direkt_scrollen False, only the target is returned. _paint_läuft is held only around the X
    ''' assignment.
    ''' </summary>
    Public Function Springe_zu_Position(X As Integer, Y As Integer, Optional direkt_scrollen As Boolean = True) As Point

        Dim targetX = CInt(X - Parent.Width / 2)
        Dim targetY = CInt(Y - Parent.Height / 2)

        If direkt_scrollen Then
            Dim tp = Parent_Touchpanel()
            _paint_läuft = True
            tp.Scrolling_X = targetX
            _paint_läuft = False
            tp.Scrolling_Y = targetY
        End If

        Return New Point(targetX, targetY)

    End Function

    ''' <summary>
    ''' The parent must be a ctrlPunktmatrix_mit_Scrolling, otherwise CType throws. Without a
    ''' parent, Nothing is returned.
    ''' </summary>
    Protected Function Parent_Touchpanel() As Scrolling_Panel_Wrapper
        If Parent Is Nothing Then
            Return Nothing
        End If
        Return CType(Parent, ctrlPunktmatrix_mit_Scrolling).Panel1
    End Function

    ''' <summary>
    ''' Appends one two-point line. Point indices come from the caller when given; otherwise they
    ''' come from a binary search on the number, using PNR1_Dec or PNR2_Dec when nonzero and parsing
    ''' the string otherwise. If either point is missing, the line is not added. Art is stored
    ''' lowercased and trimmed, and the given PNR strings are kept as the line's point numbers.
    ''' </summary>
    Public Sub Linie_Hinzufügen(PNR1 As String, PNR2 As String,
                               Optional Herkunft As Punktmatrix.Linie.mögliche_Herkunft = Punktmatrix.Linie.mögliche_Herkunft.manuell_und_nicht_gespeichert,
                               Optional Radius As Double = 0,
                               Optional Art As String = "",
                               Optional Suchstart1 As Integer = 0,
                               Optional Datenbank_ID As Integer = 0,
                               Optional ist_temporäre_Linie_aus_Berechnung As Boolean = False,
                               Optional ist_temporäre_Linie_aus_Berechnung_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn,
                               Optional PNR1_Dec As Decimal = 0,
                               Optional PNR2_Dec As Decimal = 0,
                               Optional Suchstart2 As Integer = 0,
                               Optional PNR1_Beschriftung As String = "",
                               Optional PNR2_Beschriftung As String = "",
                               Optional Linie_aus_Berechnung_Punktcode As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung,
                               Optional PunktIndex1 As Integer = -1, Optional PunktIndex2 As Integer = -1)

        If PunktIndex1 = -1 Then
            ' 0 serves as "not given", so a decimal of 0 is derived again from the string.
            If PNR1_Dec = 0 Then
                PNR1_Dec = Convert.ToDecimal(PNR1.Trim.Replace(".", ","))
            End If
            PunktIndex1 = Punktindex(PNR1_Dec)
        End If
        If PunktIndex2 = -1 Then
            If PNR2_Dec = 0 Then
                PNR2_Dec = Convert.ToDecimal(PNR2.Trim.Replace(".", ","))
            End If
            PunktIndex2 = Punktindex(PNR2_Dec)
        End If

        If PunktIndex1 > -1 AndAlso PunktIndex2 > -1 Then
            Dim L As New Punktmatrix.Linie("", "", "", "", "", "", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung) With {
                .Punkt_1_Index = PunktIndex1,
                .Punkt_2_Index = PunktIndex2,
                .Punkt_1_Nummer = PNR1,
                .Punkt_2_Nummer = PNR2,
                .Radius = Radius,
                .Art = Art.ToLower.Trim,
                .Herkunft = Herkunft,
                .Beschriftung_Punkt_1 = PNR1_Beschriftung,
                .Beschriftung_Punkt_2 = PNR2_Beschriftung,
                .Berechnung_Punktcode = Linie_aus_Berechnung_Punktcode,
                .Datenbank_ID = Datenbank_ID,
                .ist_temporäre_Linie_aus_Berechnung = ist_temporäre_Linie_aus_Berechnung,
                .ist_temporäre_Linie_aus_Berechnung_Berechnungsart = ist_temporäre_Linie_aus_Berechnung_Berechnungsart
            }
            _Linien.Add(L)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the lines derived from stored data. It removes lines of origin AUTOGRAF, Datenbank
    ''' and Datenbank_manuell_angelegt, then adds lines from calculation steps (symbol codes and
    ''' line captures), their parallels, and the lines table; manual unsaved lines and calculation
    ''' lines stay. Each of the three sources has its own Try, so a failure in one shows a dialog
    ''' and the others still run. Does nothing before form loading finishes or when _Punkte is
    ''' empty.
    ''' </summary>
    Public Sub Linien_neu_auswerten()
        If Forms_laden_abgeschlossen Then
            If _Punkte.Count = 0 Then Exit Sub

            ' nur über die Punktmatrix initialisierte Linien löschen
            If _Linien.Count > 0 Then
                ' Removing from the end keeps the indices of the entries still to be checked valid
                ' during the loop.
                For i = _Linien.Count - 1 To 0 Step -1
                    Select Case _Linien(i).Herkunft
                        Case Punktmatrix.Linie.mögliche_Herkunft.AUTOGRAF,
                           Punktmatrix.Linie.mögliche_Herkunft.Datenbank,
                           Punktmatrix.Linie.mögliche_Herkunft.Datenbank_manuell_angelegt
                            _Linien.RemoveAt(i)
                    End Select
                Next i
                _Linien.TrimExcess()
            End If

            ' Numbers for generated parallel points start here and grow by 1 per point across both
            ' parallel loops, so they are unique within one run. Each run starts again from this
            ' value.
            Dim PNR_Index As Decimal = 7777777.789D

            'AUTOGRAF-Daten
            Dim log_AUTOGRAF_Auswertung As New List(Of Linienerfassung_Autograf.Auswertung.Rohdatensatz)
            Dim log_Linie_Auswertung As New List(Of Linienerfassung.Auswertung.Rohdatensatz)
            Try
                ' Rohdatenübergabe an Auswertemodul
                Dim Log_Projekt_Berechnungen = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen_für_AUTOGRAF_Auswertung("")
                ' Produces one raw record per calculation step with a matching SY code, and one
                ' per line capture whose function is point, end or closure. The evaluation modules
                ' then turn both lists into line objects.
                For ib = 0 To Log_Projekt_Berechnungen.Count - 1

                    Dim Berechnungsschritte = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte_für_AUTOGRAF_Auswertung(Log_Projekt_Berechnungen.Item(ib).ID)

                    For ibe = 0 To Berechnungsschritte.Count - 1

                        With Berechnungsschritte.Item(ibe)

                            Dim SY As String = .hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode).Trim

                            Select Case SY 'Auswahlfilter SY

                                Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt,
                                     Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang,
                                     Linienerfassung_Autograf.Optionen.SY_83_Bogenende,
                                     Linienerfassung_Autograf.Optionen.SY_31_Rechteck,
                                     Linienerfassung_Autograf.Optionen.SY_32_Kreis,
                                     Linienerfassung_Autograf.Optionen.SY_6_Einzelbaum

                                    Dim AutografRohdatenexport As New Linienerfassung_Autograf.Auswertung.Rohdatensatz()
                                    AutografRohdatenexport.SY = SY
                                    AutografRohdatenexport.PNR = .hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1).Trim
                                    AutografRohdatenexport.BEM = .hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung).Trim
                                    AutografRohdatenexport.BerechnungID = .gehört_zu_Berechnung_ID
                                    log_AUTOGRAF_Auswertung.Add(AutografRohdatenexport)

                            End Select

                            Dim BerechnungsschrittLinienerfassung = Linienerfassung.FromXMLString(.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen))
                            For Each EinzelErfassung As Linienerfassung In BerechnungsschrittLinienerfassung
                                Select Case EinzelErfassung.Linienfunktion
                                    Case Linienerfassung.eLinienfunktion.Linienpunkt,
                                         Linienerfassung.eLinienfunktion.Linienende,
                                         Linienerfassung.eLinienfunktion.Linienschluss
                                        Dim LinieRohdatenexport As New Linienerfassung.Auswertung.Rohdatensatz()
                                        LinieRohdatenexport.PNR = .hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1).Trim
                                        LinieRohdatenexport.BerechnungID = Log_Projekt_Berechnungen.Item(ib).ID
                                        LinieRohdatenexport.Liniendaten = EinzelErfassung
                                        log_Linie_Auswertung.Add(LinieRohdatenexport)
                                End Select
                            Next
                        End With
                    Next
                Next

                'Verarbeitung AUTOGRAF
                Dim Linienerfassung_Autograf_Auswertung_Linienpunkte As List(Of Linienerfassung_Basis.LinienObjekt) = Linienerfassung_Autograf.Auswertung.Linien_aus_Rohdaten(log_AUTOGRAF_Auswertung)
                For Each AutografLinie In Linienerfassung_Autograf_Auswertung_Linienpunkte
                    ' AUTOGRAF objects pass False for istTopographiemodus, so their Linienart
                    ' becomes the line's Ebene. The topography objects further down pass True, so
                    ' it becomes the line's Art.
                    Dim Linie = Linie_aus_Linienobjekt_Generieren(AutografLinie, True, False)
                    If Not Linie Is Nothing Then
                        ' For parallel objects, the coordinates of every referenced point are
                        ' collected. If any number is not in _Punkte, the parallel offset is reset
                        ' to 0 and the coordinates are cleared. The line itself is added either
                        ' way.
                        If AutografLinie.Parallelmaß <> 0 Then
                            For Each PointnummerParallele In AutografLinie.PNR
                                Dim PunktKoord = Punkt_zu_PNR(Convert.ToDecimal(PointnummerParallele.Replace(".", ",")))
                                If Not PunktKoord Is Nothing Then
                                    ' Ortho receives the Y coordinate first and the X coordinate
                                    ' second.
                                    AutografLinie.PNRKoordinaten.Add(New NorbeTia.Formeln.Ortho(PunktKoord.Y_Koordinate_LST, PunktKoord.X_Koordinate_LST, 0))
                                Else
                                    AutografLinie.Parallelmaß = 0
                                    AutografLinie.PNRKoordinaten.Clear()
                                    Exit For
                                End If
                            Next
                        End If
                        'Danach in Liste einfügen
                        _Linien.Add(Linie)
                    End If
                Next

                ' Each parallel gets new points from its Parallelpunkte. A point at exactly (0, 0)
                ' stops the loop and no line is created, but the points made before it stay in
                ' _Punkte.
                For Each ALP As Linienerfassung_Basis.LinienObjekt In Linienerfassung_Basis.Auswertung.Parallelen_zu_Linienobjekten(Linienerfassung_Autograf_Auswertung_Linienpunkte)
                    ALP.PNR.Clear()
                    Dim Punktgeneriert As Boolean = True
                    For Each Parallelkoordinate In ALP.Parallelpunkte
                        If Parallelkoordinate.Y = 0 AndAlso Parallelkoordinate.X = 0 Then
                            ' 0-Werte werden nicht als Parallelpunkte übernommen --> Abbruch
                            Punktgeneriert = False
                            Exit For
                        End If
                        'Punkte generieren:
                        Dim ParallelPunkt As New Punktmatrix.Punkt(Nothing, "", "", True, False)
                        ParallelPunkt.Punktnummer = PNR_Index.ToString.Replace(",", ".")
                        ParallelPunkt.Punktnummer_Decimal = PNR_Index
                        ParallelPunkt.Y_Koordinate_LST = Parallelkoordinate.Y
                        ParallelPunkt.X_Koordinate_LST = Parallelkoordinate.X
                        ' The graphic position comes from the current scale, so these points are
                        ' placed correctly only if Punkte_neu_anordnen has already set that scale.
                        Koordinaten_zu_Grafikposition(ParallelPunkt.X_Koordinate_LST, ParallelPunkt.Y_Koordinate_LST, ParallelPunkt.X, ParallelPunkt.Y)
                        ALP.PNR.Add(ParallelPunkt.Punktnummer)
                        _Punkte.Add(ParallelPunkt)
                        PNR_Index += 1
                    Next
                    'Linie generieren, falls die Punkte generiert wurden
                    If Punktgeneriert Then
                        ' With PNRBinarySearch False the lookup is a linear scan, which also finds
                        ' the points just appended at the end of _Punkte.
                        Dim Linie = Linie_aus_Linienobjekt_Generieren(ALP, False, False)
                        If Not Linie Is Nothing Then
                            _Linien.Add(Linie)
                        End If
                    End If
                Next

            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Initialisierung der Linien (AUTOgraf)")
            End Try

            Try
                ' Liniensuche für Linie, Bogen, Tangenten, Splines
                Dim Linienerfassung_Linie_Auswertung_Linienpunkte As List(Of Linienerfassung_Basis.LinienObjekt) = Linienerfassung.Auswertung.Linien_aus_Rohdaten(log_Linie_Auswertung)
                For Each LO As Linienerfassung_Basis.LinienObjekt In Linienerfassung_Linie_Auswertung_Linienpunkte
                    Dim Linie = Linie_aus_Linienobjekt_Generieren(LO, True, True)
                    If Not Linie Is Nothing Then
                        If LO.Parallelmaß <> 0 Then
                            For Each PointnummerParallele In LO.PNR
                                Dim PunktKoord = Punkt_zu_PNR(Convert.ToDecimal(PointnummerParallele.Replace(".", ",")))
                                If Not PunktKoord Is Nothing Then
                                    LO.PNRKoordinaten.Add(New NorbeTia.Formeln.Ortho(PunktKoord.Y_Koordinate_LST, PunktKoord.X_Koordinate_LST, 0))
                                Else
                                    LO.Parallelmaß = 0
                                    LO.PNRKoordinaten.Clear()
                                    Exit For
                                End If
                            Next
                        End If
                        _Linien.Add(Linie)
                    End If
                Next

                ' Handles parallels the same way as for the AUTOGRAF objects, continuing the
                ' PNR_Index numbering.
                For Each ALP As Linienerfassung_Basis.LinienObjekt In Linienerfassung_Basis.Auswertung.Parallelen_zu_Linienobjekten(Linienerfassung_Linie_Auswertung_Linienpunkte)
                    ALP.PNR.Clear()
                    Dim Punktgeneriert As Boolean = True
                    For Each Parallelkoordinate In ALP.Parallelpunkte
                        If Parallelkoordinate.Y = 0 AndAlso Parallelkoordinate.X = 0 Then
                            ' 0-Werte werden nicht als Parallelpunkte übernommen --> Abbruch
                            Punktgeneriert = False
                            Exit For
                        End If
                        'Punkte generieren:
                        Dim ParallelPunkt As New Punktmatrix.Punkt(Nothing, "", "", True, False)
                        ParallelPunkt.Punktnummer = PNR_Index.ToString.Replace(",", ".")
                        ParallelPunkt.Punktnummer_Decimal = PNR_Index
                        ParallelPunkt.Y_Koordinate_LST = Parallelkoordinate.Y
                        ParallelPunkt.X_Koordinate_LST = Parallelkoordinate.X
                        Koordinaten_zu_Grafikposition(ParallelPunkt.X_Koordinate_LST, ParallelPunkt.Y_Koordinate_LST, ParallelPunkt.X, ParallelPunkt.Y)
                        ALP.PNR.Add(ParallelPunkt.Punktnummer)
                        _Punkte.Add(ParallelPunkt)
                        PNR_Index += 1
                    Next
                    'Linie generieren, falls die Punkte generiert wurden
                    If Punktgeneriert Then
                        Dim Linie = Linie_aus_Linienobjekt_Generieren(ALP, False, True)
                        If Not Linie Is Nothing Then
                            _Linien.Add(Linie)
                        End If
                    End If

                Next

            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Initialisierung der Linien (Topographie-Modus)")
            End Try

            ' Linien aus der DB einlesen
            Try
                Dim Linien_DB = Linien_aus_DB
                If Linien_DB.Any Then
                    ' Row i holds the indices of both points of database line i. Parallel.For
                    ' fills the rows concurrently; each iteration writes only its own row and only
                    ' reads _Punkte, which does not change until the sequential loop below.
                    Dim Punkte_Linien_Zuordnung(Linien_DB.Count - 1, 1) As Integer
                    Threading.Tasks.Parallel.For(0, Linien_DB.Count,
                        Sub(iLinie)
                            Dim LinieDB = Linien_DB(iLinie)
                            Punkte_Linien_Zuordnung(iLinie, 0) = Punktindex(Convert.ToDecimal(LinieDB.PNR1.Trim.Replace(".", ",")))
                            Punkte_Linien_Zuordnung(iLinie, 1) = Punktindex(Convert.ToDecimal(LinieDB.PNR2.Trim.Replace(".", ",")))
                            LinieDB = Nothing
                        End Sub)

                    ' Lines are added in database order, each with its indices already found, so
                    ' Linie_Hinzufügen skips the search. Lines with a missing point are left out.
                    For i = 0 To Linien_DB.Count - 1
                        Dim LinieDB = Linien_DB(i)
                        If Punkte_Linien_Zuordnung(i, 0) > -1 AndAlso Punkte_Linien_Zuordnung(i, 1) > -1 Then
                            Linie_Hinzufügen(LinieDB.PNR1, LinieDB.PNR2,
                                             If(LinieDB.manuell_angelegt, Punktmatrix.Linie.mögliche_Herkunft.Datenbank_manuell_angelegt, Punktmatrix.Linie.mögliche_Herkunft.Datenbank),
                                             LinieDB.Radius, LinieDB.Art, Datenbank_ID:=LinieDB.ID,
                                             PunktIndex1:=Punkte_Linien_Zuordnung(i, 0), PunktIndex2:=Punkte_Linien_Zuordnung(i, 1))
                        End If
                        LinieDB = Nothing
                    Next
                End If
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Initialisierung der Linien (DB)")
            End Try

        End If
    End Sub


    ''' <summary>
    ''' Translates a line object into a Punktmatrix.Linie by object type. A line uses points 0 and
    ''' 1; an arc uses 0 as start, 1 as middle and 2 as end; a tangent intersection uses 0 to 3; a
    ''' spline passes all numbers; and rectangle, circle and tree pass their length or radius. With
    ''' istTopographiemodus the object's Linienart becomes the line's Art, otherwise its Ebene.
    ''' Unknown types return Nothing.
    ''' </summary>
    Protected Function Linie_aus_Linienobjekt_Generieren(LO As Linienerfassung_Basis.LinienObjekt, Optional PNRBinarySearch As Boolean = True, Optional istTopographiemodus As Boolean = True) As Punktmatrix.Linie
        If LO Is Nothing Then Return Nothing

        Dim Ebene As String = String.Empty
        Dim Linienart As String = Nothing
        If istTopographiemodus Then
            Linienart = LO.Linienart
        Else
            Ebene = LO.Linienart
        End If

        Select Case LO.Objekttyp
            Case Linienerfassung_Basis.eObjektTyp.Linie
                Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(0), LO.PNR(1), Ebene, Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
            Case Linienerfassung_Basis.eObjektTyp.Bogen
                Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(0), LO.PNR(2), Ebene, PNR_Mittelpunkt_oder_AnfangspunktTangente2:=LO.PNR(1), Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
            Case Linienerfassung_Basis.eObjektTyp.Spline
                Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(String.Empty, String.Empty, Ebene, Spline_Punktnummern:=LO.PNR, Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
            Case Linienerfassung_Basis.eObjektTyp.Tangentenschnitt
                Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(0), LO.PNR(1), Ebene, PNR_Mittelpunkt_oder_AnfangspunktTangente2:=LO.PNR(2), PNR_EndpunktTangente2:=LO.PNR(3), Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
            Case Linienerfassung_Basis.eObjektTyp.Rechteck
                ' This overwrites LO.Linienart; the Ebene and Linienart used in the call below
                ' were copied from LO before this assignment.
                LO.Linienart = INI_Wert_lesen(INIWert.Linienarten_ZeichenArt_G8L_AUTOGRAF_Flächen).ToLower.Trim
                ' A positive length keeps its value, with the two points in reverse order. A
                ' negative length is negated, with the points in their given order, so the value
                ' passed on is positive in both cases; for example, -3 becomes 3. A length of 0
                ' gives a line without the rectangle type.
                If LO.Strecke_bzw_Radius > 0 Then
                    Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(1), LO.PNR(0), Ebene, AUTOGRAF_Rechteck_Strecke:=LO.Strecke_bzw_Radius, Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
                Else
                    Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(0), LO.PNR(1), Ebene, AUTOGRAF_Rechteck_Strecke:=LO.Strecke_bzw_Radius * -1, Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
                End If
            Case Linienerfassung_Basis.eObjektTyp.Kreis
                LO.Linienart = INI_Wert_lesen(INIWert.Linienarten_ZeichenArt_G8L_AUTOGRAF_Flächen).ToLower.Trim
                ' Circle and tree use the same point for both ends; only the radius describes the
                ' shape.
                Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(0), LO.PNR(0), Ebene, AUTOGRAF_Kreis_Radius:=LO.Strecke_bzw_Radius, Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
            Case Linienerfassung_Basis.eObjektTyp.Baum
                LO.Linienart = INI_Wert_lesen(INIWert.Linienarten_ZeichenArt_G8L_AUTOGRAF_Bäume).ToLower.Trim
                Linie_aus_Linienobjekt_Generieren = Linie_aus_Autograf_Generieren(LO.PNR(0), LO.PNR(0), Ebene, AUTOGRAF_Kreis_Radius:=LO.Strecke_bzw_Radius, Linienart:=Linienart, PNRBinarySearch:=PNRBinarySearch)
        End Select

    End Function

    ''' <summary>
    ''' Linear search. Returns Nothing when no point has the number, and the first match when
    ''' several do.
    ''' </summary>
    Protected Function Punkt_zu_PNR(PNR As Decimal) As Punktmatrix.Punkt
        Return _Punkte.Where(Function(x) x.Punktnummer_Decimal = PNR).FirstOrDefault
    End Function

    ''' <summary>
    ''' Builds a line of origin AUTOGRAF that is marked for update. Without spline numbers it
    ''' resolves up to four point numbers to indices and returns Nothing unless both ends and every
    ''' given optional point are found. With spline numbers it keeps all indices it finds and needs
    ''' at least two. The line type follows from what was given: a fourth point means tangent
    ''' intersection, a third point means arc, a positive rectangle length means rectangle, and a
    ''' positive circle radius means circle.
    ''' </summary>
    Protected Function Linie_aus_Autograf_Generieren(ByVal PNR1 As String,
                                                     ByVal PNR2 As String,
                                                     Optional ByVal Ebene_bzw_Startcode As String = "",
                                                     Optional ByVal PNR_Linienanfangspunkt As String = "",
                                                     Optional ByVal PNR_Mittelpunkt_oder_AnfangspunktTangente2 As String = "",
                                                     Optional ByVal PNR_EndpunktTangente2 As String = "",
                                                     Optional ByVal AUTOGRAF_Rechteck_Strecke As Double = 0,
                                                     Optional ByVal AUTOGRAF_Kreis_Radius As Double = 0,
                                                     Optional Spline_Punktnummern As List(Of String) = Nothing,
                                                     Optional Linienart As String = Nothing,
                                                     Optional PNRBinarySearch As Boolean = True) As Punktmatrix.Linie
        Dim ErgängLinie As New Punktmatrix.Linie("", "", "", "", "", "", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung)
        ErgängLinie.Herkunft = Punktmatrix.Linie.mögliche_Herkunft.AUTOGRAF
        ErgängLinie.Update = True
        If Not Linienart Is Nothing Then ErgängLinie.Art = Linienart.ToLower

        If Spline_Punktnummern Is Nothing Then
            ErgängLinie.Punkt_1_Nummer = PNR1
            ErgängLinie.Punkt_2_Nummer = PNR2
            ErgängLinie.Punkt_3_Nummer = PNR_Mittelpunkt_oder_AnfangspunktTangente2
            ErgängLinie.Punkt_4_Nummer = PNR_EndpunktTangente2

            Dim PNR1_Index, PNR2_Index, PNR_Mittelpunkt_oder_AnfangspunktTangente2_Index, PNR_EndpunktTangente2_Index As Decimal
            PNR1_Index = Convert.ToDecimal(PNR1.Replace(".", ","))
            PNR2_Index = Convert.ToDecimal(PNR2.Replace(".", ","))
            ' Empty optional numbers become 0. Their index is searched only when the number string
            ' is not empty, so 0 never resolves a missing point.
            If PNR_Mittelpunkt_oder_AnfangspunktTangente2 = "" Then
                PNR_Mittelpunkt_oder_AnfangspunktTangente2_Index = CDec("0")
            Else
                PNR_Mittelpunkt_oder_AnfangspunktTangente2_Index = Convert.ToDecimal(PNR_Mittelpunkt_oder_AnfangspunktTangente2.Replace(".", ","))
            End If
            If PNR_EndpunktTangente2 = "" Then
                PNR_EndpunktTangente2_Index = CDec("0")
            Else
                PNR_EndpunktTangente2_Index = Convert.ToDecimal(PNR_EndpunktTangente2.Replace(".", ","))
            End If

            ErgängLinie.Punkt_1_Index = -1
            ErgängLinie.Punkt_2_Index = -1
            ErgängLinie.Punkt_3_Index = -1
            ErgängLinie.Punkt_4_Index = -1
            If PNRBinarySearch Then
                Dim suchPunkt As New Punktmatrix.Punkt(Nothing, "", "", True, False)

                suchPunkt.Punktnummer_Decimal = PNR1_Index
                ErgängLinie.Punkt_1_Index = _Punkte.BinarySearch(suchPunkt)

                suchPunkt.Punktnummer_Decimal = PNR2_Index
                ErgängLinie.Punkt_2_Index = _Punkte.BinarySearch(suchPunkt)

                If ErgängLinie.Punkt_3_Nummer <> String.Empty Then
                    suchPunkt.Punktnummer_Decimal = PNR_Mittelpunkt_oder_AnfangspunktTangente2_Index
                    ErgängLinie.Punkt_3_Index = _Punkte.BinarySearch(suchPunkt)
                End If

                If ErgängLinie.Punkt_4_Nummer <> String.Empty Then
                    suchPunkt.Punktnummer_Decimal = PNR_EndpunktTangente2_Index
                    ErgängLinie.Punkt_4_Index = _Punkte.BinarySearch(suchPunkt)
                End If
            Else
                ' In this scan each point fills only the first role, in the order 1, 2, 3, 4,
                ' whose number it matches. Later points with the same number overwrite earlier
                ' matches.
                For i = 0 To _Punkte.Count - 1
                    If _Punkte(i).Punktnummer_Decimal = PNR1_Index Then
                        ErgängLinie.Punkt_1_Index = i
                    ElseIf _Punkte(i).Punktnummer_Decimal = PNR2_Index Then
                        ErgängLinie.Punkt_2_Index = i
                    ElseIf _Punkte(i).Punktnummer_Decimal = PNR_Mittelpunkt_oder_AnfangspunktTangente2_Index Then
                        If ErgängLinie.Punkt_3_Nummer <> String.Empty Then
                            ErgängLinie.Punkt_3_Index = i
                        End If
                    ElseIf _Punkte(i).Punktnummer_Decimal = PNR_EndpunktTangente2_Index Then
                        If ErgängLinie.Punkt_4_Nummer <> String.Empty Then
                            ErgängLinie.Punkt_4_Index = i
                        End If
                    End If
                Next
            End If

            If ErgängLinie.Punkt_1_Index > -1 AndAlso ErgängLinie.Punkt_2_Index > -1 AndAlso
                (ErgängLinie.Punkt_3_Nummer = "" OrElse ErgängLinie.Punkt_3_Index > -1) AndAlso
                (ErgängLinie.Punkt_4_Nummer = "" OrElse ErgängLinie.Punkt_4_Index > -1) Then

                'Durch Blank getrennte Kürzel (im Gegensatz zu denen mit Strichpunkt)
                'werden auf den ersten Teil gekürzt, um als Ebene (allgemein,sewer,etc.) interpretiert werden zu können.
                If Ebene_bzw_Startcode.Trim.Contains(" ") Then Ebene_bzw_Startcode = Ebene_bzw_Startcode.Substring(0, Ebene_bzw_Startcode.IndexOf(" "))
                ' Example: "Zaun 2" becomes "zaun". Codes without a space keep their full text,
                ' only trimmed and lowercased.
                ErgängLinie.Ebene = Ebene_bzw_Startcode.Trim.ToLower

                ' The checks run in this order, so a line with a fourth point is a tangent
                ' intersection even if lengths were passed. If none applies, LinienArt keeps its
                ' default.
                If ErgängLinie.Punkt_4_Index > -1 Then
                    ErgängLinie.LinienArt = Punktmatrix.Linie.mögliche_Linienarten.Tangentenschnitt_PA1PA2_PE1PE2
                ElseIf ErgängLinie.Punkt_3_Index > -1 Then
                    ErgängLinie.LinienArt = Punktmatrix.Linie.mögliche_Linienarten.Bogen_BA_BM_BE
                ElseIf AUTOGRAF_Rechteck_Strecke > 0 Then
                    ErgängLinie.Radius = AUTOGRAF_Rechteck_Strecke
                    ErgängLinie.LinienArt = Punktmatrix.Linie.mögliche_Linienarten.AUTOGRAF_Rechteck
                ElseIf AUTOGRAF_Kreis_Radius > 0 Then
                    ErgängLinie.Radius = AUTOGRAF_Kreis_Radius
                    ErgängLinie.LinienArt = Punktmatrix.Linie.mögliche_Linienarten.AUTOGRAF_Kreis
                End If

                Return ErgängLinie
            End If
            Return Nothing
        Else
            ' Numbers that are Nothing or not found are skipped rather than failing the whole
            ' spline, so a spline can have fewer vertices than numbers given.
            For i = 0 To Spline_Punktnummern.Count - 1
                If Not Spline_Punktnummern(i) Is Nothing Then
                    Dim suchPunkt As New Punktmatrix.Punkt(Nothing, "", "", True, False)
                    suchPunkt.Punktnummer_Decimal = Convert.ToDecimal(Spline_Punktnummern(i).Replace(".", ","))
                    Dim PunktIndex = _Punkte.BinarySearch(suchPunkt)
                    If PunktIndex >= 0 Then
                        ErgängLinie.Spline_Punktindizes.Add(PunktIndex)
                    End If
                End If
            Next
            If ErgängLinie.Spline_Punktindizes.Count >= 2 Then
                'Durch Blank getrennte Kürzel (im Gegensatz zu denen mit Strichpunkt)
                'werden auf den ersten Teil gekürzt, um als Ebene (allgemein,sewer,etc.) interpretiert werden zu können.
                If Ebene_bzw_Startcode.Trim.Contains(" ") Then Ebene_bzw_Startcode = Ebene_bzw_Startcode.Substring(0, Ebene_bzw_Startcode.IndexOf(" "))
                ErgängLinie.Ebene = Ebene_bzw_Startcode.Trim.ToLower
                ErgängLinie.LinienArt = Punktmatrix.Linie.mögliche_Linienarten.AUTOGRAF_Spline
                Return ErgängLinie
            End If
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Writes manual line edits to the database. It deletes cached removed lines that have a
    ''' database ID, also removing them from the Linien_aus_DB cache, and inserts every manual
    ''' unsaved line except point-selection lines. The database is touched only when at least one
    ''' such change exists. A transaction is begun and committed here only if none was already
    ''' active, so an outer transaction keeps control.
    ''' </summary>
    Public Sub Linien_Änderungen_speichern()
        ' Resets the point-selection calculation type to its default on every call.
        _Punktwahl_Berechnungsart = Berechnung.Typdefinitionen.Dateibeginn

        ' nur auf die Datenbank zugreifen, wenn überhaupt Änderungen vorliegen
        Dim Cnt As Integer = 0
        For io As Integer = 0 To _Linien_Löschen_Cache.Count - 1
            If _Linien_Löschen_Cache.Item(io).Datenbank_ID > 0 Then
                Cnt += 1
            End If
        Next
        For io As Integer = 0 To Linien.Count - 1
            If Linien.Item(io).Herkunft = Punktmatrix.Linie.mögliche_Herkunft.manuell_und_nicht_gespeichert Then
                Cnt += 1
            End If
        Next

        If Cnt <> 0 Then
            Dim Transaktion_gestartet As Boolean = Not Globale_Objekte.SQL_Datenbankzugriff.Transaction_Aktiv
            If Transaktion_gestartet Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

            'Löschen:
            For io As Integer = 0 To _Linien_Löschen_Cache.Count - 1
                If _Linien_Löschen_Cache.Item(io).Datenbank_ID > 0 Then
                    'Löschen aus der Datenbank
                    Globale_Objekte.SQL_Datenbankzugriff.deleteLinie(_Linien_Löschen_Cache.Item(io).Datenbank_ID)
                    ' Only the first cached entry with that ID is removed.
                    For iy = 0 To Linien_aus_DB.Count - 1
                        'auch aus der zwischengespeicherten Liste entfernen
                        If Linien_aus_DB.Item(iy).ID = _Linien_Löschen_Cache.Item(io).Datenbank_ID Then
                            Linien_aus_DB.RemoveAt(iy)
                            Exit For
                        End If
                    Next
                End If
            Next

            'Hinzugefügte Linien in die Datenbank schreiben:
            For iz = 0 To Linien.Count - 1
                If Linien.Item(iz).Herkunft = Punktmatrix.Linie.mögliche_Herkunft.manuell_und_nicht_gespeichert Then
                    Dim linienpointer = Linien.Item(iz)
                    ' Punktwahl-Linien werden nicht gespeichert
                    If linienpointer.Art <> Linienart_Punktwahl Then
                        Dim LAD As New Linie_aus_Datenbank
                        LAD.PNR1 = linienpointer.Punkt_1_Nummer
                        LAD.PNR2 = linienpointer.Punkt_2_Nummer
                        LAD.Art = linienpointer.Art
                        LAD.manuell_angelegt = True
                        Globale_Objekte.SQL_Datenbankzugriff.setLinie(LAD, True)
                        ' Keeps Linien_aus_DB in step with the table, so the next
                        ' Linien_neu_auswerten sees the new line.
                        Linien_aus_DB.Add(LAD)
                    End If
                    linienpointer = Nothing
                End If
            Next
            If Transaktion_gestartet Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
        End If
    End Sub

    ''' <summary>
    ''' Undoes deletions, last deleted first. The line goes back to the end of _Linien, so its
    ''' position in the list can differ from before.
    ''' </summary>
    Public Sub Rückgängig_letzte_gelöschte_Linie()
        If _Linien_Löschen_Cache.Count > 0 Then
            _Linien.Add(_Linien_Löschen_Cache(_Linien_Löschen_Cache.Count - 1))
            _Linien_Löschen_Cache.RemoveAt(_Linien_Löschen_Cache.Count - 1)
            Invalidate()
        End If
    End Sub
#End Region

#Region "aktuelle Position"

    Protected _aktuelle_Position_verfolgen As Boolean = True
    Public Property aktuelle_Position_verfolgen As Boolean
        Get
            Return _aktuelle_Position_verfolgen
        End Get
        Set(value As Boolean)
            _aktuelle_Position_verfolgen = value
        End Set
    End Property

    Protected _aktuelle_Position As Lage

    Public MustOverride Property aktuelle_Position_anzeigen As Boolean
    Protected _aktuelle_Position_anzeigen As Boolean = False
#End Region

#Region "Helfer"
    ''' <summary>
    ''' Returns a recoloured copy of the bitmap and leaves the source unchanged. Every pixel that is
    ''' not fully transparent and not pure white is set to Farbe, so anti-aliased and
    ''' semi-transparent pixels become solid Farbe. Colours from GetPixel are not named colours, and
    ''' Color equality also compares that property, so the explicit alpha and RGB tests are what
    ''' keep white and transparent pixels. Calling GetPixel and SetPixel for each pixel makes this
    ''' slow for large bitmaps.
    ''' </summary>
    Protected Shared Function SY_einfärben(SY_Quelle As Bitmap, Farbe As Color) As Bitmap
        Dim res = New Bitmap(SY_Quelle)
        For i = 0 To res.Width - 1
            For j = 0 To res.Height - 1
                Dim col = res.GetPixel(i, j)
                Select Case col
                    Case Color.White, Color.Transparent
                        ' unverändert lassen
                    Case Else
                        If col.A <> 0 Then
                            If col.R <> 255 OrElse col.G <> 255 OrElse col.B <> 255 Then
                                res.SetPixel(i, j, Farbe)
                            End If
                        End If
                End Select
            Next
        Next
        Return res
    End Function
#End Region

End Class
