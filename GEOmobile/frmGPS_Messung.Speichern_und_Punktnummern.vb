' Part of the GPS measurement form that saves measured points as calculation steps, resolves point
' numbers into point objects and sets up the stakeout target. Punkt_im_Punktspeicher_speichern
' first calls Berechnung_zu_aktuellem_Punkt_Speichern, which creates the Berechnung and the
' starting-values step on first use and then writes the current point as a step. Only after that
' does it decide, from the point code and the averaging state, whether the point also goes into
' the global point store. The picker buttons open the shared frmPunktmatrix dialog, which
' Berechnungszoom_initialisieren fills with this form's point numbers. The _Verarbeite_Tastendruck
' flag keeps the lost-focus handlers from running while such dialogs are open.
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls
Imports Microsoft.Win32
Imports NorbeTia.GNSS
Imports NorbeTia.Formeln
Imports NorbeTia.Tachymeter
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis
Imports InTheHand.Net.Sockets
Imports InTheHand.Net
Imports System.Management
Imports NorbeTia.Disto
Imports GEO_mobile.Aufmaß.AlleAufmaßDarstellungsarten
Imports Renvaren.Controls.AdvancedList





Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form


#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Rebuilds a GPS_Punkt from a stored calculation step by reading each property under its key:
    ''' text through hole_Wert, numbers through hole_Wert_Double and the oblique-measurement flag
    ''' through hole_Wert_Boolean. The step's ID is copied into BerechnungsschrittID so the point
    ''' stays linked to the step it came from. As a Shared function it reads no form state.
    ''' </summary>
    Private Shared Function Lese_Berechnungsschritt_GPS_Punkt(Schritt As Berechnungsschritt) As GPS_Punkt
        Dim GPS As New GPS_Punkt(0) With {
            .PNR = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1),
            .Punktcode_SelectedIndex = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index),
            .ABM = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart),
            .DES = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description),
            .GST = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit),
            .KST = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus),
            .SH = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Sollhöhe),
            .Bemerkung = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung),
            .Bemerkung_intern = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung_intern),
            .Bemerkung_zur_Absteckung = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung_zur_Absteckung),
            .OA = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
        }
        ' OA_SelectedIndex is derived from OA, so this must run after the initializer above has
        ' assigned OA.
        GPS.OA_SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(GPS.OA)
        GPS.SY = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
        GPS.X_Koordinate = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate)
        GPS.Y_Koordinate = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate)
        GPS.Z_Koordinate = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate)
        GPS.Antennenhöhe = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Antennenhöhe)
        GPS.Anzahl_der_Epochen = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Anzahl_der_Epochen)
        GPS.Datum = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Datum)
        GPS.Genauigkeit_Höhe = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Genauigkeit_Höhe)
        GPS.SV = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_SV)
        GPS.VRS = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_VRS)
        GPS.X_Koordinate_GPS = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_X_Koordinate)
        GPS.Y_Koordinate_GPS = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Y_Koordinate)
        GPS.Z_Koordinate_GPS = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Z_Koordinate)
        GPS.Geoidundulation = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Geoidundulation)
        GPS.HDOP = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_HDOP)
        GPS.VDOP = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_VDOP)
        GPS.PDOP = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_PDOP)
        GPS.KQ2D = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_2D)
        GPS.KQ3D = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_3D)
        GPS.Schrägmessung_durchgeführt = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Schrägmessung)
        ' All line captures are stored in the step as one XML string and are parsed back into
        ' objects here.
        GPS.Linienerfassungen = Linienerfassung.FromXMLString(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen))
        GPS.Foto_Dateinamen = Funktionen.Foto_Dateinamen_aus_Berechnungsschritt_ermitteln(Schritt)
        GPS.BerechnungsschrittID = Schritt.ID
        Return GPS
    End Function

    ''' <summary>
    ''' Saves the current point as a calculation step, then optionally publishes NP to the global
    ''' point store. A point number that is empty or "0" after trimming adds nothing and leaves both
    ''' counters unchanged. Neubestimmung always qualifies. Ignorieren qualifies only when
    ''' Messungen_gemittelt is set and averaged coordinates exist for that number. Any other code
    ''' never qualifies. A qualifying point also needs non-zero X and Y.
    ''' </summary>
    Private Sub Punkt_im_Punktspeicher_speichern(NP As GPS_Punkt, Messungen_gemittelt As Boolean)
        ' The step is written before the Nicht_Speichern check, so with that flag set the point is
        ' still recorded in the calculation and only the point-store update is skipped.
        Berechnung_zu_aktuellem_Punkt_Speichern()
        If Nicht_Speichern = True Then Exit Sub
        Dim Ins As Boolean
        Ins = False
        If NP.PNR.Trim = "" OrElse NP.PNR.Trim = "0" Then
            'Nichts hinzufügen
        Else
            Select Case NP.Punktcode_SelectedIndex
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    Ins = True
                Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    If Messungen_gemittelt = True AndAlso _PNR_gemittelte_Koordinaten.ContainsKey(NP.PNR) = True Then
                        Ins = True
                    End If
            End Select
            ' Both counters grow for every point with a real number, whatever its code. A point
            ' that is counted is therefore not necessarily inserted.
            Anzahl_Punkte_berechnet += 1
            NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
            ' A zero in either X or Y is treated as no position. For example, X=0, Y=5400000 is
            ' counted but not inserted.
            If Ins = True AndAlso NP.X_Koordinate <> 0 AndAlso NP.Y_Koordinate <> 0 Then
                ' The -1 values reach GPS_Neupunkt_zu_GeoIntPunkt unchanged when the point is not
                ' averaged or when the stored entry is Nothing.
                Dim GPS As Punkt, GPS_X As Double = -1, GPS_Y As Double = -1, GPS_Z As Double = -1
                If Messungen_gemittelt Then
                    Dim gem_Koords = _PNR_gemittelte_Koordinaten(NP.PNR)
                    If gem_Koords IsNot Nothing Then
                        ' The averaged coordinates go in crosswise: the averaged Y becomes GPS_X
                        ' and the averaged X becomes GPS_Y, while Z is passed as is. Keep this
                        ' pairing with the argument order of GPS_Neupunkt_zu_GeoIntPunkt.
                        GPS_X = gem_Koords.Y
                        GPS_Y = gem_Koords.X
                        GPS_Z = gem_Koords.Z
                    End If
                End If
                GPS = Funktionen.GPS.GPS_Neupunkt_zu_GeoIntPunkt(NP, GPS_X, GPS_Y, GPS_Z)
                Funktionen.Punkt_Global_aktualisieren(GPS, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the Berechnung only once, and only when a measurement stack index greater than 0 is
    ''' set; otherwise the field stays Nothing. It is saved at once so it has the ID that new steps
    ''' are attached to.
    ''' </summary>
    Private Sub Berechnung_Anlegen()
        If _Berechnung_zum_Bearbeiten Is Nothing Then
            If MeßstapelIndex > 0 Then
                _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.GPS_erfassen)
                _Berechnung_zum_Bearbeiten.Speichern()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the starting-values step: the topography mode (combo index 1 means on) and the axis
    ''' start and end point numbers. Each field's Tag is stored as its old-point flag. An existing
    ''' step object is reused; otherwise a new one is created under the Berechnung's ID. Errors are
    ''' shown in a dialog and not passed on.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()
        Try
            Dim Schritt = _Berechnung_Ausgangswerte
            If _Berechnung_Ausgangswerte Is Nothing Then
                Schritt = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte)
            End If
            Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Topographie, cmbTopografieModus.SelectedIndex = 1)

            Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1, txtSG_Punkt_A.Value)
            Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1_ist_Altpunkt, txtSG_Punkt_A.Tag)
            Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2, txtSG_Punkt_E.Value)
            Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2_ist_Altpunkt, txtSG_Punkt_E.Tag)

            Schritt.Speichern()
            ' The field is assigned only after a successful save, so after a failure it keeps its
            ' previous value and the next call tries again.
            _Berechnung_Ausgangswerte = Schritt
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Speichern der Ausgangswerte der Berechnung!")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: Berechnung first, then starting values, then the point step, because each
    ''' step needs the Berechnung's ID.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()
        If _Berechnung_Ausgangswerte Is Nothing Then
            Call Berechnung_Ausgangswerte_Speichern()
        Else
            ' When the starting values already exist, only a changed topography flag is re-saved.
            ' The axis point numbers are not updated on this path.
            If _Berechnung_Ausgangswerte.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Topographie) <> (cmbTopografieModus.SelectedIndex = 1) Then
                _Berechnung_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Topographie, cmbTopografieModus.SelectedIndex = 1)
                _Berechnung_Ausgangswerte.Speichern()
            End If
        End If
        ' The point at Position_aktuell is converted and saved. The new step ID is written back
        ' onto that point so it stays linked to its step.
        Dim Schrit = Funktionen.GPS.GPS_Punkt_als_Berechnungsschritt(_GPS_Punkte(Position_aktuell), _Berechnung_zum_Bearbeiten)
        Schrit.Speichern()
        _GPS_Punkte(Position_aktuell).BerechnungsschrittID = Schrit.ID
    End Sub

