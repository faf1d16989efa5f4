' Handles point-number entry and keyboard navigation in the DetailView of the orthogonal
' small-point form. A new-point field that is empty or "0" starts a radius search around the
' current new point; any other entry goes to PNR_Vervollständigen. That method resolves a similar
' point number, raises the item's Changed and LostFocus events itself, prefills the property
' fields and moves focus on. The flags _Verarbeite_Tastendruck and _PNR_wird_vervollständigt are
' set true around these programmatic value changes. A selection-helper popup fills the attribute
' fields, and Neue_Berechnung_beginnen_Abfrage decides whether changed start or end numbers begin
' a new line.
Imports MideVo_Controls
Imports NorbeTia.Basis
Imports Renvaren.Controls.DetailView

Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Its Fenster_geschlossen event is handled by Auswahlhilfe_geschlossen, which disposes the
    ''' instance after every close and replaces it with a fresh one.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

    ''' <summary>
    ''' In stake-out mode the entered number is only copied to the stake-out field. In every other
    ''' mode an empty or "0" entry opens the radius search, and anything else is completed.
    ''' </summary>
    Private Sub Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
        ' Writes the DetailView values back first, so the Text checks below see what was typed.
        Aktualisiere_Detailview_Werte()
        If Me.Punktcode_in_Combobox <> Berechnungsschritt.mögliche_Punktcodes.Absteckung Then
            If txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" Then
                ' Called before the search reads _Neupunkte(Position_aktuell).Y and .X.
                Angezeigten_Neupunkt_in_Liste_aktualisieren(False, False)
                Dim PNR_aus_Kreissuche As String = Funktionen.PNR_im_Umkreis_suchen_mit_Auswahldialog(_Neupunkte(Position_aktuell).Y, _Neupunkte(Position_aktuell).X, 0)
                If PNR_aus_Kreissuche <> "" Then
                    ' Strips a leading "N" or "A" marker, and Tag becomes True only for "A": "A
                    ' 1234" gives Text "1234" and Tag True, while "N1234" gives Tag False. A
                    ' result without a marker leaves Tag unchanged.
                    If PNR_aus_Kreissuche.StartsWith("N") OrElse PNR_aus_Kreissuche.StartsWith("A") Then
                        txtPNR_N.Tag = PNR_aus_Kreissuche.StartsWith("A")
                        PNR_aus_Kreissuche = PNR_aus_Kreissuche.Substring(1).Trim
                    End If
                    txtPNR_N.Text = PNR_aus_Kreissuche
                    ' CBool of a Tag that is still Nothing yields False.
                    Funktionen.PNR_Eigenschaftsfelder_vorbelegen(CStr(txtPNR_N.Value), CBool(txtPNR_N.Tag), txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                    Me.cmdHinzu.Focus()
                Else
                    ' When the search returns nothing, the field keeps focus so a number can be
                    ' typed.
                    txtPNR_N.SetFocus()
                End If
            Else
                PNR_Vervollständigen()
            End If
        Else
            If txtPNR_N.Text <> "0" AndAlso Not txtPNR_N.Text = "" Then
                Me.txtPNR_Absteckung.Text = txtPNR_N.Text
                Me.txtPNR_Absteckung.SetFocus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only while DetailView1 has focus. The completion and jump logic runs only when the
    ''' selected item is one of the four point-number fields (start, end, new point, stake-out).
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False, Optional ByVal Neueingabe_erzwingen As Boolean = False, Optional ByVal automatisch_Weiterspringen As Boolean = True, Optional übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
        _PNR_wird_vervollständigt = True
        Try
            If DetailView1.Focused Then
                _Neupunkt_Anzeige_wird_aufgebaut = True
                Dim FocusedItem As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
                DetailView1.SelectedItem = Nothing 'damit die Datafields beim Wechsel der Position zurückgeschrieben werden
                ' The "stake-out point not present" marker is hidden as soon as the stake-out
                ' field is completed again.
                If FocusedItem Is Me.txtPNR_Absteckung Then Me.ItmAbsteckung_nicht_vorhanden.Visible = False
                Me.Aktualisiere_Detailview_Werte()
                _Neupunkt_Anzeige_wird_aufgebaut = False
                If FocusedItem Is Me.txtPNR_A OrElse FocusedItem Is Me.txtPNR_E OrElse FocusedItem Is Me.txtPNR_N OrElse FocusedItem Is Me.txtPNR_Absteckung Then
                    ' The increment/object-type automatism is called only for the new-point field.
                    ' It receives the previous new point's number, or "0" when the current
                    ' position is the first one.
                    If FocusedItem IsNot Me.txtPNR_N OrElse Not Funktionen.PNR_Eingabefeld_Inkrement_und_OA_Automatik(Me.txtPNR_N, Me.cmbOA, If(Position_aktuell > 0, _Neupunkte(Position_aktuell - 1).PNR, "0")) Then
                        'Falls Funktionen.PNR_Eingabefeld_Inkrement_und_OA_Automatik True zurückliefert (d.h. das Eingabefeld incrementiert wurde und das Programm sich auf passende dGNSS-Daten mit derselben Punktnummer beziehen würde), wird hier direkt die PNR_Vervollständigung verlassen. Ansonsten wird die Neupunkt-PNR wie gewohnt behandelt.
                        Dim Vervollständigung_überspringen As Boolean = False
                        ' For the new-point field, Neubestimmung skips completion unless matching
                        ' numbers without a fitting list are requested. Ignorieren always skips
                        ' it.
                        If FocusedItem Is Me.txtPNR_N Then
                            Select Case Me.Punktcode_in_Combobox
                                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                                    If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen Then Vervollständigung_überspringen = True
                                Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                                    Vervollständigung_überspringen = True
                                Case Else
                            End Select
                        End If
                        If Not Vervollständigung_überspringen Then
                            _Verarbeite_Tastendruck = True
                            ' Empty or "0" entries are not looked up; they are only passed on to
                            ' the events below.
                            If FocusedItem.Text <> "" AndAlso Not FocusedItem.Text = "0" Then
                                If Not Neueingabe_erzwingen Then
                                    If FocusedItem Is Me.txtPNR_N Then
                                        FocusedItem.Value = Funktionen.Ermittle_Ähnliche_PNR(FocusedItem.Value, Nothing, True, Liste_erzwingen, False, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, FocusedItem.Tag)
                                    Else
                                        FocusedItem.Value = Funktionen.Ermittle_Ähnliche_PNR(FocusedItem.Value, Nothing, True, Liste_erzwingen, True, "", False, FocusedItem.Tag)
                                    End If
                                End If
                                ' If the lookup leaves the field empty, it is reset to "0", so the
                                ' field is never left blank.
                                If FocusedItem.Text = "" Then FocusedItem.Value = "0"
                            End If
                            _Verarbeite_Tastendruck = False
                            ' Cleared before raising OnChanged and OnLostFocus, so both flags are
                            ' false while those handlers run.
                            _PNR_wird_vervollständigt = False
                            Dim ItemArgs As New Renvaren.Controls.DetailView.ItemEventArgs
                            FocusedItem.OnChanged(FocusedItem, ItemArgs)
                            FocusedItem.OnLostFocus(FocusedItem, ItemArgs)
                        End If
                    End If
                    ' Prefills the property fields only when the number differs from the last one
                    ' prefilled here. Confirming 1234 twice therefore prefills once, and manual
                    ' edits to the property fields survive.
                    If FocusedItem Is Me.txtPNR_N AndAlso (_PNR_N_zuletzt_in_Vervollständigung Is Nothing OrElse Not _PNR_N_zuletzt_in_Vervollständigung = FocusedItem.Value) Then
                        _PNR_N_zuletzt_in_Vervollständigung = CStr(FocusedItem.Value) 'erst wieder vervollständigt werden, wenn sich die PNRN verändert
                        Funktionen.PNR_Eigenschaftsfelder_vorbelegen(CStr(FocusedItem.Value), CBool(FocusedItem.Tag), Me.txtSY, Me.txtABM, Me.cmbOA, Me.txtGST, Me.txtKST, Me.txtDES)
                    End If
                    ' Jump order: start to end, end to the first measure field, new point to the
                    ' add button, stake-out to its accept button. An empty or "0" field reselects
                    ' itself instead of moving.
                    If automatisch_Weiterspringen Then
                        _Verarbeite_Tastendruck = True
                        If FocusedItem.Text <> "" AndAlso Not FocusedItem.Text = "0" Then
                            If FocusedItem Is Me.txtPNR_A Then
                                DetailView1.SelectedItem = Me.txtPNR_E
                            ElseIf FocusedItem Is Me.txtPNR_E Then
                                DetailView1.SelectedItem = Me.txtMass_A
                            ElseIf FocusedItem Is Me.txtPNR_N Then
                                Me.cmdHinzu.Focus()
                            ElseIf FocusedItem Is Me.txtPNR_Absteckung Then
                                Me.cmdAbsteckung_Übernehmen.Focus()
                            End If
                        Else
                            DetailView1.SelectedItem = FocusedItem 'damit die Datafields wieder aktualisiert werden
                        End If
                        _Verarbeite_Tastendruck = False
                    Else
                        DetailView1.SelectedItem = FocusedItem 'damit die Datafields wieder aktualisiert werden
                    End If
                End If

            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
        _PNR_wird_vervollständigt = False
    End Sub

    ''' <summary>
    ''' UpdateControl writes the datafields back. The selected item is saved and restored around it
    ''' so the caller's selection is kept.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)
        If Events_ignorieren Then _Verarbeite_Tastendruck = True
        Dim FokusBeibehalten As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl() 'Datafields zurücksichern
        DetailView1.SelectedItem = FokusBeibehalten
        If Events_ignorieren Then _Verarbeite_Tastendruck = False
    End Sub

    ''' <summary>
    ''' Moves forward from the current DetailView item. Point-number fields that are empty or "0"
    ''' hold the selection. The object-type field (outside stake-out), or the new-point field in
    ''' stake-out mode, jumps to the add button.
    ''' </summary>
    Private Sub Nächstes_Control()
        Me.Aktualisiere_Detailview_Werte() 'DetailView-Werte zurücksichern, bevor der Focus weggeht
        If DetailView1.SelectedItem Is Me.txtPNR_Absteckung Then
            Me.cmdAbsteckung_Übernehmen.Focus()
        ElseIf (DetailView1.SelectedItem Is Me.txtPNR_A OrElse Me._Zuletzt_Selektiertes_Control Is Me.txtPNR_A) AndAlso (txtPNR_A.Text.Trim = "0" OrElse txtPNR_A.Text.Trim = "") Then
            'Feld bleibt selektiert
        ElseIf DetailView1.SelectedItem Is Me.txtPNR_E AndAlso (txtPNR_E.Text.Trim = "0" OrElse txtPNR_E.Text.Trim = "") Then
            'Feld bleibt selektiert
        ElseIf DetailView1.SelectedItem Is Me.txtPNR_N AndAlso (txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "") Then
            'Feld bleibt selektiert
        ElseIf (DetailView1.SelectedItem Is Me.cmbOA AndAlso Me.Punktcode_in_Combobox <> Berechnungsschritt.mögliche_Punktcodes.Absteckung) OrElse (DetailView1.SelectedItem Is Me.txtPNR_N AndAlso Me.Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Absteckung) Then
            Me.cmdHinzu.Focus()
        Else
            Funktionen.Detailview_Focus_NächstesControl(DetailView1, False, True, False) 'neues Control fokussieren
            ' After the generic move, selection goes back to a start or end field that was left
            ' empty.
            If Me._Zuletzt_Selektiertes_Control Is Me.txtPNR_A AndAlso (Me.txtPNR_A.Text.Trim = "0" OrElse Me.txtPNR_A.Text.Trim = "") Then 'Feld bleibt selektiert
                DetailView1.SelectedItem = Me.txtPNR_A
            ElseIf Me._Zuletzt_Selektiertes_Control Is Me.txtPNR_E AndAlso (Me.txtPNR_E.Text.Trim = "0" OrElse Me.txtPNR_E.Text.Trim = "") Then
                DetailView1.SelectedItem = Me.txtPNR_E
            Else
                ' Cleared only when no field had to be held, so the held field is still recognised
                ' on the next call.
                Me._Zuletzt_Selektiertes_Control = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first item wraps backward to the delete button, and the stake-out field goes to its
    ''' cancel button.
    ''' </summary>
    Private Sub Vorheriges_Control()
        If DetailView1.SelectedItem Is Me.cmbNeupunktArt Then
            Me.cmdLöschen.Focus()
        ElseIf DetailView1.SelectedItem Is Me.txtPNR_Absteckung Then
            Me.cmdAbsteckung_Abbrechen.Focus()
        Else
            Funktionen.Detailview_Focus_NächstesControl(DetailView1, True, True, False) 'neues Control fokussieren
            Me._Zuletzt_Selektiertes_Control = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The selected item decides the helper type. Items without a helper leave
    ''' _Auswahlhilfe_angezeigt False, so nothing is shown.
    ''' </summary>
    Private Sub Auswahlhilfe_anzeigen()
        _Auswahlhilfe_angezeigt = False
        ' Created only if missing, since Auswahlhilfe_geschlossen already leaves a fresh instance
        ' behind.
        If Me.Auswahlhilfe Is Nothing Then Me.Auswahlhilfe = New ctrlAuswahlhilfe
        Me._Auswahlhilfe_Item = DetailView1.SelectedItem
        Me._Auswahlhilfe_angezeigt = True
        If Me._Auswahlhilfe_Item Is txtABM Then
            Me.Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, CStr(txtABM.Value), "Abmarkungsart")
        ElseIf Me._Auswahlhilfe_Item Is cmbOA Then
            Me.Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")
        ElseIf Me._Auswahlhilfe_Item Is txtSY Then
            Me.Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, -1, CStr(txtSY.Value), "Symbolcode")
        ElseIf Me._Auswahlhilfe_Item Is txtGST Then
            Me.Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, CStr(txtGST.Value), "Genauigkeit")
        ElseIf Me._Auswahlhilfe_Item Is txtKST Then
            Me.Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, CStr(txtKST.Value), "Koord.-Status")
        ElseIf Me._Auswahlhilfe_Item Is txtDES Then
            Me.Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, CStr(txtDES.Value), "Herkunft")
        Else
            Me._Auswahlhilfe_angezeigt = False
        End If
        If _Auswahlhilfe_angezeigt Then
            Me.Auswahlhilfe.Show()
            Me.Auswahlhilfe.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The chosen value is written only on OK. Focus always returns to the item that opened the
    ''' helper.
    ''' </summary>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        If Me.Auswahlhilfe.DialogResult = Windows.Forms.DialogResult.OK Then
            If Me._Auswahlhilfe_Item Is txtABM Then
                txtABM.Value = Me.Auswahlhilfe.Gewählte_Kennung
            ElseIf Me._Auswahlhilfe_Item Is cmbOA Then
                cmbOA.SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Me.Auswahlhilfe.Gewählte_Bezeichnung)
            ElseIf Me._Auswahlhilfe_Item Is txtSY Then
                txtSY.Value = Me.Auswahlhilfe.Gewählte_Kennung
            ElseIf Me._Auswahlhilfe_Item Is txtGST Then
                txtGST.Value = Me.Auswahlhilfe.Gewählte_Kennung
            ElseIf Me._Auswahlhilfe_Item Is txtKST Then
                txtKST.Value = Me.Auswahlhilfe.Gewählte_Kennung
            ElseIf Me._Auswahlhilfe_Item Is txtDES Then
                txtDES.Value = Me.Auswahlhilfe.Gewählte_Kennung
            End If
        End If

        DetailView1.SelectedItem = Me._Auswahlhilfe_Item
        If Not DetailView1.SelectedItem Is Nothing Then DetailView1.SelectedItem.SetFocus()
        Me.DetailView1.Focus()
        Me._Auswahlhilfe_angezeigt = False
        ' The used instance is disposed and replaced. The next Auswahlhilfe_anzeigen then finds a
        ' non-null instance and calls Init on it again.
        Me.Auswahlhilfe.Dispose()
        Me.Auswahlhilfe = Nothing
        Me.Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub

    Private Sub frmOrthogonale_Kleinpunkte_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Lets the form see key presses before its controls, which the hardware-key setup below
        ' works with.
        Me.KeyPreview = True
        Funktionen.Skalieren(Me, 0, 0)

        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        Funktionen.Combobox_optionale_Punktcodes_ergänzen(Me.cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung, 1)
        Speichern_aktiv = Globale_Objekte.Parameter.Vorwahl_BerechnungSpeichern_interpretiert

        ' The save pictures are hidden in edit mode.
        Me.ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        Me.ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus
        Me.ItemPicture_Speichern11.Visible = Not _Bearbeiten_Modus
        Me.ItemPicture_Speichern12.Visible = Not _Bearbeiten_Modus
        Me.ItemPicture_Speichern21.Visible = Not _Bearbeiten_Modus
        Me.ItemPicture_Speichern22.Visible = Not _Bearbeiten_Modus

        ' The short title is padded with spaces, one per unit of the X scale factor rounded away
        ' from zero: a factor of 1.5 gives 2 spaces before the title's own 7. Edit mode uses the
        ' full title without padding.
        Me.HeaderTitel.Label = If(_Bearbeiten_Modus = False, NorbeTia.Basis.Funktionen.String_anhand_Zeichen_und_Anzahl(" ", CInt(NorbeTia.Basis.Funktionen.RoundAwayFromZero(Globale_Objekte.Skalierungsfaktor_X, 0))) & "       orthogon. Kleinpunkte", "orthogonale Kleinpunkte")
        If Funktionen.ist_Hochformat_Bildschirm Then Me.HeaderTitel.Label = "orthogonale Kleinpunkte"
        Me.HeaderNeupunkte.Label = Me.HeaderTitel.Label
        Me.HeaderAbsteckung.Label = Me.HeaderTitel.Label

        ' Only a new calculation is cleared and starts on page 0 with the start-point field
        ' selected.
        If Not _Bearbeiten_Modus Then
            Leeren(True, 0)
            Me.DetailView1.CurrentPageIndex = 0
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = txtPNR_A
            txtPNR_A.SetFocus()
        End If
        Funktionen.TABLET_numerische_Tastatur_anzeigen()
        ' Reset after setup, so the changes made while loading do not mark page 1 as changed.
        _Seite1_dirty = False
    End Sub

    ''' <summary>
    ''' Returns True only when the user chooses to append a new calculation. Edit mode, one or zero
    ''' new-point entries, or unchanged start and end numbers all return False without asking.
    ''' </summary>
    Private Function Neue_Berechnung_beginnen_Abfrage() As Boolean
        If Me._Bearbeiten_Modus Then
            Return False
        Else
            If _Neupunkte.Count > 1 Then
                Dim Ist_neue_Berechnung_A As Boolean = True
                Dim Ist_neue_Berechnung_E As Boolean = True
                ' A side counts as changed when no point is loaded for it or its number differs
                ' from the field. Either side changing leads to the question.
                If _Punkt_A IsNot Nothing AndAlso _Punkt_A.Punktnummer = txtPNR_A.Text Then Ist_neue_Berechnung_A = False
                If _Punkt_E IsNot Nothing AndAlso _Punkt_E.Punktnummer = txtPNR_E.Text Then Ist_neue_Berechnung_E = False
                If Ist_neue_Berechnung_A = False AndAlso Ist_neue_Berechnung_E = False Then
                    Return False
                ElseIf Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie eine neue Linie definieren?", 1, New String() {"Ja, neue Berechnung anhängen", "Nein, aktuelle Linie ändern"}, 1) = 0 Then
                    ' Stores the displayed new point before the form is cleared.
                    Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
                    Me._Berechnung_zum_Bearbeiten = Nothing
                    Me._Berechnung_Ausgangswerte = Nothing
                    ' Start and end numbers and their Tag values are saved because Leeren clears
                    ' them. They are written back afterwards.
                    Dim PNR_A As String = txtPNR_A.Text
                    Dim PNR_A_als_Anpunkt As Boolean = CBool(txtPNR_A.Tag)
                    Dim PNR_E As String = txtPNR_E.Text
                    Dim PNR_E_als_Anpunkt As Boolean = CBool(txtPNR_E.Tag)
                    Leeren(True, 0)

                    txtPNR_A.Text = PNR_A
                    txtPNR_A.Tag = PNR_A_als_Anpunkt
                    txtPNR_E.Text = PNR_E
                    txtPNR_E.Tag = PNR_E_als_Anpunkt

                    Aktualisiere_Detailview_Werte()

                    ' Resets this guard so the two direct LostFocus calls below reload the start
                    ' and end points for the new calculation.
                    _txtPNR_LostFocus_läuft = False
                    Me.txtPNR_LostFocus(Me.txtPNR_A, New Renvaren.Controls.DetailView.ItemEventArgs)
                    Me.txtPNR_LostFocus(Me.txtPNR_E, New Renvaren.Controls.DetailView.ItemEventArgs)
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function

End Class
