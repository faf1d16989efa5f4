' Runs the connection page of the GPS measurement form and keeps the symbol and remark fields in
' step. The two connect buttons each toggle a connection on GPS_Antenne: the antenna itself, or
' its real-time correction stream. Each then clears the buffered _GPS_Daten, redraws the battery
' indicator, refreshes the status headers and button captions through
' Aktualisiere_GPS_Verbindungsstatus, and moves focus to the next sensible control. Three
' symbol/remark field pairs share one flag scheme: GotFocus clears the field's flag, Changed sets
' it, and LostFocus calls Beziehung_SY_Bemerkung only when the flag is set, then clears it.
Imports NorbeTia.GNSS
Imports NorbeTia.Basis
Imports NorbeTia.Sharp.Datenbank.Zugriff_Tabelle
Imports NorbeTia.Sharp.Enums

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form


    Private Sub cmdGPS_Antenne_verbinden_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdGPS_Antenne_verbinden.Clicked

        ' Discards the last known position before the connection changes, so nothing from the
        ' previous connection state is left in GPS_Position_aktuell.
        GPS_Position_aktuell = Nothing
        _VRS_für_Prüfung = 0

        Try

            ' Runs before the null check. The indicator is hidden first and stays hidden when no
            ' antenna is configured.
            Antenne_prüfe_Batterieanzeige()

            'Antenne verbinden / trennen
            If GPS_Antenne Is Nothing Then
                ' Nothing has been disabled yet on this path, so the early exit only needs to put
                ' focus back on the connect button.
                Messagebox_mit_Standardbuttons_anzeigen("Verbindung nicht möglich: kein Antennentyp ausgewählt!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie die Verbindungsparameter in den Projekteinstellungen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

                DetailView1.SelectedItem = cmdGPS_Antenne_verbinden
                DetailView1.Focus()
                cmdGPS_Antenne_verbinden.SetFocus()

                Exit Sub
            End If
            If Tachymeterverbindung_offen_halten() Then Tachymeterverbindung_ggf_schließen(False)
            ' The form stays disabled while the blocking connect or disconnect call runs. It is
            ' enabled again further down, or in the Catch block if that call throws.
            GPS_Antenne.ParentForm = Me
            Me.Enabled = False

            ' Acts as a toggle. A connected antenna is disconnected and the sky plot's satellite
            ' data is reset; otherwise a connection attempt is made.
            If GPS_Antenne.Antenne_verbunden Then
                GPS_Antenne.Antenne_trennen(False)
                CtrlGpsSkyPlot1.GSV_zurücksetzen()
            Else
                ' The timestamp is set before the attempt and again only on success. After a
                ' successful connect, it reflects the end of what may be a long connection
                ' process.
                _GPS_Daten_Übertragung_zuletzt = Now
                If Not GPS_Antenne.Antenne_verbinden(False) Then
                    Messagebox_mit_Standardbuttons_anzeigen("Antennenverbindung konnte nicht erfolgreich hergestellt werden!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie die Einstellungen und führen ggf. einen Neustart der Geräte durch.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    _GPS_Daten_Übertragung_zuletzt = Now
                End If
            End If

            '"Aktualisiere_Verbindungsstatus" entfällt hier, weil bei der Trennung der Verbindung die Connect-Funktion der Antennen-DLLS true zurückliefert
            'Stattdessen erfolgt der Status-Abruf nach dem Verbindungsaufbau
            Me.Enabled = False
            ' Enables and reactivates the form once the antenna call has returned.
            Me.Enabled = True
            Activate()

            ' Drops samples buffered under the previous connection state so they are not mixed
            ' with new data. TrimExcess also frees the list's capacity.
            _GPS_Daten.Clear()
            _GPS_Daten.TrimExcess()

            ' Called again because battery values may only be available once the antenna is
            ' connected.
            Antenne_prüfe_Batterieanzeige()

            Me.Enabled = True

            Me.BringToFront()
            Activate()

            Aktualisiere_GPS_Verbindungsstatus()

            ' Chooses the focus target. If corrections are supported and already connected, it
            ' goes to the page switch button. If they are supported but not connected, it goes to
            ' the corrections button. If they are not supported, the form jumps straight to the
            ' measurement page. If the antenna is not connected, focus returns to the connect
            ' button.
            If GPS_Antenne.Antenne_verbunden Then
                If GPS_Antenne.Echtzeitkorrekturen_unterstützt() Then
                    If GPS_Antenne.Echtzeitkorrekturen_verbunden Then
                        DetailView1.SelectedItem = cmdSeiteWechseln
                        DetailView1.Focus()
                        cmdSeiteWechseln.SetFocus()

                    Else
                        DetailView1.SelectedItem = cmdGPS_Korrekturdaten_verbinden
                        DetailView1.Focus()
                        cmdGPS_Korrekturdaten_verbinden.SetFocus()
                    End If
                Else
                    'Zum nächsten Tab wechseln
                    cmdSeiteWechseln_Clicked(Nothing, Nothing)
                End If
            Else
                DetailView1.SelectedItem = cmdGPS_Antenne_verbinden
                DetailView1.Focus()
                cmdGPS_Antenne_verbinden.SetFocus()
            End If

        Catch ex As Exception
            ' The exception may come after the form was disabled above, so it must be re-enabled
            ' here or the form would stay unusable.
            Me.Enabled = True
            Fehlerdialog(ex, "Fehler beim Verbindungsaufbau!")
        End Try

        ' Runs after normal completion and after the Catch. The early Exit Sub inside the Try
        ' returns before reaching it.
        Cursor_Default()

    End Sub

    ''' <summary>
    ''' Draws the antenna battery indicator. It stays hidden unless page 0 is current, an antenna
    ''' exists and it supports battery queries. An AkkuStatus of zero or less shows an empty
    ''' indicator with zero levels. Otherwise the two levels are read as fractions and scaled to
    ''' percent: for example, 0.734 × 100 = 73.4, which CByte rounds to 73.
    ''' </summary>
    Private Sub Antenne_prüfe_Batterieanzeige()

        Antenne_Batteriestatus.Visible = False

        Try

            If Not DetailView1.Pages(0).IsCurrent Then Exit Sub

            If GPS_Antenne Is Nothing Then Exit Sub
            If Not GPS_Antenne.Unterstützt_Akkuabfrage Then Exit Sub

            If Not (GPS_Antenne.AkkuStatus > 0) Then
                Antenne_Batteriestatus.Visible = True
                Antenne_Batteriestatus.Initialisieren(Color.White, 0, 0, GPS_Antenne.Akkuabfrage_2_Akkus_vorhanden, "", "", False, False)
            Else

                Dim AkkuStatus_1 As Double = GPS_Antenne.AkkuStatus1
                Dim AkkuStatus_2 As Double = GPS_Antenne.AkkuStatus2
                Dim Abfragezeitpunkt As Date = GPS_Antenne.Akkuabfrage_Prüfuhrzeit
                Dim Uhrzeittext As String = ""
                Try
                    ' Comparing a Date with Nothing tests against Date.MinValue, so an unset query
                    ' time produces no text. A time of 14:05 yields " um 14:05 Uhr".
                    If Abfragezeitpunkt <> Nothing Then Uhrzeittext = " um " & Abfragezeitpunkt.ToString("HH:mm") & " Uhr"
                Catch ex As Exception
                    ' This inner handler only logs the error, so the indicator is still drawn
                    ' without the time text.
                    If Debugger.IsAttached Then Debugger.Break()
                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennen-Restakkulaufzeit!", False)
                End Try

                ' CByte throws for results outside 0 to 255. Fractions above 2.55 or below 0
                ' therefore end in the outer Catch's error dialog.
                Antenne_Batteriestatus.Initialisieren(Color.White, CByte(AkkuStatus_1 * 100), CByte(AkkuStatus_2 * 100), GPS_Antenne.Akkuabfrage_2_Akkus_vorhanden, "", Uhrzeittext, GPS_Antenne.AkkuAktiv1, GPS_Antenne.AkkuAktiv2)

                Antenne_Batteriestatus.Visible = True

            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Prüfung der Antennen-Restakkulaufzeit!")
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the correction-data connection. The operation is blocked only when both the antenna
    ''' and the corrections are disconnected. Internet and RTK profiles are required unless the
    ''' antenna manages these settings itself.
    ''' </summary>
    Private Sub cmdGPS_Korrekturdaten_verbinden_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdGPS_Korrekturdaten_verbinden.Clicked
        Try
            _VRS_für_Prüfung = 0
            Antenne_prüfe_Batterieanzeige()

            If GPS_Antenne Is Nothing Then
                Messagebox_mit_Standardbuttons_anzeigen("Verbindung nicht möglich: kein Antennentyp ausgewählt!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie die Verbindungsparameter in den Projekteinstellungen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                DetailView1.SelectedItem = cmdGPS_Korrekturdaten_verbinden
                DetailView1.Focus()
                cmdGPS_Korrekturdaten_verbinden.SetFocus()
                Exit Sub
            End If

            If (Not GPS_Antenne.Antenne_verbunden) AndAlso (Not GPS_Antenne.Echtzeitkorrekturen_verbunden) Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte stellen Sie zunächst eine Verbindung zur Antenne her.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                DetailView1.SelectedItem = cmdGPS_Korrekturdaten_verbinden
                DetailView1.Focus()
                cmdGPS_Korrekturdaten_verbinden.SetFocus()
                Exit Sub
            End If

            'Internet- und RTK-Einstellungen verwalten
            If Not GPS_Antenne.KANN_INET_und_RTK_Einstellungen_selbst_verwalten Then
                If GPS_Internetprofil Is Nothing OrElse GPS_RTK_Profil Is Nothing Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie zunächst ein Internetzugangs- sowie RTK-Profil in den Projekteinstellungen fest!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    DetailView1.SelectedItem = cmdGPS_Korrekturdaten_verbinden
                    DetailView1.Focus()
                    cmdGPS_Korrekturdaten_verbinden.SetFocus()
                    Exit Sub
                End If
            End If

            ' Lets pending window messages, such as closing a message box, run before the connect
            ' or disconnect call, which executes on the UI thread.
            Application.DoEvents()

            'Verbindung Antenne / Korrekturdaten- Server
            GPS_Antenne.ParentForm = Me

            If GPS_Antenne.Echtzeitkorrekturen_verbunden Then
                GPS_Antenne.Echtzeitkorrekturen_trennen()
            Else
                GPS_Antenne.Echtzeitkorrekturen_verbinden()
            End If

            ' Clears buffered samples for the same reason as the antenna handler: data from before
            ' the change is not kept.
            _GPS_Daten.Clear()
            _GPS_Daten.TrimExcess()

            Antenne_prüfe_Batterieanzeige()

            Me.Enabled = True

            Me.BringToFront()
            Activate()

            Aktualisiere_GPS_Verbindungsstatus()

            ' Moves on to the page switch only when both links are up. Otherwise focus stays on
            ' the corrections button so the user can retry.
            If GPS_Antenne.Echtzeitkorrekturen_verbunden AndAlso GPS_Antenne.Antenne_verbunden Then
                DetailView1.SelectedItem = cmdSeiteWechseln
                DetailView1.Focus()
                cmdSeiteWechseln.SetFocus()

            Else
                DetailView1.SelectedItem = cmdGPS_Korrekturdaten_verbinden
                DetailView1.Focus()
                cmdGPS_Korrekturdaten_verbinden.SetFocus()
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Verbindungsaufbau!")
        End Try

        Cursor_Default()
    End Sub

    ''' <summary>
    ''' Writes the header texts and button captions from the antenna state. With no antenna, it
    ''' shows both links as disconnected and disables the corrections button. The corrections button
    ''' is enabled only when the antenna is connected and supports corrections.
    ''' </summary>
    Private Sub Aktualisiere_GPS_Verbindungsstatus()

        If Globale_Objekte.GPS_Antenne IsNot Nothing Then
            HeaderGPS_Antenne_Status.Text = If(GPS_Antenne.Antenne_verbunden, "verbunden", "getrennt")
            HeaderGPS_Korrekturdaten_Status.Text = If(GPS_Antenne.Echtzeitkorrekturen_verbunden, "verbunden", "getrennt")

            cmdGPS_Antenne_verbinden.Text = If(GPS_Antenne.Antenne_verbunden, GPS_Antenne.Buttonbezeichnung_Antenne_trennen, GPS_Antenne.Buttonbezeichnung_Antenne_verbinden)
            cmdGPS_Korrekturdaten_verbinden.Text = If(GPS_Antenne.Echtzeitkorrekturen_verbunden, "Korrekturdaten trennen", "Korrekturdaten verbinden")
            cmdGPS_Korrekturdaten_verbinden.Enabled = GPS_Antenne.Antenne_verbunden AndAlso GPS_Antenne.Echtzeitkorrekturen_unterstützt()

            ' Signal quality is shown only for values from 0 to 1. For example, 0.82 becomes "SQ:
            ' 82%"; a value such as -1 adds no line. With a known network operator, the correction
            ' status is replaced by the cleaned, upper-cased operator name; otherwise the quality
            ' line is appended to the connected/disconnected text.
            If GPS_Antenne.Antenne_verbunden AndAlso GPS_Antenne.Signalstärke >= 0 AndAlso GPS_Antenne.Signalstärke <= 1 Then
                Dim Standard As String = String.Empty
                If GPS_Antenne.Netz_Mobilfunkstandard IsNot Nothing Then Standard = " / " & GPS_Antenne.Netz_Mobilfunkstandard
                If GPS_Antenne.Netzbetreiber IsNot Nothing Then
                    HeaderGPS_Korrekturdaten_Status.Text = NorbeTia.Basis.Funktionen.String_entferne_nicht_druckbare_Zeichen(GPS_Antenne.Netzbetreiber).ToUpper & Environment.NewLine & "SQ: " & CInt(GPS_Antenne.Signalstärke * 100) & "%" & Standard
                Else
                    HeaderGPS_Korrekturdaten_Status.Text += Environment.NewLine & "SQ: " & CInt(GPS_Antenne.Signalstärke * 100) & "%" & Standard
                End If
            End If
        Else
            HeaderGPS_Antenne_Status.Text = "getrennt"
            HeaderGPS_Korrekturdaten_Status.Text = "getrennt"

            cmdGPS_Antenne_verbinden.Text = "Antenne verbinden"
            cmdGPS_Korrekturdaten_verbinden.Text = "Korrekturdaten verbinden"
            cmdGPS_Korrekturdaten_verbinden.Enabled = False
        End If
    End Sub


#Region "Wechseln des Tab-Blatts"

    ''' <summary>
    ''' Switches to the second page and starts input at the point number field.
    ''' </summary>
    Private Sub cmdSeiteWechseln_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdSeiteWechseln.Clicked

        DetailView1.CurrentPageIndex = 1
        DetailView1.SelectedItem = txtPNR_N
        txtPNR_N.SetFocus()

    End Sub

#End Region 'Wechseln des Tab-Blatts

#Region "Beziehung Symbol / Bemerkung"
    Private Sub txtSY_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSY.Changed
        _SY_Changed = True
    End Sub
    ''' <summary>
    ''' Clearing the flag on entry means only edits made during this focus visit count. Changes
    ''' fired before the field gained focus are ignored.
    ''' </summary>
    Private Sub txtSY_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSY.GotFocus
        _SY_Changed = False
    End Sub
    ''' <summary>
    ''' The third and fourth arguments mark which field was edited. Symbol fields pass (True, False)
    ''' and remark fields pass (False, True). All calls pass the same point list and current
    ''' position.
    ''' </summary>
    Private Sub txtSY_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSY.LostFocus
        If _SY_Changed = True Then
            Call Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
        End If
        ' Cleared after the call so leaving the field again without edits does not repeat the
        ' update.
        _SY_Changed = False
    End Sub
    Private Sub txtBemerkungZielpunkt_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBemerkungZielpunkt.Changed
        _BEM_Changed = True
    End Sub
    Private Sub txtBemerkungZielpunkt_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBemerkungZielpunkt.GotFocus
        _BEM_Changed = False
    End Sub
    ''' <summary>
    ''' Mirrors the symbol handler for the remark field, so an edited remark triggers the update in
    ''' the opposite direction.
    ''' </summary>
    Private Sub txtBemerkungZielpunkt_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBemerkungZielpunkt.LostFocus
        If _BEM_Changed = True Then
            Call Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, False, True, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
        End If
        _BEM_Changed = False
    End Sub


    'Absteckung
    Private Sub txtAbsteckung_SY_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_SY.Changed
        _Absteckung_SY_Changed = True
    End Sub
    Private Sub txtAbsteckung_SY_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_SY.GotFocus
        _Absteckung_SY_Changed = False
    End Sub
    Private Sub txtAbsteckung_SY_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_SY.LostFocus
        If _Absteckung_SY_Changed = True Then
            ' The stake-out symbol/remark pair uses the same flag scheme with its own two flags,
            ' so focus changes in one pair never trigger another.
            Call Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, True, False, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
        End If
        _Absteckung_SY_Changed = False
    End Sub
    Private Sub txtAbsteckung_Bemerkung_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_Bemerkung.Changed
        _Absteckung_BEM_Changed = True
    End Sub
    Private Sub txtAbsteckung_Bemerkung_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_Bemerkung.GotFocus
        _Absteckung_BEM_Changed = False
    End Sub
    Private Sub txtAbsteckung_Bemerkung_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_Bemerkung.LostFocus
        If _Absteckung_BEM_Changed = True Then
            ' The remark side of the stake-out pair passes (False, True) like the target point
            ' remark.
            Call Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, False, True, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
        End If
        _Absteckung_BEM_Changed = False
    End Sub


    'Achsabsteckung
    Private Sub txtAchsabsteckung_SY_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_SY.Changed
        _Achsabsteckung_SY_Changed = True
    End Sub
    Private Sub txtAchsabsteckung_SY_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_SY.GotFocus
        _Achsabsteckung_SY_Changed = False
    End Sub
    Private Sub txtAchsabsteckung_SY_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_SY.LostFocus
        If _Achsabsteckung_SY_Changed = True Then
            ' The axis stake-out pair repeats the pattern with its own fields and flags.
            Call Beziehung_SY_Bemerkung(txtAchsabsteckung_SY, txtAchsabsteckung_Bemerkung, True, False, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
        End If
        _Achsabsteckung_SY_Changed = False
    End Sub
    Private Sub txtAchsabsteckung_Bemerkung_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_Bemerkung.Changed
        _Achsabsteckung_BEM_Changed = True
    End Sub
    Private Sub txtAchsabsteckung_Bemerkung_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_Bemerkung.GotFocus
        _Achsabsteckung_BEM_Changed = False
    End Sub
    Private Sub txtAchsabsteckung_Bemerkung_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_Bemerkung.LostFocus
        If _Achsabsteckung_BEM_Changed = True Then
            ' The axis stake-out remark passes (False, True), matching the other remark fields.
            Call Beziehung_SY_Bemerkung(txtAchsabsteckung_SY, txtAchsabsteckung_Bemerkung, False, True, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
        End If
        _Achsabsteckung_BEM_Changed = False
    End Sub

#End Region 'Beziehung Symbol / Bemerkung

End Class
