Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml
Imports Renvaren.Controls.DetailView
Imports System.IO
Imports System.Xml.Linq
Imports System.Threading
Imports System.Linq
Imports SO = GEO_mobile.Globale_Objekte
Imports NorbeTia

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

#Region "Events von Controls"

    Private Sub Internetprofil_bearbeiten(Optional vorhandener_Profilname As String = "")
        Dim aktuelles_Profil As GNSS.Internetprofil = Nothing
        Dim index As Integer = -1

        If vorhandener_Profilname <> "" Then
            For i As Integer = 0 To _Internetprofile.Count - 1
                If _Internetprofile.Item(i).Profilname = vorhandener_Profilname Then
                    aktuelles_Profil = _Internetprofile.Item(i)
                    index = i
                    Exit For
                End If
            Next i
        End If

        ' An unknown or empty name is treated as a new profile. With duplicate names, the first
        ' match is edited.
        If aktuelles_Profil Is Nothing Then
            'neues Profil, dass mit Vorgabewerten befüllt wird
            aktuelles_Profil = New GNSS.Internetprofil
        Else
            'vorhandenes Profil bearbeiten 
            If aktuelles_Profil.ist_lokaler_Internetzugang = True Then
                ' Profiles for local internet access cannot be edited. Returning before the Try
                ' leaves the flag and cursor untouched.
                Hinweismeldung_GNSS_Internetprofil_lokaler_Internetzugang(aktuelles_Profil, "bearbeitet")
                DetailView1.Focus()
                cmdGNSS_INET_bearbeiten.SetFocus()
                Exit Sub
            End If
        End If

        'Einstellungen für Eingabe der benötigten Informationen zur Verbindungsherstellung zeigen 
        Try
            ' Cleared after the Try block, so it is reset even when an exception is caught.
            _GNSS_Internetprofil_wird_angezeigt = True
            Cursor_Waitcursor()
            System.Windows.Forms.Application.DoEvents()

            If _ctrlGNSS_Internetzugang IsNot Nothing Then
                ' An earlier control is only left over if a previous call threw before disposing
                ' it at the end of the Try block.
                _ctrlGNSS_Internetzugang.Dispose()
            End If
            _ctrlGNSS_Internetzugang = New ctrlGNSS_Internetzugang
            _ctrlGNSS_Internetzugang.Location = zentrierte_Location_für_Control(_ctrlGNSS_Internetzugang, Nothing)

            ' index is -1 for a new profile and otherwise its position in the list.
            _ctrlGNSS_Internetzugang.Init(_Internetprofile, index)

            'Aktuelle Einstellungen eintragen
            _ctrlGNSS_Internetzugang.Profilname = aktuelles_Profil.Profilname
            _ctrlGNSS_Internetzugang.APN = aktuelles_Profil.APN
            _ctrlGNSS_Internetzugang.PIN = aktuelles_Profil.PIN
            _ctrlGNSS_Internetzugang.Benutzername = aktuelles_Profil.Benutzername
            _ctrlGNSS_Internetzugang.Kennwort = aktuelles_Profil.Kennwort

            _ctrlGNSS_Internetzugang.Parent = Me
            _ctrlGNSS_Internetzugang.Show()
            _ctrlGNSS_Internetzugang.BringToFront()
            Aktiviere_MDI_Hauptfenster_x86()

            Cursor_Default()
            System.Windows.Forms.Application.DoEvents()

            'Beim Aufruf und während der Bearbeitung der Einstellungen gelten diese noch nicht als geändert
            _ctrlGNSS_Internetzugang.Dirty = False
            _ctrlGNSS_Internetzugang.txtProfilname.SetFocus()

            'Warten, bis Dialog geschlossen wird
            While _ctrlGNSS_Internetzugang.DialogResult = DialogResult.None
                ' The embedded control has no modal loop of its own, so this waits until it sets
                ' DialogResult. DoEvents lets it process input, and Sleep(10) keeps the wait from
                ' using a full core.
                Thread.Sleep(10)
                System.Windows.Forms.Application.DoEvents()
            End While

            'Wurden die Einstellungen geändert, die Werte neu einlesen bzw. übernehmen
            If _ctrlGNSS_Internetzugang.DialogResult = DialogResult.OK Then

                'Neu eingestellte/geänderte Werte in Objekt speichern
                aktuelles_Profil.Profilname = _ctrlGNSS_Internetzugang.Profilname
                aktuelles_Profil.APN = _ctrlGNSS_Internetzugang.APN
                aktuelles_Profil.PIN = _ctrlGNSS_Internetzugang.PIN
                aktuelles_Profil.Benutzername = _ctrlGNSS_Internetzugang.Benutzername
                aktuelles_Profil.Kennwort = _ctrlGNSS_Internetzugang.Kennwort


                ' Writing back by index keeps the list correct whether the profile type is a class
                ' or a structure.
                If index >= 0 Then
                    _Internetprofile.Item(index) = aktuelles_Profil
                Else
                    'neues Profil
                    _Internetprofile.Add(aktuelles_Profil)
                End If

                Internetprofile_auflisten()

                ' For a new profile the selection moves to its name. Otherwise
                ' Internetprofile_auflisten restores the previous selection.
                If index < 0 Then Combobox_FindeWert(cmbGNSS_Internetzugang, aktuelles_Profil.Profilname)

            End If

            _ctrlGNSS_Internetzugang.Dispose()
            _ctrlGNSS_Internetzugang = Nothing
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige der GNSS-Internetprofil-Einstellungen!")
        End Try

        _GNSS_Internetprofil_wird_angezeigt = False
        Cursor_Default()
        System.Windows.Forms.Application.DoEvents()

        Me.DetailView1.Focus()
        If vorhandener_Profilname = "" Then cmdGNSS_INET_neu.SetFocus() Else cmdGNSS_INET_bearbeiten.SetFocus()

    End Sub


    Private Sub cmdGNSS_INET_neu_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_INET_neu.Clicked

        Internetprofil_bearbeiten()

    End Sub

    ''' <summary>
    ''' Without a selection this opens an empty new profile.
    ''' </summary>
    Private Sub cmdGNSS_INET_bearbeiten_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_INET_bearbeiten.Clicked
        If cmbGNSS_Internetzugang.SelectedItem IsNot Nothing Then
            Internetprofil_bearbeiten(cmbGNSS_Internetzugang.SelectedItem.ToString)
        Else
            Internetprofil_bearbeiten()
        End If

    End Sub

    Private Sub cmdGNSS_INET_löschen_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_INET_löschen.Clicked

        Dim pickResult As MsgBoxResult

        If cmbGNSS_Internetzugang.SelectedItem Is Nothing Then Exit Sub

        ' The combobox is filled in list order by Internetprofile_auflisten, so SelectedIndex is
        ' also the position in _Internetprofile.
        If _Internetprofile.Item(cmbGNSS_Internetzugang.SelectedIndex).ist_lokaler_Internetzugang = True Then
            Hinweismeldung_GNSS_Internetprofil_lokaler_Internetzugang(_Internetprofile.Item(cmbGNSS_Internetzugang.SelectedIndex), "gelöscht")
            DetailView1.Focus()
            cmdGNSS_INET_löschen.SetFocus()
            Exit Sub
        End If

        ' Button2 (Cancel) is the default, so confirming with Enter does not delete.
        pickResult = Messagebox_mit_Standardbuttons_anzeigen("Internetzugangsprofil '" & cmbGNSS_Internetzugang.SelectedItem.ToString & "' wirklich löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

        If pickResult = MsgBoxResult.Ok Then
            _Internetprofile.RemoveAt(cmbGNSS_Internetzugang.SelectedIndex)
            Internetprofile_auflisten()

            ' Called directly so the edit and delete buttons follow the rebuilt list. If the last
            ' profile was removed, both become disabled.
            cmbGNSS_Internetzugang_Changed(cmbGNSS_Internetzugang, New ItemEventArgs)

        End If

        ' After the last profile is deleted the delete button is disabled, so focus moves to the
        ' new button instead.
        If cmdGNSS_INET_löschen.Enabled = True Then
            cmdGNSS_INET_löschen.SetFocus()
        Else
            cmdGNSS_INET_neu.SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the combobox in list order and keeps the previous selection by name. The first
    ''' entry is the fallback, and an empty list leaves nothing selected.
    ''' </summary>
    Private Sub Internetprofile_auflisten()
        Dim aktuelles_Profil As String = ""

        If cmbGNSS_Internetzugang.SelectedItem IsNot Nothing Then aktuelles_Profil = cmbGNSS_Internetzugang.SelectedItem.ToString

        cmbGNSS_Internetzugang.Clear()

        For i As Integer = 0 To _Internetprofile.Count - 1
            cmbGNSS_Internetzugang.Add(_Internetprofile.Item(i).Profilname)
        Next i

        If cmbGNSS_Internetzugang.Items.Length > 0 Then
            cmbGNSS_Internetzugang.SelectedIndex = 0
        End If
        If aktuelles_Profil <> "" Then Combobox_FindeWert(cmbGNSS_Internetzugang, aktuelles_Profil)
    End Sub


    Private Sub cmbGNSS_Internetzugang_Changed(sender As Object, e As ItemEventArgs) Handles cmbGNSS_Internetzugang.Changed
        ' Editing requires both a selection and an enabled new button. Delete always follows the
        ' edit button.
        cmdGNSS_INET_bearbeiten.Enabled = cmdGNSS_INET_neu.Enabled AndAlso (cmbGNSS_Internetzugang.SelectedItem IsNot Nothing) AndAlso (cmbGNSS_Internetzugang.SelectedIndex >= 0)
        cmdGNSS_INET_löschen.Enabled = cmdGNSS_INET_bearbeiten.Enabled
    End Sub


    Private Sub RTK_Profil_bearbeiten(Optional vorhandener_Profilname As String = "")
        Dim aktuelles_Profil As GNSS.RTK_Profil = Nothing
        Dim index As Integer = -1

        If vorhandener_Profilname <> "" Then
            For i As Integer = 0 To _RTK_Profile.Count - 1
                If _RTK_Profile.Item(i).Profilname = vorhandener_Profilname Then
                    aktuelles_Profil = _RTK_Profile.Item(i)
                    index = i
                    Exit For
                End If
            Next i
        End If

        ' Without a match by name, a new profile with default values is edited. Unlike internet
        ' profiles, every RTK profile can be edited.
        If aktuelles_Profil Is Nothing Then
            'neues Profil, dass mit Vorgabewerten befüllt wird
            aktuelles_Profil = New GNSS.RTK_Profil
        End If

        'Einstellungen für Eingabe der benötigten Informationen zur Verbindungsherstellung zeigen 
        Try
            ' Cleared after the Try block, so it is reset even when an exception is caught.
            _GNSS_RTK_Profil_wird_angezeigt = True
            Cursor_Waitcursor()
            System.Windows.Forms.Application.DoEvents()

            ' Disposes a control left over from a call that threw before the end of the Try block.
            If _ctrlGNSS_RTK_Profil IsNot Nothing Then
                _ctrlGNSS_RTK_Profil.Dispose()
            End If
            _ctrlGNSS_RTK_Profil = New ctrlGNSS_RTK_Profil
            _ctrlGNSS_RTK_Profil.Location = zentrierte_Location_für_Control(_ctrlGNSS_RTK_Profil, Nothing)

            _ctrlGNSS_RTK_Profil.Init(_RTK_Profile, index)

            'Aktuelle Einstellungen eintragen
            _ctrlGNSS_RTK_Profil.Profilname = aktuelles_Profil.Profilname
            _ctrlGNSS_RTK_Profil.Benutzername = aktuelles_Profil.Benutzername
            _ctrlGNSS_RTK_Profil.Kennwort = aktuelles_Profil.Kennwort
            _ctrlGNSS_RTK_Profil.Mountpoint = aktuelles_Profil.Mountpoint
            _ctrlGNSS_RTK_Profil.ServerURL = aktuelles_Profil.Server_URL

            _ctrlGNSS_RTK_Profil.IP_Adresse = aktuelles_Profil.IP_Adresse
            _ctrlGNSS_RTK_Profil.Port = aktuelles_Profil.Port
            _ctrlGNSS_RTK_Profil.Korrektursignal = aktuelles_Profil.Korrektursignal
            _ctrlGNSS_RTK_Profil.Profilart = aktuelles_Profil.Profilart

            Aktiviere_MDI_Hauptfenster_x86()

            _ctrlGNSS_RTK_Profil.Parent = Me
            _ctrlGNSS_RTK_Profil.Show()
            _ctrlGNSS_RTK_Profil.BringToFront()

            Cursor_Default()
            System.Windows.Forms.Application.DoEvents()

            'Beim Aufruf und während der Bearbeitung der Einstellungen gelten diese noch nicht als geändert
            _ctrlGNSS_RTK_Profil.Dirty = False
            _ctrlGNSS_RTK_Profil.txtProfilname.SetFocus()

            'Warten, bis Dialog geschlossen wird
            While _ctrlGNSS_RTK_Profil.DialogResult = DialogResult.None
                ' Waits for the control to set DialogResult, as in the internet profile dialog.
                ' Without DoEvents the control could never close and this loop would not end.
                Thread.Sleep(10)
                System.Windows.Forms.Application.DoEvents()
            End While

            'Wurden die Einstellungen geändert, die Werte neu einlesen bzw. übernehmen
            If _ctrlGNSS_RTK_Profil.DialogResult = DialogResult.OK Then

                'Neu eingestellte/geänderte Werte in Objekt speichern
                aktuelles_Profil.Profilname = _ctrlGNSS_RTK_Profil.Profilname
                aktuelles_Profil.Benutzername = _ctrlGNSS_RTK_Profil.Benutzername
                aktuelles_Profil.Kennwort = _ctrlGNSS_RTK_Profil.Kennwort
                aktuelles_Profil.Mountpoint = _ctrlGNSS_RTK_Profil.Mountpoint
                aktuelles_Profil.Server_URL = _ctrlGNSS_RTK_Profil.ServerURL

                aktuelles_Profil.IP_Adresse = _ctrlGNSS_RTK_Profil.IP_Adresse
                aktuelles_Profil.Port = _ctrlGNSS_RTK_Profil.Port
                aktuelles_Profil.Korrektursignal = _ctrlGNSS_RTK_Profil.Korrektursignal
                aktuelles_Profil.Profilart = _ctrlGNSS_RTK_Profil.Profilart

                If index >= 0 Then
                    _RTK_Profile.Item(index) = aktuelles_Profil
                Else
                    'neues Profil
                    _RTK_Profile.Add(aktuelles_Profil)
                End If

                RTK_Profile_auflisten()

                If index < 0 Then Combobox_FindeWert(cmbGNSS_RTK_Profil, aktuelles_Profil.Profilname)
            End If

            _ctrlGNSS_RTK_Profil.Dispose()
            _ctrlGNSS_RTK_Profil = Nothing
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige der GNSS-RTK-Profil-Einstellungen!")
        End Try

        _GNSS_RTK_Profil_wird_angezeigt = False
        Cursor_Default()
        System.Windows.Forms.Application.DoEvents()

        Me.DetailView1.Focus()
        If vorhandener_Profilname = "" Then cmdGNSS_RTK_neu.SetFocus() Else cmdGNSS_RTK_bearbeiten.SetFocus()
    End Sub

    Private Sub cmdGNSS_RTK_neu_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_RTK_neu.Clicked

        RTK_Profil_bearbeiten()

    End Sub

    Private Sub cmdGNSS_RTK_bearbeiten_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_RTK_bearbeiten.Clicked

        If cmbGNSS_RTK_Profil.SelectedItem IsNot Nothing Then
            RTK_Profil_bearbeiten(cmbGNSS_RTK_Profil.SelectedItem.ToString)
        Else
            RTK_Profil_bearbeiten()
        End If

    End Sub

    Private Sub cmdGNSS_RTK_löschen_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_RTK_löschen.Clicked
        Dim pickResult As MsgBoxResult

        ' RTK profiles have no local-access check, so any selected profile can be deleted.
        If cmbGNSS_RTK_Profil.SelectedItem Is Nothing Then Exit Sub

        pickResult = Messagebox_mit_Standardbuttons_anzeigen("RTK-Profil '" & cmbGNSS_RTK_Profil.SelectedItem.ToString & "' wirklich löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

        If pickResult = MsgBoxResult.Ok Then
            ' Relies on the combobox order matching _RTK_Profile, which RTK_Profile_auflisten
            ' guarantees.
            _RTK_Profile.RemoveAt(cmbGNSS_RTK_Profil.SelectedIndex)
            RTK_Profile_auflisten()

            cmbGNSS_RTK_Profil_Changed(cmbGNSS_RTK_Profil, New ItemEventArgs)

        End If

        If cmdGNSS_RTK_löschen.Enabled Then
            cmdGNSS_RTK_löschen.SetFocus()
        Else
            cmdGNSS_RTK_neu.SetFocus()
        End If


    End Sub

    Private Sub RTK_Profile_auflisten()
        Dim aktuelles_Profil As String = ""

        If cmbGNSS_RTK_Profil.SelectedItem IsNot Nothing Then aktuelles_Profil = cmbGNSS_RTK_Profil.SelectedItem.ToString

        cmbGNSS_RTK_Profil.Clear()

        For i As Integer = 0 To _RTK_Profile.Count - 1
            cmbGNSS_RTK_Profil.Add(_RTK_Profile.Item(i).Profilname)
        Next i

        If cmbGNSS_RTK_Profil.Items.Length > 0 Then
            cmbGNSS_RTK_Profil.SelectedIndex = 0
        End If
        If aktuelles_Profil <> "" Then Combobox_FindeWert(cmbGNSS_RTK_Profil, aktuelles_Profil)
    End Sub


    Private Sub cmbGNSS_RTK_Profil_Changed(sender As Object, e As ItemEventArgs) Handles cmbGNSS_RTK_Profil.Changed
        ' Unlike the internet profiles, this does not depend on the new button.
        cmdGNSS_RTK_bearbeiten.Enabled = (cmbGNSS_RTK_Profil.SelectedItem IsNot Nothing) AndAlso (cmbGNSS_RTK_Profil.SelectedIndex >= 0)
        cmdGNSS_RTK_löschen.Enabled = cmdGNSS_RTK_bearbeiten.Enabled
    End Sub

    Private Sub cmdGNSS_als_Standard_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGNSS_als_Standard.Clicked

        'Alternative Verbindungstypen speichern
        RegWrite_MIDEVO("GNSS_Einstellungen_Default", "Antenne", cmbGNSS_Antenne.SelectedItem)
        RegWrite_MIDEVO("GNSS_Einstellungen_Default", "Schnittstelle", cmbGNSS_Schnittstelle.SelectedItem)
        RegWrite_MIDEVO("GNSS_Einstellungen_Default", "SNR", txtGNSS_Seriennummer.Text)
        RegWrite_MIDEVO("GNSS_Einstellungen_Default", "Internet", cmbGNSS_Internetzugang.SelectedItem)
        RegWrite_MIDEVO("GNSS_Einstellungen_Default", "RTK", cmbGNSS_RTK_Profil.SelectedItem)

        'Messeinstellungen speichern
        SO.INI_Werte_Klasse.GPS_KQ_prüfen = CType(If(_KQ_Prüfen = 0, 0, 1), SO.INI_Werte_Klasse.enum_GPS_KQ_prüfen)
        ' The "0.000" format uses the current culture's decimal separator, and Replace forces a
        ' comma for point cultures. For example, 0.05 becomes "0,050" in either case.
        INI_Wert_schreiben(INIWert.GPS_KQ_max, _KQ_Grenzwert.ToString("0.000").Replace(".", ","))
        SO.INI_Werte_Klasse.GPS_DOP_prüfen = CType(If(_DOP_Prüfen = 1, 1, 0), SO.INI_Werte_Klasse.enum_GPS_DOP_prüfen)
        ' One decimal place, so a limit of 4 is written as "4,0".
        INI_Wert_schreiben(INIWert.GPS_DOP_max, _DOP_Grenzwert.ToString("0.0").Replace(".", ","))
        INI_Wert_schreiben(INIWert.GPS_Abweichung_Epochen_max, _Epochen_Grenzwert.ToString("0.000").Replace(".", ","))
        INI_Wert_schreiben(INIWert.GPS_Elevationswinkel, _Elevationswinkel)
        INI_Wert_schreiben(INIWert.GPS_Höhenoffset, _Höhenoffset.ToString("0.000").Replace(".", ","))
        INI_Wert_schreiben(INIWert.GPS_Messung_automatisch_beenden, If(_Messung_automatisch_beenden, "1", "0"))
        INI_Wert_schreiben(INIWert.GPS_Messung_automatisch_beenden_Epochen, _Messung_automatisch_beenden_Epochen)

        Messagebox_mit_Standardbuttons_anzeigen("Standardwerte für die GNSS-Einstellungen gespeichert!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        DetailView1.SelectedItem = cmdGNSS_als_Standard
        DetailView1.Focus()

    End Sub

    Private Sub GNSS_Einstellungen_mit_Standardeinstellungen_vorbelegen()
        Dim Wert As String

        'Alternative Verbindungstypen einstellen
        Wert = RegRead_MIDEVO("GNSS_Einstellungen_Default", "Antenne", cmbGNSS_Antenne.Items(0))
        Combobox_FindeWert(cmbGNSS_Antenne, Wert)
        Wert = RegRead_MIDEVO("GNSS_Einstellungen_Default", "Schnittstelle", cmbGNSS_Schnittstelle.Items(0))
        Combobox_FindeWert(cmbGNSS_Schnittstelle, Wert)
        Wert = RegRead_MIDEVO("GNSS_Einstellungen_Default", "SNR", "")
        txtGNSS_Seriennummer.Text = Wert
        If cmbGNSS_Internetzugang.Items.Length > 0 Then
            Wert = RegRead_MIDEVO("GNSS_Einstellungen_Default", "Internet", cmbGNSS_Internetzugang.Items(0))
            Combobox_FindeWert(cmbGNSS_Internetzugang, Wert)
        End If
        If cmbGNSS_RTK_Profil.Items.Length > 0 Then
            Wert = RegRead_MIDEVO("GNSS_Einstellungen_Default", "RTK", cmbGNSS_RTK_Profil.Items(0))
            Combobox_FindeWert(cmbGNSS_RTK_Profil, Wert)
        End If

    End Sub

    Private Sub cmdGrund_als_Standard_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGrund_als_Standard.Clicked


        'Speicherstellen in die INI schreiben
        Me.DetailView1.UpdateControl()
        INI_Wert_schreiben(INIWert.PNR_Inkrement, txtPNInkrement.Text)
        INI_Wert_schreiben(INIWert.Vorwahl_Berechnung, cmbSpeichernVorwahl.SelectedIndex)
        INI_Wert_schreiben(INIWert.Codierung_erster_Standpunkt_örtlich, If(chkErsterStandpunktÖrtlich_Codierung_auswerten.Checked = True, "1", "0"))
        ' Requires a selected Bundesland; a missing selection would throw here, and this handler
        ' has no Try.
        INI_Wert_schreiben(INIWert.Land, cmbBundesland.SelectedItem.ToString)

        'nächste PNR zu Objektart in die INI speichern
        If INI_Wert_lesen(INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
            For i As Integer = 0 To 8
                RegWrite_MIDEVO("Grundeinstellungen_Default", "nächste_PNR_" & i, PNR_Inkrement(_nächste_PNR_zu_Objektart(i), True, 0))
            Next i
        Else
            RegWrite_MIDEVO("Grundeinstellungen_Default", "nächste_PNR_0", PNR_Inkrement(txtPNR_als_nächstes.Value.ToString, True, 0))
        End If

        Messagebox_mit_Standardbuttons_anzeigen("Standardwerte für die Grundeinstellungen gespeichert!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        DetailView1.SelectedItem = cmdGrund_als_Standard
        Me.DetailView1.Focus()

    End Sub

    Private Sub cmbPNR_als_nächstes_Changed(sender As Object, e As ItemEventArgs) Handles cmbPNR_als_nächstes.Changed

        If cmbPNR_als_nächstes.SelectedIndex >= 0 Then
            ' The flag stops txtPNR_als_nächstes_Changed from writing the value just loaded back
            ' into the array.
            _cmbPNR_als_nächstes_läuft = True
            txtPNR_als_nächstes.Text = _nächste_PNR_zu_Objektart(cmbPNR_als_nächstes.SelectedIndex)
            _cmbPNR_als_nächstes_läuft = False
        End If
    End Sub

    Private Sub txtPNR_als_nächstes_Changed(sender As Object, e As ItemEventArgs) Handles txtPNR_als_nächstes.Changed

        If _cmbPNR_als_nächstes_läuft = True Then Exit Sub
        If cmbPNR_als_nächstes.SelectedIndex < 0 Then Exit Sub
        ' Edits go straight into the per-object-type slot. They are persisted only when the basic
        ' settings are saved as default.
        _nächste_PNR_zu_Objektart(cmbPNR_als_nächstes.SelectedIndex) = txtPNR_als_nächstes.Text

    End Sub

    Private Sub cmdLSTalsStandard_Clicked(sender As Object, e As ItemEventArgs) Handles cmdLSTalsStandard.Clicked

        If cmbLST.SelectedItem Is Nothing Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie einen LST aus!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbLST
            cmbLST.SetFocus()
            Exit Sub
        End If

        Try
            Dim Pfad As String = IO.Path.Combine(ParameterPfad, "LST.xml")

            ' If LST.xml is missing, nothing is written, but the list is still re-read and the
            ' confirmation is shown.
            If System.IO.File.Exists(Pfad) Then
                Dim XMLLagestaten As New XmlDocument
                XMLLagestaten.Load(Pfad)

                If XMLLagestaten.SelectSingleNode("ArrayOfStandardWert") IsNot Nothing Then
                    Dim Knoten As XmlAttribute
                    Dim Eigenschaft As XmlAttribute
                    Dim Name As String

                    For Each Objektknoten As XmlNode In XMLLagestaten.SelectSingleNode("ArrayOfStandardWert").SelectNodes("StandardWert")
                        For Each Knoten In Objektknoten.Attributes
                            Name = Knoten.Name.ToLower.Trim
                            If Name = "lst" Then
                                ' The attribute name is compared trimmed and case-insensitive, but
                                ' the LST value must match the combobox text exactly.
                                If Knoten.InnerText = cmbLST.SelectedItem.ToString Then

                                    'Standardeinstellung aktualisieren
                                    XMLLagestaten.SelectSingleNode("ArrayOfStandardWert").RemoveChild(Objektknoten)
                                    For Each Eigenschaft In Objektknoten.Attributes
                                        Name = Eigenschaft.Name.ToLower.Trim
                                        Select Case Name
                                            Case "abbildung"
                                                ' Only attributes already on the entry are updated
                                                ' and none are added. abbildung stores the index of
                                                ' cmbVorschrift and fehlergrenze the item text.
                                                Eigenschaft.InnerText = cmbVorschrift.SelectedIndex
                                            Case "fehlergrenze"
                                                Eigenschaft.InnerText = cmbFehlergrenze.SelectedItem.ToString
                                        End Select
                                    Next Eigenschaft
                                    XMLLagestaten.SelectSingleNode("ArrayOfStandardWert").PrependChild(Objektknoten)

                                    Exit For
                                End If
                            End If
                        Next Knoten
                    Next Objektknoten
                Else
                    ' Caught below, so the file is not saved and the error dialog is shown.
                    Throw New FormatException("XML entspricht nicht der erwarteten Struktur.")
                End If

                XMLLagestaten.Save(Pfad)
            End If

            'Einstellungen neu einlesen
            _Lagestaten_aus_XML.Clear()
            Lagestaten_XML_einlesen()

            Messagebox_mit_Standardbuttons_anzeigen("LST '" & cmbLST.SelectedItem.ToString & "' als Standard-LST für neue Projekte gespeichert!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Bearbeiten der 'LST.xml'.")
        Finally
            ' Runs whether or not the save succeeded, so focus always returns to the button.
            DetailView1.SelectedItem = cmdLSTalsStandard
            DetailView1.Focus()

        End Try

    End Sub

#End Region


End Class
