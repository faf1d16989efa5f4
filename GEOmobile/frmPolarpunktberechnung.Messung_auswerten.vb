' Polls a running tachymeter measurement from a form timer and turns the finished result into form
' and point data. While the measurement thread runs, each tick blinks the heading, shows a missing
' driver connection and opens or closes a prism-search wait window. Once the thread reports
' completion, the tick handles errors and failed automatic login. It then routes the direction,
' distance and zenith values to the axis-stakeout, straight-angle, E-mode or normal polar-point
' path. Channel-prism points take two measurements, lower then upper prism, and the pair is
' checked against a configured prism spacing and tolerance.
Imports System.IO.Ports

Imports System.Runtime.InteropServices
Imports NorbeTia.Tachymeter

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Klassenuweite Deklaration"

#End Region


#Region " Messung auslösen "
    ''' <summary>
    ''' Runs repeatedly while a measurement is active; the measurement thread reports through the
    ''' _Messung_* fields, and this handler evaluates them once _Messung_Thread_abgeschlossen is
    ''' set.
    ''' </summary>
    Private Sub tmr_Messung_Tick(sender As Object, e As EventArgs) Handles tmr_Messung.Tick
        ' The timer stays stopped for the whole tick, so Application.DoEvents and the dialogs
        ' below cannot raise a nested tick; it is restarted only at the end.
        tmr_Messung.Enabled = False

        'Headerzeile anpassen:
        Dim cHeader As String = String.Empty
        If _Messung_ATR_aktiviert Then
            cHeader = "MESS. [FZ]"
        Else
            cHeader = "MESSUNG"
        End If
        ' A prism additive constant, when present, replaces the generic heading and keeps the "
        ' [FZ]" suffix when ATR is active.
        If _Messung_Prisma IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(_Messung_Prisma.Additionskonstante) Then
            cHeader = _Messung_Prisma.Additionskonstante
            If _Messung_ATR_aktiviert Then
                cHeader &= " [FZ]"
            End If
        End If
        If Not _Messung_im_Absteckungmodus Then
            ' Each tick swaps the text between the heading and an empty string, so the heading
            ' blinks at the timer interval.
            Me.HeaderMessung.Text = If(Me.HeaderMessung.Text = "", cHeader, "")
            Me.Header_pnl_SG_MessungLäuft.Text = If(Me.Header_pnl_SG_MessungLäuft.Text = "", cHeader & " LÄUFT", "")
        Else
            Me.HeaderMessungAbsteckmodus.Text = If(Me.HeaderMessungAbsteckmodus.Text = "", cHeader, "")
        End If
        ' Only the Brimeto TPSDK driver is checked for connection. While it is not connected,
        ' "VERBINDE" blinks in place of the heading set above.
        If Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber Then
            If Not CType(Globale_Objekte.Tachymetertreiber, Brimeto_TPSDK_Tachymeter).ist_verbunden() Then
                If Not _Messung_im_Absteckungmodus Then
                    Me.HeaderMessung.Text = If(_Messung_Verbindungsstatus, "", "VERBINDE")
                    Me.Header_pnl_SG_MessungLäuft.Text = If(_Messung_Verbindungsstatus, "", "VERBINDE")
                Else
                    Me.HeaderMessungAbsteckmodus.Text = If(_Messung_Verbindungsstatus, "", "VERBINDE")
                End If
                ' Flipping the flag after writing makes the next tick show the other state, so the
                ' connection warning blinks.
                _Messung_Verbindungsstatus = Not _Messung_Verbindungsstatus
            End If
        End If

        'Info-Fenster 'Prisma suchen' anzeigen bzw. schließen:
        If Globale_Objekte.Tachymetertreiber.Prismensuche_läuft AndAlso Not _Messung_Thread_abgeschlossen Then
            If _Messung_ctrlPrismaSuchen Is Nothing Then
                Try
                    _Messung_ctrlPrismaSuchen = New ctrlBitteWarten
                    _Messung_ctrlPrismaSuchen.Starten(Globale_Objekte.myfrmPolarPunktBerechnung, 1, "Messung", "Prisma suchen / einloggen...", True, False)
                Catch ex As Exception
                    Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim Öffnen des 'Prisma suchen'-Fensters.", False)
                End Try
            Else
                ' With the window already open, pending messages are processed so it keeps
                ' repainting between ticks.
                Application.DoEvents()
            End If
        Else
            Try
                If _Messung_ctrlPrismaSuchen IsNot Nothing Then
                    _Messung_ctrlPrismaSuchen.Stoppen()
                    _Messung_ctrlPrismaSuchen.Dispose()
                    _Messung_ctrlPrismaSuchen = Nothing
                End If
            Catch ex As Exception
                Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim Schließen des 'Prisma suchen'-Fensters.", False)
            End Try
        End If

        If _Messung_Thread_abgeschlossen Then
            ' Clearing the flag here means the timer is not restarted at the end unless a call
            ' below sets Messung_läuft again.
            Messung_läuft = False
            If _Messung_Fehler IsNot Nothing Then
                Funktionen.Fehlerdialog(_Messung_Fehler, "Fehler bei der Messung!")
            Else
                If Not Globale_Objekte.Tachymetertreiber.automatisch_Einloggen_fehlgeschlagen() Then
                    Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_beendet_kurz)
                Else

                    Dim auto_Einloggen_erfolgreich As Boolean = False

                    ' Zeroing the three values makes every all-zero check below treat this run as
                    ' having no result, so no fields or point data are overwritten with stale
                    ' values.
                    _Messung_Richtung = 0.0
                    _Messung_Strecke = 0.0
                    _Messung_Zenit = 0.0

                    If Not _Messung_im_Absteckungmodus Then
                        Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen, auto_Einloggen_erfolgreich)
                    Else
                        If Me.txtPNR_Absteckung.Value IsNot Nothing Then
                            Dim x As String = Me.txtPNR_Absteckung.Value.ToString.Trim
                            ' A point number of "0" or blank means no stakeout target is chosen,
                            ' so the login menu is skipped and auto_Einloggen_erfolgreich stays
                            ' False.
                            If x <> "0" AndAlso x <> String.Empty Then
                                Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen, auto_Einloggen_erfolgreich)
                            End If
                        End If
                    End If

                    ' After a successful login, the measurement or the stakeout computation is
                    ' started again from within this tick.
                    If auto_Einloggen_erfolgreich Then
                        If Not _Messung_im_Absteckungmodus Then
                            Messung_auslösen()
                        Else
                            Absteckwerte_ermitteln_berechnen_und_anzeigen(False, False)
                        End If
                    End If
                End If
            End If

            'Messergebnis verarbeiten und anzeigen:
            Try
                If Not _Messung_im_Absteckungmodus Then
                    ' Axis stakeout and the straight-angle panel are handled entirely by their own
                    ' routines; Exit Sub leaves before the polar-point handling and before the
                    ' timer restart check at the end.
                    If Achsabsteckung_Modus Then
                        Achsabsteckungmodus_Messergebnisse_verarbeiten()
                        Panel_Achsabsteckung_Messwerte_anzeigen(True)
                        Exit Sub
                    End If

                    If Me.pnlGeradeWinkelMessung.Visible Then
                        If _Messung_Fehler Is Nothing Then
                            ' Only an exact 0.0, 0.0, 0.0 triplet counts as no result; a single
                            ' non-zero value, e.g. R=0, S=12.345, Z=0, counts as a measurement.
                            If _Messung_Richtung <> 0.0 OrElse _Messung_Strecke <> 0.0 OrElse _Messung_Zenit <> 0.0 Then
                                Dim Hgwm As New Polarpunkt.clsMessdaten
                                Hgwm.S = _Messung_Strecke
                                Hgwm.R = _Messung_Richtung
                                Hgwm.Z = _Messung_Zenit
                                GW_aktuelle_Messdaten = Hgwm
                            Else
                                GW_aktuelle_Messdaten = Nothing
                            End If
                        Else
                            GW_aktuelle_Messdaten = Nothing
                        End If
                        GW_Werte_aktualisieren()
                        Exit Sub
                    End If


                    If _Messung_Fehler Is Nothing Then
                        If _Messung_Richtung <> 0.0 OrElse _Messung_Strecke <> 0.0 OrElse _Messung_Zenit <> 0.0 Then
                            ' In E mode the E evaluation writes the text fields itself, comparing
                            ' the previous and the new direction.
                            If _Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.E Then
                                Messung_E_auswerten()
                            Else
                                ' During the upper-prism pass the text fields are left alone, so
                                ' they keep showing the lower prism's values.
                                If Not _Messung_Kanalpunkt_oberes_Prisma Then
                                    txtR.Value = _Messung_Richtung
                                    txtS.Value = _Messung_Strecke
                                    txtZ.Value = _Messung_Zenit
                                    SRZ_Visible(SRZ_Werte_vorhanden())
                                End If
                            End If

                            ' A normal point or the lower prism fills S/R/Z of the current point;
                            ' the upper-prism pass fills S2/R2/Z2, which
                            ' Kanalprisma_Messergebnisse_verarbeiten reads.
                            If Not _Messung_Kanalpunkt_oberes_Prisma Then
                                _Polarpunkte(Position_aktuell).Messdaten.S = _Messung_Strecke
                                _Polarpunkte(Position_aktuell).Messdaten.R = _Messung_Richtung
                                _Polarpunkte(Position_aktuell).Messdaten.Z = _Messung_Zenit
                            Else
                                _Polarpunkte(Position_aktuell).Messdaten.S2 = _Messung_Strecke
                                _Polarpunkte(Position_aktuell).Messdaten.R2 = _Messung_Richtung
                                _Polarpunkte(Position_aktuell).Messdaten.Z2 = _Messung_Zenit
                            End If
                            _Messung_aktueller_NP_durchgeführt = True
                        End If
                    End If

                    If _Messung_Fehler Is Nothing Then
                        If Me.cmbPunktcode.SelectedIndex <> -1 AndAlso Not _Neupunkt_Anzeige_wird_aufgebaut Then
                            Neupunktnummer_vorhanden_prüfen()
                        End If
                    End If
                    ' On an error or an empty result, focus returns to the new point number field.
                    If _Messung_Fehler IsNot Nothing OrElse (_Messung_Richtung = 0.0 AndAlso _Messung_Strecke = 0.0 AndAlso _Messung_Zenit = 0.0) Then
                        Me.txtPNR_N.SetFocus()
                    End If

                    If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kanalprisma Then
                        ' Either flag means the upper prism was just measured. Both are reset
                        ' before the pair is checked, because the check can set them again for a
                        ' remeasurement.
                        If _Messung_Kanalpunkt_oberes_Prisma OrElse _Messung_Kanalpunkt_Korrektur_Einzelprisma Then
                            _Messung_Kanalpunkt_oberes_Prisma = False
                            _Messung_Kanalpunkt_Korrektur_Einzelprisma = False
                            Kanalprisma_Messergebnisse_verarbeiten()
                        Else
                            ' After a valid lower-prism result the user is asked to aim at the
                            ' upper prism; on OK the flag routes the next result into S2/R2/Z2,
                            ' while Cancel leaves only the lower values stored.
                            If _Messung_Fehler Is Nothing AndAlso (_Messung_Richtung <> 0.0 OrElse _Messung_Strecke <> 0.0 OrElse _Messung_Zenit <> 0.0) AndAlso Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Oberes Prisma anzielen", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.Ok Then
                                _Messung_Kanalpunkt_oberes_Prisma = True
                                Messwerte_ermitteln_Start(False)
                            End If
                        End If
                    End If

                    'Solange die Messung nicht abgeschlossen ist, ist das Prisma anzuvisieren, daher kann die PNR-Suchmessung durchgeführt werden:
                    If _Messung_Strecke > 0.0 Then
                        PNR_Suchmessung()
                    End If
                End If

                ' The measure buttons are shown again only when the second page of DetailView1 is
                ' current.
                If Me.DetailView1.Pages(1).IsCurrent Then
                    Messbuttons_anzeigen(True)
                End If
            Catch ex As Exception
                Funktionen.Fehlerdialog(ex, "Fehler bei der Verarbeitung des Messergebnisses!")
            End Try
        End If

        ' The Exit Sub paths above skip this step, so the timer is not re-enabled from those
        ' paths.
        If Messung_läuft = True Then
            tmr_Messung.Enabled = True
        End If
    End Sub

    Private Sub Messung_E_auswerten()

        Dim R_Differenz As Double = CDbl(_Messung_Richtung - txtR.Value)
        Dim E_Wert As Double = CDbl(txtS.Value) * R_Differenz / (200 / Math.PI)

        txtR.Value = _Messung_Richtung

        ' The zenith is taken over only when this INI value is "1"; otherwise txtZ keeps its
        ' previous value.
        If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Messung_E_Winkel) = "1" Then
            txtZ.Value = _Messung_Zenit
        End If

        ' Any earlier E note is removed first, so repeated measurements do not pile up entries; a
        ' zero offset leaves the remark without one.
        txtBemerkungZielpunkt.Value = Bemerkung_E_Info_entfernen(CStr(txtBemerkungZielpunkt.Value))

        If E_Wert <> 0.0 Then
            txtBemerkungZielpunkt.Value = CStr(txtBemerkungZielpunkt.Value & " E=" & E_Wert.ToString("0.000")).Trim
        End If

        'Wird nur unmittelbar nach der Messung benötigt:
        Messmodus = _Messmodus_E_Cache
    End Sub

    ''' <summary>
    ''' From the lower (S1,R1,Z1) and upper (S2,R2,Z2) prism measurements, computes the mismatch
    ''' between the configured and the measured prism spacing, and optionally a point extrapolated
    ''' along the line through both prisms. Results come back through the ByRef parameters;
    ''' mittlere_Orientierung is added to both directions, and Reflektorhöhe and the configured rod
    ''' constant lengthen the extrapolation. On an exception a dialog is shown, and the outputs keep
    ''' whatever was assigned before the failure.
    ''' </summary>
    Private Shared Sub Kanalprisma_berechne_Koordinaten_und_Fehler(S1 As Double, R1 As Double, Z1 As Double, S2 As Double, R2 As Double, Z2 As Double,
            Optional ByRef Y As Double = 0.0, Optional ByRef X As Double = 0.0, Optional ByRef Z As Double = 0.0,
            Optional ByRef dFehlerUO As Double = 0.0, Optional Koordinaten_berechnen As Boolean = True, Optional mittlere_Orientierung As Double = 0.0,
            Optional Reflektorhöhe As Double = 0.0)
        Try
            Dim dPrismenabstand As Double = CDbl(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Kanal_Prismenabstand)) 'Prismenabstand h
            R1 = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(R1) : Z1 = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Z1) : R2 = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(R2) : Z2 = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Z2)  'sind die Winkel in der 1. Lage, werden sie in die 2. transfomiert
            Funktionen.ZweiteLage(R1, Z1)
            Funktionen.ZweiteLage(R2, Z2)
            R1 = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(R1) : Z1 = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Z1) : R2 = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(R2) : Z2 = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Z2)  'Zurückrechnen in Grad
            ' sin(zenith) times slope distance gives the horizontal distance, split into Y by sine
            ' and X by cosine of the oriented direction; the Waagerechte_Entfernung values hold
            ' cos(zenith) times slope distance, the vertical component.
            Dim Sinus_H1 As Double = Math.Sin(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Z1)) * S1
            Dim Y1 As Double = Math.Sin(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(R1 + mittlere_Orientierung)) * Sinus_H1
            Dim X1 As Double = Math.Cos(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(R1 + mittlere_Orientierung)) * Sinus_H1
            Dim Waagerechte_Entfernung_S1R1 As Double = Math.Cos(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Z1)) * S1
            Dim Sinus_H2 As Double = Math.Sin(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Z2)) * S2
            Dim Y2 As Double = Math.Sin(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(R2 + mittlere_Orientierung)) * Sinus_H2
            Dim X2 As Double = Math.Cos(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(R2 + mittlere_Orientierung)) * Sinus_H2
            Dim Waagerechte_Entfernung_S2R2 As Double = Math.Cos(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Z2)) * S2
            Dim Neigungswinkel_Y As Double
            Dim Neigungswinkel_X As Double
            ' Of the two results, Neigungswinkel_X is used below as a length, the horizontal prism
            ' separation, and Neigungswinkel_Y as an angle passed straight to Sin and Cos.
            Funktionen.Richtungswinkel(Neigungswinkel_X, Neigungswinkel_Y, Y2, X2, Y1, X1, False, Double.MaxValue)
            Dim dAbstandWaagerechteEntfernungen As Double = Math.Abs(Waagerechte_Entfernung_S1R1 - Waagerechte_Entfernung_S2R2)
            ' Combines horizontal separation and vertical difference by Pythagoras into the
            ' spatial prism spacing; e.g. 0.600 and 0.800 give 1.000.
            Dim dAbstandTotalstation_NeigungswinkelPrisma As Double = NorbeTia.Basis.Funktionen.fns(Math.Sqrt(Math.Pow(Neigungswinkel_X, 2) + Math.Pow(dAbstandWaagerechteEntfernungen, 2)))
            ' Positive when the measured spacing is shorter than configured; e.g. configured 1.000
            ' and measured 0.997 give 0.003.
            dFehlerUO = dPrismenabstand - dAbstandTotalstation_NeigungswinkelPrisma
            If Koordinaten_berechnen Then
                Dim dKanalstabkonstante As Double = CDbl(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Kanal_Kanalstabkonstante))
                Dim dBezugsGrösse_Fehler_verteilen As Double

                ' INI value "1" scales the extrapolation by the measured spacing; any other value
                ' uses the configured spacing.
                If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Kanal_FehlerVerteilen) = "1" Then
                    dBezugsGrösse_Fehler_verteilen = dAbstandTotalstation_NeigungswinkelPrisma
                Else
                    dBezugsGrösse_Fehler_verteilen = dPrismenabstand
                End If

                ' The factor (rod constant + reflector height + reference spacing) / reference
                ' spacing stretches the prism offset from the upper prism; e.g. constant 0.5,
                ' height 0 and spacing 1.0 give 1.5 times the horizontal separation along the
                ' bearing.
                Dim FehlerproportionalBildaufgang As Double = (dKanalstabkonstante + Reflektorhöhe + dBezugsGrösse_Fehler_verteilen) * Neigungswinkel_X / dBezugsGrösse_Fehler_verteilen
                Y = Y2 + Math.Sin(Neigungswinkel_Y) * FehlerproportionalBildaufgang
                X = X2 + Math.Cos(Neigungswinkel_Y) * FehlerproportionalBildaufgang
                ' The same factor is applied to the vertical difference, which is subtracted from
                ' the upper prism's vertical component.
                Z = Waagerechte_Entfernung_S2R2 - (dKanalstabkonstante + Reflektorhöhe + dBezugsGrösse_Fehler_verteilen) * dAbstandWaagerechteEntfernungen / dBezugsGrösse_Fehler_verteilen
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler bei der Kanalprismen-Berechnung!")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the current point's prism pair for the spacing error only, without coordinates, and
    ''' warns when the absolute error reaches the tolerance or the upper zenith exceeds the lower
    ''' one. With no warning, nothing further happens here.
    ''' </summary>
    Private Sub Kanalprisma_Messergebnisse_verarbeiten()
        Dim dFehler_UO As Double
        Try
            Dim dFehlerToleranz As Double = CDbl(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Kanal_Fehlertoleranz))
            Dim Hpp As Polarpunkt = _Polarpunkte(Position_aktuell)
            Dim S1 As Double = Hpp.Messdaten.S, R1 As Double = Hpp.Messdaten.R, Z1 As Double = Hpp.Messdaten.Z
            Dim S2 As Double = Hpp.Messdaten.S2, R2 As Double = Hpp.Messdaten.R2, Z2 As Double = Hpp.Messdaten.Z2
            Dim cWarnhinweis As String
            Dim Y As Double = 0.0, X As Double = 0.0, Z As Double = 0.0
            Kanalprisma_berechne_Koordinaten_und_Fehler(S1, R1, Z1, S2, R2, Z2, Y, X, Z, dFehler_UO, False, 0.0, 0.0)
            cWarnhinweis = String.Empty

            If Math.Abs(dFehler_UO) >= dFehlerToleranz Then
                cWarnhinweis &= "Prismenfehler UO: " & dFehler_UO.ToString("0.000") & "!" & Environment.NewLine & Environment.NewLine
            End If
            If Hpp.Messdaten.Z2 > Hpp.Messdaten.Z Then
                cWarnhinweis &= "Zenitwinkel oberes Prisma > unteres Prisma!"
            End If
            If cWarnhinweis <> String.Empty Then
                If Not _SRZ_Manuelle_Eingabe Then
                    ' Choices by index: 0 accepts the point through the add-button handler, 1
                    ' returns to the point number field, 2 remeasures both prisms starting from
                    ' the lower one with the flags still False, 3 remeasures only the upper prism.
                    Select Case Funktionen.Messagebox_mit_Auswahlliste_anzeigen(cWarnhinweis, 1, New String() {"OK", "Abbrechen", "U + O neu messen", "O neu messen"}, -1)
                        Case 0
                            'Übernehmen
                            cmdHinzu_Click(cmdHinzu, New EventArgs)

                        Case 1
                            'Abbrechen
                            Me.DetailView1.SelectedItem = Me.txtPNR_N
                            Me.DetailView1.Focus()
                            Me.txtPNR_N.SetFocus()

                        Case 2
                            'U + O neu messen
                            Messwerte_ermitteln_Start(False)

                        Case 3
                            'O neu messen
                            _Messung_Kanalpunkt_Korrektur_Einzelprisma = True
                            _Messung_Kanalpunkt_oberes_Prisma = True
                            Messwerte_ermitteln_Start(False)
                    End Select
                Else
                    ' For manually entered values only a plain notice is shown, without remeasure
                    ' options.
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen(cWarnhinweis, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If

            End If

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler bei der Verarbeitung der Kanalprismen-Messwerte!")
        End Try

    End Sub

#End Region


#Region " Achsabsteckung "
#Region " Variablenübergabe in die TemporäreSignale "
    ''' <summary>
    ''' Setting Nothing also hides the three improvement header controls; a non-null value leaves
    ''' their visibility unchanged.
    ''' </summary>
    Private Property Achsabsteckung_letzte_Aufnahme As Polarpunkt
        Get
            Return _Achsabsteckung_letzte_Aufnahme
        End Get
        Set(value As Polarpunkt)
            If value Is Nothing Then
                Me.Header_pnl_SG_Verbesserung.Visible = False
                Me.Header_pnl_SG_Verbesserung2.Visible = False
                Me.Header_pnl_SG_VerbesserungPic.Visible = False
            End If
            _Achsabsteckung_letzte_Aufnahme = value
        End Set
    End Property


#End Region

#Region " Anzeigefelder löschen "
    ''' <summary>
    ''' Resets the axis-stakeout readouts: coordinate and difference labels become empty, the two
    ''' height labels show "-", the images are removed and the improvement controls hidden.
    ''' </summary>
    Private Sub Achsabsteckung_Felder_leeren()
        Header_pnl_SG_dX.Text = ""
        Header_pnl_SG_dY.Text = ""
        Header_pnl_SG_dZ.Text = "-"
        Header_pnl_SG_X.Text = ""
        Header_pnl_SG_Y.Text = ""
        Header_pnl_SG_Z.Text = "-"

        Header_pnl_SG_dX_Pic.Image = Nothing
        Header_pnl_SG_dY_Pic.Image = Nothing
        Header_pnl_SG_dZ_Pic.Image = Nothing
        Header_pnl_SG_Y_Pic.Image = Nothing
        Me.Header_pnl_SG_Verbesserung.Visible = False
        Me.Header_pnl_SG_Verbesserung2.Visible = False
        Me.Header_pnl_SG_VerbesserungPic.Visible = False
    End Sub
#End Region

#End Region

End Class
