' Runs one project import or export, chosen from a type list that InitModus builds for the
' requested direction. InitModus sets the mode and restores the last settings from the registry.
' Load lists the COM ports and exchange files, and the type combobox's Changed handler shows only
' the items the chosen type needs. cmdOK_Click hands the selection to the matching routine of the
' Datenaustausch module and closes the form when that routine reports success. File and folder
' paths are kept in full in the Tag of their fields while the Text shows a shortened form, and
' Closing writes the settings back under keys split by import and export. KeyDown and KeyPress
' define a hardware-key focus order across the DetailView, the file grid, the radio buttons and
' the buttons.
Imports System.IO
Imports System.Xml
Imports GEO_mobile.Datenaustausch
Imports System.Globalization

''' <summary>
''' The mode set by InitModus decides the type list, the registry keys written on Closing and the
''' branch cmdOK_Click takes. Every registry read and write here uses the section "Datenaustausch".
''' </summary>
Public Class frmDatenaustausch


#Region "Variablendeklaration"

    Private _Exportmodus As Boolean = False 'Exportmodus (Import/Export)
    ''' <summary>
    ''' One progress control shared by cmdOK_Click and cmd_in_Datei_Click. Each of them starts it
    ''' with its own step count and stops it when it is done, and the routines they call receive it
    ''' to report their steps.
    ''' </summary>
    Private _ctrlProgress As New ctrlBitteWarten
    Private _Warteschleife_läuft As Boolean = False 'Kennung, ob eine Warteschleife läuft (Import/Export via Schnittstelle → Stopp, wenn nicht innerhalb definierter Zeit eine Antwort (z.B. vom Drucker) erfolgt

    ''' <summary>
    ''' Full paths of the files listed in GridDateien, kept in the same order as the grid rows. Both
    ''' are filled in the same loop and only together, so a grid row index can be used directly as
    ''' an index into this list when a file is imported.
    ''' </summary>
    Private _Import_Dateien As New List(Of String)
#End Region 'Variablendeklaration

#Region "Form_Ereignisse"

#Region "Form_Closing"
    ''' <summary>
    ''' Saves the dialog settings when the form closes, whether it closes after a successful
    ''' exchange or through Cancel. Type, file and folder go under keys suffixed "_Export" or
    ''' "_Import", so the two modes remember their own choices. COM, undulation and numbering
    ''' settings share one key for both modes.
    ''' </summary>
    Private Sub frmDatenaustausch_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Stores the raw SelectedIndex of the type list as shown, not the shifted index that
        ' cmdOK_Click computes. InitModus restores exactly this index into a list built the same
        ' way.
        RegWrite_MIDEVO("Datenaustausch", "Format_" & If(_Exportmodus, "Export", "Import"), cmbDatenaustauschTyp.SelectedIndex)
        ' The Tag holds the full path; the Text only holds the shortened display that
        ' txtAustauschdatei_Changed produces, so the Tag must be the value that gets saved.
        RegWrite_MIDEVO("Datenaustausch", "Datei_" & If(_Exportmodus, "Export", "Import"), txtAustauschdatei.Tag)
        RegWrite_MIDEVO("Datenaustausch", "Verzeichnis_" & If(_Exportmodus, "Export", "Import"), txtAustauschVerzeichnis.Tag)

        ' Port and baud are saved as their displayed text. COM_Ports_auflisten later matches them
        ' by exact string equality against the combobox items.
        RegWrite_MIDEVO("Datenaustausch", "COM_Port", cmbCOMPort.Text)
        RegWrite_MIDEVO("Datenaustausch", "COM_Baud", cmbCOMParameter.Text)

        RegWrite_MIDEVO("Datenaustausch", "Undulation_anbringen", chkUndulation_anbringen.Checked)
        RegWrite_MIDEVO("Datenaustausch", "PNR_nummerieren_ab", txtPNR_nummerieren_ab.Text)
        ' Only the settings visible in the current mode are written, so a later session of the
        ' other mode keeps what was saved for it before.
        If _Exportmodus Then
            ' Maps the checked radio button to "0" (points), "1" (measurements) or "2" (both). If
            ' none is checked, "0" stays. InitModus reads "0" and "1" back directly and treats any
            ' other value as "both".
            Dim Exportart As String = "0"
            If rbExport_Punkte.Checked Then
                Exportart = "0"
            ElseIf rbExport_Meßwerte.Checked Then
                Exportart = "1"
            ElseIf rbExport_Punkte_und_Meßwerte.Checked Then
                Exportart = "2"
            End If
            RegWrite_MIDEVO("Datenaustausch", "XML_Exportart", Exportart)
        Else
            ' The overwrite option is stored by its list position. cmdOK_Click maps positions 0, 1
            ' and 2 to the three Überschreibmodus_Typ values.
            RegWrite_MIDEVO("Datenaustausch", "Mittelung_Import", cmbMittelungsoption.SelectedIndex)
            RegWrite_MIDEVO("Datenaustausch", "Importdatei_löschen", chkDateiNachImportLöschen.Checked)
        End If
    End Sub
#End Region 'Form_Closing

#Region "Form_Load"
    ''' <summary>
    ''' Prepares the controls once the form loads. The file listing here reads the folder kept in
    ''' txtAustauschVerzeichnis.Tag and the mode, so it reflects the restored folder and direction
    ''' only if InitModus has run before the form is shown.
    ''' </summary>
    Private Sub frmDatenaustausch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the form's KeyPress and KeyDown handlers see keys before the focused child control
        ' does. The whole focus navigation below depends on this.
        Me.KeyPreview = True

        ' Scales the form layout and then wires the hardware keys and on-screen keyboard. Both
        ' helpers receive the form itself.
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Ports and files are listed here rather than in the constructor. The type Changed handler
        ' lists the files again whenever the GEO8 file import is chosen.
        COM_Ports_auflisten()
        vorhandene_ImEx_Dateien_auflisten()

        ' Clears the point-number range fields so that they start with no value. They are passed
        ' as Value to the CSV/JXL and DBX routines by cmdOK_Click.
        txtPNR_von.Value = Nothing
        txtPNR_bis.Value = Nothing

        ' The undulation option is usable if a license-free geoid database exists. Failing that,
        ' it depends on the Modul_Geoid license value being nonzero.
        If Geoid_Höhen_SQLite.Lizenzfreie_Datenbank_vorhanden() Then
            chkUndulation_anbringen.Enabled = True
        Else
            chkUndulation_anbringen.Enabled = CInt(Lizenz.Modul_Geoid) <> 0
        End If
        ' A disabled checkbox is also unchecked, so a stored "checked" setting cannot reach the
        ' exchange routines when the geoid correction is unavailable.
        If Not chkUndulation_anbringen.Enabled Then
            chkUndulation_anbringen.Checked = False
        End If

        ' Starts keyboard navigation on the type combobox inside the DetailView.
        DetailView1.Focus()
        DetailView1.SelectedItem = cmbDatenaustauschTyp
    End Sub
#End Region 'Form_Load

    ''' <summary>
    ''' Fills the port combobox from COM_Ports() and selects the saved port and baud rate, falling
    ''' back to the first entry of each list. The baud entries are not filled here; only the
    ''' selection is set.
    ''' </summary>
    Private Sub COM_Ports_auflisten()
        Dim ser_Inhalt() As String = COM_Ports()
        cmbCOMPort.Clear()
        ' COM_Ports() may return Nothing, and then the list simply stays empty.
        If ser_Inhalt IsNot Nothing Then
            For tmpCounter As Integer = 0 To ser_Inhalt.Length - 1
                cmbCOMPort.Add(ser_Inhalt(tmpCounter))
            Next
        End If
        ' Selection is only attempted when at least one port exists, since SelectedIndex 0 on an
        ' empty list has nothing to select. If the saved name, "COM1" by default, is not among the
        ' items, index 0 stays selected.
        If cmbCOMPort.Items.Length > 0 Then
            cmbCOMPort.SelectedIndex = 0
            'Hole letzte(n) verwendeten COM-Wert aus der Registry und stelle für diesen die ComboBox auf diesen COM-Port (falls vorhanden)
            Dim ser_COM As String = RegRead_MIDEVO("Datenaustausch", "COM_Port", "COM1")
            ' Matches by exact text, so a saved "COM3" selects the item "COM3" only if the list
            ' contains that exact string.
            For Port As Integer = 0 To cmbCOMPort.Items.Length - 1
                If cmbCOMPort.Items(Port) = ser_COM Then
                    cmbCOMPort.SelectedIndex = Port
                    Exit For
                End If
            Next
        End If

        ' Index 0 is the fallback baud entry. The saved text, "9600" by default, replaces it only
        ' on an exact match with one of the combobox items.
        cmbCOMParameter.SelectedIndex = 0
        'Hole letzte(n) verwendeten COM-Werte aus der Registry und stelle für diesen die ComboBox auf diesen Wert (falls vorhanden)
        Dim ser_Baudrate As String = RegRead_MIDEVO("Datenaustausch", "COM_Baud", "9600")
        For Parameter As Integer = 0 To cmbCOMParameter.Items.Length - 1
            If cmbCOMParameter.Items(Parameter) = ser_Baudrate Then
                cmbCOMParameter.SelectedIndex = Parameter
                Exit For
            End If
        Next
    End Sub

