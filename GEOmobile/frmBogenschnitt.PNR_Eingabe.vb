' Handles point-number entry and navigation on a two-page DetailView form for a circle-circle
' intersection: completing and checking the two reference point numbers and the new point number,
' moving the selection between fields, picking points from a graphic or a selection helper, and
' clearing the form. PNR_Vervollständigen and txtPNR_LostFocus share the flags
' _PNR_wird_vervollständigt and _Verarbeite_Tastendruck: while either is set, leave handling
' returns early. Completion therefore rewrites the value first, then clears both flags and raises
' OnChanged and OnLostFocus itself. txtPNR_LostFocus turns a number into a stored point, offering
' to create the point or its position when missing, and shows its coordinates in the header items.
' Leeren clears one or both pages and, on reset, starts a new KreisBogenschnitt with a single
' empty Neupunkt.
Imports GEO_mobile.Funktionen_Auswahlhilfe
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Formeln.Formeln

Partial Public Class frmBogenschnitt
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Acts only while DetailView1 has focus and one of the three point-number items is selected;
    ''' other items are left untouched. Liste_erzwingen and the last flag go to
    ''' Ermittle_Ähnliche_PNR. Neueingabe_erzwingen skips that lookup. automatisch_Weiterspringen
    ''' decides whether a real result moves the selection on.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False _
                            , Optional ByVal Neueingabe_erzwingen As Boolean = False _
                            , Optional ByVal automatisch_Weiterspringen As Boolean = True _
                            , Optional ByVal übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
        ' Set first so that leave events raised by the value updates below return early in
        ' txtPNR_LostFocus. It is cleared again before the manual OnLostFocus call, and once more
        ' after the Try block, which covers the GoTo and exception paths.
        _PNR_wird_vervollständigt = True
        Try
            If DetailView1.Focused Then
                ' Pulls the typed text into the items before they are read, with key handling
                ' suppressed so the refresh is not treated as input.
                Aktualisiere_Detailview_Werte()
                Dim aktueller_Wert As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
                If aktueller_Wert Is txtPNR_1 OrElse aktueller_Wert Is txtPNR_2 OrElse aktueller_Wert Is txtPNR_N Then
                    If aktueller_Wert Is txtPNR_N Then
                        ' For the new-point field, the increment helper is seeded with the number
                        ' of the previous new point when one exists (Position_aktuell above 0),
                        ' otherwise with "0". When it reports that it filled the field, the lookup
                        ' is skipped and only the prefill and navigation at Weiter run.
                        If Position_aktuell > 0 Then
                            If PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, _Neupunkte(Position_aktuell - 1).PNR) Then
                                'Punktfeld wurde inkrementiert
                                GoTo Weiter
                            End If
                        ElseIf PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, "0") Then
                            GoTo Weiter
                        End If
                    End If
                    If aktueller_Wert Is txtPNR_N Then
                        ' With Neubestimmung the lookup runs only when matches without a fitting
                        ' LST are requested; with Ignorieren it never runs; any other point code
                        ' falls through to the lookup.
                        Select Case Punktcode_in_Combobox
                            Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                                If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen Then
                                    GoTo Weiter
                                End If
                            Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                                GoTo Weiter
                        End Select
                    End If
                    ' Key handling is suppressed while the value is replaced. The lookup runs only
                    ' for a real entry: empty text and "0" both mean no point.
                    _Verarbeite_Tastendruck = True
                    If aktueller_Wert.Text <> "" AndAlso aktueller_Wert.Text <> "0" Then
                        If Not Neueingabe_erzwingen Then
                            If aktueller_Wert Is txtPNR_N Then
                                ' The new-point field forwards the caller's flag for matches
                                ' without a fitting LST and passes no Tag. The reference fields
                                ' pass True as the fifth argument, False for that flag and their
                                ' Tag as the last argument.
                                aktueller_Wert.Value = Ermittle_Ähnliche_PNR(aktueller_Wert.Value, Nothing,
                                                                             True, Liste_erzwingen, False, "",
                                                                             übereinstimmende_PNR_auch_ohne_passenden_LST_listen,
                                                                             False)
                            Else
                                aktueller_Wert.Value = Ermittle_Ähnliche_PNR(aktueller_Wert.Value, Nothing, True,
                                                                             Liste_erzwingen, True, "",
                                                                             False,
                                                                             aktueller_Wert.Tag)
                            End If
                        End If
                        ' An empty lookup result is turned into "0", the same placeholder
                        ' txtPNR_LostFocus uses for no point.
                        If aktueller_Wert.Text = "" Then
                            aktueller_Wert.Value = "0"
                        End If
                    End If
                    ' Both flags are cleared before the events are raised by hand, so leave
                    ' handling that checks them is not skipped for the completed value.
                    _Verarbeite_Tastendruck = False
                    _PNR_wird_vervollständigt = False
                    Dim e As New Renvaren.Controls.DetailView.ItemEventArgs
                    CType(aktueller_Wert, Renvaren.Controls.DetailView.Item).OnChanged(aktueller_Wert, e)
                    CType(aktueller_Wert, Renvaren.Controls.DetailView.Item).OnLostFocus(aktueller_Wert, e)
Weiter:
                    ' Property fields are prefilled only when the new-point number differs from
                    ' the one last prefilled, so returning to an unchanged number does not prefill
                    ' SY, ABM, OA, GST, KST and DES again. While the remembered value is still
                    ' Nothing, the first pass always prefills.
                    If CBool((aktueller_Wert Is txtPNR_N) AndAlso ((_PNR_N_zuletzt_in_Vervollständigung Is Nothing) OrElse Not (_PNR_N_zuletzt_in_Vervollständigung = aktueller_Wert.Value))) Then
                        _PNR_N_zuletzt_in_Vervollständigung = aktueller_Wert.Value
                        PNR_Eigenschaftsfelder_vorbelegen(aktueller_Wert.Value, aktueller_Wert.Tag,
                                                     txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                    End If
                    ' Jump order after a real number: first reference point to second, second to
                    ' the page-switch command, new point to the add button. An empty or "0" entry,
                    ' or disabled auto-jump, reselects the same item so the user stays in the
                    ' field.
                    If automatisch_Weiterspringen Then
                        If aktueller_Wert.Text <> "" AndAlso aktueller_Wert.Text <> "0" Then
                            _Verarbeite_Tastendruck = True
                            If aktueller_Wert Is txtPNR_1 Then
                                DetailView1.SelectedItem = txtPNR_2
                            ElseIf aktueller_Wert Is txtPNR_2 Then
                                DetailView1.SelectedItem = cmdSeiteWechseln
                            ElseIf aktueller_Wert Is txtPNR_N Then
                                cmdHinzu.Focus()
                            End If
                            _Verarbeite_Tastendruck = False
                        Else
                            DetailView1.SelectedItem = aktueller_Wert
                        End If
                    Else
                        DetailView1.SelectedItem = aktueller_Wert
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in a dialog instead of being passed on; the flag below is still
            ' reset.
            Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
        _PNR_wird_vervollständigt = False
    End Sub

    ''' <summary>
    ''' UpdateControl can change the selected item, so the selection is saved and restored around
    ''' it. With Events_ignorieren True (the default), key handling is suppressed for the duration;
    ''' callers pass False to let the resulting events through.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional Events_ignorieren As Boolean = True)
        If Events_ignorieren Then _Verarbeite_Tastendruck = True
        Dim alter_Index As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl()
        DetailView1.SelectedItem = alter_Index
        If Events_ignorieren Then _Verarbeite_Tastendruck = False
    End Sub

    ''' <summary>
    ''' Moves forward only if the field being left holds a real point number; an empty or "0" entry
    ''' in any of the three point-number fields blocks the move. For the first reference field, the
    ''' check also applies when that field is only the remembered control and no longer selected.
    ''' </summary>
    Private Sub Nächstes_Control()
        Aktualisiere_Detailview_Werte()
        If (Not DetailView1.SelectedItem Is txtPNR_1 AndAlso _Zuletzt_Selektiertes_Control IsNot txtPNR_1) OrElse (txtPNR_1.Text.Trim <> "0" AndAlso txtPNR_1.Text.Trim <> "") Then
            If (Not DetailView1.SelectedItem Is txtPNR_2) OrElse (txtPNR_2.Text.Trim <> "0" AndAlso txtPNR_2.Text.Trim <> "") Then
                If (Not DetailView1.SelectedItem Is txtPNR_N) OrElse (txtPNR_N.Text.Trim <> "0" AndAlso txtPNR_N.Text.Trim <> "") Then
                    ' From the object-type combobox, focus goes straight to the add button instead
                    ' of the next DetailView item.
                    If DetailView1.SelectedItem Is cmbOA Then cmdHinzu.Focus() : Exit Sub
                    Detailview_Focus_NächstesControl(DetailView1, False, True, False)
                    ' After the move, if the remembered control is a point-number field that is
                    ' still empty or "0", the selection is put back there. Only when none of these
                    ' cases applies is the memory cleared.
                    If _Zuletzt_Selektiertes_Control Is txtPNR_1 Then
                        If txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "" Then
                            DetailView1.SelectedItem = txtPNR_1
                            Exit Sub
                        End If
                    End If
                    If _Zuletzt_Selektiertes_Control Is txtPNR_2 Then
                        If txtPNR_2.Text.Trim = "0" OrElse txtPNR_2.Text.Trim = "" Then
                            DetailView1.SelectedItem = txtPNR_2
                            Exit Sub
                        End If
                    End If
                    If _Zuletzt_Selektiertes_Control Is txtPNR_N Then
                        If txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "" Then
                            DetailView1.SelectedItem = txtPNR_N
                            Exit Sub
                        End If
                    End If
                    _Zuletzt_Selektiertes_Control = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moving backward is never blocked, and it forgets the remembered control, so the checks in
    ''' Nächstes_Control start afresh.
    ''' </summary>
    Private Sub Vorheriges_Control()
        Detailview_Focus_NächstesControl(DetailView1, True, True, False)
        _Zuletzt_Selektiertes_Control = Nothing
    End Sub

    ''' <summary>
    ''' Lets the user pick the new point in the point matrix graphic. The form goes through
    ''' Form_Dispose_x86 and is created again when the field is Nothing. It is then reinitialised
    ''' with all points and shown modally, with key handling suppressed.
    ''' </summary>
    Private Sub Neupunkt_aus_Grafik_wählen()
        Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 1, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
        Berechnungszoom_initialisieren()
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False
        Dim Gewählter_Punkt_Liste As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        ' Only a single selection is taken over: its point number goes into the new-point field
        ' and its old-point flag into Tag. With zero or several picked points the field stays
        ' unchanged, but it is selected in either case.
        If Gewählter_Punkt_Liste.Count = 1 Then
            txtPNR_N.Value = Gewählter_Punkt_Liste(0).eg.Punktnummer
            txtPNR_N.Tag = Gewählter_Punkt_Liste(0).ist_Altpunkt
        End If
        DetailView1.SelectedItem = txtPNR_N
    End Sub

    ''' <summary>
    ''' Selection helper for the point property fields. It is replaced by a fresh instance after
    ''' every close; because the field is WithEvents, the new instance is again wired to
    ''' Auswahlhilfe_geschlossen.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

    ''' <summary>
    ''' Remembers the selected item so the close handler knows which field to fill. Each supported
    ''' field opens the helper with its own list type, the item as target and its current value as
    ''' preselection; for the object-type combobox, the index is first converted with
    ''' Objektart_OA_zu_ComboboxIndex. Any other item leaves the helper hidden.
    ''' </summary>
    Private Sub Auswahlhilfe_anzeigen()
        _Auswahlhilfe_angezeigt = False
        _Auswahlhilfe_Item = DetailView1.SelectedItem
        _Auswahlhilfe_angezeigt = True
        If _Auswahlhilfe_Item Is txtABM Then
            Auswahlhilfe.Init(Typ.Abmarkungsarten, txtABM, Me, -1, txtABM.Value, "Abmarkungsart")
        ElseIf _Auswahlhilfe_Item Is cmbOA Then
            Auswahlhilfe.Init(Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")
        ElseIf _Auswahlhilfe_Item Is txtSY Then
            Auswahlhilfe.Init(Typ.Symbolcode, txtSY, Me, -1, txtSY.Value, "Symbolcode")
        ElseIf _Auswahlhilfe_Item Is txtGST Then
            Auswahlhilfe.Init(Typ.Genauigkeitsstufe, txtGST, Me, -1, txtGST.Value, "Genauigkeit")
        ElseIf _Auswahlhilfe_Item Is txtKST Then
            Auswahlhilfe.Init(Typ.Koordinatenstatus, txtKST, Me, -1, txtKST.Value, "Koord.-Status")
        ElseIf _Auswahlhilfe_Item Is txtDES Then
            Auswahlhilfe.Init(Typ.Herkunft, txtDES, Me, -1, txtDES.Value, "Herkunft")
        Else
            _Auswahlhilfe_angezeigt = False
        End If
        If _Auswahlhilfe_angezeigt Then
            Auswahlhilfe.Show()
            Auswahlhilfe.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Only an OK result writes the choice back: the chosen code into a text field, or for the
    ''' combobox the chosen designation mapped back to an index. Selection and focus return to the
    ''' remembered item in every case.
    ''' </summary>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        If Auswahlhilfe.DialogResult = Windows.Forms.DialogResult.OK Then
            If _Auswahlhilfe_Item Is txtABM Then
                txtABM.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is cmbOA Then
                cmbOA.SelectedIndex = Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)
            ElseIf _Auswahlhilfe_Item Is txtSY Then
                txtSY.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtGST Then
                txtGST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtKST Then
                txtKST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtDES Then
                txtDES.Value = Auswahlhilfe.Gewählte_Kennung
            End If
        End If
        DetailView1.SelectedItem = _Auswahlhilfe_Item
        If DetailView1.SelectedItem IsNot Nothing Then DetailView1.SelectedItem.SetFocus()
        DetailView1.Focus()
        _Auswahlhilfe_angezeigt = False
        ' The closed helper is disposed and replaced, so the next Auswahlhilfe_anzeigen call works
        ' on a new instance.
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub

    Private Sub frmGeraden_Parallelen_Schnitt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see key presses before the focused control does.
        Me.KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt, 1)
        Speichern_aktiv = Parameter.Vorwahl_BerechnungSpeichern_interpretiert
        ' Save icons are hidden in edit mode.
        ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern11.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern12.Visible = Not _Bearbeiten_Modus
        ' Outside edit mode, the title gets a run of spaces from String_anhand_Zeichen_und_Anzahl
        ' whose count is the X scale factor rounded away from zero (e.g. 1.5 gives 2), plus seven
        ' fixed spaces. On portrait screens the padding is trimmed off again, and the new-points
        ' header copies the result.
        If Not _Bearbeiten_Modus Then HeaderTitel.Label = String_anhand_Zeichen_und_Anzahl(" ", CInt(RoundAwayFromZero(Skalierungsfaktor_X, 0))) & "       Schnitt, Kreis-Kreis" Else HeaderTitel.Label = "Schnitt, Kreis-Kreis"
        If ist_Hochformat_Bildschirm() Then HeaderTitel.Label = HeaderTitel.Label.Trim
        HeaderNeupunkte.Label = HeaderTitel.Label
        TABLET_numerische_Tastatur_anzeigen()
        ' A new calculation starts on the first page with a full reset; in edit mode the existing
        ' values are kept.
        If Not _Bearbeiten_Modus Then
            DetailView1.CurrentPageIndex = 0
            Leeren()
        End If

    End Sub

    ''' <summary>
    ''' Nur_Seite_n selects what is cleared: 1 the reference points, their headers, lbS_1_2, lbDX,
    ''' lbDY and the cached point, position and height; 2 the new-point number, txtRadius1,
    ''' txtRadius2 and the property fields; 0 both. Reset, the default, clears both regardless and
    ''' also starts a new calculation with one empty new point at position 0 and focus on the first
    ''' field. For example, Leeren(False, 2) keeps the reference points and empties only the second
    ''' page.
    ''' </summary>
    Private Sub Leeren(Optional Reset As Boolean = True, Optional Nur_Seite_n As Integer = 0)
        _Neupunkt_Anzeige_wird_aufgebaut = True
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 1 OrElse Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            Header1Pkt_X.Label = ""
            Header1Pkt_Y.Label = ""
            Header2Pkt_X.Label = ""
            Header2Pkt_Y.Label = ""
            Header1Pkt_X.LabelBackColor = Color.Transparent
            Header1Pkt_Y.LabelBackColor = Color.Transparent
            Header2Pkt_X.LabelBackColor = Color.Transparent
            Header2Pkt_Y.LabelBackColor = Color.Transparent
            lbS_1_2.Text = ""
            lbDX.Text = ""
            lbDY.Text = ""
            txtPNR_1.Value = ""
            txtPNR_2.Value = ""
            ' Tag False is the value txtPNR_LostFocus reads to choose current rather than old
            ' position and height.
            txtPNR_1.Tag = False
            txtPNR_2.Tag = False
            _Punkt(0) = Nothing
            _Punkt(1) = Nothing
            _Punkt_Höhen(0) = Nothing
            _Punkt_Höhen(1) = Nothing
            _Punkt_Lagen(0) = Nothing
            _Punkt_Lagen(1) = Nothing
        End If
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 2 OrElse Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            txtPNR_N.Value = Nothing
            txtRadius1.Value = Nothing
            txtRadius2.Value = Nothing
            txtSY.Value = Nothing
            txtABM.Value = Nothing
            txtDES.Value = Nothing
            txtGST.Value = Nothing
            txtKST.Value = Nothing
            cmbOA.SelectedIndex = 0
            lbYX.Text = ""
            txtPNR_N.LabelForeColor = Color.Black
        End If
        If Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            _Berechnung = New KreisBogenschnitt
            DetailView1.CurrentPageIndex = 0
            _Neupunkte.Clear()
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()
        End If
        ' The current new point is shown again in all cases, even when nothing was cleared, as
        ' with Nur_Seite_n 3 and no Reset.
        Aktuellen_Neupunkt_anzeigen()
        _Neupunkt_Anzeige_wird_aufgebaut = False
    End Sub

    ''' <summary>
    ''' Turns the number in a point-number field into a stored point and returns it, with its
    ''' position and height, through the ByRef arguments. Header_X and Header_Y receive its
    ''' coordinate info, and txtPNR_Control_nach_OK is selected after a point is created here.
    ''' _txtPNR_LostFocus_läuft blocks re-entry while the dialogs and selection changes below run,
    ''' and every exit clears it.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal txtPNR_Control As Renvaren.Controls.DetailView.Item, ByVal Header_X As Renvaren.Controls.DetailView.Item, ByVal Header_Y As Renvaren.Controls.DetailView.Item, ByVal txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item, ByRef Punkt_Objekt As Punkt, ByRef Punkt_Objekt_Lage As Lage, ByRef Punkt_Objekt_Höhe As Höhe)
        If Not _txtPNR_LostFocus_läuft Then
            _txtPNR_LostFocus_läuft = True
            ' Outside edit mode, nothing happens while key handling is suppressed, while the form
            ' is hidden, or when Neue_Berechnung_beginnen_Abfrage returns True.
            If Not _Bearbeiten_Modus Then
                If _Verarbeite_Tastendruck Then
                    _txtPNR_LostFocus_läuft = False
                    Exit Sub
                End If
                If Not Me.Visible Then
                    _txtPNR_LostFocus_läuft = False
                    Exit Sub
                End If
                If Neue_Berechnung_beginnen_Abfrage() Then
                    _txtPNR_LostFocus_läuft = False
                    Exit Sub
                End If
            End If

            ' During PNR_Vervollständigen the value is still being rewritten, so the lookup waits
            ' for the events raised there afterwards.
            If _PNR_wird_vervollständigt Then
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If


            Header_X.Label = ""
            Header_Y.Label = ""

            Header_X.LabelBackColor = Color.Transparent
            Header_Y.LabelBackColor = Color.Transparent
            ' Trimming errors are ignored and the raw value is kept; an empty field becomes "0",
            ' meaning no point.
            Try
                txtPNR_Control.Value = txtPNR_Control.Text.Trim
            Catch ex As Exception

            End Try
            If txtPNR_Control.Text = "" Then
                txtPNR_Control.Value = "0"
            End If
            ' Outputs are cleared first, so a "0" entry returns Nothing for point, position and
            ' height.
            Punkt_Objekt = Nothing
            Punkt_Objekt_Lage = Nothing
            Punkt_Objekt_Höhe = Nothing
            If txtPNR_Control.Text.Trim <> "0" Then
                Dim Punkt_vorhanden As Punkt = Ermittle_Punkt_zu_PNR(txtPNR_Control.Value, -1)
                If Punkt_vorhanden IsNot Nothing Then
                    Punkt_Objekt = Punkt_vorhanden
                    ' Tag False selects the current standard position and height, True the old
                    ' ones.
                    If Not txtPNR_Control.Tag Then
                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
                    Else
                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
                    End If
                End If
                ' Unknown number: after confirmation, a new point with this number and the default
                ' LST and HST opens in the edit dialog. On OK it is stored globally and the
                ' selection moves on with key handling suppressed. On cancel the field is reset to
                ' "0" and refocused; the outputs stay Nothing, so the header step below is
                ' skipped. Declining the question resets the field and exits.
                If Punkt_vorhanden Is Nothing Then
                    If Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Punkt, Nothing) Then
                        Dim Punkt_neu As New Punkt
                        Punkt_neu.Punktnummer = txtPNR_Control.Text
                        Punkt_neu.Lagen(0).Lagestatus = Parameter.LST
                        If Punkt_neu.Höhen.Count > 0 Then Punkt_neu.Höhen(0).Höhenstatus = Parameter.HST
                        myfrmPunktBearbeitung.ReInit(Punkt_neu, 0, Nothing, False, False)
                        If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Punkt_Objekt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                            Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                            If Punkt_Objekt.Höhen.Count > 0 Then Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0) Else Punkt_Objekt_Höhe = Nothing
                            Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                            _Verarbeite_Tastendruck = True
                            DetailView1.SelectedItem = txtPNR_Control_nach_OK
                            _Verarbeite_Tastendruck = False
                            txtPNR_Control_nach_OK.SetFocus()
                        Else
                            txtPNR_Control.Value = "0"
                            DetailView1.SelectedItem = txtPNR_Control
                            txtPNR_Control.SetFocus()
                        End If
                    Else
                        txtPNR_Control.Value = "0"
                        DetailView1.SelectedItem = txtPNR_Control
                        txtPNR_Control.SetFocus()
                        _txtPNR_LostFocus_läuft = False
                        Exit Sub
                    End If

                ElseIf Punkt_Objekt_Lage Is Nothing Then
                    If Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Lage, Nothing) Then
                        Dim Punkt_neu As New Punkt
                        Punkt_neu.Punktnummer = txtPNR_Control.Text
                        Punkt_neu.Lagen(0).Lagestatus = Parameter.LST
                        If Punkt_neu.Höhen.Count > 0 Then Punkt_neu.Höhen(0).Höhenstatus = Parameter.HST
                        myfrmPunktBearbeitung.ReInit(Punkt_neu, 1, Nothing, False, False)
                        If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Dim Lage_neu As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                            Punkt_Objekt.Lagen.Add(Lage_neu)
                            Punkt_Objekt_Lage = Lage_neu
                            Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                        Else
                            txtPNR_Control.Value = "0"
                            DetailView1.SelectedItem = txtPNR_Control
                            txtPNR_Control.SetFocus()
                            _txtPNR_LostFocus_läuft = False
                            Exit Sub
                        End If
                    Else
                        txtPNR_Control.Value = "0"
                        DetailView1.SelectedItem = txtPNR_Control
                        txtPNR_Control.SetFocus()
                        _txtPNR_LostFocus_läuft = False
                        Exit Sub
                    End If
                End If
                'Weiter
                If Punkt_Objekt IsNot Nothing Then
                    ' A point whose ID is 0 or less is stored globally again with the second
                    ' argument True. The field then takes the point's own number, and the headers
                    ' show its Y and X info within _XY_Maximale_Anzahl_Zeichen.
                    If Punkt_Objekt.ID <= 0 Then Punkt_Global_aktualisieren(Punkt_Objekt, True, False, -1)
                    txtPNR_Control.Value = Punkt_Objekt.Punktnummer
                    PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
                    PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
                End If


            End If
            _txtPNR_LostFocus_läuft = False
        End If
    End Sub

End Class
