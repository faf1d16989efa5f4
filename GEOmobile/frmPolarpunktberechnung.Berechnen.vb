' Recomputes polar points for the partial form class, working on shared form state rather than
' parameters. It first counts usable control targets from this setup and, for continued
' measurements, from the previous one. With the free-station box checked, it gathers them into a
' control list and compares that list with the one kept in _letzte_Paßpunkte_freie_Stationierung.
' It then hands the list to frmMivimextion, writes the resulting station position and height into
' the point store, keeps the settings in the _Trafo_ fields and repeats the pass through a GoTo.
' Without the box, only the current point is computed from the stored station with the mean
' orientation.
Imports Microsoft.Win32

Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.AdvancedTree
Imports Renvaren.Controls.CommonControls

Imports NorbeTia.Disto
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Basis.frmBasis
imports NorbeTia.Basis.Module_Scripting

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Recomputes the points of this setup. With counted control targets and the free-station box
    ''' set, they drive the mivimextion, whose result is saved as the station before the pass
    ''' repeats. Otherwise only the current point is computed from the given station. Erzwingen runs
    ''' it even with no point or only an unnumbered one.
    ''' </summary>
    Private Sub Berechnen(Optional Erzwingen As Boolean = False)

' Target of the GoTo jumps below. The repeat pass transforms the current point with the new
' parameters and then stops at the early exit, because the stored control list now matches or a
' mivimextion exists.
Neuberechnung_starten:
        ' Everything runs inside one Try, so any exception from the lookups, the dialog or the
        ' saves ends the pass in the error dialog at the Catch instead of reaching the caller.
        Try
            ' Without Erzwingen, an empty point list ends the call before any counting, so nothing
            ' is recomputed or saved.
            If Erzwingen = False AndAlso _Polarpunkte.Count = 0 Then Exit Sub
            ' A single point whose number is empty or "0" also ends the call; here the number is
            ' compared untrimmed, while the loops below trim it.
            If Erzwingen = False AndAlso _Polarpunkte.Count = 1 AndAlso (_Polarpunkte(0).PNR = "" OrElse _Polarpunkte(0).PNR = "0") Then Exit Sub

            ' Counts the targets that pass every check below; it starts at 0 on each pass, so the
            ' repeat pass counts afresh.
            Dim Anzahl_vorhandener_Zielpunkte As Integer
            ' Becomes True with the first counted target, so it is True exactly when
            ' Anzahl_vorhandener_Zielpunkte is above zero.
            Dim freie_Stationierung_gesetzt As Boolean = False

            ' Holds the free-station checkbox, not a height setting; it selects the mivimextion
            ' branch below.
            Dim Freie_Standpunkthöhe_gesetzt As Boolean = chkFreieStationierung.Checked
            ' The height box decides whether station heights are read and saved, both in the
            ' mivimextion branch and in the plain computation at the end.
            Dim Standpunkthöhe_gesetzt As Boolean = chkMitHöhenberechnung.Checked
            ' When True, no targets are counted, so freie_Stationierung_gesetzt stays False and no
            ' mivimextion runs.
            Dim örtlicher_Standpunkt As Boolean = als_örtlichen_Standpunkt_berechnen_Prüfung()

            ' A target counts only if it is Anschluss_YXZ or Anschluss_YX, has SRZ data, its
            ' number resolves to a stored point and that point yields a NEU or ALT position as
            ' flagged. Previous-setup points of a continued measurement count as well.
            If örtlicher_Standpunkt = False Then
                ' Previous-setup points are considered only while the continued-measurement box is
                ' checked.
                If chkFortgesetzteMessung.Checked = True AndAlso _Fortgesetzte_Messung_vorherige_Punkte.Count > 0 Then
                    For i = 0 To _Fortgesetzte_Messung_vorherige_Punkte.Count - 1
                        If _Fortgesetzte_Messung_vorherige_Punkte(i).PNR.Trim <> "" AndAlso _Fortgesetzte_Messung_vorherige_Punkte(i).PNR.Trim <> "0" Then
                            Select Case _Fortgesetzte_Messung_vorherige_Punkte(i).Punktcode_SelectedIndex
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                                    If _Fortgesetzte_Messung_vorherige_Punkte(i).Messdaten_SRZ_vorhanden = True Then
                                        ' A number with no stored point is skipped, so it neither
                                        ' counts nor sets the free-station flag.
                                        Dim Punkt = Funktionen.Ermittle_Punkt_zu_PNR(_Fortgesetzte_Messung_vorherige_Punkte(i).PNR, -1)
                                        If Punkt IsNot Nothing Then
                                            Dim tmpLage As Lage = Nothing

                                            'Prüung auf NEU- oder ALT-KNR
                                            If _Fortgesetzte_Messung_vorherige_Punkte(i).Ziel_ALT_Koordinaten = False Then Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, tmpLage, Nothing, "", "", True, True, False) Else Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, tmpLage, Nothing, "", "", True, True, False)

                                            ' If no position of the requested kind is found, the
                                            ' target is not counted, even though its number
                                            ' exists.
                                            If tmpLage IsNot Nothing Then
                                                freie_Stationierung_gesetzt = True
                                                Anzahl_vorhandener_Zielpunkte += 1
                                            End If
                                        End If
                                    End If
                            End Select
                        End If
                    Next
                End If
                ' Same count for the points of this setup; together at least two are needed for a
                ' mivimextion.
                For i = 0 To _Polarpunkte.Count - 1
                    If _Polarpunkte(i).PNR.Trim <> "" AndAlso _Polarpunkte(i).PNR.Trim <> "0" Then
                        Select Case _Polarpunkte(i).Punktcode_SelectedIndex
                            Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                                If _Polarpunkte(i).Messdaten_SRZ_vorhanden = True Then
                                    Dim Punkt = Funktionen.Ermittle_Punkt_zu_PNR(_Polarpunkte(i).PNR, -1)
                                    If Punkt IsNot Nothing Then
                                        Dim tmpLage As Lage = Nothing

                                        'Prüung auf NEU- oder ALT-KNR
                                        If _Polarpunkte(i).Ziel_ALT_Koordinaten = False Then Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, tmpLage, Nothing, "", "", True, True, False) Else Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, tmpLage, Nothing, "", "", True, True, False)

                                        If tmpLage IsNot Nothing Then
                                            freie_Stationierung_gesetzt = True
                                            Anzahl_vorhandener_Zielpunkte += 1
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If
            ' Filled in order: this setup's targets first, then the previous setup's. The order
            ' matters because the comparison below pairs entries by index.
            Dim Paßpunkte_freie_Stationierung As New List(Of Polarpunkt)

            ' This block always ends the call, either at one of its Exit Sub lines or through the
            ' GoTo, so the code after it runs only with the free-station box unchecked.
            If Freie_Standpunkthöhe_gesetzt = True Then

                ' AndAlso binds tighter than OrElse, so the store check runs when the station
                ' position is missing or has no positive ID, or when the station height is missing
                ' or has no positive ID.
                If Freie_Standpunkthöhe_gesetzt = True AndAlso (_Standpunkt_Lage Is Nothing OrElse _Standpunkt_Lage.ID <= 0) OrElse (_Standpunkt_Höhe Is Nothing OrElse _Standpunkt_Höhe.ID <= 0) Then
                    Freien_Standpunkt_im_Punktspeicher_prüfen()
                End If

                ' The station height is adjusted only when a station height object exists and the
                ' height box is checked.
                If _Standpunkt_Höhe IsNot Nothing AndAlso Standpunkthöhe_gesetzt = True Then
                    If örtlicher_Standpunkt = False Then
                        Dim Nivellierte_Höhe As Double = Nivellierte_Standpunkthöhe_in_aktueller_Berechnung()
                        ' A levelled height of 0 is read as none, so the current value stays.
                        If Nivellierte_Höhe <> 0 Then _Standpunkt_Höhe.cs = Nivellierte_Höhe

                        Dim Anschlusshöhe As Boolean = False
                        ' Runs after the levelled height, so a height derived from the targets
                        ' replaces it; Double.MinValue means no such height was found.
                        Dim Höhe_aus_Anschlusszielen As Double = Berechne_Standpunkthöhe_aus_Anschlusszielen(Anschlusshöhe, True, Nothing)
                        If Höhe_aus_Anschlusszielen <> Double.MinValue Then _Standpunkt_Höhe.cs = Höhe_aus_Anschlusszielen
                    ElseIf Not txtStandpunkthöhe.Value = 0 Then
                        _Standpunkt_Höhe.cs = txtStandpunkthöhe.Value
                    End If
                End If

                ' Abfrage für Paßziele (Zielpunkte mit bekannten Koordinaten)
                For i = 0 To _Polarpunkte.Count - 1
                    Dim hp As Polarpunkt = _Polarpunkte(i)

                    ' Anschluss_Z is accepted here although it was not counted above, so
                    ' height-only targets join the control list without counting toward the two
                    ' targets needed.
                    Select Case hp.Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z

                            If hp.PNR.Trim <> "" AndAlso hp.PNR.Trim <> "0" Then
                                Dim Punkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(_Polarpunkte(i).PNR, -1)
                                ' An unknown number can still serve as a height-only target when
                                ' its remark holds an HP= value that HP_aus_Bemerkung can read.
                                If Punkt Is Nothing Then
                                    If hp.Bemerkung IsNot Nothing AndAlso hp.Bemerkung.ToUpper.Contains("HP=") Then ' Anschlusshöhe! (ohne Lage)
                                        Dim tmpFESTE_H As Double = Funktionen.HP_aus_Bemerkung(hp.Bemerkung)
                                        ' A Double.MinValue result from HP_aus_Bemerkung marks a
                                        ' remark without a readable height, and such a point stays
                                        ' out of the list.
                                        If tmpFESTE_H <> Double.MinValue Then
                                            Berechne_örtliche_Koordinaten(hp, Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                            Paßpunkte_freie_Stationierung.Add(hp)
                                        End If
                                    End If
                                Else
                                    If _Standpunkt_Höhe IsNot Nothing AndAlso Freie_Standpunkthöhe_gesetzt = False Then
                                        Berechne_örtliche_Koordinaten(hp, Double.MinValue, Double.MinValue, _Standpunkt_Höhe.cs, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                    Else
                                        Berechne_örtliche_Koordinaten(hp, Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                    End If

                                    ' Targets with a stored point are always recomputed, but only
                                    ' those with SRZ data go into the control list.
                                    If hp.Messdaten_SRZ_vorhanden = True Then
                                        Paßpunkte_freie_Stationierung.Add(_Polarpunkte(i))
                                    End If
                                End If
                            End If

                        Case Else
                            ' Only the point at Position_aktuell is recomputed, and the other
                            ' points keep their coordinates. The flag is True only while no
                            ' mivimextion exists; after one, the local result is transformed
                            ' here.
                            If i = Position_aktuell Then
                                If _Standpunkt_Höhe IsNot Nothing AndAlso Freie_Standpunkthöhe_gesetzt = False Then
                                    Berechne_örtliche_Koordinaten(hp, Double.MinValue, Double.MinValue, _Standpunkt_Höhe.cs, _Trafo_durchgeführt = False, 0, False) ' "True" für "wenn keine Trafo durchgeführt wurde bzw. Lageberechnung durchforen"
                                Else
                                    Berechne_örtliche_Koordinaten(hp, Double.MinValue, Double.MinValue, Double.MinValue, _Trafo_durchgeführt = False, 0, False) ' "True" für "wenn keine Trafo durchgeführt wurde bzw. Lageberechnung durchforen"
                                End If
                                If _Trafo_durchgeführt Then 'QUERVERWEIS PARALLELVERSCHIEBUNG!
                                    myfrmMivimextion.Transformiere_Einzelpunkt(hp.X_Koordinate, hp.Y_Koordinate, hp.Z_Koordinate)

                                    ' The height shift applies only when a non-zero station height
                                    ' was typed and the control targets yield none
                                    ' (Double.MinValue).
                                    If Not txtStandpunkthöhe.Value = 0 Then
                                        Dim Anschlusshöhe As Boolean = False
                                        Dim Gelesene_Standpunkthöhe = Berechne_Standpunkthöhe_aus_Anschlusszielen(Anschlusshöhe, True, Nothing) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                        If Gelesene_Standpunkthöhe = Double.MinValue Then
                                            ' Moves the height from the base of 100 to the typed
                                            ' station height. With Z 101.5 and 350 typed, Z
                                            ' becomes fns of 101.5 - (100 - 350) = 351.5.
                                            hp.Z_Koordinate = NorbeTia.Basis.Funktionen.fns(hp.Z_Koordinate - (100 - txtStandpunkthöhe.Value))
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                Next

                ' Pass targets of the previous setup join the control list under the same rules,
                ' so the mivimextion uses both setups.
                If chkFortgesetzteMessung.Checked = True AndAlso _Fortgesetzte_Messung_vorherige_Punkte.Count > 0 Then
                    For i = 0 To _Fortgesetzte_Messung_vorherige_Punkte.Count - 1
                        If _Fortgesetzte_Messung_vorherige_Punkte(i).PNR.Trim <> "" AndAlso _Fortgesetzte_Messung_vorherige_Punkte(i).PNR.Trim <> "0" Then
                            Select Case _Fortgesetzte_Messung_vorherige_Punkte(i).Punktcode_SelectedIndex
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z

                                    ' A stored point is recomputed and joins the list only with
                                    ' SRZ data; an unknown number can still join as a height-only
                                    ' target in the Else branch.
                                    If Funktionen.Ermittle_Punkt_zu_PNR(_Fortgesetzte_Messung_vorherige_Punkte(i).PNR, -1) IsNot Nothing Then
                                        If _Standpunkt_Höhe IsNot Nothing AndAlso Freie_Standpunkthöhe_gesetzt = False Then
                                            Berechne_örtliche_Koordinaten(_Fortgesetzte_Messung_vorherige_Punkte(i), Double.MinValue, Double.MinValue, _Standpunkt_Höhe.cs, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                        Else
                                            Berechne_örtliche_Koordinaten(_Fortgesetzte_Messung_vorherige_Punkte(i), Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                        End If
                                        If _Fortgesetzte_Messung_vorherige_Punkte(i).Messdaten_SRZ_vorhanden = True Then
                                            Paßpunkte_freie_Stationierung.Add(_Fortgesetzte_Messung_vorherige_Punkte(i))
                                        End If
                                    Else
                                        ' Unlike this setup's targets, a previous-setup height
                                        ' target must be Anschluss_Z and carry SRZ data as well as
                                        ' an HP= remark.
                                        If Freie_Standpunkthöhe_gesetzt = True AndAlso _Fortgesetzte_Messung_vorherige_Punkte(i).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z Then
                                            If _Fortgesetzte_Messung_vorherige_Punkte(i).Messdaten_SRZ_vorhanden AndAlso _Fortgesetzte_Messung_vorherige_Punkte(i).Bemerkung IsNot Nothing AndAlso _Fortgesetzte_Messung_vorherige_Punkte(i).Bemerkung.ToUpper.Contains("HP=") Then ' Anschlusshöhe! (ohne Lage)
                                                Dim tmpFESTE_H As Double = Funktionen.HP_aus_Bemerkung(_Fortgesetzte_Messung_vorherige_Punkte(i).Bemerkung)
                                                If tmpFESTE_H <> Double.MinValue Then
                                                    Berechne_örtliche_Koordinaten(_Fortgesetzte_Messung_vorherige_Punkte(i), Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                                    Paßpunkte_freie_Stationierung.Add(_Fortgesetzte_Messung_vorherige_Punkte(i))
                                                End If
                                            End If
                                        End If
                                    End If
                            End Select
                        End If
                    Next
                End If
                ' No counted target: when the station differs from 5000 / 1000 / 100, only the
                ' current point is computed from it, with height 0 if no station height exists. No
                ' mivimextion runs.
                If freie_Stationierung_gesetzt = False Then
                    'Standardstation setzen
                    If _Standpunkt_Lage IsNot Nothing AndAlso (_Standpunkt_Lage.X <> 5000 OrElse _Standpunkt_Lage.Y <> 1000 OrElse (_Standpunkt_Höhe IsNot Nothing AndAlso _Standpunkt_Höhe.cs <> 100)) Then
                        For i = 0 To _Polarpunkte.Count - 1
                            If i = Position_aktuell Then
                                If _Standpunkt_Höhe IsNot Nothing Then
                                    ' The station position is passed explicitly here, while the
                                    ' calls above pass Double.MinValue for it.
                                    Berechne_örtliche_Koordinaten(_Polarpunkte(i), _Standpunkt_Lage.X, _Standpunkt_Lage.Y, _Standpunkt_Höhe.cs, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                Else
                                    Berechne_örtliche_Koordinaten(_Polarpunkte(i), _Standpunkt_Lage.X, _Standpunkt_Lage.Y, 0, True, 0, False) ' "True" für "Zweitberechnung bzw. Trafo wenn vorhanden"
                                End If
                            End If
                        Next
                    End If
                    ' Leaves without touching the stored control list, so the next pass that has
                    ' targets compares against the older list.
                    Exit Sub
                End If

                Dim blnPasspunkteWurdenGeändert As Boolean = False

                ' Lists of different length always count as changed. With equal length, each pair
                ' is compared by index on number, eccentricities, ALT flag, R, S, Z and HP=
                ' height, stopping at the first difference. A reordering of the same targets
                ' therefore counts as a change.
                If _letzte_Paßpunkte_freie_Stationierung.Count = Paßpunkte_freie_Stationierung.Count Then
                    For i = 0 To Paßpunkte_freie_Stationierung.Count - 1
                        If Paßpunkte_freie_Stationierung(i).PNR.Trim <> _letzte_Paßpunkte_freie_Stationierung(i).PNR.Trim Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Paßpunkte_freie_Stationierung(i).Messdaten.Exz_Lin <> _letzte_Paßpunkte_freie_Stationierung(i).Messdaten.Exz_Lin Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Paßpunkte_freie_Stationierung(i).Messdaten.Exz_Seit <> _letzte_Paßpunkte_freie_Stationierung(i).Messdaten.Exz_Seit Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Paßpunkte_freie_Stationierung(i).Ziel_ALT_Koordinaten <> _letzte_Paßpunkte_freie_Stationierung(i).Ziel_ALT_Koordinaten Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Paßpunkte_freie_Stationierung(i).Messdaten.R <> _letzte_Paßpunkte_freie_Stationierung(i).Messdaten.R Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Paßpunkte_freie_Stationierung(i).Messdaten.S <> _letzte_Paßpunkte_freie_Stationierung(i).Messdaten.S Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Paßpunkte_freie_Stationierung(i).Messdaten.Z <> _letzte_Paßpunkte_freie_Stationierung(i).Messdaten.Z Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                        If Funktionen.HP_aus_Bemerkung(Paßpunkte_freie_Stationierung(i).Bemerkung) <> Funktionen.HP_aus_Bemerkung(_letzte_Paßpunkte_freie_Stationierung(i).Bemerkung) Then
                            blnPasspunkteWurdenGeändert = True
                            Exit For
                        End If
                    Next
                Else
                    blnPasspunkteWurdenGeändert = True
                End If
                ' The current list replaces the stored one before any exit below, so a rejected or
                ' cancelled run still leaves it as the base for the next comparison.
                _letzte_Paßpunkte_freie_Stationierung.Clear()
                _letzte_Paßpunkte_freie_Stationierung.TrimExcess()
                _letzte_Paßpunkte_freie_Stationierung.AddRange(Paßpunkte_freie_Stationierung)

                ' Exits when fewer than two targets were counted, in automatic mode once a
                ' mivimextion exists, or outside automatic mode when the control list is
                ' unchanged. In automatic mode without a mivimextion yet, it goes on even with
                ' unchanged targets.
                If blnPasspunkteWurdenGeändert = False AndAlso ((_Bearbeiten_Automatikmodus = False) OrElse (_Bearbeiten_Automatikmodus = True AndAlso _Trafo_durchgeführt = True)) OrElse (_Bearbeiten_Automatikmodus = True AndAlso _Trafo_durchgeführt = True) OrElse Anzahl_vorhandener_Zielpunkte < 2 Then Exit Sub

                ' Höhe des Standpunkts lesen aber nur wenn Höhenrechnung gewünscht!
                Dim Standpunkthöhe As Double = 100
                ' Example: with the height box checked and 352.4 typed, the height is 352.4; an
                ' empty field or 0 keeps 100.
                If Standpunkthöhe_gesetzt = True AndAlso txtStandpunkthöhe.Value IsNot Nothing AndAlso Not txtStandpunkthöhe.Value = 0 Then Standpunkthöhe = txtStandpunkthöhe.Value

                ' A new mivimextion form is created when no instance is left after the dispose
                ' call.
                Funktionen.Form_Dispose_x86(myfrmMivimextion)
                If myfrmMivimextion Is Nothing Then myfrmMivimextion = New frmMivimextion

                ' Passes the settings of the previous mivimextion (residual distribution,
                ' scale, active numbers) so a rerun starts from them.
                myfrmMivimextion.Initialisiere_zu_transformierende_Polarpunkte(Paßpunkte_freie_Stationierung, _Trafo_Restklaffen_verteilen, _Trafo_Maßstab, _Trafo_PNR_Liste_Aktiv, _Bearbeiten_Automatikmodus, txtPNR_1.Text, Standpunkthöhe, Standpunkthöhe_gesetzt)

                ' The dialog is skipped for a continued measurement with a saved calculation ID
                ' and in automatic mode without display. In automatic mode with info, it is also
                ' skipped when Anzahl_Passpunkte(False) is below two.
                If chkFortgesetzteMessung.Checked = False OrElse _Fortgesetzte_Messung_BerechnungID <= 0 Then ' Dialog nur anzeigen, wenn keine fortgesetzte Messung durchgeführt wird!!!
                    If _Bearbeiten_Automatikmodus_ohne_Trafoanzeige = False Then ' Dialog Passpunktzuordnung nicht anzeigen, wenn Automatikmodus gesetzt wurde!!!
                        If _Bearbeiten_Automatikmodus = False OrElse (_Bearbeiten_Automatikmodus = True AndAlso _Bearbeiten_Automatik_mit_Info = True AndAlso myfrmMivimextion.Anzahl_Passpunkte(False) >= 2) Then
                            myfrmMivimextion.ShowDialog()
                            ' DoEvents lets pending window messages run after the modal dialog
                            ' closes, before its results are read.
                            Application.DoEvents()
                        End If
                    End If
                End If

                ' Cancelling leaves the saved station and the stored mivimextion settings
                ' unchanged.
                If myfrmMivimextion.Neuauswertung_wurde_abgebrochen = True Then
                    Exit Sub
                End If

                'Standort korrigieren
                Dim parKorrekturX As Double = 5000
                Dim parKorrekturY As Double = 1000
                Dim parKorrekturh As Double = 100

                ' The three values start as the default station 5000 / 1000 / 100 and are read
                ' afterwards as the station result, so Transformiere_Einzelpunkt has to return the
                ' transformed values through its arguments.
                myfrmMivimextion.Transformiere_Einzelpunkt(parKorrekturX, parKorrekturY, parKorrekturh)

                ' The station is saved only with a station number that is neither empty nor "0"
                ' and with Nicht_Speichern off; the mivimextion settings below are kept either
                ' way.
                If txtPNR_1.Text <> "" AndAlso txtPNR_1.Text <> "0" AndAlso Nicht_Speichern = False Then
                    Dim AKTUELLER_Punkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(txtPNR_1.Text, -1)
                    Dim AKTUELLE_Lage As Lage = Nothing
                    Dim AKTUELLE_Höhe As Höhe = Nothing

                    ' A height still at 100 after the call is treated as untouched and replaced by
                    ' the station height read above, for example 352.4.
                    If Standpunkthöhe_gesetzt = True AndAlso parKorrekturh = 100 Then parKorrekturh = Standpunkthöhe

                    ' A new point gets exactly one position with status LST and, with the height
                    ' box checked, one height with status HST.
                    If AKTUELLER_Punkt Is Nothing Then 'Erstelle neuen Punkt
                        AKTUELLER_Punkt = New Punkt
                        AKTUELLER_Punkt.Punktnummer = txtPNR_1.Text.Trim
                        AKTUELLER_Punkt.Lagen.Clear()
                        AKTUELLER_Punkt.Höhen.Clear()

                        AKTUELLE_Lage = New Lage
                        AKTUELLE_Höhe = New Höhe

                        AKTUELLE_Lage.Lagestatus = Parameter.LST
                        AKTUELLE_Lage.X = parKorrekturX
                        AKTUELLE_Lage.Y = parKorrekturY

                        AKTUELLER_Punkt.Lagen.Add(AKTUELLE_Lage)

                        If chkMitHöhenberechnung.Checked = True Then
                            AKTUELLE_Höhe.cs = parKorrekturh
                            AKTUELLE_Höhe.Höhenstatus = Parameter.HST
                            AKTUELLER_Punkt.Höhen.Add(AKTUELLE_Höhe)
                        End If

                        Funktionen.Punkt_Global_aktualisieren(AKTUELLER_Punkt, False, False, -1)

                    Else
                        Dim Lage_Neu As Lage = Nothing
                        Dim Höhe_Neu As Höhe = Nothing

                        'Iteriere über Punkt Lagen
                        For i = 0 To AKTUELLER_Punkt.Lagen.Count - 1
                            ' Only the first current (non-ALT) LST position is taken out for
                            ' reuse, and ALT positions and other statuses stay. Exit For follows
                            ' the Remove, so the index loop never runs past the shortened list.
                            If AKTUELLER_Punkt.Lagen(i).Lagestatus = Parameter.LST AndAlso AKTUELLER_Punkt.Lagen(i).ist_Alt_Lage = False Then
                                Lage_Neu = AKTUELLER_Punkt.Lagen(i)

                                AKTUELLER_Punkt.Lagen.Remove(AKTUELLER_Punkt.Lagen(i))
                                Exit For
                            End If
                        Next

                        ' Heights are looked up only when they will be written back, so with the
                        ' box unchecked the stored heights are left as they are.
                        If chkMitHöhenberechnung.Checked = True Then
                            'Iteriere über Punkt Höhen
                            For i = 0 To AKTUELLER_Punkt.Höhen.Count - 1
                                If AKTUELLER_Punkt.Höhen(i).Höhenstatus = Parameter.HST AndAlso AKTUELLER_Punkt.Höhen(i).ist_Alt_Höhe = False Then
                                    Höhe_Neu = AKTUELLER_Punkt.Höhen(i)

                                    AKTUELLER_Punkt.Höhen.Remove(AKTUELLER_Punkt.Höhen(i))
                                    Exit For
                                End If
                            Next
                        End If


                        'SOLL Punkt laden und neue Daten eintragen und in Datenbank abspeichern
                        If Lage_Neu IsNot Nothing Then
                            ' Reusing the removed object keeps its other fields, such as its ID.
                            ' Only X and Y change before it is added back at the end of the list.
                            AKTUELLE_Lage = Lage_Neu
                        Else
                            AKTUELLE_Lage = New Lage
                            AKTUELLE_Lage.Lagestatus = Parameter.LST
                        End If

                        AKTUELLE_Lage.X = parKorrekturX
                        AKTUELLE_Lage.Y = parKorrekturY

                        AKTUELLER_Punkt.Lagen.Add(AKTUELLE_Lage)

                        If chkMitHöhenberechnung.Checked = True Then

                            If Höhe_Neu IsNot Nothing Then
                                AKTUELLE_Höhe = Höhe_Neu
                            Else
                                AKTUELLE_Höhe = New Höhe
                                AKTUELLE_Höhe.Höhenstatus = Parameter.HST
                            End If

                            AKTUELLE_Höhe.cs = parKorrekturh

                            AKTUELLER_Punkt.Höhen.Add(AKTUELLE_Höhe)
                        End If

                        ' Punkt_Global_aktualisieren receives the whole point, with the updated
                        ' position and height placed last in their lists.
                        Funktionen.Punkt_Global_aktualisieren(AKTUELLER_Punkt, False, False, -1)
                    End If
                End If
                ' Kept so later runs and the repeat pass reuse this mivimextion.
                _Trafo_durchgeführt = True
                _Trafo_Restklaffen_verteilen = myfrmMivimextion.Restklaffen_verteilen
                _Trafo_Maßstab = myfrmMivimextion.Maßstab
                _Trafo_PNR_Liste_Ursprung = myfrmMivimextion.PNR_Liste_Ursprung
                _Trafo_PNR_Liste_Ziel = myfrmMivimextion.PNR_Liste_Ziel
                _Trafo_PNR_Liste_Aktiv = myfrmMivimextion.PNR_Liste_Aktiv

                _Seite1_dirty = True

                ' In automatic mode the starting values are saved and the pass always repeats; the
                ' repeat then exits early because a mivimextion now exists. Outside automatic mode
                ' the pass repeats only when the targets changed, and the repeat then finds the
                ' same targets as the list just stored and exits there.
                If _Bearbeiten_Automatikmodus = True Then
                    Berechnung_Ausgangswerte_Speichern()
                    'Selbstaufruf
                    GoTo Neuberechnung_starten
                Else
                    If blnPasspunkteWurdenGeändert = True Then
                        'Selbstaufruf
                        GoTo Neuberechnung_starten
                    End If
                End If
                Exit Sub
            End If

            ' Here the box is unchecked. With no counted target the user is told and nothing is
            ' computed, while counted targets let the plain computation below run.
            If freie_Stationierung_gesetzt = False Then
                ' The message appears only outside edit mode or in automatic mode with info.
                If _Bearbeiten_Modus = False OrElse _Bearbeiten_Automatik_mit_Info = True Then
                    Dim Meldung As String = "Keine Zielpunkte vorhanden oder Schalter 'freier Standpunkt' nicht aktiv!"
                    ' Without info, a plain OK box is shown and _Neuberechnung_läuft is cleared.
                    ' With info, the list offers OK and OK without further queries, and any choice
                    ' other than the first turns the info mode off for later runs.
                    If _Bearbeiten_Automatik_mit_Info = False Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen(Meldung, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        _Neuberechnung_läuft = False
                    ElseIf Funktionen.Messagebox_mit_Auswahlliste_anzeigen(Meldung, 0, New String() {My.Forms.frmMesswerte_Editieren.msgtxt_Button_OK, My.Forms.frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                        _Bearbeiten_Automatik_mit_Info = False
                    End If
                End If
                Exit Sub
            End If

            ' Both the station point and its position are needed for the plain computation;
            ' without them the call ends silently.
            If _Standpunkt Is Nothing OrElse _Standpunkt_Lage Is Nothing Then Exit Sub

            ' Height order: the control targets come first. A Double.MinValue result falls back to
            ' the levelled height, and a 0 from that falls back to the stored station height.
            ' Example: no targets, no levelling and a stored 412.3 give 412.3. With the height box
            ' unchecked the height stays 0.
            Dim Höhe_Standpunkt As Double = 0
            If Standpunkthöhe_gesetzt = True Then
                Dim Anschlusshöhe As Boolean = False
                Höhe_Standpunkt = Berechne_Standpunkthöhe_aus_Anschlusszielen(Anschlusshöhe, False, Nothing)
                If Höhe_Standpunkt = Double.MinValue Then
                    Höhe_Standpunkt = Nivellierte_Standpunkthöhe_in_aktueller_Berechnung()
                End If
                If Höhe_Standpunkt = 0 AndAlso _Standpunkt_Höhe IsNot Nothing Then
                    Höhe_Standpunkt = _Standpunkt_Höhe.cs
                End If
            End If

            ' Computed once and passed as the sixth argument of Berechne_örtliche_Koordinaten,
            ' where the other calls in this routine pass 0.
            Dim mittlere_Orientierung As Double = Berechne_mittlere_Orientierung()

            For i = 0 To _Polarpunkte.Count - 1
                ' Only the point at Position_aktuell is computed; the loop index serves just to
                ' find it.
                If i = Position_aktuell Then
                    Select Case _Polarpunkte(i).Punktcode_SelectedIndex
                        ' The range Anschluss_YXZ To GNSS_Kontrolle follows the enum order, so
                        ' inserting a code between them changes which points are computed here.
                        Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ To Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle
                            ' The station height is saved only with the height box checked and a
                            ' non-zero height, so a 0 never overwrites a stored value.
                            If chkMitHöhenberechnung.Checked = True AndAlso Höhe_Standpunkt <> 0 Then
                                ' A missing or ALT station height is not edited. Instead, the
                                ' first current HST height of the station point is reused, or a
                                ' new one is created and added, and _Standpunkt_Höhe then refers
                                ' to it.
                                If _Standpunkt_Höhe Is Nothing OrElse _Standpunkt_Höhe.ist_Alt_Höhe = True Then
                                    Dim neue_Höhe As Höhe = Nothing
                                    Dim Höhe_vorhanden As Boolean = False

                                    For j = 0 To _Standpunkt.Höhen.Count - 1
                                        If _Standpunkt.Höhen(j).ist_Alt_Höhe = False AndAlso _Standpunkt.Höhen(j).Höhenstatus = Parameter.HST Then
                                            neue_Höhe = _Standpunkt.Höhen(j)
                                            Höhe_vorhanden = True
                                            Exit For
                                        End If
                                    Next

                                    If Höhe_vorhanden = False Then neue_Höhe = New Höhe

                                    neue_Höhe.Höhenstatus = Parameter.HST
                                    neue_Höhe.Punkt_ID = _Standpunkt.ID
                                    neue_Höhe.cs = Höhe_Standpunkt
                                    neue_Höhe.ist_Alt_Höhe = False

                                    If Höhe_vorhanden = False Then _Standpunkt.Höhen.Add(neue_Höhe)

                                    Funktionen.Punkt_Global_aktualisieren(_Standpunkt, False, False, -1)
                                    _Standpunkt_Höhe = neue_Höhe

                                ElseIf _Standpunkt_Höhe.cs <> Höhe_Standpunkt Then
                                    ' Otherwise the entry with the same ID in the point's list
                                    ' gets the new value, and the point is saved only when the
                                    ' value actually changed.
                                    For j = 0 To _Standpunkt.Höhen.Count - 1
                                        If _Standpunkt.Höhen(j).ID = _Standpunkt_Höhe.ID Then
                                            _Standpunkt.Höhen(j).cs = Höhe_Standpunkt
                                            _Standpunkt_Höhe = _Standpunkt.Höhen(j)
                                            Exit For
                                        End If
                                    Next
                                    Funktionen.Punkt_Global_aktualisieren(_Standpunkt, False, False, -1)
                                End If
                            End If

                            ' The current point is then computed from the station position, the
                            ' chosen height and the mean orientation, even when no height was
                            ' saved.
                            Berechne_örtliche_Koordinaten(_Polarpunkte(i), _Standpunkt_Lage.X, _Standpunkt_Lage.Y, Höhe_Standpunkt, True, mittlere_Orientierung, False)
                    End Select
                End If
            Next

        Catch ex As Exception
            ' Any failure is reported in the error dialog and the method returns normally, so
            ' callers cannot tell a failed pass from a finished one.
            Fehlerdialog(ex, "Fehler bei der Neuberechnung (polar)!")
        End Try

    End Sub

End Class
