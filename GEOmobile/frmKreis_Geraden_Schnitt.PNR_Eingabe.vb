' Handles point-number entry for a circle-line intersection form. It completes typed point
' numbers, moves focus between the three given-point fields and the new-point field, and shows a
' selection helper for attribute fields. It also resets the form and resolves a typed number into
' a stored point with its position and height. Shared flags (_Verarbeite_Tastendruck,
' _PNR_wird_vervollständigt, _txtPNR_LostFocus_läuft) stop event handlers from reacting while code
' changes values or the selection. PNR_Vervollständigen finishes by raising the item's change and
' lost-focus events itself, so it must clear its own flag before doing so.
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis
Imports NorbeTia.Formeln

Partial Public Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Declared WithEvents so that each new instance assigned after a close is wired to
    ''' Auswahlhilfe_geschlossen again.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

    ''' <summary>
    ''' Completes the point number in the selected point field, prefills attribute fields for the
    ''' new point, and optionally advances focus. Liste_erzwingen and the last flag are passed
    ''' through to Ermittle_Ähnliche_PNR. Neueingabe_erzwingen skips the lookup but still normalises
    ''' and raises events.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False,
                                     Optional ByVal Neueingabe_erzwingen As Boolean = False,
                                     Optional ByVal automatisch_Weiterspringen As Boolean = True,
                                     Optional ByVal übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
        ' While this is True, txtPNR_LostFocus returns at once, so value changes made here do not
        ' trigger a point lookup halfway through.
        _PNR_wird_vervollständigt = True
        Try
            ' Nothing happens unless the DetailView has focus; only the flag reset at the end
            ' runs.
            If DetailView1.Focused Then
                ' Commits the editor text to the item values before Text and Value are read below.
                Aktualisiere_Detailview_Werte(True)
                Dim Aktuelles_Item As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
                If Aktuelles_Item Is txtPNR_1 OrElse
                   Aktuelles_Item Is txtPNR_2 OrElse
                   Aktuelles_Item Is txtPNR_3 OrElse
                   Aktuelles_Item Is txtPNR_N Then

                    ' For the new-point field, the increment helper gets the previous new point's
                    ' number as its base, or "0" for the first one. With Position_aktuell = 2 the
                    ' base is _Neupunkte(1).PNR. When it returns True, the similarity lookup and
                    ' events are skipped.
                    If Aktuelles_Item Is txtPNR_N Then
                        If Position_aktuell > 0 Then
                            If Funktionen.PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, _Neupunkte(Position_aktuell - 1).PNR) Then GoTo PNR_Eigenschaften
                        Else
                            If Funktionen.PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, CStr(0)) Then GoTo PNR_Eigenschaften
                        End If
                    End If

                    If Aktuelles_Item Is txtPNR_N Then
                        ' A new point coded as redetermination skips the lookup unless matching
                        ' numbers without fitting LST are to be listed. A point coded as ignored
                        ' always skips it.
                        Select Case Punktcode_in_Combobox
                            Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                                If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen Then GoTo PNR_Eigenschaften
                            Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                                GoTo PNR_Eigenschaften
                        End Select
                    End If

                    _Verarbeite_Tastendruck = True
                    ' An empty field or "0" counts as no entry, so no lookup is done.
                    If Aktuelles_Item.Text <> "" AndAlso Aktuelles_Item.Text <> "0" Then
                        If Not Neueingabe_erzwingen Then
                            If Aktuelles_Item Is txtPNR_N Then
                                ' The new-point field passes the "match without fitting LST"
                                ' option. The given-point fields below instead pass True and their
                                ' Tag, which selects current or old data.
                                Aktuelles_Item.Value = Funktionen.Ermittle_Ähnliche_PNR(CStr(Aktuelles_Item.Value), Nothing, True, Liste_erzwingen, False, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, False)
                            Else
                                Aktuelles_Item.Value = Funktionen.Ermittle_Ähnliche_PNR(CStr(Aktuelles_Item.Value), Nothing, True, Liste_erzwingen, True, "", False, Aktuelles_Item.Tag)
                            End If
                        End If
                        ' If the lookup cleared the text, "0" is stored so the field is never left
                        ' empty.
                        If Aktuelles_Item.Text = "" Then
                            Aktuelles_Item.Value = "0"
                        End If
                    End If
                    _Verarbeite_Tastendruck = False
                    ' Cleared before the events are raised so that txtPNR_LostFocus runs its full
                    ' lookup for the completed number.
                    _PNR_wird_vervollständigt = False

                    Dim Args As New Renvaren.Controls.DetailView.ItemEventArgs
                    ' The value changed in code without any real focus change, so the change and
                    ' lost-focus events are raised by hand.
                    Aktuelles_Item.OnChanged(Aktuelles_Item, Args)
                    Aktuelles_Item.OnLostFocus(Aktuelles_Item, Args)

