' Loads the new point at Position_aktuell from _Neupunkte into the detail-view fields, and writes
' the edited fields back into the same list slot. The write-back compares the old and new entries.
' The result of that comparison decides whether the averaging check, the difference checks and the
' point-store save run. While fields are being filled, _Neupunkt_Anzeige_wird_aufgebaut is True,
' and txtPNR_N_Changed reads it to skip its duplicate check and stake-out lookup. The picker
' buttons show a point-matrix dialog modally with _Verarbeite_Tastendruck set, so
' txtPNR_N_LostFocus returns early until the chosen numbers and old-point flags have been copied
' into the fields and their Tags.
Imports GEO_mobile.Berechnung
Imports System.Drawing
Imports NorbeTia.Formeln
Imports System.Data.SQLite
Imports NorbeTia.Formeln.Formeln
Imports GNSS.NorbeTia_GNSS

Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

#Region "Variablen"
#End Region
#Region "Controls"
#End Region
#Region "Funktionen/Subs"
    Private Sub Aktuellen_Neupunkt_anzeigen()
        ' Returns when the slot does not exist or is empty. Example: with 3 entries and
        ' Position_aktuell = 3, the test 2 < 3 exits.
        If (_Neupunkte.Count - 1 < Position_aktuell) OrElse _Neupunkte(Position_aktuell) Is Nothing Then Exit Sub

        ' txtPNR_N_Changed checks this flag, so no duplicate-number check and no stake-out
        ' coordinate lookup runs while the stored values are being copied in.
        _Neupunkt_Anzeige_wird_aufgebaut = True

        Punktcode_in_Combobox = _Neupunkte(Position_aktuell).Punktcode

        ' The point type can be changed in edit mode, on any entry but the last, on an entry
        ' already tied to a calculation step (ID > 0), or when the parameter offers control
        ' points. Example: a fresh last entry with ID 0, outside edit mode and with the parameter
        ' off, shows the dummy combo instead.
        cmbNeupunktArt.Enabled = (_Bearbeiten_Modus OrElse Position_aktuell < _Neupunkte.Count - 1 OrElse _Neupunkte(Position_aktuell).Berechnungsschritt_ID > 0 OrElse Globale_Objekte.Parameter.Punktcode_Kontrollpunkt_anbieten)
        cmbNeupunktArt.Visible = cmbNeupunktArt.Enabled
        cmbNeupunktArt_Dummy.Visible = Not cmbNeupunktArt.Visible

        _Berechnung_Läuft = True
        txtLinie.Value = _Neupunkte(Position_aktuell).Linie
        txtLinie_seitl.Value = _Neupunkte(Position_aktuell).seitlich
        _Berechnung_Läuft = False
        txtSY.Value = _Neupunkte(Position_aktuell).SY

        ' Empty strings are shown as Nothing so the field is blank. VB string comparison treats
        ' Nothing and "" as equal, so reading such a field back does not count as a change.
        txtABM.Value = If(_Neupunkte(Position_aktuell).ABM = "", Nothing, _Neupunkte(Position_aktuell).ABM)
        txtGST.Value = If(_Neupunkte(Position_aktuell).GST = "", Nothing, _Neupunkte(Position_aktuell).GST)
        txtDES.Value = If(_Neupunkte(Position_aktuell).DES = "", Nothing, _Neupunkte(Position_aktuell).DES)
        txtKST.Value = If(_Neupunkte(Position_aktuell).KST = "", Nothing, _Neupunkte(Position_aktuell).KST)
        cmbOA.SelectedIndex = _Neupunkte(Position_aktuell).OA_SelectedIndex
        txtPNR_N.Text = _Neupunkte(Position_aktuell).PNR

        txtX.Value = _Neupunkte(Position_aktuell).X.ToString("0.000")
        txtY.Value = _Neupunkte(Position_aktuell).Y.ToString("0.000")
        txtZ.Value = _Neupunkte(Position_aktuell).Z.ToString("0.000")
        ' The stored old-point flag goes into the Tag of both number fields, because the
        ' write-back takes it from txtPNR_Absteckung or txtPNR_N depending on the point code.
        txtPNR_Absteckung.Tag = _Neupunkte(Position_aktuell).Absteckung_ALT_Punkt
        txtPNR_N.Tag = _Neupunkte(Position_aktuell).Absteckung_ALT_Punkt

        ' Sets the colour of cmdPNR_N for the number just shown; the change handler skips this
        ' while the flag above is set.
        Neupunktnummer_vorhanden_prüfen()

        'Messwerte und X,Y,Z übertragen 
        Berechnen(False)

        ' Remembers which number was in the field once loading and calculation have finished.
        _PNR_N_zuletzt_in_Vervollständigung = txtPNR_N.Value

        txtMass_A_seitl.Enabled = True
        txtMass_E_seitl.Enabled = True

        _Neupunkt_Anzeige_wird_aufgebaut = False
    End Sub
    ''' <summary>
    ''' Builds a fresh Neupunkt from the fields, replaces the current slot with it and then runs the
    ''' checks against the previous entry. alle_Punkte_Prüfen = False forces the difference and save
    ''' paths even when nothing changed, and no transaction is opened here. Punktspeicher_updaten =
    ''' False skips saving.
    ''' </summary>
    Private Sub Angezeigten_Neupunkt_in_Liste_aktualisieren(Optional alle_Punkte_Prüfen As Boolean = True,
                                                            Optional Punktspeicher_updaten As Boolean = True)
        Dim NP As New Neupunkt
        NP.Punktcode = Punktcode_in_Combobox
        NP.Linie = txtLinie.Value
        NP.PNR = txtPNR_N.Text
        ' A missing number becomes "0", which the difference and save paths below treat like no
        ' number.
        If NP.PNR Is Nothing Then
            NP.PNR = "0"
        End If

        NP.seitlich = txtLinie_seitl.Value
        NP.SY = txtSY.Value
        NP.ABM = txtABM.Value
        NP.OA = cmbOA.Value
        NP.OA_SelectedIndex = cmbOA.SelectedIndex
        NP.GST = txtGST.Value
        NP.DES = txtDES.Value
        NP.KST = txtKST.Value
        ' A stake-out point keeps the coordinates shown in the fields, which were taken from the
        ' point store. Every other type takes the result held in _KP_Berechnung.m_Werte.
        NP.X = If(NP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Absteckung,
                        txtX.Value,
                        _KP_Berechnung.m_Werte.X)
        NP.Y = If(NP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Absteckung,
                        txtY.Value,
                        _KP_Berechnung.m_Werte.Y)
        ' A blank height is stored as 0.
        If txtZ.Value IsNot Nothing Then
            NP.Z = txtZ.Value
        Else
            NP.Z = 0
        End If

        ' CBool of an empty Tag gives False, so a point never looked up counts as not old.
        NP.Absteckung_ALT_Punkt = If(NP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Absteckung,
                                     CBool(txtPNR_Absteckung.Tag),
                                     CBool(txtPNR_N.Tag))
        ' The calculation step ID is not shown in any field, so it is copied from the entry being
        ' replaced.
        NP.Berechnungsschritt_ID = _Neupunkte(Position_aktuell).Berechnungsschritt_ID

        ' The old entry must be captured before the slot is overwritten; every comparison below
        ' uses it.
        Dim NP_alt As Neupunkt = _Neupunkte(Position_aktuell)

        _Neupunkte(Position_aktuell) = NP
        ' A full comparison, so attribute-only edits such as GST or OA also count as changes for
        ' the save below.
        Dim aktueller_Punkt_geändert As Boolean = wurde_aktueller_Punkt_geändert(NP_alt, NP, False)

        Select Case NP.Punktcode
            Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                'Bei Mehrfachmessungen hier abfangen
                Dim einfache_Mittelung_aktiv As Boolean
                Dim protokollierung_aktiv As Boolean
                ' The flag passed to the averaging check is True only outside edit mode when
                ' number, type or line measures changed. The difference comparison runs only when
                ' Mittelung_prüfen returns False.
                If Not Mittelung_prüfen(NP.PNR, NP.Berechnungsschritt_ID,
                                        NP.Y, NP.X, NP.Z,
                                        If(Not _Bearbeiten_Modus AndAlso wurde_aktueller_Punkt_geändert(NP_alt, NP, True),
                                           True,
                                           False),
                                        einfache_Mittelung_aktiv, protokollierung_aktiv) Then

                    'Orthogonale_Punkte_Differenzen / Altpunkte
                    If (aktueller_Punkt_geändert OrElse Not alle_Punkte_Prüfen) AndAlso NP.PNR <> "" AndAlso NP.PNR <> "0" AndAlso NP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso Not _Bearbeiten_Modus Then
                        ' An all-zero coordinate triple has not been calculated yet, so it is not
                        ' compared.
                        If NP.X <> 0 OrElse NP.Y <> 0 OrElse NP.Z <> 0 Then
                            Dim Punkt As Punkt = Ermittle_Punkt_zu_PNR(NP.PNR, -1)
                            If Punkt IsNot Nothing Then
                                Dim Lage As Lage = Nothing, Höhe As Höhe = Nothing
                                ' Fetches the stored position and height for the project's LST and
                                ' HST, restricted to old values.
                                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Höhe, Parameter.LST, Parameter.HST, False, True, True)
                                If Lage IsNot Nothing OrElse Höhe IsNot Nothing Then
                                    ' A missing position or height counts as 0, so the difference
                                    ' is the full new value. Example: no Lage and NP.X = 100 gives
                                    ' Diff_X = 100, which becomes -100 after the sign flip.
                                    Dim Diff_X As Double = NP.X - If(Lage IsNot Nothing, Lage.X, 0)
                                    Dim Diff_Y As Double = NP.Y - If(Lage IsNot Nothing, Lage.Y, 0)
                                    Dim Diff_Z As Double = NP.Z - If(Höhe IsNot Nothing, Höhe.cs, 0)

                                    ' The sign is flipped so the reported difference is stored
                                    ' minus new. Example: new X 1000.05 and stored X 1000.00 give
                                    ' 0.05, which becomes -0.05.
                                    Diff_X *= -1
                                    Diff_Y *= -1
                                    Diff_Z *= -1
                                    ' Y is passed before X here, matching the Y, X, Z order used
                                    ' for Mittelung_prüfen.
                                    Differenzen(NP.PNR, Diff_Y, Diff_X, Diff_Z, True)
                                End If
                            End If
                        End If
                    End If
                End If
        End Select

        ' Control points are compared only outside edit mode, and only when number, type or line
        ' measures changed.
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt AndAlso Not _Bearbeiten_Modus AndAlso wurde_aktueller_Punkt_geändert(NP_alt, NP, True) Then
            Dim Differenz_dZ As Boolean
            Kontrollpunkt_Differenzen_prüfen(NP.PNR,
                                             Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST,
                                             NP.Y, NP.X, NP.Z,
                                             Differenz_dZ)
        End If

        ' Saving needs a real number and either a detected change or the forced path.
        If Punktspeicher_updaten Then
            If aktueller_Punkt_geändert OrElse Not alle_Punkte_Prüfen Then
                If NP.PNR <> "" AndAlso NP.PNR <> "0" Then
                    ' The transaction is opened and committed here only on the default path; with
                    ' alle_Punkte_Prüfen = False the save runs without one.
                    If alle_Punkte_Prüfen Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

                    Punkt_im_Punktspeicher_speichern(NP)

                    If alle_Punkte_Prüfen Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' With nur_Koordinatenrelevante_Daten_prüfen = True, only number, point code and the two line
    ''' measures are compared. Example: an entry that differs only in GST gives False in that mode
    ''' and True otherwise.
    ''' </summary>
    Private Shared Function wurde_aktueller_Punkt_geändert(NP_alt As Neupunkt, NP_neu As Neupunkt, nur_Koordinatenrelevante_Daten_prüfen As Boolean) As Boolean
        If Not nur_Koordinatenrelevante_Daten_prüfen Then
            If NP_alt.ABM <> NP_neu.ABM Then Return True
            If NP_alt.DES <> NP_neu.DES Then Return True
            If NP_alt.GST <> NP_neu.GST Then Return True
            If NP_alt.KST <> NP_neu.KST Then Return True
            If NP_alt.OA_SelectedIndex <> NP_neu.OA_SelectedIndex Then Return True
            If NP_alt.SY <> NP_neu.SY Then Return True
            If NP_alt.X <> NP_neu.X Then Return True
            If NP_alt.Y <> NP_neu.Y Then Return True
            If NP_alt.Z <> NP_neu.Z Then Return True
        End If

        If NP_alt.PNR <> NP_neu.PNR Then Return True
        If NP_alt.Punktcode <> NP_neu.Punktcode Then Return True
        If NP_alt.Linie <> NP_neu.Linie Then Return True
        If NP_alt.seitlich <> NP_neu.seitlich Then Return True


        Return False

    End Function

    ''' <summary>
    ''' The calculation step is always saved first. The point store is written only for
    ''' Neubestimmung and only outside edit mode.
    ''' </summary>
    Private Sub Punkt_im_Punktspeicher_speichern(NP As Neupunkt)
        Berechnung_zu_aktuellem_Punkt_Speichern()

        If Not _Bearbeiten_Modus Then  'Sonst kommt es zum überschreibt eines anderen Punktes mit denselben Werten
            Select Case NP.Punktcode
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    Dim P As Punkt = Neupunkt_zu_GeoIntPunkt(NP)

                    'Punkt im Punktspeicher speichern
                    Punkt_Global_aktualisieren(P, False, False, -1)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Handles the same LostFocus event as txtPNR_N_LostFocus. It does nothing until a point type
    ''' is selected.
    ''' </summary>
    Private Sub txtPNR_N_Changed(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus

        If Not cmbNeupunktArt.SelectedIndex = -1 Then
            ' The correction routine needs a string value, so Nothing becomes "".
            If txtPNR_N.Value Is Nothing Then txtPNR_N.Value = ""

            Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_N)

            ' Except for stake-out points, only the duplicate check runs and the coordinate
            ' colours are reset to black.
            If Not Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Absteckung Then

                If Not _Neupunkt_Anzeige_wird_aufgebaut Then Neupunktnummer_vorhanden_prüfen()

                txtX.TextForeColor = Color.Black
                txtY.TextForeColor = Color.Black

            Else
                'Ist die Punktnummer eines Altpunktes -> dann die Koordinaten aus dem Punktspeicher nehmen
                Dim PKT As Punkt = New Punkt
                Dim Lage As Lage = New Lage
                Dim Höhe As Höhe = New Höhe

                ' Only a real number is looked up. Otherwise PKT stays the freshly created Punkt.
                If txtPNR_N.Value.ToString <> "0" AndAlso txtPNR_N.Value.ToString <> "" Then
                    PKT = Ermittle_Punkt_zu_PNR(txtPNR_N.Value, -1)
                End If

                ' Skipped while the display is being built, so stored stake-out values are not
                ' replaced by a new lookup.
                If _Neupunkt_Anzeige_wird_aufgebaut = False AndAlso Not PKT Is Nothing AndAlso PKT.Punktnummer <> "" Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(PKT, Lage, Höhe, Parameter.LST, Parameter.HST, True, True, True)
                    ' When no position exists for the standard or an optional LST, a message is
                    ' shown. The first stored position is used if there is one, the number is
                    ' reset to "0" and focus returns to the field.
                    If Lage Is Nothing Then
                        Messagebox_mit_Standardbuttons_anzeigen("Der Punkt '" & txtPNR_N.Text & "' hat weder eine Lage mit " & Environment.NewLine & "dem Standard-LST des Projekts, noch mit einem der optionalen LSTs!")
                        If PKT.Lagen.Count > 0 Then
                            Lage = PKT.Lagen(0)
                        Else
                            Lage = Nothing
                        End If
                        txtPNR_N.Value = "0"
                        DetailView1.SelectedItem = txtPNR_N
                        txtPNR_N.SetFocus()
                    End If
                End If

                ' If the lookup was skipped, Lage is still the instance created above, so its
                ' values are shown. The colour marks whether the position is old or new.
                If Not Lage Is Nothing Then
                    txtX.TextForeColor = If(Lage.ist_Alt_Lage, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
                    txtY.TextForeColor = txtX.TextForeColor
                    txtX.Value = Lage.X.ToString("0.000")
                    txtY.Value = Lage.Y.ToString("0.000")
                Else
                    txtX.TextForeColor = Farbe_Koordinaten_NEU
                    txtY.TextForeColor = txtX.TextForeColor
                    txtX.Value = (0).ToString("0.000")
                    txtY.Value = (0).ToString("0.000")
                End If

                ' Without a height, txtZ keeps its previous value and colour.
                If Not Höhe Is Nothing Then
                    txtZ.Value = Höhe.cs.ToString("0.000")
                    txtZ.TextForeColor = If(Höhe.ist_Alt_Höhe, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
                End If

                ' The ALKIS attributes come from the position, and the number and symbol fields
                ' below come from the point; an empty position clears the attributes.
                If Not Lage Is Nothing Then
                    txtDES.Text = Lage.ALKIS_Description
                    txtGST.Text = Lage.ALKIS_Genauigkeitsstufe
                    txtKST.Text = Lage.ALKIS_Koordinatenstatus
                Else
                    txtDES.Text = ""
                    txtGST.Text = ""
                    txtKST.Text = ""
                End If

                If Not PKT Is Nothing Then
                    txtABM.Text = PKT.ALKIS_Abmarkung
                    txtSY.Text = PKT.Symbolcode
                Else
                    txtABM.Text = ""
                    txtSY.Text = ""
                End If

                ' A stake-out point uses stored coordinates, so both line measures are set to 0
                ' before recalculating.
                txtLinie.Value = 0
                txtLinie_seitl.Value = 0

                Berechnen(False)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns while a picker dialog is open; the button handlers set _Verarbeite_Tastendruck
    ''' around ShowDialog.
    ''' </summary>
    Private Sub txtPNR_N_LostFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus

        If _Verarbeite_Tastendruck Then Exit Sub


        _Zuletzt_Selektiertes_Control = txtPNR_N
        Neupunktnummer_vorhanden_prüfen()


    End Sub
    ''' <summary>
    ''' Colours cmdPNR_N red when ist_PNR_vorhanden reports the number as existing. Stake-out
    ''' points, "" and "0" always stay black.
    ''' </summary>
    Private Sub Neupunktnummer_vorhanden_prüfen()

        Dim PNR_vorhanden As Boolean = False
        'Gibt es diese Punktnummer schon?

        If Not Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Absteckung Then   'Abgesteckte Punkte können auch alt sein, wenn Berechnungsschritt gelöscht wird.
            If Not txtPNR_N.Text = "" AndAlso Not txtPNR_N.Text = "0" Then PNR_vorhanden = ist_PNR_vorhanden(txtPNR_N.Text)
        Else
            PNR_vorhanden = False
        End If

        If PNR_vorhanden Then
            cmdPNR_N.TextForeColor = Color.Red
        Else
            cmdPNR_N.TextForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the start and end point. The dialog is disposed and created again
    ''' whenever the dispose helper leaves the reference empty.
    ''' </summary>
    Private Sub cmdPNR_A_Clicked(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_A.Clicked
        'Fenster wieder freigeben, damit es bei verkleinertem Punktraster besser reagieren kann.
        'Ansonsten kommt es erst zur Reaktion, wenn die Mausbewegung wieder am ursprünglich vergrößerten Fenster ist.

        Form_Dispose_x86(myfrmPunktmatrix)

        If myfrmPunktmatrix Is Nothing Then
            myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If


        ' Stays True for the whole modal dialog, so txtPNR_N_LostFocus ignores focus changes it
        ' causes.
        _Verarbeite_Tastendruck = True

        ' ReInit gets the point list, 2 and the labels A and E, with no pre-selection.
        myfrmPunktmatrix.ReInit(Punkte, 2, True, True, True, New String() {"A", "E"}, 0, Typdefinitionen.Dateibeginn)
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False
        Dim Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        ' With no choice, focus returns to the start field. With one, the start is filled and
        ' focus moves to the end field. With two, the end is filled as well and focus moves to
        ' txtMass_A.
        If Gewählte_Punkte.Count = 0 Then
            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_A
            Exit Sub

        ElseIf Gewählte_Punkte.Count >= 1 Then
            ' Tag carries the old-point flag. txtPNR_LostFocus is called directly so the same
            ' processing runs as when leaving the field by hand.
            txtPNR_A.Text = Gewählte_Punkte(0).eg.Punktnummer
            txtPNR_A.Tag = Gewählte_Punkte(0).ist_Altpunkt
            txtPNR_LostFocus(txtPNR_A, Nothing)


            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_E

        End If

        If Gewählte_Punkte.Count >= 2 Then

            txtPNR_E.Text = Gewählte_Punkte(1).eg.Punktnummer
            txtPNR_E.Tag = Gewählte_Punkte(1).ist_Altpunkt
            txtPNR_LostFocus(txtPNR_E, Nothing)

            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtMass_A


        End If


    End Sub
    ''' <summary>
    ''' Unlike the start button, this one pre-selects the existing start and end points so the
    ''' dialog can show them.
    ''' </summary>
    Private Sub cmdPNR_E_Clicked(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_E.Clicked
        'Fenster wieder freigeben, damit es bei verkleinertem Punktraster besser reagieren kann.
        'Ansonsten kommt es erst zur Reaktion, wenn die Mausbewegung wieder am ursprünglich vergrößerten Fenster ist.

        Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then
            myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If

        _Verarbeite_Tastendruck = True

        'Zentrieren auf bereits vorhandenen Punkt - Primär Startpunkt, sollte dieser fehlen Endpunkt
        Dim Startpunkt_Nummer As String = txtPNR_A.Value
        Dim Endpunkt_Nummer As String = txtPNR_E.Value

        ' Centring needs a start number that is neither empty nor "0"; the end point is added only
        ' in that case.
        Dim zentrieren As Boolean = If(Startpunkt_Nummer IsNot Nothing AndAlso Startpunkt_Nummer <> "0" AndAlso Startpunkt_Nummer <> String.Empty, True, False)

        ' The argument before Typdefinitionen.Dateibeginn is 1 only when centring and 0 otherwise.
        myfrmPunktmatrix.ReInit(Punkte, 2, True, True, True, New String() {"A", "E"}, If(zentrieren, 1, 0), Typdefinitionen.Dateibeginn)

        If zentrieren Then
            myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(Startpunkt_Nummer)

            If Endpunkt_Nummer IsNot Nothing AndAlso Endpunkt_Nummer <> "0" AndAlso Endpunkt_Nummer <> String.Empty Then
                myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(Endpunkt_Nummer)
            End If

            ' Redraws the selection so the pre-selected points are visible when the dialog opens.
            myfrmPunktmatrix.picGrafik.CtrlPunktmatrix1.Punktwahl_neu_zeichnen(1)

        End If

        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False
        Dim Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        ' A single choice fills only the start and focus moves to the end field. Two choices fill
        ' both and focus moves to txtMass_A.
        If Gewählte_Punkte.Count > 0 Then
            txtPNR_A.Text = Gewählte_Punkte(0).eg.Punktnummer
            txtPNR_A.Tag = Gewählte_Punkte(0).ist_Altpunkt
            txtPNR_LostFocus(txtPNR_A, Nothing)

            If Gewählte_Punkte.Count > 1 Then
                txtPNR_E.Text = Gewählte_Punkte(1).eg.Punktnummer
                txtPNR_E.Tag = Gewählte_Punkte(1).ist_Altpunkt
                txtPNR_LostFocus(txtPNR_E, Nothing)

                Me.DetailView1.Focus()
                DetailView1.SelectedItem = txtMass_A

            Else
                Me.DetailView1.Focus()
                DetailView1.SelectedItem = txtPNR_E
            End If


        Else
            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_E
        End If

    End Sub
    ''' <summary>
    ''' Picks one stake-out point: ReInit gets 1 and no labels, and Berechnungszoom_initialisieren
    ''' runs before the dialog is shown.
    ''' </summary>
    Private Sub cmdPNR_Absteckung_Clicked(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_Absteckung.Clicked
        'Fenster wieder freigeben, damit es bei verkleinertem Punktraster besser reagieren kann.
        'Ansonsten kommt es erst zur Reaktion, wenn die Mausbewegung wieder am ursprünglich vergrößerten Fenster ist.

        Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then
            myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If

        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 1, True, False, False, Nothing, 0, Typdefinitionen.Dateibeginn)
        Berechnungszoom_initialisieren()

        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False
        Dim Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        ' A chosen point fills the stake-out field, runs its focus-loss processing and moves on to
        ' the next control. Without a choice, focus stays on the stake-out field.
        If Gewählte_Punkte.Count > 0 Then
            txtPNR_Absteckung.Text = Gewählte_Punkte(0).eg.Punktnummer
            txtPNR_Absteckung.Tag = Gewählte_Punkte(0).ist_Altpunkt
            txtPNR_LostFocus(txtPNR_Absteckung, Nothing)
            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_Absteckung
            Nächstes_Control()
        Else
            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_Absteckung
        End If


    End Sub

#End Region

End Class
