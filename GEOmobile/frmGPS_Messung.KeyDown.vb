' Handles every key press on the GPS measurement form through an ordered chain of early exits and
' branches. It first gives way to an open selection helper and to keys the DetailView already
' consumed, then turns the mapped tab key into a real Tab. Function keys follow: F2 toggles
' reading NMEA sentences from a text file and picks a matching antenna class, F3 toggles a log
' file, F6 opens the telemetry menu, F8/F9 switch tabs, F10 triggers the current page's accept
' button, F4 fills point numbers or heights, and F1 shows page help. Arrow and Tab keys move focus
' along a hand-built order of buttons and DetailView items that depends on the page. Form state
' such as the test and log flags, the stream fields, GPS_Antenne and DetailView1.Key_handled is
' read and changed here.
Option Explicit On

Imports System.IO
Imports NorbeTia.GNSS
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

#Region "Ereignisbehandlung Seite 1"

    ''' <summary>
    ''' The checks run in a fixed order, and each one that exits ends the handling of the key. Later
    ''' branches therefore see only keys that no earlier branch consumed. Two separate If chains
    ''' follow each other: the function-key chain and the navigation chain. A key that passes
    ''' through the first chain without an exit is tested again in the second.
    ''' </summary>
    Private Sub frmGPS_Messung_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'Ist ein moeglicherweise existierendes Auswahlhilfe-Formular aktiv, koennen aufgrund eines BUGs keine Tastendruecke abgearbeitet werden (Siehe Ereignisbehandlug im Auswahlhilfe-Formular)
        If _Auswahlhilfe_angezeigt Then
            Exit Sub
        End If

        '''''''''''''''''''''''''''''''
        'Wertet den Keydown der Tasten aus, welche nicht bereits in der Ereignisbehandlung der DetailView abgearbeitet worden sind (in Abhängigkeit vom Steuerelement (Edit, Button,Combo etc)
        '''''''''''''''''''''''''''''''
        If DetailView1.Key_handled = True Then
            ' The flag covers one key press only. It is reset before exiting so the next key is
            ' evaluated normally again.
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Only keys whose raw code is not Tab are checked here. The Tab produced by SendKeys below
        ' arrives with KeyCode Tab, so it skips this block and cannot loop back into it.
        If e.KeyCode <> Keys.Tab Then
            'Das Auslösen des im Android-Handy implementierten Tabulators muss hier für das PC-tool simuliert werden... näheres siehe Detailreference-Klasse
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                ' In SendKeys syntax, "+" is the Shift modifier, so Shift held on the mapped key
                ' becomes Shift+Tab. That synthetic key then runs through this handler like a
                ' normal Tab.
                Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
                Exit Sub
            End If
        End If

        'Mit der Home/Pos1 Taste kann auch die absolute Speicherposition festgelegt werden
        If DetailView1.CurrentPageIndex = 1 Then
            If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End Then
                ' When a text input is selected, the whole handler exits without marking the key
                ' handled. Home and End then keep their normal caret movement inside the field.
                If Detailview_Eingabefeld_selektiert(DetailView1) Then Exit Sub
                e.Handled = True
                If e.KeyCode = Keys.Home Then
                    ' The click handlers are called directly with the button as sender, so Home
                    ' and End act like pressing those buttons.
                    cmdLinksNeu_Click(cmdLinksNeu, New EventArgs)
                Else
                    cmdRechtsNeu_Click(cmdRechtsNeu, New EventArgs)
                End If
                Exit Sub
            End If
        End If

        ' For the remark field, F12 opens the on-screen keyboard with the current text and writes
        ' the returned text back into the field.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F12 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            e.Handled = True
            'ACHTUNG: Hotkey nicht in allen Formularen belegt
            'Messpunktbemerkung
            If DetailView1.SelectedItem Is txtBemerkungZielpunkt Then
                '''''''''''''''''''''''''''''''''''''''''''''
                'Keyboardeingabe ist bei exklusiev-Bildschirmtastatur über dem eigenen Eingabefeld möglich
                '''''''''''''''''''''''''''''''''''''''''''''
                '''''''''''''''''''''''''''''''''''''''''''''
                'EXTERN: Bildschirmtastatur Funktion
                '''''''''''''''''''''''''''''''''''''''''''''
                txtBemerkungZielpunkt.Text = Bildschirmtastatur_anzeigen(txtBemerkungZielpunkt.Beschreibung_OnScreen_Tastatur, txtBemerkungZielpunkt.Text, False, 0, "{0}", False, False, False, False)
                Exit Sub 'Alle Tasten abbrechen, weil doppeltes Anzeigen der Tastatur verhindert werden soll
            End If
        End If


        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F2 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            If _Bearbeiten_Modus Then Exit Sub
            ' The old state is kept so that the source switch, data clearing and antenna handling
            ' below run only when the choice actually changes.
            Dim frueherer_Wert As Boolean = _Daten_aus_Datei_Testmodus
            ' The list preselects the option that would toggle the current state (index 1 when
            ' active, index 0 when inactive). A result of 0 means "einschalten"; any other result
            ' switches the mode off.
            If Messagebox_mit_Auswahlliste_anzeigen("GPS - Daten aus Datei lesen: " & If(_Daten_aus_Datei_Testmodus, "aktiv", "inaktiv"), If(_Daten_aus_Datei_Testmodus, 1, 0), {"einschalten", "ausschalten"}, -1) = 0 Then
                _Daten_aus_Datei_Testmodus = True
                ' The shared flag GPS_Daten_werden_aus_Datei_eingelesen is kept equal to the form
                ' field in both branches.
                GPS_Daten_werden_aus_Datei_eingelesen = True
            Else
                _Daten_aus_Datei_Testmodus = False
                GPS_Daten_werden_aus_Datei_eingelesen = False
            End If
            If frueherer_Wert <> _Daten_aus_Datei_Testmodus Then
                ' Buffered positions from the previous source are discarded so that data from the
                ' antenna and from the file are never mixed. TrimExcess also releases the list's
                ' spare capacity.
                _GPS_Daten.Clear()
                _GPS_Daten.TrimExcess()

                If _Daten_aus_Datei_Testmodus Then
                    '''''''''''''''''''''''''''''''
                    'Aktiviert Die Dateimodus
                    '''''''''''''''''''''''''''''''
                    Dim Dateiname_für_GPS_Daten As String = Path.Combine(ProgrammPfad, "gps.txt")
                    ' If the file is missing both mode flags are set back to false and the configured
                    ' antenna is started again.
                    If Not File.Exists(Dateiname_für_GPS_Daten) Then
                        Messagebox_mit_Standardbuttons_anzeigen("Datei '" & Dateiname_für_GPS_Daten & "' ist nicht vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        _Daten_aus_Datei_Testmodus = False
                        GPS_Daten_werden_aus_Datei_eingelesen = False
                        ' The reference is cleared first so that GPS_Antenne holds nothing until
                        ' the configured type and interface have been activated again.
                        GPS_Antenne = Nothing
                        GPS_Antenne = myfrmParameter.GPS_Antenne_aktivieren(Parameter.GPS_Antennentyp, Parameter.GPS_Schnittstelle)
                    Else
                        ' The reader is stored in a form field rather than a local variable. It
                        ' uses the system default encoding, but a byte order mark in the file
                        ' overrides that.
                        _Daten_aus_Datei_StreamReader = New StreamReader(Dateiname_für_GPS_Daten, System.Text.Encoding.Default, True)
                        ' The combined test disconnects only an antenna that exists and is
                        ' currently connected; when GPS_Antenne is Nothing the inner check skips
                        ' the call.
                        If GPS_Antenne Is Nothing OrElse GPS_Antenne.Antenne_verbunden = True Then
                            If Not GPS_Antenne Is Nothing Then
                                GPS_Antenne.Antenne_trennen(False)
                            End If
                        End If

                        Dim Teilstring_bezeichner As String
                        Dim GPS_Daten_im_Text_vollständig As New List(Of String)
                        Dim GPS_Datenzeile As String

                        ' The first pass reads the whole file only to collect the distinct
                        ' sentence types it contains; the actual data is read later from the
                        ' rewound stream.
                        While (Not _Daten_aus_Datei_StreamReader.EndOfStream)
                            GPS_Datenzeile = _Daten_aus_Datei_StreamReader.ReadLine()
                            ' Text before a "$" that is not at the start is cut off and the rest
                            ' is trimmed. For example, "12:00:01 $GPGGA,..." becomes "$GPGGA,...".
                            ' Lines with "$" at index 0, or with no "$" at all, are left
                            ' unchanged.
                            If GPS_Datenzeile.IndexOf("$") >= 1 Then
                                GPS_Datenzeile = GPS_Datenzeile.Substring(GPS_Datenzeile.IndexOf("$")).Trim
                            End If
                            ' The length check guarantees that Substring(3, 3) stays in range.
                            ' Characters 3 to 5 are the sentence type after "$" and the two-letter
                            ' talker, so "$GPGGA,..." yields "GGA".
                            If GPS_Datenzeile.Length > 6 Then
                                Teilstring_bezeichner = GPS_Datenzeile.Substring(3, 3)
                                ' Each type is stored once, so the list holds at most one entry
                                ' per distinct three-letter code found in the file.
                                If Not GPS_Daten_im_Text_vollständig.Contains(Teilstring_bezeichner) Then
                                    GPS_Daten_im_Text_vollständig.Add(Teilstring_bezeichner)
                                End If
                            End If
                        End While
                        ' Rewinds the underlying stream to the file start, so later reads through
                        ' the stored reader begin at the first line again.
                        _Daten_aus_Datei_StreamReader.BaseStream.Seek(0, SeekOrigin.Begin)

                        'Antennentyp herausfinden
                        Dim Y As Integer
                        ' Four antenna classes are tried in this fixed order, and the first one
                        ' whose capability flags cover every sentence type in the file is kept. If
                        ' none matches, GPS_Antenne is left as the last candidate and the start
                        ' buttons keep their previous state.
                        For Y = 0 To 3

                            Select Case Y
                                Case 0
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Stonex_S9
                                Case 1
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Altus_APS3_V2
                                Case 2
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Stonex_S9_III
                                Case 3
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Alrinor_GS14
                            End Select
                            ' Passt starts True and is only ever cleared. Types outside the seven
                            ' listed codes do not affect the match, so a file with no recognised
                            ' type accepts the first candidate. Example: a file with GGA and GST
                            ' fails for a class whose KANN_GST is False, and the loop moves on to
                            ' the next class.
                            Dim Passt As Boolean = True

                            For i2 As Integer = 0 To GPS_Daten_im_Text_vollständig.Count - 1
                                Select Case GPS_Daten_im_Text_vollständig(i2)
                                    Case "GSV"
                                        If GPS_Antenne.KANN_GSV = False Then Passt = False
                                    Case "GSA"
                                        If GPS_Antenne.KANN_GSA = False Then Passt = False
                                    Case "GGA"
                                        If GPS_Antenne.KANN_GGA = False Then Passt = False
                                    Case "GGQ"
                                        If GPS_Antenne.KANN_GGQ = False Then Passt = False
                                    Case "RMC"
                                        If GPS_Antenne.KANN_RMC = False Then Passt = False
                                    Case "LLQ"
                                        If GPS_Antenne.KANN_LLQ = False Then Passt = False
                                    Case "GST"
                                        If GPS_Antenne.KANN_GST = False Then Passt = False
                                End Select
                                ' The first unsupported type rejects the candidate, so the
                                ' remaining types are not checked.
                                If Passt = False Then Exit For
                            Next
                            If Passt Then
                                ' Enabling the start buttons on all three measurement pages lets a
                                ' measurement run from the file data with the matched antenna
                                ' class.
                                cmdMessung_StartStop.Enabled = True
                                cmdMessung_StartStop_Absteckung.Enabled = True
                                cmdMessung_StartStop_SG.Enabled = True
                                Exit For
                            End If

                        Next
                    End If
                Else
                    '''''''''''''''''''''''''''''''
                    'Deaktiviert Die Dateimodus
                    '''''''''''''''''''''''''''''''
                    GPS_Antenne = Nothing
                    ' Leaving file mode brings back the antenna from the parameter form's
                    ' settings, then closes and releases the file reader.
                    GPS_Antenne = myfrmParameter.GPS_Antenne_aktivieren(Parameter.GPS_Antennentyp, Parameter.GPS_Schnittstelle)
                    If _Daten_aus_Datei_StreamReader IsNot Nothing Then _Daten_aus_Datei_StreamReader.Close()
                    _Daten_aus_Datei_StreamReader = Nothing
                End If

            End If

            '''''''''''''''''''''''''''
            'Wechselt zum ersten Pageindex (Peripherie + Allgemeine Daten) und setzt den Focus auf die erste anwenderfreundliche Komponente
            '''''''''''''''''''''''''''
            If DetailView1.CurrentPageIndex = 0 Or DetailView1.CurrentPageIndex = 1 Then
                ' On pages 0 and 1, focus returns to the point-number field of the DetailView; on
                ' page 2 it goes to the stakeout start button.
                DetailView1.SelectedItem = txtPNR_N
                DetailView1.Focus()
                txtPNR_N.SetFocus()
            ElseIf DetailView1.CurrentPageIndex = 2 Then
                cmdMessung_StartStop_Absteckung.Focus()
            End If
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F3 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            If _Bearbeiten_Modus Then Exit Sub
            ' F3 is ignored while file test mode is active, so logging and file replay are never
            ' switched on together by this key.
            If _Daten_aus_Datei_Testmodus Then Exit Sub
            Dim frueherer_Wert As Boolean = _Daten_Log_Modus
            ' As with F2, the toggling option is preselected, and only a result of 0 turns logging
            ' on.
            If Messagebox_mit_Auswahlliste_anzeigen("GPS - Logmodus: " & If(_Daten_Log_Modus, "aktiv", "inaktiv"), If(_Daten_Log_Modus, 1, 0), {"einschalten", "ausschalten"}, -1) = 0 Then
                _Daten_Log_Modus = True
            Else
                _Daten_Log_Modus = False
            End If
            If frueherer_Wert <> _Daten_Log_Modus Then
                '''''''''''''''''''''''''''''''
                'Aktiviert Den Logmodus
                '''''''''''''''''''''''''''''''
                If _Daten_Log_Modus Then
                    Dim Dateiname_fuer_GPS_Log As String = Path.Combine(ProgrammPfad, "gps_log.txt")
                    ' FileMode.Create starts a new, empty log file each time logging is switched
                    ' on. FileShare.ReadWrite lets other readers open the file while it is being
                    ' written.
                    _Daten_Log_Modus_FileStream = New FileStream(Dateiname_fuer_GPS_Log, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
                    _Daten_Log_Modus_StreamWriter = New StreamWriter(_Daten_Log_Modus_FileStream, System.Text.Encoding.Default)
                Else
                    '''''''''''''''''''''''''''''''
                    'Deaktiviert Den Logmodus
                    '''''''''''''''''''''''''''''''
                    If _Daten_Log_Modus_StreamWriter IsNot Nothing Then _Daten_Log_Modus_StreamWriter.Close()
                    If _Daten_Log_Modus_FileStream IsNot Nothing Then _Daten_Log_Modus_FileStream.Close()
                    _Daten_Log_Modus_StreamWriter = Nothing
                    _Daten_Log_Modus_FileStream = Nothing
                End If
            End If

            '''''''''''''''''''''''''''
            'Wechselt zum ersten Pageindex (Peripherie + Allgemeine Daten) und setzt den Focus auf die erste anwenderfreundliche Komponente
            '''''''''''''''''''''''''''
            If DetailView1.CurrentPageIndex = 0 Or DetailView1.CurrentPageIndex = 1 Then
                DetailView1.SelectedItem = txtPNR_N
                DetailView1.Focus()
                txtPNR_N.SetFocus()
            ElseIf DetailView1.CurrentPageIndex = 2 Then
                cmdMessung_StartStop_Absteckung.Focus()
            End If
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            If Messung_läuft = True Then
                '''''''''''''''''''''''''''''''''''''''
                'Die Messung darf nur time-out pausiert werden
                '''''''''''''''''''''''''''''''''''''''
                Beep()
                ' While a measurement is running, F6 only beeps and does nothing else.
                Exit Sub
            End If


            e.Handled = True
            'Funktionstasteneinstellung Telemetrie starten
            Dim frueher_selektiertes_Control As Renvaren.Controls.DetailView.Item 'Beim Verlassen des Formulars auf die frühere Aktive ID zurücksetzen
            ' The currently selected DetailView item is saved so that selection and focus can be
            ' restored after the telemetry menu closes.
            frueher_selektiertes_Control = DetailView1.SelectedItem
            Dim Event_abfangen As Boolean = False
            Zeige_TelemetrieTachymeter_Menü(Me, False, Event_abfangen)

            If Not frueher_selektiertes_Control Is Nothing Then
                DetailView1.SelectedItem = frueher_selektiertes_Control
                DetailView1.Focus()
                frueher_selektiertes_Control.SetFocus()
            End If
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            e.Handled = True
            'In Abhängigkeit vom aktiven Control und dem Keycode den bevorzugten Control wählen
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            e.Handled = True
            'In Abhängigkeit vom aktiven Control und dem Keycode den bevorzugten Control wählen
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste aus
            '''''''''''''''''''''''''''''''
            e.Handled = True
            ' F10 triggers the accept action of the current page, and only when its button is
            ' enabled: page 0 changes page, page 1 adds, page 2 accepts the stakeout, page 3
            ' accepts the axis stakeout. Page 4 has no such action.
            Select Case DetailView1.CurrentPageIndex
                Case 0
                    If cmdSeiteWechseln.Enabled = True Then
                        cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs) 'Achtung: Hier muss zusätzlich ein Button zum Seitenwechsel nach F10 existieren
                    End If
                Case 1
                    If cmdHinzu.Enabled = True Then
                        cmdHinzu_Click(cmdHinzu, New EventArgs)
                    End If
                Case 2
                    If cmdAbsteckung_Übernehmen.Enabled = True Then
                        cmdAbsteckung_Übernehmen_Click(cmdAbsteckung_Übernehmen, New EventArgs)
                    End If
                Case 3
                    If cmdSG_Übernehmen.Enabled = True Then
                        cmdSG_Übernehmen_Click(cmdSG_Übernehmen, New EventArgs)
                    End If
                Case 4
                    Exit Sub
            End Select
        ElseIf e.KeyData = Keys.Tab AndAlso DetailView1.Focused Then
            'Mit der Tab-Taste werden die bekannten Punktnummern vervollständigt

            If DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtPNR_Absteckung OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E Then
                ' For Neubestimmung the last argument is True. In both cases the handler exits
                ' here, so the Tab navigation below never runs for these four fields.
                If DetailView1.SelectedItem Is txtPNR_N AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                    '''''''''''''''''''''''''''''''''''''''''''''
                    'Bei Auswahl des Punktcodes in der Punktnummer ist es unverständlich, wenn ein TAB oder Zeilenumbruch erfolgt
                    'Darum wird bei Eingabe des TAB-Tasters der Punktcode in die Bemerkung geschoben und nur der Fokus auf das Bemerkungsfeld geschoben (nicht optimal, aber besser als nur das Verschieben des Fokus auf das Bemerkungsfeld)
                    '''''''''''''''''''''''''''''''''''''''''''''
                    e.Handled = True
                    PNR_Vervollständigen(True, False, True, True)
                    Exit Sub
                Else
                    '''''''''''''''''''''''''''''''''''''''''''''
                    'Punktnummer welche fertig vervollständigt worden ist, wie Font-Enter terminieren und das nächste Feld selektieren
                    '''''''''''''''''''''''''''''''''''''''''''''
                    e.Handled = True
                    PNR_Vervollständigen(True, False, True, False) 'Achtung: PNR kann mit dem TAB-Taster nur vervollständigt werden, wenn die seit der Eingabe letzten Zahlen bereits eindeutig sind (d.h. nicht PNR30 sondern PNR3) im Firmenmodus
                    Exit Sub
                End If
            End If
        End If

        ' AndAlso binds more tightly than OrElse, so this reads as Down (with or without Shift) or
        ' Tab without Shift. Tab in a DetailView field that is not a point-number field arrives
        ' here after passing the completion branch above.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Tab AndAlso e.Shift = False Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste Down aus, da dieser Wert nicht als Key BEvent der DEtailview weitergegebnen wird
            '''''''''''''''''''''''''''''''
            If Messung_läuft AndAlso (_Messung_im_Absteckungmodus OrElse _Messung_im_Achsabsteckungmodus) Then Exit Sub
            If DetailView1.Focused Then
                ' While a combobox dropdown is open, Down is left unhandled so the list can move
                ' its own selection.
                If e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then
                    Exit Sub
                Else
                    e.Handled = True
                    ' Inside the DetailView, Down and Tab go to the next item through
                    ' Nächstes_Control instead of the DetailView's own handling.
                    Nächstes_Control()
                    Exit Sub
                End If
            Else
                ' Down order among the point buttons: LinksNeu to RechtsNeu to Hinzu to Löschen.
                ' From Löschen it goes to cmbPunktcode, or to txtPNR_N when the point code box is
                ' disabled.
                If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                    If cmdHinzu.Focused Then
                        cmdLöschen.Focus()
                        e.Handled = True
                    ElseIf cmdLinksNeu.Focused Then
                        cmdRechtsNeu.Focus()
                        e.Handled = True
                    ElseIf cmdLöschen.Focused Then
                        If cmbPunktcode.Enabled Then
                            cmbPunktcode.SetFocus()
                        Else
                            txtPNR_N.SetFocus()
                        End If
                        e.Handled = True
                    ElseIf cmdRechtsNeu.Focused Then
                        cmdHinzu.Focus()
                        e.Handled = True
                    End If
                    If e.Handled Then
                        Exit Sub
                    End If
                ElseIf cmdAGLinienarten.Focused Then
                    ' Down order among the AG buttons prefers the next enabled button and ends at
                    ' cmdLinksNeu when none of them is enabled.
                    If cmdAGDialog.Enabled Then
                        cmdAGDialog.Focus()
                    Else
                        cmdLinksNeu.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdAGLinienfunktion.Focused Then
                    If cmdAGBogenfunktion.Enabled Then
                        cmdAGBogenfunktion.Focus()
                    ElseIf cmdAGLinienarten.Enabled Then
                        cmdAGLinienarten.Focus()
                    ElseIf cmdAGDialog.Enabled Then
                        cmdAGDialog.Focus()
                    Else
                        cmdLinksNeu.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdAGBogenfunktion.Focused Then
                    If cmdAGLinienarten.Enabled Then
                        cmdAGLinienarten.Focus()
                    ElseIf cmdAGDialog.Enabled Then
                        cmdAGDialog.Focus()
                    Else
                        cmdLinksNeu.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdAGDialog.Focused Then
                    cmdLinksNeu.Focus()
                ElseIf cmdMessung_StartStop.Focused Then
                    ' The DetailView must receive focus before the item's SetFocus, so that the
                    ' antenna height field is actually focused.
                    DetailView1.Focus()
                    txtAntennenhöhe.SetFocus()
                    e.Handled = True
                    Exit Sub
                ElseIf cmdXYZ.Focused Then
                    DetailView1.SelectedItem = txtBemerkungZielpunkt
                    txtBemerkungZielpunkt.SetFocus()
                    e.Handled = True
                    Exit Sub
                ElseIf cmdMessung_StartStop_SG.Focused OrElse cmdSG_Übernehmen.Focused OrElse cmdSG_Abbrechen.Focused Then
                    ' Axis stakeout page: Start/Stop goes to the antenna height field, Übernehmen
                    ' goes to Abbrechen, and Abbrechen wraps round to the axis combobox.
                    If cmdMessung_StartStop_SG.Focused Then
                        e.Handled = True
                        DetailView1.SelectedItem = txtAchsabsteckung_Antennenhöhe
                        DetailView1.Focus()
                        txtAchsabsteckung_Antennenhöhe.SetFocus()
                        Exit Sub
                    ElseIf cmdSG_Übernehmen.Focused Then
                        cmdSG_Abbrechen.Focus()
                        e.Handled = True
                        Exit Sub
                    ElseIf cmdSG_Abbrechen.Focused Then
                        e.Handled = True
                        cmbAchse.SetFocus()
                        Exit Sub
                    End If
                ElseIf cmdAchse_Hinzu.Focused OrElse cmdAchse_Löschen.Focused OrElse cmdAchse_Maße.Focused Then
                    ' Axis buttons: Hinzu goes to Löschen, Löschen goes to Maße, and Maße
                    ' continues to the start point field txtSG_Punkt_A.
                    If cmdAchse_Hinzu.Focused Then
                        cmdAchse_Löschen.Focus()
                        e.Handled = True
                    ElseIf cmdAchse_Löschen.Focused Then
                        cmdAchse_Maße.Focus()
                        e.Handled = True
                    ElseIf cmdAchse_Maße.Focused Then
                        e.Handled = True
                        DetailView1.SelectedItem = txtSG_Punkt_A
                        DetailView1.Focus()
                        txtSG_Punkt_A.SetFocus()
                        Exit Sub
                    End If
                ElseIf cmdMessung_StartStop_Absteckung.Focused OrElse cmdAbsteckung_Übernehmen.Focused OrElse cmdAbsteckung_Abbrechen.Focused Then
                    ' Stakeout page: Start/Stop goes to the antenna height field, Übernehmen goes
                    ' to Abbrechen. Abbrechen goes to the point number field, or back to
                    ' Start/Stop when that field is disabled.
                    If cmdMessung_StartStop_Absteckung.Focused Then
                        DetailView1.SelectedItem = txtAbsteckung_Antennenhöhe
                        DetailView1.Focus()
                        txtAbsteckung_Antennenhöhe.SetFocus()
                    ElseIf cmdAbsteckung_Übernehmen.Focused Then
                        cmdAbsteckung_Abbrechen.Focus()
                    ElseIf cmdAbsteckung_Abbrechen.Focused Then
                        If txtPNR_Absteckung.Enabled Then
                            DetailView1.SelectedItem = txtPNR_Absteckung
                            DetailView1.Focus()
                            txtPNR_Absteckung.SetFocus()
                        Else
                            cmdMessung_StartStop_Absteckung.Focus()
                        End If
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdPunktverschub.Focused Then
                    ' From the point shift button, focus goes to the stakeout start button when it
                    ' is enabled, otherwise to the stakeout point number field.
                    If cmdMessung_StartStop_Absteckung.Enabled Then
                        cmdMessung_StartStop_Absteckung.Focus()
                    Else
                        DetailView1.SelectedItem = txtPNR_Absteckung
                        DetailView1.Focus()
                        txtPNR_Absteckung.SetFocus()
                    End If
                    e.Handled = True
                    Exit Sub
                End If
            End If

        ElseIf e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste Down aus, da dieser Wert nicht als Key BEvent der DEtailview weitergegebnen wird
            '''''''''''''''''''''''''''''''
            If Messung_läuft AndAlso (_Messung_im_Absteckungmodus OrElse _Messung_im_Achsabsteckungmodus) Then Exit Sub
            If DetailView1.Focused Then
                ' With an open dropdown, Up is left to the combobox list, just as Down is.
                If e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then
                    Exit Sub
                Else
                    ' Up leaves the DetailView and goes to cmdLöschen when the point code box is
                    ' selected, or when txtPNR_N is selected while the point code box is disabled.
                    ' Otherwise Vorheriges_Control moves to the previous item.
                    If DetailView1.SelectedItem Is cmbPunktcode OrElse (DetailView1.SelectedItem Is txtPNR_N AndAlso cmbPunktcode.Enabled = False) Then
                        '''''''''''''''''''''''''''''''''''''
                        'Wenn der Focus auf die Controls Bemerkung / Punktcode $ Punktnummer ist und Punktcode deaktiviert ist, dann soll statt der Detailview der Hinzu-Button selektiert werden
                        '''''''''''''''''''''''''''''''''''''
                        cmdLöschen.Focus()
                        e.Handled = True
                        Exit Sub
                    Else
                        e.Handled = True
                        Vorheriges_Control()
                        Exit Sub
                    End If
                End If
            Else
                If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdLöschen.Focused OrElse cmdRechtsNeu.Focused Then
                    ' Up reverses the Down order among the point buttons. Each step happens only
                    ' if the target button is visible; if it is not, the key stays unhandled and
                    ' the handler carries on.
                    If cmdHinzu.Focused Then
                        If cmdRechtsNeu.Visible Then
                            cmdRechtsNeu.Focus()
                            e.Handled = True
                        End If
                    ElseIf cmdLinksNeu.Focused Then
                        ' Topography mode index 1 sends Up from LinksNeu to the last enabled AG
                        ' button. Any other mode sends it to cmbOA. If no target is enabled the
                        ' handler beeps, but the key is still marked handled.
                        If cmbTopografieModus.SelectedIndex = 1 Then
                            If cmdAGDialog.Enabled Then
                                cmdAGDialog.Focus()
                            ElseIf cmdAGLinienarten.Enabled Then
                                cmdAGLinienarten.Focus()
                            ElseIf cmdAGBogenfunktion.Enabled Then
                                cmdAGBogenfunktion.Focus()
                            ElseIf cmdAGLinienfunktion.Enabled Then
                                cmdAGLinienfunktion.Focus()
                            Else
                                Beep()
                            End If
                        Else
                            If cmbOA.Enabled Then
                                DetailView1.Focus()
                                DetailView1.SelectedItem = cmbOA
                            Else
                                Beep()
                            End If

                        End If
                        e.Handled = True
                    ElseIf cmdLöschen.Focused Then
                        If cmdHinzu.Visible Then
                            cmdHinzu.Focus()
                            e.Handled = True
                        End If
                    ElseIf cmdRechtsNeu.Focused Then
                        If cmdLinksNeu.Visible Then
                            cmdLinksNeu.Focus()
                            e.Handled = True
                        End If
                    End If
                    If e.Handled Then
                        Exit Sub
                    End If
                ElseIf cmdAGLinienarten.Focused Then
                    ' Up among the AG buttons steps back through the enabled ones and falls back
                    ' to the height field txtSH in the DetailView.
                    If cmdAGBogenfunktion.Enabled Then
                        cmdAGBogenfunktion.Focus()
                    ElseIf cmdAGLinienfunktion.Enabled Then
                        cmdAGLinienfunktion.Focus()
                    Else
                        DetailView1.Focus()
                        DetailView1.SelectedItem = txtSH
                    End If
                    e.Handled = True
                ElseIf cmdAGBogenfunktion.Focused Then
                    cmdAGLinienfunktion.Focus()
                    e.Handled = True
                ElseIf cmdAGLinienfunktion.Focused Then
                    DetailView1.Focus()
                    DetailView1.SelectedItem = txtSH
                    e.Handled = True
                ElseIf cmdAGDialog.Focused Then
                    If cmdAGLinienarten.Enabled Then
                        cmdAGLinienarten.Focus()
                    ElseIf cmdAGBogenfunktion.Enabled Then
                        cmdAGBogenfunktion.Focus()
                    ElseIf cmdAGLinienfunktion.Enabled Then
                        cmdAGLinienfunktion.Focus()
                    Else
                        DetailView1.Focus()
                        DetailView1.SelectedItem = txtSH
                    End If
                    e.Handled = True
                ElseIf cmdMessung_StartStop.Focused Then
                    ' From the measurement start button, Up prefers txtPNR_N, then cmbPunktcode.
                    ' When both are disabled it goes to cmdLöschen.
                    DetailView1.Focus()
                    If txtPNR_N.Enabled Then
                        DetailView1.SelectedItem = txtPNR_N
                        txtPNR_N.SetFocus()
                    ElseIf cmbPunktcode.Enabled Then
                        DetailView1.SelectedItem = cmbPunktcode
                        cmbPunktcode.SetFocus()
                    Else
                        cmdLöschen.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdXYZ.Focused Then
                    ' Focus goes back to the start button only when that button is both visible
                    ' and enabled; if neither target applies, the key is still marked handled and
                    ' focus stays where it is.
                    If cmdMessung_StartStop.Visible AndAlso cmdMessung_StartStop.Enabled Then
                        cmdMessung_StartStop.Focus()
                    ElseIf txtPNR_N.Enabled Then
                        txtPNR_N.SetFocus()
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdMessung_StartStop_SG.Focused OrElse cmdSG_Übernehmen.Focused OrElse cmdSG_Abbrechen.Focused Then
                    ' Up on the axis stakeout page reverses the Down order: Start/Stop goes to the
                    ' end point field, Übernehmen to the remark field, and Abbrechen to
                    ' Übernehmen.
                    If cmdMessung_StartStop_SG.Focused Then
                        e.Handled = True
                        DetailView1.SelectedItem = txtSG_Punkt_E
                        DetailView1.Focus()
                        txtSG_Punkt_E.SetFocus()
                        Exit Sub
                    ElseIf cmdSG_Übernehmen.Focused Then
                        e.Handled = True
                        DetailView1.SelectedItem = txtAchsabsteckung_Bemerkung
                        DetailView1.Focus()
                        txtAchsabsteckung_Bemerkung.SetFocus()
                        Exit Sub
                    ElseIf cmdSG_Abbrechen.Focused Then
                        cmdSG_Übernehmen.Focus()
                        e.Handled = True
                        Exit Sub
                    End If
                ElseIf cmdAchse_Hinzu.Focused OrElse cmdAchse_Löschen.Focused OrElse cmdAchse_Maße.Focused Then
                    ' Axis button order reversed: Hinzu goes to the axis combobox, Löschen to
                    ' Hinzu, and Maße to Löschen.
                    If cmdAchse_Hinzu.Focused Then
                        e.Handled = True
                        cmbAchse.SetFocus()
                    ElseIf cmdAchse_Löschen.Focused Then
                        cmdAchse_Hinzu.Focus()
                        e.Handled = True
                    ElseIf cmdAchse_Maße.Focused Then
                        cmdAchse_Löschen.Focus()
                        e.Handled = True
                    End If
                ElseIf cmdMessung_StartStop_Absteckung.Focused OrElse cmdAbsteckung_Übernehmen.Focused OrElse cmdAbsteckung_Abbrechen.Focused Then
                    ' Stakeout page reversed: Start/Stop goes to the point number field (or
                    ' Abbrechen if that field is disabled), Übernehmen goes to the remark field.
                    ' Abbrechen goes to Übernehmen, or to the remark field when Übernehmen is
                    ' disabled.
                    If cmdMessung_StartStop_Absteckung.Focused Then
                        If txtPNR_Absteckung.Enabled Then
                            DetailView1.SelectedItem = txtPNR_Absteckung
                            DetailView1.Focus()
                            txtPNR_Absteckung.SetFocus()
                        Else
                            cmdAbsteckung_Abbrechen.Focus()
                        End If
                    ElseIf cmdAbsteckung_Übernehmen.Focused Then
                        DetailView1.SelectedItem = txtAbsteckung_Bemerkung
                        DetailView1.Focus()
                        txtAbsteckung_Bemerkung.SetFocus()
                    ElseIf cmdAbsteckung_Abbrechen.Focused Then
                        If cmdAbsteckung_Übernehmen.Enabled Then
                            cmdAbsteckung_Übernehmen.Focus()
                        Else
                            DetailView1.SelectedItem = txtAbsteckung_Bemerkung
                            DetailView1.Focus()
                            txtAbsteckung_Bemerkung.SetFocus()
                        End If
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf cmdPunktverschub.Focused Then
                    DetailView1.SelectedItem = txtPNR_Absteckung
                    DetailView1.Focus()
                    txtPNR_Absteckung.SetFocus()
                    e.Handled = True
                    Exit Sub
                End If
            End If


        ElseIf e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Left Then
            '''''''''''''''''''''''''''''''
            'Wertet die Funktionstaste Right/Left aus, da dieser Wert nicht als Key BEvent der DEtailview weitergegebnen wird
            '''''''''''''''''''''''''''''''
            If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                ' Left cycles the point buttons LinksNeu, Löschen, Hinzu, RechtsNeu and back to
                ' LinksNeu; Right runs the same ring in the opposite direction. The DetailView
                ' selection is cleared so that no item looks selected while a button has focus.
                e.Handled = True
                If e.KeyCode = Keys.Left Then
                    If cmdLinksNeu.Focused Then
                        cmdLöschen.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdRechtsNeu.Focused Then
                        cmdLinksNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdHinzu.Focused Then
                        cmdRechtsNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdLöschen.Focused Then
                        cmdHinzu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                Else
                    If cmdLöschen.Focused Then
                        cmdLinksNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdHinzu.Focused Then
                        cmdLöschen.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdRechtsNeu.Focused Then
                        cmdHinzu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdLinksNeu.Focus Then
                        cmdRechtsNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                End If
            End If
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
            ' F4 on a point-number field runs the same handler as that field's point button,
            ' passing the matching button as sender.
            If DetailView1.SelectedItem Is txtPNR_N Then
                cmdPNR_Clicked(cmdPNR_N, Nothing)
            ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
                cmdPNR_Clicked(cmdPNR_Absteckung, Nothing)
            ElseIf DetailView1.SelectedItem Is txtSG_Punkt_A Then
                cmdPNR_Clicked(cmdSG_Punkt_A, Nothing)
            ElseIf DetailView1.SelectedItem Is txtSG_Punkt_E Then
                cmdPNR_Clicked(cmdSG_Punkt_E, Nothing)
            ElseIf DetailView1.SelectedItem Is txtSG_Punkt_N Then
                cmdPNR_Clicked(cmdSG_Punkt_N, Nothing)
            ElseIf DetailView1.SelectedItem Is txtSH Then
                ' The height stored for the point number in txtPNR_N is looked up. A result of 0
                ' is treated as not found and empties the field, so a stored height of exactly 0
                ' also clears it.
                Dim wert As Double = Höhe_zu_PNR_anhand_Punktspeicher(txtPNR_N.Text)
                If Not wert = 0 Then
                    txtSH.Value = wert
                    ' Selecting the whole value lets the next typed input replace the looked-up
                    ' height.
                    txtSH.SelectionStart = 0
                    txtSH.SelectionLength = txtSH.Text.Length
                Else
                    txtSH.Text = ""
                End If
            Else
                ' On any other DetailView item, F4 opens the selection helper.
                Auswahlhilfe_anzeigen()
            End If
        ElseIf e.KeyCode = Keys.End Then
            'In Abhängigkeit vom aktiven Control und dem Keycode den bevorzugten Control wählen
            If Detailview_Eingabefeld_selektiert(DetailView1) = True Then
                'ASCII-Wert in Abhängigkeit vom Edit auswerten (Edit mit tlw. Selektion das übliche Verhalten
            Else
                'sonst das bevorzugt gewählte Control selektieren
                Select Case DetailView1.CurrentPageIndex
                    ' Outside input fields, End jumps to the page's preferred final control. On
                    ' page 3 this is Übernehmen when it is enabled, otherwise Abbrechen.
                    Case 0
                        DetailView1.SelectedItem = cmdSeiteWechseln
                        DetailView1.Focus()
                        cmdSeiteWechseln.SetFocus()
                    Case 1
                        cmdHinzu.Focus()
                    Case 2
                        cmdAbsteckung_Abbrechen.Focus()
                    Case 3
                        If cmdSG_Übernehmen.Enabled Then
                            cmdSG_Übernehmen.Focus()
                        Else
                            cmdSG_Abbrechen.Focus()
                        End If
                End Select
                e.Handled = True
            End If
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            e.Handled = True
            ' F1 opens the help text for the current page from an RTF file; page indexes outside 0
            ' to 4 show nothing, but the key is still marked handled.
            If DetailView1.CurrentPageIndex = 0 Then
                RTF_anzeigen("GPS_Verbindung.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 1 Then
                RTF_anzeigen("GPS_Zielpunkte.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 2 Then
                RTF_anzeigen("GPS_Absteckung.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 3 Then
                RTF_anzeigen("GPS_Achsabsteckung.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 4 Then
                RTF_anzeigen("GPS_SkyPlot.rtf", Me, Nothing)
            End If
        End If

    End Sub

#End Region

End Class