#Region "Form_KeyPress"

    ''' <summary>
    ''' Handles character keys: Esc cancels, Enter moves through the items, Space checks a focused
    ''' export radio button, and other keys go to the point-number input or get their decimal point
    ''' converted.
    ''' </summary>
    Private Sub frmDatenaustausch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' When the DetailView has already acted on this key, the flag is reset and the key is
        ' ignored here, so a single press is not handled twice.
        If Me.DetailView1.Key_handled Then
            Me.DetailView1.Key_handled = False
            Exit Sub
        End If

        'ShortCut Zurück
        If e.KeyChar = ChrW(27) Then
            e.Handled = True
            ' Routes Esc through the Cancel handler, so during a wait loop Esc only ends the loop
            ' and does not close the form. Processing goes on with the checks below.
            cmdAbbrechen_Click(cmdAbbrechen, New System.EventArgs)
        End If

        'find next Focusable Control
        If e.KeyChar = ChrW(13) Then
            ' Enter advances like Tab, except on the file-picker button and on a combobox whose
            ' list is closed; there the key is left to the item itself. On an open combobox list,
            ' Enter moves on to the next item.
            If Me.DetailView1.Focused Then
                If Me.DetailView1.SelectedItem IsNot Me.cmdAustauschdatei AndAlso
                   (Not Detailview_Combobox_selektiert(DetailView1) OrElse DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown) Then
                    ' When the DetailView has no further item, focus goes to the first of these
                    ' that is usable: file grid (visible with rows), delete checkbox, OK, then
                    ' Cancel.
                    If Not Detailview_Focus_NächstesControl(Me.DetailView1, False, False, False) Then
                        If Me.GridDateien.Visible AndAlso Me.GridDateien.Rows.Count > 0 Then
                            Me.GridDateien.Focus()
                        ElseIf Me.chkDateiNachImportLöschen.Visible Then
                            Me.chkDateiNachImportLöschen.Focus()
                        ElseIf Me.cmdOK.Enabled Then
                            Me.cmdOK.Focus()
                        ElseIf Me.cmdAbbrechen.Enabled Then
                            Me.cmdAbbrechen.Focus()
                        End If
                    End If
                Else
                    ' Returns before the decimal-point handling below, so Enter on the file button
                    ' or a closed combobox is not processed any further.
                    Exit Sub
                End If
            End If
        End If

        'checked chet setzen
        If e.KeyChar = " "c Then
            ' Space checks the focused export radio button. The CheckedChanged handlers then clear
            ' the other two buttons.
            If Me.rbExport_Meßwerte.Focused OrElse Me.rbExport_Punkte.Focused OrElse Me.rbExport_Punkte_und_Meßwerte.Focused Then
                ' Reads the active control as a TouchRadioButton. This is reached only when one of
                ' the three radio buttons has focus.
                Dim drb As Renvaren.Controls.CommonControls.TouchRadioButton = Funktionen.ActiveControl(Me)
                If Not drb.Checked Then drb.Checked = True
            End If
        End If

        ' The point-number range fields have their own key handling in
        ' PNR_Eingabefeld_verarbeite_Tastendruck, which receives the key, the item and e.Handled.
        If Me.DetailView1.SelectedItem Is txtPNR_von OrElse Me.DetailView1.SelectedItem Is txtPNR_bis Then
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, Me.DetailView1.SelectedItem, e.Handled, True, False, False, 1)
        Else
            ' With a comma as the culture's decimal separator, a typed "." is swallowed and ","
            ' sent instead; typing "1.5" in a German locale therefore produces "1,5".
            If e.KeyChar = "." AndAlso NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                e.Handled = True
                Funktionen.SendKeys(",")
            End If
        End If
    End Sub

#End Region 'Form_KeyPress


#Region "Form_KeyDown"
    ''' <summary>
    ''' Handles navigation and function keys. Down and Tab walk forward, Up and Shift+Tab walk
    ''' backward, Left and Right switch between the bottom buttons, and End, F1, F6 and F10 have
    ''' fixed actions.
    ''' </summary>
    Private Sub frmDatenaustausch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Me.DetailView1.Key_handled Then
            Me.DetailView1.Key_handled = False
            Exit Sub
        End If

        'wenn TAB gefunden und Scancode getauscht, TAB-Funktion simulieren
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True 'blockiere das spätere mögliche Bedienereignis mit dieser Taste
            ' A key remapped to act as TAB is turned into a real {TAB}. The "+" prefix carries
            ' Shift, so the remapped key still supports backward navigation.
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            Exit Sub
        End If

        ' Esc while a wait loop runs only clears the flag. The loop can end on that, and the form
        ' stays open.
        If e.KeyCode = Keys.Escape AndAlso Me._Warteschleife_läuft Then
            e.Handled = True
            Me._Warteschleife_läuft = False
        End If

        ' The key code is cleaned before it is compared with the configured F-keys, so remapped
        ' function keys behave like the real ones.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            Exit Sub
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 works like clicking OK, but only when OK is visible and enabled, so it cannot
            ' start an exchange while the form is disabled.
            If Me.cmdOK.Visible AndAlso Me.cmdOK.Enabled Then
                cmdOK_Click(Me.cmdOK, New System.EventArgs)
            End If
            Exit Sub
        End If

        '########################################################################################
        'Steuerung Focus und Selection innerhalb der Detailview und auf buttons
        'vorwärts
        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            ' Forward order: DetailView items, then file grid, delete checkbox, file-export
            ' button, first export radio button, OK, Cancel, and from there back into the
            ' DetailView.
            If DetailView1.Focused Then
                ' Down on a combobox with its list open is left unhandled, so the arrow moves
                ' within the list instead of leaving the item.
                If e.KeyCode = Keys.Down AndAlso
                    Detailview_Combobox_selektiert(Me.DetailView1) AndAlso
                    DirectCast(Me.DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                Else
                    e.Handled = True
                    ' A False result means the DetailView has no further item, and only then does
                    ' focus leave it for the first usable control in the order above.
                    If Not Detailview_Focus_NächstesControl(Me.DetailView1, False, True, False) Then
                        If Me.GridDateien.Visible AndAlso Me.GridDateien.Rows.Count > 0 Then
                            Me.GridDateien.Focus()
                        ElseIf Me.chkDateiNachImportLöschen.Visible Then
                            Me.chkDateiNachImportLöschen.Focus()
                        ElseIf Me.cmd_in_Datei.Visible Then
                            Me.cmd_in_Datei.Focus()
                        ElseIf Me.rbExport_Punkte.Visible Then
                            Me.rbExport_Punkte.Focus()
                        ElseIf Me.cmdOK.Enabled Then
                            Me.cmdOK.Focus()
                        ElseIf Me.cmdAbbrechen.Enabled Then
                            Me.cmdAbbrechen.Focus()
                        End If
                    End If
                End If
                Exit Sub
            ElseIf Me.cmd_in_Datei.Focused Then
                ' From the file-export button, Down goes to OK when it is enabled and to Cancel
                ' otherwise.
                If Me.cmdOK.Enabled Then
                    Me.cmdOK.Focus()
                Else
                    Me.cmdAbbrechen.Focus()
                End If
                e.Handled = True
            ElseIf Me.cmdOK.Focused Then
                'aktuell Seite wechseln
                If Me.cmdAbbrechen.Enabled Then
                    Me.cmdAbbrechen.Focus()
                Else
                    ' With Cancel unavailable, focus wraps from OK back into the DetailView on its
                    ' current page, so the key does not get stuck.
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, False, -1)
                End If
                e.Handled = True
            ElseIf Me.cmdAbbrechen.Focused Then
                Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, False, -1)
                e.Handled = True
            ElseIf Me.rbExport_Punkte.Focused Then
                Me.rbExport_Meßwerte.Focus()
                e.Handled = True
            ElseIf Me.rbExport_Meßwerte.Focused Then
                Me.rbExport_Punkte_und_Meßwerte.Focus()
                e.Handled = True
            ElseIf Me.rbExport_Punkte_und_Meßwerte.Focused Then
                If Me.cmdOK.Enabled Then
                    Me.cmdOK.Focus()
                Else
                    Me.cmdAbbrechen.Focus()
                End If
                e.Handled = True
            ElseIf Me.GridDateien.Focused Then
            End If
        End If

        'rückwärts
        If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            ' Backward order mirrors the forward one. From the first DetailView item, focus goes
            ' to Cancel, or to OK if Cancel is disabled.
            If DetailView1.Focused Then
                If e.KeyCode = Keys.Up AndAlso
                 Detailview_Combobox_selektiert(Me.DetailView1) AndAlso
                 DirectCast(Me.DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                Else
                    e.Handled = True
                    ' The True flag asks for the previous item; a False result means the top was
                    ' reached.
                    If Not Detailview_Focus_NächstesControl(Me.DetailView1, True, True, False) Then
                        If Me.cmdAbbrechen.Enabled Then
                            Me.cmdAbbrechen.Focus()
                        ElseIf Me.cmdOK.Enabled Then
                            Me.cmdOK.Focus()
                        End If
                    End If
                End If
                Exit Sub
            ElseIf Me.cmd_in_Datei.Focused Then
                If Me.chkDateiNachImportLöschen.Visible Then
                    Me.chkDateiNachImportLöschen.Focus()
                ElseIf Me.GridDateien.Visible AndAlso Me.GridDateien.Rows.Count > 0 Then
                    Me.GridDateien.Focus()
                Else
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, True, -1)
                End If
                e.Handled = True
            ElseIf Me.cmdOK.Focused Then
                ' From OK, back goes to the nearest visible control above it: file-export button,
                ' last radio button, delete checkbox, or the grid if it has rows.
                If Me.cmd_in_Datei.Visible Then
                    Me.cmd_in_Datei.Focus()
                ElseIf Me.rbExport_Punkte_und_Meßwerte.Visible Then
                    Me.rbExport_Punkte_und_Meßwerte.Focus()
                ElseIf Me.chkDateiNachImportLöschen.Visible Then
                    Me.chkDateiNachImportLöschen.Focus()
                ElseIf Me.GridDateien.Visible AndAlso Me.GridDateien.Rows.Count > 0 Then
                    Me.GridDateien.Focus()
                Else
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, True, -1)
                End If
                e.Handled = True
            ElseIf Me.cmdAbbrechen.Focused Then
                ' From Cancel, back goes to OK when enabled, otherwise to the file-export button
                ' or the last radio button if visible.
                If Me.cmdOK.Enabled Then
                    Me.cmdOK.Focus()
                ElseIf Me.cmd_in_Datei.Visible Then
                    Me.cmd_in_Datei.Focus()
                ElseIf Me.rbExport_Punkte_und_Meßwerte.Visible Then
                    Me.rbExport_Punkte_und_Meßwerte.Focus()
                End If
                e.Handled = True
            ElseIf Me.GridDateien.Focused Then
                'zum Activecell der einzelnen Werte (benötigt, um im Grid zur Anzeige des ersten Wertes rücksetzen zu können)
                If e.KeyCode <> Keys.Up Then
                    ' Only Shift+Tab leaves the grid for the DetailView. Up is left to the grid so
                    ' that it moves the row selection.
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, True, -1)
                End If
            ElseIf Me.chkDateiNachImportLöschen.Focused Then
                ' From the delete checkbox, back goes to the grid if visible, otherwise into the
                ' DetailView.
                If Me.GridDateien.Visible Then
                    Me.GridDateien.Focus()
                Else
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, True, -1)
                End If
            ElseIf Me.rbExport_Punkte_und_Meßwerte.Focused Then
                ' The radio buttons are walked bottom to top; from the first one, focus goes back
                ' into the DetailView.
                Me.rbExport_Meßwerte.Focus()
                e.Handled = True
            ElseIf Me.rbExport_Meßwerte.Focused Then
                Me.rbExport_Punkte.Focus()
                e.Handled = True
            ElseIf Me.rbExport_Punkte.Focused Then
                Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me.DetailView1, False, True, -1)
                e.Handled = True
            End If
        End If

        'seitliches wechseln der Focusable Controls (Buttons)
        If Me.cmdOK.Focused OrElse
           Me.cmdAbbrechen.Focused OrElse
           Me.cmd_in_Datei.Focused Then
            ' Left and Right only switch among the three bottom buttons and skip disabled OK or
            ' hidden file-export. For example, Right on the file-export button goes to OK when
            ' enabled, and otherwise to Cancel.
            If e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right Then
                If Me.cmd_in_Datei.Focused Then
                    If Me.cmdOK.Enabled Then
                        If e.KeyCode = Keys.Left Then
                            Me.cmdAbbrechen.Focus()
                        Else
                            Me.cmdOK.Focus()
                        End If
                    Else
                        Me.cmdAbbrechen.Focus()
                    End If
                ElseIf Me.cmdOK.Focused Then
                    ' When the file-export button is hidden, only OK and Cancel remain, so either
                    ' arrow goes to the other button.
                    If Me.cmd_in_Datei.Visible Then
                        If e.KeyCode = Keys.Left Then
                            Me.cmd_in_Datei.Focus()
                        Else
                            Me.cmdAbbrechen.Focus()
                        End If
                    ElseIf Me.cmdAbbrechen.Enabled Then
                        Me.cmdAbbrechen.Focus()
                    End If
                ElseIf Me.cmdAbbrechen.Focused Then
                    If Me.cmd_in_Datei.Visible Then
                        If e.KeyCode = Keys.Left Then
                            If Me.cmdOK.Enabled Then
                                Me.cmdOK.Focus()
                            Else
                                Me.cmd_in_Datei.Focus()
                            End If
                        Else
                            Me.cmd_in_Datei.Focus()
                        End If
                    ElseIf Me.cmdOK.Enabled Then
                        Me.cmdOK.Focus()
                    End If
                End If
                e.Handled = True
            End If
        End If
        '########################################################################################

        'Spezialtasten
        If e.KeyCode = Keys.End Then
            ' End inside an input field is left to the field, so it moves the text cursor.
            ' Elsewhere, on the first page, it jumps to OK or Cancel.
            If DetailView_Eingabefeld_selektiert(Me.DetailView1) Then
                Exit Sub
            Else
                ' Only page 0 has a jump target; on other pages End is swallowed without moving
                ' focus.
                Dim aktSeite As Integer = Me.DetailView1.CurrentPageIndex
                If aktSeite = 0 Then
                    If Me.cmdOK.Enabled Then
                        Me.cmdOK.Focus()
                    ElseIf Me.cmdAbbrechen.Enabled Then
                        Me.cmdAbbrechen.Focus()
                    End If
                End If
                e.Handled = True
            End If
        End If

        'Hilfetexte anzeigen
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            ' Shows the help text that matches the current direction.
            e.Handled = True
            If Me._Exportmodus Then
                RTF_anzeigen("Datenaustausch_Export.rtf", Me, Nothing)
            Else
                RTF_anzeigen("Datenaustausch_Import.rtf", Me, Nothing)
            End If
            Exit Sub
        End If
    End Sub
