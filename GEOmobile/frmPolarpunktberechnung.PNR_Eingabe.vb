' Handles point-number (PNR) input on the polar point form. It completes a typed number against
' existing points and lets the user pick points in the point matrix dialog. It also moves keyboard
' focus forwards and backwards through the DetailView items and the buttons outside it.
' PNR_Vervollständigen and cmdPNR_Clicked both write a value into a PNR field, then call that
' field's Changed/LostFocus handlers directly so the point data is loaded, and finally move focus.
' Around these programmatic changes the flags _Verarbeite_Tastendruck and
' _PNR_wird_vervollständigt are set and then cleared. Aktualisiere_Detailview_Werte runs first so
' the DetailView commits its pending edits before values are read.
Imports NorbeTia.Tachymeter.Parameter
Imports NorbeTia.Schnittstellen
Imports NorbeTia.GNSS
Imports NorbeTia.Formeln
Imports NorbeTia.Tachymeter
Imports Renvaren.Controls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.AdvancedList.Spinner
Imports Janus.Windows.Ribbon
Imports NorbeTia.Basis
Imports NorbeTia.Disto
Imports Renvaren.Controls.CommonControls

Partial Public Class frmPolarpunktberechnung
   Inherits MideVo_Controls.Form

#Region "Methoden"

   ''' <summary>
   ''' Reports whether any of S, R or Z holds a non-default value; Z counts as unset at both 0 and
   ''' 100. For example S=0, R=0, Z=100 gives False, while Z=99.5 gives True.
   ''' </summary>
   Private Function SRZ_Werte_vorhanden() As Boolean
      If Not txtS.Value = 0 Then
         Return True
      ElseIf Not txtR.Value = 0 Then
         Return True
      ElseIf Not txtZ.Value = 0 AndAlso Not txtZ.Value = 100 Then
         Return True
      End If
      Return False
   End Function

   ''' <summary>
   ''' Ermittelt zur akt.PNR alle gleichen PNR mit und ohne LST-Liste. 
   ''' </summary>
   Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False,
                                    Optional ByVal Neueingabe_erzwingen As Boolean = False,
                                    Optional ByVal automatisch_Weiterspringen As Boolean = True,
                                    Optional ByVal übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
      ' Set for the whole completion and reset both inside and after the Try, so an exception
      ' still leaves the flag cleared.
      _PNR_wird_vervollständigt = True
      Try
         ' Only runs when the DetailView has focus; otherwise the method only resets the flag.
         If DetailView1.Focused Then
            Aktualisiere_Detailview_Werte()

            Dim sel As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
            ' Only the station, new-point, stake-out and two axis-point fields take part in
            ' completion.
            If sel Is txtPNR_1 OrElse sel Is txtPNR_N OrElse sel Is txtPNR_Absteckung OrElse sel Is txtSG_Punkt_A OrElse sel Is txtSG_Punkt_E Then
               Dim PNR_bearbeiten As Boolean = True

               If sel Is txtPNR_N Then
                  ' The increment/OA automatic gets the previous polar point's PNR as reference,
                  ' or "0" at the first position; a True result skips the similar-number lookup.
                  If Position_aktuell > 0 Then
                     If PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, _Polarpunkte(Position_aktuell - 1).PNR) Then PNR_bearbeiten = False
                  Else
                     If PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, "0") Then PNR_bearbeiten = False
                  End If
               End If
               If PNR_bearbeiten AndAlso sel Is txtPNR_N Then
                  ' For the new-point field the point code decides: Neubestimmung skips the lookup
                  ' unless the caller asked for matches without a fitting LST, Ignorieren and
                  ' Kanalprisma always skip it, and every other code keeps it.
                  Select Case Punktcode_in_Combobox
                     Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                        If Not übereinstimmende_PNR_auch_ohne_passenden_LST_listen = True Then
                           PNR_bearbeiten = False
                        End If
                     Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        PNR_bearbeiten = False
                     Case Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                        PNR_bearbeiten = False
                     Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                     Case Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle
                     Case Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle
                     Case Else
                  End Select
               End If

               If PNR_bearbeiten Then
                  _Verarbeite_Tastendruck = True

                  ' Empty text and "0" both mean "no number", so no lookup is made.
                  If Not sel.Text = "" AndAlso Not sel.Text = "0" Then
                     If Not Neueingabe_erzwingen Then
                        If sel Is txtPNR_N Then
                           sel.Value = Ermittle_Ähnliche_PNR(sel.Value, Nothing, True, Liste_erzwingen, False,
                                                             "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, sel.Tag)
                        ElseIf sel Is txtPNR_1 Then
                           ' With free stationing the station number is only completed when a list
                           ' is forced. That happens either because the caller asked for it or
                           ' because the point has positions with status _Default_LST both with
                           ' and without the ALT mark.
                           If chkFreieStationierung.Checked Then
                              Dim pgr_Stp As Punkt
                              Dim LST_ohne_ALT_vorhanden, LST_mit_ALT_vorhanden As Boolean
                              Dim Index As Integer = -1
                              ' Index is reused below as the upper loop bound over the point's
                              ' positions.
                              pgr_Stp = Ermittle_Punkt_zu_PNR(sel.Value, Index)
                              'Suche, ob bereits eine Liste vorhanden ist:
                              If Not pgr_Stp Is Nothing Then
                                 Index = pgr_Stp.Lagen.Count - 1
                                 For i = 0 To Index
                                    If pgr_Stp.Lagen(i).Lagestatus = _Default_LST Then
                                       If pgr_Stp.Lagen(i).ist_Alt_Lage Then
                                          LST_mit_ALT_vorhanden = True
                                       Else
                                          LST_ohne_ALT_vorhanden = True
                                       End If
                                    End If
                                 Next
                                 ' Example: two positions, both with status _Default_LST, one with
                                 ' ist_Alt_Lage True and one False, set both flags, so
                                 ' Liste_erzwingen becomes True.
                                 If LST_mit_ALT_vorhanden Then
                                    If LST_ohne_ALT_vorhanden Then
                                       Liste_erzwingen = True
                                    End If
                                 End If
                              End If

                              If Liste_erzwingen Then
                                 sel.Value = Ermittle_Ähnliche_PNR(sel.Value, Nothing, True, Liste_erzwingen, False,
                                                                   "", False, sel.Tag)
                              End If

                           Else
                              sel.Value = Ermittle_Ähnliche_PNR(sel.Value, Nothing, True, Liste_erzwingen, True,
                                                                "", False, sel.Tag)
                           End If
                        Else
                           sel.Value = Ermittle_Ähnliche_PNR(sel.Value, Nothing, True, Liste_erzwingen, True,
                                                             "", False, sel.Tag)
                        End If
                     End If


                     ' An empty lookup result is turned back into "0", so empty and zero stay
                     ' equivalent for the later checks.
                     If sel.Text = "" Then sel.Value = "0"
                  End If

                  ' The key flag is cleared before the events below are raised, so their handlers
                  ' run without it; _PNR_wird_vervollständigt stays set only for the stake-out
                  ' field during those events.
                  _Verarbeite_Tastendruck = False
                  _PNR_wird_vervollständigt = False
                  If sel Is txtPNR_Absteckung Then _PNR_wird_vervollständigt = True
                  Dim e2 As New Renvaren.Controls.DetailView.ItemEventArgs
                  ' Changed and LostFocus are raised by hand so the field's own handlers process
                  ' the completed value as if the user had left the field.
                  sel.OnChanged(sel, e2)
                  sel.OnLostFocus(sel, e2)
                  If sel Is txtPNR_Absteckung Then _PNR_wird_vervollständigt = False
               End If

               ' The property fields and the target remark are prefilled only when the new-point
               ' number differs from the last one prefilled, so returning to the same number does
               ' not prefill them again.
               If sel Is txtPNR_N AndAlso (_PNR_N_zuletzt_in_Vervollständigung Is Nothing OrElse Not _PNR_N_zuletzt_in_Vervollständigung = sel.Value) Then
                  _PNR_N_zuletzt_in_Vervollständigung = sel.Value

                  Funktionen.PNR_Eigenschaftsfelder_vorbelegen(sel.Value, sel.Tag, txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                  Funktionen.Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, _Polarpunkte, Nothing, Position_aktuell, Nothing)
               End If

               ' Forward jump: station to observer; stake-out to the Anfahren button only once a
               ' stake-out point and position exist; axis A to axis E; axis E to target Y or OK.
               ' For a new point it triggers the manual measurement if manual SRZ entry is active,
               ' otherwise it goes to the remark field.
               If automatisch_Weiterspringen Then
                  If Not sel.Text = "" AndAlso Not sel.Text = "0" Then
                     _Verarbeite_Tastendruck = True

                     If sel Is txtPNR_1 Then
                        DetailView1.Focus()
                        DetailView1.SelectedItem = txtBeobachter
                        txtBeobachter.SetFocus()
                     Else
                        If sel Is txtPNR_Absteckung Then
                           If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                              DetailView1.Focus()
                              DetailView1.SelectedItem = sel
                              sel.SetFocus()
                           Else
                              DetailView1.Focus()
                              DetailView1.SelectedItem = cmdAbsteckung_Anfahren
                              cmdAbsteckung_Anfahren.SetFocus()
                           End If
                        ElseIf sel Is txtSG_Punkt_A Then
                           DetailView1.Focus()
                           DetailView1.SelectedItem = txtSG_Punkt_E
                           txtSG_Punkt_E.SetFocus()
                        ElseIf sel Is txtSG_Punkt_E Then
                           If txtSG_Sollwert_Y.Enabled AndAlso txtSG_Sollwert_Y.Visible Then
                              DetailView1.Focus()
                              DetailView1.SelectedItem = txtSG_Sollwert_Y
                              txtSG_Sollwert_Y.SetFocus()
                           Else
                              cmdSG_OK.Focus()
                           End If
                        ElseIf sel Is txtPNR_N Then
                           If _SRZ_Manuelle_Eingabe AndAlso Not txtPNR_N.Text = "" AndAlso Not txtPNR_N.Text = "0" Then
                              Messung_auslösen_manuelle_Eingabe()
                           Else
                              DetailView1.Focus()
                              DetailView1.SelectedItem = txtBemerkungZielpunkt
                              txtBemerkungZielpunkt.SetFocus()
                           End If
                        End If
                     End If

                     _Verarbeite_Tastendruck = False
                  Else
                     ' Without a usable number, focus stays on the same field.
                     DetailView1.Focus()
                     DetailView1.SelectedItem = sel
                     sel.SetFocus()
                  End If
               Else
                  DetailView1.Focus()
                  DetailView1.SelectedItem = sel
                  sel.SetFocus()
               End If
            End If
         End If
      Catch ex As Exception
         ' Errors are shown to the user rather than passed on; the flag is still reset below.
         Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
      End Try
      _PNR_wird_vervollständigt = False
   End Sub

   ''' <summary>
   ''' One handler for all graphic point-pick buttons; the sender decides the filter, the number of
   ''' points to pick and which fields receive the result.
   ''' </summary>
   Private Sub cmdPNR_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_1.Clicked, cmdPNR_N.Clicked, cmdSG_Punkt_A.Clicked, cmdSG_Punkt_E.Clicked, cmdPNR_Absteckung.Clicked
      Try
         ' The dialog is disposed and recreated whenever the disposal leaves the field Nothing.
         Form_Dispose_x86(myfrmPunktmatrix)
         If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)

         _Verarbeite_Tastendruck = True
         ' The filter stays Nothing for the stake-out button and for new-point codes other than
         ' the connection, Neubestimmung and Kanalprisma codes.
         Dim _pnr_GS() As String = Nothing
         If sender Is cmdPNR_1 Then
            _pnr_GS = New String() {"Stp"}
         ElseIf sender Is cmdPNR_N Then
            'Ich sehe keinen Grund, warum man hier die Punktmatrix nicht in diesen Modus starten sollte.
            Select Case Punktcode_in_Combobox
               Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                  _pnr_GS = New String() {"Z"}
               Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung, Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                  _pnr_GS = New String() {"N"}
            End Select
         Else
            If sender Is cmdSG_Punkt_A Then
               _pnr_GS = New String() {"A", "E"}
            ElseIf sender Is cmdSG_Punkt_E Then
               _pnr_GS = New String() {"E"}
            End If
         End If

         ' Axis point A asks for two points (start and end), every other button for one.
         myfrmPunktmatrix.ReInit(Globale_Objekte.Punkte, If(sender Is cmdSG_Punkt_A, 2, 1), True, True, False, _pnr_GS, 0, Berechnung.Typdefinitionen.Dateibeginn)

         ' The calculation zoom is initialised before showing the dialog for every button except
         ' the station one.
         If Not sender Is cmdPNR_1 Then Berechnungszoom_initialisieren(False)

         myfrmPunktmatrix.ShowDialog()
         _Verarbeite_Tastendruck = False
         Dim gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

         ' Single-point buttons accept exactly one picked point; any other count only reselects
         ' the matching field.
         If Not sender Is cmdSG_Punkt_A Then
            If gewählte_Punkte.Count = 1 Then
               If sender Is cmdPNR_1 Then
                  txtPNR_1.Value = gewählte_Punkte(0).eg.Punktnummer
                  txtPNR_1.Tag = gewählte_Punkte(0).ist_Altpunkt
                  ' The LostFocus handlers are called directly with Nothing as event args because
                  ' the value was set in code, not typed.
                  txtPNR_1_LostFocus(txtPNR_1, Nothing)
                  DetailView1.Focus()
                  DetailView1.SelectedItem = txtPNR_1
                  Nächstes_Control()
               ElseIf sender Is cmdSG_Punkt_E Then
                  txtSG_Punkt_E.Value = gewählte_Punkte(0).eg.Punktnummer
                  txtSG_Punkt_E.Tag = gewählte_Punkte(0).ist_Altpunkt
                  txtPNR_LostFocus(txtSG_Punkt_E, Nothing)
                  DetailView1.Focus()
                  DetailView1.SelectedItem = txtSG_Punkt_E
                  Nächstes_Control()
               ElseIf sender Is cmdPNR_N Then
                  txtPNR_N.Value = gewählte_Punkte(0).eg.Punktnummer
                  txtPNR_N.Tag = gewählte_Punkte(0).ist_Altpunkt
                  txtPNR_N_LostFocus(txtPNR_N, Nothing)
                  DetailView1.Focus()
                  DetailView1.SelectedItem = txtPNR_N
               ElseIf sender Is cmdPNR_Absteckung Then
                  If gewählte_Punkte.Count = 1 Then
                     txtPNR_Absteckung.Value = gewählte_Punkte(0).eg.Punktnummer
                     txtPNR_Absteckung.Tag = gewählte_Punkte(0).ist_Altpunkt
                     ' As in PNR_Vervollständigen, the flag is raised only while the stake-out
                     ' LostFocus handler runs.
                     _PNR_wird_vervollständigt = True
                     txtPNR_Absteckung_LostFocus(txtPNR_Absteckung, Nothing)
                     _PNR_wird_vervollständigt = False

                     If cmdAbsteckung_Anfahren.Visible AndAlso cmdAbsteckung_Anfahren.Enabled Then
                        DetailView1.Focus()
                        DetailView1.SelectedItem = cmdAbsteckung_Anfahren
                        cmdAbsteckung_Anfahren.SetFocus()
                     Else
                        cmdAbsteckung_I.Focus()
                     End If
                  Else
                     DetailView1.Focus()
                     DetailView1.SelectedItem = txtPNR_Absteckung
                     txtPNR_Absteckung.SetFocus()
                  End If
               End If
            Else
               DetailView1.Focus()
               If sender Is cmdPNR_1 Then
                  DetailView1.SelectedItem = txtPNR_1
               ElseIf sender Is cmdSG_Punkt_E Then
                  DetailView1.SelectedItem = txtSG_Punkt_E
               ElseIf sender Is cmdPNR_N Then
                  DetailView1.SelectedItem = txtPNR_N
               ElseIf sender Is cmdPNR_Absteckung Then
                  DetailView1.SelectedItem = txtPNR_Absteckung
                  txtPNR_Absteckung.SetFocus()
               End If
            End If
         ElseIf gewählte_Punkte.Count = 2 Then
            txtSG_Punkt_A.Value = gewählte_Punkte(0).eg.Punktnummer
            txtSG_Punkt_A.Tag = gewählte_Punkte(0).ist_Altpunkt
            txtSG_Punkt_E.Value = gewählte_Punkte(1).eg.Punktnummer
            txtSG_Punkt_E.Tag = gewählte_Punkte(1).ist_Altpunkt
            txtPNR_LostFocus(txtSG_Punkt_A, Nothing)
            txtPNR_LostFocus(txtSG_Punkt_E, Nothing)
            DetailView1.Focus()
            DetailView1.SelectedItem = txtSG_Punkt_E
            Nächstes_Control()
         Else
            DetailView1.Focus()
            DetailView1.SelectedItem = txtSG_Punkt_E
         End If
      Catch ex As Exception
         Fehlerdialog(ex, "Fehler bei der Punktauswahl per Grafik!")
      End Try
   End Sub

   ''' <summary>
   ''' Delegates to the shared PNR handler, passing the header items, the observer field as
   ''' follow-up and the station point, position and height to be filled.
   ''' </summary>
   Private Sub txtPNR_1_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.LostFocus
      txtPNR_LostFocus(txtPNR_1, Header1Pkt_X, Header1Pkt_Y, txtBeobachter, _Standpunkt, _Standpunkt_Lage, _Standpunkt_Höhe)
   End Sub

   ''' <summary>
   ''' UpdateControl can change the selection, so the selected item is saved and restored. The key
   ''' flag is held while this runs unless Events_ignorieren is False.
   ''' </summary>
   Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)
      Try
         If Events_ignorieren Then
            _Verarbeite_Tastendruck = True
         End If
         Dim sel As Object = DetailView1.SelectedItem
         DetailView1.UpdateControl()
         DetailView1.SelectedItem = sel
         If Events_ignorieren Then
            _Verarbeite_Tastendruck = False
         End If
      Catch ex As Exception
         Fehlerdialog(ex, "Fehler beim internen Aktualisieren der Eingabefelder!")
      End Try
   End Sub

   ''' <summary>
   ''' Chooses the next focus target in this order: a pending search measurement, then items whose
   ''' successor is a button outside the DetailView, then topography mode 1, then the generic
   ''' DetailView step with a check that re-blocks an empty new-point field.
   ''' </summary>
   Private Sub Nächstes_Control()

      Try
         Aktualisiere_Detailview_Werte()

         ' After a search measurement focus goes to the Add button when a new-point number exists,
         ' otherwise back to that field.
         If _PNR_Suchmessung_durchgeführt Then
            If Not txtPNR_N.Text.Trim = "" AndAlso Not txtPNR_N.Text.Trim = "0" Then
               cmdHinzu.Focus()
            Else
               DetailView1.SelectedItem = txtPNR_N
               DetailView1.Focus()
               txtPNR_N.SetFocus()
            End If
            'Auch in vorherigem aufrufenden Unterprogramm DRücken RECHTS im Feld PNR_N zurücksetzen
            _PNR_Suchmessung_durchgeführt = False
            Exit Sub
         End If

         If DetailView1.SelectedItem Is txtPNR_N Then
            ' An empty or "0" new-point field may only be left when a search measurement is
            ' possible; otherwise focus stays.
            If (txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "") AndAlso Not PNR_Suchmessung_möglich(False) Then
               Exit Sub
            End If
         ElseIf DetailView1.SelectedItem Is cmbOA Then
            cmdHinzu.Focus()
            Exit Sub
         ElseIf DetailView1.SelectedItem Is txtSG_Sollwert_Z Then
            cmdSG_OK.Focus()
            Exit Sub
         ElseIf DetailView1.SelectedItem Is cmdAbsteckung_Anfahren Then
            If cmdAbsteckung_T.Visible Then
               cmdAbsteckung_T.Focus()
            Else
               If Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Kontrolle Then
                  cmdAbsteckung_I.Focus()
               Else
                  cmdAbsteckung_R.Focus()
               End If
            End If
            Exit Sub
         ElseIf DetailView1.SelectedItem Is txtAbsteckung_Bemerkung Then
            If cmdAbsteckung_Übernehmen.Enabled Then
               cmdAbsteckung_Übernehmen.Focus()
            Else
               cmdAbsteckung_Abbrechen.Focus()
            End If
            Exit Sub
         ElseIf DetailView1.SelectedItem Is cmbAchse Then
            cmdAchse_Hinzu.Focus()
            Exit Sub
         End If

         ' In topography mode index 1 the last field is txtLEH on a landscape screen and txtSY on
         ' a portrait screen. From there focus goes to the line function button if it is enabled,
         ' else to the AG dialog.
         If cmbTopografieModus.SelectedIndex = 1 Then
            If Not ist_Hochformat_Bildschirm() Then
               If DetailView1.SelectedItem Is txtLEH Then
                  If cmdAGLinienfunktion.Enabled Then
                     cmdAGLinienfunktion.Focus()
                  Else
                     cmdAGDialog.Focus()
                  End If
                  Exit Sub
               End If
            Else
               If DetailView1.SelectedItem Is txtSY Then
                  If cmdAGLinienfunktion.Enabled Then
                     cmdAGLinienfunktion.Focus()
                  Else
                     cmdAGDialog.Focus()
                  End If
                  Exit Sub
               End If
            End If
         End If

         Detailview_Focus_NächstesControl(DetailView1, False, True, False)

         ' Repeats the empty new-point check against the last selected control and moves the
         ' selection back to txtPNR_N if it fails.
         If _Zuletzt_Selektiertes_Control Is txtPNR_N Then
            If txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "" Then
               If Not PNR_Suchmessung_möglich(False) Then
                  DetailView1.SelectedItem = txtPNR_N
                  Exit Sub
               End If
            End If
         End If
         ' Cleared so the next call does not test a stale control.
         _Zuletzt_Selektiertes_Control = Nothing

      Catch ex As Exception
         Fehlerdialog(ex, "Fehler bei der Bestimmung des nächsten Eingabefeldes!")
      End Try
   End Sub

   ''' <summary>
   ''' Mirrors Nächstes_Control for the backward direction: items whose predecessor is a button
   ''' outside the DetailView are handled first, everything else uses the generic step.
   ''' </summary>
   Private Sub Vorheriges_Control()
      Try
         If DetailView1.SelectedItem Is txtAbsteckung_RH Then
            If cmdAbsteckung_T.Visible AndAlso cmdAbsteckung_T.Enabled = True Then
               cmdAbsteckung_T.Focus()
               Exit Sub
            ElseIf cmdAbsteckung_I.Enabled Then
               cmdAbsteckung_I.Focus()
               Exit Sub
            ElseIf cmdAbsteckung_R.Enabled Then
               cmdAbsteckung_R.Focus()
               Exit Sub
            End If
         ElseIf DetailView1.SelectedItem Is cmbAchse Then
            If cmdSG_Abbrechen.Enabled Then
               cmdSG_Abbrechen.Focus()
            Else
               cmdSG_OK.Focus()
            End If
            Exit Sub
         ElseIf DetailView1.SelectedItem Is txtSG_Punkt_A Then
            cmdAchse_Maße.Focus()
            Exit Sub
         ElseIf DetailView1.SelectedItem Is txtBemerkungZielpunkt Then
            txtPNR_N.SetFocus()
            Exit Sub
         Else
            If cmbTopografieModus.SelectedIndex = 1 AndAlso ist_Hochformat_Bildschirm() Then
               If DetailView1.SelectedItem Is txtSE_Hochformat Then
                  cmdAGDialog.Focus()
                  Exit Sub
               End If
            End If
         End If

         _Verarbeite_Tastendruck = True
         ' True selects the backward direction; the key flag is held while the DetailView moves
         ' focus.
         Dim Fokus_gesetzt As Boolean = Detailview_Focus_NächstesControl(DetailView1, True, True, False)
         _Verarbeite_Tastendruck = False
         _Zuletzt_Selektiertes_Control = Nothing

         ' If no earlier item could take focus from the stake-out number, focus wraps to the
         ' stake-out cancel button.
         If Not Fokus_gesetzt AndAlso DetailView1.SelectedItem Is txtPNR_Absteckung Then cmdAbsteckung_Abbrechen.Focus()
      Catch ex As Exception
         Fehlerdialog(ex, "Fehler bei der Bestimmung des nächsten Eingabefeldes!")
      End Try
   End Sub

   ''' <summary>
   ''' Releasing a key after Alt was pressed hides the alternative labels of the measurement buttons
   ''' again and clears the Alt flag.
   ''' </summary>
   Private Sub frmPolarpunktberechnung_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
      If _KeyDown_ALT_gedrückt Then Messbuttons_ALT_Funktion_anzeigen(False)
      _KeyDown_ALT_gedrückt = False
   End Sub

#End Region

End Class