' Reached by fall-through and by the jumps above that skip completion.
PNR_Eigenschaften:
                    ' Prefills only when the new-point number differs from the last one prefilled,
                    ' so completing the same number again leaves the attribute fields unchanged.
                    If Aktuelles_Item Is txtPNR_N AndAlso
                       (_PNR_N_zuletzt_in_Vervollständigung Is Nothing OrElse Not (_PNR_N_zuletzt_in_Vervollständigung = Aktuelles_Item.Value)) Then
                        _PNR_N_zuletzt_in_Vervollständigung = CStr(Aktuelles_Item.Value)
                        Funktionen.PNR_Eigenschaftsfelder_vorbelegen(CStr(Aktuelles_Item.Value), CBool(Aktuelles_Item.Tag), txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                    End If

                    ' Advances PNR_1 to PNR_2 to PNR_3 to the page-switch button, and the
                    ' new-point field to the add button. An empty or "0" field keeps the selection
                    ' where it is.
                    If automatisch_Weiterspringen Then
                        If Aktuelles_Item.Text <> "" AndAlso Aktuelles_Item.Text <> "0" Then
                            _Verarbeite_Tastendruck = False
                            If Aktuelles_Item Is txtPNR_1 Then
                                DetailView1.SelectedItem = txtPNR_2
                            ElseIf Aktuelles_Item Is txtPNR_2 Then
                                DetailView1.SelectedItem = txtPNR_3
                            ElseIf Aktuelles_Item Is txtPNR_3 Then
                                DetailView1.SelectedItem = cmdSeiteWechseln
                            ElseIf Aktuelles_Item Is txtPNR_N Then
                                cmdHinzu.Focus()
                            End If
                            _Verarbeite_Tastendruck = True
                        Else
                            DetailView1.SelectedItem = Aktuelles_Item
                        End If
                    Else
                        DetailView1.SelectedItem = Aktuelles_Item
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any error ends up in a dialog. The flag below is reset in every case.
            Funktionen.Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
        _PNR_wird_vervollständigt = False
    End Sub

    ''' <summary>
    ''' Saves the selection, calls UpdateControl, then selects the saved item again, so callers keep
    ''' their current item. The flag is reset to False afterwards rather than to its earlier value.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)
        If Events_ignorieren Then
            _Verarbeite_Tastendruck = True
        End If
        Dim Ausgewähltes_Item As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl()
        DetailView1.SelectedItem = Ausgewähltes_Item
        If Events_ignorieren Then
            _Verarbeite_Tastendruck = False
        End If
    End Sub

    ''' <summary>
    ''' Moves forward, but not out of an empty or "0" point field. From cmbOA it jumps to the add
    ''' button.
    ''' </summary>
    Private Sub Nächstes_Control()
        Aktualisiere_Detailview_Werte(True)

        ' PNR_1 is also checked through the remembered control, so leaving it empty blocks the
        ' move even when it is no longer selected.
        If (DetailView1.SelectedItem Is txtPNR_1 OrElse _Zuletzt_Selektiertes_Control Is txtPNR_1) AndAlso
           (txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "") Then
            Exit Sub
        End If
        If DetailView1.SelectedItem Is txtPNR_2 AndAlso
           (txtPNR_2.Text.Trim = "0" OrElse txtPNR_2.Text.Trim = "") Then
            Exit Sub
        End If
        If DetailView1.SelectedItem Is txtPNR_3 AndAlso
           (txtPNR_3.Text.Trim = "0" OrElse txtPNR_3.Text.Trim = "") Then
            Exit Sub
        End If
        If DetailView1.SelectedItem Is txtPNR_N AndAlso
           (txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "") Then
            Exit Sub
        End If

        If DetailView1.SelectedItem Is cmbOA Then
            cmdHinzu.Focus()
            Exit Sub
        End If

        ' After the move, if the remembered control is an empty point field, the selection returns
        ' to it. Only a move that stands clears the remembered control.
        Funktionen.Detailview_Focus_NächstesControl(DetailView1, False, True, False)

        If _Zuletzt_Selektiertes_Control Is txtPNR_1 AndAlso
           (txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "") Then
            DetailView1.SelectedItem = txtPNR_1
            Exit Sub
        End If
        If _Zuletzt_Selektiertes_Control Is txtPNR_2 AndAlso
           (txtPNR_2.Text.Trim = "0" OrElse txtPNR_2.Text.Trim = "") Then
            DetailView1.SelectedItem = txtPNR_2
            Exit Sub
        End If
        If _Zuletzt_Selektiertes_Control Is txtPNR_3 AndAlso
           (txtPNR_3.Text.Trim = "0" OrElse txtPNR_3.Text.Trim = "") Then
            DetailView1.SelectedItem = txtPNR_3
            Exit Sub
        End If
        If _Zuletzt_Selektiertes_Control Is txtPNR_N AndAlso
           (txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "") Then
            DetailView1.SelectedItem = txtPNR_N
            Exit Sub
        End If
        _Zuletzt_Selektiertes_Control = Nothing
    End Sub

    ''' <summary>
    ''' Moving backward is never blocked, and it forgets the remembered control.
    ''' </summary>
    Private Sub Vorheriges_Control()
        Funktionen.Detailview_Focus_NächstesControl(DetailView1, True, True, False)
        _Zuletzt_Selektiertes_Control = Nothing
    End Sub

    ''' <summary>
    ''' Opens the selection helper that matches the selected attribute field, passing the current
    ''' value as preselection. For cmbOA the combobox index is converted first. Fields without a
    ''' helper reset the flag, and nothing is shown.
    ''' </summary>
    Private Sub Auswahlhilfe_anzeigen()
        _Auswahlhilfe_angezeigt = False
        _Auswahlhilfe_Item = DetailView1.SelectedItem
        _Auswahlhilfe_angezeigt = True
        If _Auswahlhilfe_Item Is txtABM Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, CStr(txtABM.Value), "Abmarkungsart")
        ElseIf _Auswahlhilfe_Item Is cmbOA Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")
        ElseIf _Auswahlhilfe_Item Is txtSY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, -1, CStr(txtSY.Value), "Symbolcode")
        ElseIf _Auswahlhilfe_Item Is txtGST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, CStr(txtGST.Value), "Genauigkeit")
        ElseIf _Auswahlhilfe_Item Is txtKST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, CStr(txtKST.Value), "Koord.-Status")
        ElseIf _Auswahlhilfe_Item Is txtDES Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, CStr(txtDES.Value), "Herkunft")
        Else
            _Auswahlhilfe_angezeigt = False
        End If
        If _Auswahlhilfe_angezeigt Then
            Auswahlhilfe.Show()
            Auswahlhilfe.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Writes back the chosen code only on OK. For cmbOA the chosen description is converted to a
    ''' combobox index. The helper's item then gets focus back.
    ''' </summary>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        If Auswahlhilfe.DialogResult = DialogResult.OK Then
            If _Auswahlhilfe_Item Is txtABM Then
                txtABM.Value = Auswahlhilfe.Gewählte_Kennung()
            ElseIf _Auswahlhilfe_Item Is cmbOA Then
                cmbOA.SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung())
            ElseIf _Auswahlhilfe_Item Is txtSY Then
                txtSY.Value = Auswahlhilfe.Gewählte_Kennung()
            ElseIf _Auswahlhilfe_Item Is txtGST Then
                txtGST.Value = Auswahlhilfe.Gewählte_Kennung()
            ElseIf _Auswahlhilfe_Item Is txtKST Then
                txtKST.Value = Auswahlhilfe.Gewählte_Kennung()
            ElseIf _Auswahlhilfe_Item Is txtDES Then
                txtDES.Value = Auswahlhilfe.Gewählte_Kennung()
            End If
        End If
        DetailView1.SelectedItem = _Auswahlhilfe_Item
        If DetailView1.SelectedItem IsNot Nothing Then
            DetailView1.SelectedItem.SetFocus()
        End If
        DetailView1.Focus()
        _Auswahlhilfe_angezeigt = False
        ' A fresh helper is created after every close, so each display starts from a new Init.
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub

#Region "Init, Load"
    ''' <summary>
    ''' KeyPreview lets the form see keys before its controls. Outside edit mode the save icons are
    ''' shown and the form is cleared. In edit mode, loaded data stays.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt, 1)

        TABLET_numerische_Tastatur_anzeigen()

        Speichern_aktiv = Globale_Objekte.Parameter.Vorwahl_BerechnungSpeichern_interpretiert
        ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern11.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern12.Visible = Not _Bearbeiten_Modus

        If _Bearbeiten_Modus = False Then
            ' Leading spaces are added equal to the X scale factor rounded away from zero. A
            ' factor of 1.5 gives 2 extra spaces ahead of the title's own seven. In portrait mode
            ' the label is trimmed again.
            HeaderTitel.Label = NorbeTia.Basis.Funktionen.String_anhand_Zeichen_und_Anzahl(" ", CInt(NorbeTia.Basis.Funktionen.RoundAwayFromZero(Globale_Objekte.Skalierungsfaktor_X, 0))) & "       Schnitt, Gerade-Kreis"
        Else
            HeaderTitel.Label = "Schnitt, Gerade-Kreis"
        End If
        If ist_Hochformat_Bildschirm() Then
            HeaderTitel.Label = HeaderTitel.Label.Trim
        End If
        HeaderNeupunkte.Label = HeaderTitel.Label

        If _Bearbeiten_Modus = False Then
            Leeren()
        End If
    End Sub

    ''' <summary>
    ''' Nur_Seite_n 0 clears both pages, 1 only the given points, 2 only the new point. Reset also
    ''' clears both and starts a new calculation. With Nur_Seite_n = 1 and Reset False, the given
    ''' points are cleared and the jump skips the new-point fields. With Nur_Seite_n = 2 and Reset
    ''' False, only the new-point fields are cleared.
    ''' </summary>
    Private Sub Leeren(Optional ByVal Reset As Boolean = True,
                       Optional ByVal Nur_Seite_n As Integer = 0)
        ' Marks the display as being rebuilt while fields are cleared and refilled.
        _Neupunkt_Anzeige_wird_aufgebaut = True

        If Nur_Seite_n = 0 OrElse
           Nur_Seite_n = 1 OrElse
           Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            Header1Pkt_X.Label = ""
            Header1Pkt_Y.Label = ""
            Header2Pkt_X.Label = ""
            Header2Pkt_Y.Label = ""
            Header3Pkt_X.Label = ""
            Header3Pkt_Y.Label = ""
            Header1Pkt_X.LabelBackColor = Color.Transparent
            Header1Pkt_Y.LabelBackColor = Color.Transparent
            Header2Pkt_X.LabelBackColor = Color.Transparent
            Header2Pkt_Y.LabelBackColor = Color.Transparent
            Header3Pkt_X.LabelBackColor = Color.Transparent
            Header3Pkt_Y.LabelBackColor = Color.Transparent

            lbS_1_2.Text = ""
            lbDX.Text = ""
            lbDY.Text = ""

            txtPNR_1.Value = ""
            txtPNR_2.Value = ""
            txtPNR_3.Value = ""
            ' The Tag later decides in txtPNR_LostFocus whether current or old position and height
            ' are looked up. It starts as current.
            txtPNR_1.Tag = False
            txtPNR_2.Tag = False
            txtPNR_3.Tag = False

            ' Indices 0 to 2 hold point, height and position for the three given-point fields.
            _Punkt(0) = Nothing
            _Punkt(1) = Nothing
            _Punkt(2) = Nothing
            _Punkt_Höhen(0) = Nothing
            _Punkt_Höhen(1) = Nothing
            _Punkt_Höhen(2) = Nothing
            _Punkt_Lagen(0) = Nothing
            _Punkt_Lagen(1) = Nothing
            _Punkt_Lagen(2) = Nothing
        End If

        Select Case Nur_Seite_n
            Case 0, 2
            Case Else
                If Not Reset Then GoTo Allgemeine_Daten
        End Select
        _Zuletzt_Selektiertes_Control = Nothing
        txtPNR_N.Value = vbNullString
        txtRaute1.Value = vbNullString
        txtRadius.Value = vbNullString

        txtSY.Value = vbNullString
        txtABM.Value = vbNullString
        txtDES.Value = vbNullString
        txtGST.Value = vbNullString
        txtKST.Value = vbNullString
        cmbOA.SelectedIndex = 0

        lbYX.Text = ""
        lbZ.Text = ""

        txtPNR_N.LabelForeColor = Color.Black