#End Region 'Form_KeyDown

#Region "cmdOK_cmdAbbrechen_Click"

    ''' <summary>
    ''' Locks or unlocks the DetailView and the three buttons around a long-running exchange, so a
    ''' second start or a close cannot happen while it runs.
    ''' </summary>
    Private Sub Form_Disablen(ByVal Disabled As Boolean)
        Me.DetailView1.Enabled = Not Disabled
        Me.cmdOK.Enabled = Not Disabled
        Me.cmdAbbrechen.Enabled = Not Disabled
        Me.cmd_in_Datei.Enabled = Not Disabled
        ' Processes pending messages so the disabled state is painted before the exchange blocks
        ' the UI thread.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Starts the exchange chosen in the type list. It locks the form, applies the overwrite mode
    ''' for imports, calls the routine for the shifted index, then unlocks the form and closes it if
    ''' the routine returned True.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim Import_erfolgt As Boolean

        Form_Disablen(True)

        Cursor_Waitcursor()

        ' Port and baud are passed on as database parameters; the serial routines called below
        ' receive only the progress control.
        Globale_Objekte.SQL_Datenbankzugriff.setParameter("Datenaustausch_COM_Port", cmbCOMPort.Text)
        Globale_Objekte.SQL_Datenbankzugriff.setParameter("Datenaustausch_COM_Baud", cmbCOMParameter.Text)

        ' Starts the shared progress control with one step for the whole exchange.
        Me._ctrlProgress.Starten(Me, 1, If(_Exportmodus, "exportiere Daten", "importiere Daten"), "Bitte warten...", False, False)

        ' The same flag records success for imports and exports, and a True value closes the form
        ' at the end.
        Import_erfolgt = False
        Try
            ' The cases below are numbered for the full type list, including the ALRINOR DBX entries
            ' that InitModus adds only when DBX access is supported. Without that support the
            ' index is shifted past the DBX positions. On import an index of 3 or more moves up by
            ' 2, past cases 3 and 4. On export an index of 5 or more moves up by 1, past case 5.
            ' So this dispatch never reaches a DBX routine on such a device.
            Dim tmp_Index As Integer = cmbDatenaustauschTyp.SelectedIndex
            If Not Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then
                If Not Me._Exportmodus Then
                    If tmp_Index >= 3 Then tmp_Index += 2
                Else
                    If tmp_Index >= 5 Then tmp_Index += 1
                End If
            End If

            ' The chosen overwrite option is stored on the Datenaustausch module before any import
            ' routine runs. It is shared state that the import routines can read. Any other index
            ' leaves the previous mode in place.
            If Not _Exportmodus Then
                Select Case cmbMittelungsoption.SelectedIndex
                    Case 0
                        Datenaustausch.Überschreibmodus = Überschreibmodus_Typ.neu_immer_überschreiben
                    Case 1
                        Datenaustausch.Überschreibmodus = Überschreibmodus_Typ.alt_beibehalten
                    Case 2
                        Datenaustausch.Überschreibmodus = Überschreibmodus_Typ.fragen
                End Select

                ' Each import branch reports success through its return value. A branch that is
                ' not taken leaves Import_erfolgt False, and the form stays open.
                Select Case tmp_Index
                    Case 0  'Punkte aus GEO8 via Serial
                        Import_erfolgt = Datenaustausch.Geo8.Import_Punkte_über_Schnittstelle_Seriell(Me._ctrlProgress)
                    Case 1  'Punkte aus GEO8 via Datei 
                        ' The active grid row must lie within _Import_Dateien and be non-negative.
                        ' With no row selected, no import happens and the form stays open.
                        If Me._Import_Dateien.Count > GridDateien.ActiveRowIndex AndAlso GridDateien.ActiveRowIndex >= 0 Then
                            Import_erfolgt = Datenaustausch.Geo8.Import_Punkte_über_Datei(Me._Import_Dateien(GridDateien.ActiveRowIndex), chkDateiNachImportLöschen.Checked, Me._ctrlProgress)
                        End If
                    Case 2 'Punkte aus TPS,TDS,Brimeto,...
                        ' Passes the full file path from the Tag, the point-number range fields,
                        ' and whether undulation is applied. The literal False is passed as the
                        ' second argument.
                        Import_erfolgt = Datenaustausch.TOPCON_und_BRIMETO.Import_Punkte_über_Datei(txtAustauschdatei.Tag, False, Me._ctrlProgress, txtPNR_von.Value, txtPNR_bis.Value, chkUndulation_anbringen.Checked)
                    Case 3 'von Alrinor DBX
                        Import_erfolgt = Datenaustausch.ALRINOR_DBX.Import_Punkte_über_Datei(txtAustauschdatei.Tag, Me._ctrlProgress, txtPNR_von.Value, txtPNR_bis.Value, chkUndulation_anbringen.Checked)
                    Case 4 'GPS-Messungen von Alrinor DBX
                        ' GPS measurement import takes the start number for alphanumeric point
                        ' numbers and the checkbox for removing existing measurements, instead of
                        ' the point-number range.
                        Import_erfolgt = Datenaustausch.ALRINOR_DBX.Import_Messdaten_über_Datei(txtAustauschdatei.Tag, Me._ctrlProgress, txtPNR_nummerieren_ab.Value, chkVorhandeneMessungenEntfernen.Checked)

                End Select
            Else
                ' Export branches write their result into the same flag as imports, so a
                ' successful export also closes the form.
                Select Case tmp_Index
                    Case 0  'Punkte via Serial
                        Import_erfolgt = Datenaustausch.Geo8.Export_Punkte_über_Schnittstelle_Seriell(Me._ctrlProgress)
                    Case 1  'polare Meßwerte via Serial
                        Import_erfolgt = Datenaustausch.Geo8.Export_polare_Meßwerte_über_Schnittstelle_Seriell(Me._ctrlProgress)
                    Case 2  'Punkte und Meßwerte via Datei 
                        ' The file export runs through the folder-dialog handler, which does its
                        ' own progress handling and closes the form itself on success;
                        ' Import_erfolgt stays False in this branch.
                        Me.cmd_in_Datei_Click(Me.cmd_in_Datei, New System.EventArgs)

                    Case 3  'Punkte via CSV an Brimeto
                        Import_erfolgt = Datenaustausch.TOPCON_und_BRIMETO.Export_Punkte_über_Datei_CSV(txtAustauschdatei.Tag, Me._ctrlProgress, txtPNR_von.Value, txtPNR_bis.Value, chkUndulation_anbringen.Checked)
                    Case 4  'Punkte via JXL an Brimeto
                        Import_erfolgt = Datenaustausch.TOPCON_und_BRIMETO.Export_Punkte_über_Datei_JXL(txtAustauschdatei.Tag, Me._ctrlProgress, txtPNR_von.Value, txtPNR_bis.Value, chkUndulation_anbringen.Checked)
                    Case 5  'DBX Punkte an Alrinor
                        Import_erfolgt = Datenaustausch.ALRINOR_DBX.Export_Punkte_über_Datei(txtAustauschdatei.Tag, Me._ctrlProgress, txtPNR_von.Value, txtPNR_bis.Value, chkUndulation_anbringen.Checked)
                End Select
            End If
        Catch ex As Exception
            ' The message names the direction and the raw list index, not the shifted one, so it
            ' matches what the user picked.
            Fehlerdialog(ex, "Fehler beim Datenaustausch! (" & If(_Exportmodus, "Export", "Import") & ":" & cmbDatenaustauschTyp.SelectedIndex & ")")
        End Try

        ' Clean-up runs whether the routine succeeded, failed or threw, because the Catch above
        ' does not leave the method.
        Cursor_Default()
        Me._ctrlProgress.Stoppen()
        Form_Disablen(False)

        Me.cmdOK.Focus()
        ' On failure the form stays open with the same settings, so the exchange can be repeated.
        If Import_erfolgt Then Me.Close()
    End Sub

    ''' <summary>
    ''' While a wait loop runs, Cancel only clears its flag; the loop can end on that. Otherwise
    ''' Cancel closes the form, and Closing saves the settings.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        If Me._Warteschleife_läuft Then
            Me._Warteschleife_läuft = False
        Else
            Me.Close()
        End If
    End Sub
#End Region 'cmdOK_cmdAbbrechen_Click

#End Region 'Form_Ereignisse

#Region "Initialisierung"
    ''' <summary>
    ''' Sets the direction and rebuilds the type list, then restores the last choices from the
    ''' registry. The DBX entries are appended last, so the positions of the other entries do not
    ''' depend on DBX support.
    ''' </summary>
    Public Sub InitModus(ByVal ist_Export As Boolean)
        _Exportmodus = ist_Export
        ' Clears the list first, so calling InitModus again does not duplicate entries.
        Me.cmbDatenaustauschTyp.Clear()
        Me.cmdOK.Text = If(ist_Export, "Export", "Import")
        ' The overwrite option and the import file picker are only visible for imports. The type
        ' Changed handler adjusts visibility further per type.
        Me.cmbMittelungsoption.Visible = (Not ist_Export)
        Me.txtAustauschdatei.Visible = (Not ist_Export)
        Me.cmdAustauschdatei.Visible = (Not ist_Export)

        Me.HeaderTitel.Label = If(ist_Export, "Projekt exportieren", "Projekt importieren")
        Me.cmbDatenaustauschTyp.Label = If(ist_Export, "Ziel:", "Quelle:")


        ' Portrait screens get shorter captions for some export entries. The order and count of
        ' entries stay the same, so the indices match in both orientations.
        Dim Bildschirm_ist_im_Hochformat As Boolean = ist_Hochformat_Bildschirm()

        If Not _Exportmodus Then
            If Not Bildschirm_ist_im_Hochformat Then
                cmbDatenaustauschTyp.Add("Punkte aus GEO8 (seriell)")
                cmbDatenaustauschTyp.Add("Projekt aus GEO8 (Datei)")

                cmbDatenaustauschTyp.Add("Punkte aus CSV-Datei")
                ' Without DBX support the import list has three entries; with it, five.
                If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then cmbDatenaustauschTyp.Add("Punkte aus ALRINOR DBX")
                If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then cmbDatenaustauschTyp.Add("GPS-Messungen aus ALRINOR DBX")
            Else
                cmbDatenaustauschTyp.Add("Punkte aus GEO8 (seriell)")
                cmbDatenaustauschTyp.Add("Projekt aus GEO8 (Datei)")

                cmbDatenaustauschTyp.Add("Punkte aus CSV-Datei")
                If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then cmbDatenaustauschTyp.Add("Punkte aus ALRINOR DBX")
                If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then cmbDatenaustauschTyp.Add("GPS-Messungen aus DBX")
            End If
        Else
            If Not Bildschirm_ist_im_Hochformat Then
                cmbDatenaustauschTyp.Add("Punkte an GEO8 (seriell)")
                cmbDatenaustauschTyp.Add("polare Meßwerte an GEO8 (seriell)")
                cmbDatenaustauschTyp.Add("Projekt/Meßdaten an GEO8 (Datei)")

                cmbDatenaustauschTyp.Add("Punkte an CSV-Datei")
                cmbDatenaustauschTyp.Add("Punkte an BRIMETO (JXL-Datei)")
                If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then cmbDatenaustauschTyp.Add("Punkte in ALRINOR DBX")
            Else
                cmbDatenaustauschTyp.Add("Punkte an GEO8 (seriell)")
                cmbDatenaustauschTyp.Add("pol. Meßwerte an GEO8 (ser.)")
                cmbDatenaustauschTyp.Add("Proj./Meßdaten an GEO8 (Datei)")

                cmbDatenaustauschTyp.Add("Punkte an CSV-Datei")
                cmbDatenaustauschTyp.Add("Punkte an BRIMETO (JXL)")
                If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then cmbDatenaustauschTyp.Add("Punkte in ALRINOR DBX")
            End If
        End If
        ' Selects a valid first entry before the saved index is tried, so the list still has a
        ' selection if restoring fails.
        cmbDatenaustauschTyp.SelectedIndex = 0

        'früherer verwendeter Importtyp
        Try
            ' The saved full path goes into the Tag, and a copy goes into the Text, where
            ' txtAustauschdatei_Changed shortens it for display.
            txtAustauschdatei.Tag = RegRead_MIDEVO("Datenaustausch", "Datei_" & If(ist_Export, "Export", "Import"), "")
            txtAustauschdatei.Text = txtAustauschdatei.Tag

            txtAustauschVerzeichnis.Tag = RegRead_MIDEVO("Datenaustausch", "Verzeichnis_" & If(ist_Export, "Export", "Import"), "")
            txtAustauschVerzeichnis.Text = txtAustauschVerzeichnis.Tag

            ' An index saved by an earlier session is applied as is. A value out of range throws,
            ' and the Catch then skips every restore after this one.
            cmbDatenaustauschTyp.SelectedIndex = RegRead_MIDEVO("Datenaustausch", "Format_" & If(ist_Export, "Export", "Import"), 0)

            ' The stored checked state is cleared again when the checkbox is disabled. Load
            ' repeats this check after it has decided the enabled state.
            chkUndulation_anbringen.Checked = RegRead_MIDEVO("Datenaustausch", "Undulation_anbringen", True)
            If Not chkUndulation_anbringen.Enabled Then chkUndulation_anbringen.Checked = False

            txtPNR_nummerieren_ab.Text = RegRead_MIDEVO("Datenaustausch", "PNR_nummerieren_ab", "1")

            If ist_Export Then
                ' "0" selects points, "1" measurements, and any other value, including the default
                ' "2", selects both.
                Select Case RegRead_MIDEVO("Datenaustausch", "XML_Exportart", "2")
                    Case "0"
                        rbExport_Punkte.Checked = True
                    Case "1"
                        rbExport_Meßwerte.Checked = True
                    Case Else
                        rbExport_Punkte_und_Meßwerte.Checked = True
                End Select
            Else
                ' The overwrite option and the delete-after-import flag are restored only for
                ' imports, matching what Closing writes.
                cmbMittelungsoption.SelectedIndex = RegRead_MIDEVO("Datenaustausch", "Mittelung_Import", 0)

                chkDateiNachImportLöschen.Checked = RegRead_MIDEVO("Datenaustausch", "Importdatei_löschen", True)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region 'Initialisierung

