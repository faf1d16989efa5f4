' Resets and switches the pages of the polar point form, and starts a tachymeter measurement on a
' background thread. Leeren clears the fields of a page depending on its arguments, and
' DetailView1_PageChanged discards pending measured values and sets which command buttons are
' visible for the new page. A press on a measurement button passes through MouseDown, MouseUp and,
' for a short press, cmdMessung_Click or cmdAbsteckung_FGRI_Click before Messung_auslösen runs.
' Messwerte_ermitteln_Start clears the shared result fields, starts Messwerte_ermitteln_Thread and
' enables tmr_Messung. The thread writes _Messung_Richtung, _Messung_Strecke, _Messung_Zenit,
' _Messung_erfolgreich and _Messung_Fehler, and sets _Messung_Thread_abgeschlossen only at the
' very end.
Imports System.Threading
Imports NorbeTia.Tachymeter
Imports NorbeTia.GNSS
Imports NorbeTia.Formeln.Funktionen
Imports MideVo_Controls
Imports System.Drawing
Imports NorbeTia.Schnittstellen.Schnittstellen_GlobaleObjekte
Imports NorbeTia.Basis_GlobaleObjekte
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis
Imports NorbeTia.Formeln

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region " Variablen locken / Dialog initialisieren etc."

    ''' <summary>
    ''' Clears the form page by page. Any block whose condition holds runs, and Reset defaults to
    ''' True, so a call with no arguments clears everything. To clear one page only, the caller must
    ''' pass Reset:=False: Leeren(False, 2) clears only the measurement page, and Leeren(False, 0)
    ''' clears pages 1 to 3 but skips the full reset block. Errors are reported in a dialog and are
    ''' not rethrown.
    ''' </summary>
    Private Sub Leeren(Optional ByVal Reset As Boolean = True,
                       Optional ByVal Nur_Seite_n As Integer = 0)
        Try
            ' Reset auslösen?
            If Nur_Seite_n = 0 OrElse Nur_Seite_n = 1 OrElse Reset = True Then

                ' The station fields are cleared when Nur_Seite_n is 0 or 1, or when Reset is
                ' True.
                _Zuletzt_Selektiertes_Control = Nothing

                _Standpunkt = Nothing
                _Standpunkt_Lage = Nothing
                _Standpunkt_Höhe = Nothing
                ' The label is cleared because the point panel uses it to show an error for the
                ' station point.
                Header1Pkt_X.Label = "" ' etwaigen Fehler des MideVo_PointPanel löschen
                Header1Pkt_Y.Label = "" ' "...
#If Not ANDROID Then
                Header1Pkt_X.LabelBackColor = System.Drawing.Color.Transparent
                Header1Pkt_Y.LabelBackColor = System.Drawing.Color.Transparent
#End If
                chkFortgesetzteMessung.Checked = False
                chkFreieStationierung.Checked = False
                txtPNR_1.Value = Nothing
                txtBeobachter.Value = ""
                txtBemerkungStandpunkt.Value = ""
                ' The height calculation checkbox is not simply unchecked. It is restored from the
                ' registry setting, and the default "1" leaves it checked.
                chkMitHöhenberechnung.Checked = Funktionen.RegRead_MIDEVO("Polar", "mit_Hoehenberechnung", "1") = "1"
                txtStandpunkthöhe.Value = 0
                txtInstrumentenhöhe.Value = 0

            End If

            ' 0 = nicht nur Seite 2
            '     Leeren Funktion bei der Initialisierung aufgerufen
            '     Reset-Button gedrückt
            ' 2 = soll zr. in Seite_2_initialisieren werden
            If Nur_Seite_n = 0 OrElse Nur_Seite_n = 2 OrElse Reset = True Then
                ' This block covers page 2, the target point entry, and runs when Nur_Seite_n is 0
                ' or 2, or when Reset is True.
                Messung_läuft = False
                _Zuletzt_Selektiertes_Control = Nothing
                cmbPunktcode.SelectedIndex = 0
                txtReflektorhöhe.Value = 0
                txtPNR_N.Value = Nothing
                txtPNR_N.Tag = False
                txtS.Value = 0
                txtR.Value = 0
                ' With manual S/R/Z entry the zenith field starts at 100, otherwise at 0. A zero
                ' zenith keeps cmdMessung_E hidden in Messbuttons_anzeigen.
                txtZ.Value = If(_SRZ_Manuelle_Eingabe, 100, 0)
                txtBemerkungZielpunkt.Value = ""
                txtSY.Value = Nothing
                txtABM.Value = Nothing
                txtDES.Value = Nothing
                txtGST.Value = Nothing
                txtKST.Value = Nothing
                cmbOA.SelectedIndex = 0
                txtLEH.Value = Nothing
                txtSE.Value = Nothing
                txtLEH_Hochformat.Value = Nothing
                txtSE_Hochformat.Value = Nothing
                SRZ_Visible(False)

                ' Outside edit mode, a valid default reflector height (one that is not NaN)
                ' replaces the 0 set just above.
                If _Bearbeiten_Modus = False AndAlso Not Double.IsNaN(Funktionen.Default_Reflektorhöhe) Then _
                    txtReflektorhöhe.Value = Funktionen.Default_Reflektorhöhe
            End If

            ' Absteckungsmodus ausschalten
            If Nur_Seite_n = 0 OrElse Nur_Seite_n = 3 OrElse Reset = True Then
                ' This block covers the axis stakeout page. It clears both axis points, whose
                ' index 0 is the start point A and index 1 the end point E, together with their
                ' offsets and the result headers.
                Achsabsteckung_Modus = False
                HeaderAPkt_X.Label = ""
                HeaderAPkt_Y.Label = ""
                HeaderEPkt_X.Label = ""
                HeaderEPkt_Y.Label = ""
#If Not ANDROID Then
                HeaderAPkt_X.LabelBackColor = System.Drawing.Color.Transparent
                HeaderAPkt_Y.LabelBackColor = System.Drawing.Color.Transparent
                HeaderEPkt_X.LabelBackColor = System.Drawing.Color.Transparent
                HeaderEPkt_Y.LabelBackColor = System.Drawing.Color.Transparent
#End If
                txtSG_Punkt_A.Value = Nothing
                txtSG_Punkt_E.Value = Nothing
                _Achsabsteckung_Punkt(0) = Nothing
                _Achsabsteckung_Punkt_Lagen(0) = Nothing
                _Achsabsteckung_Punkt_Höhen(0) = Nothing
                _Achsabsteckung_Punkt(1) = Nothing
                _Achsabsteckung_Punkt_Lagen(1) = Nothing
                _Achsabsteckung_Punkt_Höhen(1) = Nothing
                txtSG_Sollwert_X.Value = Nothing
                txtSG_Sollwert_Y.Value = Nothing
                txtSG_Sollwert_Z.Value = Nothing
                _Achsabsteckung_Achse_Maß_A = 0
                _Achsabsteckung_Achse_Maß_E = 0
                HeaderSG_Länge.Text = ""
                HeaderSG_Winkel.Text = ""
                HeaderSG_Strecke.Text = Nothing
                HeaderSG_Richtung.Text = Nothing

            End If


            ' Kompletten Dialog resetten
            If Reset = True Then
                ' The full reset returns to the first page and to the standard measuring mode.
                Messung_läuft = False
                _Zuletzt_Selektiertes_Control = Nothing
                DetailView1.CurrentPageIndex = 0

                Messmodus = Parameter.Messmodus.Richtung_Strecke_Zenit

                ' Liste aller Polarpunkte leeren
                _Polarpunkte.Clear()
                _Polarpunkte.TrimExcess()
                _Polarpunkte.Add(New Polarpunkt(_Default_LST, _Default_HST, 0))
                Position_aktuell = 0
                txtPNR_Absteckung.Value = ""
                Achsabsteckung_Modus = False
                _letzte_mittlere_Orientierung = 0

                ' The control points of the last free stationing and every transformation state
                ' are reset, with scale 1.0 and residual distribution turned on.
                _letzte_Paßpunkte_freie_Stationierung.Clear()
                _letzte_Paßpunkte_freie_Stationierung.TrimExcess()

                _Trafo_durchgeführt = False
                _Trafo_Maßstab = 1.0
                _Trafo_Restklaffen_verteilen = True
                _Trafo_PNR_Liste_Ursprung.Clear()
                _Trafo_PNR_Liste_Ziel.Clear()
                _Trafo_PNR_Liste_Aktiv.Clear()
                _Trafo_PNR_Liste_Ursprung.TrimExcess()
                _Trafo_PNR_Liste_Ziel.TrimExcess()
                _Trafo_PNR_Liste_Aktiv.TrimExcess()

                ' Prüfen, ob "Fortgesetzte Messung LÖschen" angezeigt werden kann
                Fortgesetzte_Messung_möglich_prüfen()

            End If

            ' LST im freien Modus neu auslesen
            ' 10.10.2016
            _lokaler_LST_laut_INI = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Lokaler_LST)

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Zurücksetzen des Dialogs!")
        End Try
#If Not ANDROID Then
        ' The form is re-enabled after the Try block, so it is enabled again even when clearing
        ' failed.
        Me.Enabled = True
#End If

    End Sub

    ''' <summary>
    ''' Shows or hides the measurement buttons. cmdMessung_E is shown only when S, R and Z are all
    ''' non-zero, and then it replaces cmdMessung_GW. For example, S=10, R=50, Z=100 shows E and
    ''' hides GW, while Z=0 shows GW and not E.
    ''' </summary>
    Private Sub Messbuttons_anzeigen(ByVal Anzeigen As Boolean)

        cmdMessung_GW.Visible = Anzeigen
        cmdMessung_E.Visible = If(Anzeigen, CBool(txtS.Value <> 0 AndAlso txtR.Value <> 0 AndAlso txtZ.Value <> 0), False)
        If cmdMessung_E.Visible Then cmdMessung_GW.Visible = False
        cmdMessung_I.Visible = Anzeigen
        cmdMessung_R.Visible = Anzeigen
        cmdMessung_W.Visible = Anzeigen

    End Sub

    ''' <summary>
    ''' The three height inputs can only be edited while the height calculation is switched on.
    ''' </summary>
    Private Sub chkMitHöhenberechnung_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles chkMitHöhenberechnung.Changed

        txtStandpunkthöhe.Enabled = chkMitHöhenberechnung.Checked
        txtInstrumentenhöhe.Enabled = chkMitHöhenberechnung.Checked
        txtReflektorhöhe.Enabled = chkMitHöhenberechnung.Checked

    End Sub

    ''' <summary>
    ''' Runs on every page change. Any measured values not yet taken over are discarded first.
    ''' Pages(1) is the measurement page, Pages(2) the stakeout page and Pages(3) the axis stakeout
    ''' page, and each one gets its own set of visible buttons.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged

        Try

            ' ALLE MÖGLICHEN MESSWERTE VERWERFEN
            Messwerte_verwerfen()

            Dim Messbuttons As Boolean = CBool(DetailView1.Pages(1).IsCurrent)       ' zeige die Messbuttons auf der Seite 2
            cmdHinzu.Visible = Messbuttons
            cmdLinksNeu.Visible = Messbuttons
            cmdLöschen.Visible = Messbuttons
            cmdRechtsNeu.Visible = Messbuttons
            Messbuttons_anzeigen(Messbuttons)
            ' The four line, arc and dialog buttons appear only on the measurement page and only
            ' when the topography mode is set to index 1.
            cmdAGLinienarten.Visible = Messbuttons AndAlso cmbTopografieModus.SelectedIndex = 1
            cmdAGLinienfunktion.Visible = Messbuttons AndAlso cmbTopografieModus.SelectedIndex = 1
            cmdAGBogenfunktion.Visible = Messbuttons AndAlso cmbTopografieModus.SelectedIndex = 1
            cmdAGDialog.Visible = Messbuttons AndAlso cmbTopografieModus.SelectedIndex = 1

            Dim Messbuttons_Achsabsteckung As Boolean = CBool(DetailView1.Pages(3).IsCurrent)
            cmdSG_OK.Visible = Messbuttons_Achsabsteckung
            cmdSG_Abbrechen.Visible = Messbuttons_Achsabsteckung
            cmdAchse_Hinzu.Visible = Messbuttons_Achsabsteckung
            cmdAchse_Löschen.Visible = Messbuttons_Achsabsteckung
            cmdAchse_Maße.Visible = Messbuttons_Achsabsteckung

            Dim Messbuttons_Absteckung As Boolean = CBool(DetailView1.Pages(2).IsCurrent)
            cmdAbsteckung_Übernehmen.Visible = Messbuttons_Absteckung
            cmdAbsteckung_Abbrechen.Visible = Messbuttons_Absteckung
            cmdAbsteckung_R.Visible = Messbuttons_Absteckung
            cmdAbsteckung_I.Visible = Messbuttons_Absteckung
            ' The tracking button also needs a tachymeter driver that reports tracking support.
            cmdAbsteckung_T.Visible = Messbuttons_Absteckung AndAlso (Globale_Objekte.Tachymetertreiber IsNot Nothing AndAlso Globale_Objekte.Tachymetertreiber.unterstützt_Trackingmodus)
            cmdAbsteckung_Anfahren.Visible = Messbuttons_Absteckung

            ' Initialisierung der Absteckung! Nach dem Wechsel in diese Page erfolgt immer ein Automatischer Seitenwechsel
            If Messbuttons_Absteckung Then
                ' When the last list entry already has S/R/Z data, the next point will be a new
                ' entry, so the position shown is Count + 1. For example, with 3 entries and data
                ' in the last one, the label shows position 4; without data, it shows 3.
                If _Polarpunkte(_Polarpunkte.Count - 1).Messdaten_SRZ_vorhanden Then
                    HeaderAbsteckungPosition.Label = Funktionen.Neupunktposition_Buttontext(_Polarpunkte.Count + 1,
                                                                                            _Polarpunkte.Count + 1)
                Else
                    HeaderAbsteckungPosition.Label = Funktionen.Neupunktposition_Buttontext(_Polarpunkte.Count,
                                                                                            _Polarpunkte.Count)
                End If
                Absteckung_Differenzen_anzeigen(False)
                ' The LostFocus handler is called directly to complete the stakeout point number.
                ' The flag is raised only for this call and cleared right after it.
                _PNR_wird_vervollständigt = True
                txtPNR_Absteckung_LostFocus(txtPNR_Absteckung, New Renvaren.Controls.DetailView.ItemEventArgs)
                _PNR_wird_vervollständigt = False

                ' Focus goes to the measurement button that fits the current mode, or back to the
                ' point number input if no stakeout point could be found.
                If _Absteckpunkt_Lage IsNot Nothing Then
                    Select Case Messmodus
                        Case Parameter.Messmodus.Richtung_Strecke_Zenit
                            cmdAbsteckung_I.Focus()
                        Case Else
                            cmdAbsteckung_R.Focus()
                    End Select
                Else
                    txtPNR_Absteckung.SetFocus()
                End If
            End If

            If DetailView1.Pages(1).IsCurrent Then
                ' Seite 2 gefällt?

                If txtPNR_1.Text.Trim = String.Empty OrElse
                   txtPNR_1.Text.Trim = "0" Then
                    ' Die Stationierung kann erst eröffnet werden, wenn eine Pnr. eingegeben wurde!

                    DetailView1.Pages(0).Show()
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie die Standpunktnummer ein.",
                                                                       MessageBoxButtons.OK,
                                                                       MessageBoxDefaultButton.Button1,
                                                                       MessageBoxIcon.Information)
                    DetailView1.SelectedItem = txtPNR_1
                    Exit Sub

                End If

                ' Berechnung_Ausgangswerte_Speichern
                ' 22.3.2022
                ' Info: Hier soll nur zwischendurch gespeichert werden, wenn sich die Daten (wirklich) geändert haben!
                If Me.Visible AndAlso _Seite1_dirty Then
                    Berechnung_Ausgangswerte_Speichern()

                    ' Wurde eine Eingabe geändert, wurde schon neu berechnet
                    If _Seite1_dirty_und_neu_berechnen Then
                        Punkte_neu_berechnen(True)

                    End If
                    _Seite1_dirty = False
                    _Seite1_dirty_und_neu_berechnen = False
                End If
            ElseIf DetailView1.Pages(2).IsCurrent Then
                ' Seite 3 gefällt?

                Initialisiere_Absteckungsmodus(True)

                _Seite1_dirty = False
                _Seite1_dirty_und_neu_berechnen = False
            Else
                ' Alle anderen Seiten gefallen

                ' Enabled nur auf True ändern, wenn bereits Messdaten vorhanden sind!
                cmdNeuAuswerten.Enabled = (_Polarpunkte.Count > 1 OrElse chkFortgesetzteMessung.Checked)
                _Seite1_dirty = False
                _Seite1_dirty_und_neu_berechnen = False
            End If

            LinExzArt_Anzeige_aktualisieren()

            ' The camera button is shown on the measurement page and on the stakeout page.
            cmdFoto.Visible = Messbuttons OrElse Messbuttons_Absteckung
            Kamera_Button_anpassen()

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Wechseln der Seite!")
        End Try

    End Sub

    ''' <summary>
    ''' The label of the eccentricity field depends on whether the parameter marks it as slanted
    ''' (LES) or horizontal (LEH). The same text is copied to the portrait field and to the stakeout
    ''' field so all three stay the same.
    ''' </summary>
    Private Sub LinExzArt_Anzeige_aktualisieren()

        If Globale_Objekte.Parameter.LinExzArt_ist_schräg Then
            txtLEH.Label = "&LES:"
        Else
            txtLEH.Label = "&LEH:"
        End If
        txtLEH_Hochformat.Label = txtLEH.Label

        txtAbsteckung_LEH.Label = txtLEH.Label
    End Sub

    ''' <summary>
    ''' With anzeigen False the difference texts and direction images are cleared and hidden, and
    ''' with True they are only made visible. The height difference stays empty and is drawn in the
    ''' disabled color whenever the height calculation is switched off.
    ''' </summary>
    Private Sub Absteckung_Differenzen_anzeigen(ByVal anzeigen As Boolean)

        Try
            If anzeigen = False Then
                HeaderAbsteckungDL.Text = ""
                HeaderAbsteckungDQ.Text = ""
                HeaderAbsteckungDZ.Text = ""
                HeaderAbsteckungDQPic.Image = Nothing
                HeaderAbsteckungDLPic.Image = Nothing
                HeaderAbsteckungDZPic.Image = Nothing
            End If

            HeaderAbsteckungDLPic.Visible = anzeigen
            HeaderAbsteckungDQPic.Visible = anzeigen
            HeaderAbsteckungDZPic.Visible = anzeigen
            If chkMitHöhenberechnung.Checked = False Then
                HeaderAbsteckungDZ.Text = ""
#If Not ANDROID Then
                HeaderAbsteckungDZ.LabelForeColor = DetailView1.DisabledForeColor
#End If
            Else
#If Not ANDROID Then
                HeaderAbsteckungDZ.LabelForeColor = DetailView1.ForeColor
#End If
            End If

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler bei der Anzeige der Differenzen (Absteckung)!")
        End Try

    End Sub

    ''' <summary>
    ''' Moves to the measurement page. PageChanged can send the view back to page 0 when the station
    ''' number is missing, so the focus moves to the new point number only if the switch actually
    ''' happened.
    ''' </summary>
    Private Sub cmdSeiteWechseln_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdSeiteWechseln.Clicked

        DetailView1.CurrentPageIndex = 1
        If DetailView1.CurrentPageIndex <> 0 Then
            DetailView1.SelectedItem = txtPNR_N
            txtPNR_N.SetFocus()
        End If

    End Sub