Allgemeine_Daten:
        'Allgemeine Daten initialisieren
        If Reset Then
            _Zuletzt_Selektiertes_Control = Nothing
            _Berechnung = New Formeln.KreisGeradenschnitt
            DetailView1.CurrentPageIndex = 0
            _Neupunkte.Clear()
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()
        End If

        ' The new-point display is refreshed for every Nur_Seite_n value.
        Aktuellen_Neupunkt_anzeigen()
        _Neupunkt_Anzeige_wird_aufgebaut = False
    End Sub

    ''' <summary>
    ''' Resolves the number in a given-point field into point, position and height, returned ByRef,
    ''' and shows the coordinates in the two header items. An unknown point, or one without a
    ''' position, can be entered through the point editing dialog.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal txtPNR_Control As Renvaren.Controls.DetailView.Item, ByVal Header_X As Renvaren.Controls.DetailView.Item, ByVal Header_Y As Renvaren.Controls.DetailView.Item, ByVal txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item, ByRef Punkt_Objekt As Punkt, ByRef Punkt_Objekt_Lage As Lage, ByRef Punkt_Objekt_Höhe As Höhe)

        ' Re-entry guard, because the dialogs and focus changes below can raise lost-focus again.
        ' Each exit path clears it.
        If _txtPNR_LostFocus_läuft Then Return
        _txtPNR_LostFocus_läuft = True

        ' Outside edit mode the lookup is skipped while code is processing keys, while the form is
        ' hidden, or when Neue_Berechnung_beginnen_Abfrage returns True.
        If Not _Bearbeiten_Modus Then
            If _Verarbeite_Tastendruck Then
                _txtPNR_LostFocus_läuft = False
                Return
            End If

            If Not Me.Visible Then
                _txtPNR_LostFocus_läuft = False
                Return
            End If
            If Neue_Berechnung_beginnen_Abfrage() Then
                _txtPNR_LostFocus_läuft = False
                Return
            End If
        End If

        If _PNR_wird_vervollständigt Then
            _txtPNR_LostFocus_läuft = False
            Return
        End If

        ' The headers are cleared first, so a failed or "0" lookup leaves no stale coordinates.
        Header_X.Label = ""
        Header_Y.Label = ""
        Header_X.LabelBackColor = Color.Transparent
        Header_Y.LabelBackColor = Color.Transparent

        'Schutz gegen Leerstrings
        Try
            ' Errors while trimming are ignored. An empty field becomes "0".
            txtPNR_Control.Value = txtPNR_Control.Text.Trim
        Catch ex As Exception
        End Try
        If txtPNR_Control.Text = "" Then
            txtPNR_Control.Value = "0"
        End If

        ' The outputs are reset, so a "0" field returns all three as Nothing.
        Punkt_Objekt = Nothing
        Punkt_Objekt_Lage = Nothing
        Punkt_Objekt_Höhe = Nothing

        If txtPNR_Control.Text.Trim = "0" Then
            _txtPNR_LostFocus_läuft = False
            Return
        End If
        Dim Neuer_Punkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(CStr(txtPNR_Control.Value), -1)
        If Neuer_Punkt IsNot Nothing Then
            Punkt_Objekt = Neuer_Punkt
            ' A False Tag looks up only current data, and a True Tag only old data.
            If Not txtPNR_Control.Tag Then
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            Else
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            End If
        End If
        ' Unknown point: if the user declines entering data, the field becomes "0" and keeps
        ' focus. Otherwise a point with the default LST and HST is edited in dialog mode 0. On OK,
        ' its first position and height are taken, it is updated globally, and selection moves to
        ' the follow-on field.
        If Punkt_Objekt Is Nothing Then
            If Not Funktionen.Abfrage_Punktdaten_jetzt_eingeben(CStr(txtPNR_Control.Value), Funktionen.Abfrage_Punktdaten_Art.Punkt, Nothing) Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Return
            End If

            Dim Neuer_Punkt2 As New Punkt
            Neuer_Punkt2.Punktnummer = txtPNR_Control.Text
            Neuer_Punkt2.Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
            If Neuer_Punkt2.Höhen.Count > 0 Then
                Neuer_Punkt2.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
            End If
            Globale_Objekte.myfrmPunktBearbeitung.ReInit(Neuer_Punkt2, 0, Nothing, False, False)
            If Globale_Objekte.myfrmPunktBearbeitung.ShowDialog = DialogResult.OK Then
                Punkt_Objekt = Globale_Objekte.myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                If Punkt_Objekt.Höhen.Count > 0 Then
                    Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0)
                Else
                    Punkt_Objekt_Höhe = Nothing
                End If
                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                ' Set around the selection change so that the move is not handled as user input.
                _Verarbeite_Tastendruck = True
                DetailView1.SelectedItem = txtPNR_Control_nach_OK
                _Verarbeite_Tastendruck = False
                txtPNR_Control_nach_OK.SetFocus()
            Else
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
            End If
        ElseIf Punkt_Objekt_Lage Is Nothing Then
            If Not Funktionen.Abfrage_Punktdaten_jetzt_eingeben(CStr(txtPNR_Control.Value), Funktionen.Abfrage_Punktdaten_Art.Lage, Nothing) Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Return
            End If

            Dim Neuer_Punkt2 As New Punkt
            Neuer_Punkt2.Punktnummer = txtPNR_Control.Text
            Neuer_Punkt2.Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
            If Neuer_Punkt2.Höhen.Count > 0 Then
                Neuer_Punkt2.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
            End If
            Globale_Objekte.myfrmPunktBearbeitung.ReInit(Neuer_Punkt2, 1, Nothing, False, False)
            If Globale_Objekte.myfrmPunktBearbeitung.ShowDialog = DialogResult.OK Then
                Dim Neue_Lage As Lage = Globale_Objekte.myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                Punkt_Objekt.Lagen.Add(Neue_Lage)
                Punkt_Objekt_Lage = Neue_Lage
                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
            Else
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Return
            End If
        End If

        ' Replaces the typed text with the point's own number and fills the Y header, then the X
        ' header, from the chosen position.
        If Punkt_Objekt IsNot Nothing Then
            txtPNR_Control.Value = Punkt_Objekt.Punktnummer
            PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
            PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
        End If
        _txtPNR_LostFocus_läuft = False
    End Sub

#End Region

End Class
