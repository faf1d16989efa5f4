' Turns single keystrokes on this form into shortcuts. These shortcuts start measurements, jump to
' input fields, trigger stakeout actions, step back or close on Escape, advance on Enter, step
' point numbers with plus and minus, and replace a typed period with the culture's comma. One
' KeyPress handler checks the form state in a fixed order, so earlier blocks win. The two
' measurement panels come first and consume every key, followed by the txtPNR_N shortcuts, the
' stakeout page, field jumps, Escape, Enter and finally the remaining keys. Blocks that do not
' exit let the same key reach later blocks. Any exception is shown in an error dialog that names
' the key.
Imports System.IO.Ports
Imports System.Buffer
Imports System.Math
Imports Softlock.Tools
Imports System.Globalization
Imports MideVo.General
Imports MideVo.GeoTools
Imports MideVo.Transform
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports NorbeTia.Basis
Imports MideVo.Classes
Imports INIFileParser.INI
Imports NorbeTia.Accessible
Imports System.Runtime.InteropServices
Imports NorbeTia.Schnittstelle
Imports NorbeTia.Tachymeter.Parameter
Imports Janus.Windows.Common
Imports Janus.Windows.Ribbon
Imports System.Data.OleDb
Imports Renvaren.Controls.AdvancedTree
Imports System.Data.SQLite
Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Ereignisbehandlung"

    ''' <summary>
    ''' The blocks run top to bottom, and many of them neither exit nor mark the key handled, so one
    ''' key can act in several places. For example, a lowercase n on txtPNR_N is not consumed by the
    ''' measurement shortcuts and later triggers point number completion in the n block.
    ''' </summary>
    Private Sub frmPolarpunktberechnung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' While _Auswahlhilfe_angezeigt is set, keys are not processed here at all.
            If _Auswahlhilfe_angezeigt Then Exit Sub
            ' Key_handled is a one-shot flag: the key it marks is skipped, and the flag is cleared
            ' so the following key is processed normally.
            If DetailView1.Key_handled Then
                DetailView1.Key_handled = False
                Exit Sub
            End If

            ' While pnlAchsabsteckung_Messwerte is visible it takes every key and ends at the Exit
            ' Sub below, so none of the page shortcuts further down fire behind the panel.
            If Me.pnlAchsabsteckung_Messwerte.Visible Then
                ' ChrW(27) is Escape, which cancels the panel through its cancel button handler.
                If e.KeyChar = ChrW(27) Then
                    Me.cmdAchsabsteckung_Meßwerte_Abbrechen_Click(Me.cmdAchsabsteckung_Meßwerte_Abbrechen, New System.EventArgs())
                ElseIf e.KeyChar = ControlChars.Cr Then
                    ' Enter on either of the two value fields only moves focus to the OK button,
                    ' so confirming needs a second Enter on that button.
                    If DetailView2.Focused AndAlso (DetailView2.SelectedItem Is Me.txtAchsabsteckung_LEH OrElse DetailView2.SelectedItem Is Me.txtAchsabsteckung_SE) Then
                        cmdAchsabsteckung_Meßwerte_OK.Focus()
                    End If
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("L"c) Then
                    txtAchsabsteckung_LEH.SetFocus()
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("S"c) Then
                    txtAchsabsteckung_SE.SetFocus()
                ElseIf e.KeyChar = "." Then
                    ' With a comma decimal separator, the period is suppressed and a comma is sent
                    ' instead, so typing 2.5 arrives as 2,5.
                    If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                        e.Handled = True
                        Funktionen.SendKeys(",")
                    End If
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("O"c) Then
                    e.Handled = True
                    Me.cmdAchsabsteckung_O.Focus()
                    cmdAchsabsteckung_IOT_Click(Me.cmdAchsabsteckung_O, New System.EventArgs())
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("I"c) Then
                    e.Handled = True
                    Me.cmdAchsabsteckung_I.Focus()
                    cmdAchsabsteckung_IOT_Click(Me.cmdAchsabsteckung_I, New System.EventArgs())
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("T"c) Then
                    e.Handled = True
                    Me.cmdAchsabsteckung_T.Focus()
                    cmdAchsabsteckung_IOT_Click(Me.cmdAchsabsteckung_T, New System.EventArgs())

                End If
                Exit Sub
            End If

            If Me.pnlGeradeWinkelMessung.Visible Then
                If e.KeyChar = ChrW(27) Then
                    e.Handled = True
                    Me.cmdGW_Abbrechen_Click(Me.cmdGW_Abbrechen, New System.EventArgs())
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("O"c) Then
                    e.Handled = True
                    Me.cmdGW_Messung_O.Focus()
                    cmdGW_Messung_O_Click(Me.cmdGW_Messung_O, New System.EventArgs())
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("I"c) Then
                    e.Handled = True
                    Me.cmdGW_Messung_I.Focus()
                    cmdGW_Messung_I_Click(Me.cmdGW_Messung_I, New System.EventArgs())
                ElseIf Char.ToLower(e.KeyChar) = Char.ToLower("W"c) Then
                    e.Handled = True
                    Me.cmdGW_Messung_W.Focus()
                    cmdGW_Messung_W_Click(Me.cmdGW_Messung_W, New System.EventArgs())
                ElseIf e.KeyChar = "." Then
                    If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                        e.Handled = True
                        Funktionen.SendKeys(",")
                    End If
                End If

                Exit Sub
            End If

            ' The measurement shortcuts apply only while txtPNR_N is the selected and focused
            ' field and no measurement is running, so a key cannot start a second measurement over
            ' a running one.
            If DetailView1.SelectedItem Is Me.txtPNR_N AndAlso DetailView1.Focused AndAlso Not Messung_läuft Then
                ' Keys that choose a measurement mode set this flag; the measurement is then
                ' started once after the Select, using whatever Messmodus was set.
                Dim Messung_starten As Boolean = False
                Select Case Char.ToLower(e.KeyChar)
                    Case Char.ToLower("W"c)
                        Messmodus = Messmodus.Winkelmessung 'Modus. Winkelmessung
                        e.Handled = True
                        Messung_starten = True
                    Case Char.ToLower("O"c)
                        Messmodus = Messmodus.Obj_n_zu_PNR_n 'Modus. Obj_n_zu_PNR_n
                        e.Handled = True
                        Messung_starten = True
                    Case Char.ToLower("I"c)
                        Messmodus = Messmodus.Obj_n_Ang_n 'Modus. Obj_n_Ang_n
                        e.Handled = True
                        Messung_starten = True
                    Case Char.ToLower("E"c)
                        ' E is only accepted while cmdMessung_E is visible; otherwise the key is
                        ' consumed with a beep so the letter is not typed into the point number.
                        If cmdMessung_E.Visible Then

                            ' The previous mode is kept in _Messmodus_E_Cache before switching to
                            ' Obj_n_zu_PNR_E; T below stores into the same cache before switching
                            ' to Tracking.
                            _Messmodus_E_Cache = Messmodus
                            Me.Messmodus = Messmodus.Obj_n_zu_PNR_E 'Objpkt. E messen, Winkel und Distanz
                            e.Handled = True
                            Messung_starten = True
                        Else
                            e.Handled = True
                            Beep()
                        End If
                    Case Char.ToLower("X"c)
                        If cmdMessung_GW.Visible Then
                            e.Handled = True
                            ' X opens the panel and leaves at once; from then on the panel branch
                            ' above receives every key.
                            Panel_GeradeWinkelMessung_anzeigen(True)
                            Exit Sub
                        Else
                            e.Handled = True
                            Beep()
                        End If
                    Case Char.ToLower("D"c)
                        'Datenblatt triggern.
                        e.Handled = True
                        ' D moves to txtSG_Punkt_A only outside edit mode. In edit mode the key is
                        ' marked handled but processing continues, so the field-jump block below
                        ' can still select txtDES through its D case.
                        If _Bearbeiten_Modus = False Then
                            txtSG_Punkt_A.SetFocus()
                            Exit Sub

                        End If
                    ' N neither marks the key handled nor exits, so the same n also reaches the
                    ' point number completion further down.
                    Case Char.ToLower("N") 'Neu Im Topografiemodus Linienarte wählen.  23.02.2017
                        If cmbTopografieModus.SelectedIndex = 1 Then 'Topografie-Modus
                            cmdAGLinienarten.Focus()
                        End If
                    Case Char.ToLower("T") 'TACHYMETER 28.04.2016

                        'Winkelmessung
                        e.Handled = True
                        Me._Messmodus_E_Cache = Messmodus

                        Messmodus = Messmodus.Tracking
                        Messung_starten = True
                    ' Enter starts a measurement in the mode that is already set, without changing
                    ' Messmodus.
                    Case ControlChars.Cr
                        e.Handled = True

                        Messung_starten = True
                    Case Else
                        ' Any other key goes to the shared point number filter for txtPNR_N; no
                        ' exit follows, so later blocks still check the same key.
                        Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, txtPNR_N, e.Handled, True, False, False, 1)

                End Select
                ' Starting a measurement ends the handler, so none of the later shortcuts also
                ' react to W, O, I, E, T or Enter.
                If Messung_starten Then
                    Messung_auslösen()

                    Exit Sub

                End If
            End If


            'Detailview mit aufgrund seines Index
            If Not DetailView1.CurrentPageIndex = 2 AndAlso cmdAbsteckung_R.Visible = False Then

            Else
                If Not DetailView1.SelectedItem Is txtAbsteckung_Bemerkung AndAlso Not DetailView1.SelectedItem Is txtAbsteckung_SY Then
                    Select Case Char.ToLower(e.KeyChar)
                        Case Char.ToLower("O"c)
                            e.Handled = True
                            Me.cmdAbsteckung_R.Focus()
                            cmdAbsteckung_FGRI_Click(cmdAbsteckung_R)
                        Case Char.ToLower("I"c)
                            e.Handled = True
                            Me.cmdAbsteckung_I.Focus()
                            cmdAbsteckung_FGRI_Click(cmdAbsteckung_I)
                        Case Char.ToLower("T"c)
                            e.Handled = True
                            ' T runs the same action as I, but with _SRZ_Manuelle_Eingabe forced
                            ' to True for the call; the previous value is written back afterwards.
                            Dim Zwischenspeicher As Boolean = _SRZ_Manuelle_Eingabe
                            _SRZ_Manuelle_Eingabe = True
                            Me.cmdAbsteckung_I.Focus()
                            cmdAbsteckung_FGRI_Click(cmdAbsteckung_I)
                            _SRZ_Manuelle_Eingabe = Zwischenspeicher
                    End Select
                End If
            End If
            'Detailview mit Focus
            If Not DetailView1.Focused OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtReflektorhöhe Then
                ' The field-jump letters apply when one of the point list buttons has focus, or
                ' when the selection is txtPNR_N or txtReflektorhöhe. Each letter enables its
                ' control and makes it the DetailView1 selection.
                If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse _
                    cmdRechtsNeu.Focused OrElse cmdLöschen.Focused OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtReflektorhöhe Then

                    Select Case Char.ToLower(e.KeyChar)
                        Case Char.ToLower("C"c)
                            cmbPunktcode.Enabled = True
                            DetailView1.SelectedItem = cmbPunktcode
                        Case Char.ToLower("R"c)
                            ' R jumps to txtReflektorhöhe only when chkMitHöhenberechnung is
                            ' checked.
                            If chkMitHöhenberechnung.Checked Then
                                txtReflektorhöhe.Enabled = True
                                DetailView1.SelectedItem = txtReflektorhöhe
                                ' Selecting the whole existing text lets the next keystroke
                                ' replace the old value instead of appending to it; the same
                                ' pattern repeats for the other text fields below.
                                If txtReflektorhöhe.Text IsNot Nothing AndAlso txtReflektorhöhe.Text.Length > 0 Then
                                    txtReflektorhöhe.SelectionStart = 0
                                    txtReflektorhöhe.SelectionLength = txtReflektorhöhe.Text.Length
                                End If
                            End If

                        Case Char.ToLower("B"c)
                            txtBemerkungZielpunkt.Enabled = True
                            DetailView1.SelectedItem = txtBemerkungZielpunkt
                            If txtBemerkungZielpunkt.Text IsNot Nothing AndAlso txtBemerkungZielpunkt.Text.Length > 0 Then
                                txtBemerkungZielpunkt.SelectionStart = 0
                                txtBemerkungZielpunkt.SelectionLength = txtBemerkungZielpunkt.Text.Length
                            End If
                        Case Char.ToLower("Y"c)
                            txtSY.Enabled = True
                            DetailView1.SelectedItem = txtSY
                            If txtSY.Text IsNot Nothing AndAlso txtSY.Text.Length > 0 Then
                                txtSY.SelectionStart = 0
                                txtSY.SelectionLength = txtSY.Text.Length
                            End If
                        Case Char.ToLower("M"c)
                            Me.txtABM.Enabled = True
                            DetailView1.SelectedItem = txtABM
                            If Me.txtABM.Text IsNot Nothing AndAlso Me.txtABM.Text.Length > 0 Then
                                txtABM.SelectionStart = 0
                                txtABM.SelectionLength = txtABM.Text.Length
                            End If
                        Case Char.ToLower("T"c)
                            Me.txtGST.Enabled = True
                            DetailView1.SelectedItem = txtGST
                            If Me.txtGST.Text IsNot Nothing AndAlso Me.txtGST.Text.Length > 0 Then
                                txtGST.SelectionStart = 0
                                txtGST.SelectionLength = txtGST.Text.Length
                            End If
                        Case Char.ToLower("K"c)
                            Me.txtKST.Enabled = True
                            DetailView1.SelectedItem = txtKST
                            If Me.txtKST.Text IsNot Nothing AndAlso Me.txtKST.Text.Length > 0 Then
                                txtKST.SelectionStart = 0
                                txtKST.SelectionLength = txtKST.Text.Length
                            End If
                        Case Char.ToLower("D"c)
                            Me.txtDES.Enabled = True
                            DetailView1.SelectedItem = txtDES
                            If Me.txtDES.Text IsNot Nothing AndAlso Me.txtDES.Text.Length > 0 Then
                                txtDES.SelectionStart = 0
                                txtDES.SelectionLength = txtDES.Text.Length
                            End If
                        Case Char.ToLower("A"c)
                            cmbOA.Enabled = True
                            DetailView1.SelectedItem = cmbOA
                        Case Char.ToLower("S"c)
                            ' S and L choose between the normal control and its _Hochformat
                            ' variant depending on Funktionen.ist_Hochformat_Bildschirm, so both
                            ' layouts need their own control.
                            If Funktionen.ist_Hochformat_Bildschirm() = False Then
                                txtSE.Enabled = True
                                DetailView1.SelectedItem = txtSE
                                If txtSE.Text IsNot Nothing AndAlso txtSE.Text.Length > 0 Then
                                    txtSE.SelectionStart = 0
                                    txtSE.SelectionLength = txtSE.Text.Length
                                End If
                            Else
                                txtSE_Hochformat.Enabled = True
                                DetailView1.SelectedItem = txtSE_Hochformat
                                If txtSE_Hochformat.Text IsNot Nothing AndAlso txtSE_Hochformat.Text.Length > 0 Then
                                    txtSE_Hochformat.SelectionStart = 0
                                    txtSE_Hochformat.SelectionLength = txtSE_Hochformat.Text.Length
                                End If
                            End If
                        Case Char.ToLower("L"c)
                            If Funktionen.ist_Hochformat_Bildschirm() = False Then
                                txtLEH.Enabled = True
                                DetailView1.SelectedItem = txtLEH
                                If txtLEH.Text IsNot Nothing AndAlso txtLEH.Text.Length > 0 Then
                                    txtLEH.SelectionStart = 0
                                    txtLEH.SelectionLength = txtLEH.Text.Length
                                End If
                            Else
                                txtLEH_Hochformat.Enabled = True
                                DetailView1.SelectedItem = txtLEH_Hochformat
                                If txtLEH_Hochformat.Text IsNot Nothing AndAlso txtLEH_Hochformat.Text.Length > 0 Then
                                    txtLEH_Hochformat.SelectionStart = 0
                                    txtLEH_Hochformat.SelectionLength = txtLEH_Hochformat.Text.Length
                                End If
                            End If
                        Case Char.ToLower("P"c)
                            ' P returns to txtPNR_N only when page 1 is current.
                            If DetailView1.CurrentPageIndex = 1 Then
                                DetailView1.SelectedItem = txtPNR_N
                                txtPNR_N.SetFocus()
                            End If
                        Case Char.ToLower("E"c)
                            If cmdMessung_E.Visible Then
                                cmdMessung_Click(cmdMessung_E)
                            End If
                        Case Char.ToLower("0"c)
                            ' 0 adds a point only when DetailView1 does not have focus.
                            If DetailView1.Focused Then
                            Else
                                ' The point number text is saved before Neupunkt_hinzu and written
                                ' back afterwards, so txtPNR_N shows the same number again. It is
                                ' then selected from the start, up to 18 characters.
                                Dim p As String = txtPNR_N.Text
                                Neupunkt_hinzu(Position_aktuell, False, False, True, False)
                                txtPNR_N.Text = p
                                txtPNR_N.SelectionStart = 0
                                txtPNR_N.SelectionLength = 18
                            End If
                        Case Char.ToLower("N"c)
                            If cmbTopografieModus.SelectedIndex = 1 Then 'Topografie-Modus
                                cmdAGLinienarten.Focus()
                            End If
                    End Select
                End If
            End If
            ' AndAlso binds tighter than OrElse, so on page index 2 these shortcuts run when
            ' DetailView1 is unfocused, or when neither txtAbsteckung_SY nor
            ' txtAbsteckung_Bemerkung is selected.
            If DetailView1.CurrentPageIndex = 2 Then
                If Not DetailView1.Focused OrElse Not DetailView1.SelectedItem Is txtAbsteckung_SY AndAlso Not DetailView1.SelectedItem Is txtAbsteckung_Bemerkung Then
                    Select Case Char.ToLower(e.KeyChar)
                        Case Char.ToLower("P"c)
                            e.Handled = True
                            DetailView1.SelectedItem = txtPNR_Absteckung
                            DetailView1.Focus()
                            txtPNR_Absteckung.SetFocus()
                        Case Char.ToLower("R"c)
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_RH
                            DetailView1.Focus()
                            txtAbsteckung_RH.SetFocus()
                        Case Char.ToLower("L"c)
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_LEH
                            DetailView1.Focus()
                            txtAbsteckung_LEH.SetFocus()
                        Case Char.ToLower("S"c)
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_SE
                            DetailView1.Focus()
                            txtAbsteckung_SE.SetFocus()
                        Case Char.ToLower("C"c)
                            e.Handled = True
                            DetailView1.SelectedItem = cmdAbsteckung_Anfahren
                            DetailView1.Focus()
                            cmdAbsteckung_Anfahren.SetFocus()
                            ' Besides selecting and focusing cmdAbsteckung_Anfahren, C calls its
                            ' click handler directly with new event args, so the action runs on
                            ' the one key.
                            cmdAbsteckung_Anfahren_Clicked(cmdAbsteckung_Anfahren, New Renvaren.Controls.DetailView.ItemEventArgs)

                        Case Char.ToLower("Y"c)
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_SY
                            DetailView1.Focus()
                            txtAbsteckung_SY.SetFocus()
                        Case Char.ToLower("B"c)
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_Bemerkung
                            DetailView1.Focus()
                            txtAbsteckung_Bemerkung.SetFocus()


                        ' Enter acts here only when cmdAbsteckung_I, cmdAbsteckung_R or
                        ' cmdAbsteckung_T has focus.
                        Case Char.ToLower(ControlChars.Cr)
                            If cmdAbsteckung_I.Focused OrElse cmdAbsteckung_R.Focused OrElse cmdAbsteckung_T.Focused Then
                                e.Handled = True

                                If cmdAbsteckung_I.Focused Then
                                    cmdAbsteckung_FGRI_Click(cmdAbsteckung_I)
                                ElseIf cmdAbsteckung_T.Focused Then
                                    ' While Globale_Objekte.Tachymetertreiber exists and reports
                                    ' Trackingmodus_aktiv, Enter on T sets
                                    ' _Trackingmodus_abbrechen instead of clicking T again.
                                    If Globale_Objekte.Tachymetertreiber IsNot Nothing AndAlso Globale_Objekte.Tachymetertreiber.Trackingmodus_aktiv = True Then
                                        Me._Trackingmodus_abbrechen = True

                                    Else
                                        cmdAbsteckung_FGRI_Click(cmdAbsteckung_T)

                                    End If
                                Else
                                    cmdAbsteckung_FGRI_Click(cmdAbsteckung_R)
                                End If

                            End If
                    End Select
                End If

            End If


            ' _Verarbeite_Tastendruck is True throughout the Escape handling. It is set back to
            ' False before each exit from this block, including after each Close, and at its end.
            If e.KeyChar = ChrW(27) Then
                _Verarbeite_Tastendruck = True
                ' Outside edit mode, Escape steps back one level. It first stops a running
                ' measurement; otherwise it moves to the page's point number field, and it closes
                ' the form only when that field is already selected. In edit mode it closes the
                ' form directly.
                If _Bearbeiten_Modus = False Then
                    If _Messung_läuft Then
                        ' sowohl bei Messung Punkt 1, als auch für Z=0
                        If Not _Messung_im_Absteckungmodus Then
                            Messung_läuft = False
                            DetailView1.Focus()
                            DetailView1.SelectedItem = txtPNR_N
                        Else
                            Messung_läuft = False

                            If cmdAbsteckung_T.Focused = False Then
                                Select Case Messmodus
                                    Case Messmodus.Obj_n_Ang_n
                                        cmdAbsteckung_I.Focus()
                                    Case Else
                                        cmdAbsteckung_R.Focus()
                                End Select
                            End If
                        End If
                    ElseIf DetailView1.CurrentPageIndex = 0 Then

                        ' AndAlso binds tighter than OrElse, so an empty selection only closes the
                        ' form when INI_Werte.Bildschirmtastatur_anzeigen is set; txtPNR_1 and the
                        ' two checkboxes close it in any case.
                        If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is chkFortgesetzteMessung OrElse DetailView1.SelectedItem Is chkFreieStationierung OrElse Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen AndAlso DetailView1.SelectedItem Is Nothing Then
                            Close()
                            _Verarbeite_Tastendruck = False
                            Exit Sub
                        Else
                            DetailView1.SelectedItem = txtPNR_1
                        End If

                    Else


                        If DetailView1.SelectedItem Is txtPNR_N OrElse
                            (Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen AndAlso DetailView1.SelectedItem Is Nothing) Then
                            Close()
                            _Verarbeite_Tastendruck = False
                            Exit Sub
                        Else
                            ' The page index is read again after the assignment, so txtPNR_N is
                            ' selected only if the page actually became 1.
                            DetailView1.CurrentPageIndex = 1
                            If DetailView1.CurrentPageIndex = 1 Then
                                DetailView1.SelectedItem = txtPNR_N
                            End If
                        End If
                    End If
                Else


                    Close()
                    _Verarbeite_Tastendruck = False
                    Exit Sub
                End If

                _Verarbeite_Tastendruck = False
            End If

            If e.KeyChar = ControlChars.Cr AndAlso DetailView1.Focused Then
                ' When a combobox is selected and not dropped down, Enter is left to it and
                ' nothing below runs.
                If Funktionen.Detailview_Combobox_selektiert(Me.DetailView1) AndAlso CType(Me.DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False Then
                    Exit Sub

                End If


                ' Enter on cmdSeiteWechseln is not handled here.
                If Not DetailView1.SelectedItem Is cmdSeiteWechseln Then

                    ' On txtZ with manual SRZ entry and a point number that is neither blank nor
                    ' "0", Enter moves straight to cmdHinzu.
                    If DetailView1.SelectedItem Is txtZ AndAlso Me._SRZ_Manuelle_Eingabe AndAlso Not Me.txtPNR_N.Text.Trim = "0" AndAlso Not Me.txtPNR_N.Text.Trim = "" Then
                        DetailView1.SelectedItem = Nothing
                        cmdHinzu.Focus()
                        Exit Sub
                    End If



                    ' The attribute fields send Enter to cmdHinzu. Because AndAlso binds tighter
                    ' than OrElse, cmbPunktcode and txtReflektorhöhe do so only while a
                    ' measurement runs or SRZ_Werte_vorhanden is true; the other listed fields
                    ' always do.
                    If DetailView1.SelectedItem Is cmbPunktcode AndAlso (Messung_läuft OrElse SRZ_Werte_vorhanden()) OrElse _
                        DetailView1.SelectedItem Is txtReflektorhöhe AndAlso (Messung_läuft OrElse SRZ_Werte_vorhanden()) OrElse _
                            DetailView1.SelectedItem Is txtBemerkungZielpunkt OrElse _
                        DetailView1.SelectedItem Is txtABM OrElse _
                        DetailView1.SelectedItem Is txtDES OrElse _
                        DetailView1.SelectedItem Is txtGST OrElse _
                        DetailView1.SelectedItem Is txtKST OrElse _
                        DetailView1.SelectedItem Is txtSY OrElse _
                        DetailView1.SelectedItem Is txtSE OrElse _
                        DetailView1.SelectedItem Is txtLEH OrElse _
                        DetailView1.SelectedItem Is txtSE_Hochformat OrElse _
                        DetailView1.SelectedItem Is txtLEH_Hochformat OrElse _
                        DetailView1.SelectedItem Is cmbOA Then

                        e.Handled = True
                        DetailView1.SelectedItem = Nothing
                        cmdHinzu.Focus()
                        Exit Sub
                    ElseIf DetailView1.SelectedItem Is txtAbsteckung_RH OrElse _
                        DetailView1.SelectedItem Is txtAbsteckung_LEH OrElse _
                        DetailView1.SelectedItem Is txtAbsteckung_SE OrElse _
                        DetailView1.SelectedItem Is txtAbsteckung_Bemerkung OrElse _
                        DetailView1.SelectedItem Is txtAbsteckung_SY Then
                        ' The stakeout value and text fields send Enter to
                        ' cmdAbsteckung_Übernehmen in the same way.
                        e.Handled = True
                        DetailView1.SelectedItem = Nothing
                        cmdAbsteckung_Übernehmen.Focus()
                        Exit Sub
                    End If

                    ' From here on, Enter is consumed whatever item is selected.
                    e.Handled = True


                    If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then

                        If DetailView1.SelectedItem Is txtPNR_Absteckung AndAlso _
                            (txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Value = String.Empty OrElse txtPNR_Absteckung.Value = "0") AndAlso _
                            PNR_Suchmessung_möglich(False) Then
                            If Messmodus = Messmodus.Obj_n_Ang_n Then
                                Funktionen.PerformClick(Me.cmdAbsteckung_I)
                            Else
                                Funktionen.PerformClick(Me.cmdAbsteckung_R)
                            End If
                        Else
                            PNR_Vervollständigen(False, False, True, False)
                        End If
                    Else
                        ' Any other selected item just advances to the next control.
                        Nächstes_Control()
                        e.Handled = True
                    End If
                End If
            End If

            ' n on a point number field also completes the number. Compared with the Enter call
            ' above, only the second argument to PNR_Vervollständigen differs, True instead of
            ' False.
            If Char.ToLower(e.KeyChar) = "n" Then
                'Neupunktnummer wird vervollständigt.
                If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E Then
                    e.Handled = True
                    PNR_Vervollständigen(False, True, True, False)
                End If
            End If

            ' On page 0, M switches pages, and B below re-evaluates while cmdNeuAuswerten is
            ' enabled. Neither applies in txtBemerkungStandpunkt or txtBeobachter, where these
            ' letters are typed as text.
            If DetailView1.Pages.Item(0).IsCurrent AndAlso DetailView1.SelectedItem IsNot txtBemerkungStandpunkt AndAlso Not DetailView1.SelectedItem Is txtBeobachter AndAlso Char.ToLower(e.KeyChar) = Char.ToLower("M"c) Then
                cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                e.Handled = True
                Exit Sub
            End If

            If DetailView1.Pages.Item(0).IsCurrent AndAlso cmdNeuAuswerten.Enabled AndAlso DetailView1.SelectedItem IsNot txtBemerkungStandpunkt AndAlso Not DetailView1.SelectedItem Is txtBeobachter AndAlso Char.ToLower(e.KeyChar) = Char.ToLower("B"c) Then
                cmdNeuAuswerten_Clicked(cmdNeuAuswerten, New Renvaren.Controls.DetailView.ItemEventArgs)
                e.Handled = True
                Exit Sub
            End If

            ' Plus and minus step the point number; minus passes True as the second argument to
            ' Funktionen.PNR_Inkrement.
            If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
                If DetailView1.SelectedItem Is txtPNR_N Then
                    Try
                        'Punktnummer erhöhen oder vermindern.

                        If _Position_aktuell = 0 Then
                            ' At _Position_aktuell 0 the step starts from 0; otherwise it starts
                            ' from the previous point. For example, _Position_aktuell = 3 reads
                            ' _Polarpunkte.Item(2).PNR.
                            txtPNR_N.Text = Funktionen.PNR_Inkrement(0, e.KeyChar = "-", 0D)
                        Else
                            txtPNR_N.Text = Funktionen.PNR_Inkrement(_Polarpunkte.Item(_Position_aktuell - 1).PNR, e.KeyChar = "-", 0D)
                        End If

                        ' The new number is selected from the start so the next keystroke can
                        ' overwrite it.
                        txtPNR_N.SelectionStart = 0
                        txtPNR_N.SelectionLength = 255

                    Catch ex As Exception

                    End Try
                    ' The empty Catch means a failed step leaves the text unchanged, yet the key
                    ' is still marked handled, so no sign is typed into the field.
                    e.Handled = True
                ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
                    Try
                        'Punktnummer erhöhen oder vermindern.


                        txtPNR_Absteckung.Text = Funktionen.PNR_Inkrement(txtPNR_Absteckung.Text, e.KeyChar = "-", 0D)

                        txtPNR_Absteckung.SelectionStart = 0
                        txtPNR_Absteckung.SelectionLength = 255

                    Catch ex As Exception

                    End Try
                    e.Handled = True
                End If
                ' Plus and minus always end here, even when no point number field is selected, so
                ' they never reach the point number filter below.
                Exit Sub
            End If

            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse _
                    DetailView1.SelectedItem Is txtSG_Punkt_E OrElse DetailView1.SelectedItem Is txtPNR_N OrElse _
                DetailView1.SelectedItem Is txtPNR_Absteckung Then
                ' Remaining keys on any point number field go through the shared filter with the
                ' same trailing arguments as the txtPNR_N call above.
                Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)

            ElseIf e.KeyChar = "." Then
                ' Elsewhere a period becomes a comma under a comma decimal separator, as in the
                ' two panels.
                If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                    e.Handled = True
                    Funktionen.SendKeys(",")
                End If
            End If

        Catch ex As Exception
            ' The message includes the key character so the failing shortcut can be identified.
            Funktionen.Fehlerdialog(ex, "Fehler bei der Verarbeitung des Tastendrucks! (KeyChar: " & e.KeyChar.ToString() & ")")
        End Try

    End Sub

#End Region

End Class