#Region "cmbDatenaustauschTyp_Click"
    ''' <summary>
    ''' Shows the items the chosen type needs and hides the rest, using the raw list index. Every
    ''' branch sets the same full group of items, so nothing left over from the previous type stays
    ''' visible.
    ''' </summary>
    Private Sub cmbDatenaustauschTyp_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbDatenaustauschTyp.Changed
        ' The overwrite option is reset to visible for imports here, because the DBX GPS
        ' measurement branch below hides it.
        Me.cmbMittelungsoption.Visible = Not _Exportmodus
        ' OK may have been disabled by the file grid of the GEO8 file type; every type starts with
        ' OK enabled, and the grid selection decides again for the GEO8 file type.
        Me.cmdOK.Enabled = True

        ' Import positions: 0 serial, 1 GEO8 file from the listed folder, 2 CSV file, 3 and 4 DBX
        ' points and DBX GPS measurements.
        If Not _Exportmodus Then
            Select Case Me.cmbDatenaustauschTyp.SelectedIndex
                ' Serial import needs only the port and baud items; file, folder, range and export
                ' items are hidden.
                Case 0 'Import von GEO8 über Schnittstelle
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.ItemTrenner5.Visible = False
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.cmbCOMPort.Visible = True
                    Me.cmbCOMParameter.Visible = True
                    Me.itmCOMPort_Parameter.Visible = True
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = False
                    Me.ItemInfoText2.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.chkUndulation_anbringen.Visible = False
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
                Case 1 'Import von GEO8 über Datei
                    ' The folder is listed again, so the grid shows its current contents each time
                    ' this type is chosen.
                    vorhandene_ImEx_Dateien_auflisten()

                    Me.GridDateien.Visible = True
                    Me.chkDateiNachImportLöschen.Visible = True
                    Me.ItemTrenner3.Visible = False
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.ItemTrenner5.Visible = False
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.cmbCOMPort.Visible = False
                    Me.cmbCOMParameter.Visible = False
                    Me.itmCOMPort_Parameter.Visible = False
                    Me.ItemTrenner4.Visible = True
                    Me.ItemDateiTitel.Visible = True
                    Me.ItemInfoText.Visible = False
                    Me.ItemInfoText2.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = True
                    Me.cmdAustauschVerzeichnis.Visible = True
                    Me.chkUndulation_anbringen.Visible = False
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
                ' CSV import shows the file picker, the point-number range and the undulation
                ' option, captioned for subtracting it on import.
                Case 2 'Import über Datei (TOPCON/BRIMETO,...)
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = True
                    Me.cmdAustauschdatei.Visible = True
                    Me.ItemTrenner5.Visible = True
                    Me.txtPNR_von.Visible = True
                    Me.txtPNR_bis.Visible = True
                    Me.cmbCOMPort.Visible = False
                    Me.cmbCOMParameter.Visible = False
                    Me.itmCOMPort_Parameter.Visible = False
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = False
                    Me.ItemInfoText2.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.chkUndulation_anbringen.Visible = True
                    ' The checkbox is shared by several types; its caption and label width are set
                    ' by the type that shows it.
                    Me.chkUndulation_anbringen.Text = "Undulation abziehen"
                    Me.chkUndulation_anbringen.LabelWidth = Me.cmbMittelungsoption.LabelWidth
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
                Case 3, 4 'nun bei normal-Import von Alrinor DBX
                    ' With DBX support, positions 3 and 4 are file imports; the else branch shows
                    ' the serial layout instead.
                    If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then
                        Me.GridDateien.Visible = False
                        Me.chkDateiNachImportLöschen.Visible = False
                        Me.ItemTrenner3.Visible = True
                        Me.ItemTrenner6.Visible = False
                        Me.txtAustauschdatei.Visible = True
                        Me.cmdAustauschdatei.Visible = True
                        Me.cmbCOMPort.Visible = False
                        Me.cmbCOMParameter.Visible = False
                        Me.itmCOMPort_Parameter.Visible = False
                        Me.ItemTrenner4.Visible = False
                        Me.ItemDateiTitel.Visible = False
                        Me.ItemInfoText.Visible = False
                        Me.ItemInfoText2.Visible = False
                        Me.txtAustauschVerzeichnis.Visible = False
                        Me.cmdAustauschVerzeichnis.Visible = False
                        Me.HeaderExportArt.Visible = False
                        Me.rbExport_Punkte.Visible = False
                        Me.rbExport_Meßwerte.Visible = False
                        Me.rbExport_Punkte_und_Meßwerte.Visible = False
                        Me.cmd_in_Datei.Visible = False
                        ' Position 3 imports DBX points with range and undulation; position 4
                        ' imports GPS measurements with renumbering and removal options instead.
                        If Me.cmbDatenaustauschTyp.SelectedIndex = 3 Then
                            'normale Punkte aus dbx importieren
                            Me.chkUndulation_anbringen.Visible = True
                            Me.chkUndulation_anbringen.Text = "Undulation abziehen"
                            Me.chkUndulation_anbringen.LabelWidth = Me.cmbMittelungsoption.LabelWidth
                            Me.txtPNR_nummerieren_ab.Visible = False
                            Me.chkVorhandeneMessungenEntfernen.Visible = False
                            Me.ItemTrenner5.Visible = True
                            Me.txtPNR_von.Visible = True
                            Me.txtPNR_bis.Visible = True
                        Else
                            'GPS-Messungen aus dbx importieren
                            Me.chkUndulation_anbringen.Visible = False
                            Me.ItemTrenner3.Visible = True
                            Me.ItemTrenner6.Visible = True
                            Me.ItemTrenner5.Visible = True

                            Me.txtPNR_nummerieren_ab.Visible = True
                            Me.chkVorhandeneMessungenEntfernen.Visible = True
                            Me.txtPNR_von.Visible = False   'bei GPS-Messungen aus dbx nicht verfügbar
                            Me.txtPNR_bis.Visible = False   'bei GPS-Messungen aus dbx nicht verfügbar
                            ' GPS measurements hide the overwrite option, and the range fields are
                            ' hidden as well.
                            Me.cmbMittelungsoption.Visible = False
                        End If
                    Else
                        Me.GridDateien.Visible = False
                        Me.chkDateiNachImportLöschen.Visible = False
                        Me.ItemTrenner3.Visible = True
                        Me.ItemTrenner6.Visible = False
                        Me.txtAustauschdatei.Visible = False
                        Me.cmdAustauschdatei.Visible = False
                        Me.ItemTrenner5.Visible = False
                        Me.txtPNR_von.Visible = False
                        Me.txtPNR_bis.Visible = False
                        Me.cmbCOMPort.Visible = True
                        Me.cmbCOMParameter.Visible = True
                        Me.itmCOMPort_Parameter.Visible = True
                        Me.ItemTrenner4.Visible = False
                        Me.ItemDateiTitel.Visible = False
                        Me.ItemInfoText.Visible = False
                        Me.ItemInfoText2.Visible = False
                        Me.txtAustauschVerzeichnis.Visible = False
                        Me.cmdAustauschVerzeichnis.Visible = False
                        Me.chkUndulation_anbringen.Visible = False
                        Me.HeaderExportArt.Visible = False
                        Me.rbExport_Punkte.Visible = False
                        Me.rbExport_Meßwerte.Visible = False
                        Me.rbExport_Punkte_und_Meßwerte.Visible = False
                        Me.cmd_in_Datei.Visible = False
                        Me.txtPNR_nummerieren_ab.Visible = False
                        Me.chkVorhandeneMessungenEntfernen.Visible = False
                    End If
                Case 5
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.ItemTrenner5.Visible = False
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.cmbCOMPort.Visible = True
                    Me.cmbCOMParameter.Visible = True
                    Me.itmCOMPort_Parameter.Visible = True
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = False
                    Me.ItemInfoText2.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.chkUndulation_anbringen.Visible = False
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
            End Select
        Else
            'export
            Select Case Me.cmbDatenaustauschTyp.SelectedIndex
                ' Export positions: 0 and 1 serial, 2 XML file export, 3 CSV, 4 JXL, 5 DBX when
                ' supported. Serial types show the info text with preparation instructions.
                Case 0 'Export an GEO8 über Schnittstelle
                    Me.cmbCOMPort.Visible = True
                    Me.cmbCOMParameter.Visible = True
                    Me.itmCOMPort_Parameter.Visible = True
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner5.Visible = False
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = True
                    Me.ItemInfoText2.Visible = False
                    Me.chkUndulation_anbringen.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
                Case 1 'polare Meßwerte an GEO8 über Schnittstelle
                    Me.cmbCOMPort.Visible = True
                    Me.cmbCOMParameter.Visible = True
                    Me.itmCOMPort_Parameter.Visible = True
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner5.Visible = False
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = True
                    Me.ItemInfoText2.Visible = False
                    Me.chkUndulation_anbringen.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
                ' The XML file export shows the three radio buttons for what to export and keeps
                ' the file and folder pickers hidden; cmd_in_Datei_Click asks for the target
                ' folder.
                Case 2 'Export über Datei
                    Me.cmbCOMPort.Visible = False
                    Me.cmbCOMParameter.Visible = False
                    Me.itmCOMPort_Parameter.Visible = False
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner5.Visible = True
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = True
                    Me.ItemInfoText2.Visible = False
                    Me.chkUndulation_anbringen.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.HeaderExportArt.Visible = True
                    Me.rbExport_Punkte.Visible = True
                    Me.rbExport_Meßwerte.Visible = True
                    Me.rbExport_Punkte_und_Meßwerte.Visible = True
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
                Case 3, 4, 5 'CSV-Punkte an Brimeto,JXL-Punkte an BRIMETO, nun DBX-Punkte in Alrinor
                    ' Positions 3 and 4 are always file exports; position 5 is one only with DBX
                    ' support. Otherwise the serial layout is shown.
                    If Me.cmbDatenaustauschTyp.SelectedIndex < 5 OrElse Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then
                        Me.GridDateien.Visible = False
                        Me.chkDateiNachImportLöschen.Visible = False
                        Me.ItemTrenner3.Visible = False
                        Me.ItemTrenner6.Visible = True
                        Me.txtAustauschdatei.Visible = True
                        Me.cmdAustauschdatei.Visible = True
                        Me.ItemTrenner5.Visible = True
                        Me.txtPNR_von.Visible = True
                        Me.txtPNR_bis.Visible = True
                        Me.cmbCOMPort.Visible = False
                        Me.cmbCOMParameter.Visible = False
                        Me.itmCOMPort_Parameter.Visible = False
                        Me.ItemTrenner4.Visible = False
                        Me.ItemDateiTitel.Visible = False
                        Me.ItemInfoText.Visible = False
                        Me.ItemInfoText2.Visible = False
                        Me.txtAustauschVerzeichnis.Visible = False
                        Me.cmdAustauschVerzeichnis.Visible = False
                        Me.chkUndulation_anbringen.Visible = True
                        ' On export the checkbox is captioned for applying the undulation, and its
                        ' label width follows the range field.
                        Me.chkUndulation_anbringen.Text = "Undulation anbringen"
                        Me.chkUndulation_anbringen.LabelWidth = Me.txtPNR_bis.LabelWidth
                        Me.HeaderExportArt.Visible = False
                        Me.rbExport_Punkte.Visible = False
                        Me.rbExport_Meßwerte.Visible = False
                        Me.rbExport_Punkte_und_Meßwerte.Visible = False
                        Me.cmd_in_Datei.Visible = False

                        ' Runs the file field's Changed handler once, so the path display is
                        ' shortened and the DBX hint text matches the newly chosen type.
                        txtAustauschdatei_Changed(Me.txtAustauschdatei, New Renvaren.Controls.DetailView.ItemEventArgs)
                        Me.txtPNR_nummerieren_ab.Visible = False
                        Me.chkVorhandeneMessungenEntfernen.Visible = False
                    Else
                        Me.cmbCOMPort.Visible = True
                        Me.cmbCOMParameter.Visible = True
                        Me.itmCOMPort_Parameter.Visible = True
                        Me.ItemTrenner3.Visible = True
                        Me.ItemTrenner6.Visible = False
                        Me.txtAustauschdatei.Visible = False
                        Me.cmdAustauschdatei.Visible = False
                        Me.GridDateien.Visible = False
                        Me.chkDateiNachImportLöschen.Visible = False
                        Me.ItemTrenner5.Visible = False
                        Me.txtPNR_von.Visible = False
                        Me.txtPNR_bis.Visible = False
                        Me.ItemTrenner4.Visible = False
                        Me.ItemDateiTitel.Visible = False
                        Me.ItemInfoText.Visible = True
                        Me.ItemInfoText2.Visible = False
                        Me.txtAustauschVerzeichnis.Visible = False
                        Me.cmdAustauschVerzeichnis.Visible = False
                        Me.chkUndulation_anbringen.Visible = False
                        Me.HeaderExportArt.Visible = False
                        Me.rbExport_Punkte.Visible = False
                        Me.rbExport_Meßwerte.Visible = False
                        Me.rbExport_Punkte_und_Meßwerte.Visible = False
                        Me.cmd_in_Datei.Visible = False
                        Me.txtPNR_nummerieren_ab.Visible = False
                        Me.chkVorhandeneMessungenEntfernen.Visible = False
                    End If
                Case 6
                    If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then
                        Me.cmbCOMPort.Visible = True
                        Me.cmbCOMParameter.Visible = True
                        Me.itmCOMPort_Parameter.Visible = True
                        Me.ItemTrenner3.Visible = True
                        Me.ItemTrenner6.Visible = False
                        Me.txtAustauschdatei.Visible = False
                        Me.cmdAustauschdatei.Visible = False
                        Me.GridDateien.Visible = False
                        Me.chkDateiNachImportLöschen.Visible = False
                        Me.ItemTrenner5.Visible = False
                        Me.txtPNR_von.Visible = False
                        Me.txtPNR_bis.Visible = False
                        Me.ItemTrenner4.Visible = False
                        Me.ItemDateiTitel.Visible = False
                        Me.ItemInfoText.Visible = True
                        Me.ItemInfoText2.Visible = False
                        Me.txtAustauschVerzeichnis.Visible = False
                        Me.cmdAustauschVerzeichnis.Visible = False
                        Me.chkUndulation_anbringen.Visible = False
                        Me.HeaderExportArt.Visible = False
                        Me.rbExport_Punkte.Visible = False
                        Me.rbExport_Meßwerte.Visible = False
                        Me.rbExport_Punkte_und_Meßwerte.Visible = False
                        Me.cmd_in_Datei.Visible = False
                        Me.txtPNR_nummerieren_ab.Visible = False
                        Me.chkVorhandeneMessungenEntfernen.Visible = False
                    Else
                        Me.cmbCOMPort.Visible = True
                        Me.cmbCOMParameter.Visible = True
                        Me.itmCOMPort_Parameter.Visible = True
                        Me.ItemTrenner3.Visible = True
                        Me.ItemTrenner6.Visible = False
                        Me.txtAustauschdatei.Visible = False
                        Me.cmdAustauschdatei.Visible = False
                        Me.GridDateien.Visible = False
                        Me.chkDateiNachImportLöschen.Visible = False
                        Me.ItemTrenner5.Visible = False
                        Me.txtPNR_von.Visible = False
                        Me.txtPNR_bis.Visible = False
                        Me.ItemTrenner4.Visible = False
                        Me.ItemDateiTitel.Visible = False
                        Me.ItemInfoText.Visible = True
                        Me.ItemInfoText2.Visible = False
                        Me.txtAustauschVerzeichnis.Visible = False
                        Me.cmdAustauschVerzeichnis.Visible = False
                        Me.chkUndulation_anbringen.Visible = False
                        Me.HeaderExportArt.Visible = False
                        Me.rbExport_Punkte.Visible = False
                        Me.rbExport_Meßwerte.Visible = False
                        Me.rbExport_Punkte_und_Meßwerte.Visible = False
                        Me.cmd_in_Datei.Visible = False
                        Me.txtPNR_nummerieren_ab.Visible = False
                        Me.chkVorhandeneMessungenEntfernen.Visible = False
                    End If
                Case 7
                    Me.cmbCOMPort.Visible = True
                    Me.cmbCOMParameter.Visible = True
                    Me.itmCOMPort_Parameter.Visible = True
                    Me.ItemTrenner3.Visible = True
                    Me.ItemTrenner6.Visible = False
                    Me.txtAustauschdatei.Visible = False
                    Me.cmdAustauschdatei.Visible = False
                    Me.GridDateien.Visible = False
                    Me.chkDateiNachImportLöschen.Visible = False
                    Me.ItemTrenner5.Visible = False
                    Me.txtPNR_von.Visible = False
                    Me.txtPNR_bis.Visible = False
                    Me.ItemTrenner4.Visible = False
                    Me.ItemDateiTitel.Visible = False
                    Me.ItemInfoText.Visible = True
                    Me.ItemInfoText2.Visible = False
                    Me.txtAustauschVerzeichnis.Visible = False
                    Me.cmdAustauschVerzeichnis.Visible = False
                    Me.chkUndulation_anbringen.Visible = False
                    Me.HeaderExportArt.Visible = False
                    Me.rbExport_Punkte.Visible = False
                    Me.rbExport_Meßwerte.Visible = False
                    Me.rbExport_Punkte_und_Meßwerte.Visible = False
                    Me.cmd_in_Datei.Visible = False
                    Me.txtPNR_nummerieren_ab.Visible = False
                    Me.chkVorhandeneMessungenEntfernen.Visible = False
            End Select
            ' The info text is refreshed for export types only; in import mode the info item is
            ' hidden by every branch above.
            Setze_Infotext()
        End If
    End Sub

    ''' <summary>
    ''' Picks the info text for the current raw export index; indices without a case get an empty
    ''' text.
    ''' </summary>
    Public Sub Setze_Infotext()
        Dim tmpText As String = ""
        Select Case Me.cmbDatenaustauschTyp.SelectedIndex
            Case 0 'Punkte an GEO8 über Schnittstelle
                tmpText = "Bitte bereiten Sie GEO8 auf den Empfang von Punkten vor und starten mit 'Export'."
            Case 1 'polare Meßwerte an GEO8 über Schnittstelle
                tmpText = "Bitte bereiten Sie GEO8 auf den Empfang von Meßwerten vor und starten mit 'Export'."
            Case 2 'Projekt/Meßdaten an GEO8 über Datei
                tmpText = "Hierüber können Sie eine XML-Datei z.B. zum manuellen Import in GEO8 erzeugen." & Environment.NewLine & Environment.NewLine & _
                         "Um alternativ den direkten Austausch per PC-Verbindung durchzuführen,wechseln Sie bitte zurück in das Hauptmenü und starten den Import über GEO8."
            Case 5  'DBX Punkte an Alrinor
                tmpText = "Bitte bereiten Sie den Empfänger auf den Import von Punkten vor und starten mit 'Export'."
            Case 6
                tmpText = "Bitte bereiten Sie den Empfänger auf den Import von Meßwerten vor und starten mit 'Export'."
        End Select
        ' Written after the Select, so switching to a type without text clears the previous one.
        ItemInfoText.Text = tmpText
    End Sub
#End Region

#Region "vorhandene_ImExport_Dateien_auflisten"
    ''' <summary>
    ''' Lists the files of the exchange folder in GridDateien and _Import_Dateien. With no usable
    ''' saved folder it falls back to the default export or import path.
    ''' </summary>
    Private Sub vorhandene_ImEx_Dateien_auflisten()

        Cursor_Waitcursor()

        Dim Filenames_in_Pfad() As String
        Try
            ' An empty or missing saved folder counts as "use the default path", depending on the
            ' direction.
            If txtAustauschVerzeichnis.Tag Is Nothing OrElse txtAustauschVerzeichnis.Tag = "" OrElse Not Directory.Exists(txtAustauschVerzeichnis.Tag) Then
                If _Exportmodus Then
                    Filenames_in_Pfad = Directory.GetFiles(Globale_Objekte.ExportPfad)
                Else
                    Filenames_in_Pfad = Directory.GetFiles(Globale_Objekte.ImportPfad)
                End If

                ' Clears the saved folder, so Closing stores an empty value and the next session
                ' uses the default path again.
                txtAustauschVerzeichnis.Tag = ""
                txtAustauschVerzeichnis.Text = ""
            Else
                Filenames_in_Pfad = Directory.GetFiles(txtAustauschVerzeichnis.Tag)
            End If
        Catch ex As Exception
            ' If reading the saved folder throws, the error is logged without a dialog, the saved
            ' folder is cleared, and the default path is listed instead.
            Fehler_Log_Datei_schreiben(ex, "Hinweis: GEO8 - Austauschverzeichnis wurde auf das Standardverzeichnis zurückgesetzt.", False)
            txtAustauschVerzeichnis.Tag = ""
            txtAustauschVerzeichnis.Text = ""

            If _Exportmodus Then
                Filenames_in_Pfad = Directory.GetFiles(Globale_Objekte.ExportPfad)
            Else
                Filenames_in_Pfad = Directory.GetFiles(Globale_Objekte.ImportPfad)
            End If
        End Try

        ' Grid and path list are cleared together, so their indices stay aligned.
        Me.GridDateien.Rows.Clear()

        Me._Import_Dateien.Clear()
        If Filenames_in_Pfad.Length > 0 Then
            ' Sorts the full paths with the default string comparer, which follows the current
            ' culture; "b.xml" and "A.xml" end up as "A.xml" then "b.xml".
            Array.Sort(Filenames_in_Pfad)
            For tmpCounter1 As Integer = 0 To Filenames_in_Pfad.Length - 1
                Try
                    ' Each row shows name, a size string from the byte length, and the last write
                    ' date as day.month.year.
                    Dim FileInfo1 As New System.IO.FileInfo(Filenames_in_Pfad(tmpCounter1))
                    Dim Zeile As New List(Of String)
                    Zeile.Add(FileInfo1.Name)
                    Zeile.Add(NorbeTia.Basis.Funktionen.Dateigröße_String_anhand_Bytes(FileInfo1.Length))
                    Zeile.Add(FileInfo1.LastWriteTime.ToString("dd.MM.yyyy"))
                    Dim Neue_Zeile As New Renvaren.Controls.SmartGrid.Row(Zeile)
                    Me.GridDateien.Rows.Add(Neue_Zeile)
                    ' The path is added only after its row was added, so a file whose details
                    ' cannot be read appears in neither list.
                    Me._Import_Dateien.Add(Filenames_in_Pfad(tmpCounter1))
                Catch ex As Exception
                    ' An unreadable file is logged and skipped; the remaining files are still
                    ' listed.
                    Fehler_Log_Datei_schreiben(ex, "Datenaustausch: Fehler beim Auflisten der Datei '" & Filenames_in_Pfad(tmpCounter1) & "'!", False)
                End Try
            Next
        End If
        ' Activates the first cell when rows exist, which gives the import a default selection.
        If Me.GridDateien.Rows.Count > 0 Then
            Me.GridDateien.ActivateCell(0, 0)
        End If

        Cursor_Default()
    End Sub
#End Region

#Region "GridDateien_KeyPress"
    ''' <summary>
    ''' Enter in the grid starts the exchange for the selected file, but only while OK is enabled.
    ''' </summary>
    Private Sub GridDateien_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles GridDateien.KeyPress
        If e.KeyChar = ChrW(13) Then
            If Me.cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New System.EventArgs)
            End If
        End If
    End Sub
