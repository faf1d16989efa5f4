' Validates the settings in the parameter form when OK is pressed, then saves them and rebuilds
' the calculation parameters, the GNSS antenna and the global total-station driver. Each check
' that fails works the same way: it shows a message, selects the offending control in DetailView1,
' gives it focus and leaves the handler, so nothing is saved. The checks compare the screen
' against the stored values in Globale_Objekte.Parameter, so they run before Speichern. Cancel
' reloads the stored values instead. Initialisiere_Rechenparameter takes Rechenparameter from the
' stored coordinate status, while Berechnen takes it from the form fields and shows the resulting
' factor.
Imports NorbeTia
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS
Imports NorbeTia.Tachymeter

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

#Region "Privater Felder"

#End Region

#Region "Steuerelemente"

#End Region

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'Prüfungen, ob bei neuer Einstellung zwingend eine Neuauswertung vorgenommen werden muss
        'Kontrollieren, ob die Voraussetzungen für den Tachymetertyp/ die Schnittstelle vorliegen
        If Lizenz.Modul_Telemetrietreiber = 0 Then
            ' The driver is looked up by the combo's text; if no driver is found, the licence
            ' check is skipped. A telemetry-capable or Brimeto TPSDK driver is refused only when
            ' Modul_Telemetrietreiber is 0.
            Dim tacho As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(cmbTachymetertyp.Text)
            If Not tacho Is Nothing Then
                If tacho.unterstützt_Telemetrie OrElse tacho.ist_Brimeto_TPSDK_Treiber Then
                    Messagebox_mit_Standardbuttons_anzeigen("Die Telemetrietachymetertreiber-Lizenz liegt nicht vor!" + Environment.NewLine + Environment.NewLine + _
                                                            "Bitte wählen Sie einen anderen Tachymetertreiber aus.", _
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    DetailView1.Focus()
                    DetailView1.SelectedItem = cmbTachymetertyp
                    cmbTachymetertyp.SetFocus()
                    Exit Sub
                End If
            End If
        End If
        ' Whatever this finds, the handler does not stop here and the checks below always run.
        prüfe_ob_Disto_unterstützt_wird()
        ' USB is accepted only for drivers whose name starts with "brimeto", ignoring case and
        ' surrounding spaces.
        If Not cmbTachymetertyp.Text.Trim.ToLower.StartsWith("brimeto") AndAlso cmbTachymeterSchnittstelle.SelectedItem = Text_USB Then
            Messagebox_mit_Standardbuttons_anzeigen("Die USB-Schnittstelle wird vom gewählten Tachymetertreiber nicht unterstützt." + Environment.NewLine + Environment.NewLine + _
                                                    "Bitte wählen Sie eine andere Verbindungsart aus.", _
                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbTachymeterSchnittstelle
            cmbTachymeterSchnittstelle.SetFocus()
            Exit Sub
        End If
        ' Bluetooth to the GNSS antenna needs a device name found by a device search. The check
        ' applies only when an entry past index 0 is chosen, the interface combo is enabled, and
        ' the antenna name does not contain "test" in any letter case. For example, "Testantenne"
        ' is let through without a stored device name.
        If cmbGNSS_Antenne.SelectedIndex > 0 AndAlso cmbGNSS_Schnittstelle.SelectedItem = Text_Bluetooth AndAlso _
           Globale_Objekte.Parameter.Bluetooth_DeviceName_GPS = String.Empty AndAlso cmbGNSS_Schnittstelle.Enabled AndAlso _
           Not cmbGNSS_Antenne.SelectedItem.ToString.ToLower.Contains("test") Then
            Messagebox_mit_Standardbuttons_anzeigen("Um eine Bluetooth-Verbindung zur gewählten GPS-Antenne herzustellen, muss zunächst eine Suche nach dem Gerät durchgeführt werden." + Environment.NewLine + Environment.NewLine + _
                                                    "Bitte klicken Sie hierzu auf den Button 'konfigurieren', starten den Suchlauf und wählen die Antenne in der Liste aus.", _
                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            DetailView1.Focus()
            DetailView1.SelectedItem = cmdGNSS_Schnittstelle_Konfigurieren
            cmdGNSS_Schnittstelle_Konfigurieren.SetFocus()
            Exit Sub
        End If
        ' Same rule as for the antenna, applied to the total station and its stored Bluetooth
        ' device name. Here the user is sent to cmdBluetooth rather than to the GNSS configure
        ' button.
        If cmbTachymetertyp.SelectedIndex > 0 AndAlso cmbTachymeterSchnittstelle.SelectedItem = Text_Bluetooth AndAlso _
           Globale_Objekte.Parameter.Bluetooth_DeviceName_Tachymeter = String.Empty AndAlso cmbTachymeterSchnittstelle.Enabled AndAlso _
           Not cmbTachymetertyp.SelectedItem.ToString.ToLower.Contains("test") Then
            Messagebox_mit_Standardbuttons_anzeigen("Um eine Bluetooth-Verbindung zum gewählten Tachymeter herzustellen, muss zunächst eine Suche nach dem Gerät durchgeführt werden." + Environment.NewLine + Environment.NewLine + _
                                                    "Bitte klicken Sie hierzu auf den Button 'Bluetooth konfigurieren', starten den Suchlauf und wählen das Gerät in der Liste aus.", _
                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            DetailView1.Focus()
            DetailView1.SelectedItem = cmdBluetooth
            cmdBluetooth.SetFocus()
            Exit Sub
        End If

        'Kontrolle, ob der eingestellte GPS-Antennentreiber eine Telefonverbindung unterstützt
        Dim gps_profil As String
        Dim Antennentyp As GNSS.GNSS_Antenne_Basis
        Dim bRückgabe As Boolean
        ' _RTK_Profile is indexed by the combo's SelectedIndex, so the list and the combo must
        ' stay in the same order. The antenna driver is checked only when the chosen profile is a
        ' GSM phone connection.
        If Not cmbGNSS_Antenne.SelectedItem Is Nothing AndAlso _
           Not cmbGNSS_RTK_Profil.SelectedItem Is Nothing AndAlso _
           cmbGNSS_RTK_Profil.SelectedIndex >= 0 AndAlso _
           _RTK_Profile(cmbGNSS_RTK_Profil.SelectedIndex).Profilart = RTK_Profil.mögliche_Profilarten.GSM_Telefonverbindung Then
            gps_profil = cmbGNSS_Antenne.SelectedItem.ToString
            bRückgabe = False
            ' bRückgabe is passed by reference and reset to False before each lookup. A Nothing
            ' result means the antenna check is skipped.
            Antennentyp = GPS_Antenne_zu_Antennentyp(gps_profil, bRückgabe)
            If Not Antennentyp Is Nothing AndAlso Not Antennentyp.Unterstützt_GSM_Telefonverbindung Then
                Messagebox_mit_Standardbuttons_anzeigen("Eine GSM-Telefonverbindung wird vom gewählten Antennentreiber nicht unterstützt." + Environment.NewLine + Environment.NewLine + _
                                                        "Bitte wählen Sie ein anderes RTK-Profil aus.", _
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                DetailView1.Focus()
                DetailView1.SelectedItem = cmbGNSS_RTK_Profil
                cmbGNSS_RTK_Profil.SetFocus()
                Exit Sub
            End If
        End If
        ' This check runs only while the internet-access combo is visible. _Internetprofile must
        ' follow the combo's item order, like _RTK_Profile does.
        If Not cmbGNSS_Antenne.SelectedItem Is Nothing AndAlso Not cmbGNSS_Internetzugang.SelectedItem Is Nothing AndAlso _
           cmbGNSS_Internetzugang.SelectedIndex >= 0 AndAlso cmbGNSS_Internetzugang.Visible Then
            gps_profil = cmbGNSS_Antenne.SelectedItem.ToString
            bRückgabe = False
            Antennentyp = GPS_Antenne_zu_Antennentyp(gps_profil, bRückgabe)
            If Not Antennentyp Is Nothing Then
                'Internetzugangsvorschriften prüfen
                If _Internetprofile(cmbGNSS_Internetzugang.SelectedIndex).ist_lokaler_Internetzugang AndAlso _
                   Not Antennentyp.Unterstützt_ControllerNTRIP Then
                    Messagebox_mit_Standardbuttons_anzeigen("Das Internetprofil '" + _Internetprofile(cmbGNSS_Internetzugang.SelectedIndex).Profilname + "' wird vom ausgewählten Antennentreiber nicht unterstützt:" + Environment.NewLine + Environment.NewLine + _
                                                            "Bitte wählen Sie ein anderes Internetprofil bzw. einen anderen Antennentreiber aus.", _
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    DetailView1.Focus()
                    DetailView1.SelectedItem = cmbGNSS_Internetzugang
                    cmbGNSS_Internetzugang.SetFocus()
                    Exit Sub
                ElseIf Not _Internetprofile(cmbGNSS_Internetzugang.SelectedIndex).ist_lokaler_Internetzugang AndAlso _
                   Antennentyp.ControllerNTRIPErforderlich Then
                    Messagebox_mit_Standardbuttons_anzeigen("Der gewählte Antennentreiber unterstützt ausschließlich das Internetprofil 'Internetzugang des Tablets' (d.h. Internetverbindung über Controller/TABLET):" + Environment.NewLine + Environment.NewLine + _
                                                            "Bitte stellen Sie dieses Internetprofil ein oder wählen einen anderen Antennentreiber aus.", _
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    DetailView1.Focus()
                    DetailView1.SelectedItem = cmbGNSS_Internetzugang
                    cmbGNSS_Internetzugang.SetFocus()
                    Exit Sub
                End If
            End If
        End If
        'Prüfung, ob man auch einen HST ausgewählt hat
        If cmbHST.SelectedItem Is Nothing Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie einen HST aus!", _
                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbHST
            cmbHST.SetFocus()
            Exit Sub
        End If

        'Vor dem Speichern der Einstellungen Sicherheitsabfrage einbauen, falls Art des linearen Exzentrums umgestellt wird

        If Globale_Objekte.Parameter.LinExzArt <> cmbLinExzArt.SelectedItem.ToString Then
            Dim bVorhanden_lin_Exz As Boolean = False
            For Each Bstapel As Berechnung In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen("")
                If Bstapel.Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then
                    Dim Bschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Bstapel.ID)
                    For Each Bschritt As Berechnungsschritt In Bschritte
                        If Bschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Linie) <> 0 Then
                            bVorhanden_lin_Exz = True
                            Exit For
                        End If
                    Next
                End If
                ' This runs once per batch. On OK the outer loop ends and saving goes on. On
                ' Cancel the user is sent back to cmbLinExzArt and nothing is saved.
                If bVorhanden_lin_Exz Then
                    Dim Eingabe_Ende As MsgBoxResult = Messagebox_mit_Standardbuttons_anzeigen("Art des linearen Exzentrums umgestellt:" + Environment.NewLine + Environment.NewLine + Globale_Objekte.Parameter.LinExzArt + " => " + cmbLinExzArt.SelectedItem.ToString + Environment.NewLine + Environment.NewLine + _
                                                                                               "Bitte überprüfen Sie die bereits eingegebenen linearen Exzentren, da sich dieser Schalter auf das gesamte Projekt auswirkt.", _
                                                                                               MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                    If Eingabe_Ende = MsgBoxResult.Ok Then
                        Exit For
                    Else
                        DetailView1.Focus()
                        DetailView1.SelectedItem = cmbLinExzArt
                        cmbLinExzArt.SetFocus()
                        Exit Sub
                    End If
                End If
            Next Bstapel
        End If

        'Wenn Undulationen verwendet  werden sollen, Lizenzkontrolle durchführen
        If cmbUndulationstabelle.SelectedIndex > 0 Then
            Dim Undulationstabelle As String = cmbUndulationstabelle.SelectedItem.ToString
            If Not Geoid_Höhen_SQLite.ist_Undulationstabelle_lizenzfrei(Undulationstabelle) AndAlso Lizenz.Modul_Geoid = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Für die eingestellte Undulationstabelle '" + Undulationstabelle + "' liegt keine Lizenz vor!" + Environment.NewLine + Environment.NewLine + _
                                                        "Bitte wählen Sie ggf. eine andere Tabelle aus.", _
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                DetailView1.Focus()
                DetailView1.SelectedItem = cmbUndulationstabelle
                cmbUndulationstabelle.SetFocus()
                Exit Sub
            End If
        End If

        ' Wenn der HST verändert wurde, soll der Benutzer zu einem Prüflauf aufgefordert werden, falls anschluss- und GPS-Höhen 
        ' benutzt werden
        'Abfragen, ob bei Anschlusshöhen bzw. GPS-Höhen soviel verwendet werden, daß ein zusätzlicher Hinweis sinnvoll ist
        If Globale_Objekte.Parameter.HST <> String.Empty AndAlso Globale_Objekte.Parameter.HST <> cmbHST.SelectedItem.ToString Then
            Dim Bereits_GPS_oder_Anschlusshöhen_eingegeben_mit_Bedeutung As Boolean = False
            Dim Bereits_Anschlusshöhen_eingegeben_mit_Bedeutung As Boolean = False
            For Each Bstapel As Berechnung In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen("")
                Select Case Bstapel.Typ
                    Case Berechnung.Typdefinitionen.Ziele_erfassen
                        'Prüfen, ob Anschlußhöhen eingegeben wurden und eine Bedeutung haben (Nur TS-HP)
                        For Each Bschritt As Berechnungsschritt In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Bstapel.ID)
                            ' A result other than Double.MinValue from HP_aus_Bemerkung counts as
                            ' a connection height given in the remark.
                            If HP_aus_Bemerkung(Bschritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung)) <> Double.MinValue Then
                                Bereits_Anschlusshöhen_eingegeben_mit_Bedeutung = True
                                Exit For
                            End If
                        Next
                    ' Any GPS batch sets the first flag, even one without steps. A step with a
                    ' non-zero GPS target height also sets the connection-height flag.
                    Case Berechnung.Typdefinitionen.GPS_erfassen
                        Bereits_GPS_oder_Anschlusshöhen_eingegeben_mit_Bedeutung = True
                        For Each Bschritt As Berechnungsschritt In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Bstapel.ID)
                            If Bschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Sollhöhe) <> 0 Then
                                Bereits_Anschlusshöhen_eingegeben_mit_Bedeutung = True
                                Exit For
                            End If
                        Next Bschritt
                End Select
                ' Only the connection-height flag ends the scan early, because it already decides
                ' the longest message. The GPS flag alone keeps the scan going.
                If Bereits_Anschlusshöhen_eingegeben_mit_Bedeutung Then Exit For
            Next Bstapel
            'Je nach dem, was eingegeben wurde, soll verschiedener Text angezeigt werden
            If Bereits_GPS_oder_Anschlusshöhen_eingegeben_mit_Bedeutung OrElse Bereits_Anschlusshöhen_eingegeben_mit_Bedeutung Then
                Dim tb_Zusatztext As String = String.Empty
                ' The extra paragraph naming the new HST is appended only when connection heights
                ' were found. With GPS data alone, the plain message is shown.
                If Bereits_Anschlusshöhen_eingegeben_mit_Bedeutung Then
                    tb_Zusatztext = tb_Zusatztext + Environment.NewLine + Environment.NewLine
                    tb_Zusatztext = tb_Zusatztext + "Bitte kontrollieren Sie auch, ob die bereits eingetragenen Anschlusshöhen zum jetzt eingestellten HST " + cmbHST.SelectedItem.ToString + " passen."
                End If
                Messagebox_mit_Standardbuttons_anzeigen("HST bzw. Undulationstabelle gewechselt:" + Environment.NewLine + Environment.NewLine + _
                                                        "Bitte werten Sie nun alle Meßstapel mit GPS- bzw. Polarpunktberechnungen neu aus, damit die Höhen entsprechend angepasst werden." + _
                                                        tb_Zusatztext, _
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                ' The re-evaluation flag is raised together with the message. When no relevant
                ' heights were found, it is left as it was.
                Springe_zu_Neuauswertung = True
                'Die Verbindung zur Undulationstabelle muss unterbrochen werden, damit die alte Undulationstabelle beim nächsten Zugriff neu eingestellt wird
                Geoid_Höhen_SQLite.Geoid_DB_schließen()
            End If
        End If

        ' Speichern runs first so that the steps that follow work on the new settings.
        ' Initialisiere_Rechenparameter, for example, reads Globale_Objekte.Parameter.
        Speichern()
        Initialisiere_Rechenparameter()

        GPS_Antenne_initialisieren()

        'Globalen Tachymetertreiber initialisieren
        Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()

        ' The OK result is set only after saving and reinitialising have finished.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Discards the edits by reloading the stored values with Laden, then rebuilds the calculation
    ''' parameters and the antenna from them. The view is disabled and its layout and redraw are
    ''' suspended while many controls change, then restored in the reverse order.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        DetailView1.Enabled = False
        DetailView1.SuspendLayout()
        DetailView1.SuspendRedraw()
        Laden()
        Initialisiere_Rechenparameter()
        GPS_Antenne_initialisieren()
        DetailView1.ResumeLayout()
        DetailView1.ResumeRedraw()
        DetailView1.Enabled = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Sets up Rechenparameter from stored settings rather than from the form. It uses the first
    ''' entry in Lagestati whose LST equals Parameter.LST. If none matches, or the list is empty,
    ''' the mapping, Erdradius, MRW and MGH keep their previous values, while Land, the factors and
    ''' the Mivimextion set are still applied.
    ''' </summary>
    Private Sub Initialisiere_Rechenparameter()

        'Bei Programmstart Vorbereitungen einstellen

        If Globale_Objekte.Parameter.Lagestati.Count > 0 Then
            For zaehle As Integer = 0 To Globale_Objekte.Parameter.Lagestati.Count - 1
                If Globale_Objekte.Parameter.Lagestati(zaehle).LST = Globale_Objekte.Parameter.LST Then
                    ' The mapping is GK to GK and UTM to UTM, while a local mapping and any
                    ' unknown value both become Kreis.
                    Select Case Globale_Objekte.Parameter.Lagestati(zaehle).Abbildungsvorschrift
                        Case Lagestatus.Abbildungsvorschriften.GK
                            Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.GK
                        Case Lagestatus.Abbildungsvorschriften.lokal
                            'Obwohl dies meistens der Fall ist, ist es bei den Kreiskoordinaten nicht a-priori sichergestellt,
                            'Abbildungen und Strecken durch KooStrecke und KooRichtung zu bestimmen
                            Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.Kreis
                        Case Lagestatus.Abbildungsvorschriften.UTM
                            Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.UTM
                        Case Else
                            Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.Kreis
                    End Select
                    Rechenparameter.Erdradius = Globale_Objekte.Parameter.Lagestati(zaehle).Erdradius
                    Rechenparameter.MRW = Globale_Objekte.Parameter.Lagestati(zaehle).mittlerer_Rechtswert
                    Rechenparameter.MGH = Globale_Objekte.Parameter.Lagestati(zaehle).mittlere_Gelände_Höhe
                    Exit For
                End If
            Next zaehle
        End If
        Rechenparameter.Land = Globale_Objekte.Parameter.Bundesland
        ' The mivimextion is loaded after the factors, as the last step of setting up the
        ' calculation parameters.
        Rechenparameter.MFaktorenBerechnen(False)

        'Mivimextion laden
        Mivimextionssatz_für_Projekt_initialisieren(_Mivimextionssatz)
    End Sub

    ''' <summary>
    ''' Recomputes the factors from the values on screen and shows them in the header.
    ''' _Berechnung_läuft is a guard against re-entry: a call made while a calculation is already
    ''' running returns at once without doing anything.
    ''' </summary>
    Private Sub Berechnen()

        If _Berechnung_läuft = False Then
            _Berechnung_läuft = True

            ' The combo index maps as follows: 0 to GK, 1 to UTM, and 2 or any other index,
            ' including -1 for no selection, to Kreis.
            Select Case cmbVorschrift.SelectedIndex
                Case 0
                    Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.GK
                Case 2
                    Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.Kreis
                Case 1
                    Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.UTM
                Case Else
                    Rechenparameter.Abbildung = Formeln.Rechenparameter.Abbildungen.Kreis
            End Select
            Rechenparameter.Erdradius = CDbl(txtErdradius.Value)

            Rechenparameter.MRW = CDbl(txtmittlRechtswert.Value)
            Rechenparameter.MGH = CDbl(txtmittlGelHöhe.Value)
            ' Both switches are forced on, so the factors always use the entered mean easting and
            ' mean terrain height.
            Rechenparameter.KooStreckenMRW = True
            Rechenparameter.KooStreckenMGH = True
            Rechenparameter.MFaktorenBerechnen(True)

            ' QStr is shown with seven decimals, so 1.00001 appears as "1.0000100". On a portrait
            ' screen the text gets the prefix "Faktor: ".
            headerFakt.Value = Rechenparameter.QStr.ToString("0.0000000")
            If ist_Hochformat_Bildschirm() Then
                headerFakt.Value = "Faktor: " + Rechenparameter.QStr.ToString("0.0000000")
            End If

            ' The guard is released only at the end, so calls made during the calculation are
            ' ignored rather than queued.
            _Berechnung_läuft = False
        End If
    End Sub

End Class