#Region "Messbuttons"

    ''' <summary>
    ''' The E button keeps the current mode in _Messmodus_E_Cache before switching to E_Modus. The
    ''' other buttons only set their mode, and any other sender leaves Messmodus unchanged. The
    ''' stakeout remark of the current point is cleared before the measurement starts.
    ''' </summary>
    Private Sub cmdMessung_Click(ByVal sender As Object)

        If sender Is cmdMessung_E Then
            _Messmodus_E_Cache = Messmodus
            Messmodus = Parameter.Messmodus.E_Modus
        ElseIf sender Is cmdMessung_I Then
            Messmodus = Parameter.Messmodus.Richtung_Strecke_Zenit
        ElseIf sender Is cmdMessung_R Then
            Messmodus = Parameter.Messmodus.Richtung_Strecke_Zenit_Reflektorlos
        ElseIf sender Is cmdMessung_W Then
            Messmodus = Parameter.Messmodus.Richtung_Horizontal_Strecke
        End If

        DetailView1.Focus()
        DetailView1.SelectedItem = txtPNR_N
        txtPNR_N.SetFocus()
        _Polarpunkte(Position_aktuell).Bemerkung_zur_Absteckung = String.Empty

        Messung_auslösen()

    End Sub

    Private Sub cmdMessung_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdMessung_I.MouseDown, cmdMessung_R.MouseDown, cmdMessung_W.MouseDown, cmdMessung_E.MouseDown, cmdAbsteckung_I.MouseDown, cmdAbsteckung_R.MouseDown, cmdAbsteckung_T.MouseDown

        _cmd_Messung_MouseUp_ignorieren = False

        If sender Is cmdAbsteckung_T Then

            ' Wurde der T-Button während einer aktiven Tracking-Messung betätigt, wird der Trackingmodus abgebrochen!
            If Messung_Trackingmessung_aktiv() Then
                _Trackingmodus_abbrechen = True
                _cmd_Messung_MouseUp_ignorieren = True
                Exit Sub
            End If

        ElseIf sender Is cmdMessung_I AndAlso Messung_Trackingmessung_aktiv() Then

            ' Falls Messung im Trackingmodus läuft ==> Messung anhalten!
            _cmd_Messung_MouseUp_ignorieren = True
            Messung_beenden_Trackingmessung()
            Exit Sub

        End If

#If Not ANDROID Then
        _cmd_Messung_MouseDown.Reset()
        _cmd_Messung_MouseDown.Start()
#End If

    End Sub

    Private Sub cmdAbsteckung_I_Rechtsklick(sender As MideVo_Controls.ImageButton_MideVo) Handles cmdMessung_I.Rechtsklick, cmdMessung_R.Rechtsklick,
            cmdMessung_W.Rechtsklick, cmdMessung_E.Rechtsklick,
            cmdAbsteckung_I.Rechtsklick, cmdAbsteckung_R.Rechtsklick,
            cmdAbsteckung_T.Rechtsklick, cmdMessung_GW.Rechtsklick
        ' Hinweis: bei cmdMessung_GW wird dieses Event nicht ausgelöst!

        If _cmd_Messung_MouseUp_ignorieren Then Exit Sub

        If Globale_Objekte.Tachymetertreiber Is Nothing Then
            ' Ohne Treiber wird kein Menü angezeigt.
        ElseIf Not Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber Then
            Select Case Globale_Objekte.Tachymetertreiber.Tachymetertyp
                Case Tachymeter_Basis.eTachymetertypen.Brimeto_R10__Statuslogic_,
                     Tachymeter_Basis.eTachymetertypen.Brimeto_S6__Trinity_GNSS___T,
                     Tachymeter_Basis.eTachymetertypen.Brimeto_S6__Trinity_GNSS_,
                     Tachymeter_Basis.eTachymetertypen.Brimeto_S9_GNSS_,
                     Tachymeter_Basis.eTachymetertypen.Topcon_IS_Serie

                Case Tachymeter_Basis.eTachymetertypen.Alrinor_Nova_TS50,
                     Tachymeter_Basis.eTachymetertypen.Alrinor_Nova_TS09,
                     Tachymeter_Basis.eTachymetertypen.Alrinor_Nova_TS60Plus,
                     Tachymeter_Basis.eTachymetertypen.Brimeto_APX
                    Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)

                Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1000,
                     Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie,
                     Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Byte_Ordering
                    Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)

                Case Tachymeter_Basis.eTachymetertypen.Brimeto_R10
                    Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)

                Case Tachymeter_Basis.eTachymetertypen.Brimeto_R12
                    Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)

            End Select
        Else
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        End If

        Aktualisiere_I_Button()

    End Sub

    ''' <summary>
    ''' A press shorter than 750 ms without ALT triggers a measurement, and so does any press when
    ''' the driver has no special menu. For example, a 400 ms press measures. A 900 ms press with
    ''' special menu support does nothing here.
    ''' </summary>
    Private Sub cmdMessung_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdMessung_I.MouseUp, cmdMessung_R.MouseUp, cmdMessung_W.MouseUp, cmdMessung_E.MouseUp, cmdAbsteckung_I.MouseUp, cmdAbsteckung_R.MouseUp, cmdAbsteckung_T.MouseUp
        _cmd_Messung_MouseDown.Stop()

        If _cmd_Messung_MouseUp_ignorieren Then Exit Sub

        If (_cmd_Messung_MouseDown.ElapsedMilliseconds < 750 AndAlso Not _KeyDown_ALT_gedrückt) OrElse Not Funktionen.Tachymetertreiber_unterstützt_Spezialmenü() Then
            Try
                ' The stakeout buttons use the stakeout handler, and all other buttons use the
                ' normal measurement handler.
                If sender Is cmdAbsteckung_I OrElse sender Is cmdAbsteckung_R OrElse sender Is cmdAbsteckung_T Then
                    cmdAbsteckung_FGRI_Click(sender)
                Else
                    cmdMessung_Click(sender)
                End If
            Catch ex As Exception
                Funktionen.Fehlerdialog(ex, "Fehler beim Auslösen der Messung!")
            End Try
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sets the values of the last measurement to MinValue or empty, so values from an earlier
    ''' measurement cannot be taken as those of the new one.
    ''' </summary>
    Private Shared Sub letzte_Messung_globale_Infos_zurücksetzen()

        NorbeTia.Tachymeter.Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante = Double.MinValue
        NorbeTia.Tachymeter.Globale_Objekte.Tachymeter_letzte_Messung_PPM = Double.MinValue
        NorbeTia.Tachymeter.Globale_Objekte.Tachymeter_letzte_Messung_Datum = Date.MinValue
        NorbeTia.Tachymeter.Globale_Objekte.Tachymeter_letzte_Messung_Prismenname = String.Empty

    End Sub

    ''' <summary>
    ''' Call this on the UI thread before each measurement. The shared result fields are cleared
    ''' before the thread starts, because the thread writes them and the timer reads them.
    ''' _Messung_im_Absteckungmodus is assigned only after Start. The background thread does not
    ''' keep the process alive when the application closes.
    ''' </summary>
    Private Sub Messwerte_ermitteln_Start(ByVal Absteckungsmodus As Boolean)
        Messung_läuft = True
        _Messung_Thread_abgeschlossen = False
        Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_läuft_kurz)

        ' Alle Tachymeterdaten zurücksetzen
        letzte_Messung_globale_Infos_zurücksetzen()

        _Messung_Fehler = Nothing
        _Messung_erfolgreich = False
        _Messung_ATR_aktiviert = False
        _Messung_Prisma = Nothing

        _Thread_Messwerte_ermitteln = New System.Threading.Thread(AddressOf Me.Messwerte_ermitteln_Thread)
        _Thread_Messwerte_ermitteln.IsBackground = True
        _Thread_Messwerte_ermitteln.Start()

        _Messung_im_Absteckungmodus = Absteckungsmodus

        ' tmr_Messung is enabled last. The thread reports the end of its work only through
        ' _Messung_Thread_abgeschlossen.
        tmr_Messung.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on the background thread. Any earlier measured values are discarded first. When no
    ''' driver is present, the measurement fails without an error object.
    ''' </summary>
    Private Sub Messwerte_ermitteln_Thread()
        Messwerte_verwerfen()

        Try
            If Globale_Objekte.Tachymetertreiber IsNot Nothing Then

                Select Case Messmodus
                    ' E mode always measures with horizontal direction and distance, not with the
                    ' mode stored in Messmodus.
                    Case Parameter.Messmodus.E_Modus
                        _Messung_erfolgreich = Globale_Objekte.Tachymetertreiber.Messen(Parameter.Messmodus.Richtung_Horizontal_Strecke,
                                                                                        _Messung_Richtung,
                                                                                        _Messung_Strecke,
                                                                                        _Messung_Zenit)

                    Case Else
                        ' Bei Messung ATR-Status auslesen
                        If Messmodus = Parameter.Messmodus.Richtung_Strecke_Zenit Then

                            ' ATR aktiviert?
                            _Messung_ATR_aktiviert = Globale_Objekte.Tachymetertreiber.ATR_Anzielhilfe_Status

                            If Globale_Objekte.Tachymetertreiber.unterstützt_Telemetrie Then
                                ' Vor der Messung wird geprüft, welches Prisma gewählt ist!
                                ' Genutzt wird dies bei der Trackingmessung!
                                Try
                                    _Messung_Prisma = Globale_Objekte.Tachymetertreiber.gewähltes_Prisma()
                                Catch ex As Exception
                                End Try
                            End If
                        End If

                        _Messung_erfolgreich = Globale_Objekte.Tachymetertreiber.Messen(Messmodus,
                                                                                        _Messung_Richtung,
                                                                                        _Messung_Strecke,
                                                                                        _Messung_Zenit)

                End Select

                ' A successful reading with a distance or direction but a zenith of 0 is rejected.
                ' For example, S=12.3, R=50, Z=0 fails, while a reading of all zeros passes this
                ' check.
                If _Messung_erfolgreich AndAlso (Not _Messung_Strecke = 0 OrElse Not _Messung_Richtung = 0) AndAlso
                        _Messung_Zenit = 0 Then
                    _Messung_erfolgreich = False     ' Bei Ni10 aufgetreten, wenn die Postion des Tachymeters falsch eingestellt ist
                    Messwerte_verwerfen()
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen(
                        "Messung nicht erfolgreich: " & System.Environment.NewLine & System.Environment.NewLine &
                        "Keinen Zenitwinkel vom Tachymeter erhalten!",
                        MessageBoxButtons.OK,
                        MessageBoxDefaultButton.Button1,
                        MessageBoxIcon.None)
                End If
            Else
                _Messung_erfolgreich = False
            End If
        Catch ex As Exception
            ' An aborted thread is treated as a failure without an error, while any other
            ' exception is stored for the UI side.
            If Not TypeOf ex Is Threading.ThreadAbortException Then _Messung_Fehler = ex
            _Messung_erfolgreich = False
        End Try

        If _Messung_erfolgreich = True Then
            ' The time of the measurement is stored only when the measurement succeeds.
            NorbeTia.Tachymeter.Globale_Objekte.Tachymeter_letzte_Messung_Datum = Now
        End If

        ' This flag is set last, after every result field has been written, so whoever checks it
        ' never sees half-written results.
        _Messung_Thread_abgeschlossen = True
    End Sub

#End Region

End Class
