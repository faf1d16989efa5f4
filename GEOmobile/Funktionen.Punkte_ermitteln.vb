' Shared helpers on Funktionen that choose a point's standard Lagen and Höhen by status, find
' points by number or ID, let the user pick a point by a partial number, and format or parse point
' numbers and measurement-stack file names. Punkt_Standard_Lage_und_Höhe_ermitteln is the core
' lookup: it turns a point plus LST/HST choices and the fallbacks in Parameter into lists of Lagen
' and Höhen. The ALT/NEU variants and Ermittle_Ähnliche_PNR are built on those lists. The lookups
' read the shared Parameter settings, Globale_Objekte.Punkte and the shared dialog
' myfrmAuswahlhilfe. Ermittle_Ähnliche_PNR also keeps the helper-point settings in
' _Hilfspunkte_berücksichtigen and _Hilfspunkte_GST, which are read once from the INI file and
' then reused on later calls.
Imports NorbeTia.Formeln
Imports NorbeTia.Basis

Partial Public NotInheritable Class Funktionen

    ''' <summary>Ermittelt im Übergebenen Ausgangspunkt anhand der Paramtereinstellungen die zu verwendenden Lagen zum LST und Höhen zum HST.</summary>
    ''' <param name="Ausgangspunkt">Zu prüfende Punktklasse, aus dem die Lagen und/oder Höhen die Standalagen bzw. Standardhöhen ermittelt werden sollen</param>
    ''' <param name="Standard_Lagen">Liste aller gefundenen Lagen zum gesuchten LST</param>
    ''' <param name="Standard_Höhen">Liste aller gefundenen Höhen zum gesuchten HST. Falls keine gefunden, die Höhen zum HST der ersten Höhe des Punkts.</param>
    ''' <param name="zu_suchender_LST">Falls hier kein LST-Status übergeben wird, wird der LST aus dem Parameter verwendet</param>
    ''' <param name="zu_suchender_HST">Falls hier kein HST-Status übergeben wird, wird der HST aus dem Parameter verwendet</param>
    ''' <param name="ggf_alternativ_LST_suchen">Falls zum LST nichts gefunden wird, werden die optionalen LSTs aus dem Parameter der Reihe nach gesucht.</param>
    Public Shared Sub Punkt_Standard_Lage_und_Höhe_ermitteln(ByVal Ausgangspunkt As Punkt, ByRef Standard_Lagen As List(Of Lage), ByRef Standard_Höhen As List(Of Höhe), Optional ByVal zu_suchender_LST As String = "", Optional ByVal zu_suchender_HST As String = "", Optional ByVal ggf_alternativ_LST_suchen As Boolean = True, Optional ByVal LST_suchen As Boolean = True, Optional ByVal HST_suchen As Boolean = True)
        ' A single-line If makes every colon-separated statement conditional, so a Nothing point
        ' sets both outputs to Nothing and the Sub ends before any status lookup.
        If Ausgangspunkt Is Nothing Then Standard_Lagen = Nothing : Standard_Höhen = Nothing : Exit Sub
        ' When LST_suchen is False, Standard_Lagen is never assigned, so the ByRef variable keeps
        ' the caller's value. The same holds for Standard_Höhen when HST_suchen is False.
        If LST_suchen Then
            ' An empty zu_suchender_LST selects the project-wide Parameter.LST. Any other text is
            ' looked up as given.
            If zu_suchender_LST = String.Empty Then
                Standard_Lagen = Ausgangspunkt.Lagen_zu_LST(Parameter.LST)
            Else
                Standard_Lagen = Ausgangspunkt.Lagen_zu_LST(zu_suchender_LST)
            End If
            ' Lagen_zu_LST signals "no Lage with this status" by returning Nothing. Only then are
            ' the optional LSTs tried, in list order, and the first non-Nothing result wins.
            ' Example: Parameter.LST "100" and optional LSTs "200", "300", on a point that only
            ' has Lagen in "300": "200" gives Nothing, "300" gives the list. If every optional LST
            ' misses, Standard_Lagen stays Nothing.
            If Standard_Lagen Is Nothing Then
                If ggf_alternativ_LST_suchen Then
                    With Parameter.optionale_LSTs_als_Liste
                        For i = 0 To .Count - 1
                            Standard_Lagen = Ausgangspunkt.Lagen_zu_LST(.Item(i))
                            If Not Standard_Lagen Is Nothing Then Exit For
                        Next
                    End With
                End If
            End If
        End If
        If HST_suchen Then
            If zu_suchender_HST = String.Empty Then
                Standard_Höhen = Ausgangspunkt.Höhen_zu_HST(Parameter.HST)
            Else
                Standard_Höhen = Ausgangspunkt.Höhen_zu_HST(zu_suchender_HST)
            End If
            ' The height fallback has no optional list. It reuses the status of the point's first
            ' Höhe, so every Höhe sharing that status is returned. A point without any Höhe leaves
            ' Standard_Höhen as Nothing.
            If Standard_Höhen Is Nothing Then
                If Ausgangspunkt.Höhen.Count > 0 Then Standard_Höhen = Ausgangspunkt.Höhen_zu_HST(Ausgangspunkt.Höhen(0).Höhenstatus)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the core lookup, then keeps the first Lage and the first Höhe that are marked as old.
    ''' The outputs are assigned only on a hit, so callers see their own prior values when nothing
    ''' old exists and should pass initialised variables.
    ''' </summary>
    Public Shared Sub Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(ByVal Ausgangspunkt As Punkt, ByRef Standard_Lage As Lage, ByRef Standard_Höhe As Höhe, Optional ByVal zu_suchender_LST As String = "", Optional ByVal zu_suchender_HST As String = "", Optional ByVal ggf_alternativ_LST_suchen As Boolean = True, Optional ByVal LST_suchen As Boolean = True, Optional ByVal HST_suchen As Boolean = True)
        Dim Standard_Lagen As List(Of Lage) = Nothing
        Dim Standard_Höhen As List(Of Höhe) = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln(Ausgangspunkt, Standard_Lagen, Standard_Höhen, zu_suchender_LST, zu_suchender_HST, ggf_alternativ_LST_suchen, LST_suchen, HST_suchen)
        If Not Standard_Lagen Is Nothing Then
            For i = 0 To Standard_Lagen.Count - 1
                If Standard_Lagen(i).ist_Alt_Lage Then Standard_Lage = Standard_Lagen(i) : Exit For
            Next
        End If
        If Not Standard_Höhen Is Nothing Then
            For i = 0 To Standard_Höhen.Count - 1
                ' Exit Sub here acts like Exit For, because the height loop is the last step of
                ' the method.
                If Standard_Höhen(i).ist_Alt_Höhe Then Standard_Höhe = Standard_Höhen(i) : Exit Sub
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the ALT variant: keeps the first Lage and the first Höhe not marked as old.
    ''' Outputs stay untouched when the lists hold only old entries or are Nothing.
    ''' </summary>
    Public Shared Sub Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(ByVal Ausgangspunkt As Punkt, ByRef Standard_Lage As Lage, ByRef Standard_Höhe As Höhe, Optional ByVal zu_suchender_LST As String = "", Optional ByVal zu_suchender_HST As String = "", Optional ByVal ggf_alternativ_LST_suchen As Boolean = True, Optional ByVal LST_suchen As Boolean = True, Optional ByVal HST_suchen As Boolean = True)
        Dim Standard_Lagen As List(Of Lage) = Nothing
        Dim Standard_Höhen As List(Of Höhe) = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln(Ausgangspunkt, Standard_Lagen, Standard_Höhen, zu_suchender_LST, zu_suchender_HST, ggf_alternativ_LST_suchen, LST_suchen, HST_suchen)
        If Not Standard_Lagen Is Nothing Then
            For i = 0 To Standard_Lagen.Count - 1
                If Not Standard_Lagen(i).ist_Alt_Lage Then Standard_Lage = Standard_Lagen(i) : Exit For
            Next
        End If
        If Not Standard_Höhen Is Nothing Then
            For i = 0 To Standard_Höhen.Count - 1
                If Not Standard_Höhen(i).ist_Alt_Höhe Then Standard_Höhe = Standard_Höhen(i) : Exit Sub
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prefers the first new entry. When none exists, it falls back to the last old one seen.
    ''' </summary>
    Public Shared Sub Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(ByVal Ausgangspunkt As Punkt, ByRef Standard_Lage As Lage, ByRef Standard_Höhe As Höhe, Optional ByVal zu_suchender_LST As String = "", Optional ByVal zu_suchender_HST As String = "", Optional ByVal ggf_alternativ_LST_suchen As Boolean = True, Optional ByVal LST_suchen As Boolean = True, Optional ByVal HST_suchen As Boolean = True)
        Dim Standard_Lagen As List(Of Lage) = Nothing
        Dim Standard_Höhen As List(Of Höhe) = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln(Ausgangspunkt, Standard_Lagen, Standard_Höhen, zu_suchender_LST, zu_suchender_HST, ggf_alternativ_LST_suchen, LST_suchen, HST_suchen)
        If Not Standard_Lagen Is Nothing Then
            For i = 0 To Standard_Lagen.Count - 1
                ' Old entries overwrite the output and the loop continues; the first new entry
                ' overwrites it and stops. Example: order [A1, A2] gives A2, and [A1, N1, A2]
                ' gives N1.
                If Standard_Lagen(i).ist_Alt_Lage Then
                    Standard_Lage = Standard_Lagen(i)
                Else
                    Standard_Lage = Standard_Lagen(i) : Exit For
                End If
            Next
        End If
        If Not Standard_Höhen Is Nothing Then
            For i = 0 To Standard_Höhen.Count - 1
                If Standard_Höhen(i).ist_Alt_Höhe Then
                    Standard_Höhe = Standard_Höhen(i)
                Else
                    Standard_Höhe = Standard_Höhen(i) : Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the old and new outputs in one pass. There is no Exit, so with several entries of the
    ''' same kind the last one in list order wins. Example: [A1, N1, A2] gives ALT = A2 and NEU =
    ''' N1. A kind with no entry leaves its output untouched.
    ''' </summary>
    Public Shared Sub Punkt_Standard_Lage_und_Höhe_ermitteln_ALT_und_NEU(ByVal Ausgangspunkt As Punkt, ByRef Standard_Lage_ALT As Lage, ByRef Standard_Höhe_ALT As Höhe, ByRef Standard_Lage_NEU As Lage, ByRef Standard_Höhe_NEU As Höhe, Optional ByVal zu_suchender_LST As String = "", Optional ByVal zu_suchender_HST As String = "", Optional ByVal ggf_alternativ_LST_suchen As Boolean = True, Optional ByVal LST_suchen As Boolean = True, Optional ByVal HST_suchen As Boolean = True)
        Dim Standard_Lagen As List(Of Lage) = Nothing
        Dim Standard_Höhen As List(Of Höhe) = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln(Ausgangspunkt, Standard_Lagen, Standard_Höhen, zu_suchender_LST, zu_suchender_HST, ggf_alternativ_LST_suchen, LST_suchen, HST_suchen)
        If Not Standard_Lagen Is Nothing Then
            For i = 0 To Standard_Lagen.Count - 1
                If Standard_Lagen(i).ist_Alt_Lage Then
                    Standard_Lage_ALT = Standard_Lagen(i)
                Else
                    Standard_Lage_NEU = Standard_Lagen(i)
                End If
            Next
        End If
        If Not Standard_Höhen Is Nothing Then
            For i = 0 To Standard_Höhen.Count - 1
                If Standard_Höhen(i).ist_Alt_Höhe Then
                    Standard_Höhe_ALT = Standard_Höhen(i)
                Else
                    Standard_Höhe_NEU = Standard_Höhen(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds a point in the global list by numeric point number and optionally reports its index
    ''' through PunktIndex. PunktIndex is written only on a hit, so a miss leaves the caller's
    ''' value, which defaults to -1.
    ''' </summary>
    Public Shared Function Ermittle_Punkt_zu_PNR(ByVal PNR As String, Optional ByRef PunktIndex As Integer = -1) As Punkt
        If PNR Is Nothing Then Return Nothing
        PNR = PNR.Trim
        ' After trimming, "", "0" and "." are treated as "no point number" and never reach the
        ' conversion.
        If PNR = "" OrElse PNR = "0" OrElse PNR = "." Then Return Nothing
        Dim minPktIndex As Integer = 0
        Dim maxPktIndex As Integer = Globale_Objekte.Punkte.Count - 1
        Dim DeltaX As Integer = 1
        Dim PNRDec As Decimal
        Try
            ' The dot is replaced by a comma before Convert.ToDecimal. Any text the conversion
            ' rejects makes the function return Nothing instead of throwing.
            PNRDec = Convert.ToDecimal(PNR.Replace(".", ","))
        Catch ex As Exception
            Return Nothing
        End Try

        ' For more than 100 points, a number above the middle point's Punktnummer_Decimal is
        ' searched from the end backwards. Example: 200 points, middle index CInt(200 / 2) = 100;
        ' if the searched number is larger than point 100's number, the scan runs 199, 198, … 0.
        ' Both directions cover every index, so only the match reported for duplicate numbers
        ' depends on the direction.
        If Punkte.Count > 100 Then
            If PNRDec > Punkte.Item(CInt(Punkte.Count / 2)).Punktnummer_Decimal Then
                minPktIndex = maxPktIndex
                maxPktIndex = 0
                DeltaX = -1
            End If
        End If

        ' Compares decimals, not text, so "12.50" and "12.5" find the same point.
        For i = minPktIndex To maxPktIndex Step DeltaX
            If Punkte.Item(i).Punktnummer_Decimal = PNRDec Then
                PunktIndex = i
                Return Punkte.Item(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Linear scan of Globale_Objekte.Punkte that returns the first point with an equal ID, or
    ''' Nothing if no point has it.
    ''' </summary>
    Public Shared Function Ermittle_Punkt_zu_PunktID(ByVal ID As Integer) As Punkt
        For i = 0 To Globale_Objekte.Punkte.Count - 1
            If Globale_Objekte.Punkte.Item(i).ID = ID Then
                Return Globale_Objekte.Punkte.Item(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>Ermittelt aus der übergebenen Lagenliste den höchsten ALKIS-Genauigkeitsstatus. Lagen ohne numerische Genauigkeitsstufe werden ignoriert.</summary>
    ''' <returns>GST als Integer. Falls keine Genauigkeitsstufe gefunden wurde, wird 0 zurückgegeben.</returns>
    Public Shared Function Ermittle_Default_GST(ByVal LagenListe As List(Of Lage)) As Integer
        Dim GST As Int64 = 0 'Wichtig: DOS-DB-GST ist Int64, kein Integer!
        With LagenListe
            Dim ALK_GST_Wert As Int64
            ' Empty and non-numeric Genauigkeitsstufen are skipped. The start value 0 means
            ' negative values can never win, so the result is at least 0. Example: "1100", "",
            ' "abc", "2000" gives 2000.
            For i = 0 To .Count - 1
                With .Item(i)
                    If .ALKIS_Genauigkeitsstufe <> String.Empty Then
                        If IsNumeric(.ALKIS_Genauigkeitsstufe) Then
                            ALK_GST_Wert = Convert.ToInt64(.ALKIS_Genauigkeitsstufe)
                            If ALK_GST_Wert > GST Then GST = ALK_GST_Wert
                        End If
                    End If
                End With
            Next
        End With
        ' CInt throws an OverflowException if the largest value found lies outside the Integer
        ' range.
        Return CInt(GST)
    End Function

    ''' <summary>Ermittelt die höchste ALKIS-Genauigkeit aus allen übergebenen Punkten anhand ihrer Lagen. Lagen ohne Genauigkeit werden ignoriert. Bei keinem Treffer wird 0 zurückgegeben.</summary>
    Public Shared Function Ermittle_Default_GST(ByVal Punkte As List(Of Punkt)) As Integer
        ' Collects the Lagen of all points into one list and hands it to the list overload. An
        ' empty point list returns 0 directly; the list overload would give the same result.
        If Punkte.Count > 0 Then
            Dim LagenListe As New List(Of Lage)
            With Punkte
                For i = 0 To .Count - 1
                    LagenListe.AddRange(.Item(i).Lagen)
                Next
            End With
            Return Ermittle_Default_GST(LagenListe)
        Else
            Return 0
        End If
    End Function

    ''' <summary>Ermittelt alle Punkte, deren Punktnummer dem Suchwert entspricht oder auf den Suchwert endet. Enthält der Suchwert keinen Punkt, wird auch der Teil der Punktnummer vor dem Punkt verglichen. Bei mehreren Treffern wird die Auswahlliste angeboten.</summary>
    ''' <param name="Suchwert">Die zu suchende Punktnummer in beliebiger Form (z.B."123.4000", "1234.0")</param>
    ''' <param name="Punktliste">Zu durchschauende Punkte. Falls nicht definiert, wird die Globale Liste genommen.</param>
    ''' <param name="auf_aktuelle_Projekt_LSTs_prüfen">Falls auf True, werden Punkte ohne Lage zum LST nicht als Treffer gewertet.</param>
    ''' <param name="Liste_erzwingen">Falls auf True, wird immer die Auswahlliste angeboten, falls mehr als 1 Punkt gefunden wurde. Ansonsten wird der Suchwert selbst zurückgegeben.</param>
    ''' <param name="Null_bei_Abbruch">Bei Abbruch der Auswahlliste wird die Null als Punktname zurückgegeben.</param>
    ''' <param name="prüfe_auf_bestimmten_LST">Falls definiert, wird der hier übergebene LST aufs Vorhandensein geprüft.</param>
    ''' <param name="übereinstimmende_PNR_auch_ohne_passenden_LST_listen">Wenn <paramref name="auf_aktuelle_Projekt_LSTs_prüfen"/> T ist oder ein LST eingetragen wurde, ist hier der Wert relevant. Falls F, so wird kein Punkt als Treffer gewertet, der denn einzutragenden LST nicht besitzt. Falls T werden "Treffer mit PNR-Übereinstimmung" unabhängig vom LST als Treffer gewertet.</param>
    ''' <param name="Altpunkt_ausgewählt">Wird hier eine Variable übergeben, ist das Ergebnis in dieser Variable markiert, ob ein Altpunkt bei der Auswahl ausgewählt wurde oder ein Neupunkt.</param>
    ''' <returns>Die gewählte Punktnummer. Bei Abbruch und Null_bei_Abbruch "0", ohne Treffer der Suchwert selbst.</returns>
    Public Shared Function Ermittle_Ähnliche_PNR(ByVal Suchwert As String, Optional ByVal Punktliste As List(Of Punkt) = Nothing, Optional ByVal auf_aktuelle_Projekt_LSTs_prüfen As Boolean = True, Optional ByVal Liste_erzwingen As Boolean = False, Optional ByVal Null_bei_Abbruch As Boolean = True, Optional ByVal prüfe_auf_bestimmten_LST As String = "", Optional ByVal übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False, Optional ByRef Altpunkt_ausgewählt As Boolean = False) As String
        ' These seven lists stay parallel with passenderPunktGefunden_Liste. Every listed point
        ' adds one row per found Lage to each of them, or one placeholder row when no Lage was
        ' found, so one index addresses the same row everywhere. Adding to one list without the
        ' others shifts every later row. The unverändert_komplett list only collects shortened
        ' rows and is not parallel.
        Dim Punkt_Listeneinträge_mit_A_oder_N_Prefix As New List(Of String)
        Dim Punkt_Listeneinträge_mit_A_oder_N_Prefix_unverändert_komplett As New List(Of String)
        Dim Y_Datensätze_ABSTAPELN As New List(Of String)
        Dim X_Datensätze_ABSTAPELN As New List(Of String)
        Dim LST_Datensätze_ABSTAPELN As New List(Of String)
        Dim Punktdaten_Listeneinträge_parallel As New List(Of Punkt)

        Dim GefundeneLagestatus As New List(Of Lage)
        Dim GefundeneHöhenstatus As New List(Of Höhe)

        ' Both lists are reused as ByRef outputs for every scanned point. With the default
        ' LST_suchen and HST_suchen of True, the core lookup reassigns both on each call, so no
        ' values carry over from the previous point.
        Dim gefilterteLagen As List(Of Lage) = Nothing
        Dim Standard_Höhe As List(Of Höhe) = Nothing

        ' Stays equal to Suchwert when no row is counted as a match, which makes the input the
        ' return value.
        Dim Angezeigte_Bezeichnung As String = Suchwert
        Dim Suchwert_enthält_Punkt_als_Trennzeichen As Boolean = Suchwert.Contains(".")

        If Punktliste Is Nothing Then Punktliste = Punkte

        ' The helper-point settings are read from the INI file only while _Hilfspunkte_GST is
        ' still Nothing, so later calls reuse the cached values. An empty GST setting switches
        ' helper-point handling on, so no point is skipped for being a helper point.
        If _Hilfspunkte_GST Is Nothing Then
            _Hilfspunkte_berücksichtigen = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Linien_Hilfspunkte_suchen) = "1"
            _Hilfspunkte_GST = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Linien_Hilfspunkte_GST)
            If _Hilfspunkte_GST = String.Empty Then _Hilfspunkte_berücksichtigen = True
        End If
        ' This overrides the caller's Liste_erzwingen. The early single-hit return below is
        ' therefore skipped, and exact matches are collected into the selection list like every
        ' other point.
        Liste_erzwingen = True 'Momentan wieder erzwungen...

        ' Rows are appended in scan order, so the selection list shows points in the order
        ' Punktliste has after Punktliste_sortieren.
        Punktliste_sortieren(Punktliste, False)

        Altpunkt_ausgewählt = False

        Dim passenderPunktGefunden_Liste As New List(Of Boolean)

        If Punktliste.Count > 0 Then
            ' Only large lists switch to the wait cursor. DoEvents lets the form repaint before
            ' the long scan. Cursor_Default restores the cursor after the loop and before the
            ' early return.
            If Punktliste.Count > 2000 Then
                Cursor_Waitcursor()
                Application.DoEvents()
            End If

            Dim passenderPunktGefunden As Boolean
            For i = 0 To Punktliste.Count - 1
                ' A point is skipped only when helper points are not considered, it has exactly
                ' one Lage, and that Lage's ALKIS_Genauigkeitsstufe equals the helper-point GST.
                If _Hilfspunkte_berücksichtigen OrElse Not Punktliste(i).Lagen.Count = 1 OrElse Not Punktliste(i).Lagen(0).ALKIS_Genauigkeitsstufe = _Hilfspunkte_GST Then
                    ' Exact text match of the point number. Suffix matches are handled in the Else
                    ' branch below.
                    If Punktliste(i).Punktnummer = Suchwert Then
                        passenderPunktGefunden = True

                        ' With a specific LST, alternative LSTs are switched off, so a point
                        ' counts only if it has a Lage in exactly that LST. Without one, the
                        ' project LST and its optional fallbacks apply.
                        If prüfe_auf_bestimmten_LST <> "" Then
                            Punkt_Standard_Lage_und_Höhe_ermitteln(Punktliste(i), gefilterteLagen, Standard_Höhe, prüfe_auf_bestimmten_LST, "", False)
                        Else
                            Punkt_Standard_Lage_und_Höhe_ermitteln(Punktliste(i), gefilterteLagen, Standard_Höhe)
                        End If
                        ' When LST checking applies, a point without a fitting Lage loses its
                        ' match flag. Its placeholder row is still added, so it can appear in the
                        ' "alle Punkte" view. übereinstimmende_PNR_auch_ohne_passenden_LST_listen
                        ' keeps such points flagged as matches.
                        If auf_aktuelle_Projekt_LSTs_prüfen OrElse prüfe_auf_bestimmten_LST <> "" Then
                            If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen AndAlso gefilterteLagen Is Nothing Then passenderPunktGefunden = False
                        End If

                        ' A point with several Lagen in the searched status needs a choice between
                        ' them, so the selection list is forced.
                        If Not gefilterteLagen Is Nothing AndAlso gefilterteLagen.Count > 1 Then Liste_erzwingen = True

                        ' For a Suchwert without a dot, any point whose number before the dot ends
                        ' with Suchwert forces the list. Example: Suchwert "12" and point "4512.1"
                        ' compare "4512", which ends with "12".
                        If Not Liste_erzwingen AndAlso Not Suchwert_enthält_Punkt_als_Trennzeichen Then
                            For a = 0 To Punktliste.Count - 1
                                If Punktliste(a).Punktnummer.Contains(".") AndAlso Punktliste(a).Punktnummer.Substring(0, Punktliste(a).Punktnummer.IndexOf(".")).EndsWith(Suchwert) Then Liste_erzwingen = True : Exit For
                            Next
                        End If

                        If Not Liste_erzwingen Then 'Der Single Item wird nur zurückgegeben, wenn direkt Suchwert = Resultat. Die Pr. ob das auch zurückzugebende Lagestaaus hat, wird hier nicht geprüft.
                            If Not gefilterteLagen Is Nothing AndAlso gefilterteLagen.Count > 0 Then Altpunkt_ausgewählt = gefilterteLagen(0).ist_Alt_Lage
                            Cursor_Default()
                            Return Suchwert
                        Else

                            Dim gefilterteLagenstatus As New List(Of String)

                            ' A point without a fitting Lage still gets exactly one row, so the
                            ' parallel lists stay aligned. That row has "-" coordinates, the
                            ' project LST, no Lage or Höhe, and an empty prefix, so it shows the
                            ' bare point number.
                            If gefilterteLagen Is Nothing Then
                                Y_Datensätze_ABSTAPELN.Add("-")
                                X_Datensätze_ABSTAPELN.Add("-")
                                LST_Datensätze_ABSTAPELN.Add(Parameter.LST)
                                GefundeneLagestatus.Add(Nothing)
                                GefundeneHöhenstatus.Add(Nothing)
                                gefilterteLagenstatus.Add("")
                            Else
                                For l = 0 To gefilterteLagen.Count - 1
                                    With gefilterteLagen.Item(l)
                                        Y_Datensätze_ABSTAPELN.Add(.Y.ToString("0.000"))
                                        X_Datensätze_ABSTAPELN.Add(.X.ToString("0.000"))
                                        LST_Datensätze_ABSTAPELN.Add(.Lagestatus)
                                        GefundeneLagestatus.Add(gefilterteLagen.Item(l))
                                        ' Each Lage row gets the first Höhe whose old/new flag
                                        ' equals the Lage's, or otherwise the first Höhe. Example:
                                        ' Lagen A and N with only a new Höhe give both rows that
                                        ' new Höhe.
                                        If Not Standard_Höhe Is Nothing Then
                                            If Standard_Höhe.Count > 0 Then
                                                Dim passendeHöhe As Höhe = Standard_Höhe.Item(0)
                                                For r = 0 To Standard_Höhe.Count - 1
                                                    If Standard_Höhe(r).ist_Alt_Höhe = gefilterteLagen(l).ist_Alt_Lage Then passendeHöhe = Standard_Höhe(r) : Exit For
                                                Next
                                                GefundeneHöhenstatus.Add(passendeHöhe)
                                            Else
                                                GefundeneHöhenstatus.Add(Nothing)
                                            End If
                                        Else
                                            GefundeneHöhenstatus.Add(Nothing)
                                        End If
                                        gefilterteLagenstatus.Add(If(.ist_Alt_Lage, "A ", "N "))
                                    End With
                                Next
                            End If
                            ' Adds one display row per prefix entry and repeats the point and its
                            ' match flag, so all parallel lists grow by the same count.
                            For l = 0 To gefilterteLagenstatus.Count - 1
                                Punkt_Listeneinträge_mit_A_oder_N_Prefix.Add(gefilterteLagenstatus.Item(l) & Punktliste(i).Punktnummer)
                                Punktdaten_Listeneinträge_parallel.Add(Punktliste(i))
                                passenderPunktGefunden_Liste.Add(passenderPunktGefunden)
                            Next
                        End If

                    Else
                        ' A suffix match: Suchwert "12" matches "3412". If Suchwert has no dot,
                        ' the part before the point number's dot is tested too, so "3412.5" also
                        ' matches. A Suchwert containing a dot is only tested against the whole
                        ' number.
                        passenderPunktGefunden = Punktliste(i).Punktnummer.EndsWith(Suchwert)
                        If Not passenderPunktGefunden AndAlso Not Suchwert_enthält_Punkt_als_Trennzeichen Then
                            Dim posPunkt As Integer = Punktliste(i).Punktnummer.IndexOf(".")
                            If posPunkt > 0 Then
                                passenderPunktGefunden = Punktliste(i).Punktnummer.Substring(0, posPunkt).EndsWith(Suchwert)
                            End If
                        End If

                        If prüfe_auf_bestimmten_LST <> "" Then
                            Punkt_Standard_Lage_und_Höhe_ermitteln(Punktliste(i), gefilterteLagen, Standard_Höhe, prüfe_auf_bestimmten_LST, "", False)
                        Else
                            Punkt_Standard_Lage_und_Höhe_ermitteln(Punktliste(i), gefilterteLagen, Standard_Höhe)
                        End If
                        If auf_aktuelle_Projekt_LSTs_prüfen OrElse prüfe_auf_bestimmten_LST <> "" Then
                            If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen AndAlso gefilterteLagen Is Nothing Then passenderPunktGefunden = False
                        End If

                        ' Builds the rows exactly as in the exact-match branch. Every examined
                        ' point gets rows, matching or not, and passenderPunktGefunden_Liste alone
                        ' decides which rows count as hits and appear in the filtered view.
                        Dim gefilterteLagenstatus As New List(Of String)

                        If gefilterteLagen Is Nothing Then
                            Y_Datensätze_ABSTAPELN.Add("-")
                            X_Datensätze_ABSTAPELN.Add("-")
                            LST_Datensätze_ABSTAPELN.Add(Parameter.LST)
                            GefundeneLagestatus.Add(Nothing)
                            GefundeneHöhenstatus.Add(Nothing)
                            gefilterteLagenstatus.Add("")
                        Else
                            For l = 0 To gefilterteLagen.Count - 1
                                With gefilterteLagen.Item(l)
                                    Y_Datensätze_ABSTAPELN.Add(.Y.ToString("0.000"))
                                    X_Datensätze_ABSTAPELN.Add(.X.ToString("0.000"))
                                    LST_Datensätze_ABSTAPELN.Add(.Lagestatus)
                                    GefundeneLagestatus.Add(gefilterteLagen.Item(l))
                                    If Not Standard_Höhe Is Nothing Then
                                        If Standard_Höhe.Count > 0 Then
                                            Dim passendeHöhe As Höhe = Standard_Höhe.Item(0)
                                            For r = 0 To Standard_Höhe.Count - 1
                                                If Standard_Höhe(r).ist_Alt_Höhe = gefilterteLagen(l).ist_Alt_Lage Then passendeHöhe = Standard_Höhe(r) : Exit For
                                            Next
                                            GefundeneHöhenstatus.Add(passendeHöhe)
                                        Else
                                            GefundeneHöhenstatus.Add(Nothing)
                                        End If
                                    Else
                                        GefundeneHöhenstatus.Add(Nothing)
                                    End If
                                    gefilterteLagenstatus.Add(If(.ist_Alt_Lage, "A ", "N "))
                                End With
                            Next
                        End If
                        For l = 0 To gefilterteLagenstatus.Count - 1

                            Punkt_Listeneinträge_mit_A_oder_N_Prefix.Add(gefilterteLagenstatus.Item(l) & Punktliste(i).Punktnummer)
                            Punktdaten_Listeneinträge_parallel.Add(Punktliste(i))
                            passenderPunktGefunden_Liste.Add(passenderPunktGefunden)

                        Next

                    End If
                End If
            Next i
            Cursor_Default()
        End If

        ' Only flagged rows count. A point with two fitting Lagen contributes two hits.
        Dim anzahl_gefundene_ähnliche As Integer = 0
        For i = 0 To passenderPunktGefunden_Liste.Count - 1
            If passenderPunktGefunden_Liste.Item(i) Then anzahl_gefundene_ähnliche += 1
        Next

        'Ermittle Standardanzahl für Einzeilige Liste oder Theoretische Breite für Mehrzeilige Liste
        If anzahl_gefundene_ähnliche > 0 Then
            ' Two or more hits open the selection dialog. Exactly one hit is taken without a
            ' dialog. Zero hits leave Angezeigte_Bezeichnung at Suchwert.
            If anzahl_gefundene_ähnliche > 1 Then
                Dim liste_einzeilig_unbekürzt_samt_A_N_prefix As Boolean = True

                Dim theoretische_maxlänge As Integer = 14
                Dim theoretische_maxlänge_gekürzt_wegzulassend As Integer = 9

                ' These assignments replace the start values, so rows of 18 or more characters are
                ' shortened to their last 16.
                theoretische_maxlänge = 18
                theoretische_maxlänge_gekürzt_wegzulassend = 16

                ' On a portrait screen no rows are shortened, so the unshortened list stays empty.
                If ist_Hochformat_Bildschirm() Then liste_einzeilig_unbekürzt_samt_A_N_prefix = False

                Dim Spaltenüberschrift_PNR As String

                If liste_einzeilig_unbekürzt_samt_A_N_prefix Then 'Kürze bei langen Treffern die Bezeichnung, füge bei Listenbezeichnung eine Leerstelle ein und speichere PNR-Originalwert in Liste zur Reaktivierung
                    For i = 0 To Punkt_Listeneinträge_mit_A_oder_N_Prefix.Count - 1
                        ' Long rows with an A/N prefix keep the letter, then " ..", then the last
                        ' 16 characters. The full number, without its prefix, goes to the
                        ' unshortened list for later recovery. Example: "N 1234567890123456789"
                        ' (21 characters) becomes "N ..4567890123456789", and
                        ' "1234567890123456789" is stored. Placeholder rows have no prefix and are
                        ' not shortened.
                        If Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).Length >= theoretische_maxlänge Then
                            If Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).StartsWith("A") OrElse Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).StartsWith("N") Then
                                Punkt_Listeneinträge_mit_A_oder_N_Prefix_unverändert_komplett.Add(Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).Substring(2))
                                Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i) = Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).Substring(0, 1) & " .." & Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).Substring(Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i).Length - theoretische_maxlänge_gekürzt_wegzulassend)
                            End If
                        End If
                    Next
                End If

                Spaltenüberschrift_PNR = "PNR"
                ' Passes all parallel lists and the match flags to the dialog, which can switch
                ' between "alle Punkte" and "gefilterte Punkte". Gewählter_Index is read below in
                ' the mode the user ended in.
                myfrmAuswahlhilfe.init_eigene_Werteliste(Punkt_Listeneinträge_mit_A_oder_N_Prefix, "", "Punkt wählen", Y_Datensätze_ABSTAPELN, X_Datensätze_ABSTAPELN, LST_Datensätze_ABSTAPELN, Spaltenüberschrift_PNR, "Y", "X", "LST", Punktdaten_Listeneinträge_parallel, GefundeneLagestatus, GefundeneHöhenstatus, passenderPunktGefunden_Liste, True, "alle Punkte", "gefilterte Punkte")
                myfrmAuswahlhilfe.TopMost = True
                If myfrmAuswahlhilfe.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Angezeigte_Bezeichnung = myfrmAuswahlhilfe.Gewählte_Bezeichnung()
                    ' In the "alle Punkte" mode the chosen index addresses the rows directly. A
                    ' placeholder row, which has no Lage, counts as not old.
                    If myfrmAuswahlhilfe.Punktwahl_alle_Punkte_werden_gelistet Then
                        If GefundeneLagestatus(myfrmAuswahlhilfe.Gewählter_Index()) Is Nothing Then Altpunkt_ausgewählt = False Else Altpunkt_ausgewählt = GefundeneLagestatus(myfrmAuswahlhilfe.Gewählter_Index()).ist_Alt_Lage
                    Else
                        ' In the filtered mode the dialog index counts only flagged rows, so it is
                        ' mapped back to a row index. Example: flags [F, T, F, T] and filtered
                        ' index 1 give row 3.
                        Dim counter_gefilterte_indexing As Integer = 0
                        For i = 0 To Punkt_Listeneinträge_mit_A_oder_N_Prefix.Count - 1
                            If passenderPunktGefunden_Liste.Item(i) Then
                                If counter_gefilterte_indexing = myfrmAuswahlhilfe.Gewählter_Index() Then
                                    If GefundeneLagestatus(i) Is Nothing Then Altpunkt_ausgewählt = False Else Altpunkt_ausgewählt = GefundeneLagestatus(i).ist_Alt_Lage
                                    Exit For
                                Else
                                    counter_gefilterte_indexing += 1
                                End If
                            End If
                        Next
                    End If
                Else
                    ' On cancel the result is "0" when Null_bei_Abbruch is set. Otherwise it stays
                    ' at Suchwert.
                    If Null_bei_Abbruch Then Angezeigte_Bezeichnung = "0"
                End If
            Else 'Quasi kein Auswahlfenster
                ' With exactly one hit, its row text, including any "A "/"N " prefix, becomes the
                ' result. A placeholder row leaves Altpunkt_ausgewählt False.
                For i = 0 To passenderPunktGefunden_Liste.Count - 1
                    If passenderPunktGefunden_Liste.Item(i) Then
                        Angezeigte_Bezeichnung = Punkt_Listeneinträge_mit_A_oder_N_Prefix.Item(i) : If GefundeneLagestatus(i) Is Nothing Then Exit For
                        Altpunkt_ausgewählt = GefundeneLagestatus(i).ist_Alt_Lage
                        Exit For
                    End If
                Next
            End If

        End If

        ' Removes the one-letter prefix of list rows. The test looks only at the first character
        ' of whatever text reached this point, and Trim drops the space behind the letter.
        If Angezeigte_Bezeichnung.StartsWith("A") OrElse Angezeigte_Bezeichnung.StartsWith("N") Then
            Angezeigte_Bezeichnung = Angezeigte_Bezeichnung.Substring(1).Trim
            ' After the prefix is stripped, a shortened row starts with "..". The full number is
            ' recovered from the chosen row's point. Continuing the example, "N
            ' ..4567890123456789" becomes "..4567890123456789" and then "4567890123456789" before
            ' the lookup.
            If Angezeigte_Bezeichnung.StartsWith("..") Then
                Dim gefunden As Boolean = False
                Angezeigte_Bezeichnung = Angezeigte_Bezeichnung.Substring(2)
                If myfrmAuswahlhilfe.Punktwahl_alle_Punkte_werden_gelistet Then
                    ' Only rows with a Lage resolve directly here. Otherwise the suffix lookup
                    ' below is used.
                    If Not GefundeneLagestatus(myfrmAuswahlhilfe.Gewählter_Index()) Is Nothing Then
                        Angezeigte_Bezeichnung = Punktdaten_Listeneinträge_parallel.Item(myfrmAuswahlhilfe.Gewählter_Index()).Punktnummer : gefunden = True
                    End If
                Else
                    Dim counter_gefilterte_Bezeichnung As Integer = 0
                    For i = 0 To Punkt_Listeneinträge_mit_A_oder_N_Prefix.Count - 1
                        If passenderPunktGefunden_Liste.Item(i) Then
                            If counter_gefilterte_Bezeichnung = myfrmAuswahlhilfe.Gewählter_Index() Then
                                If Punktdaten_Listeneinträge_parallel.Item(i) Is Nothing Then Exit For
                                Angezeigte_Bezeichnung = Punktdaten_Listeneinträge_parallel.Item(i).Punktnummer : gefunden = True
                                Exit For
                            Else
                                counter_gefilterte_Bezeichnung += 1
                            End If
                        End If
                    Next
                End If

                ' Fallback: the first stored full number that ends with the kept tail. Several
                ' numbers sharing that tail resolve to the first in list order.
                If Not gefunden Then
                    For p = 0 To Punkt_Listeneinträge_mit_A_oder_N_Prefix_unverändert_komplett.Count - 1
                        If Punkt_Listeneinträge_mit_A_oder_N_Prefix_unverändert_komplett.Item(p).EndsWith(Angezeigte_Bezeichnung) Then
                            Angezeigte_Bezeichnung = Punkt_Listeneinträge_mit_A_oder_N_Prefix_unverändert_komplett.Item(p)
                            gefunden = True
                            Exit For
                        End If
                    Next
                End If
                ' A shortened row that cannot be resolved yields "0" rather than a partial number.
                If Not gefunden Then Angezeigte_Bezeichnung = "0"
            End If
        End If
        Return Angezeigte_Bezeichnung
    End Function

    ''' <summary>Ermittelt bei Abszissenorthogonalen KS (links/rechts-Systeme) anhand der Parameter RS, Abszisse und Ordinate die Strecke und den Richtungswinkel zwischen Anfangs- und Endpunkt.</summary>
    Public Shared Sub Richtungswinkel(ByRef S As Double, ByRef R As Double, ByVal PA As Ortho, ByVal PE As Ortho, Optional ByVal nur_Strecke_berechnen As Boolean = False)
        ' Splits both Ortho points into Y and X and uses the default Reduktionsfaktor of the
        ' coordinate overload.
        Richtungswinkel(S, R, PA.Y, PA.X, PE.Y, PE.X, nur_Strecke_berechnen)
    End Sub

    ''' <summary>Ermittelt bei Abszissenorthogonalen KS (links/rechts-Systeme) anhand der Parameter RS, Abszisse und Ordinate die Strecke und den Richtungswinkel zwischen Anfangs- und Endpunkt.<para/>Verwendet, wenn keine passende Parameterangaben vorhanden ist.</summary>
    Public Shared Sub Richtungswinkel(ByRef S As Double, ByRef R As Double, ByVal Y1 As Double, ByVal X1 As Double, ByVal Y2 As Double, ByVal X2 As Double, Optional ByVal nur_Strecke_berechnen As Boolean = False, Optional ByVal Reduktionsfaktor As Double = Double.MaxValue)
        ' Double.MaxValue marks "no factor passed", so the project factor Rechenparameter.QStr is
        ' used. An explicit factor of Double.MaxValue can therefore not be passed through.
        If Reduktionsfaktor = Double.MaxValue Then Reduktionsfaktor = Rechenparameter.QStr
        ' With nur_Strecke_berechnen only S is assigned, and R keeps the caller's value.
        If nur_Strecke_berechnen Then
            S = NorbeTia.Basis.Funktionen.Strecke(Y1, X1, Y2, X2, Reduktionsfaktor)
        Else
            NorbeTia.Basis.Funktionen.Richtungswinkel(S, R, Y1, X1, Y2, X2, Reduktionsfaktor)
        End If
    End Sub

    ''' <summary>
    ''' Gives the Absteckpunkt's position relative to a line through PA with the given direction
    ''' angle. DX is the distance along the line and DY the offset across it, obtained by rotating
    ''' the PA-to-point polar coordinates by the line's angle.
    ''' </summary>
    Public Shared Sub PktLinie(ByVal PA As Ortho, ByVal Richtungswinkel_Linie As Double, ByVal Absteckpunkt As Ortho, ByRef DY As Double, ByRef DX As Double)
        Dim Strecke_PA_PE As Double
        Dim Richtungswinkel_PA_PE As Double
        Richtungswinkel(Strecke_PA_PE, Richtungswinkel_PA_PE, PA, Absteckpunkt)
        ' The difference goes straight into Math.Sin and Math.Cos, which take radians, so both
        ' angles must be in radians. Example: dif = 0 gives DY = 0 and DX = the full distance; dif
        ' = π/2 gives DY = distance and DX ≈ 0.
        Dim dif As Double = Richtungswinkel_PA_PE - Richtungswinkel_Linie
        DY = Math.Sin(dif) * Strecke_PA_PE
        DX = Math.Cos(dif) * Strecke_PA_PE
    End Sub

    ''' <summary>
    ''' A point has the LST if any of its Lagen has exactly that Lagestatus. A Nothing point or an
    ''' empty Lagen list gives False.
    ''' </summary>
    Public Shared Function Lagestatus_am_Punkt_vorhanden(ByVal Punkt As Punkt, ByVal LST As String) As Boolean
        If Punkt Is Nothing Then Return False
        With Punkt.Lagen
            For i = 0 To .Count - 1
                If .Item(i).Lagestatus = LST Then Return True
            Next
        End With
        Return False
    End Function

    ''' <summary>
    ''' Same check for Höhen by Höhenstatus. A Nothing point gives False.
    ''' </summary>
    Public Shared Function Höhenstatus_am_Punkt_vorhanden(ByVal Punkt As Punkt, ByVal HST As String) As Boolean
        If Punkt Is Nothing Then Return False
        With Punkt.Höhen
            For i = 0 To .Count - 1
                If .Item(i).Höhenstatus = HST Then Return True
            Next
        End With
        Return False
    End Function

    ''' <summary>Ermittelt den Text für die Anzeige des Dateinamens zum übergegebenen Meßstapelindex. Falls kein Index übergeben wird, wird der aktuelle verwendet.</summary>
    ''' <returns>Dateiname welcher auch zum Suchen dent, z.B. (Arbeitsprojekt.M03 "Dateiname")</returns>
    Public Shared Function Meßstapelindex_aktuellen_Dateinamen_ermitteln(Optional ByVal Index As Integer = -1, Optional ByVal mit_Projektnamen As Boolean = True) As String
        ' -1 selects the current MeßstapelIndex.
        If Index = -1 Then Index = MeßstapelIndex
        Dim Dateiname As String = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiname(CStr(Index))
        ' The index is padded to two digits. Example: project "Projekt", index 3 and stored name
        ' "Abc" give Projekt.M03 "Abc". With an empty stored name or without the project name,
        ' only the matching parts remain, e.g. ".M03".
        Return If(mit_Projektnamen, Projektname, String.Empty) & ".M" & Index.ToString("00") & If(Dateiname = String.Empty, String.Empty, " """ & Dateiname & """")
    End Function

    ''' <summary>Sucht innerhalb des übergebenen Strings nach der Meßstapelindexnummer. Nicht vorhanden: return 0</summary>
    ''' <returns>Gesuchter Index als Integer</returns>
    Public Shared Function Meßstapelindex_aus_Dateiname_ermitteln(ByVal Meßstapeldateiname As String) As Integer
        ' At least two characters must follow the first ".M", because Substring(Start, 2) throws
        ' ArgumentOutOfRangeException otherwise.
        If Meßstapeldateiname.IndexOf(".M") >= 0 Then
            ' Reads the two characters after the first ".M", trimmed, e.g. 3 from ".M03" or 7 from
            ' ".M7 ". A third digit after two digits is included, e.g. 100 from ".M100". A
            ' non-numeric pair gives 0.
            Dim Start As Integer = Meßstapeldateiname.IndexOf(".M") + 2
            Dim Ziffern As String = Meßstapeldateiname.Substring(Start, 2)
            If Start + 2 < Meßstapeldateiname.Length AndAlso Char.IsDigit(Ziffern(0)) AndAlso Char.IsDigit(Ziffern(1)) AndAlso Char.IsDigit(Meßstapeldateiname(Start + 2)) Then Ziffern &= Meßstapeldateiname(Start + 2)
            If IsNumeric(Ziffern.Trim) Then
                Return CInt(Ziffern.Trim)
            End If
        End If
        Return 0
    End Function

    ''' <summary>Ermittelt kleinste Punktnummer mit Trennzeichen. Wird lediglich der Dezimalteil als Vergelichswert herangezogen.</summary>
    Public Shared Function PNR_Kleinste_ermitteln(ByVal Punkte As List(Of Punkt)) As String
        ' Decimal.MaxValue is the "nothing found yet" marker. Nothing entries are skipped.
        Dim kleinsteDecPNR As Decimal = Decimal.MaxValue
        With Punkte
            For i = 0 To .Count - 1
                If Not .Item(i) Is Nothing Then
                    With .Item(i)
                        If .Punktnummer_Decimal < kleinsteDecPNR Then kleinsteDecPNR = .Punktnummer_Decimal
                    End With
                End If
            Next
        End With
        ' An empty list, or one holding only Nothing entries, returns String.Empty.
        If kleinsteDecPNR = Decimal.MaxValue Then Return String.Empty
        ' Decimal.ToString follows the current culture, so a comma in the text becomes a dot.
        ' Example: 12.5 written as "12,5" returns "12.5".
        Return kleinsteDecPNR.ToString.Replace(",", ".")
    End Function

    ''' <summary>Ermittelt größte Punktnummer mit Trennzeichen. Wird lediglich der Dezimalteil als Vergelichswert herangezogen.</summary>
    Public Shared Function PNR_Größte_ermitteln(ByVal Punkte As List(Of Punkt)) As String
        ' Decimal.MinValue is the "nothing found yet" marker. Nothing entries are skipped.
        Dim größteDecPNR As Decimal = Decimal.MinValue
        With Punkte
            For i = 0 To .Count - 1
                If Not .Item(i) Is Nothing Then
                    Dim decvalue As Decimal = .Item(i).Punktnummer_Decimal
                    If decvalue > größteDecPNR Then größteDecPNR = decvalue
                End If
            Next
        End With
        ' An empty list, or one holding only Nothing entries, returns String.Empty. Otherwise the
        ' largest number is returned with a dot as separator, as in PNR_Kleinste_ermitteln.
        If größteDecPNR = Decimal.MinValue Then Return String.Empty
        Return größteDecPNR.ToString.Replace(",", ".")
    End Function

End Class
