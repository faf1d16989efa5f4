' Re-evaluates the calculations of the measurement batch selected in cmbMessstapel and recomputes
' their new points. The click handler first collects the point numbers the batch will produce. It
' then deletes the current, non-old positions and heights of those points from the Punkte store in
' one transaction. Next it runs every active calculation through Berechnung_Bearbeiten, watching
' the abort flags of any open sub-forms, and reports how many positions were added. Shared fields
' link the steps: _Neuauswertung_Abbruch and _Berechnung_überspringen stop loops, _Update_Zähler
' throttles the progress bar, and _KP_Berechnung holds the results of the orthogonal routine. In
' Orth_KP_Berechnung an initial-values step must come before the point steps that use its base
' points and measures.
Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form

#Region "Variablendefinition"

    'Für schnellere Aktualisierung beim Durchlaufen großer Meßstapel:

#End Region

#Region "Funktionen"
    'Zu berechnende Punktnummern auflisten
    Private Function Neu_zu_berechnende_Punkte_in_Berechnung(ByVal B As Berechnung) As List(Of String)
        ' Holds each point number once, in order of first appearance; every Add below is guarded
        ' by Contains so repeated steps for the same point do not duplicate it.
        Dim s_punktliste As New List(Of String)
        ' The steps are read from the database by the calculation's ID; the Select below decides
        ' per calculation type which steps yield new points.
        Dim l_Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(B.ID)


        Dim berechneter_Punkt As Boolean
        Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes
        Dim Punktnummer As String
        ' Only the calculation types named in the Case branches contribute points; any other type
        ' returns an empty list.
        Select Case B.Typ
            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung, Berechnung.Typdefinitionen.Geraden_Parallelenschnitt, Berechnung.Typdefinitionen.Kreis_Geradenschnitt, Berechnung.Typdefinitionen.Bogenschnitt, Berechnung.Typdefinitionen.GPS_erfassen
                For i As Integer = 0 To l_Berechnungsschritte.Count - 1
                    berechneter_Punkt = False
                    Select Case l_Berechnungsschritte(i).Typ
                        ' For these step types a point counts as computed when its stored point
                        ' code is the string "0"; the comparison is on the text, not on a number.
                        Case Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen
                            If l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index) = "0" Then berechneter_Punkt = True
                        ' Ziele_erfassen_Ausgangswerte is grouped here but excluded by the inner
                        ' If, so only Ziele_erfassen steps count, and only with code Neubestimmung
                        ' or Kanalprisma; CInt throws if the stored code is not numeric.
                        Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte
                            If l_Berechnungsschritte(i).Typ <> Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then
                                Punktcode = CInt(l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))
                                If Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung OrElse Punktcode = Berechnungsschritt.mögliche_Punktcodes.Kanalprisma Then
                                    berechneter_Punkt = True
                                End If
                            End If
                    End Select
                    'Hier können nur noch berechnete Punkte sein:
                    If berechneter_Punkt = True Then
                        'Punktnummer prüfen und ggf. in Liste aufnehmen:
                        Punktnummer = l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        ' The number taken from PNR1 is added only once, even when several steps
                        ' compute the same point.
                        If s_punktliste.Contains(Punktnummer) = False Then
                            s_punktliste.Add(Punktnummer)
                        End If
                    End If
                Next i
            ' For arc calculations the new points form a consecutive number range starting at the
            ' first step's PNR1, index 0 rather than i, with the length given by
            ' Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung.
            Case Berechnung.Typdefinitionen.Kreisbogenberechnung
                For i As Integer = 0 To l_Berechnungsschritte.Count - 1
                    If l_Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung Then
                        If l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index) = "0" Then
                            'In Nummernkreisen:
                            Dim anzahl_Pkte_in_Nummkreis As Integer = Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung(B.ID)
                            ' Convert.ToDecimal parses with the current culture, so the dot is
                            ' swapped for a comma before parsing and back again after adding.
                            ' Example: "1000.1" with three points gives "1000.1", "1001.1",
                            ' "1002.1".
                            Dim pnr1 As Decimal = Convert.ToDecimal(l_Berechnungsschritte(0).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1).Replace(".", ","))
                            ' If several matching arc steps exist the same range is produced
                            ' again, but Contains keeps the list free of duplicates.
                            For count As Integer = 0 To anzahl_Pkte_in_Nummkreis - 1
                                Punktnummer = (pnr1 + count).ToString.Replace(",", ".")
                                If s_punktliste.Contains(Punktnummer) = False Then
                                    s_punktliste.Add(Punktnummer)
                                End If
                            Next
                        End If
                    End If
                Next i

            ' For this type, PNR2 is the point number of a single new point or the end of a number
            ' range whose start is PNR1.
            Case Berechnung.Typdefinitionen.Mivimextion
                For i As Integer = 0 To l_Berechnungsschritte.Count - 1
                    If l_Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion Then
                        If l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index) = "0" Then
                            'Mivimextion Neupunkt(e):
                            Dim s_pnr As String = l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                            ' A stored value of 0 means a single point; any other value means a
                            ' point group built from the range.
                            If CInt(l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Einzelpunkt_oder_Punktgruppe)) = 0 Then
                                'Einzelpunkt:
                                If s_punktliste.Contains(s_pnr) = False Then
                                    s_punktliste.Add(s_pnr)
                                End If
                            Else
                                'Punktgruppe:
                                'Nummerkreisbereich aufbauen und Punkte einzeln zur Tabelle hinzufügen:
                                Dim nummernliste As List(Of String) = Funktionen.Nummernliste_anhand_Bereich(l_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1), s_pnr, True, Nothing, False)
                                For j As Integer = 0 To nummernliste.Count - 1

                                    If s_punktliste.Contains(nummernliste(j)) = False Then
                                        s_punktliste.Add(nummernliste(j))
                                    End If
                                Next j

                            End If
                        End If
                    End If
                Next i
        End Select

        ' The caller receives the distinct numbers; an empty list means the calculation creates no
        ' new points.
        Return s_punktliste
    End Function

    ''' <summary>
    ''' Progress handler attached to the global counter's changed event during a re-evaluation. With
    ''' at most 50 points, set in the click handler, it advances the bar on every call. Otherwise it
    ''' collects calls and advances in blocks of 5. Example: with 120 points the bar moves by 5 on
    ''' every fifth call; a leftover below 5 is covered by the final PerformStep to Maximum when the
    ''' run is not aborted.
    ''' </summary>
    Private Sub Neuauswertung_aktualisiere_Fortschritt()
        If _Update_immer_aktualisieren = True Then
            _ctrlBitteWarten.PerformStep(1)
        Else
            _Update_Zähler += 1
            If _Update_Zähler >= 5 Then
                _ctrlBitteWarten.PerformStep(_Update_Zähler)
                _Update_Zähler = 0
            End If
        End If
    End Sub

#End Region

#Region "Methoden"
    ''' <summary>
    ''' Runs the whole re-evaluation. It picks the selected batch, removes its old results,
    ''' recomputes every active calculation, and reports the number of added positions and any
    ''' logged errors.
    ''' </summary>
    Private Sub cmdNeuAuswerten_DV_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdNeuAuswerten_DV.Clicked
        ' The running flag keeps a second click from starting a nested run; Application.DoEvents
        ' later on could otherwise let such a click through.
        If _Neuauswertung_läuft = True Then Exit Sub
        Dim sw As New Stopwatch()
        sw.Start()

        Try
            _Neuauswertung_läuft = True
            ' The counters and abort flag are reset here because the progress handler and the
            ' sub-forms read them during the run.
            _Neuauswertung_Abbruch = False

            _Anzahl_Punkte_berechnet = 0
            Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet = 0
            _Update_Zähler = 0

            ' Clearing and then trimming the error log also releases its spare capacity from a
            ' previous run.
            _Fehler_Log.Clear()
            _Fehler_Log.TrimExcess()

            'Berechnungen ermitteln:
            Dim l_Alle_Berechnungen(cmbMessstapel.Items.Count - 1) As List(Of Berechnung)
            ' The array has one slot per combo entry, but only the slot matching the selected text
            ' is filled; the other slots stay Nothing and are never read, because the later loop
            ' uses the same text match.
            For i As Integer = 0 To cmbMessstapel.Items.Count - 1
                If cmbMessstapel.Text = cmbMessstapel.Items(i) Then
                    Dim berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(GEO_mobile.Funktionen.Meßstapelindex_aus_Dateiname_ermitteln(cmbMessstapel.Items(i)))
                    l_Alle_Berechnungen(i) = berechnungen
                End If
            Next

            ' The form stays disabled and shows the wait cursor until the run ends, so the user
            ' cannot edit values while calculations are running.
            Me.Enabled = False
            Cursor_Waitcursor()

            ' The averaging choice from the checkbox is written to Parameter as "1" or "0" before
            ' any calculation runs.
            Parameter.Vorwahl_Auswertung_MittelungPunktcodes = If(chkMittelung_Punktcodes.Checked = True, "1", "0")

            'Alle zu berechnenden Punkte ermitteln. Die ermittelte Größe gibt die Anzahl der zu berechnenden Neupunkte an.
            Dim liste_zu_berechnende_Punkte As New List(Of String)
            ' Returns the number of new points, which becomes the progress maximum, and fills
            ' liste_zu_berechnende_Punkte with their numbers for the cleanup below.
            Dim Neuberechnung_besteht_aus As Integer = Anzahl_zu_berechnende_Neupunkte_bei_Neuauswertung(l_Alle_Berechnungen, liste_zu_berechnende_Punkte)


            ' The threshold of 50 points decides between stepping the bar on every point or in
            ' blocks of 5.
            _Update_immer_aktualisieren = If(Neuberechnung_besteht_aus <= 50, True, False)

            _ctrlBitteWarten.Starten(Me, Neuberechnung_besteht_aus, "Bitte warten...", "bereinige Punktspeicher", False, False)

            'Ermittelte zu berechnende Punkte aus Punktspeicher entfernen.
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

            ' The loop runs backwards because RemoveAt on Punkte and on Lagen shifts later items;
            ' a forward loop would skip the item after each removal.
            If Punkte.Count > 0 Then
                For i As Integer = Punkte.Count - 1 To 0 Step -1
                    If liste_zu_berechnende_Punkte.Contains(Punkte(i).Punktnummer) = True Then
                        If Punkte(i).Lagen.Count > 0 Then
                            For k As Integer = Punkte(i).Lagen.Count - 1 To 0 Step -1
                                With Punkte(i).Lagen(k)
                                    ' Only positions that are not old and carry the current status
                                    ' Parameter.LST are deleted, so old positions and positions
                                    ' with other statuses survive the cleanup.
                                    If .ist_Alt_Lage = False AndAlso .Lagestatus = Parameter.LST Then
                                        .Löschen()
                                        Punkte(i).Lagen.RemoveAt(k)
                                    End If
                                End With
                            Next
                        End If

                        'Sind keine Lagen mehr vorhanden, Punkt aus dem Speicher entfernen:
                        If Punkte(i).Lagen.Count = 0 Then
                            Punkte(i).Löschen()
                            Punkte.RemoveAt(i)
                        Else
                            If Punkte(i).Höhen.Count > 0 Then
                                For k As Integer = Punkte(i).Höhen.Count - 1 To 0 Step -1
                                    With Punkte(i).Höhen(k)
                                        If .ist_Alt_Höhe = False AndAlso .Höhenstatus = Parameter.HST Then
                                            .Löschen()
                                            Punkte(i).Höhen.RemoveAt(k)
                                        End If
                                    End With
                                Next
                            End If
                        End If
                    End If
                Next
            End If
            ' All deletions are committed together, before any calculation writes new points.
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()

            'Ggf. position_gemittelt_freigeben:
            If myfrmGPSMessung IsNot Nothing Then
                ' Averaged coordinates held by an open GPS form are reset so that they are rebuilt
                ' during the new run.
                myfrmGPSMessung.PNR_gemittelte_Koordinaten_zurücksetzen()
            End If


            GC_Release(200, 50)

            'Anzahl Punkte vor der Neuauswertung ermitteln:
            'Dies ist notwendig, damit man auch die Anzahl der neu berechneten Punkte korrekt ermitteln kann.
            Dim Anzahl_Punkte_vor_Neuauswertung As Integer = 0

            ' Counts non-old positions rather than points, so a point with two new positions
            ' counts twice; this is taken after the cleanup, so the later difference counts only
            ' what the run adds.
            For i As Integer = 0 To Punkte.Count - 1
                With Punkte(i)
                    For j As Integer = 0 To .Lagen.Count - 1
                        If .Lagen(j).ist_Alt_Lage = False Then Anzahl_Punkte_vor_Neuauswertung += 1
                    Next
                End With
            Next

            ' The abort flags of open sub-forms are cleared before the run because they are
            ' checked after every calculation below.
            If myfrmMivimextion IsNot Nothing Then
                myfrmMivimextion.Neuauswertung_wurde_abgebrochen = False
            End If
            If myfrmGPSMessung IsNot Nothing Then
                myfrmGPSMessung.Neuauswertung_wurde_abgebrochen = False
            End If
            If myfrmPolarPunktBerechnung IsNot Nothing Then
                myfrmPolarPunktBerechnung.Neuauswertung_wurde_abgebrochen = False
            End If

            ' Attaches the progress handler for the length of the run; it is detached again after
            ' the calculation loop.
            AddHandler Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet_geändert, AddressOf Neuauswertung_aktualisiere_Fortschritt

            For i As Integer = 0 To cmbMessstapel.Items.Count - 1
                If cmbMessstapel.Text = cmbMessstapel.Items(i) Then

                    ' The index counts every calculation except Dateibeginn entries, including
                    ' inactive ones, so it gives the calculation's position in the batch.
                    _Aktuelle_Berechnung_Index = 0
                    _Aktueller_Meßstapelname = cmbMessstapel.Items(i)

                    For Each Berechnung_zum_Bearbeiten In l_Alle_Berechnungen(i)
                        If Not Berechnung_zum_Bearbeiten.Typ = Berechnung.Typdefinitionen.Dateibeginn Then

                            _Aktuelle_Berechnung_Index += 1

                            If Berechnung_zum_Bearbeiten.Aktiv = True Then
                                ' Shows the calculation type and its file number padded to two
                                ' digits. Example: Datei 3 gives "(.M03)".
                                _ctrlBitteWarten.itmInfotext.Label = GEO_mobile.Funktionen.Berechnungstyp_zu_String(Berechnung_zum_Bearbeiten.Typ) & " (.M" & Convert.ToInt32(Berechnung_zum_Bearbeiten.Datei).ToString("00") & ")"

                                ' Lets the wait dialog repaint the new label before the possibly
                                ' long calculation blocks the UI thread.
                                Application.DoEvents()
                                Try
                                    ' The skip flag is cleared before each calculation so that a
                                    ' skip requested in the previous one does not carry over.
                                    _Berechnung_überspringen = False

                                    Berechnung_Bearbeiten(Berechnung_zum_Bearbeiten, True, False)

                                    ' An abort in any open sub-form, whether Mivimextion, GPS or
                                    ' polar, ends the whole re-evaluation after the current
                                    ' calculation.
                                    If myfrmMivimextion IsNot Nothing Then
                                        If myfrmMivimextion.Neuauswertung_wurde_abgebrochen = True Then
                                            _Neuauswertung_Abbruch = True
                                        End If
                                    End If
                                    If myfrmGPSMessung IsNot Nothing Then
                                        If myfrmGPSMessung.Neuauswertung_wurde_abgebrochen = True Then
                                            _Neuauswertung_Abbruch = True
                                        End If
                                    End If
                                    If myfrmPolarPunktBerechnung IsNot Nothing Then
                                        If myfrmPolarPunktBerechnung.Neuauswertung_wurde_abgebrochen = True Then
                                            _Neuauswertung_Abbruch = True
                                        End If
                                    End If


                                Catch ex As Exception
                                    ' An exception in one calculation is shown with its file
                                    ' number and stops the run instead of continuing with the next
                                    ' calculation.
                                    Fehlerdialog(ex, "Fehler bei der Auswertung des Meßstapels .M" & Convert.ToInt32(Berechnung_zum_Bearbeiten.Datei).ToString("00") & ":")
                                    _Neuauswertung_Abbruch = True
                                End Try
                            End If
                        End If
                        ' Checked after every calculation, including inactive ones, so an abort
                        ' ends the loop at once.
                        If _Neuauswertung_Abbruch Then Exit For
                    Next
                End If
            Next

            If _Neuauswertung_Abbruch = False Then
                ' Only a completed run fills the bar to its maximum; this also covers block steps
                ' not yet pushed by the progress handler.
                _ctrlBitteWarten.PerformStep(_ctrlBitteWarten.ProgressBar1.Maximum)
            End If


            RemoveHandler Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet_geändert, AddressOf Neuauswertung_aktualisiere_Fortschritt

            'Tabelle nur neu aufbauen, wenn kein Fehler auftrat:
            If _Fehler_Log.Count <= 0 Then
                Tabelle_aufbauen(-1)
            End If

            Dim Anzahl_Punkte_nach_Neuauswertung As Integer = 0
            For i As Integer = 0 To Punkte.Count - 1
                With Punkte(i)
                    For j As Integer = 0 To .Lagen.Count - 1
                        If .Lagen(j).ist_Alt_Lage = False Then Anzahl_Punkte_nach_Neuauswertung += 1
                    Next
                End With
            Next

            ' Newly computed positions equal the count after the run minus the count before it.
            ' Example: 40 before and 52 after reports 12. A negative result is clamped to 0.
            _Anzahl_Punkte_berechnet = Anzahl_Punkte_nach_Neuauswertung - Anzahl_Punkte_vor_Neuauswertung
            If _Anzahl_Punkte_berechnet < 0 Then _Anzahl_Punkte_berechnet = 0

            _ctrlBitteWarten.Stoppen()
            Me.Enabled = False
            Me.Enabled = True
            Cursor_Default()
            sw.Stop()


            If _Neuauswertung_Abbruch = False Then
                ' The notice uses the singular "Punkt" only when exactly one point was counted; an
                ' aborted run shows an error icon with the same count.
                Hinweis_mit_Timeout_anzeigen(_Anzahl_Punkte_berechnet & If(_Anzahl_Punkte_berechnet = 1, " Punkt ", " Punkte ") & "berechnet", 3000, ctrlHinweis_mit_Timeout.Icon.OK, True, False)
            Else
                Hinweis_mit_Timeout_anzeigen("Neuauswertung abgebrochen! " & System.Environment.NewLine & _Anzahl_Punkte_berechnet & If(_Anzahl_Punkte_berechnet = 1, " Punkt ", " Punkte ") & "berechnet", 3000, ctrlHinweis_mit_Timeout.Icon.Fehler, True, False)
            End If
            GC_Release(100, 25)
            ' The error log is shown after the notice, once the wait dialog has stopped and the
            ' form is enabled again.
            If _Fehler_Log.Count > 0 Then
                Log_anzeigen()
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Neuauswertung!")
        End Try
        ' The flag is cleared outside the Try, so a run that failed with an exception still allows
        ' a new one.
        _Neuauswertung_läuft = False

        'Bug_8_1_2: DetailView frisst immer sobald Neuauswertung und log angezeigt wurde einmal die enter-Taste:
        DetailView1.SelectedItem = cmdNeuAuswerten_DV
        DetailView1.Focus()
        cmdNeuAuswerten_DV.SetFocus()

    End Sub


    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recomputes an orthogonal small-point calculation step by step. Initial-values steps load the
    ''' two base points and the start and end measures. Point steps then turn Linie and Seitlich
    ''' into coordinates and store the new points. Stake-out steps are computed only while
    ''' intermediate display is switched on.
    ''' </summary>
    Private Sub Orth_KP_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung)

        'Berechnungsschritte ermitteln:
        Dim l_Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)

        ' With an upper bound of 1 each array has two slots; slot 0 holds the start point of the
        ' line and slot 1 its end point.
        Dim Anzahl_Ausgangspunkte As Integer = 1
        Dim s_Ausgangspunktnummern(Anzahl_Ausgangspunkte) As String
        Dim o_Ausgangspunkte(Anzahl_Ausgangspunkte) As Punkt
        Dim a_Lagen(Anzahl_Ausgangspunkte) As Lage
        Dim a_Höhen(Anzahl_Ausgangspunkte) As Höhe
        Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes

        Dim AMass As Double = 0.0
        Dim EMass As Double = 0.0
        Dim AMass_seitlich As Double = 0.0
        Dim EMass_seitlich As Double = 0.0
        Dim Linie As Double
        Dim Seitlich As Double
        Dim Genauigkeitsstufe As String = ""

        ' All points written by this calculation go into one transaction that is committed after
        ' the loop.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        'Sind Berechnungsschritte vorhanden? Es muss schon sein, aber man weiß ja nicht wie sich zukünftig Versionen entwickeln.
        If l_Berechnungsschritte.Count > 0 Then
            'entweder nur ein Kleinpunktberechnungsschritt oder multible Absteckpunkte:
            For j As Integer = 0 To l_Berechnungsschritte.Count - 1
                ' This step fills the base points, their positions and heights, and the accuracy
                ' level, and sets the measures. Point steps that follow reuse these values until
                ' the next initial-values step.
                If l_Berechnungsschritte(j).Typ = Berechnungsschritt.Typdefinitionen_BS.orthogonale_Ausgangswerte Then

                    'Ausgangswerte ermitteln:
                    Ausgangspunkte_ermitteln(Anzahl_Ausgangspunkte, l_Berechnungsschritte(j), s_Ausgangspunktnummern, o_Ausgangspunkte, a_Lagen, a_Höhen, Genauigkeitsstufe, True)
                    ' An abort or a requested skip stops the remaining steps of this calculation;
                    ' the commit after the loop still runs.
                    If _Neuauswertung_Abbruch = True OrElse _Berechnung_überspringen = True Then Exit For

                    'orth. Ansätze ermitteln:
                    AMass = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.AMass)
                    AMass_seitlich = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.AMass_seitlich)
                    EMass = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.EMass)
                    EMass_seitlich = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.EMass_seitlich)

                    ' With intermediate display on, the line is computed with Linie and Seitlich
                    ' at 0, only to show the computed end measure, the allowed distance tolerance
                    ' and the actual difference.
                    If chkAusgabe.Checked = True Then
                        Try
                            Rechnen_Kleinpunktberechnung(o_Ausgangspunkte(0), o_Ausgangspunkte(1), a_Lagen(0), a_Höhen(0), a_Lagen(1), a_Höhen(1), AMass_seitlich, AMass, EMass_seitlich, EMass, 0.0, 0.0)

                            Dim str_gerEM As String = _KP_Berechnung.EndmaßGer.Strecke.ToString("0.000")
                            ' The allowed tolerance is derived from the computed distance
                            ' StreckeGer and the tolerance of the current position status.
                            Dim str_Streckenfehlergrenze As String = Global.NorbeTia.Basis.Fehlergrenzen.ermittle_Fehlergrenze(_KP_Berechnung.StreckeGer.Strecke, CType(10, Global.NorbeTia.Basis.Fehlergrenzen.mögliche_Formelkennungen), Parameter.Lagestatus_aktuell.Fehlergrenze).ToString("0.###")
                            Dim delta_soll_ist As Double = _KP_Berechnung.EndmaßGer.Strecke - _KP_Berechnung.PEX
                            ' When PEX is 0 the difference would equal the end measure itself, so
                            ' it is shown as 0 instead. Example: gerEM 25.000 shows ΔsIst 0.000,
                            ' not 25.000.
                            If delta_soll_ist = _KP_Berechnung.EndmaßGer.Strecke Then delta_soll_ist = 0.0
                            Dim str_Streckendifferenz_soll_ist As String = delta_soll_ist.ToString("0.000")
                            ' Choosing the second button, "OK without further prompts", unticks
                            ' chkAusgabe, which turns off every later display in this and the
                            ' following calculations.
                            If Messagebox_mit_Auswahlliste_anzeigen("orthogonale Kleinpunktberechnung" & System.Environment.NewLine & o_Ausgangspunkte(0).Punktnummer & " - " & o_Ausgangspunkte(1).Punktnummer & System.Environment.NewLine & System.Environment.NewLine & "AMass: " & AMass.ToString("0.###") & " / seitl.: " & AMass_seitlich.ToString("0.###") & System.Environment.NewLine & "EMass: " & EMass.ToString("0.###") & " / seitl.: " & EMass_seitlich.ToString("0.###") & System.Environment.NewLine & System.Environment.NewLine & "gerEM: " & str_gerEM & System.Environment.NewLine & System.Environment.NewLine & "ΔsErl: " & str_Streckenfehlergrenze & " / ΔsIst: " & str_Streckendifferenz_soll_ist, 0, New String() {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                chkAusgabe.Checked = False
                            End If
                        Catch ex As Exception
                            ' An error while showing the intermediate values is written to the log
                            ' file and does not stop the calculation.
                            Fehler_Log_Datei_schreiben(ex, "Neuauswertung: Fehler bei der Anzeige der Zwischenergebnisse", False)
                        End Try
                    End If
                ElseIf l_Berechnungsschritte(j).Typ = Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung Then
                    ' Both counters are increased before the point code is checked, so ignored
                    ' points also advance progress.
                    _Anzahl_Punkte_berechnet += 1
                    Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1

                    Punktcode = CInt(l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))


                    If Not Punktcode = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
                        'Messwerte holen:
                        Linie = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie)
                        Seitlich = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich)

                        'Punkte berechnen:
                        Rechnen_Kleinpunktberechnung(o_Ausgangspunkte(0), o_Ausgangspunkte(1), a_Lagen(0), a_Höhen(0), a_Lagen(1), a_Höhen(1), AMass_seitlich, AMass, EMass_seitlich, EMass, Linie, Seitlich)
                        'Neupunkt in Datenbank übertragen:
                        Dim punkt As New Punkt

                        punkt.Punktnummer = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        punkt.ALKIS_Abmarkung = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                        punkt.ALKIS_Objektart = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
                        punkt.Symbolcode = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                        punkt.Lagen(0).ALKIS_Description = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                        punkt.Lagen(0).ALKIS_Genauigkeitsstufe = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                        punkt.Lagen(0).ALKIS_Koordinatenstatus = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)


                        punkt.Lagen(0).Lagestatus = _Default_LST
                        punkt.Lagen(0).X = _KP_Berechnung.m_Werte.X
                        punkt.Lagen(0).Y = _KP_Berechnung.m_Werte.Y
                        ' The position records the ID of the step that created it.
                        punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = l_Berechnungsschritte(j).ID

                        ' A height is added only when the computed Z is greater than 0; with Z at
                        ' 0 the point gets no new height.
                        If punkt.Höhen.Count = 0 AndAlso _KP_Berechnung.m_Werte.Z > 0.0 Then
                            punkt.Höhen.Add(New Höhe)
                        End If
                        If punkt.Höhen.Count > 0 Then
                            punkt.Höhen(0).cs = _KP_Berechnung.m_Werte.Z
                            punkt.Höhen(0).Höhenstatus = _Default_HST
                            punkt.Höhen(0).ist_Alt_Höhe = False 'Bei dieser Ausrichtung kommt es nicht auf die Höhe an, weshalb immer von einer neuen Höhe ausgegangen werden kann.
                        End If

                        'numerischen wert prüfen -> z.B. schon vermessen etc.:
                        punkt = Mittelung_und_Differenzen_prüfen(punkt, l_Berechnungsschritte(j))

                        ' Only points with code Neubestimmung are stored; other codes are computed
                        ' but not written.
                        If Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso Not punkt Is Nothing Then
                            'Falls keine fehlerhafte Doppelmessung und keine Abweichung auftrat! (bei ganzer Messung unwichtig, aber bei Neuauswertung relevant
                            If punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then punkt.Lagen(0).ALKIS_Genauigkeitsstufe = Genauigkeitsstufe
                            Punkt_Global_aktualisieren(punkt, False, False, -1)
                        End If

                    End If
                ElseIf l_Berechnungsschritte(j).Typ = Berechnungsschritt.Typdefinitionen_BS.orthogonale_Absteckung Then
                    ' Stake-out steps always count toward progress, but they are only computed and
                    ' shown while intermediate display is on; with it off, nothing is calculated
                    ' for them.
                    _Anzahl_Punkte_berechnet += 1

                    Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
                    Dim s_AP_Nummer As String
                    Dim b_Altpunkt As Boolean
                    Dim b_OK As Boolean
                    If chkAusgabe.Checked = True Then
                        s_AP_Nummer = l_Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        b_Altpunkt = l_Berechnungsschritte(j).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
                        ' The result is displayed only when the stake-out calculation reports
                        ' success; the line and lateral values come from _KP_Berechnung.
                        b_OK = Rechnen_orthogonale_Absteckung(o_Ausgangspunkte(0), o_Ausgangspunkte(1), a_Lagen(0), a_Höhen(0), a_Lagen(1), a_Höhen(1), AMass_seitlich, AMass, EMass_seitlich, EMass, s_AP_Nummer, b_Altpunkt, l_Berechnungsschritte(j))
                        If b_OK = True Then
                            If Messagebox_mit_Auswahlliste_anzeigen("Absteckpunkt " & s_AP_Nummer & System.Environment.NewLine & System.Environment.NewLine & "Linie: " & _KP_Berechnung.X.ToString("0.###") & System.Environment.NewLine & "seit.: " & _KP_Berechnung.Y.ToString("0.###"), 0, New String() {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                chkAusgabe.Checked = False
                            End If
                        End If
                    End If
                End If
            Next

        End If

        ' The commit also runs when the loop stopped early because of an abort or skip, so points
        ' stored before the break are kept.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub
#End Region

End Class