#End Region

#Region "Grid_GotFocus/LostFocus/SelectionChanged"

    Private Sub GridDateien_GotFocus(sender As Object, e As EventArgs) Handles GridDateien.GotFocus
        ' A focused grid shows its selection in dark blue with white text; without focus it
        ' switches to light steel blue with black text, so the selected file stays visible.
        GridDateien.SelectionBackColor = Color.DarkBlue
        GridDateien.SelectionForeColor = Color.White
    End Sub

    Private Sub GridDateien_LostFocus(sender As Object, e As EventArgs) Handles GridDateien.LostFocus
        GridDateien.SelectionBackColor = Color.LightSteelBlue
        GridDateien.SelectionForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' For the GEO8 file import, OK is enabled only while a cell with a row index of 0 or more is
    ''' selected. The type Changed handler enables OK again for every other type.
    ''' </summary>
    Private Sub GridDateien_SelectionChanged(sender As Object, e As EventArgs) Handles GridDateien.SelectionChanged
        If Me.cmbDatenaustauschTyp.SelectedIndex = 1 AndAlso Not Me._Exportmodus Then
            If GridDateien.SelectedCell Is Nothing Then
                Me.cmdOK.Enabled = False
            Else
                If GridDateien.SelectedCell.RowIndex >= 0 Then
                    Me.cmdOK.Enabled = True
                Else
                    Me.cmdOK.Enabled = False
                End If
            End If
        End If
    End Sub

