' Starts a measurement on the polar point form and sends it down one of three paths: continuous
' tracking from the instrument driver, a single instrument measurement via
' Messwerte_ermitteln_Start, or values typed into a dialog. Messung_auslösen is the entry point.
' It checks the point-number input and may offer a search for nearby points when the number is
' empty or "0". It may also ask about resetting or restoring the reflector height before it
' dispatches. Tracking is started by Messung_auslösen_Trackingmessung, refreshed by a 250 ms timer
' while Messung_läuft is True, and stopped by Messung_beenden_Trackingmessung, which unlocks the
' navigation buttons again. The manual path writes dialog values into txtS, txtR and txtZ, the GW
' data or the current _Polarpunkte entry, then runs the follow-up for Achsabsteckung, Kanalprisma
' or the point-number search.
Imports NorbeTia.Tachymeter
Imports NorbeTia.Basis


Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Branches on _SRZ_Manuelle_Eingabe. False takes values from the instrument, or from a dialog
    ''' when Messmodus is Man_Eingabe. True goes only through the dialog path. Any exception ends in
    ''' an error dialog instead of propagating to the caller.
    ''' </summary>
    Private Sub Messung_auslösen()
        Try
            ' Both Kanalpunkt flags are cleared on every trigger, before any early return below.
            _Messung_Kanalpunkt_Korrektur_Einzelprisma = False
            _Messung_Kanalpunkt_oberes_Prisma = False
            Parameter.ParentForm = Me
            ' The three GW data slots survive only while the GW panel is shown; otherwise earlier
            ' values are discarded.
            If pnlGeradeWinkelMessung.Visible = False Then
                _GW_Messdaten(0) = Nothing
                _GW_Messdaten(1) = Nothing
                _GW_Messdaten(2) = Nothing
            End If

            ' With a tracking-capable driver, a second trigger acts as a toggle: if tracking
            ' already runs it is stopped and nothing else happens.
            If Messmodus = Parameter.Messmodus.Tracking AndAlso Not Globale_Objekte.Tachymetertreiber Is Nothing AndAlso Globale_Objekte.Tachymetertreiber.I_Messung_im_Trackingmodus = True Then
                If Messung_Trackingmessung_aktiv() = True Then
                    Messung_beenden_Trackingmessung()
                    Return
                End If
            End If
            If _SRZ_Manuelle_Eingabe = False Then
                'SRZ-Messwerte über Instrument
                Aktualisiere_Detailview_Werte(True)

                ' In edit mode the number is completed first. The measurement then continues only
                ' for Man_Eingabe; every other mode ends here.
                If _Bearbeiten_Modus = True Then
                    PNR_Vervollständigen(False, False, True, False)
                    If Messmodus <> Parameter.Messmodus.Man_Eingabe Then Exit Sub
                End If

                ' An empty, Nothing or "0" number means a search for nearby points. That search
                ' needs a determined orientation; if it is not possible, a hint is shown and the
                ' cursor goes back to the number field.
                If txtPNR_N.Value Is Nothing OrElse txtPNR_N.Value = "0" OrElse txtPNR_N.Value = "" Then
                    '--> Suchmessung durchführen
                    If Not PNR_Suchmessung_möglich(True) Then
                        DetailView1.SelectedItem = txtPNR_N
                        txtPNR_N.SetFocus()
                        Exit Sub
                    End If
                End If
                If pnlGeradeWinkelMessung.Visible = False AndAlso Messmodus <> Parameter.Messmodus.Man_Eingabe Then
                    ' Warns before overwriting. A nonzero S or R means values exist, and the check
                    ' applies only when the current point is not the last entry of _Polarpunkte.
                    ' Focus returns to the number field whatever the answer.
                    If (Not txtS.Value = 0 OrElse Not txtR.Value = 0) AndAlso Position_aktuell < _Polarpunkte.Count - 1 Then
                        Dim antwort As MsgBoxResult = Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Es sind bereits Messwerte zum aktuellen Punkt vorhanden." & Environment.NewLine & Environment.NewLine & "Messung trotzdem auslösen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))
                        DetailView1.SelectedItem = txtPNR_N
                        txtPNR_N.SetFocus()
                        If antwort <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                    End If
                End If

                'PNR vervollständigen
                If pnlGeradeWinkelMessung.Visible = False AndAlso DetailView1.SelectedItem Is txtPNR_N Then
                    ' Only when the number field is selected: the number is completed, and if it
                    ' is still empty or "0", the search must be possible (this time without a
                    ' hint).
                    PNR_Vervollständigen(False, False, False, False)
                    If txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "" Then
                        If Not PNR_Suchmessung_möglich() Then
                            Exit Sub
                        End If
                    End If
                End If

                Try
                    ' In Absetzen mode a nonzero reflector height may be set to 0 after asking.
                    ' Errors in this block are swallowed, so the measurement still proceeds.
                    If Messmodus = Parameter.Messmodus.Absetzen AndAlso Not txtReflektorhöhe.Value = 0 Then
                        If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Reflektorhöhe auf 0 setzen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
                            txtReflektorhöhe.Value = 0
                        End If
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Absetzen re-arms the restore question. Otherwise the flag limits the
                    ' question to once for tracking at the last point with height 0.
                    If Messmodus = Parameter.Messmodus.Absetzen Then
                        _Reflektorhöhe_wiederherstellen_gefragt = False
                    End If
                    If _Reflektorhöhe_wiederherstellen_gefragt = False _
                                    AndAlso Messmodus = Parameter.Messmodus.Tracking _
                                    AndAlso txtReflektorhöhe.Value = 0 _
                                    AndAlso Position_aktuell = _Polarpunkte.Count - 1 Then
                        Dim letzte_Reflektorhöhe As Double = 0
                        If _Polarpunkte.Count > 2 Then
                            ' Walks back from the last entry, which at this position is the
                            ' current point, to the most recent nonzero height. With two or fewer
                            ' entries nothing is searched and no question is asked. Example:
                            ' heights 1.500, 1.700 and 0 give 1.700.
                            For i = _Polarpunkte.Count - 1 To 0 Step -1
                                letzte_Reflektorhöhe = _Polarpunkte(i).Reflektorhöhe
                                If letzte_Reflektorhöhe <> 0 Then Exit For
                            Next

                        End If

                        If letzte_Reflektorhöhe <> 0 Then
                            If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Reflektorhöhe wieder auf " & letzte_Reflektorhöhe.ToString("0.000") & " setzen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
                                txtReflektorhöhe.Value = letzte_Reflektorhöhe
                            End If
                            ' Set after asking regardless of the answer, so a "No" is not asked
                            ' again.
                            _Reflektorhöhe_wiederherstellen_gefragt = True
                        End If
                    End If
                Catch ex As Exception
                End Try

                DetailView1.SelectedItem = Nothing
                cmdHinzu.Focus()
                ' A leftover running flag is cleared before either starter sets it anew.
                If Messung_läuft = True Then Messung_läuft = False
                ' Three-way dispatch: tracking when the driver supports it, a single instrument
                ' measurement for every mode except Man_Eingabe, and the dialog for Man_Eingabe.
                If Messmodus = Parameter.Messmodus.Tracking AndAlso Not Globale_Objekte.Tachymetertreiber Is Nothing AndAlso Globale_Objekte.Tachymetertreiber.I_Messung_im_Trackingmodus = True Then
                    Messung_auslösen_Trackingmessung()
                ElseIf Messmodus <> Parameter.Messmodus.Man_Eingabe Then
                    Messwerte_ermitteln_Start(False)
                Else
                    Messung_auslösen_manuelle_Eingabe()
                    ' After the dialog the mode is switched back to the value held in
                    ' _Messmodus_E_Cache.
                    Messmodus = _Messmodus_E_Cache
                End If

            Else
                'manuelle Eingabe
                If pnlGeradeWinkelMessung.Visible = False AndAlso DetailView1.SelectedItem Is txtPNR_N Then
                    ' The manual path repeats the number completion and search check, but without
                    ' edit mode, the overwrite warning or the reflector height questions.
                    PNR_Vervollständigen(False, False, False, False)
                    '--> Suchmessung durchführen
                    If txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "" Then
                        If Not PNR_Suchmessung_möglich() Then
                            Exit Sub
                        End If
                    End If
                End If
                Messung_auslösen_manuelle_Eingabe()
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Auslösen der Messung!")
        End Try
    End Sub
    Private Shared Function Messung_Trackingmessung_aktiv() As Boolean
        ' Returns False when no driver exists, so callers need not test for Nothing first.
        If Not Globale_Objekte.Tachymetertreiber Is Nothing Then Return Globale_Objekte.Tachymetertreiber.Trackingmodus_aktiv
        Return False
    End Function

    ''' <summary>
    ''' Callers have already checked that Tachymetertreiber exists. On a successful switch-on, a
    ''' timer polls the values every 250 ms. Navigation, delete and photo are locked, while the
    ''' trigger button and number field stay usable so tracking can be stopped again. On failure a
    ''' message is shown and the stop routine restores the buttons.
    ''' </summary>
    Private Sub Messung_auslösen_Trackingmessung()
        HeaderMessung.Text = "TRACKING"
        Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_läuft_kurz)
        letzte_Messung_globale_Infos_zurücksetzen()
        Messung_läuft = True
        If Globale_Objekte.Tachymetertreiber.Trackingmodus_einschalten = True Then
            tmrTrackingmessung.Enabled = True
            tmrTrackingmessung.Interval = 250
            'Navigationsbuttons deaktivieren
            cmdLinksNeu.Enabled = False
            cmdRechtsNeu.Enabled = False
            cmdLöschen.Enabled = False
            cmdFoto.Enabled = False
            cmdMessung_I.Enabled = True
            txtPNR_N.Enabled = True
        Else
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Trackingmodus konnte nicht aktiviert werden.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Messung_beenden_Trackingmessung()
        End If
    End Sub
    Private Sub Messung_beenden_Trackingmessung()
        ' The timer is stopped first so no further tick reads driver values. Then the driver is
        ' switched off and the buttons locked at start are unlocked.
        tmrTrackingmessung.Enabled = False
        Globale_Objekte.Tachymetertreiber.Trackingmodus_ausschalten()
        Messung_läuft = False
        cmdLinksNeu.Enabled = True
        cmdRechtsNeu.Enabled = True
        cmdLöschen.Enabled = True
        cmdFoto.Enabled = True
    End Sub
    Private Sub tmrTrackingmessung_Tick(sender As Object, e As EventArgs) Handles tmrTrackingmessung.Tick
        ' Each tick copies the driver's current values into txtS, txtR and txtZ and toggles the
        ' header between "TRACKING" and empty, so the label blinks. Once Messung_läuft becomes
        ' False, the next tick stops tracking.
        If Messung_läuft = True Then
            txtS.Value = Globale_Objekte.Tachymetertreiber.Trackingmodus_S
            txtR.Value = Globale_Objekte.Tachymetertreiber.Trackingmodus_R
            txtZ.Value = Globale_Objekte.Tachymetertreiber.Trackingmodus_Z
            SRZ_Visible(True)
            HeaderMessung.Text = If(HeaderMessung.Text = "", "TRACKING", "")
        Else
            Messung_beenden_Trackingmessung()
        End If
    End Sub
    ''' <summary>
    ''' SRZ_über_manuelle_Eingabe_abfragen is given prefilled values. The code uses the arguments
    ''' after the call as the entered values, and the True return as confirmation.
    ''' </summary>
    Private Sub Messung_auslösen_manuelle_Eingabe()
        Dim s As Double
        Dim r As Double
        Dim z As Double

        If Messmodus <> Parameter.Messmodus.Messtrupp Then

            ' GW panel path. The dialog is prefilled from the current GW data, or with 0, 0 and
            ' 100 when none exists. Confirmed values become a new clsMessdaten. The early exit
            ' skips the button and SRZ visibility refresh at the end.
            If pnlGeradeWinkelMessung.Visible = True Then
                Dim messwerte As Polarpunkt.clsMessdaten
                z = 100
                If Not GW_aktuelle_Messdaten Is Nothing Then
                    s = GW_aktuelle_Messdaten.S
                    r = GW_aktuelle_Messdaten.R
                    z = GW_aktuelle_Messdaten.Z
                End If
                If SRZ_über_manuelle_Eingabe_abfragen(s, r, z, "") = True Then
                    messwerte = New Polarpunkt.clsMessdaten
                    messwerte.S = s
                    messwerte.R = r
                    messwerte.Z = z
                    GW_aktuelle_Messdaten = messwerte
                End If
                GW_Werte_aktualisieren()
                Exit Sub
            Else
                Dim S_Feld = txtS
                Dim S_Feld_Wert As Double
                S_Feld_Wert = S_Feld.Value

                Dim R_Feld = txtR
                Dim R_Feld_Wert As Double
                R_Feld_Wert = R_Feld.Value

                Dim Z_Feld = txtZ
                Dim Z_Feld_Wert As Double
                Z_Feld_Wert = Z_Feld.Value

                Dim Werte_erfasst As Boolean
                ' Only Kanalprisma points give this first dialog a caption, marking it as the
                ' lower prism.
                Werte_erfasst = SRZ_über_manuelle_Eingabe_abfragen(S_Feld_Wert, R_Feld_Wert, Z_Feld_Wert, If(Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kanalprisma, "Meßwerte (unteres Prisma)", ""))


                ' Written back to the fields whether or not the dialog was confirmed.
                Z_Feld.Value = Z_Feld_Wert
                R_Feld.Value = R_Feld_Wert
                S_Feld.Value = S_Feld_Wert
                If Werte_erfasst = True Then
                    'Letzte_Messung-Info
                    NorbeTia.Tachymeter.Globale_Objekte.Tachymeter_letzte_Messung_Datum = Now

                    If Achsabsteckung_Modus = True Then
                        cmdHinzu.Focus()
                        _Achsabsteckung_SRZ_manueller_Aufruf = True
                        Achsabsteckungmodus_Messergebnisse_verarbeiten()
                        Panel_Achsabsteckung_Messwerte_anzeigen(True)
                    ElseIf Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kanalprisma Then
                        ' For Kanalprisma, a second dialog asks for the upper prism, prefilled
                        ' from S2, R2 and Z2 of the current point. Only if it is confirmed are
                        ' both sets stored in the current entry and processed. Cancelling leaves
                        ' the entry unchanged and puts the cursor on the number field.
                        Dim S_Oben As Double = _Polarpunkte(Position_aktuell).Messdaten.S2
                        Dim R_Oben As Double = _Polarpunkte(Position_aktuell).Messdaten.R2
                        Dim Z_Oben As Double = _Polarpunkte(Position_aktuell).Messdaten.Z2
                        If SRZ_über_manuelle_Eingabe_abfragen(S_Oben, R_Oben, Z_Oben, "Meßwerte (oberes Prisma)") = True Then

                            _Polarpunkte(Position_aktuell).Messdaten.S2 = S_Oben
                            _Polarpunkte(Position_aktuell).Messdaten.R2 = R_Oben
                            _Polarpunkte(Position_aktuell).Messdaten.Z2 = Z_Oben
                            _Polarpunkte(Position_aktuell).Messdaten.S = txtS.Value
                            _Polarpunkte(Position_aktuell).Messdaten.R = txtR.Value
                            _Polarpunkte(Position_aktuell).Messdaten.Z = txtZ.Value

                            cmdHinzu.Focus()
                            Kanalprisma_Messergebnisse_verarbeiten()
                        Else
                            txtPNR_N.SetFocus()
                        End If
                    Else
                        ' Other codes run the point-number search. The flag is cleared right
                        ' after, so the next manual entry can search again.
                        PNR_Suchmessung()
                        _PNR_Suchmessung_durchgeführt = False
                        cmdHinzu.Focus()
                    End If
                Else
                    txtPNR_N.SetFocus()
                End If
            End If
        Else
            '-----------------------------------------------------
            '.Messung_auslösen
            '-----------------------------------------------------
            Dim strecke, richtung As Double
            ' Messtrupp path. The dialog is prefilled with txtS, a direction of 0 and a zenith of
            ' 100. Only direction and zenith are kept before Messung_E_auswerten; strecke is not
            ' stored.
            strecke = txtS.Value
            Dim zenit As Double = 100
            If SRZ_über_manuelle_Eingabe_abfragen(strecke, richtung, zenit, "") = True Then
                Me._Messung_Richtung = richtung
                Me._Messung_Zenit = zenit
                Messung_E_auswerten()
            End If
            cmdHinzu.Focus()
        End If

        ' Reached by every path except the GW panel. The measurement buttons reappear when page 1
        ' is current, and the S, R, Z fields show only when values exist.
        If DetailView1.Pages(1).IsCurrent = True Then
            Messbuttons_anzeigen(True)
        End If
        SRZ_Visible(SRZ_Werte_vorhanden())
    End Sub

    Private Function PNR_Suchmessung_möglich(Optional ggf_Hinweis_anzeigen As Boolean = False) As Boolean
        ' With a debugger attached, the search is always allowed and no hint is shown.
        If System.Diagnostics.Debugger.IsAttached = True Then Return True

        ' A mean orientation of exactly 0 counts as not determined unless a mivimextion has
        ' been done.
        Dim orientierung_festgelegt As Boolean = (_letzte_mittlere_Orientierung <> 0 OrElse _Trafo_durchgeführt)
        ' The hint appears only on request; the return value does not depend on it.
        If ggf_Hinweis_anzeigen = True AndAlso orientierung_festgelegt = False Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie eine PNR ein!" & Environment.NewLine & Environment.NewLine &
                                 "Die Suche nach in der Nähe befindlichen Punkten kann erst genutzt werden, wenn die Orientierung bestimmt wurde." & Environment.NewLine, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If
        Return orientierung_festgelegt
    End Function

    'Automatische PNR-Suchmessung (Suche im Umkreis) bei  PNR beliebig oder leer
    Private Sub PNR_Suchmessung()
        Try
            ' AndAlso binds tighter than OrElse. So the search runs when the number is empty, or
            ' when it is "0" and no search has been done yet; otherwise it returns at once.
            If Not (txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" AndAlso _PNR_Suchmessung_durchgeführt = False) Then Exit Sub
            _PNR_Suchmessung_durchgeführt = True
            ' The displayed values are first written into the current list entry, so its
            ' coordinates can be computed from them.
            Angezeigten_Polarpunkt_in_Liste_aktualisieren(False, False, True)
            ' The stored coordinates are the default. Only the three listed codes recompute them
            ' from the measurement.
            Dim Y_Koordinate As Double = _Polarpunkte(Position_aktuell).Y_Koordinate
            Dim X_Koordinate As Double = _Polarpunkte(Position_aktuell).X_Koordinate
            Select Case Punktcode_in_Combobox
                Case Berechnungsschritt.mögliche_Punktcodes.Bestehender_Punkt,
                         Berechnungsschritt.mögliche_Punktcodes.Neubestimmung,
                         Berechnungsschritt.mögliche_Punktcodes.Festpunkt
                    If chkFreieStationierung.Checked = True Then
                        ' Free stationing computes local coordinates without station coordinates
                        ' and with orientation 0. They are converted only if a mivimextion
                        ' exists.
                        Berechne_örtliche_Koordinaten(_Polarpunkte(Position_aktuell), Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False)
                        If _Trafo_durchgeführt = True Then
                            Globale_Objekte.myfrmMivimextion.Transformiere_Einzelpunkt(_Polarpunkte(Position_aktuell).X_Koordinate, _Polarpunkte(Position_aktuell).Y_Koordinate, _Polarpunkte(Position_aktuell).Z_Koordinate)
                        End If
                    Else
                        ' With a known station, local coordinates come from the station position
                        ' and the last mean orientation.
                        Berechne_örtliche_Koordinaten(_Polarpunkte(Position_aktuell), _Standpunkt_Lage.X, _Standpunkt_Lage.Y, Double.MinValue, True, _letzte_mittlere_Orientierung, False)
                    End If
                    Y_Koordinate = _Polarpunkte(Position_aktuell).Y_Koordinate
                    X_Koordinate = _Polarpunkte(Position_aktuell).X_Koordinate
            End Select

            Dim PNR As String
            PNR = Funktionen.PNR_im_Umkreis_suchen_mit_Auswahldialog(Y_Koordinate, X_Koordinate, 0)
            If Not PNR = "" Then
                ' A leading N or A is a marker. The Tag records whether it was A, and the marker
                ' is removed. Example: "A 1234" gives Tag True and value "1234".
                If PNR.StartsWith("N") OrElse PNR.StartsWith("A") Then
                    txtPNR_N.Tag = PNR.StartsWith("A")
                    PNR = PNR.Substring(1).Trim
                End If
                txtPNR_N.Value = PNR
                ' Next come the existing-number check, the prefill of the property fields using
                ' the A marker, and the SY/remark link for the current position.
                Neupunktnummer_vorhanden_prüfen()

                Funktionen.PNR_Eigenschaftsfelder_vorbelegen(
                                            CStr(txtPNR_N.Value), CBool(txtPNR_N.Tag), txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                Funktionen.Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, _Polarpunkte, Nothing, Position_aktuell, Nothing)
                cmdHinzu.Focus()
            Else
                ' No point was chosen, so focus goes back to the number field for typing.
                DetailView1.SelectedItem = txtPNR_N
                DetailView1.Focus()
                txtPNR_N.SetFocus()
            End If
        Catch ex As Exception
            ' Errors from coordinate computation or the search dialog end here instead of reaching
            ' the caller.
            Funktionen.Fehlerdialog(ex, "Fehler beim Suchen der nächsten PNR!")
        End Try
    End Sub

End Class
