' Handles keystrokes for the whole form, which holds a control-point grid (Grid_Paßpunkte), a
' paged DetailView with point-number and new-point fields, and a results grid. A single KeyPress
' handler runs a fixed chain of checks from top to bottom. Some checks end with Exit Sub, while
' others only set e.Handled and let the key fall through, so one key can be acted on by several
' blocks. The handler reads state shared with the rest of the class: the two display flags, the
' DetailView's Key_handled flag, the _Punkte_Ursprung and _Punkte_Ziel arrays indexed by grid row,
' and _Position_aktuell with _Neupunkte.
Imports MideVo_Controls

Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form

#Region " Tastatureingabe "

    Private Sub frmMivimextion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Keys are ignored entirely while either display flag is set, and e.Handled stays
        ' untouched.
        If _ctrlStrecken_angezeigt OrElse _Auswahlhilfe_angezeigt Then Exit Sub

        ' Key_handled works as a one-shot flag: a key already processed by the DetailView is
        ' skipped once, and the flag is reset so the next key is processed normally.
        If DetailView1.Key_handled = True Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' This block applies while the grid or its cell editor has focus. The character filter
        ' runs only inside the editor, but the Space and Enter handling runs for both.
        If Grid_Paßpunkte.Focused OrElse Grid_Paßpunkte.EditingTextBox.Focused Then
            If Grid_Paßpunkte.EditingTextBox.Focused Then
                Select Case e.KeyChar
                    ' A decimal point is accepted only when the editor already holds text and
                    ' contains no point yet. For example, "12" accepts it, while "" or "12.5"
                    ' suppresses it.
                    Case "."c
                        If Grid_Paßpunkte.EditingTextBox.Text Is Nothing Then
                            e.Handled = True
                            Exit Sub
                        End If

                        If Grid_Paßpunkte.EditingTextBox.Text.Length <= 0 Then
                            e.Handled = True
                            Exit Sub
                        End If

                        If Grid_Paßpunkte.EditingTextBox.Text.IndexOf(".") >= 0 Then
                            e.Handled = True
                        End If
                        ' Exit Sub keeps a point from reaching the culture-based conversion to a
                        ' comma further down.
                        Exit Sub

                    Case ","c
                        e.Handled = True
                        ' A comma is suppressed and a point is sent in its place, so grid values
                        ' always use a point as the separator.
                        Funktionen.SendKeys(".")
                        Exit Sub

                    Case "-"c, "/"c
                        ' Unlike "." and ",", this case does not exit, so the key still passes the
                        ' checks below.
                        e.Handled = True

                    Case "0"c To "9"c, ChrW(Keys.Back)
                        'im EditingTextBox -> vor dem kleiner/gleich '9' kann kein break stehen, sonst kommen wieder die Zahlen im Grid nicht!!!

                    Case Else
                        ' Other characters, Space and Enter included, are kept out of the editor
                        ' text, but processing continues so the Space and Enter branches below
                        ' still act on them.
                        e.Handled = True

                End Select
            End If

            If e.KeyChar = " " Then
                e.Handled = True
                ' Without an active row (index -1), Space does nothing more.
                If Grid_Paßpunkte.ActiveRowIndex < 0 Then Exit Sub
                ' Column 3 holds "True" or "False" as text. Any value other than "True" counts as
                ' false, so it toggles to "True".
                Dim altWert As Boolean = (Grid_Paßpunkte.Rows(Grid_Paßpunkte.ActiveRowIndex)(3) = "True")
                Grid_Paßpunkte.Rows(Grid_Paßpunkte.ActiveRowIndex)(3) = If(altWert = True, "False", "True")
                Grid_Paßpunkte.Refresh()
                Exit Sub
            End If

            ' Enter first ends a pending edit and completes the point numbers. It then calls the
            ' selection-changing handler directly, so the row is evaluated as if the selection had
            ' moved, before the cursor is repositioned.
            If e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = True
                Grid_Paßpunkte.Refresh()
                If Grid_Paßpunkte.SelectedCell.IsInEditMode = True Then SmartGrid_EndEdit(Grid_Paßpunkte)
                PNR_Vervollständigen(False, False, True, False)
                Grid_Paßpunkte_SelectionChanging(Grid_Paßpunkte, New EventArgs())
                ' From column 2 onward, Enter moves to column 1 of the next row. On the last row
                ' (index = Rows.Count - 1), a new row is appended only when both the origin and
                ' the target point for that row are set. Otherwise it beeps and jumps to column 1
                ' if the origin is missing, else to column 2. In columns 0 and 1, Enter moves one
                ' column to the right.
                If Grid_Paßpunkte.ActiveColumnIndex >= 2 Then
                    'letzte Zeile: bei gefüllten Punkten neue Zeile anhängen, sonst Bep und Cursor positionieren 
                    If Grid_Paßpunkte.ActiveRowIndex = Grid_Paßpunkte.Rows.Count - 1 Then
                        If _Punkte_Ursprung(Grid_Paßpunkte.ActiveRowIndex) IsNot Nothing AndAlso _Punkte_Ziel(Grid_Paßpunkte.ActiveRowIndex) IsNot Nothing Then
                            Neue_Paßpunkteingabe_hinzufügen()
                        Else
                            Beep()
                            If _Punkte_Ursprung(Grid_Paßpunkte.ActiveRowIndex) Is Nothing Then
                                Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, 1)
                            Else
                                Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, 2)
                            End If
                        End If
                    Else
                        Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex + 1, 1)
                    End If
                ElseIf Grid_Paßpunkte.ActiveRowIndex >= 0 Then
                    Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, Grid_Paßpunkte.ActiveColumnIndex + 1)
                End If
                Exit Sub
            End If
            ' "n" in the grid ends the edit and completes point numbers with the second flag set.
            ' It has no Exit Sub, so the key continues to the checks below.
            Select Case Char.ToLower(e.KeyChar)
                Case "n"
                    e.Handled = True
                    SmartGrid_EndEdit(Grid_Paßpunkte)
                    PNR_Vervollständigen(False, True, True, False)
                    DetailView1.SelectedItem = Nothing
            End Select
        End If

        Select Case Char.ToLower(e.KeyChar)
            Case "n"
                ' The same "n" completion applies when either point-number field is selected in
                ' the DetailView.
                If DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
                    e.Handled = True
                    PNR_Vervollständigen(False, True, True, False)
                End If
        End Select

        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Enter on one of these focused buttons is left to the button itself.
            If cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdHinzu.Focused OrElse cmdLöschen.Focused Then Exit Sub
            ' In the results grid, Enter triggers the same action as the cmdMivimextion button,
            ' but only while that button is enabled.
            If Grid_Ergebnisse.Focused AndAlso cmdMivimextion.Enabled Then
                e.Handled = True
                cmdMivimextion_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                Exit Sub
            End If

            ' For these command items, and for a selected combobox whose list is closed, Enter
            ' stays unhandled and is passed on to the DetailView.
            If DetailView1.Focused AndAlso
                    (DetailView1.SelectedItem Is cmdTrafoSpeichern OrElse
                     DetailView1.SelectedItem Is cmdSeiteWechseln OrElse
                     DetailView1.SelectedItem Is cmdStreckendifferenz OrElse
                     DetailView1.SelectedItem Is cmdMivimextion OrElse
                     Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso Not DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown) Then
                Exit Sub
            End If

            e.Handled = True
            ' AndAlso binds tighter than OrElse, so the point-number check applies only to
            ' cmbNeupunkt_Art. The ABM, DES, GST, KST, SY and OA fields always jump to cmdHinzu.
            ' With cmbNeupunkt_Art selected and txtPNR_alt = "0", the condition fails and the code
            ' falls through to Nächstes_Control.
            If DetailView1.SelectedItem Is cmbNeupunkt_Art AndAlso (txtPNR_alt.Text <> "0" AndAlso txtPNR_alt.Text <> "" AndAlso txtPNR_neu.Text <> "0" AndAlso txtPNR_neu.Text <> "") OrElse
                    DetailView1.SelectedItem Is txtNeupunkt_ABM OrElse DetailView1.SelectedItem Is txtNeupunkt_DES OrElse DetailView1.SelectedItem Is txtNeupunkt_GST OrElse DetailView1.SelectedItem Is txtNeupunkt_KST OrElse DetailView1.SelectedItem Is txtNeupunkt_SY OrElse DetailView1.SelectedItem Is cmbNeupunkt_OA Then
                DetailView1.SelectedItem = Nothing
                cmdHinzu.Focus()
            ElseIf DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
                PNR_Vervollständigen(False, False, True, False)
            Else
                Nächstes_Control()
            End If
        End If

        ' On page index 1, letters act as shortcuts, and each one exits after it runs. Except for
        ' K, a shortcut acts only when its target control is enabled, and otherwise the letter
        ' falls through.
        If DetailView1.Pages(1).IsCurrent Then 'Berechnungsseite
            If Char.ToLower(e.KeyChar) = Char.ToLower("M"c) AndAlso cmbMaßstab.Enabled Then
                ' The toggle assumes two entries: index 0 becomes 1, and any other index becomes
                ' 0.
                cmbMaßstab.SelectedIndex = If(cmbMaßstab.SelectedIndex = 0, 1, 0)
                DetailView1.Refresh()
                e.Handled = True
                Exit Sub
            End If
            If Char.ToLower(e.KeyChar) = Char.ToLower("R"c) AndAlso cmbRestklaffenVerteilen.Enabled Then
                cmbRestklaffenVerteilen.SelectedIndex = If(cmbRestklaffenVerteilen.SelectedIndex = 0, 1, 0)
                DetailView1.Refresh()
                e.Handled = True
                Exit Sub
            End If
            If Char.ToLower(e.KeyChar) = Char.ToLower("K"c) Then
                Paßpunkte_korrigieren()
                e.Handled = True
                Exit Sub
            End If
            If Char.ToLower(e.KeyChar) = Char.ToLower("S"c) AndAlso cmdTrafoSpeichern.Enabled Then
                cmdTrafoSpeichern_Clicked(cmdTrafoSpeichern, New Renvaren.Controls.DetailView.ItemEventArgs())
                e.Handled = True
                Exit Sub
            End If
            If Char.ToLower(e.KeyChar) = Char.ToLower("D"c) AndAlso cmdStreckendifferenz.Enabled Then
                cmdStreckendifferenz_Clicked(cmdStreckendifferenz, New Renvaren.Controls.DetailView.ItemEventArgs())
                e.Handled = True
                Exit Sub
            End If
            If Char.ToLower(e.KeyChar) = Char.ToLower("G"c) AndAlso cmdGrafik.Enabled Then
                cmdGrafik_Clicked(cmdGrafik, New Renvaren.Controls.DetailView.ItemEventArgs())
                e.Handled = True
                Exit Sub
            End If
            If Char.ToLower(e.KeyChar) = Char.ToLower("T"c) AndAlso cmdMivimextion.Enabled Then
                cmdMivimextion_Clicked(cmdMivimextion, New Renvaren.Controls.DetailView.ItemEventArgs())
                e.Handled = True
                Exit Sub
            End If
        ElseIf DetailView1.Pages(0).IsCurrent AndAlso Char.ToLower(e.KeyChar) = Char.ToLower("Z"c) Then 'Ziel-/Ursprungskoordinaten
            cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs())
            e.Handled = True
            Exit Sub
        End If

        If DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
            ' Every key still unhandled at this point goes to the shared point-number key routine
            ' while a point-number field is selected, and nothing below runs for that key.
            Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
            Exit Sub
        End If

        ' A typed point becomes a comma when the current culture uses a comma as the decimal
        ' separator. Grid editor points never get here because they exit earlier.
        If e.KeyChar = "." AndAlso Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then 'Numeric value
            e.Handled = True
            Funktionen.SendKeys(",")
        End If

        If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
            If DetailView1.SelectedItem Is txtPNR_neu Then
                Try
                    If _Position_aktuell = 0 Then
                        txtPNR_neu.Text = Funktionen.PNR_Inkrement(0, e.KeyChar = "-", 0D)
                    Else
                        txtPNR_neu.Text = Funktionen.PNR_Inkrement(_Neupunkte(_Position_aktuell - 1).PNR_neu, e.KeyChar = "-", 0D)
                    End If
                    txtPNR_neu.SelectionStart = 0
                    txtPNR_neu.SelectionLength = 255
                Catch ex As Exception
                End Try
                e.Handled = True
            End If
        End If

        ' With focus on one of the four buttons, letters jump to a new-point field and preselect
        ' its existing text, so typing replaces it. On page index 1, K never gets here, and M, T
        ' and D get here only when their page shortcut target is disabled.
        If Not DetailView1.Focused Then
            If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                Select Case Char.ToLower(e.KeyChar)
                    Case Char.ToLower("C"c)
                        ' C selects the point-type combobox, which has no text to preselect.
                        DetailView1.SelectedItem = cmbNeupunkt_Art
                    Case Char.ToLower("Y"c)
                        DetailView1.SelectedItem = txtNeupunkt_SY
                        If Not txtNeupunkt_SY.Text Is Nothing AndAlso txtNeupunkt_SY.Text.Length > 0 Then
                            txtNeupunkt_SY.SelectionStart = 0
                            txtNeupunkt_SY.SelectionLength = txtNeupunkt_SY.Text.Length
                        End If
                    Case Char.ToLower("M"c)
                        DetailView1.SelectedItem = txtNeupunkt_ABM
                        If Not txtNeupunkt_ABM.Text Is Nothing AndAlso txtNeupunkt_ABM.Text.Length > 0 Then
                            txtNeupunkt_ABM.SelectionStart = 0
                            txtNeupunkt_ABM.SelectionLength = txtNeupunkt_ABM.Text.Length
                        End If
                    Case Char.ToLower("T"c)
                        DetailView1.SelectedItem = txtNeupunkt_GST
                        If Not txtNeupunkt_GST.Text Is Nothing AndAlso txtNeupunkt_GST.Text.Length > 0 Then
                            txtNeupunkt_GST.SelectionStart = 0
                            txtNeupunkt_GST.SelectionLength = txtNeupunkt_GST.Text.Length
                        End If
                    Case Char.ToLower("K"c)
                        DetailView1.SelectedItem = txtNeupunkt_KST
                        If Not txtNeupunkt_KST.Text Is Nothing AndAlso txtNeupunkt_KST.Text.Length > 0 Then
                            txtNeupunkt_KST.SelectionStart = 0
                            txtNeupunkt_KST.SelectionLength = txtNeupunkt_KST.Text.Length
                        End If
                    Case Char.ToLower("D"c)
                        DetailView1.SelectedItem = txtNeupunkt_DES
                        If Not txtNeupunkt_DES.Text Is Nothing AndAlso txtNeupunkt_DES.Text.Length > 0 Then
                            txtNeupunkt_DES.SelectionStart = 0
                            txtNeupunkt_DES.SelectionLength = txtNeupunkt_DES.Text.Length
                        End If
                    Case Char.ToLower("A"c)
                        ' A selects the OA combobox, again without any text selection.
                        DetailView1.SelectedItem = cmbNeupunkt_OA
                End Select
            End If
        End If
    End Sub

#End Region

End Class