#End Region

#Region "cmdAustauschdatei_Clicked"
    ''' <summary>
    ''' Opens a file dialog suited to the chosen type and direction and stores the chosen path in
    ''' the Tag and Text. An empty result counts as cancel and keeps the previous path.
    ''' </summary>
    Private Sub cmdAustauschdatei_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAustauschdatei.Clicked
        Dim Filter As String = ""
        Dim Verzeichnis As String = ""
        Dim tmpResult As String

        ' The first dialog argument is True in every export call and False in every import call.
        If Me._Exportmodus Then
            Select Case cmbDatenaustauschTyp.SelectedIndex
                Case 5 'Alrinor DBX
                    ' DBX export starts in the DBX folder with an XCF filter.
                    tmpResult = OpenSave_FileDialog(True, "Alrinor Geosystems\SmartWorx Viva\DBX", "DBX - Dateien (*.XCF)|*.XCF", True)
                    If tmpResult <> "" Then
                        'Vorschlag: die nächste freie Datei suchen, die noch NICHT existiert
                        If Not IO.File.Exists(tmpResult) Then tmpResult = ermittle_Alrinor_XCF_Dateinamen(tmpResult)
                    End If
                Case Else
                    Dim Pfad As String = String.Empty
                    ' Other exports start in the folder of the previous file, if that folder still
                    ' exists, and otherwise in the dialog's default.
                    If txtAustauschdatei.Tag IsNot Nothing AndAlso Not txtAustauschdatei.Tag = String.Empty Then
                        Dim vermuteterPfad As String = IO.Path.GetDirectoryName(txtAustauschdatei.Tag)
                        If IO.Directory.Exists(vermuteterPfad) Then Pfad = vermuteterPfad
                    End If
                    ' Only position 4 gets a JXL filter; the CSV export uses an empty filter.
                    If cmbDatenaustauschTyp.SelectedIndex = 4 Then
                        Filter = "JXL - Dateien (*.JXL)|*.JXL"
                    End If
                    tmpResult = OpenSave_FileDialog(True, Pfad, Filter, True)
            End Select
        Else
            ' Imports use an "all files / CSV" filter for CSV, the XCF filter for DBX, and no
            ' filter for other positions.
            Select Case cmbDatenaustauschTyp.SelectedIndex
                Case 2 'TPS,TDS,Brimeto
                    tmpResult = OpenSave_FileDialog(False, "", "alle Dateien|*.*|CSV - Dateien|*.csv", True)
                Case 3, 4 'Alrinor DBX
                    tmpResult = OpenSave_FileDialog(False, "Alrinor Geosystems\SmartWorx Viva\DBX", "DBX - Dateien (*.XCF)|*.XCF", True)
                Case Else
                    tmpResult = OpenSave_FileDialog(False, "", "", True)
            End Select
        End If

        ' Tag and Text are both set; the Text then gets shortened by the Changed handler, while
        ' the Tag keeps the full path for cmdOK_Click and Closing.
        If tmpResult <> "" Then
            txtAustauschdatei.Tag = tmpResult
            txtAustauschdatei.Text = tmpResult
        End If

        ' Brings keyboard focus back to the picker button, since the dialog took it away.
        Me.DetailView1.SelectedItem = cmdAustauschdatei
        Me.DetailView1.Focus()
        cmdAustauschdatei.SetFocus()
        ' After a successful pick, focus moves on to the next item; after a cancel, it stays on
        ' the button.
        If tmpResult <> "" Then
            Detailview_Focus_NächstesControl(Me.DetailView1, False, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Shortens the displayed file path and updates the DBX export hint. The full path stays in the
    ''' Tag.
    ''' </summary>
    Private Sub txtAustauschdatei_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAustauschdatei.Changed
        Dim maxLaenge As Integer = 28

        ' A 40-character path is shown as "..." followed by its last 28 characters, 31 characters
        ' in all.
        If Me.txtAustauschdatei.Text.Length >= maxLaenge Then
            Me.txtAustauschdatei.Text = "..." & txtAustauschdatei.Text.Substring(txtAustauschdatei.Text.Length - maxLaenge)
        End If

        Me.ItemInfoText2.Visible = False
        ' The hint is shown only for DBX export, and it depends on whether the target file already
        ' exists. A file that exists gets the "export into the existing file" text, otherwise the
        ' "create a new file" text.
        If _Exportmodus AndAlso Softlock.Geräteinformationen.unterstützt_DBX_Zugriff Then
            Select Case cmbDatenaustauschTyp.SelectedIndex
                Case 5 'Alrinor DBX
                    If IO.File.Exists(txtAustauschdatei.Tag) Then
                        Me.ItemInfoText2.Text = "Klicken Sie auf 'Export', um die Daten in die vorhandene DBX-Datei zu exportieren."
                    Else
                        Me.ItemInfoText2.Text = "Klicken Sie auf 'Export', um eine neue DBX-Datei mit den Exportdaten zu erzeugen."
                    End If
                    Me.ItemInfoText2.Visible = True
            End Select
        End If
    End Sub
#End Region

#Region "cmdAustauschVerzeichnis_Clicked"
    ''' <summary>
    ''' Lets the user pick the folder for the GEO8 file exchange. It starts at the saved folder if
    ''' it still exists, otherwise at the default export or import path.
    ''' </summary>
    Private Sub cmdAustauschVerzeichnis_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAustauschVerzeichnis.Clicked
        Dim tmpPfad As String = If(Me._Exportmodus, ExportPfad, ImportPfad)
        If txtAustauschVerzeichnis.Tag IsNot Nothing AndAlso Not txtAustauschVerzeichnis.Tag = "" AndAlso IO.Directory.Exists(txtAustauschVerzeichnis.Tag) Then tmpPfad = txtAustauschVerzeichnis.Tag
        Dim tmpResult As String = FolderBrowseDialog(tmpPfad)
        If tmpResult <> "" Then
            txtAustauschVerzeichnis.Tag = tmpResult
            txtAustauschVerzeichnis.Text = tmpResult
            ' A new folder is listed at once, so the grid and _Import_Dateien match it. A
            ' cancelled dialog leaves both unchanged.
            vorhandene_ImEx_Dateien_auflisten()
        End If

        Me.DetailView1.SelectedItem = cmdAustauschVerzeichnis
        Me.DetailView1.Focus()
        cmdAustauschVerzeichnis.SetFocus()
    End Sub

    ''' <summary>
    ''' Shows only the last 20 characters of the folder path, after "...". The full path stays in
    ''' the Tag.
    ''' </summary>
    Private Sub txtAustauschVerzeichnis_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAustauschVerzeichnis.Changed
        Dim maxLaenge As Integer = 20
        If Me.txtAustauschVerzeichnis.Text.Length >= maxLaenge Then
            Me.txtAustauschVerzeichnis.Text = "..." & txtAustauschVerzeichnis.Text.Substring(txtAustauschVerzeichnis.Text.Length - maxLaenge)
        End If
    End Sub
#End Region

#Region "in Datei exportieren"
    ''' <summary>
    ''' Exports the current project as XML into a folder picked by the user. Depending on the radio
    ''' buttons, it writes the whole project, only the point data, or one file per calculation
    ''' stack. The form closes when the returned path names an existing file.
    ''' </summary>
    Private Sub cmd_in_Datei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_in_Datei.Click
        Dim Import_erfolgt As Boolean = False
        Try
            Dim Pfad As String = ExportPfad
            ' Starts at the saved folder if it exists, otherwise at the default export path.
            If txtAustauschVerzeichnis.Tag IsNot Nothing AndAlso Not txtAustauschVerzeichnis.Tag = "" AndAlso IO.Directory.Exists(txtAustauschVerzeichnis.Tag) Then Pfad = txtAustauschVerzeichnis.Tag

            Dim tmpResult As String = FolderBrowseDialog(Pfad)
            If tmpResult <> "" Then
                ' The picked folder is saved in the Tag, so Closing stores it as the export folder
                ' for the next session.
                txtAustauschVerzeichnis.Tag = tmpResult
                txtAustauschVerzeichnis.Text = tmpResult

                ' The whole form is disabled during the export, not just the items that
                ' Form_Disablen covers.
                Me.Enabled = False
                Cursor_Waitcursor()
                Dim tmpDir As String = ""
                ' The full project export gets three progress steps, which the routine advances
                ' through the control it receives. The points-only export gets one step, advanced
                ' here after the routine returns.
                If Me.rbExport_Punkte_und_Meßwerte.Checked Then
                    Me._ctrlProgress.Starten(Me, 3, "", "exportiere Projekt", False, False)
                    tmpDir = Geo8.Export_aktuelles_Projekt_vollständig_über_XML(Globale_Objekte.Projektname, tmpResult, Me._ctrlProgress)
                ElseIf Me.rbExport_Punkte.Checked Then
                    Me._ctrlProgress.Starten(Me, 1, "", "exportiere Punkte", False, False)
                    tmpDir = Geo8.Export_Projekt_Punktdaten_über_XML(Globale_Objekte.Projektname, tmpResult)
                    _ctrlProgress.PerformStep(1)
                ElseIf Me.rbExport_Meßwerte.Checked Then
                    ' One progress step per calculation file index. Neues_Projekt is True only for
                    ' the first stack and False for every later one, so only the first call writes
                    ' as a new project.
                    Dim BerechnungsIndizes As List(Of String) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes
                    Me._ctrlProgress.Starten(Me, BerechnungsIndizes.Count, "", "exportiere Meßstapel", False, False)
                    Dim Neues_Projekt As Boolean = True
                    For Each Berechnungsdatei_Index As String In BerechnungsIndizes
                        tmpDir = Geo8.Export_Meßstapel_über_XML(Globale_Objekte.Projektname, Berechnungsdatei_Index, tmpResult, Neues_Projekt, False)
                        _ctrlProgress.PerformStep(1)
                        Neues_Projekt = False
                    Next
                End If
                Try
                    ' Success means the path returned by the last export call names an existing
                    ' file. With no radio button checked, tmpDir stays empty and the form does not
                    ' close.
                    Import_erfolgt = IO.File.Exists(tmpDir)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Export (GEO8 / Datei)")
        End Try
        Cursor_Default()
        Me._ctrlProgress.Stoppen()
        ' Disabling and then enabling the form re-enables it whether or not the export threw.
        Me.Enabled = False
        Me.Enabled = True
        cmd_in_Datei.Focus()
        ' On success the form closes, and Closing saves the chosen folder. On failure or cancel it
        ' stays open.
        If Import_erfolgt Then Me.Close()
    End Sub
#End Region

#Region "rButton_CheckedChanged"
    ''' <summary>
    ''' The three radio buttons are kept mutually exclusive by hand. Checking one clears the other
    ''' two, whose handlers then do nothing because they are not checked.
    ''' </summary>
    Private Sub rbExport_Meßwerte_CheckedChanged(sender As Object, e As EventArgs) Handles rbExport_Meßwerte.CheckedChanged
        If Me.rbExport_Meßwerte.Checked Then
            Me.rbExport_Punkte.Checked = False
            Me.rbExport_Punkte_und_Meßwerte.Checked = False
        End If
    End Sub

    Private Sub rbExport_Punkte_CheckedChanged(sender As Object, e As EventArgs) Handles rbExport_Punkte.CheckedChanged
        If Me.rbExport_Punkte.Checked Then
            Me.rbExport_Meßwerte.Checked = False
            Me.rbExport_Punkte_und_Meßwerte.Checked = False
        End If
    End Sub

    Private Sub rbExport_Punkte_und_Meßwerte_CheckedChanged(sender As Object, e As EventArgs) Handles rbExport_Punkte_und_Meßwerte.CheckedChanged
        If Me.rbExport_Punkte_und_Meßwerte.Checked Then
            Me.rbExport_Punkte.Checked = False
            Me.rbExport_Meßwerte.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A focused radio button is shown underlined as the focus cue; LostFocus restores the regular
    ''' style. Both create a new Font with the same name and size.
    ''' </summary>
    Private Sub rbExport_GotFocus(sender As Object, e As EventArgs) Handles rbExport_Punkte_und_Meßwerte.GotFocus, rbExport_Punkte.GotFocus, rbExport_Meßwerte.GotFocus
        Dim tmp_rb As Renvaren.Controls.CommonControls.TouchRadioButton = sender
        tmp_rb.Font = New Font(tmp_rb.Font.Name, tmp_rb.Font.Size, FontStyle.Underline)
    End Sub

    Private Sub rbExport_LostFocus(sender As Object, e As EventArgs) Handles rbExport_Punkte_und_Meßwerte.LostFocus, rbExport_Punkte.LostFocus, rbExport_Meßwerte.LostFocus
        Dim tmp_rb As Renvaren.Controls.CommonControls.TouchRadioButton = sender
        tmp_rb.Font = New Font(tmp_rb.Font.Name, tmp_rb.Font.Size, FontStyle.Regular)
    End Sub
#End Region

    ''' <summary>
    ''' Builds the designer layout, then adapts it to portrait screens with fixed pixel offsets and
    ''' shorter labels. The mode-dependent setup happens later in InitModus.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        If ist_Hochformat_Bildschirm() Then
            ' OK and Cancel move 80 pixels left and 80 down. The file-export button moves 35 up,
            ' takes OK's new left position and gets a width of 184.
            Me.cmdOK.Left -= 80
            Me.cmdOK.Top += 80
            Me.cmdAbbrechen.Left -= 80
            Me.cmdAbbrechen.Top += 80
            Me.cmd_in_Datei.Top -= 35
            Me.cmd_in_Datei.Left = Me.cmdOK.Left
            Me.cmd_in_Datei.Width = 184
            ' The grid loses the same 80 pixels of width and gets both scroll bars. The name
            ' column fills the space, while size and date size to their headers, each at least 50
            ' pixels wide.
            Me.GridDateien.Width -= 80
            Me.GridDateien.ScrollBars = ScrollBars.Both
            Me.Column1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCells Or Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
            Me.Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.HeaderText
            Me.Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.HeaderText
            Me.Column1.MinimumWidth = 50
            Me.Column2.MinimumWidth = 50
            Me.Column3.MinimumWidth = 50

            ' Labels get 70 pixels on portrait screens, and the longer captions are shortened to
            ' fit that width.
            Me.cmbDatenaustauschTyp.LabelWidth = 70
            Me.cmbCOMPort.LabelWidth = 70
            Me.cmbCOMParameter.LabelWidth = 70
            Me.cmbCOMParameter.Label = "Param.:"
            Me.txtAustauschdatei.LabelWidth = 70
            Me.txtAustauschVerzeichnis.LabelWidth = 70
            Me.txtAustauschVerzeichnis.Label = "Pfad:"
            Me.txtPNR_bis.LabelWidth = 70
            Me.txtPNR_von.LabelWidth = 70
            Me.cmbMittelungsoption.LabelWidth = 70
            Me.cmbMittelungsoption.Label = "Mittelung:"

            Me.txtPNR_nummerieren_ab.Label = "alpha. PNR nummer. ab:"
            Me.txtPNR_nummerieren_ab.LabelWidth = 160

            Me.chkVorhandeneMessungenEntfernen.Text = "vorhandene GPS-Messungen entf."
            Me.HeaderExportArt.LabelWidth = 70
            Me.rbExport_Meßwerte.Left -= 15
            Me.rbExport_Punkte.Left -= 15
            Me.rbExport_Punkte_und_Meßwerte.Left -= 15

            ' The file title starts a new line; the grid moves 16 down and grows 44 taller, and
            ' the delete checkbox moves 44 down and aligns with the grid's left edge.
            Me.Item2.Height += 4
            Me.ItemDateiTitel.NewLine = True
            Me.GridDateien.Top += 16
            Me.GridDateien.Height += 44
            Me.chkDateiNachImportLöschen.Top += 44
            Me.chkDateiNachImportLöschen.Left = Me.GridDateien.Left
        End If

    End Sub
End Class
