' Handles the two base-point number fields of an orthogonal small-point computation, clears the
' input pages, and saves the computation and its steps. When a point-number field loses focus, the
' handler looks the number up as a stored point with a position and height. If the point or its
' position is missing, it offers a point-edit dialog, then fills the header labels and
' recalculates. The fields _Punkt_A and _Punkt_E and their Lage and Höhe companions are shared
' state: the handler and Leeren write them, and the save and conversion routines read them. Each
' save routine first calls the routine before it when that one's record does not exist yet.
Imports NorbeTia.Basis.Berechnung
Imports NorbeTia.Basis
Imports Renvaren.Controls
Imports Renvaren.Controls.OutlookControls
Imports MideVo_Controls

Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits GeoInt_Controls.Form

#Region "Ereignisse..."
    ''' <summary>
    ''' Shared handler for both point-number fields; sender decides whether base point A or E is
    ''' worked on. The _txtPNR_LostFocus_läuft flag blocks re-entry, since this handler moves
    ''' selection and focus and opens dialogs, which can raise LostFocus again. Every exit path sets
    ''' the flag back to False, so any new early exit must do the same.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_A.LostFocus, txtPNR_E.LostFocus
        If _txtPNR_LostFocus_läuft Then Exit Sub
        _txtPNR_LostFocus_läuft = True
        ' Outside edit mode, nothing happens while a keystroke is being processed or the form is
        ' hidden, or when Neue_Berechnung_beginnen_Abfrage returns True.
        If _Bearbeiten_Modus = False Then
            If _Verarbeite_Tastendruck Then _txtPNR_LostFocus_läuft = False : Exit Sub
            If Me.Visible = False Then _txtPNR_LostFocus_läuft = False : Exit Sub
            If Neue_Berechnung_beginnen_Abfrage() Then _txtPNR_LostFocus_läuft = False : Exit Sub
        End If
        If _PNR_wird_vervollständigt Then _txtPNR_LostFocus_läuft = False : Exit Sub

        ' Page two stays disabled until both base positions are known again, which is checked
        ' further down.
        Seite_Zwei_enablen(False)

        _Zuletzt_Selektiertes_Control = sender

        If sender Is txtPNR_A Then
            HeaderAPkt_X.Label = ""
            HeaderAPkt_Y.Label = ""
            HeaderAPkt_X.LabelBackColor = Color.Transparent
            HeaderAPkt_Y.LabelBackColor = Color.Transparent

            ' An empty field is normalised to "0", and "0" means "no point": the cached point,
            ' position and height are dropped, and Berechnen runs without any lookup. The flag is
            ' reset before Berechnen, because the method exits right after.
            txtPNR_A.Text = txtPNR_A.Text.Trim

            If txtPNR_A.Text = "" Then
                txtPNR_A.Text = "0"
            End If
            ' The old point is cleared before the lookup, so a failed lookup leaves it Nothing and
            ' the dialog branch below is taken.
            _Punkt_A = Nothing
            _Punkt_A_Höhe = Nothing
            _Punkt_A_Lage = Nothing
            HeaderAPkt_X.LabelForeColor = Farbe_Koordinaten_ALT
            HeaderAPkt_Y.LabelForeColor = Farbe_Koordinaten_ALT

            If txtPNR_A.Text.Trim = "0" Then
                _txtPNR_LostFocus_läuft = False
                Me.Berechnen(False)
                Exit Sub
            End If
        ElseIf sender Is txtPNR_E Then
            HeaderEPkt_X.Label = ""
            HeaderEPkt_Y.Label = ""
            HeaderEPkt_X.LabelBackColor = Color.Transparent
            HeaderEPkt_Y.LabelBackColor = Color.Transparent

            txtPNR_E.Text = txtPNR_E.Text.Trim
            If txtPNR_E.Text = "" Then
                txtPNR_E.Text = "0"
            End If
            _Punkt_E = Nothing
            _Punkt_E_Höhe = Nothing
            _Punkt_E_Lage = Nothing
            HeaderEPkt_X.LabelForeColor = Farbe_Koordinaten_ALT
            HeaderEPkt_Y.LabelForeColor = Farbe_Koordinaten_ALT
            If txtPNR_E.Text.Trim = "0" Then
                _txtPNR_LostFocus_läuft = False
                Me.Berechnen(False)
                Exit Sub
            End If
        End If

        Dim ThePoint As Punkt = Nothing
        Dim TheIndex As Integer

        If sender Is txtPNR_A Then
            Dim PNR_String As String = txtPNR_A.Text
            TheIndex = -1
            ThePoint = Ermittle_Punkt_zu_PNR(PNR_String, TheIndex)

            If Not ThePoint Is Nothing Then
                _Punkt_A = ThePoint
                ' Tag holds a Boolean that picks the helper for position and height: the "current"
                ' one when False (the value Leeren sets) or the ALT one when True. The check below
                ' relies on _Punkt_A_Lage after this call.
                If Not txtPNR_A.Tag Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(_Punkt_A, _Punkt_A_Lage, _Punkt_A_Höhe, "", "", True, True, True)
                Else
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(_Punkt_A, _Punkt_A_Lage, _Punkt_A_Höhe, "", "", True, True, True)
                End If
                If Not (_Punkt_A_Lage Is Nothing OrElse _Punkt_E_Lage Is Nothing) Then
                    Seite_Zwei_enablen(True)
                End If
            End If
        ElseIf sender Is txtPNR_E Then
            Dim PNR_String As String = txtPNR_E.Text
            TheIndex = -1
            ThePoint = Ermittle_Punkt_zu_PNR(PNR_String, TheIndex)

            If Not ThePoint Is Nothing Then
                _Punkt_E = ThePoint
                If Not txtPNR_E.Tag Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(_Punkt_E, _Punkt_E_Lage, _Punkt_E_Höhe, "", "", True, True, True)
                Else
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(_Punkt_E, _Punkt_E_Lage, _Punkt_E_Höhe, "", "", True, True, True)
                End If

                If Not (_Punkt_A_Lage Is Nothing OrElse _Punkt_E_Lage Is Nothing) Then
                    Seite_Zwei_enablen(True)
                End If
            End If
        End If

        ' Three cases. If the point is unknown, the user is asked and then shown the full point
        ' dialog (mode 0). If the point is known but has no position, a position-only dialog (mode
        ' 1) is shown and its Lage is appended. Otherwise the code goes straight on. Declining the
        ' question or cancelling a dialog sets the field back to "0" and refocuses it.
        If If(sender Is txtPNR_A, _Punkt_A Is Nothing, _Punkt_E Is Nothing) Then ' Wenn Punkt noch nicht vorhanden, dann Dialog aufrufen, ansonst Lage prüfen
            If Not Abfrage_Punktdaten_jetzt_eingeben(If(sender Is txtPNR_A, txtPNR_A.Text, txtPNR_E.Text), Abfrage_Punktdaten_Art.Punkt, Nothing) Then
                If sender Is txtPNR_A Then
                    txtPNR_A.Text = "0"
                    DetailView1.SelectedItem = txtPNR_A
                    txtPNR_A.SetFocus()
                ElseIf sender Is txtPNR_E Then
                    txtPNR_E.Text = "0"
                    DetailView1.SelectedItem = txtPNR_E
                    txtPNR_E.SetFocus()
                End If
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            Else
                ' The dialog point is pre-filled with the typed number and the default statuses
                ' from Parameter; the height status is set only if a new Punkt already carries a
                ' height.
                Dim myDialogPunkt As Punkt = New Punkt
                myDialogPunkt.Punktnummer = If(sender Is txtPNR_A, txtPNR_A.Text, txtPNR_E.Text)
                myDialogPunkt.Lagen.Item(0).Lagestatus = Parameter.LST
                If myDialogPunkt.Höhen.Count > 0 Then
                    myDialogPunkt.Höhen.Item(0).Höhenstatus = Parameter.HST
                End If
                myfrmPunktBearbeitung.ReInit(myDialogPunkt, 0, Nothing, False, False)
                If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If sender Is txtPNR_A Then
                        _Punkt_A = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                        _Punkt_A_Lage = _Punkt_A.Lagen.Item(0)
                        If _Punkt_A.Höhen.Count > 0 Then
                            _Punkt_A_Höhe = _Punkt_A.Höhen.Item(0)
                        Else
                            _Punkt_A_Höhe = Nothing
                        End If
                        ' After the global update, focus moves forward: from A to E, and from E to
                        ' the first measure field. _Verarbeite_Tastendruck is True during the
                        ' SelectedItem change, so a LostFocus raised by it returns at the
                        ' keystroke check.
                        Punkt_Global_aktualisieren(_Punkt_A, False, False, -1)

                        _Verarbeite_Tastendruck = True
                        DetailView1.SelectedItem = txtPNR_E
                        _Verarbeite_Tastendruck = False
                        txtPNR_E.SetFocus()
                    ElseIf sender Is txtPNR_E Then
                        _Punkt_E = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                        _Punkt_E_Lage = _Punkt_E.Lagen.Item(0)
                        If _Punkt_E.Höhen.Count > 0 Then
                            _Punkt_E_Höhe = _Punkt_E.Höhen.Item(0)
                        Else
                            _Punkt_E_Höhe = Nothing
                        End If
                        Punkt_Global_aktualisieren(_Punkt_E, False, False, -1)

                        _Verarbeite_Tastendruck = True
                        DetailView1.SelectedItem = txtMass_A
                        _Verarbeite_Tastendruck = False
                        txtMass_A.SetFocus()
                    End If
                Else
                    If sender Is txtPNR_A Then
                        txtPNR_A.Text = "0"
                        DetailView1.SelectedItem = txtPNR_A
                        txtPNR_A.SetFocus()
                    ElseIf sender Is txtPNR_E Then
                        txtPNR_E.Text = "0"
                        DetailView1.SelectedItem = txtPNR_E
                        txtPNR_E.SetFocus()
                    End If
                End If
            End If
        ElseIf sender Is txtPNR_A Then
            If _Punkt_A_Lage Is Nothing Then ' Wenn die Lage noch nicht vorhanden ist, dann Dialog aufrufen, ansonst Lage prüfen
                If Not Abfrage_Punktdaten_jetzt_eingeben(txtPNR_A.Text, Abfrage_Punktdaten_Art.Lage, Nothing) Then
                    txtPNR_A.Text = "0"
                    DetailView1.SelectedItem = txtPNR_A
                    txtPNR_A.SetFocus()
                    _txtPNR_LostFocus_läuft = False
                    Exit Sub
                Else
                    Dim myDialogPunkt As Punkt = New Punkt
                    myDialogPunkt.Punktnummer = txtPNR_A.Text
                    myDialogPunkt.Lagen.Item(0).Lagestatus = Parameter.LST
                    If myDialogPunkt.Höhen.Count > 0 Then
                        myDialogPunkt.Höhen.Item(0).Höhenstatus = Parameter.HST
                    End If
                    ' Mode 1 asks only for a position; the result is appended to the existing
                    ' point's Lagen and becomes the working position.
                    myfrmPunktBearbeitung.ReInit(myDialogPunkt, 1, Nothing, False, False)
                    If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim myEinzelLage As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                        _Punkt_A.Lagen.Add(myEinzelLage)
                        _Punkt_A_Lage = myEinzelLage
                        Punkt_Global_aktualisieren(_Punkt_A, False, False, -1)
                    Else
                        txtPNR_A.Text = "0"
                        DetailView1.SelectedItem = txtPNR_A
                        txtPNR_A.SetFocus()
                        _txtPNR_LostFocus_läuft = False
                        Exit Sub
                    End If
                End If
            End If
        ElseIf sender Is txtPNR_E AndAlso _Punkt_E_Lage Is Nothing Then ' Wenn die Lage noch nicht vorhanden ist, dann Dialog aufrufen, ansonst Lage prüfen
            If Not Abfrage_Punktdaten_jetzt_eingeben(txtPNR_E.Text, Abfrage_Punktdaten_Art.Lage, Nothing) Then
                txtPNR_E.Text = "0"
                DetailView1.SelectedItem = txtPNR_E
                txtPNR_E.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            Else
                Dim myDialogPunkt As Punkt = New Punkt
                myDialogPunkt.Punktnummer = txtPNR_E.Text
                myDialogPunkt.Lagen.Item(0).Lagestatus = Parameter.LST
                If myDialogPunkt.Höhen.Count > 0 Then
                    myDialogPunkt.Höhen.Item(0).Höhenstatus = Parameter.HST
                End If
                myfrmPunktBearbeitung.ReInit(myDialogPunkt, 1, Nothing, False, False)
                If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim myEinzelLage As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                    _Punkt_E.Lagen.Add(myEinzelLage)
                    _Punkt_E_Lage = myEinzelLage
                    Punkt_Global_aktualisieren(_Punkt_E, False, False, -1)
                Else
                    txtPNR_E.Text = "0"
                    DetailView1.SelectedItem = txtPNR_E
                    txtPNR_E.SetFocus()
                    _txtPNR_LostFocus_läuft = False
                    Exit Sub
                End If
            End If
        End If

        ' A point with an ID of 0 or less is first stored through Punkt_Global_aktualisieren with
        ' True. The field is then overwritten with the point's own Punktnummer, and the Y and X
        ' header labels show its coordinates.
        If sender Is txtPNR_A Then
            If Not _Punkt_A Is Nothing Then
                If _Punkt_A.ID <= 0 Then Punkt_Global_aktualisieren(_Punkt_A, True, False, -1)
                txtPNR_A.Text = _Punkt_A.Punktnummer
                PNR_Eingabefeld_PunktInfo(HeaderAPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_A_Lage)
                PNR_Eingabefeld_PunktInfo(HeaderAPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_A_Lage)
            End If

        Else
            If Not _Punkt_E Is Nothing Then
                If _Punkt_E.ID <= 0 Then Punkt_Global_aktualisieren(_Punkt_E, True, False, -1)
                txtPNR_E.Text = _Punkt_E.Punktnummer
                PNR_Eingabefeld_PunktInfo(HeaderEPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_E_Lage)
                PNR_Eingabefeld_PunktInfo(HeaderEPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_E_Lage)
            End If
        End If

        ' Runs again here because the dialog branches may have supplied the missing position.
        If (Not _Punkt_A_Lage Is Nothing) AndAlso (Not _Punkt_E_Lage Is Nothing) Then Seite_Zwei_enablen(True)

        ' Every path that does not bail out ends in a recalculation.
        Me.Berechnen(False)
        _txtPNR_LostFocus_läuft = False
    End Sub

#End Region

#Region "Subs, Functions..."
    ''' <summary>
    ''' Nur_Seite_n chooses the page to clear: 0 clears all three pages, and 1, 2 or 3 clear only
    ''' that page. Reset True clears all three whatever the page number, and also resets the
    ''' computation object and the new-point list. Example: Leeren(False, 2) clears only the
    ''' new-point page, then redisplays the current new point.
    ''' </summary>
    Private Sub Leeren(Optional ByVal Reset As Boolean = True, Optional ByVal Nur_Seite_n As Integer = 0)
        ' Löscht alles... Alle Textfelder, CheckBoxen und ComboBoxen, und was da sonst noch alles eine Bedeutung hat
        _Neupunkt_Anzeige_wird_aufgebaut = True
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 1 OrElse Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            _Punkt_A = Nothing
            _Punkt_E = Nothing
            _Punkt_A_Lage = Nothing
            _Punkt_A_Höhe = Nothing
            _Punkt_E_Lage = Nothing
            _Punkt_E_Höhe = Nothing
            HeaderAPkt_X.Label = ""
            HeaderAPkt_Y.Label = ""
            HeaderEPkt_X.Label = ""
            HeaderEPkt_Y.Label = ""
            HeaderAPkt_X.LabelBackColor = Color.Transparent
            HeaderAPkt_Y.LabelBackColor = Color.Transparent
            HeaderEPkt_X.LabelBackColor = Color.Transparent
            HeaderEPkt_Y.LabelBackColor = Color.Transparent
            HeaderGerEM.Value = "0"
            HeaderdSErl.Value = "0"
            HeaderdSIst.Value = "0"
            txtMass_A.Value = Nothing
            txtMass_A_seitl.Value = Nothing
            txtMass_E.Value = Nothing
            txtMass_E_seitl.Value = Nothing
            txtPNR_A.Text = ""
            txtPNR_E.Text = ""
            ' Resetting Tag to False makes the next lookup use the "current" position and height
            ' helper.
            txtPNR_A.Tag = False
            txtPNR_E.Tag = False
        End If
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 2 OrElse Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            txtPNR_N.Text = ""
            txtPNR_N.Tag = False
            cmbNeupunktArt.SelectedIndex = 0
            txtLinie.Value = Nothing
            txtLinie_seitl.Value = Nothing
            txtSY.Value = ""
            txtABM.Value = Nothing
            txtDES.Value = Nothing
            txtGST.Value = Nothing
            txtKST.Value = Nothing
            cmbOA.SelectedIndex = 0
            txtX.Value = Nothing
            txtY.Value = Nothing
            txtZ.Value = Nothing
            cmdPNR_N.TextForeColor = Color.Black

        End If
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 3 OrElse Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            txtPNR_Absteckung.Text = ""
            txtPNR_Absteckung.Tag = False
            txtLinie_Absteckung.Value = Nothing
            txtLinie_seitl_Absteckung.Value = Nothing
            txtSY_Absteckung.Value = ""
            txtABM_Absteckung.Value = ""
            txtDES_Absteckung.Value = Nothing
            txtGST_Absteckung.Value = Nothing
            txtKST_Absteckung.Value = Nothing
            txtOA_Absteckung.Value = Nothing
            txtX_Absteckung.Value = Nothing
            txtY_Absteckung.Value = Nothing
            cmdPNR_Absteckung.TextForeColor = Color.Black
            txtGST_Absteckung.TextBackColor = Color.Transparent
            txtDES_Absteckung.TextBackColor = Color.Transparent

            ItmAbsteckung_nicht_vorhanden.Visible = False
        End If

        If Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            ' The list is always reseeded with exactly one empty Neupunkt, so Position_aktuell = 0
            ' stays a valid index.
            _KP_Berechnung = New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
            DetailView1.CurrentPageIndex = 0
            _Neupunkte.Clear()
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
        End If

        ' Clearing only page 3 leaves the new-point display as it is.
        If Not Nur_Seite_n = 3 Then Aktuellen_Neupunkt_anzeigen()

        _Neupunkt_Anzeige_wird_aufgebaut = False
        ' The form is re-enabled at the end in every case.
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Creates the computation only when none exists and MeßstapelIndex is positive. It is saved
    ''' immediately, so its ID can be used by the steps created later.
    ''' </summary>
    Private Sub Berechnung_Anlegen()
        ' wird nur einmal aufgerufen...
        If _Berechnung_zum_Bearbeiten Is Nothing AndAlso MeßstapelIndex > 0 Then
            _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung)
            _Berechnung_zum_Bearbeiten.Speichern()
        End If
    End Sub

    ''' <summary>
    ''' Reuses the existing base-values step when there is one, so repeated calls update that step
    ''' instead of adding another. A missing base point is saved as "0", the same marker the input
    ''' fields use. The ALT flag from the field's Tag is written only when a point exists. The four
    ''' measures are written as the fields hold them, including Nothing.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()
        ' Wird aufgerufen, sobald die Ausgangswerte eingegeben sind, spätestens jedoch zu Beginn der Ausgabe
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()

        Dim BBS = _Berechnung_Ausgangswerte

        If _Berechnung_Ausgangswerte Is Nothing Then
            BBS = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Ausgangswerte)
        End If

        If Not _Punkt_A Is Nothing Then
            BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkt_A.Punktnummer)
            BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_A.Tag)
        Else
            BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, "0")
        End If

        If Not _Punkt_E Is Nothing Then
            BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, _Punkt_E.Punktnummer)
            BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, txtPNR_E.Tag)
        Else
            BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, "0")
        End If


        BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.AMass, txtMass_A.Value)
        BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.AMass_seitlich, txtMass_A_seitl.Value)
        BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.EMass, txtMass_E.Value)
        BBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.EMass_seitlich, txtMass_E_seitl.Value)

        BBS.Speichern(Nothing)
        _Berechnung_Ausgangswerte = BBS
    End Sub

    ''' <summary>
    ''' Saves the new point at Position_aktuell as a step, creating the computation and the base
    ''' values first if they are missing. The step type follows the point's Punktcode: the
    ''' Absteckung code gives an orthogonal setting-out step, and any other code gives an orthogonal
    ''' small-point step.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()
        If _Berechnung_Ausgangswerte Is Nothing Then Berechnung_Ausgangswerte_Speichern()

        Dim TheNP As Neupunkt = _Neupunkte(Position_aktuell)

        Dim TheBBS As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, If(TheNP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Absteckung, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Absteckung, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung))
        ' Taking the ID from the Neupunkt makes a point saved before update its own step. After
        ' Speichern the resulting ID is copied back, so the next save of this point reaches the
        ' same step.
        TheBBS.ID = TheNP.Berechnungsschritt_ID
        ' The date is set to Now on every save, not only the first.
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Now())
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, TheNP.Punktcode)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, TheNP.PNR)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, TheNP.Absteckung_ALT_Punkt)

        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie, TheNP.Linie)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich, TheNP.seitlich)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, TheNP.ABM)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, TheNP.DES)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, TheNP.GST)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, TheNP.KST)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, TheNP.OA)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, TheNP.SY)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, TheNP.X)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, TheNP.Y)
        TheBBS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, TheNP.Z)

        TheBBS.Speichern(Nothing)

        _Neupunkte(Position_aktuell).Berechnungsschritt_ID = TheBBS.ID

    End Sub

    ''' <summary>
    ''' Builds a Punkt from a new-point entry. A leading "-" in the symbol code means "no height"
    ''' and is stripped. Examples: "-123" gives symbol "123" and no height, "-" gives an empty
    ''' symbol and no height, and "123" stays as it is with a height allowed.
    ''' </summary>
    Private Function Neupunkt_zu_GeoIntPunkt(ByVal NP As Neupunkt) As Punkt

        Dim neuPunktHatHöhe As Boolean = True

        Dim Symbolcode As String = NP.SY

        If Not NP.SY Is Nothing AndAlso NP.SY.StartsWith("-") Then
            neuPunktHatHöhe = False
            If Symbolcode.Length > 1 Then
                Symbolcode = Symbolcode.Substring(1)
            Else
                Symbolcode = String.Empty
            End If
        End If

        ' The new Punkt's first position always gets the default position status from Parameter
        ' and is marked as not ALT. It is linked to the new point's step ID.
        Dim _Pkt As New Punkt
        _Pkt.ID = NP.ID
        _Pkt.Punktnummer = NP.PNR

        _Pkt.Symbolcode = Symbolcode
        _Pkt.ALKIS_Abmarkung = NP.ABM
        _Pkt.Lagen(0).Lagestatus = Parameter.LST
        _Pkt.Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
        _Pkt.Lagen(0).ALKIS_Description = NP.DES
        _Pkt.Lagen(0).ALKIS_Koordinatenstatus = NP.KST
        _Pkt.Lagen(0).X = NP.X
        _Pkt.Lagen(0).Y = NP.Y
        _Pkt.Lagen(0).ist_Alt_Lage = False
        _Pkt.Lagen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID

        If neuPunktHatHöhe Then
            ' A height is added only when the Punkt has none and Z is not 0. With Z = 0 and no
            ' existing height, the point gets no height at all.
            If _Pkt.Höhen.Count = 0 AndAlso NP.Z <> 0 Then _Pkt.Höhen.Add(New Höhe)

            If _Pkt.Höhen.Count > 0 Then
                _Pkt.Höhen(0).cs = NP.Z
                _Pkt.Höhen(0).Höhenstatus = Parameter.HST
                _Pkt.Höhen(0).ist_Alt_Höhe = False
                _Pkt.Höhen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID
            End If
        End If

        ' The object type comes from the combobox index through Objektart_OA_zu_ComboboxIndex.
        _Pkt.ALKIS_Objektart = Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)

        ' Beim Speichern immer Lage und Höhe übernehmen (bei der Vermessung gibt es noch den Auswahl-Dialog)
        Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(Ermittle_Punkt_zu_PNR(NP.PNR, -1), _Pkt, Parameter.LST, Parameter.HST)

        ' If the accuracy level is still empty or "0" after the merge, it is derived from the base
        ' positions A and E, taking those that are present. When neither is set, the list passed
        ' to Ermittle_Default_GST is empty.
        If _Pkt.Lagen.Item(0).ALKIS_Genauigkeitsstufe = "" OrElse _Pkt.Lagen.Item(0).ALKIS_Genauigkeitsstufe = "0" Then
            Dim Lagen As New List(Of Lage)
            If Not _Punkt_A_Lage Is Nothing Then Lagen.Add(_Punkt_A_Lage)
            If Not _Punkt_E_Lage Is Nothing Then Lagen.Add(_Punkt_E_Lage)
            _Pkt.Lagen.Item(0).ALKIS_Genauigkeitsstufe = Ermittle_Default_GST(Lagen)
        End If


        Return _Pkt
    End Function

#End Region

End Class
