' Runs the GNSS page of the parameter form. It builds an antenna driver from the chosen antenna
' type and interface, and shows, hides and enables page items according to what that antenna
' supports. It also hosts the general GNSS settings in a borderless overlay, runs the antenna base
' configuration and queries mountpoint lists. Settings are handed to drivers through the shared
' GNSS.ParameterGNSS values, which GPS_Antenne_aktivieren fills after resolving the driver. Key
' events on the one overlay are routed by whichever display flag is set, and
' _cmbGNSS_Antenne_Changed holds back a page rebuild until the antenna combobox loses focus.
Imports System.Threading
Imports NorbeTia

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

#Region "Deklarationen"

    ''' <summary>
    ''' One overlay hosts the settings controls. WithEvents lets its KeyDown and KeyPress reach the
    ''' handlers below, which forward them to the control whose display flag is set.
    ''' </summary>
    Private WithEvents _OverlayForm As MideVo_Controls.NorbeTia_OverlayForm

#End Region

#Region "Main"

#End Region

#Region "Routinen"

    ''' <summary>
    ''' Returns the resolved driver, or Nothing if the type is unknown. A driver that is found but
    ''' not unique is returned without any of the settings below. After an exception the error
    ''' dialog is shown and the partly configured driver is still returned.
    ''' </summary>
    Public Function GPS_Antenne_aktivieren(ByVal Antennentyp As String, ByVal Schnittstelle As String) As GNSS.GNSS_Antenne_Basis
        Dim _GPS_Antenne As GNSS.GNSS_Antenne_Basis = Nothing
        Try
            Dim _eindeutig As Boolean = True
            _GPS_Antenne = GPS_Antenne_zu_Antennentyp(Antennentyp, _eindeutig)
            If _eindeutig AndAlso _GPS_Antenne IsNot Nothing Then
                ' The values written here are shared static settings in GNSS.ParameterGNSS, not
                ' fields of the driver. They only take effect when the type resolved uniquely.
                GNSS.ParameterGNSS.Spezielle_Einstellung(GNSS.ParameterGNSS.eSpezielle_Einstellung.GPS_Elevationswinkel) = Parameter.GPS_Elevationswinkel
                GNSS.ParameterGNSS.Spezielle_Einstellung(GNSS.ParameterGNSS.eSpezielle_Einstellung.GPS_RefNetworkType) = INI_Wert_lesen(INIWert.GPS_RefNetworkType)
                GNSS.ParameterGNSS.Spezielle_Einstellung(GNSS.ParameterGNSS.eSpezielle_Einstellung.Alrinor_StaticMode) = INI_Wert_lesen(INIWert.Alrinor_StaticMode)
                GNSS.ParameterGNSS.Spezielle_Einstellung(GNSS.ParameterGNSS.eSpezielle_Einstellung.DORTATOR_GRIL_Refernzantenne) = INI_Wert_lesen(INIWert.DORTATOR_GRIL_Referenzantenne)
                GNSS.ParameterGNSS.Spezielle_Einstellung(GNSS.ParameterGNSS.eSpezielle_Einstellung.TPSDK_ControllerInternet) = INI_Wert_lesen(INIWert.TPSDK_ControllerInternet)
                GNSS.ParameterGNSS.Verbindung.Bluetooth_DeviceAddress = Parameter.Bluetooth_DeviceAddress_GPS
                GNSS.ParameterGNSS.Verbindung.Bluetooth_DeviceName = Parameter.Bluetooth_DeviceName_GPS
                GNSS.ParameterGNSS.Verbindung.Verbindungsart = GNSS.ParameterGNSS.Verbindung.eVerbindungsart.seriell
                ' A missing port is treated as Bluetooth. The default seriell set above is
                ' overridden here.
                If Schnittstelle Is Nothing OrElse Schnittstelle = Text_Bluetooth Then
                    GNSS.ParameterGNSS.Verbindung.Verbindungsart = GNSS.ParameterGNSS.Verbindung.eVerbindungsart.Bluetooth
                    _GPS_Antenne.Verbindungsart = GNSS.GNSS_Antenne_Basis.mögliche_Verbindungsarten.Bluetooth
                Else
                    ' Any other interface string is taken as the name of a COM port, for example
                    ' "COM3".
                    _GPS_Antenne.Verbindungsart = GNSS.GNSS_Antenne_Basis.mögliche_Verbindungsarten.COMPort
                    _GPS_Antenne.COMPort = Schnittstelle
                End If
            End If
            ' The internal receiver's COM port is written even when the antenna type did not
            ' resolve.
            GNSS.ParameterGNSS.Spezielle_Einstellung(GNSS.ParameterGNSS.eSpezielle_Einstellung.internes_GPS_COM_Port) = INI_Wert_lesen(INIWert.internes_GPS_COM_Port)
        Catch ex As Exception
            Call Fehlerdialog(ex, "Fehler beim Initialisieren des GPS-Antennentreibers!")
        End Try
        Return _GPS_Antenne
    End Function

    ''' <summary>
    ''' Reads the antenna combobox, so an item must be selected. The three capability flags below
    ''' decide what is shown and enabled, and an unresolved type counts as having none of them.
    ''' </summary>
    Private Sub GNSS_Seite_anhand_Antenne_aufbauen()
        Dim _Antennentyp As String = cmbGNSS_Antenne.SelectedItem.ToString
        Dim _eindeutig As Boolean
        ' Uses the static lookup on GNSS_Antenne_Basis rather than the form's
        ' GPS_Antenne_zu_Antennentyp. The uniqueness result is not checked here.
        Dim _GPS_Antenne As GNSS.GNSS_Antenne_Basis = GNSS.GNSS_Antenne_Basis.GNSS_Antenne_zu_Antennentyp(_Antennentyp, _eindeutig)
        Dim _Schnittstelle_konfigurierbar As Boolean = (_GPS_Antenne IsNot Nothing AndAlso _GPS_Antenne.Schnittstelle_konfigurierbar)
        Dim _Antenne_stellt_RTK_Profil_zur_Verfügung As Boolean = (_GPS_Antenne IsNot Nothing AndAlso _GPS_Antenne.NTRIP_Verbindung_konfigurierbar)
        Dim _hat_eigene_Verbindungseinstellungen As Boolean = (_GPS_Antenne IsNot Nothing AndAlso _GPS_Antenne.hat_eigenen_Verbindungseinstellungen_Dialog)
        ' Lokaler Internetzugang disables the internet-profile controls. With no antenna they stay
        ' disabled.
        Dim _lokaler_Internetzugang As Boolean
        If _GPS_Antenne Is Nothing Then
            _lokaler_Internetzugang = True
        Else
            Select Case _GPS_Antenne.Antennentyp
                ' This range relies on the declared order of mögliche_Antennentypen. Any member
                ' added between BRIMETO_R10 and DORTATOR_GRIL_Referenzantennensensor also
                ' takes its internet setting from TPSDK_ControllerInternet.
                Case GNSS.GNSS_Antenne_Basis.mögliche_Antennentypen.BRIMETO_R10 To GNSS.GNSS_Antenne_Basis.mögliche_Antennentypen.DORTATOR_GRIL_Referenzantennensensor
                    ' Only the exact INI string "1" counts as local internet. Any other value,
                    ' including an empty one, enables the profile controls.
                    _lokaler_Internetzugang = (INI_Wert_lesen(INIWert.TPSDK_ControllerInternet) = "1")
                Case Else
                    ' Antennas outside the range use local internet exactly when they provide no
                    ' RTK profile.
                    _lokaler_Internetzugang = Not _Antenne_stellt_RTK_Profil_zur_Verfügung
            End Select
        End If

        ' The interface items span from cmbGNSS_Schnittstelle to
        ' cmdGNSS_Schnittstelle_Konfigurieren in DetailView1 order. The placeholder inside that
        ' span is skipped, so it stays visible and its height is not counted.
        Dim _Index_aktuelleItemh As Integer
        Dim _Höhe_Ausgeblendetes As Integer
        For _Index_aktuelleItemh = cmbGNSS_Schnittstelle.Index To cmdGNSS_Schnittstelle_Konfigurieren.Index
            If DetailView1.Items.Item(_Index_aktuelleItemh) IsNot ItemGNSS_Platzhalter Then
                With DetailView1.Items(_Index_aktuelleItemh)
                    .Visible = _Schnittstelle_konfigurierbar
                    ' Only hidden items with NewLine set add height, because items sharing a row
                    ' take up no extra height. Two hidden rows of 20 and 30 give 50.
                    If Not .Visible AndAlso .NewLine Then _Höhe_Ausgeblendetes += .Height
                End With
            End If
        Next
        ' The RTK block runs from ItemGNSS_Trenner_1 to Item25 by index, so moving items in the
        ' DetailView changes what is hidden here.
        For _Index_aktuelleItemh = ItemGNSS_Trenner_1.Index To Item25.Index
            With DetailView1.Items(_Index_aktuelleItemh)
                .Visible = _Antenne_stellt_RTK_Profil_zur_Verfügung
                If Not .Visible AndAlso .NewLine Then _Höhe_Ausgeblendetes += .Height
            End With
        Next
        If _hat_eigene_Verbindungseinstellungen Then
            cmdGNSS_Verbindung.Visible = True
            ' A shown connection button takes up space, so its height is taken off the
            ' placeholder.
            _Höhe_Ausgeblendetes -= cmdGNSS_Verbindung.Height
        Else
            cmdGNSS_Verbindung.Visible = False
        End If
        ' The placeholder takes up the space that hidden items leave free. Hidden rows of 20 and
        ' 30 with a 25-high connection button visible give a height of 25.
        ItemGNSS_Platzhalter.Height = _Höhe_Ausgeblendetes
        ' Runs after the visibility loops and sets Enabled on the interface controls as well.
        ' cmbGNSS_Schnittstelle_Changed later writes the configure button's Enabled again, and the
        ' last writer wins.
        cmbGNSS_Schnittstelle.Enabled = _Schnittstelle_konfigurierbar
        cmdGNSS_Schnittstelle_Konfigurieren.Enabled = _Schnittstelle_konfigurierbar
        cmbGNSS_Internetzugang.Enabled = Not _lokaler_Internetzugang
        cmdGNSS_INET_neu.Enabled = Not _lokaler_Internetzugang
        cmdGNSS_INET_bearbeiten.Enabled = Not _lokaler_Internetzugang
        cmdGNSS_INET_löschen.Enabled = Not _lokaler_Internetzugang
        cmbGNSS_RTK_Profil.Enabled = _Antenne_stellt_RTK_Profil_zur_Verfügung
        cmdGNSS_RTK_neu.Enabled = _Antenne_stellt_RTK_Profil_zur_Verfügung
        cmdGNSS_RTK_bearbeiten.Enabled = _Antenne_stellt_RTK_Profil_zur_Verfügung
        cmdGNSS_RTK_löschen.Enabled = _Antenne_stellt_RTK_Profil_zur_Verfügung
    End Sub

#End Region

#Region "Events"

    Private Sub cmbGNSS_Antenne_Changed(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbGNSS_Antenne.Changed
        ' While the user is working in the visible combobox, only a flag is set, so the page is
        ' rebuilt once on LostFocus rather than on every change. Changes made in code, or while
        ' the form is hidden, rebuild at once.
        If DetailView1.SelectedItem Is cmbGNSS_Antenne AndAlso Me.Visible Then
            _cmbGNSS_Antenne_Changed = True
        Else
            Call GNSS_Seite_anhand_Antenne_aufbauen()
        End If
    End Sub

    Private Sub cmbGNSS_Antenne_GotFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbGNSS_Antenne.GotFocus
        ' Clearing the flag on focus means only changes made during this focus visit trigger a
        ' rebuild.
        _cmbGNSS_Antenne_Changed = False
    End Sub

    Private Sub cmbGNSS_Antenne_LostFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbGNSS_Antenne.LostFocus
        ' Rebuilds once at most, then clears the flag so a later LostFocus without a change does
        ' nothing.
        If _cmbGNSS_Antenne_Changed Then Call GNSS_Seite_anhand_Antenne_aufbauen()
        _cmbGNSS_Antenne_Changed = False
    End Sub

    Private Sub cmbGNSS_Schnittstelle_Changed(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbGNSS_Schnittstelle.Changed
        If cmbGNSS_Schnittstelle.SelectedItem IsNot Nothing Then
            If cmbGNSS_Schnittstelle.SelectedItem.ToString = Text_Bluetooth Then
                ' Bluetooth configuration needs an antenna selected past index 0. Index 0 or no
                ' selection (-1) leaves the button disabled.
                cmdGNSS_Schnittstelle_Konfigurieren.Enabled = cmbGNSS_Antenne.SelectedIndex > 0
            ElseIf cmbGNSS_Antenne.SelectedItem IsNot Nothing AndAlso
            GNSS.GNSS_Antenne_Basis.GNSS_Index_zu_gewähltem_Antennentyp(cmbGNSS_Antenne.SelectedItem.ToString) = GNSS.GNSS_Antenne_Basis.mögliche_Antennentypen.EXTERNE_NMEA_DATEN Then
                ' Of the non-Bluetooth interfaces, only the EXTERNE_NMEA_DATEN antenna type can be
                ' configured.
                cmdGNSS_Schnittstelle_Konfigurieren.Enabled = True
            Else
                cmdGNSS_Schnittstelle_Konfigurieren.Enabled = False
            End If
        Else
            cmdGNSS_Schnittstelle_Konfigurieren.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the general settings control as if modal. The loop below pumps messages until the
    ''' control sets a DialogResult, and values are written back only on OK.
    ''' </summary>
    Private Sub cmdGNSS_Einstellungen_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdGNSS_Einstellungen.Clicked
        Try
            ' The flag routes the overlay's key events to this control and must be reset on every
            ' exit path, which the code after End Try does.
            _GNSS_allgemeine_Einstellungen_werden_angezeigt = True
            Call Cursor_Waitcursor()
            Application.DoEvents()
            _OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm
            ' KeyPreview makes the overlay raise key events before its child control does, so the
            ' handlers below can forward them.
            _OverlayForm.KeyPreview = True
            ' A control left over from an earlier run is disposed before a fresh one is made.
            If _ctrlGNSS_allgemeine_Einstellungen IsNot Nothing Then _ctrlGNSS_allgemeine_Einstellungen.Dispose()
            _ctrlGNSS_allgemeine_Einstellungen = New ctrlGNSS_allgemeine_Einstellungen
            _ctrlGNSS_allgemeine_Einstellungen.Location = zentrierte_Location_für_Control(_ctrlGNSS_allgemeine_Einstellungen, Nothing)
            _ctrlGNSS_allgemeine_Einstellungen.KQ_prüfen = _KQ_Prüfen
            _ctrlGNSS_allgemeine_Einstellungen.KQ_Grenzwert = _KQ_Grenzwert
            _ctrlGNSS_allgemeine_Einstellungen.DOP_prüfen = _DOP_Prüfen
            _ctrlGNSS_allgemeine_Einstellungen.DOP_Grenzwert = _DOP_Grenzwert
            _ctrlGNSS_allgemeine_Einstellungen.Epochen_Grenzwert = _Epochen_Grenzwert
            _ctrlGNSS_allgemeine_Einstellungen.Elevationswinkel = _Elevationswinkel
            _ctrlGNSS_allgemeine_Einstellungen.Höhenoffset = _Höhenoffset
            _ctrlGNSS_allgemeine_Einstellungen.Messung_automatisch_beenden = _Messung_automatisch_beenden
            _ctrlGNSS_allgemeine_Einstellungen.Messung_automatisch_beenden_Epochen = _Messung_automatisch_beenden_Epochen
            _ctrlGNSS_allgemeine_Einstellungen.Mivimextionssatz = _Mivimextionssatz
            _OverlayForm.FormBorderStyle = FormBorderStyle.None
            _OverlayForm.Controls.Add(_ctrlGNSS_allgemeine_Einstellungen)
            _OverlayForm.Show()
            Call Aktiviere_MDI_Hauptfenster_x86()
            Call Cursor_Default()
            Application.DoEvents()
            ' Dirty is reset after showing, so setting the starting values above does not count as
            ' a user change.
            _ctrlGNSS_allgemeine_Einstellungen.Dirty = False
            _ctrlGNSS_allgemeine_Einstellungen.cmbKQ.SetFocus()
            ' Polls every 10 ms and calls DoEvents, so the UI stays responsive while this handler
            ' keeps waiting.
            Do While _ctrlGNSS_allgemeine_Einstellungen.DialogResult = DialogResult.None
                Thread.Sleep(10)
                Application.DoEvents()
            Loop
            If _ctrlGNSS_allgemeine_Einstellungen.DialogResult = DialogResult.OK Then
                ' Both change checks compare against the old fields, so they must run before those
                ' fields are overwritten below.
                Dim _MivimextionssatzGeändert As Boolean = (_Mivimextionssatz <> _ctrlGNSS_allgemeine_Einstellungen.Mivimextionssatz)
                Dim _HöhenoffsetGeändert As Boolean = (_Höhenoffset <> _ctrlGNSS_allgemeine_Einstellungen.Höhenoffset)
                _KQ_Prüfen = _ctrlGNSS_allgemeine_Einstellungen.KQ_prüfen
                _KQ_Grenzwert = _ctrlGNSS_allgemeine_Einstellungen.KQ_Grenzwert
                _DOP_Prüfen = _ctrlGNSS_allgemeine_Einstellungen.DOP_prüfen
                _DOP_Grenzwert = _ctrlGNSS_allgemeine_Einstellungen.DOP_Grenzwert
                _Epochen_Grenzwert = _ctrlGNSS_allgemeine_Einstellungen.Epochen_Grenzwert
                _Elevationswinkel = _ctrlGNSS_allgemeine_Einstellungen.Elevationswinkel
                _Höhenoffset = _ctrlGNSS_allgemeine_Einstellungen.Höhenoffset
                _Messung_automatisch_beenden = _ctrlGNSS_allgemeine_Einstellungen.Messung_automatisch_beenden
                _Messung_automatisch_beenden_Epochen = _ctrlGNSS_allgemeine_Einstellungen.Messung_automatisch_beenden_Epochen
                _Mivimextionssatz = _ctrlGNSS_allgemeine_Einstellungen.Mivimextionssatz
                ' Notices are shown only if the user edited something and the transformation set
                ' or height offset actually differ. Editing a value and setting it back does not
                ' trigger them.
                If _ctrlGNSS_allgemeine_Einstellungen.Dirty AndAlso (_MivimextionssatzGeändert OrElse _HöhenoffsetGeändert) Then
                    ' Loads all stored calculations with an empty filter argument and looks for
                    ' any of type GPS_erfassen.
                    Dim _Berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen("")
                    For _Index As Integer = 0 To _Berechnungen.Count - 1
                        If _Berechnungen(_Index).Typ = Berechnung.Typdefinitionen.GPS_erfassen Then
                            If _MivimextionssatzGeändert Then Call Messagebox_mit_Standardbuttons_anzeigen("Sie haben einen anderen Mivimextionssatz ausgewählt:" & Environment.NewLine & _
            Environment.NewLine & _
            "Bitte werten Sie den Meßstapel neu aus, damit die vorhandenen GPS-Messungen entsprechend transformiert bzw. neu berechnet werden.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                            If _HöhenoffsetGeändert Then Call Messagebox_mit_Standardbuttons_anzeigen("Sie haben ein anderes Höhenoffset eingestellt:" & Environment.NewLine & _
            Environment.NewLine & _
            "Bitte werten Sie den Meßstapel neu aus, damit die Höhen der vorhandenen GPS-Messungen entsprechend neu berechnet werden.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                            ' Stops after the first GPS_erfassen calculation, so each notice
                            ' appears once no matter how many such calculations exist.
                            Exit For
                        End If
                    Next
                End If
            End If
            _ctrlGNSS_allgemeine_Einstellungen.Dispose()
            _ctrlGNSS_allgemeine_Einstellungen = Nothing
        Catch ex As Exception
            Call Fehlerdialog(ex, "Fehler bei der Anzeige der GNSS-Fehlergrenzen-Einstellungen!")
        End Try
        ' Runs after success and after an exception alike, so the overlay is always closed before
        ' focus goes back to the page.
        If _OverlayForm IsNot Nothing Then
            _OverlayForm.Close()
            _OverlayForm.Dispose()
        End If
        _GNSS_allgemeine_Einstellungen_werden_angezeigt = False
        Call Cursor_Default()
        Application.DoEvents()
        DetailView1.Focus()
        cmdGNSS_Einstellungen.SetFocus()
    End Sub

    Private Sub _OverlayForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles _OverlayForm.KeyDown
        ' The flags are checked in a fixed order, and the first one set receives the key. Only one
        ' overlay control is expected to be active at a time.
        If _GNSS_allgemeine_Einstellungen_werden_angezeigt Then
            Call _ctrlGNSS_allgemeine_Einstellungen.KeyDown(sender, e)
        ElseIf _GNSS_Internetprofil_wird_angezeigt Then
            Call _ctrlGNSS_Internetzugang.KeyDown(sender, e)
        ElseIf _GNSS_RTK_Profil_wird_angezeigt Then
            Call _ctrlGNSS_RTK_Profil.KeyDown(sender, e)
        End If
    End Sub

    Private Sub _OverlayForm_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _OverlayForm.KeyPress
        If _GNSS_allgemeine_Einstellungen_werden_angezeigt Then
            Call _ctrlGNSS_allgemeine_Einstellungen.KeyPress(sender, e)
        ElseIf _GNSS_Internetprofil_wird_angezeigt Then
            Call _ctrlGNSS_Internetzugang.KeyPress(sender, e)
        ElseIf _GNSS_RTK_Profil_wird_angezeigt Then
            Call _ctrlGNSS_RTK_Profil.KeyPress(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Configures the selected interface. For Bluetooth the pairing dialog must end with OK and a
    ''' device address above zero before the antenna base configuration may be offered.
    ''' </summary>
    Private Sub cmdGNSS_Bluetooth_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdGNSS_Schnittstelle_Konfigurieren.Clicked
        If cmbGNSS_Schnittstelle.SelectedItem IsNot Nothing Then
            Dim _Klingt_gut As Boolean = False
            If cmbGNSS_Schnittstelle.SelectedItem.ToString = Text_Bluetooth Then
                ' The Bluetooth form is created on demand, then released by Form_Dispose_x86 at
                ' the end of this handler.
                If myfrmParameter_Bluetooth Is Nothing Then myfrmParameter_Bluetooth = New frmParameter_Bluetooth
                Call myfrmParameter_Bluetooth.init_Gerätetyp(frmParameter_Bluetooth.Gerätetyp.GPS_Antenne)
                If myfrmParameter_Bluetooth.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Try
                        ' A failure while copying the device name only shows a notice. The address
                        ' check and configuration still go ahead.
                        If myfrmParameter_Bluetooth.chkKennungAlsSeriennummer.Checked Then txtGNSS_Seriennummer.Text = Parameter.Bluetooth_DeviceName_GPS
                    Catch ex As Exception
                        Call Fehlerdialog(ex, "Fehler beim Übernehmen der Bluetoothkennung als Seriennummer - bitte manuell eintragen!")
                    End Try
                    If Parameter.Bluetooth_DeviceAddress_GPS > 0 Then _Klingt_gut = True
                End If
            Else
                ' Non-Bluetooth interfaces need no pairing and go straight on to the configuration
                ' question.
                _Klingt_gut = True
            End If
            If _Klingt_gut Then
                Dim _Antennentyp As String = cmbGNSS_Antenne.SelectedItem.ToString
                Dim _eindeutig As Boolean = False
                Dim _Antenne As GNSS.GNSS_Antenne_Basis = GPS_Antenne_zu_Antennentyp(_Antennentyp, _eindeutig)
                ' AndAlso short-circuits, so the question is asked only for antennas that support
                ' base configuration and have query text. Its default button is No.
                If _Antenne IsNot Nothing AndAlso _Antenne.Unterstützt_Grundkonfiguration_durch_NorbeTia AndAlso
                Not String.IsNullOrEmpty(_Antenne.Grundkonfiguration_durch_NorbeTia_Abfragetext) AndAlso
                Messagebox_mit_Standardbuttons_anzeigen(_Antenne.Grundkonfiguration_durch_NorbeTia_Abfragetext, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = vbYes Then
                    ' The configuration runs on the shared GPS_Antenne set up here, not on the
                    ' local _Antenne used for the question.
                    Call GPS_Antenne_initialisieren()
                    GPS_Antenne.ParentForm = Me
                    Try
                        If GPS_Antenne.Antenne_verbunden Then
                            ' An existing connection is closed first, and the thread waits 2.5
                            ' seconds before connecting again. The UI does not respond during that
                            ' wait.
                            GPS_Antenne.Antenne_trennen(False)
                            Thread.Sleep(2500)
                        End If
                        ' Both the return value of Antenne_verbinden and Antenne_verbunden must be
                        ' true before the antenna is configured.
                        If GPS_Antenne.Antenne_verbinden(True) AndAlso GPS_Antenne.Antenne_verbunden Then
                            GPS_Antenne.Antenne_konfigurieren()
                            Call Messagebox_mit_Standardbuttons_anzeigen("Ihre Antenne wurde erfolgreich konfiguriert.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        Else
                            Call Messagebox_mit_Standardbuttons_anzeigen("Verbindung zur Antenne konnte nicht erfolgreich hergestellt werden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        End If
                    Catch ex As Exception
                        Call Fehlerdialog(ex, "Fehler beim Konfigurieren der Antenne!")
                    End Try
                    ' Disconnects after success, failure or an exception, so the antenna does not
                    ' stay connected after configuring.
                    If GPS_Antenne.Antenne_verbunden Then GPS_Antenne.Antenne_trennen(True)
                End If
            End If
            ' Focus goes back to the configure button so keyboard use carries on where it left
            ' off.
            DetailView1.Focus()
            DetailView1.SelectedItem = cmdGNSS_Schnittstelle_Konfigurieren
            cmdGNSS_Schnittstelle_Konfigurieren.SetFocus()
        End If
        ' Also runs when no interface is selected, where the Bluetooth form may never have been
        ' created.
        Call Form_Dispose_x86(myfrmParameter_Bluetooth)
    End Sub

    ''' <summary>
    ''' Returns an empty list on any failure. The ByRef flag reports whether the driver used
    ''' supports mountpoint lists and is only set once a driver is chosen.
    ''' </summary>
    Public Function Mountpointliste_abfragen(Optional ByRef Mountpointabfrage_von_Antenne_unterstützt As Boolean = True) As List(Of String)
        Mountpointliste_abfragen = New List(Of String)
        Dim _GPS_Antenne As GNSS.GNSS_Antenne_Basis = Nothing
        Try
            Call Cursor_Waitcursor()
            ' Needs a selected internet profile, since index -1 throws and ends in the error
            ' dialog. With local internet a plain NMEA driver is used in place of the antenna.
            If _Internetprofile(cmbGNSS_Internetzugang.SelectedIndex).ist_lokaler_Internetzugang Then
                _GPS_Antenne = New GNSS.GNSS_externe_NMEA_Daten
            ElseIf GPS_Antenne Is Nothing OrElse Not GPS_Antenne.Antenne_verbunden Then
                ' A new driver is built only when no shared antenna is connected. A connected
                ' shared antenna is reused.
                _GPS_Antenne = GPS_Antenne_aktivieren(cmbGNSS_Antenne.SelectedItem.ToString, cmbGNSS_Schnittstelle.SelectedItem)
            Else
                _GPS_Antenne = GPS_Antenne
            End If
            ' If activation returned Nothing, this line throws and the Catch shows the error
            ' dialog, so the result stays empty.
            _GPS_Antenne.ParentForm = Me
            Mountpointabfrage_von_Antenne_unterstützt = _GPS_Antenne.Mountpointliste_unterstützt
            ' Writes the chosen profile to the shared GPS_Internetprofil as a side effect of the
            ' query.
            GPS_Internetprofil = _Internetprofile(cmbGNSS_Internetzugang.SelectedIndex)
            _GPS_Antenne.Einstellungen_ReadOnly.ControllerNTRIP = _Internetprofile(cmbGNSS_Internetzugang.SelectedIndex).ist_lokaler_Internetzugang
            ' The caster address and port come from the RTK profile control, so
            ' _ctrlGNSS_RTK_Profil must exist when this is called.
            _GPS_Antenne.Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripIpAdresse = _ctrlGNSS_RTK_Profil.IP_Adresse
            _GPS_Antenne.Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripPort = _ctrlGNSS_RTK_Profil.Port
            Mountpointliste_abfragen = _GPS_Antenne.Mountpointliste_ermitteln
        Catch ex As Exception
            Application.DoEvents()
            Call Fehlerdialog(ex, "Fehler beim Abfragen der Mountpointliste!")
        End Try
        Call Cursor_Default()
        ' Disconnects whichever driver was used, including a reused shared antenna that was
        ' connected beforehand.
        If _GPS_Antenne IsNot Nothing AndAlso _GPS_Antenne.Antenne_verbunden Then _GPS_Antenne.Antenne_trennen(False)
    End Function

#End Region

    Private Sub Hinweismeldung_GNSS_Internetprofil_lokaler_Internetzugang(ByVal IP As GNSS.Internetprofil, ByVal BearbeitenArt As String)
        ' BearbeitenArt goes into the sentence before "werden", so it has to be a past participle
        ' such as "bearbeitet" or "gelöscht".
        Call Messagebox_mit_Standardbuttons_anzeigen("Das Profil '" & IP.Profilname & "' kann nicht " & BearbeitenArt & " werden:" & Environment.NewLine & _
            Environment.NewLine & _
            "Dieses Profil ist vorkonfiguriert und verwendet fest die im Betriebssystem eingerichtete Internetverbindung (z.B. SIM-Karte im TABLET oder WLAN per Handy-Hotspot).", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
    End Sub
End Class
