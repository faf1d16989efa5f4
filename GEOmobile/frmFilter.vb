' Builds a point filter from the dialog fields and runs it, so the caller gets the matching points
' in Filter_Punkte. On load, the fields are cleared and then refilled from
' Letzter_Ausgeführter_Filter. OK turns the fields into a Punktfilter, queries the database (or
' takes every loaded point if the filter is empty), and stores the filter as the last executed one
' only when at least one point matched. The key handlers route arrows, Tab, Enter and the
' configured function keys through the DetailView items and the three buttons. A selection helper
' popup and two point-number search buttons write values back into the fields.
Imports System.Globalization

Public Class frmFilter

    Private Sub frmFilter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form's KeyDown/KeyPress handlers see keys before the focused
        ' control, which the navigation logic below depends on.
        KeyPreview = True

        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Reset runs before the comboboxes are filled, and Fülle_Comboboxen sets index 0 again
        ' afterwards, so the saved filter is applied on top of a cleared form.
        Reset()

        Fülle_Comboboxen()
        If Not Letzter_Ausgeführter_Filter Is Nothing Then
            txtPNR.Text = Letzter_Ausgeführter_Filter.PNR_von
            txtPNR_bis.Text = Letzter_Ausgeführter_Filter.PNR_bis
            txtSY.Text = Letzter_Ausgeführter_Filter.SY
            txtOA.Text = Letzter_Ausgeführter_Filter.OA
            txtABM.Text = Letzter_Ausgeführter_Filter.ABM
            txtGST.Text = Letzter_Ausgeführter_Filter.GST
            txtKST.Text = Letzter_Ausgeführter_Filter.KST
            txtDES.Text = Letzter_Ausgeführter_Filter.DES
            ' List and height status are restored by matching the stored text, while cmbAltNeu is
            ' restored by index because cmdOK_Click stores PunktArt as SelectedIndex.
            Combobox_FindeWert(cmbLST, Letzter_Ausgeführter_Filter.LST)
            Combobox_FindeWert(cmbHST, Letzter_Ausgeführter_Filter.HST)
            cmbAltNeu.SelectedIndex = Letzter_Ausgeführter_Filter.PunktArt
            chkLST_nur_aktuelle.Checked = Letzter_Ausgeführter_Filter.nur_aktuelle_LSTs
            chkGenau.Checked = Letzter_Ausgeführter_Filter.genaue_Entsprechung
        End If

        txtPNR.SetFocus()
    End Sub


    ''' <summary>
    ''' Index 0 of each combobox is an empty entry meaning "no restriction"; the parameter values
    ''' follow it, so with three Lagestati cmbLST holds four entries and the first status sits at
    ''' index 1.
    ''' </summary>
    Private Sub Fülle_Comboboxen()
        cmbLST.Clear()
        cmbLST.Add(String.Empty)
        For i = 0 To Parameter.Lagestati.Count - 1
            cmbLST.Add(Parameter.Lagestati(i).LST)
        Next
        cmbLST.SelectedIndex = 0

        cmbHST.Clear()
        cmbHST.Add(String.Empty)
        For i = 0 To Parameter.Höhenstati.Count - 1
            cmbHST.Add(Parameter.Höhenstati(i).HST)
        Next
        cmbHST.SelectedIndex = 0
    End Sub


    Private Sub frmFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While the selection helper is open, the form ignores keys so they reach the popup
        ' instead.
        If _Auswahlhilfe_angezeigt Then
            Exit Sub
        End If

        ' When the DetailView has already processed the key it raises Key_handled; the form clears
        ' the flag and skips this key so the key isn't acted on twice.
        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' A device key that the keyboard mapping treats as TAB, but isn't the real Tab key, is
        ' swallowed and re-sent as Tab, with '+' carrying Shift, so it takes the normal Tab path
        ' below.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
            Exit Sub
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            ' OK/Speichern
            e.Handled = True
            If cmdOK.Visible AndAlso cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New EventArgs)
            End If
            Exit Sub
        End If

        ' AndAlso binds tighter than OrElse, so this means Down, or Tab without Shift. Focus
        ' cycles forward: DetailView items, then chkGenau, cmdReset, cmdOK, cmdAbbrechen and back
        ' to txtPNR.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Tab AndAlso Not e.Shift Then
            If DetailView1.Focused Then
                ' An open dropdown keeps Down for moving through its own list.
                If e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    Exit Sub
                Else
                    e.Handled = True
                    If DetailView1.SelectedItem Is chkGenau Then
                        cmdReset.Focus()
                        Exit Sub
                    ElseIf DetailView1.SelectedItem Is txtPNR AndAlso e.KeyCode = Keys.Tab AndAlso Not e.Shift Then
                        cmdPNR_von_Vervollständigen.SetFocus()
                        Exit Sub
                    ElseIf DetailView1.SelectedItem Is txtPNR_bis AndAlso e.KeyCode = Keys.Tab AndAlso Not e.Shift Then
                        cmdPNR_bis_Vervollständigen.SetFocus()
                        Exit Sub
                    Else
                        Detailview_Focus_NächstesControl(DetailView1, False, True, False)
                        Exit Sub
                    End If
                End If
            ElseIf cmdReset.Focused Then
                cmdOK.Focus()
                e.Handled = True
            ElseIf cmdOK.Focused Then
                cmdAbbrechen.Focus()
                e.Handled = True
            ElseIf cmdAbbrechen.Focused Then
                txtPNR.SetFocus()
                e.Handled = True
            End If
            If e.Handled Then
                Exit Sub
            End If
        End If

        ' The backward cycle mirrors the forward one: Up or Shift+Tab from txtPNR wraps to
        ' cmdAbbrechen, and from cmdReset goes back to chkGenau.
        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Tab AndAlso e.Shift Then
            If DetailView1.Focused Then
                If e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    Exit Sub
                Else
                    e.Handled = True
                    If DetailView1.SelectedItem Is txtPNR Then
                        cmdAbbrechen.Focus()
                        Exit Sub
                    Else
                        Detailview_Focus_NächstesControl(DetailView1, True, True, False)
                        Exit Sub
                    End If
                End If
            ElseIf cmdReset.Focused Then
                chkGenau.SetFocus()
                e.Handled = True
            ElseIf cmdOK.Focused Then
                cmdReset.Focus()
                e.Handled = True
            ElseIf cmdAbbrechen.Focused Then
                cmdOK.Focus()
                e.Handled = True
            End If
            If e.Handled Then
                Exit Sub
            End If
        End If

        ' End is left to an input field so it can move the caret; otherwise, on the first page, it
        ' jumps to OK.
        If e.KeyCode = Keys.End Then
            If DetailView_Eingabefeld_selektiert(DetailView1) Then
                Exit Sub
            Else
                Select Case DetailView1.CurrentPageIndex
                    Case 0
                        cmdOK.Focus()
                End Select
            End If

            e.Handled = True
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            ' Hilfedatei anzeigen
            e.Handled = True
            RTF_anzeigen("Filter.rtf", Me, Nothing)
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 Then
            ' Sonderzeichen / Auswahlhilfen anzeigen
            e.Handled = True
            ' The helper is opened only when the DetailView has focus, because it binds to the
            ' DetailView's selected item.
            If DetailView1.Focused Then
                Auswahlhilfe_anzeigen()
            End If
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            ' Telemetrie/Tachymeter-Menü anzeigen
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        End If
    End Sub


    Private Sub frmFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If _Auswahlhilfe_angezeigt Then
            Exit Sub
        End If

        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Character 27 is Escape, which closes the dialog without setting a result.
        If e.KeyChar = ChrW(27) Then
            ' Abbrechen
            e.Handled = True
            Me.Close()
        End If

        ' Enter on a closed combobox is left to the combobox. On the search buttons it is left
        ' alone so the button can act. Anywhere else it moves to the next control, or to OK when
        ' there is no next control.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If DetailView1.Focused Then
                If Detailview_Combobox_selektiert(DetailView1) AndAlso Not CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    Exit Sub
                ElseIf DetailView1.SelectedItem Is cmdPNR_von_Vervollständigen OrElse DetailView1.SelectedItem Is cmdPNR_bis_Vervollständigen Then
                Else
                    If Not Detailview_Focus_NächstesControl(DetailView1, False, False, False) Then
                        cmdOK.Focus()
                    End If
                    e.Handled = True
                End If
            End If
        End If

        ' Keys typed into a point-number field go through the shared point-number input handler,
        ' except '%', which falls through and is typed as is.
        If DetailView1.SelectedItem Is txtPNR OrElse DetailView1.SelectedItem Is txtPNR_bis Then
            If Not CStr(Char.ToLower(e.KeyChar)) = "%" Then
                PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
                Exit Sub
            End If
        End If

        ' On locales whose decimal separator is a comma, a typed '.' is swallowed and a ',' is
        ' sent in its place, so decimal input always uses the valid separator.
        If e.KeyChar = "." AndAlso NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            e.Handled = True
            Funktionen.SendKeys(",")
        End If
    End Sub


#Region "Auswahlhilfe"
    ''' <summary>
    ''' The popup instance is replaced after every close; because the field is WithEvents, assigning
    ''' the new instance moves the Fenster_geschlossen handler to it.
    ''' </summary>
    Private WithEvents Auswahlhilfe As New ctrlAuswahlhilfe
    Private _Auswahlhilfe_angezeigt As Boolean = False
    ''' <summary>
    ''' Remembers which field the popup was opened for, so the close handler knows where to write
    ''' the choice and where to return focus.
    ''' </summary>
    Private _Auswahlhilfe_Item As Object = Nothing


    ''' <summary>
    ''' Only the six code fields below have a helper; for any other selected item the flag is reset
    ''' and nothing is shown.
    ''' </summary>
    Private Sub Auswahlhilfe_anzeigen()
        _Auswahlhilfe_Item = DetailView1.SelectedItem

        _Auswahlhilfe_angezeigt = True

        If _Auswahlhilfe_Item Is txtABM Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, txtABM.Value, "Abmarkungsart")

        ElseIf _Auswahlhilfe_Item Is txtOA Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, txtOA, Me, -1, txtOA.Value, "Objektart")

        ElseIf _Auswahlhilfe_Item Is txtGST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, txtGST.Value, "Genauigkeitsstufe")

        ElseIf _Auswahlhilfe_Item Is txtKST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, txtKST.Value, "Koordinatenstatus")

        ElseIf _Auswahlhilfe_Item Is txtDES Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, txtDES.Value, "Herkunft")

        ElseIf _Auswahlhilfe_Item Is txtSY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, -1, txtSY.Value, "Symbolcode")
        Else
            _Auswahlhilfe_angezeigt = False
            Exit Sub
        End If

        Auswahlhilfe.Show()
        Auswahlhilfe.BringToFront()
    End Sub

    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        If Auswahlhilfe.DialogResult = DialogResult.OK Then
            If _Auswahlhilfe_Item Is txtABM Then
                txtABM.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtOA Then
                ' The chosen object-type name is turned into a list index. An index above 0 takes
                ' the entry from the object-type list; if that lookup throws, the index-to-code
                ' conversion is used instead. An index of 0 or less clears the field.
                Dim ComboboxIndex As Integer = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)
                If ComboboxIndex > 0 Then
                    Try
                        txtOA.Value = NorbeTia.Basis.Funktionen.Combobox_Liste_OA_Objektarten()(ComboboxIndex)
                    Catch ex As Exception
                        txtOA.Value = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(ComboboxIndex)
                    End Try
                Else
                    txtOA.Value = String.Empty
                End If
            ElseIf _Auswahlhilfe_Item Is txtGST Then
                txtGST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtKST Then
                txtKST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtDES Then
                txtDES.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtSY Then
                txtSY.Value = Auswahlhilfe.Gewählte_Kennung
            End If
        End If

        ' Selection and focus go back to the field the popup was opened from, before the flag is
        ' cleared and key handling resumes.
        DetailView1.SelectedItem = _Auswahlhilfe_Item
        If Not DetailView1.SelectedItem Is Nothing Then
            DetailView1.SelectedItem.SetFocus()
        End If
        DetailView1.Focus()

        _Auswahlhilfe_angezeigt = False
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub
#End Region


#Region "Commands"
    ''' <summary>
    ''' Also called from F10 and from Reset, so it must leave the dialog open (no DialogResult)
    ''' whenever no points match.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim NeuerFilter As New Punktfilter

            NeuerFilter.PNR_von = txtPNR.Text
            NeuerFilter.PNR_bis = txtPNR_bis.Text
            NeuerFilter.LST = cmbLST.SelectedItem
            NeuerFilter.HST = cmbHST.SelectedItem
            NeuerFilter.SY = txtSY.Text
            NeuerFilter.OA = txtOA.Text
            NeuerFilter.ABM = txtABM.Text
            NeuerFilter.GST = txtGST.Text
            NeuerFilter.KST = txtKST.Text
            NeuerFilter.DES = txtDES.Text
            NeuerFilter.PunktArt = cmbAltNeu.SelectedIndex
            NeuerFilter.nur_aktuelle_LSTs = chkLST_nur_aktuelle.Checked
            NeuerFilter.genaue_Entsprechung = chkGenau.Checked

            ' Object-type text that isn't numeric is treated as a name and converted through its
            ' list index into the stored code; unknown names (index 0 or below) are kept as typed.
            If Not NeuerFilter.OA Is Nothing AndAlso NeuerFilter.OA <> String.Empty AndAlso Not IsNumeric(NeuerFilter.OA) Then
                Dim ComboboxIndexOA As Integer = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(NeuerFilter.OA)
                If ComboboxIndexOA > 0 Then
                    NeuerFilter.OA = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(ComboboxIndexOA)
                End If
            End If

            If Not NeuerFilter.istFilterLeer Then
                ' This compares object references, not field values.
                If Not NeuerFilter Is Letzter_Ausgeführter_Filter Then
                    ' Neuen Filter ausführen
                    Cursor_Waitcursor()
                    Filter_Punkte = New List(Of Punkt)
                    ' The database query returns the matching points for the new filter; the wait
                    ' cursor covers the query.
                    Filter_Punkte = Globale_Objekte.SQL_Datenbankzugriff.getPunkte(NeuerFilter, Nothing)
                    Cursor_Default()
                End If
            Else
                ' An empty filter means no restriction, so every loaded point is copied into a
                ' fresh list, which leaves Punkte itself untouched by later changes to
                ' Filter_Punkte.
                Filter_Punkte = New List(Of Punkt)
                Filter_Punkte.AddRange(Punkte)
            End If


            ' With no match, the dialog stays open and Letzter_Ausgeführter_Filter keeps its
            ' previous value.
            If Filter_Punkte.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine den Filterkriterien entsprechenden Punkte gefunden.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                cmdOK.Focus()
                Exit Sub
            End If

            ' The filter is saved only after a non-empty result, so the next load restores the
            ' last filter that actually returned points.
            Letzter_Ausgeführter_Filter = NeuerFilter

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Ausführen des Filters!")
        End Try
    End Sub


    Private Sub cmdAbbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Clears every field and runs the filter at once. If the cleared filter counts as empty, all
    ''' loaded points become the result and the dialog closes with OK.
    ''' </summary>
    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Reset()
        cmdOK_Click(cmdOK, New EventArgs)
    End Sub


    ''' <summary>
    ''' Restores the defaults: blank text fields, combobox index 0 (the blank entry or first type),
    ''' "current statuses only" checked and exact match unchecked.
    ''' </summary>
    Private Sub Reset()
        txtPNR.Text = ""
        txtPNR_bis.Text = ""
        cmbLST.SelectedIndex = 0
        cmbHST.SelectedIndex = 0
        txtSY.Text = ""
        txtOA.Text = ""
        txtABM.Text = ""
        txtGST.Text = ""
        txtKST.Text = ""
        txtDES.Text = ""
        cmbAltNeu.SelectedIndex = 0
        chkLST_nur_aktuelle.Checked = True
        chkGenau.Checked = False
        txtPNR.SetFocus()
    End Sub


    ''' <summary>
    ''' Shared by both search buttons; sender decides which point-number field is read and written.
    ''' TextboxLeer acts as a go-on flag: false stops the remaining steps and keeps focus on the
    ''' button, true moves focus to the next field.
    ''' </summary>
    Private Sub cmdPNR_Vervollständigen_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_von_Vervollständigen.Clicked, cmdPNR_bis_Vervollständigen.Clicked
        Dim TextboxLeer As Boolean = True

        Try
            Dim PNR As String
            If sender Is cmdPNR_von_Vervollständigen Then
                PNR = txtPNR.Text
            Else
                PNR = txtPNR_bis.Text
            End If

            ' Empty or blank input stops the search with a beep.
            If PNR Is Nothing OrElse PNR.Trim = "" Then
                TextboxLeer = False
                Beep()
            End If


            If TextboxLeer Then
                PNR = PNR.Trim
                ' '%' is removed before matching; the text must then be the ending of at least one
                ' loaded point number, for example "12" passes when point "1012" exists.
                PNR = PNR.Replace("%", "")

                TextboxLeer = False
                For i = 0 To Punkte.Count - 1
                    If Punkte(i).Punktnummer.EndsWith(PNR) Then
                        TextboxLeer = True
                        Exit For
                    End If
                Next

                If Not TextboxLeer Then
                    Messagebox_mit_Standardbuttons_anzeigen("Keine auf '" & PNR & "' endende Punktnummer vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
            End If


            If TextboxLeer Then
                ' The similar-number lookup returns "0" when nothing is chosen, which is treated
                ' like a failed search and leaves the field unchanged.
                Dim PNR_neu As String = Ermittle_Ähnliche_PNR(PNR, Nothing, True, False, True, "", False, False)
                If PNR_neu = "0" Then
                    TextboxLeer = False
                End If

                If TextboxLeer Then
                    If sender Is cmdPNR_von_Vervollständigen Then
                        txtPNR.Text = PNR_neu
                    Else
                        txtPNR_bis.Text = PNR_neu
                    End If
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der PNR-Suche!")
        End Try

        ' After a successful search, focus moves on: from the "from" button to txtPNR_bis, from
        ' the "to" button to cmbLST. After a failure, focus returns to the pressed button.
        DetailView1.SelectedItem = Nothing
        If sender Is cmdPNR_von_Vervollständigen Then
            If TextboxLeer Then
                DetailView1.SelectedItem = txtPNR_bis
                DetailView1.Focus()
                txtPNR_bis.SetFocus()
            Else
                DetailView1.SelectedItem = cmdPNR_von_Vervollständigen
                DetailView1.Focus()
                cmdPNR_von_Vervollständigen.SetFocus()
            End If
        Else
            If TextboxLeer Then
                DetailView1.SelectedItem = cmbLST
                DetailView1.Focus()
                cmbLST.SetFocus()
            Else
                DetailView1.SelectedItem = cmdPNR_bis_Vervollständigen
                DetailView1.Focus()
                cmdPNR_bis_Vervollständigen.SetFocus()
            End If
        End If
    End Sub

#End Region


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If ist_Hochformat_Bildschirm() Then
            txtPNR.LabelWidth = 60
            txtPNR.ItemWidth = 175
            cmdPNR_von_Vervollständigen.Text = "suchen"

            txtPNR_bis.LabelWidth = 60
            txtPNR_bis.ItemWidth = 175
            cmdPNR_bis_Vervollständigen.Text = "suchen"

            cmbLST.LabelWidth = 60
            cmbLST.ItemWidth = 120
            cmbHST.LabelWidth = 40
            cmbHST.ItemWidth -= 20

            ' The three buttons share one row at y 288: Reset spans x 2–72, OK 84–160 and
            ' Abbrechen 162–238, leaving small gaps between them.
            cmdReset.Size = New Size(70, 29)
            cmdReset.Location = New Point(2, 288)

            cmdOK.Size = New Size(76, 29)
            cmdOK.Location = New Point(84, 288)

            cmdAbbrechen.Size = New Size(76, 29)
            cmdAbbrechen.Location = New Point(162, 288)
            cmdAbbrechen.Text = " Abbr."
            cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft

            Item1.Height += 12
            Item2.Height += 12
            Item3.Height += 12
            Item6.Height += 4
            Item5.Height += 4

            txtSY.LabelWidth = 60
            txtSY.ItemWidth = 120
            txtOA.LabelWidth = 40
            txtOA.ItemWidth = 100

            txtABM.NewLine = True
            txtABM.LabelWidth = 60
            txtABM.ItemWidth = 120

            ' Item7 is hidden with zero width and no line break, so txtGST moves up beside txtABM.
            Item7.NewLine = False
            Item7.ItemWidth = 0
            Item7.Visible = False

            txtGST.NewLine = False
            txtGST.LabelWidth = 40
            txtGST.ItemWidth = 100

            ' txtKST starts a new row, pairing it with txtDES in the two-column layout.
            txtKST.NewLine = True
            txtKST.LabelWidth = 60
            txtKST.ItemWidth = 120
            txtDES.LabelWidth = 40
            txtDES.ItemWidth = 100

            cmbAltNeu.LabelWidth = 60
            chkGenau.LabelWidth = 60
            chkLST_nur_aktuelle.LabelWidth = 60
            chkLST_nur_aktuelle.Text = "nur akt. eingestellte LSTs"
        End If
    End Sub
End Class
