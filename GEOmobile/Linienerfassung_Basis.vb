' Computes offset (parallel) points for chains of line objects: straight lines, three-point arcs,
' and point lists such as Bézier curves. Callers fill each LinienObjekt's PNRKoordinaten and pass
' the list to Auswertung.Parallelen_zu_Linienobjekten. That method first drops empty or excluded
' objects and arcs that the offset would collapse, then walks the list in order. For each object
' with a non-zero offset it gathers the directly preceding and following objects that share
' LinienartMitNummer and BerechnungID. Each parallel point is then placed by a perpendicular
' offset at a chain end, by intersecting neighbouring offset lines or, for arcs, by intersecting
' the offset circle with the adjacent offset line. Processing order matters, because an object can
' rewrite its predecessor's Parallelpunkte and an arc hands its end point to the next object
' through a variable shared across iterations.
Imports NorbeTia.Formeln

Public NotInheritable Class Linienerfassung_Basis
  ' Hinweis!!!
  ' Um nicht alles neu zu programmieren übernehme ich hier auch Bézierkurven in die Klassen, 
  ' dabei sind die Kontrollpunkte in PNR und die Kurvenpunkte in PNRKoordinaten.

  Public NotInheritable Class LinienObjekt
    Public Objekttyp As eObjektTyp = eObjektTyp.Linie
    Public Linienart As String = String.Empty
    ''' <summary>
    ''' Ist kein Text in [Linienartennummer] festgelegt, dann wird [int32.minvalue] zugewiesen
    ''' </summary>
    Public Linienartnummer As Int32 = Int32.MinValue
    ''' <summary>
    ''' Order is significant: for arcs the evaluation reads entries 0 to 2, and when connecting two
    ''' arcs it uses the predecessor's third and the current object's first point number.
    ''' </summary>
    Public PNR As New List(Of String)
    ''' <summary>
    ''' Zero means no parallel is computed for this object, though it can still act as a neighbour
    ''' of others. The value is handed unchanged as the offset to Formeln.Kleinpunktberechnung and
    ''' Formeln.Geradenschnitt, so its sign selects the side.
    ''' </summary>
    Public Parallelmaß As Double = 0
    ''' <summary>
    ''' Objects with Int32.MaxValue here are removed from the list at the start of
    ''' Parallelen_zu_Linienobjekten.
    ''' </summary>
    Public Sortierindex As Integer = 0
    ''' <summary>
    ''' Marks the end of a chain. When set on an earlier object, it breaks the backward collection
    ''' for later objects; on the current object, it stops the forward collection.
    ''' </summary>
    Public istLinienzugEnde As Boolean = False
    ''' <summary>
    ''' Wenn Radius dann kann nur ein 3-punkte-Bogen die Referenz sein
    ''' </summary>
    Public Strecke_bzw_Radius As Double = 0
#Region "Berechnungsgruppe"
    ''' <summary>
    ''' part for multi-function or usages for more than 1 result
    ''' </summary>
    Public BerechnungID As Integer = 0
    ''' <summary>
    ''' 3-Punkte oder Bézier-Kurve(n)
    ''' </summary>
    Public PNRKoordinaten As New List(Of Ortho)
    ''' <summary>
    ''' Filled by Parallelen_zu_Linienobjekten. Entry 1 can later be overwritten when a following
    ''' arc starts on this line.
    ''' </summary>
    Public Parallelpunkte As List(Of Ortho) = New List(Of Ortho)
#End Region
    ''' <summary>
    ''' Serves as the chaining key together with BerechnungID. Example: number 12 with art "Zaun"
    ''' gives "12-Zaun", while an unset number gives just "Zaun".
    ''' </summary>
    Public ReadOnly Property LinienartMitNummer As String
      Get
        If Linienartnummer = Int32.MinValue Then
          Return Linienart
        Else
          Return Linienartnummer & "-" & Linienart
        End If
      End Get
    End Property

    ''' <summary>
    ''' Parallelpunkte für diese Linie ermitteln
    ''' </summary>
    ''' <param name="Objekttyp">Daten zur Punktcoderecherche (Linie, BogenAn3 ...)</param>
    ''' <param name="Linienart">Linienart, wenn es eine Zahl gibt: swap mit [Linienartnummer], [CInt(Linienartennummer)]Separator und [Linienart]</param>
    ''' <param name="Parallelmaß">mm</param>
    ''' <param name="PNR">Referenzpunkte, Bézierkurven für spline und Bogenpunkte 1-Radius-1 für Bögen</param>
    Public Sub New(
      ByVal Objekttyp As eObjektTyp,
      ByVal Linienart As String,
      ByVal BerechnungID As Integer,
      ByVal Parallelmaß As Double,
      ByVal Sortierindex As Integer,
      ByVal istLinienzugEnde As Boolean,
      ByVal Strecke_bzw_Radius As Double,
      ByVal Linienart_aus_Topografie_prüfen As Boolean,
      ByVal ParamArray PNR() As String
    )
      ' Linienart is first stored as given and only replaced if the prefix check below succeeds.
      Me.Objekttyp = Objekttyp
      Me.Linienart = Linienart
      ' Splits only at the first hyphen, and only when the part before it is numeric. Example: "12
      ' - Zaun" becomes Linienart "Zaun" with number 12, while "Zaun-alt" stays unchanged.
      ' Exceptions are swallowed, leaving the number at Int32.MinValue.
      If Linienart_aus_Topografie_prüfen AndAlso Linienart.Contains("-") Then
        Try
          Dim P As Int32 = Linienart.IndexOf("-")
          If IsNumeric(Linienart.Substring(0, P).Trim) Then
            Me.Linienart = Linienart.Substring(P + 1).Trim
            Me.Linienartnummer = CInt(Linienart.Substring(0, P).Trim)
          End If
        Catch ex As Exception
        End Try
      End If
      Me.BerechnungID = BerechnungID
      Me.Parallelmaß = Parallelmaß
      Me.Sortierindex = Sortierindex
      Me.istLinienzugEnde = istLinienzugEnde
      Me.Strecke_bzw_Radius = Strecke_bzw_Radius

      ' Nothing entries are skipped, so PNR can end up shorter than the argument list; the count
      ' check near the end of Parallelen_zu_Linienobjekten then drops objects with too few point
      ' numbers.
      For Each P In PNR
        If P IsNot Nothing Then Me.PNR.Add(P)
      Next
    End Sub
  End Class

  Public NotInheritable Class Auswertung
    ''' <summary>
    ''' Works in place: it removes entries from the caller's list and fills Parallelpunkte on the
    ''' objects it keeps. It returns the objects that have a non-zero offset, at least two
    ''' coordinates and enough point numbers, plus any connecting lines inserted between consecutive
    ''' arcs.
    ''' </summary>
    Public Shared Function Parallelen_zu_Linienobjekten(ByVal Linienobjekte As List(Of LinienObjekt)) As List(Of LinienObjekt)

      Dim Ergebnisobjekte As New List(Of LinienObjekt)

      ' Incremented at the top of each pass, before any Continue For, so it always equals the
      ' position of the current object in the list.
      Dim Index_des_letzten_bearbeiteten_Linienobjekts As Int32 = -1
      ' Carries the intersection found at an arc's end over to the next object, whose first
      ' parallel point reuses it.
      Dim Letzter_Parallelpunkt As Ortho = Nothing

      ' nur Linienobjekte mit gültigen Punktenummern auswerten
      Dim bReload_AlleLinienobjekte As Boolean
      ' Removing from a list inside For Each invalidates the enumerator. Each pass therefore
      ' removes at most one object, then the scan restarts until a pass removes nothing.
      Do
        ' Assigning Nothing to a Boolean gives False.
        bReload_AlleLinienobjekte = Nothing
        For Each LO As LinienObjekt In Linienobjekte
          If LO.PNRKoordinaten.Count = 0 OrElse LO.Sortierindex = Int32.MaxValue Then
            Linienobjekte.Remove(LO)
            bReload_AlleLinienobjekte = True
            Exit For
          End If
        Next
      Loop While bReload_AlleLinienobjekte

      ' Runs after the empty objects are gone and before the walk, so arcs removed here never take
      ' part in chaining.
      Linienerfassung_Parallelen_prüfe_Bogenradien(Linienobjekte)

      For Each LO_aktuelles_Objekt As LinienObjekt In Linienobjekte
        Try
          Index_des_letzten_bearbeiteten_Linienobjekts += 1
          ' A zero-offset object is skipped and not returned, but the index above has already
          ' advanced.
          If LO_aktuelles_Objekt.Parallelmaß = 0 Then Continue For
          Dim PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft As New List(Of Ortho_mit_Parallelmaß)
          Dim LO_der_Aktuellen_Linieneigenschaft As LinienObjekt = Nothing
          'Suche nach gleichen Linienarten (nach aktueller Position) mit dem gleichen Wert der BerechnungID
          'alle Punkte der vorhergehenden Linien übertragen
          If Index_des_letzten_bearbeiteten_Linienobjekts > 0 Then
            For Index As Integer = 0 To Index_des_letzten_bearbeiteten_Linienobjekts - 1
              If Not Linienobjekte(Index).istLinienzugEnde AndAlso
              Linienobjekte(Index).BerechnungID = LO_aktuelles_Objekt.BerechnungID AndAlso
              Linienobjekte(Index).LinienartMitNummer = LO_aktuelles_Objekt.LinienartMitNummer Then
                LO_der_Aktuellen_Linieneigenschaft = Linienobjekte(Index)
                For Each PNRKoordinate As Ortho In Linienobjekte(Index).PNRKoordinaten
                  PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Add(New Ortho_mit_Parallelmaß(PNRKoordinate, Linienobjekte(Index).Parallelmaß))
                Next
              Else
                PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Clear()
                LO_der_Aktuellen_Linieneigenschaft = Nothing
              End If
            Next
          End If
          Dim PNRs_der_Angegliederten_LO As New List(Of Ortho_mit_Parallelmaß)
          For Each PNRKoordinate As Ortho In LO_aktuelles_Objekt.PNRKoordinaten
            PNRs_der_Angegliederten_LO.Add(New Ortho_mit_Parallelmaß(PNRKoordinate, LO_aktuelles_Objekt.Parallelmaß))
          Next
          Dim PNRs_der_Nachfolgenden_LO As New List(Of Ortho_mit_Parallelmaß)
          Dim LO_der_Nachfolgenden_Linieneigenschaft As LinienObjekt = Nothing
          ' Collects the following objects while key and BerechnungID match, stopping after one
          ' flagged as chain end; LO_der_Nachfolgenden_Linieneigenschaft is the first of them.
          If LO_aktuelles_Objekt.istLinienzugEnde = False AndAlso Index_des_letzten_bearbeiteten_Linienobjekts < Linienobjekte.Count - 1 Then
            For Index As Integer = Index_des_letzten_bearbeiteten_Linienobjekts + 1 To Linienobjekte.Count - 1
              If Linienobjekte(Index).LinienartMitNummer <> LO_aktuelles_Objekt.LinienartMitNummer OrElse
                Linienobjekte(Index).BerechnungID <> LO_aktuelles_Objekt.BerechnungID Then Exit For
              For Each PNRKoordinate As Ortho In Linienobjekte(Index).PNRKoordinaten
                PNRs_der_Nachfolgenden_LO.Add(New Ortho_mit_Parallelmaß(PNRKoordinate, Linienobjekte(Index).Parallelmaß))
              Next
              If LO_der_Nachfolgenden_Linieneigenschaft Is Nothing Then LO_der_Nachfolgenden_Linieneigenschaft = Linienobjekte(Index)
              If Linienobjekte(Index).istLinienzugEnde = True Then Exit For
            Next
          End If
          ' With fewer than two coordinates no direction exists, so no parallel points are made
          ' and the object is not returned.
          If PNRs_der_Angegliederten_LO.Count >= 2 Then
            For PNR_Index As Integer = 0 To PNRs_der_Angegliederten_LO.Count - 1
              Dim Parallelpunkt As New Ortho
              ' A chain start with no predecessor: the point is offset perpendicular to the
              ' direction from point 0 to point 1.
              If PNR_Index = 0 AndAlso PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count <= 0 Then
                'Erster Punkt durch Rechtwinkelkreuzung erzeugen
                Linienerfassung_Parallelen_rechtwinklig_rechnen(PNRs_der_Angegliederten_LO(0), PNRs_der_Angegliederten_LO(1),
                                                               PNRs_der_Angegliederten_LO(0).Parallelmaß, 0, Parallelpunkt.Y, Parallelpunkt.X)
              ElseIf PNR_Index = PNRs_der_Angegliederten_LO.Count - 1 AndAlso PNRs_der_Nachfolgenden_LO.Count <= 0 Then
                'Letzter Punkt durch Rechtwinkelkreuzung erzeugen
                Linienerfassung_Parallelen_rechtwinklig_rechnen(PNRs_der_Angegliederten_LO(PNR_Index), PNRs_der_Angegliederten_LO(PNR_Index - 1),
                                                                ((PNRs_der_Angegliederten_LO(PNR_Index).Parallelmaß) * -1), 0, Parallelpunkt.Y, Parallelpunkt.X)
              Else
                'Zwischenstücke erzeugen mit Schnittgeraden aus links- und rechtsliegender Parallelen
                Dim bParallelpunkt_erzeugt As Boolean = False
                ' The arc and carried-point branches apply only when the object has a neighbour on
                ' at least one side; otherwise the line-intersection code below runs.
                If PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count > 0 OrElse PNRs_der_Nachfolgenden_LO.Count > 0 Then
                  If LO_aktuelles_Objekt.Objekttyp = eObjektTyp.Bogen Then
                    ' The circle is built from the first three coordinates.
                    Dim P1 As Ortho = PNRs_der_Angegliederten_LO(0)
                    Dim P2 As Ortho = PNRs_der_Angegliederten_LO(1)
                    Dim P3 As Ortho = PNRs_der_Angegliederten_LO(2)
                    Dim Kreis As New Formeln.KreisAus3Punkten
                    Kreis.P1 = P1
                    Kreis.P2 = P2
                    Kreis.P3 = P3
                    Kreis.Rechnen()
                    If PNR_Index = 0 Then
                      If LO_der_Aktuellen_Linieneigenschaft IsNot Nothing AndAlso LO_der_Aktuellen_Linieneigenschaft.Objekttyp = eObjektTyp.Linie Then
                        Dim Parallele As New Formeln.KreisGeradenschnitt
                        Parallele.PA = LO_der_Aktuellen_Linieneigenschaft.Parallelpunkte(0)
                        Parallele.PE = LO_der_Aktuellen_Linieneigenschaft.Parallelpunkte(1)
                        Parallele.PM = Kreis.PM
                        ' The offset circle's radius: the offset is subtracted for arcs not
                        ' turning right and added for right-turning ones. Example: radius 10 with
                        ' offset 0.5 gives 9.5 or 10.5 respectively.
                        Parallele.Radius = Kreis.Radius - If(Kreis.Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -LO_aktuelles_Objekt.Parallelmaß, LO_aktuelles_Objekt.Parallelmaß)
                        Parallele.Rechnen()
                        ' With no intersection (or a radius of 0 or below), the reference point is shifted toward the centre
                        ' by the same signed amount that changed the radius. PNR_Index is always 0
                        ' here, so P1 is the point taken.
                        If Parallele.Status = Formeln.KreisGeradenschnitt.StatusCodes.keine_Schnittpunkte_vorhanden OrElse Parallele.Status = Formeln.KreisGeradenschnitt.StatusCodes.RadiusKleinerNull Then
                          ' The point is moved along the line toward the circle centre, which is
                          ' the same radial offset that the other arc branches use.
                          Dim M As New Ortho(Kreis.PM.Y, Kreis.PM.X, 0)
                          Dim P_vorheriger_Punkt_der_Linie As Ortho
                          If PNR_Index = 0 Then
                            P_vorheriger_Punkt_der_Linie = New Ortho(P1.Y, P1.X, 0)
                          ElseIf PNR_Index = 1 Then
                            P_vorheriger_Punkt_der_Linie = New Ortho(P2.Y, P2.X, 0)
                          Else
                            P_vorheriger_Punkt_der_Linie = New Ortho(P3.Y, P3.X, 0)
                          End If
                          Linienerfassung_Parallelen_rechtwinklig_rechnen(P_vorheriger_Punkt_der_Linie, M, 0,
                              If(Kreis.Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -LO_aktuelles_Objekt.Parallelmaß, LO_aktuelles_Objekt.Parallelmaß),
                              Parallelpunkt.Y, Parallelpunkt.X)
                        Else
                          ' The nearest intersection becomes the arc's first point and also
                          ' replaces the predecessor line's second parallel point, so the line
                          ' ends exactly where the offset arc begins.
                          Dim Z As Ortho = Parallele.ermittle_nächsten_Schnittpunkt()
                          Parallelpunkt.Y = Z.Y
                          Parallelpunkt.X = Z.X
                          'Speichere diesen neuen Punkt als letzten Punkt der vorhergehenden Linie, falls sich dieser Punkt unterscheidet
                          LO_der_Aktuellen_Linieneigenschaft.Parallelpunkte(1) = New Ortho(Z.Y, Z.X, 0)
                        End If
                        'Start des Bogens an Linie
                        bParallelpunkt_erzeugt = True
                      Else
                        ' An arc that does not follow a line starts with a plain radial offset of
                        ' its first point.
                        Dim M As New Ortho(Kreis.PM.Y, Kreis.PM.X, 0)
                        Dim P_vorheriger_Punkt_der_Linie As Ortho
                        If PNR_Index = 0 Then
                          P_vorheriger_Punkt_der_Linie = New Ortho(P1.Y, P1.X, 0)
                        ElseIf PNR_Index = 1 Then
                          P_vorheriger_Punkt_der_Linie = New Ortho(P2.Y, P2.X, 0)
                        Else
                          P_vorheriger_Punkt_der_Linie = New Ortho(P3.Y, P3.X, 0)
                        End If
                        Linienerfassung_Parallelen_rechtwinklig_rechnen(P_vorheriger_Punkt_der_Linie, M, 0,
                            If(Kreis.Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -LO_aktuelles_Objekt.Parallelmaß, LO_aktuelles_Objekt.Parallelmaß),
                            Parallelpunkt.Y, Parallelpunkt.X)
                        ' Two arcs in a row get a new zero-offset line from the predecessor's
                        ' third parallel point to this arc's first. It is added to the results
                        ' ahead of the current arc, and passing False skips the hyphen split of
                        ' Linienart.
                        If LO_der_Aktuellen_Linieneigenschaft IsNot Nothing AndAlso LO_der_Aktuellen_Linieneigenschaft.Objekttyp = eObjektTyp.Bogen Then
                          Dim Parallelpunkt2 As New Ortho
                          Parallelpunkt2.Y = LO_der_Aktuellen_Linieneigenschaft.Parallelpunkte(2).Y
                          Parallelpunkt2.X = LO_der_Aktuellen_Linieneigenschaft.Parallelpunkte(2).X
                          Dim neue_Linie_vor_neuem_Bogen As New LinienObjekt(eObjektTyp.Linie, LO_aktuelles_Objekt.Linienart, LO_aktuelles_Objekt.BerechnungID, 0, 0, False, 0, False, LO_der_Aktuellen_Linieneigenschaft.PNR(2), LO_aktuelles_Objekt.PNR(0))
                          neue_Linie_vor_neuem_Bogen.Parallelpunkte.Add(New Ortho(Parallelpunkt2.Y, Parallelpunkt2.X, 0))
                          neue_Linie_vor_neuem_Bogen.Parallelpunkte.Add(New Ortho(Parallelpunkt.Y, Parallelpunkt.X, 0))
                          Ergebnisobjekte.Add(neue_Linie_vor_neuem_Bogen)
                        End If
                        'Start des Bogens an Nicht-Linie
                        bParallelpunkt_erzeugt = True
                      End If
                    ElseIf PNR_Index = 2 Then
                      ' The follower has not been processed yet, so its raw coordinates are used,
                      ' and a1 passes its own offset to the intersection.
                      If LO_der_Nachfolgenden_Linieneigenschaft IsNot Nothing AndAlso LO_der_Nachfolgenden_Linieneigenschaft.Objekttyp = eObjektTyp.Linie Then
                        Dim Parallele As New Formeln.KreisGeradenschnitt
                        Parallele.PA = LO_der_Nachfolgenden_Linieneigenschaft.PNRKoordinaten(0)
                        Parallele.PE = LO_der_Nachfolgenden_Linieneigenschaft.PNRKoordinaten(1)
                        Parallele.PM = Kreis.PM
                        Parallele.a1 = LO_der_Nachfolgenden_Linieneigenschaft.Parallelmaß
                        Parallele.Radius = Kreis.Radius - If(Kreis.Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -LO_aktuelles_Objekt.Parallelmaß, LO_aktuelles_Objekt.Parallelmaß)
                        Parallele.Rechnen()
                        Dim schnittpunkt As Ortho = Parallele.ermittle_nächsten_Schnittpunkt()
                        Parallelpunkt.Y = schnittpunkt.Y
                        Parallelpunkt.X = schnittpunkt.X
                        'Ende des Bogens an Linie
                        Letzter_Parallelpunkt = schnittpunkt
                        bParallelpunkt_erzeugt = True
                      Else
                        Dim M As New Ortho(Kreis.PM.Y, Kreis.PM.X, 0)
                        Dim P_vorheriger_Punkt_der_Linie As Ortho
                        If PNR_Index = 0 Then
                          P_vorheriger_Punkt_der_Linie = New Ortho(P1.Y, P1.X, 0)
                        ElseIf PNR_Index = 1 Then
                          P_vorheriger_Punkt_der_Linie = New Ortho(P2.Y, P2.X, 0)
                        Else
                          P_vorheriger_Punkt_der_Linie = New Ortho(P3.Y, P3.X, 0)
                        End If
                        Linienerfassung_Parallelen_rechtwinklig_rechnen(P_vorheriger_Punkt_der_Linie, M, 0,
                            If(Kreis.Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -LO_aktuelles_Objekt.Parallelmaß, LO_aktuelles_Objekt.Parallelmaß),
                            Parallelpunkt.Y, Parallelpunkt.X)
                        bParallelpunkt_erzeugt = True
                      End If
                    Else
                      ' The middle point, and any index above 2 (which reuses P3), is offset
                      ' radially toward the centre.
                      Dim M As New Ortho(Kreis.PM.Y, Kreis.PM.X, 0)
                      Dim P_vorheriger_Punkt_der_Linie As Ortho
                      If PNR_Index = 0 Then
                        P_vorheriger_Punkt_der_Linie = New Ortho(P1.Y, P1.X, 0)
                      ElseIf PNR_Index = 1 Then
                        P_vorheriger_Punkt_der_Linie = New Ortho(P2.Y, P2.X, 0)
                      Else
                        P_vorheriger_Punkt_der_Linie = New Ortho(P3.Y, P3.X, 0)
                      End If
                      Linienerfassung_Parallelen_rechtwinklig_rechnen(P_vorheriger_Punkt_der_Linie, M, 0,
                            If(Kreis.Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -LO_aktuelles_Objekt.Parallelmaß, LO_aktuelles_Objekt.Parallelmaß),
                            Parallelpunkt.Y, Parallelpunkt.X)
                      bParallelpunkt_erzeugt = True
                    End If
                  ElseIf Letzter_Parallelpunkt IsNot Nothing Then
                    'Teilzwischenpunkt als letzter Parallelpunkt vom Bogen für folgendes Objekt
                    Parallelpunkt.Y = Letzter_Parallelpunkt.Y
                    Parallelpunkt.X = Letzter_Parallelpunkt.X
                    ' Cleared after use, so only the first point evaluated after the arc takes the
                    ' carried value.
                    Letzter_Parallelpunkt = Nothing
                    bParallelpunkt_erzeugt = True
                  End If
                End If
                ' The general case: the parallel point is where the offset lines of the segments
                ' before and after the vertex intersect.
                If Not bParallelpunkt_erzeugt Then
                  'Schnittpunkt aus Parallelen berechnen
                  ' Parallelen erzeugen
                  Dim Para_1_PA As Ortho_mit_Parallelmaß = Nothing
                  Dim Para_1_PE As Ortho_mit_Parallelmaß = Nothing
                  Dim Para_2_PA As Ortho_mit_Parallelmaß = Nothing
                  Dim Para_2_PE As Ortho_mit_Parallelmaß = Nothing
                  ' A line joining a preceding line: its first point is the intersection of the
                  ' last two preceding points with its own first two.
                  If LO_aktuelles_Objekt.Objekttyp = eObjektTyp.Linie AndAlso PNR_Index = 0 AndAlso
                  LO_der_Aktuellen_Linieneigenschaft IsNot Nothing AndAlso LO_der_Aktuellen_Linieneigenschaft.Objekttyp = eObjektTyp.Linie Then
                    Para_1_PA = PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft(PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count - 2)
                    Para_1_PE = PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft(PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count - 1)
                    Para_2_PA = PNRs_der_Angegliederten_LO(0)
                    Para_2_PE = PNRs_der_Angegliederten_LO(1)
                  ElseIf LO_aktuelles_Objekt.Objekttyp = eObjektTyp.Linie AndAlso PNR_Index = 1 AndAlso
                  LO_der_Nachfolgenden_Linieneigenschaft IsNot Nothing AndAlso LO_der_Nachfolgenden_Linieneigenschaft.Objekttyp = eObjektTyp.Linie Then
                    Para_1_PA = PNRs_der_Angegliederten_LO(0)
                    Para_1_PE = PNRs_der_Angegliederten_LO(1)
                    Para_2_PA = PNRs_der_Nachfolgenden_LO(0)
                    Para_2_PE = PNRs_der_Nachfolgenden_LO(1)
                  Else
                    ' Uses the neighbouring vertices. If the adjacent chain's nearest point
                    ' coincides with this vertex, the one beyond it is taken, so the segment is
                    ' not zero-length. Exit For ends this object's point loop, leaving its
                    ' Parallelpunkte only partly filled.
                    If PNR_Index - 1 < 0 Then
                      If PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count = 0 Then Exit For
                      If PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Last.X = PNRs_der_Angegliederten_LO(PNR_Index).X AndAlso
                        PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Last.Y = PNRs_der_Angegliederten_LO(PNR_Index).Y Then
                        'nur machen wenn kein bogenAn3 Bogen vorhergehend
                        If PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count < 2 Then Exit For
                        Para_1_PA = PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft(PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Count - 2)
                      Else
                        Para_1_PA = PNRs_der_Nachfolgende_inkl_aktuelle_Linieneigenschaft.Last
                      End If
                    Else
                      Para_1_PA = PNRs_der_Angegliederten_LO(PNR_Index - 1)
                    End If
                    Para_1_PE = PNRs_der_Angegliederten_LO(PNR_Index)
                    If PNR_Index + 1 >= PNRs_der_Angegliederten_LO.Count Then
                      If PNRs_der_Nachfolgenden_LO.Count = 0 Then Exit For
                      If PNRs_der_Nachfolgenden_LO.First.X = PNRs_der_Angegliederten_LO(PNR_Index).X AndAlso
                        PNRs_der_Nachfolgenden_LO.First.Y = PNRs_der_Angegliederten_LO(PNR_Index).Y Then
                        'nur machen wenn kein bogenAn3 Bogen vorhergehend
                        If PNRs_der_Nachfolgenden_LO.Count < 2 Then Exit For
                        Para_2_PE = PNRs_der_Nachfolgenden_LO(1)
                      Else
                        Para_2_PE = PNRs_der_Nachfolgenden_LO(0)
                      End If
                    Else
                      Para_2_PE = PNRs_der_Angegliederten_LO(PNR_Index + 1)
                    End If
                  End If
                  ' When unset, the second line starts at the shared vertex, so both offset lines
                  ' pass through the same corner.
                  If Para_2_PA Is Nothing Then Para_2_PA = Para_1_PE
                  Dim Schnitt As New Formeln.Geradenschnitt
                  Schnitt.PA1 = Para_1_PA
                  Schnitt.PE1 = Para_1_PE
                  Schnitt.PA2 = Para_2_PA
                  Schnitt.PE2 = Para_2_PE
                  ' Each line uses the offset stored with its own start point, so neighbours with
                  ' different offsets still meet at one corner.
                  Schnitt.a1 = Para_1_PA.Parallelmaß
                  Schnitt.a2 = Para_2_PA.Parallelmaß
                  Schnitt.Init()
                  ' If the intersection cannot be set up, a perpendicular offset at Para_1_PE
                  ' toward Para_2_PE is used instead.
                  If Schnitt.InitStatus = Formeln.Geradenschnitt.InitCodes.ok Then
                    Schnitt.Rechnen()
                    Parallelpunkt.Y = Schnitt.Werte.Y
                    Parallelpunkt.X = Schnitt.Werte.X
                  Else
                    'Wenn eine Gerade nicht erzeugt werden kann, dann durch Rechtwinkelkreuzung den Punkt ermitteln
                    Linienerfassung_Parallelen_rechtwinklig_rechnen(Para_1_PE, Para_2_PE, Para_1_PE.Parallelmaß, 0, Parallelpunkt.Y, Parallelpunkt.X)
                  End If
                End If
              End If
              ' NaN results are dropped, so Parallelpunkte can hold fewer entries than
              ' PNRKoordinaten.
              If Not Double.IsNaN(Parallelpunkt.X) AndAlso Not Double.IsNaN(Parallelpunkt.Y) Then LO_aktuelles_Objekt.Parallelpunkte.Add(Parallelpunkt)
            Next
            ' Minimum point-number counts before an object is returned: 2 for lines, 3 for arcs, 4
            ' for splines and Tangentenschnitt; other types are not checked. Skipped objects keep
            ' the Parallelpunkte already added.
            Select Case LO_aktuelles_Objekt.Objekttyp
              Case eObjektTyp.Linie : If LO_aktuelles_Objekt.PNR.Count < 2 Then Continue For
              Case eObjektTyp.Bogen : If LO_aktuelles_Objekt.PNR.Count < 3 Then Continue For
              Case eObjektTyp.Spline, eObjektTyp.Tangentenschnitt : If LO_aktuelles_Objekt.PNR.Count < 4 Then Continue For
            End Select
            Ergebnisobjekte.Add(LO_aktuelles_Objekt)
          End If
        Catch ex As Exception
          ' Failures are logged only when no debugger is attached, and are swallowed either way;
          ' the loop then continues with the next object.
          If Not Diagnostics.Debugger.IsAttached Then
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung einer Parallele (Linienerfassung)", False)
          End If
        End Try
      Next
      Return Ergebnisobjekte
    End Function


    ''' <summary>
    ''' Places one point relative to the baseline PA to PE and returns it through Y and X. Callers
    ''' either pass the offset as Y with X set to 0, for a perpendicular offset at PA, or 0 with the
    ''' offset as X, for a shift from PA toward PE.
    ''' </summary>
    Private Shared Sub Linienerfassung_Parallelen_rechtwinklig_rechnen(ByVal PA As Ortho,
                                                                       ByVal PE As Ortho,
                                                                       ByVal ParallelmaßY As Double,
                                                                       ByVal ParallelmaßX As Double,
                                                                       ByRef Y As Double,
                                                                       ByRef X As Double)
      Dim Rechtwinklige As New Formeln.Kleinpunktberechnung
      Rechtwinklige.PA = PA
      Rechtwinklige.PE = PE
      Rechtwinklige.Init()
      Rechtwinklige.Y = ParallelmaßY
      Rechtwinklige.X = ParallelmaßX
      Rechtwinklige.Rechnen()
      Y = Rechtwinklige.m_Werte.Y
      X = Rechtwinklige.m_Werte.X
    End Sub

    ''' <summary>
    ''' Wenn der parallelmaß größer als der Radius ist, dann kann sonst keine Parallele erzeugt werden
    ''' </summary>
    ''' <param name="Linienobjekte"></param>
    Private Shared Sub Linienerfassung_Parallelen_prüfe_Bogenradien(ByRef Linienobjekte As List(Of LinienObjekt))
      ' Runs backwards so that RemoveAt does not shift the entries still to be visited; the
      ' caller's list shrinks in place.
      For Index As Integer = Linienobjekte.Count - 1 To 0 Step -1
        If Linienobjekte(Index).Objekttyp <> eObjektTyp.Bogen OrElse Linienobjekte(Index).Parallelmaß = 0 Then
          Continue For
        End If
        ' Arcs are expected to carry at least three coordinates here.
        Dim P1 As Ortho = Linienobjekte(Index).PNRKoordinaten(0)
        Dim P2 As Ortho = Linienobjekte(Index).PNRKoordinaten(1)
        Dim P3 As Ortho = Linienobjekte(Index).PNRKoordinaten(2)

        Dim [Pseudobogen] As New Formeln.KreisAus3Punkten
        [Pseudobogen].P1 = P1
        [Pseudobogen].P2 = P2
        [Pseudobogen].P3 = P3
        [Pseudobogen].Rechnen()

        ' Only an offset that shrinks the arc by more than its radius removes it. Example: for an
        ' arc not turning right, radius 0.4 is removed for offset 0.5 and kept for offset -0.5.
        If [Pseudobogen].Radius < If([Pseudobogen].Bogenrichtung = Formeln.KreisAus3Punkten.DrehwinkelEnum.Rechts, -Linienobjekte(Index).Parallelmaß, Linienobjekte(Index).Parallelmaß) Then
          Linienobjekte.RemoveAt(Index)
        End If
      Next
    End Sub
  End Class

  ''' <summary>
  ''' Pairs a coordinate with the offset of the object it came from, so mixed chains can still
  ''' intersect correctly.
  ''' </summary>
  Private Class Ortho_mit_Parallelmaß
    Inherits Ortho

    Public Parallelmaß As Double = 0

    Public Sub New(ByVal Y As Double, ByVal X As Double, ByVal Z As Double, ByVal Parallelmaß As Double)
      MyBase.Y = Y
      MyBase.X = X
      MyBase.Z = Z

      Me.Parallelmaß = Parallelmaß
    End Sub
    Public Sub New(ByVal O As Ortho, ByVal Parallelmaß As Double)
      Y = O.Y
      X = O.X
      Z = O.Z

      Me.Parallelmaß = Parallelmaß
    End Sub
  End Class

  ''' <summary>
  ''' Rechteck, Kreis and Baum get no special branch in the evaluation and no minimum point-number
  ''' check.
  ''' </summary>
  Public Enum eObjektTyp
    Linie
    Bogen
    Spline
    Tangentenschnitt
    Rechteck
    Kreis
    Baum
  End Enum
End Class
