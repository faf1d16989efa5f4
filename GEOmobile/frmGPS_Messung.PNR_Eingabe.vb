' Handles point-number entry and field navigation in the GPS measurement form's detail view. It
' completes a typed point number and prefills that point's property fields. It opens a picker for
' the selected field and writes the chosen value back when the picker closes, and it moves focus
' forward or backward between fields and buttons. PNR_Vervollständigen relies on
' Aktualisiere_Detailview_Werte and Nächstes_Control, and re-raises the item's Changed and
' LostFocus events so their handlers run again. The flags _Verarbeite_Tastendruck and
' _PNR_wird_vervollständigt are set only around programmatic value and focus changes and cleared
' afterwards. Auswahlhilfe_anzeigen stores the opening item in _Auswahlhilfe_Item, and
' Auswahlhilfe_geschlossen reads it back, so each show must be paired with its close.
Imports GEO_mobile.Berechnungsschritt
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS
Imports NorbeTia.Disto
Imports NorbeTia.Tachymeter

Imports System.Math

Imports Renvaren.Controls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.SmartGrid


Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    'Die farbliche Markierung/Unterlegung eines Feldes in der DetailView je nach vorhandenem Wert wird nicht in der Liste gespeichert -> die Markierung geht beim Neuaufbau der DetailView verloren. Deshalb den Button entsprechend markieren!
    Private Sub XYZ_Koordinatenbutton_aktualisieren()
        ' cmdXYZ appears only on page index 1, and only when the current point already has GPS
        ' coordinates.
        cmdXYZ.Visible = (DetailView1.CurrentPageIndex = 1 AndAlso _GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden)
        ' cmdBogenschnitt needs cmdXYZ visible, and the current point must either be the last one
        ' or already hold measurement data. Example: with 5 points and Position_aktuell = 4, it is
        ' shown even with no Messdaten.
        cmdBogenschnitt.Visible = (cmdXYZ.Visible AndAlso (Position_aktuell = _GPS_Punkte.Count - 1 OrElse _GPS_Punkte(Position_aktuell).Messdaten.Count > 0))
        ' Each antenna height field stays editable until its own slant measurement flag is set.
        ' Any non-NaN GNSS_fixe_Antennenhöhe locks all three fields at once.
        txtAntennenhöhe.Enabled = (Not _Schrägmessung_durchgeführt AndAlso Double.IsNaN(GNSS_fixe_Antennenhöhe))
        txtAbsteckung_Antennenhöhe.Enabled = (Not _Schrägmessung_Absteckung_durchgeführt AndAlso Double.IsNaN(GNSS_fixe_Antennenhöhe))
        txtAchsabsteckung_Antennenhöhe.Enabled = (Not _Schrägmessung_Achsabsteckung_durchgeführt AndAlso Double.IsNaN(GNSS_fixe_Antennenhöhe))
    End Sub


    ''' <summary>
    ''' Shared LostFocus handler for four numeric fields: a value of 0 is replaced by Nothing, so
    ''' zero is shown and stored as empty.
    ''' </summary>
    Private Sub txtABM_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtABM.LostFocus, txtGST.LostFocus, txtDES.LostFocus, txtKST.LostFocus
        Dim DV_ItemNumberic As ItemNumeric_MideVo = CType(sender, ItemNumeric_MideVo)
        If DV_ItemNumberic.Value = 0 Then
            DV_ItemNumberic.Value = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Colours the link red when Ermittle_Punkt_zu_PNR finds an existing point for PNR, and black
    ''' otherwise. The index i starts at -1 and is not read afterwards.
    ''' </summary>
    Private Shared Sub Neupunktnummer_vorhanden_prüfen(ByVal PNR As String, ByRef Button As ItemLink_MideVo)
        Dim i As Integer = -1
        If Ermittle_Punkt_zu_PNR(PNR, i) IsNot Nothing Then
            Button.TextForeColor = Color.Red 'Mit roter Schrift anzeigen, wenn vorhanden
        Else
            Button.TextForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' WithEvents lets Auswahlhilfe_geschlossen receive Fenster_geschlossen. The instance is
    ''' created on first use and replaced by a fresh one after every close.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

    ''' <summary>
    ''' Anzeigen einer Auswahlhilfe
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Auswahlhilfe_anzeigen()
        ' The flag is cleared first and set again only once the selected item is captured. The
        ' Else branch below clears it when the item has no picker, so Show is skipped.
        _Auswahlhilfe_angezeigt = False
        If Auswahlhilfe Is Nothing Then Auswahlhilfe = New ctrlAuswahlhilfe

        _Auswahlhilfe_Item = DetailView1.SelectedItem
        _Auswahlhilfe_angezeigt = True
        ' UTF is 2 when cmbTopografieModus is at index 1, otherwise 1. Only the three symbol-code
        ' pickers receive it; the other pickers pass -1, or 1 for antenna heights.
        Dim UTF As Integer = If(cmbTopografieModus.SelectedIndex = 1, 2, 1) 'UTF-Nummer ermitteln
        If _Auswahlhilfe_Item Is txtABM Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, txtABM.Value, "Abmarkungsart")
        ElseIf _Auswahlhilfe_Item Is cmbOA Then
            ' The combobox index is converted with Objektart_OA_zu_ComboboxIndex before it is
            ' passed; on close, Objektart_ComboboxIndex_zu_OA maps the chosen label back to an
            ' index.
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")
        ElseIf _Auswahlhilfe_Item Is txtSY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, UTF, txtSY.Value, "Symbolcode") 'mit UTF-spezifischen Symbolcode per Objektart
        ElseIf _Auswahlhilfe_Item Is txtAbsteckung_SY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtAbsteckung_SY, Me, UTF, txtAbsteckung_SY.Value, "Symbolcode") 'mit UTF-spezifischen Symbolcode per Objektart
        ElseIf _Auswahlhilfe_Item Is txtAchsabsteckung_SY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtAchsabsteckung_SY, Me, UTF, txtAchsabsteckung_SY.Value, "Symbolcode") 'mit UTF-spezifischen Symbolcode per Objektart
        ElseIf _Auswahlhilfe_Item Is txtGST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, txtGST.Value, "Genauigkeit")
        ElseIf _Auswahlhilfe_Item Is txtKST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, txtKST.Value, "Koord.-Status")
        ElseIf _Auswahlhilfe_Item Is txtDES Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, txtDES.Value, "Herkunft")
        ElseIf _Auswahlhilfe_Item Is txtBemerkungZielpunkt OrElse _Auswahlhilfe_Item Is txtAbsteckung_Bemerkung OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_Bemerkung Then
            ' All three comment fields share one picker whose entries come from
            ' Bemerkungen_für_Auswahlhilfe_ermitteln rather than from a typed list. The last
            ' argument is False.
            Auswahlhilfe.init_eigene_Werteliste(Me, Bemerkungen_für_Auswahlhilfe_ermitteln, CType(_Auswahlhilfe_Item, Item).Value, "Bemerkung", False)
        ElseIf _Auswahlhilfe_Item Is txtAntennenhöhe Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Reflektorhöhen_bzw_Antennenhöhen, txtAntennenhöhe, Me, 1, txtAntennenhöhe.Value, "Antennenhöhe")
        ElseIf _Auswahlhilfe_Item Is txtAbsteckung_Antennenhöhe Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Reflektorhöhen_bzw_Antennenhöhen, txtAbsteckung_Antennenhöhe, Me, 1, txtAbsteckung_Antennenhöhe.Value, "Antennenhöhe")
        ElseIf _Auswahlhilfe_Item Is txtAchsabsteckung_Antennenhöhe Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Reflektorhöhen_bzw_Antennenhöhen, txtAchsabsteckung_Antennenhöhe, Me, 1, txtAchsabsteckung_Antennenhöhe.Value, "Antennenhöhe")
        Else
            _Auswahlhilfe_angezeigt = False
        End If
        If _Auswahlhilfe_angezeigt Then
            Auswahlhilfe.Show()
            Auswahlhilfe.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' wird ausgeführt, wenn das Formular der Auswahlhilfe geschlossen wurde
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        ' Only an OK result changes field values. For any other result, the selection restore and
        ' picker recreation below still run.
        If Auswahlhilfe.DialogResult = DialogResult.OK Then
            If _Auswahlhilfe_Item Is txtABM Then
                txtABM.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is cmbOA Then
                cmbOA.SelectedIndex = Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)
            Else
                If _Auswahlhilfe_Item Is txtSY Then
                    txtSY.Value = Auswahlhilfe.Gewählte_Kennung
                    ' Only the main symbol field passes the picker's display label on to
                    ' Beziehung_SY_Bemerkung; the two stakeout symbol fields call it without one.
                    Dim Bezeichnung As String = Auswahlhilfe.Gewählte_Bezeichnung_aus_Anzeige(True)
                    Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, , _GPS_Punkte, Position_aktuell, Bezeichnung)

                ElseIf _Auswahlhilfe_Item Is txtAbsteckung_SY Then
                    txtAbsteckung_SY.Value = Auswahlhilfe.Gewählte_Kennung
                    Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, True, False, , _GPS_Punkte, Position_aktuell)

                ElseIf _Auswahlhilfe_Item Is txtAchsabsteckung_SY Then
                    txtAchsabsteckung_SY.Value = Auswahlhilfe.Gewählte_Kennung
                    Beziehung_SY_Bemerkung(txtAchsabsteckung_SY, txtAchsabsteckung_Bemerkung, True, False, , _GPS_Punkte, Position_aktuell)

                ElseIf _Auswahlhilfe_Item Is txtGST Then
                    txtGST.Value = Auswahlhilfe.Gewählte_Kennung

                ElseIf _Auswahlhilfe_Item Is txtKST Then
                    txtKST.Value = Auswahlhilfe.Gewählte_Kennung

                ElseIf _Auswahlhilfe_Item Is txtDES Then
                    txtDES.Value = Auswahlhilfe.Gewählte_Kennung

                ElseIf _Auswahlhilfe_Item Is txtAntennenhöhe OrElse _Auswahlhilfe_Item Is txtAbsteckung_Antennenhöhe OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_Antennenhöhe Then
                    ' The antenna height is read by the chosen index from global list 9, not taken
                    ' from Gewählte_Kennung.
                    Dim j As Integer = Auswahlhilfe.Gewählter_Index
                    Dim Wert As String = Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(9)(j).Kennung.Trim
                    If IsNumeric(Wert) OrElse Wert = String.Empty Then
                        If Wert = String.Empty Then
                            CType(_Auswahlhilfe_Item, Item).Value = 0
                        Else
                            CType(_Auswahlhilfe_Item, Item).Value = Convert.ToDouble(Wert.Replace(".", ","))
                        End If
                    Else
                        Messagebox_mit_Standardbuttons_anzeigen("Im Feld 'Antennenhöhe' sind nur numerische Werte zulässig!", MessageBoxButtons.OK)
                    End If

                ElseIf _Auswahlhilfe_Item Is txtBemerkungZielpunkt OrElse _Auswahlhilfe_Item Is txtAbsteckung_Bemerkung OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_Bemerkung Then
                    Dim s As String = Auswahlhilfe.Gewählte_Kennung
                    ' Pairs each comment field with its symbol field: the stakeout comment goes
                    ' with txtAbsteckung_SY, the axis stakeout comment with txtAchsabsteckung_SY,
                    ' and everything else with txtSY.
                    Dim SY_Feld As ItemTextBox_MideVo = If(_Auswahlhilfe_Item Is txtAbsteckung_Bemerkung, txtAbsteckung_SY, If(_Auswahlhilfe_Item Is txtAchsabsteckung_Bemerkung, txtAchsabsteckung_SY, txtSY))
                    ' s goes through both calls before it is written, so the field receives the
                    ' value as it stands after them.
                    Bemerkung_AUTOGRAF_Vorlage_prüfen_und_ggf_ausführen(s, SY_Feld.Value)
                    Eigenschaftsfeld_Variablen_abfragen(s)
                    CType(_Auswahlhilfe_Item, Item).Value = s
                    If _Auswahlhilfe_Item Is txtBemerkungZielpunkt Then
                        ' The Boolean arguments are the reverse of those in the symbol branches
                        ' above (False, True instead of True, False).
                        Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, False, True, , _GPS_Punkte, Position_aktuell)
                    ElseIf _Auswahlhilfe_Item Is txtAchsabsteckung_Bemerkung Then
                        Beziehung_SY_Bemerkung(txtAchsabsteckung_SY, txtAchsabsteckung_Bemerkung, False, True, , _GPS_Punkte, Position_aktuell)
                    Else
                        Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, False, True, , _GPS_Punkte, Position_aktuell)
                    End If
                End If
            End If
        End If
        ' Selection returns to the item that opened the picker, whatever the result, so keyboard
        ' entry continues there.
        DetailView1.SelectedItem = _Auswahlhilfe_Item
        If DetailView1.SelectedItem IsNot Nothing Then DetailView1.SelectedItem.SetFocus()
        DetailView1.Focus()
        _Auswahlhilfe_angezeigt = False
        ' Disposing and recreating the picker means the Is Nothing check in Auswahlhilfe_anzeigen
        ' only creates an instance on first use; later opens reuse this fresh one.
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub


    ''' <summary>
    ''' Runs only while DetailView1 has focus and one of the four point-number fields is selected.
    ''' Liste_erzwingen and the last flag go to Ermittle_Ähnliche_PNR. Neueingabe_erzwingen skips
    ''' the lookup, and automatisch_Weiterspringen decides whether focus moves on.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False,
                                     Optional Neueingabe_erzwingen As Boolean = False,
                                     Optional automatisch_Weiterspringen As Boolean = True,
                                     Optional übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
        ' Stays set for the whole completion. It is cleared early before the events are re-raised,
        ' and again after the Try, so a caught exception also leaves it cleared.
        _PNR_wird_vervollständigt = True
        Try
            If DetailView1.Focused Then
                ' Commits pending edits first, so DV_Item.Text reflects what was typed.
                Aktualisiere_Detailview_Werte()
                Dim DV_Item As Item = DetailView1.SelectedItem
                ' Casting to Object makes Is a plain reference comparison against the four
                ' specific controls.
                If DirectCast(DV_Item, Object) Is txtPNR_N OrElse DirectCast(DV_Item, Object) Is txtPNR_Absteckung OrElse DirectCast(DV_Item, Object) Is txtSG_Punkt_A OrElse DirectCast(DV_Item, Object) Is txtSG_Punkt_E Then
                    If DirectCast(DV_Item, Object) Is txtPNR_N Then
                        ' The previous point's PNR is the base for the increment; the first point
                        ' uses 0. If the helper returns True, the lookup and event re-raise are
                        ' skipped, but prefill and focus movement at Ende still run.
                        If Position_aktuell > 0 Then
                            If PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, _GPS_Punkte(Position_aktuell - 1).PNR) Then
                                GoTo Ende
                            End If
                        ElseIf PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, 0) Then
                            GoTo Ende
                        End If
                    End If

                    'Wenn die Punktnummer nicht eingegeben wurde, zusätzlich noch prüfen, ob die änlichen nummern aus der Combobox gewünscht sind.. wenn ja, dann mit Messung weiter machen!
                    If DirectCast(DV_Item, Object) Is txtPNR_N Then
                        ' Neubestimmung ends here unless the last parameter is set, and Ignorieren
                        ' always ends here. The three line codes fall through to the lookup like
                        ' any other value.
                        Select Case Punktcode_in_Combobox
                            Case mögliche_Punktcodes.Neubestimmung
                                If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen Then
                                    GoTo Ende 'Neubestimmung führt zur Beendung von PNR_Vervollständigen, sonst Messung
                                End If
                            Case mögliche_Punktcodes.Ignorieren
                                GoTo Ende
                            Case mögliche_Punktcodes.Anfang_Leitungslinie,
                                 mögliche_Punktcodes.Ende_Leitungslinie,
                                 mögliche_Punktcodes.Leitungsänderung

                        End Select
                    End If

                    _Verarbeite_Tastendruck = True 'Ohne Temporäre Variable funktionieren die Felder wechsel nicht richtig...
                    ' An empty or "0" entry skips the lookup.
                    If Not DV_Item.Text = "" AndAlso Not DV_Item.Text = "0" Then
                        If Neueingabe_erzwingen = False Then
                            If DirectCast(DV_Item, Object) Is txtPNR_N Then
                                ' The new-point field passes False and no tag; the stakeout and
                                ' axis fields below pass True and the item's Tag.
                                DV_Item.Value = Ermittle_Ähnliche_PNR(DV_Item.Value, Nothing, True, Liste_erzwingen, False, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, False)
                            Else 'Absteckpunkte AUch bei Übereinstimmung der PNR ohne passenden existierenden Lst-Listen, auswählbar machen!
                                DV_Item.Value = Ermittle_Ähnliche_PNR(DV_Item.Value, Nothing, True, Liste_erzwingen, True, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, DV_Item.Tag)
                            End If
                        End If
                        ' An empty lookup result is stored as "0", which the later checks treat as
                        ' no number.
                        If DV_Item.Text = "" Then DV_Item.Value = "0"
                    End If
                    _Verarbeite_Tastendruck = False

                    _PNR_wird_vervollständigt = False 'ist nötig um die Eigenschaftsfelder zu befüllen... (wird zurück gesetzt in der "Beziehung_PNR_OA")
                    Dim ARGS As New Renvaren.Controls.DetailView.ItemEventArgs
                    ' Re-raising Changed and LostFocus makes their handlers process the completed
                    ' number exactly as if the user had left the field.
                    DV_Item.OnChanged(DV_Item, ARGS)   'Dadurch wird die Beziehung zwischen PNR und OA geprüft...
                    DV_Item.OnLostFocus(DV_Item, ARGS) 'Dadurch wird die Beziehung zwischen PNR und OA geprüft...

Ende:
                    'Eigenschaftsfelder vorbelegen!
                    If DirectCast(DV_Item, Object) Is txtPNR_N AndAlso (_PNR_N_zuletzt_in_Vervollständigung Is Nothing OrElse Not _PNR_N_zuletzt_in_Vervollständigung = DV_Item.Value) Then
                        _PNR_N_zuletzt_in_Vervollständigung = DV_Item.Value
                        PNR_Eigenschaftsfelder_vorbelegen(DV_Item.Value, DV_Item.Tag, txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                        Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, , _GPS_Punkte, Position_aktuell)
                    End If


                    If automatisch_Weiterspringen Then
                        If Not DV_Item.Text = "" AndAlso Not DV_Item.Text = "0" Then
                            _Verarbeite_Tastendruck = True
                            If DirectCast(DV_Item, Object) Is txtPNR_N Then
                                ' Page index 2 is excluded, so there the new-point field keeps
                                ' focus without advancing.
                                If DetailView1.CurrentPageIndex <> 2 Then
                                    If Not txtPNR_N.Text = "" AndAlso Not txtPNR_N.Text = "0" Then
                                        DetailView1.SelectedItem = txtPNR_N
                                        Nächstes_Control()
                                    Else
                                        DetailView1.SelectedItem = txtPNR_N
                                    End If
                                End If
                            ElseIf DirectCast(DV_Item, Object) Is txtPNR_Absteckung Then
                                ' A stakeout stays on its field until both the stake point and its
                                ' position are known; only then does focus jump to the start/stop
                                ' button.
                                If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                                    DetailView1.SelectedItem = DV_Item
                                Else
                                    cmdMessung_StartStop_Absteckung.Focus() 'OnStopp Keine Taste zu übertragung kommen lassen!
                                End If
                            ElseIf DirectCast(DV_Item, Object) Is txtSG_Punkt_A Then
                                ' Axis entry chains from start point to end point, then on to the
                                ' axis start/stop button.
                                DetailView1.SelectedItem = txtSG_Punkt_E
                            ElseIf DirectCast(DV_Item, Object) Is txtSG_Punkt_E Then
                                cmdMessung_StartStop_SG.Focus()
                            End If
                            _Verarbeite_Tastendruck = False

                        Else
                            DetailView1.SelectedItem = DV_Item
                        End If
                    Else
                        DetailView1.SelectedItem = DV_Item
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in a dialog and not rethrown, so the flag reset below always runs.
            Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
        _PNR_wird_vervollständigt = False
    End Sub


    ''' <summary>
    ''' UpdateControl can change the selection, so the selected item is saved and restored. The
    ''' keystroke flag is held only while Events_ignorieren is True.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)
        If Events_ignorieren Then _Verarbeite_Tastendruck = True
        Dim SC As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl()
        DetailView1.SelectedItem = SC
        If Events_ignorieren Then _Verarbeite_Tastendruck = False
    End Sub

    Private Sub Nächstes_Control()
        Aktualisiere_Detailview_Werte()

        ' After a search measurement, focus goes straight to cmdHinzu when a number is present, or
        ' back to the number field otherwise. The flag is then consumed and cleared.
        If _PNR_Suchmessung_durchgeführt Then 'Bei Suchmessung übergang in die Messung ohne den Focus zu überprüfen...
            If txtPNR_N.Text.Trim <> "" AndAlso txtPNR_N.Text.Trim <> "0" Then
                cmdHinzu.Focus()
            Else
                DetailView1.SelectedItem = txtPNR_N
                DetailView1.Focus()
                txtPNR_N.SetFocus()
            End If
            _PNR_Suchmessung_durchgeführt = False
        ElseIf DetailView1.SelectedItem Is txtPNR_N Then
            ' From the number field, focus goes to the start/stop button if it is usable,
            ' otherwise to the antenna height only when XYZ_Koordinatenbutton_aktualisieren left
            ' it enabled; failing both, focus stays put.
            If cmdMessung_StartStop.Visible AndAlso cmdMessung_StartStop.Enabled Then
                cmdMessung_StartStop.Focus()
            Else
                If txtAntennenhöhe.Enabled Then 'Nur dann springen
                    txtAntennenhöhe.SetFocus()
                End If
            End If
        ElseIf DetailView1.SelectedItem Is txtSG_Punkt_E Then
            cmdMessung_StartStop_SG.Focus()
        ElseIf DetailView1.SelectedItem Is txtAntennenhöhe Then
            txtBemerkungZielpunkt.SetFocus()
        ElseIf DetailView1.SelectedItem Is cmbOA Then
            cmdHinzu.Focus()
        ElseIf DetailView1.SelectedItem Is txtSH AndAlso cmbTopografieModus.SelectedIndex = 1 Then
            If cmdAGLinienfunktion.Enabled Then
                cmdAGLinienfunktion.Focus() 'In Funktion "Linienfunktion_DLL_Plotter_starten" DetailView1.Property als Disabled gestetzt (damit kein SH eingegebn wird!).
            Else
                cmdAGDialog.Focus()
            End If
        ElseIf DetailView1.SelectedItem Is cmbPunktcode AndAlso Not txtPNR_N.Enabled Then
            cmdMessung_StartStop.Focus()
        ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
            cmdMessung_StartStop_Absteckung.Focus()
        ElseIf DetailView1.SelectedItem Is txtAbsteckung_Bemerkung Then
            If cmdAbsteckung_Übernehmen.Enabled Then 'Ist nicht Enabled, wenn es sich bei dem Absteckpunkt um einen Dummy PunktModus 1 UTF handelt...
                cmdAbsteckung_Übernehmen.Focus()
            Else
                cmdAbsteckung_Abbrechen.Focus()
            End If
        ElseIf DetailView1.SelectedItem Is txtAchsabsteckung_Bemerkung Then
            If cmdSG_Übernehmen.Enabled Then 'Ist nicht Enabled, wenn es sich bei dem Absteckpunkt um einen Dummy PunktModus 1 UTF handelt...
                cmdSG_Übernehmen.Focus()
            Else
                cmdSG_Abbrechen.Focus()
            End If
        ElseIf DetailView1.SelectedItem Is cmbAchse Then
            cmdAchse_Hinzu.Focus()
        Else
            ' Any item not listed uses generic forward navigation; its return value is not used.
            If Detailview_Focus_NächstesControl(DetailView1) Then
                'Do nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Mirrors Nächstes_Control backwards. Antenna height goes back to the start/stop button only
    ''' outside _Bearbeiten_Modus; in edit mode it uses generic backward navigation.
    ''' </summary>
    Private Sub Vorheriges_Control()
        If DetailView1.SelectedItem Is txtAntennenhöhe AndAlso Not _Bearbeiten_Modus Then
            cmdMessung_StartStop.Focus()
        ElseIf DetailView1.SelectedItem Is txtBemerkungZielpunkt Then
            txtAntennenhöhe.SetFocus()
        ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
            cmdAbsteckung_Abbrechen.Focus()
            cmdAbsteckung_Abbrechen.Focus()
        ElseIf DetailView1.SelectedItem Is txtAbsteckung_Antennenhöhe Then
            cmdMessung_StartStop_Absteckung.Focus()
        ElseIf DetailView1.SelectedItem Is txtAchsabsteckung_Antennenhöhe Then
            cmdMessung_StartStop_SG.Focus()
        ElseIf DetailView1.SelectedItem Is txtSG_Punkt_A Then
            cmdAchse_Maße.Focus()
        ElseIf DetailView1.SelectedItem Is cmbAchse Then
            cmdSG_Abbrechen.Focus() 'Achsabsteckung_beenden
        Else
            ' The flag is held during generic backward navigation, so the resulting selection
            ' change is made with it set.
            _Verarbeite_Tastendruck = True
            Detailview_Focus_NächstesControl(DetailView1, True)
            _Verarbeite_Tastendruck = False
        End If
    End Sub
End Class