#End Region

#Region "Punktnummerbehandlung -> Events"

    ''' <summary>
    ''' One handler serves five picker buttons. The flag is set before the dialog so focus changes
    ''' during it are ignored by the lost-focus handlers. The axis start button asks for two points
    ''' with roles A or E. The axis end button asks for one point with role E. The other buttons ask
    ''' for one point with no role limit (Nothing).
    ''' </summary>
    Private Sub cmdPNR_Clicked(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_N.Clicked, cmdPNR_Absteckung.Clicked, cmdSG_Punkt_A.Clicked, cmdSG_Punkt_E.Clicked, cmdSG_Punkt_N.Clicked
        _Verarbeite_Tastendruck = True
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        Dim GültigeRollen As String() = Nothing
        If sender Is cmdSG_Punkt_A Then
            GültigeRollen = {"A", "E"}
        ElseIf sender Is cmdSG_Punkt_E Then
            GültigeRollen = {"E"}
        End If
        myfrmPunktmatrix.ReInit(Punkte, If(sender Is cmdSG_Punkt_A, 2, 1), True, True, False, GültigeRollen, 0, Berechnung.Typdefinitionen.Dateibeginn)
        ' The zoom lists are refreshed before ShowDialog so the picker shows the current GPS
        ' points.
        Berechnungszoom_initialisieren()
        myfrmPunktmatrix.ShowDialog()
        ' The flag is cleared before the chosen points are applied, so the lost-focus calls below
        ' do their full processing.
        _Verarbeite_Tastendruck = False
        Dim Gew = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        ' Each branch accepts the result only when exactly the requested number of points came
        ' back. The axis start case fills both the start and end fields from the two picks.
        ' Otherwise focus goes back to the button's field. Tag keeps the ist_Altpunkt flag for the
        ' later lookups.
        If sender Is cmdSG_Punkt_A Then
            If Gew.Count = 2 Then
                txtSG_Punkt_A.Value = Gew(0).eg.Punktnummer
                txtSG_Punkt_A.Tag = Gew(0).ist_Altpunkt
                txtSG_Punkt_E.Value = Gew(1).eg.Punktnummer
                txtSG_Punkt_E.Tag = Gew(1).ist_Altpunkt
                ' The lost-focus processing is called directly so the points are resolved now
                ' instead of waiting for a focus change.
                txtPNR_LostFocus(txtSG_Punkt_A, Nothing)
                txtPNR_LostFocus(txtSG_Punkt_E, Nothing)
                cmdMessung_StartStop_SG.Focus()
            Else
                DetailView1.Focus()
                DetailView1.SelectedItem = CType(txtSG_Punkt_A, Renvaren.Controls.DetailView.Item)
                CType(txtSG_Punkt_A, Renvaren.Controls.DetailView.Item).SetFocus()
            End If
        ElseIf sender Is cmdPNR_N Then
            If Gew.Count = 1 Then
                txtPNR_N.Value = Gew(0).eg.Punktnummer
                txtPNR_N.Tag = Gew(0).ist_Altpunkt
                txtPNR_N_LostFocus(txtPNR_N, Nothing)
            End If
            DetailView1.Focus()
            DetailView1.SelectedItem = CType(txtPNR_N, Renvaren.Controls.DetailView.Item)
            CType(txtPNR_N, Renvaren.Controls.DetailView.Item).SetFocus()
        ElseIf sender Is cmdSG_Punkt_E Then
            If Gew.Count = 1 Then
                txtSG_Punkt_E.Value = Gew(0).eg.Punktnummer
                txtSG_Punkt_E.Tag = Gew(0).ist_Altpunkt
                txtPNR_LostFocus(txtSG_Punkt_E, Nothing)
                cmdMessung_StartStop_SG.Focus()
            Else
                DetailView1.Focus()
                DetailView1.SelectedItem = CType(txtSG_Punkt_E, Renvaren.Controls.DetailView.Item)
                CType(txtSG_Punkt_E, Renvaren.Controls.DetailView.Item).SetFocus()
            End If
        ElseIf sender Is cmdSG_Punkt_N Then
            ' Unlike the other branches, the new-point stakeout field gets no lookup, and focus
            ' returns to it whether or not a point was chosen.
            If Gew.Count = 1 Then
                txtSG_Punkt_N.Value = Gew(0).eg.Punktnummer
                txtSG_Punkt_N.Tag = Gew(0).ist_Altpunkt
            End If
            DetailView1.Focus()
            DetailView1.SelectedItem = CType(txtSG_Punkt_N, Renvaren.Controls.DetailView.Item)
            CType(txtSG_Punkt_N, Renvaren.Controls.DetailView.Item).SetFocus()
        ElseIf sender Is cmdPNR_Absteckung Then
            If Gew.Count = 1 Then
                txtPNR_Absteckung.Value = Gew(0).eg.Punktnummer
                txtPNR_Absteckung.Tag = Gew(0).ist_Altpunkt
                txtPNR_Absteckung_LostFocus(txtPNR_Absteckung, Nothing)
                cmdMessung_StartStop_Absteckung.Focus()
            Else
                DetailView1.Focus()
                DetailView1.SelectedItem = CType(txtPNR_Absteckung, Renvaren.Controls.DetailView.Item)
                CType(txtPNR_Absteckung, Renvaren.Controls.DetailView.Item).SetFocus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Skipped while a picker dialog is open. Otherwise the number is normalised, and cmdPNR_N is
    ''' marked according to whether that new point number already exists.
    ''' </summary>
    Private Sub txtPNR_N_LostFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus
        If _Verarbeite_Tastendruck = True Then Exit Sub
        Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_N)
        Neupunktnummer_vorhanden_prüfen(txtPNR_N.Text, cmdPNR_N)
    End Sub

    ''' <summary>
    ''' After normalising, the stakeout mode is rebuilt from the field, so its target, display and
    ''' photos are reset.
    ''' </summary>
    Private Sub txtPNR_Absteckung_LostFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_Absteckung.LostFocus
        If _Verarbeite_Tastendruck = True Then Exit Sub
        Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_Absteckung)
        Initialisiere_Absteckungsmodus()
    End Sub

    ''' <summary>
    ''' Resolves a point-number field into a point, position and height through the ByRef arguments.
    ''' It is skipped outside edit mode while the flag is set or the form is hidden, and also during
    ''' auto-completion. The field's Tag chooses current or old positions. An unknown number, or a
    ''' known point without a position, leads to a prompt and then the point edit dialog. Cancelling
    ''' at either stage resets the field to "0" and puts focus back on it.
    ''' </summary>
    Private Sub txtPNR_LostFocus(txtPNR_Control As Renvaren.Controls.DetailView.Item, Header_X As Renvaren.Controls.DetailView.Item, Header_Y As Renvaren.Controls.DetailView.Item, txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item, ByRef Punkt_Objekt As Punkt, ByRef Punkt_Objekt_Lage As Lage, ByRef Punkt_Objekt_Höhe As Höhe)
        If _Bearbeiten_Modus = False AndAlso (_Verarbeite_Tastendruck = True OrElse Me.Visible = False) Then Exit Sub
        If _PNR_wird_vervollständigt = True Then Exit Sub
        If Header_X IsNot Nothing Then Header_X.Label = ""
        If Header_Y IsNot Nothing Then Header_Y.Label = ""
        Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_Control)
        ' A failed assignment is ignored and the field keeps its text.
        Try
            txtPNR_Control.Value = txtPNR_Control.Text.Trim
        Catch ex As Exception
        End Try
        ' An empty field is stored as "0", which the next check treats as no point.
        If txtPNR_Control.Text = "" Then
            txtPNR_Control.Value = "0"
        End If
        ' The outputs are cleared before the lookup so a caller never keeps a previous point when
        ' the number is "0" or cannot be resolved.
        Punkt_Objekt = Nothing : Punkt_Objekt_Lage = Nothing : Punkt_Objekt_Höhe = Nothing
        If txtPNR_Control.Text.Trim = "0" Then Exit Sub
        Dim Punkt As Punkt
        Dim Punktnummer_gesucht As String = txtPNR_Control.Value
        Dim AktuellerIndex As Integer = -1
        Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Punktnummer_gesucht, AktuellerIndex)
        If Punkt IsNot Nothing Then
            Punkt_Objekt = Punkt
            If Not txtPNR_Control.Tag Then
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe)
            Else
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe)
            End If
        End If
        If Punkt_Objekt Is Nothing Then
            'Lage und Höhe eingeben
            _Verarbeite_Tastendruck = True
            If Funktionen.Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Funktionen.Abfrage_Punktdaten_Art.Punkt) = False Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _Verarbeite_Tastendruck = False
                Exit Sub
            Else
                Dim NeuPunkt As New Punkt()
                NeuPunkt.Punktnummer = txtPNR_Control.Text
                ' A new point takes the default position and height status from the global
                ' parameters. Height status is set only if the new point already has a height
                ' entry.
                NeuPunkt.Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
                If NeuPunkt.Höhen.Count > 0 Then
                    NeuPunkt.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                End If
                _Verarbeite_Tastendruck = True
                ' In mode 0 the dialog's result is read back as a whole point. It is published
                ' globally and focus moves to the follow-up field.
                myfrmPunktBearbeitung.ReInit(NeuPunkt, 0)
                If myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Punkt_Objekt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog()
                    Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                    If Punkt_Objekt.Höhen.Count > 0 Then
                        Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0)
                    Else
                        Punkt_Objekt_Höhe = Nothing
                    End If
                    Call Funktionen.Punkt_Global_aktualisieren(Punkt_Objekt, False, False)
                    DetailView1.SelectedItem = txtPNR_Control_nach_OK
                    txtPNR_Control_nach_OK.SetFocus()
                Else
                    txtPNR_Control.Value = "0"
                    DetailView1.SelectedItem = txtPNR_Control
                    txtPNR_Control.SetFocus()
                End If
                _Verarbeite_Tastendruck = False
            End If
        Else
            If Punkt_Objekt_Lage Is Nothing Then
                'Lage eingeben
                _Verarbeite_Tastendruck = True
                If Funktionen.Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Funktionen.Abfrage_Punktdaten_Art.Lage) = False Then
                    txtPNR_Control.Value = "0"
                    DetailView1.SelectedItem = txtPNR_Control
                    txtPNR_Control.SetFocus()
                    _Verarbeite_Tastendruck = False
                    Exit Sub
                Else
                    Dim NeuPunkt As New Punkt()
                    NeuPunkt.Punktnummer = txtPNR_Control.Text
                    NeuPunkt.Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
                    If NeuPunkt.Höhen.Count > 0 Then
                        NeuPunkt.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                    End If
                    _Verarbeite_Tastendruck = True
                    ' In mode 1 only a single position is read back. It is appended to the
                    ' existing point's Lagen instead of replacing them, and it becomes the
                    ' position used.
                    myfrmPunktBearbeitung.ReInit(NeuPunkt, 1)
                    If myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim EinzelLage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                        Punkt_Objekt.Lagen.Add(EinzelLage)
                        Punkt_Objekt_Lage = EinzelLage
                        Call Funktionen.Punkt_Global_aktualisieren(Punkt_Objekt, False, False)
                    Else
                        txtPNR_Control.Value = "0"
                        DetailView1.SelectedItem = txtPNR_Control
                        txtPNR_Control.SetFocus()
                        _Verarbeite_Tastendruck = False
                        Exit Sub
                    End If
                    _Verarbeite_Tastendruck = False
                End If
            End If
        End If

        If Punkt_Objekt IsNot Nothing Then
            ' The field is rewritten with the point's own number so it matches the stored point.
            txtPNR_Control.Value = Punkt_Objekt.Punktnummer
            ' The headers are filled only when both exist and a position was found: the Y header
            ' with False, the X header with True, each limited to _XY_Maximale_Anzahl_Zeichen.
            If Header_X IsNot Nothing AndAlso Header_Y IsNot Nothing AndAlso Punkt_Objekt_Lage IsNot Nothing Then
                Funktionen.PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
                Funktionen.PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
            End If
        End If
    End Sub

#End Region

#Region "Berechnungszoom"
    ''' <summary>
    ''' Collects the number and point code of every GPS point, skipping Nothing, "" and "0", and
    ''' hands them to the point matrix. On page index 3, when both axis points are set, their
    ''' numbers are added along with a line between them using code Neubestimmung. The axis points
    ''' get no entry in the point-code list.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren()
        Dim PNR_Liste As New List(Of String)
        Dim PNR_und_Punktcodes As New List(Of PNR_und_Punktcode)
        For i = 0 To _GPS_Punkte.Count - 1
            If _GPS_Punkte(i).PNR IsNot Nothing AndAlso _GPS_Punkte(i).PNR <> "" AndAlso _GPS_Punkte(i).PNR <> "0" Then
                PNR_Liste.Add(_GPS_Punkte(i).PNR)
                PNR_und_Punktcodes.Add(New PNR_und_Punktcode(_GPS_Punkte(i).PNR, _GPS_Punkte(i).Punktcode_SelectedIndex))
            End If
        Next
        Dim Linien As New List(Of Punktmatrix.Linie)
        If DetailView1.CurrentPageIndex = 3 AndAlso _Achsabsteckung_Punkt(0) IsNot Nothing AndAlso _Achsabsteckung_Punkt(1) IsNot Nothing Then
            PNR_Liste.Add(_Achsabsteckung_Punkt(0).Punktnummer)
            PNR_Liste.Add(_Achsabsteckung_Punkt(1).Punktnummer)
            Linien.Add(New Punktmatrix.Linie(_Achsabsteckung_Punkt(0).Punktnummer, _Achsabsteckung_Punkt(1).Punktnummer, "", "", "", "", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
        End If
        ' The matrix form is created here if needed, so this can run before the picker has ever
        ' been opened.
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(PNR_Liste)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(Linien, Berechnung.Typdefinitionen.GPS_erfassen)
        myfrmPunktmatrix.Berechungszoom_initialisiere_Punktcodes(PNR_und_Punktcodes)
    End Sub

#End Region

#Region "Absteckfunktion"

    ''' <summary>
    ''' Clears the stakeout target, its height and position, the difference headers, the result rows
    ''' in both layouts, the photo list and the oblique flag. Absteckwerte_aktualisieren then runs
    ''' with no target.
    ''' </summary>
    Private Sub Absteckpunkt_zurücksetzen()
        _Absteckpunkt = Nothing
        _Absteckpunkt_Lage = Nothing
        _Absteckpunkt_Höhe = Nothing
        Absteckpunkt_Koordinatenanzeige_aktualisieren()
        HeaderAbsteckungDQ.Text = ""
        HeaderAbsteckungDL.Text = ""
        HeaderAbsteckungDZ.Text = ""
        ItemAbsteckung_Ergebnis_dS.Visible = False
        ItemAbsteckung_Ergebnis_dZ.Visible = False
        ItemAbsteckung_Ergebnis_dS_Hochformat.Visible = False
        ItemAbsteckung_Ergebnis_dZ_Hochformat.Visible = False
        _Foto_Dateinamen_Absteckung.Clear()
        _Schrägmessung_Absteckung_durchgeführt = False
        Absteckwerte_aktualisieren()
    End Sub

    ''' <summary>
    ''' Starts from a reset every time. A target is set only when the field holds a number other
    ''' than "" or "0", the point is found and it has a position of the kind chosen by Tag. The
    ''' height may remain Nothing. The coordinate display is refreshed at the end in every case, so
    ''' it is refreshed twice per call.
    ''' </summary>
    Private Sub Initialisiere_Absteckungsmodus()
        Absteckpunkt_zurücksetzen()
        If txtPNR_Absteckung.Value IsNot Nothing AndAlso txtPNR_Absteckung.Value <> "" AndAlso txtPNR_Absteckung.Value <> "0" Then
            Dim Punkt As Punkt, Punkt_Objekt_Lage As Lage = Nothing, Punkt_Objekt_Höhe As Höhe = Nothing
            Punkt = Funktionen.Ermittle_Punkt_zu_PNR(txtPNR_Absteckung.Value)
            If Punkt IsNot Nothing Then
                If Not txtPNR_Absteckung.Tag Then
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe)
                Else
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe)
                End If
                If Punkt_Objekt_Lage IsNot Nothing Then
                    _Absteckpunkt = Punkt
                    _Absteckpunkt_Lage = Punkt_Objekt_Lage
                    _Absteckpunkt_Höhe = Punkt_Objekt_Höhe
                    ' Only the success case needs this, because the reset above already refreshed
                    ' the values for the empty target.
                    Absteckwerte_aktualisieren()
                End If
            End If
        End If
        Absteckpunkt_Koordinatenanzeige_aktualisieren()
    End Sub


#End Region

End Class
