' Refreshes the GPS status indicators of the measurement form and handles the start/stop button of
' the stake-out page. GPS_Status_anzeigen reads the newest cached epoch and derives a satellite
' count, a DOP value, a coordinate quality and a fix class from 0 to 3. The Zeige_ helpers each
' set one master control and copy its image or value to the copies on the other pages. Previous
' counts, the fix and the connection states are kept in form fields, so images are only swapped
' when something changed; _GPS_Status_Ausgangswerte_angezeigt forces a full draw on the first
' pass. The click handler toggles Messung_läuft: starting resets the measurement buffers after
' several checks, and stopping evaluates the buffered sentences and shows the offsets to the
' stake-out point.
Imports GEO_mobile.Funktionen
Imports GEO_mobile.Funktionen.GPS
Imports NorbeTia.GNSS
Imports NorbeTia.GNSS.Funktionen


Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

#Region "Forms Features"

    ''' <summary>
    ''' Each pass compares its results with the state fields written at the end of the previous
    ''' pass, so the order of the sections below matters.
    ''' </summary>
    Private Sub GPS_Status_anzeigen()

        ' When this flag is True, the fix image is not redrawn and the connection status refresh
        ' further down is forced.
        Dim keine_Verbindungs_Info_aktiv As Boolean = Zeige_Libelle()
        Dim GPS_Epoche_Aktuell As GNSS_Epoche = Nothing
        ' Without an active transfer the epoch stays Nothing, so every indicator falls back to its
        ' empty value.
        If _GPS_Daten_Übertragung_aktiv Then
            GPS_Epoche_Aktuell = Hole_aktuellste_Epoche_aus_Cache(_GPS_Daten)
        End If
        Dim Satellitenliste As Dictionary(Of GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten, List(Of GNSS_Datensatz.GSA.verwendeter_Satellit))

        ' Only the timestamp of GSA(0) is checked. For example, a timestamp of 10:00:00 read at
        ' 10:00:16 gives DateDiff(10:00:15, 10:00:16) = 1, so the epoch is dropped; read at
        ' exactly 10:00:15 it is kept. An epoch without GSA sentences is never dropped here.
        If GPS_Epoche_Aktuell IsNot Nothing AndAlso GPS_Epoche_Aktuell.GSA.Count > 0 AndAlso DateDiff(DateInterval.Second, GPS_Epoche_Aktuell.GSA(0).Datum_und_Uhrzeit.AddSeconds(15), Now) > 0 Then    'Sind die letzten Daten mehr als 15 Sekunden alt werden die Ausgangswerte aktiviert
            GPS_Epoche_Aktuell = Nothing
        End If


#Region "Satellitenanzahl aktualisieren"

        ' An Integer set to Nothing is 0, so the sums below start from zero.
        Dim Satellitenanzahl As Integer = Nothing
        Dim Satellitenanzahl_GLONASS As Integer = Nothing
        If GPS_Epoche_Aktuell IsNot Nothing Then
            If GPS_Epoche_Aktuell.GSA.Count > 0 Then
                Satellitenliste = getVerwendeteSatelliten(GPS_Epoche_Aktuell.GSA)
                ' Only GLONASS, GPS, Galileo and BeiDou keys add to the total; any other satellite
                ' type is ignored.
                For Each Satellitenart As KeyValuePair(Of GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten, List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)) In Satellitenliste
                    Select Case Satellitenart.Key
                        Case GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS
                            Satellitenanzahl += Satellitenart.Value.Count
                            Satellitenanzahl_GLONASS += Satellitenart.Value.Count
                        Case GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS, GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.Galileo, GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.BeiDou
                            Satellitenanzahl += Satellitenart.Value.Count
                    End Select
                Next
            Else
                ' An epoch without GSA keeps the previous total, so the indicator does not briefly
                ' drop to zero.
                Satellitenanzahl = _letzte_Anzahl_Satelliten_Gesamt
            End If
        Else
            Satellitenanzahl = 0
            Satellitenanzahl_GLONASS = 0
        End If

        ' The flag check makes the first pass draw the image even when the count equals the stored
        ' value.
        If _letzte_Anzahl_Satelliten_Gesamt <> Satellitenanzahl OrElse _GPS_Status_Ausgangswerte_angezeigt = False Then  'nur aktualisieren, wenn sich Wert geändert hat, ansonsten flackert Anzeige
            Zeige_Satelliten_Summe(Satellitenanzahl)
        End If

#End Region

#Region "DOP aktualisieren"

        ' The largest HDOP or PDOP over all GSA sentences is shown. For example, values of 1.2 and
        ' 0.9 give "1.2". Starting at -1 means that no GSA data, or a setting that is neither HDOP
        ' nor PDOP, ends as "-".
        Dim DOP As Double = -1
        If GPS_Epoche_Aktuell IsNot Nothing AndAlso GPS_Epoche_Aktuell.GSA.Count > 0 Then
            For Sat As Integer = 0 To GPS_Epoche_Aktuell.GSA.Count - 1
                Select Case _GPS_DOP_prüfen_DB
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.HDOP
                        If DOP < GPS_Epoche_Aktuell.GSA(Sat).Daten_GSA.HDOP Then DOP = GPS_Epoche_Aktuell.GSA(Sat).Daten_GSA.HDOP
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.PDOP
                        If DOP < GPS_Epoche_Aktuell.GSA(Sat).Daten_GSA.PDOP Then DOP = GPS_Epoche_Aktuell.GSA(Sat).Daten_GSA.PDOP
                End Select
            Next
        End If

        ' A DOP of zero is also shown as "-".
        If DOP <= 0 Then
            txtDOP.Value = "-"
        Else
            txtDOP.Value = DOP.ToString("0.0")
        End If

        ' The same text goes to the fields of every page and orientation.
        txtDOP_Absteckung.Value = txtDOP.Value
        txtDOP_Achsabsteckung.Value = txtDOP.Value
        txtDOP_Hochformat.Value = txtDOP.Value
        txtDOP_Absteckung_Hochformat.Value = txtDOP.Value
        txtDOP_Achsabsteckung_Hochformat.Value = txtDOP.Value
        txtDOP_Antennentest.Value = txtDOP.Value

#End Region

#Region "Fix aktualisieren"

        Dim Fix As Integer
        ' MaxValue marks that no quality source supplied a value; the text at 122 relies on this.
        Dim KQ As Double = Double.MaxValue
        ' Fix class 3 is used when there is no fresh epoch or no counted satellite. The count can
        ' come from the previous pass when GSA is missing.
        If GPS_Epoche_Aktuell IsNot Nothing AndAlso Satellitenanzahl > 0 Then
            ' Sources are tried in the order GST, GGQ, LLQ, and only the first one present is
            ' used. LLQ supplies the same value for both modes.
            If GPS_Epoche_Aktuell.GST IsNot Nothing Then
                Select Case _GPS_KQ_prüfen_DB
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                        KQ = GPS_Epoche_Aktuell.GST.Daten_GST.zweiDimensionaleGenauigkeit
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                        KQ = GPS_Epoche_Aktuell.GST.Daten_GST.dreiDimensionaleGenauigkeit
                End Select
            ElseIf GPS_Epoche_Aktuell.GGQ IsNot Nothing Then
                Select Case _GPS_KQ_prüfen_DB
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                        KQ = GPS_Epoche_Aktuell.GGQ.Daten_GGQ.Koordinatenqualität_in_Meter_2D
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                        KQ = GPS_Epoche_Aktuell.GGQ.Daten_GGQ.Koordinatenqualität_in_Meter
                End Select
            ElseIf GPS_Epoche_Aktuell.LLQ IsNot Nothing Then
                Select Case _GPS_KQ_prüfen_DB
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                        KQ = GPS_Epoche_Aktuell.LLQ.Daten_LLQ.Koordinatenqualität_in_Meter
                    Case Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                        KQ = GPS_Epoche_Aktuell.LLQ.Daten_LLQ.Koordinatenqualität_in_Meter
                End Select
            End If

            ' For example, with a threshold of 0.05: KQ 0.03 gives 2, KQ 0.8 gives 1 (under 5),
            ' and KQ 7 gives 0. When no source set KQ, it stays MaxValue and gives class 0.
            If KQ <= _GPS_KQ_Grenzwert Then
                Fix = 2
            ElseIf KQ < 5 Then
                Fix = 1
            Else
                Fix = 0
            End If

            ' A real value is shown with three decimals, so 0.0234 becomes "0.023".
            If KQ = Double.MaxValue Then
                txtKQ_2D_3D.Value = "-"
            Else
                txtKQ_2D_3D.Value = KQ.ToString("0.000")
            End If
        Else
            Fix = 3
            txtKQ_2D_3D.Value = "-"
        End If

        txtKQ_2D_3D_Absteckung.Value = txtKQ_2D_3D.Value
        txtKQ_2D_3D_Achsabsteckung.Value = txtKQ_2D_3D.Value
        txtKQ_2D_3D_Hochformat.Value = txtKQ_2D_3D.Value
        txtKQ_2D_3D_Absteckung_Hochformat.Value = txtKQ_2D_3D.Value
        txtKQ_2D_3D_Achsabsteckung_Hochformat.Value = txtKQ_2D_3D.Value
        txtKQ_2D_3D_Antennentest.Value = txtKQ_2D_3D.Value

#End Region

#Region "Bilder aktualisieren"

        ' The previous fix and the first-pass flag limit image swaps, just as for the satellite
        ' count.
        If keine_Verbindungs_Info_aktiv = False Then
            If _letzter_Fix_Status <> Fix OrElse _GPS_Status_Ausgangswerte_angezeigt = False Then
                Zeige_Fix_Status(Fix)
            End If
        End If
        ' The antenna is shown as connected only with a fresh epoch whose GGA latitude text is not
        ' "0". Either the antenna must report a connection, or test or dummy data must be in use.
        If GPS_Antenne IsNot Nothing Then   'Antennenverbindung
            If (GPS_Antenne.Antenne_verbunden OrElse _Daten_aus_Datei_Testmodus OrElse _GPS_Dummymodus_Daten IsNot Nothing) AndAlso GPS_Epoche_Aktuell IsNot Nothing AndAlso GPS_Epoche_Aktuell.GGA IsNot Nothing AndAlso GPS_Epoche_Aktuell.GGA.Daten_GGA.Breite <> "0" Then
                Zeige_Verbindung_Antenne(True)
            Else
                Zeige_Verbindung_Antenne(False)
            End If
            ' The corrections indicator is lit only when the fix class is 2, even if the
            ' correction link is up.
            If GPS_Antenne.Echtzeitkorrekturen_verbunden OrElse _Daten_aus_Datei_Testmodus OrElse _GPS_Dummymodus_Daten IsNot Nothing Then
                Zeige_Verbindung_Daten(Fix = 2)
            Else
                Zeige_Verbindung_Daten(False)
            End If
        Else
            Zeige_Verbindung_Antenne(False)
            Zeige_Verbindung_Daten(False)
        End If

        ' The counter increases on every pass, and the sky plot redraws when it reaches 4 while
        ' the plot is visible. While the plot is hidden, the counter keeps rising, so the first
        ' visible pass redraws at once.
        _SkyPlot_Aktualisierungsdurchlauf += 1
        If CtrlGpsSkyPlot1.Visible AndAlso _SkyPlot_Aktualisierungsdurchlauf >= 4 Then
            _SkyPlot_Aktualisierungsdurchlauf = 0
            Dim GSV_Liste As New List(Of GNSS_Datensatz)
            If GPS_Epoche_Aktuell IsNot Nothing Then
                ' GSV sentences of the five newest cached epochs plus the current GSA sentences
                ' are passed to the plot; the list is emptied afterwards.
                For Each GPS_Epoche As GNSS_Epoche In Hole_aktuellste_Epochen_aus_Cache(_GPS_Daten, 5)
                    GSV_Liste.AddRange(GPS_Epoche.GSV)
                Next
                GSV_Liste.AddRange(GPS_Epoche_Aktuell.GSA)
            End If
            CtrlGpsSkyPlot1.PlottGSV(GSV_Liste, txtKQ_2D_3D.Label, txtKQ_2D_3D.Value, txtDOP.Label, txtDOP.Value, ItemPic_Fix.Image)
            GSV_Liste.Clear()
            GSV_Liste.TrimExcess()
            DetailView1.Invalidate()
        End If

        ' Pages 2 and 3 skip this refresh. Each condition compares against a value from the
        ' previous pass, and the first-pass flag and the no-connection flag force the refresh.
        If DetailView1.CurrentPageIndex <> 2 AndAlso DetailView1.CurrentPageIndex <> 3 Then
            If _GPS_Status_Ausgangswerte_angezeigt = False OrElse keine_Verbindungs_Info_aktiv OrElse _letzte_Anzahl_Satelliten_Gesamt <> Satellitenanzahl OrElse _letzter_Fix_Status <> Fix OrElse (GPS_Antenne IsNot Nothing AndAlso _letzter_Antennen_Status <> GPS_Antenne.Antenne_verbunden) OrElse (GPS_Antenne IsNot Nothing AndAlso _letzter_Daten_Status <> (GPS_Antenne.Echtzeitkorrekturen_verbunden AndAlso Fix = 2)) Then
                Aktualisiere_GPS_Verbindungsstatus()
                Me.DetailView1.Invalidate()
            End If
        End If

        If Antennentest_läuft Then
            Me.DetailView1.Invalidate()
        End If

        ' These stores must come after every comparison above; storing them earlier would make
        ' each change check false.
        _letzte_Anzahl_Satelliten_Gesamt = Satellitenanzahl
        _letzter_Fix_Status = Fix
        If GPS_Antenne IsNot Nothing Then
            _letzter_Antennen_Status = GPS_Antenne.Antenne_verbunden
            ' The stored data status combines the corrections flag with fix class 2, matching the
            ' comparison at 181.
            _letzter_Daten_Status = GPS_Antenne.Echtzeitkorrekturen_verbunden AndAlso Fix = 2
        Else
            _letzter_Antennen_Status = False
            _letzter_Daten_Status = False
        End If
        _GPS_Status_Ausgangswerte_angezeigt = True

#End Region

    End Sub

    ''' <summary>
    ''' Classes 0, 1 and 2 get their own image, and any other value, such as 3, gets the Fix3 image.
    ''' The result is copied to three pages.
    ''' </summary>
    Private Sub Zeige_Fix_Status(ByVal Fix As Integer)

        Select Case Fix
            Case 0
                ItemPic_Fix.Image = My.Resources.Fix0_Farbe
            Case 1
                ItemPic_Fix.Image = My.Resources.Fix1_Farbe
            Case 2
                ItemPic_Fix.Image = My.Resources.Fix2_Farbe
            Case Else
                ItemPic_Fix.Image = My.Resources.Fix3_Farbe
        End Select

        ItemPic_Fix_Absteckung.Image = ItemPic_Fix.Image
        ItemPic_Fix_Achsabsteckung.Image = ItemPic_Fix.Image
        ItemPic_Fix_Antennentest.Image = ItemPic_Fix.Image

    End Sub

    ''' <summary>
    ''' The count is used directly as an image index, chosen from the list that matches the scaling
    ''' factor. Counts up to 32 therefore need an image at each index from 0 to 32, and larger
    ''' counts take the last image; for example, 12 gives image 12 and 40 gives the last one.
    ''' </summary>
    Private Sub Zeige_Satelliten_Summe(ByVal Anzahl As Integer)

        If Skalierungsfaktor_X = 1 Then
            If Anzahl <= 32 Then
                ItemPic_Satelliten_Summe.Image = ImageList_Sat_S.Images.Item(Anzahl)
            ElseIf Anzahl < 0 Then
                ItemPic_Satelliten_Summe.Image = ImageList_Sat_S.Images.Item(0)
            Else
                ItemPic_Satelliten_Summe.Image = ImageList_Sat_S.Images.Item(ImageList_Sat_S.Images.Count - 1)
            End If
        Else
            If Anzahl <= 32 Then
                ItemPic_Satelliten_Summe.Image = ImageList_Sat_S64.Images.Item(Anzahl)
            ElseIf Anzahl < 0 Then
                ItemPic_Satelliten_Summe.Image = ImageList_Sat_S64.Images.Item(0)
            Else
                ItemPic_Satelliten_Summe.Image = ImageList_Sat_S64.Images.Item(ImageList_Sat_S.Images.Count - 1)
            End If
        End If
        ItemPic_Satelliten_Summe_Verbindung.Image = ItemPic_Satelliten_Summe.Image
        ItemPic_Satelliten_Summe_Achsabsteckung.Image = ItemPic_Satelliten_Summe.Image
        ItemPic_Satelliten_Summe_Absteckung.Image = ItemPic_Satelliten_Summe.Image
        ItemPic_Satelliten_Summe_SkyPlot.Image = ItemPic_Satelliten_Summe.Image
        ItemPic_Satelliten_Summe_Antennentest.Image = ItemPic_Satelliten_Summe.Image

    End Sub

    ''' <summary>
    ''' Images 0 and 1 of the list matching the scaling mean connected and not connected; the result
    ''' is copied to five pages.
    ''' </summary>
    Private Sub Zeige_Verbindung_Antenne(ByVal Verbunden As Boolean)

        If Skalierungsfaktor_X = 1 Then
            If Verbunden Then
                ItemPic_Antennenstatus.Image = ImageList_Verbindung.Images.Item(0)
            Else
                ItemPic_Antennenstatus.Image = ImageList_Verbindung.Images.Item(1)
            End If
        Else
            If Verbunden Then
                ItemPic_Antennenstatus.Image = ImageList_Verbindung32.Images.Item(0)
            Else
                ItemPic_Antennenstatus.Image = ImageList_Verbindung32.Images.Item(1)
            End If
        End If
        ItemPic_Antennenstatus_Verbindung.Image = ItemPic_Antennenstatus.Image
        ItemPic_Antennenstatus_Achsabsteckung.Image = ItemPic_Antennenstatus.Image
        ItemPic_Antennenstatus_Absteckung.Image = ItemPic_Antennenstatus.Image
        ItemPic_Antennenstatus_SkyPlot.Image = ItemPic_Antennenstatus.Image
        ItemPic_Antennenstatus_Antennentest.Image = ItemPic_Antennenstatus.Image

    End Sub

    ''' <summary>
    ''' Images 2 and 3 of the same lists show the state of the correction data.
    ''' </summary>
    Private Sub Zeige_Verbindung_Daten(ByVal Verbunden As Boolean)

        If Skalierungsfaktor_X = 1 Then
            If Verbunden Then
                ItemPic_Datenstatus.Image = ImageList_Verbindung.Images.Item(2)
            Else
                ItemPic_Datenstatus.Image = ImageList_Verbindung.Images.Item(3)
            End If
        Else
            If Verbunden Then
                ItemPic_Datenstatus.Image = ImageList_Verbindung32.Images.Item(2)
            Else
                ItemPic_Datenstatus.Image = ImageList_Verbindung32.Images.Item(3)
            End If
        End If
        ItemPic_Datenstatus_Verbindung.Image = ItemPic_Datenstatus.Image
        ItemPic_Datenstatus_Achsabsteckung.Image = ItemPic_Datenstatus.Image
        ItemPic_Datenstatus_Absteckung.Image = ItemPic_Datenstatus.Image
        ItemPic_Datenstatus_SkyPlot.Image = ItemPic_Datenstatus.Image
        ItemPic_Datenstatus_Antennentest.Image = ItemPic_Datenstatus.Image

    End Sub

    ''' <summary>
    ''' The sign of the button follows Messung_läuft: a click while it is False starts a
    ''' measurement, and a click while it is True stops one.
    ''' </summary>
    Private Sub cmdMessung_StartStop_Absteckung_Click(sender As Object, e As EventArgs)

        ' During a re-measurement the click only clears Messung_läuft and returns, and none of the
        ' evaluation below runs.
        If _Nachmessung_läuft Then
            Messung_läuft = False
            Exit Sub
        End If

        ' A start needs a stake-out point with a position. If the number field is empty or "0", a
        ' search by measurement first tries to find one.
        If Messung_läuft = False Then
            If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                If txtPNR_Absteckung.Text.Trim = "" OrElse txtPNR_Absteckung.Text.Trim = "0" Then 'Versuchen die logische Nr mit der gerade ausgewählten PNR zu finden.
                    PNR_Suchmessung_Absteckung()
                    cmdMessung_StartStop_Absteckung.Focus()
                End If
                If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Koordinaten zum Absteckpunkt vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    txtPNR_Absteckung.SetFocus()
                    Exit Sub
                End If
            End If
        End If

        ' The direction of the toggle is fixed here, because Messung_läuft can change before the
        ' end of the method.
        Dim Messung_starten As Boolean = Not Messung_läuft
        Dim Auswahl As Integer
        Dim SavePoint As String
        ' This applies when the previous measurement belongs to another point number. "Save" (0)
        ' briefly puts the old number into the field so that the transfer stores it there, then
        ' restores the new one. "Discard" (1) falls through, and "Cancel" (2) restores the old
        ' number and aborts.
        If Messung_starten AndAlso _zuletzt_gemessene_PNR_Absteckung <> "" AndAlso _zuletzt_gemessene_PNR_Absteckung.Trim <> txtPNR_Absteckung.Text.Trim Then    'Letzte Messung vorhanden, Frage ob speichern oder verwerfen
            Auswahl = Messagebox_mit_Auswahlliste_anzeigen("Meßwerte zu PNR " & _zuletzt_gemessene_PNR_Absteckung & " vorhanden!", 2, New String() {"Meßwerte speichern", "Meßwerte verwerfen", "Abbrechen"}, -1)
            Select Case Auswahl
                Case 0  'Meßwerte speichern
                    SavePoint = txtPNR_Absteckung.Text.Trim
                    txtPNR_Absteckung.Value = _zuletzt_gemessene_PNR_Absteckung
                    Aktuelle_Absteckung_zu_Zielpunkten_übertragen(True)
                    txtPNR_Absteckung.Value = SavePoint
                Case 2  'Abbrechen
                    txtPNR_Absteckung.Value = _zuletzt_gemessene_PNR_Absteckung
                    txtPNR_Absteckung.SetFocus()
                    Exit Sub
            End Select
        End If

        ' Clearing every buffer and maximum means that the coming evaluation sees only this
        ' measurement; the point number and tilt state at the start are recorded.
        If Messung_starten Then
            _Messung_letzter_GGA_Satz = Nothing
            _Messung_GGA.Clear()
            _Messung_LLQ.Clear()
            _Messung_GGQ.Clear()
            _Messung_GSA.Clear()
            _Messung_GST.Clear()
            _Messung_SV = 0
            _Messung_max_KQ = 0
            _Messung_max_DOP = 0
            _Messung_max_Abweichung_Epochen = 0
            _Messung_max_Abweichung_Mittel = 0
            _Messung_letzte_BasisStation = ""
            _zuletzt_gemessene_PNR_Absteckung = Me.txtPNR_Absteckung.Text.Trim
            _Schrägmessung_Absteckung_durchgeführt = False
            _Messung_Schrägstellung_geändert = False
            _Messung_Schrägstellung_bei_Messbeginn = GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_korrigiert_aktuell_Schrägstellung
            ' Old result rows are hidden so that they are not shown during the new measurement.
            If DetailView1.CurrentPageIndex = 2 Then    'Ergebniszeilen ausblenden
                ItemAbsteckung_Ergebnis_dS.Visible = False
                ItemAbsteckung_Ergebnis_dZ.Visible = False
                ItemAbsteckung_Ergebnis_dS_Hochformat.Visible = False
                ItemAbsteckung_Ergebnis_dZ_Hochformat.Visible = False
            End If
        Else
            Messung_läuft = False
        End If

        Me.XYZ_Koordinatenbutton_aktualisieren()

        'Lizenz prüfen, ob GPS-Erfassung lizenziert ist
        If Messung_starten AndAlso Lizenz.Modul_GPS_Erfassung = 0 Then
            ' The licence is checked after the buffers were reset, so a refused start leaves them
            ' empty and Messung_läuft False.
            Messung_läuft = False
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Erfassung' liegt keine Lizenz vor!" & Environment.NewLine & Environment.NewLine & "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' A start without live transfer is refused with a message.
        If Messung_starten AndAlso _GPS_Daten_Übertragung_aktiv = False Then    'Prüfen, ob bereits Daten am Empfänger anliegen
            Messung_läuft = False
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine aktuellen GPS-Daten vorhanden!" & System.Environment.NewLine & System.Environment.NewLine & "Bitte prüfen Sie, ob eine Verbindung zum Empfänger besteht.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        Hole_letzte_GNSS_Daten_aus_Cache(_GPS_Daten, 3, True)   'neue Daten abholen (und als gesehen markieren)

        If Messung_starten Then
            ' Start path: delay handling, a sound, and the button caption switches to its stop
            ' form.
            Messungsverzögerung(cmdMessung_StartStop_Absteckung)
            Sound_abspielen(Midevo_Sound.Messung_läuft)
            cmdMessung_StartStop_Absteckung.Text = "Stop (0)"
            cmdMessung_StartStop_Absteckung.Focus()
        Else
            ' Stop path: the re-measurement check runs first, then the buffered GGQ, GGA, GSA, LLQ
            ' and GST sentences are evaluated.
            Nachmessung_prüfen()
            Sound_abspielen(Midevo_Sound.Messung_beendet)
            cmdMessung_StartStop_Absteckung.Text = "Messung starten"
            GPS_Messdaten_auswerten(_Messung_GGQ, _Messung_GGA, _Messung_GSA, _Messung_LLQ, _Messung_GST, True, Double.MinValue)

            If DetailView1.CurrentPageIndex = 2 AndAlso _Absteckpunkt IsNot Nothing AndAlso _Absteckpunkt_Lage IsNot Nothing AndAlso _Messung_GGA.Count > 0 Then    'Nach StartStop Direkt Absteckergebnis berechnen
                Dim Antennenhöhe_Absteckung As Double = txtAbsteckung_Antennenhöhe.Value
                Dim Y As Double
                Dim X As Double
                Dim Höhe As Double
                Dim Ds As Double = 0
                ' Ds stays at 0 unless geoid undulation is enabled, so the height difference below
                ' includes it only in that case.
                Koordinaten_aus_Messdaten(_Messung_GGA, Y, X, Höhe, Antennenhöhe_Absteckung, False, 0, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Ds, False, Double.MinValue, Double.MinValue)
                Dim Rw As Double
                Dim dZ As Double
                If Parameter.Geoidundulation_SQLite_anbringen = False Then Ds = 0
                dZ = 0
                ' The horizontal distance from the measured position to the stake-out point is
                ' shown as dS with three decimals.
                Richtungswinkel(Rw, dZ, Y, X, _Absteckpunkt_Lage.Y, _Absteckpunkt_Lage.X, True, Double.MaxValue)
                ItemAbsteckung_Ergebnis_dS.Text = Rw.ToString("0.000") & "m"
                ' Schrägstellung berücksichtigen
                If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Verwendet_Schrägmessung AndAlso GPS_Antenne.Unterstützt_StatischenModus Then
                    Höhe += txtAbsteckung_Antennenhöhe.Value
                End If
                If _Absteckpunkt_Höhe IsNot Nothing Then
                    ' For example, a height of 102.345 with Ds 0 and a target height of 102.300
                    ' shows "0.045m"; without a target height, the corrected measured height is
                    ' shown.
                    ItemAbsteckung_Ergebnis_dZ.Text = (Höhe - Ds - _Absteckpunkt_Höhe.cs).ToString("0.000") & "m"
                Else
                    ItemAbsteckung_Ergebnis_dZ.Text = (Höhe - Ds).ToString("0.000") & "m"
                End If
                ' Landscape uses the main rows, while portrait copies the texts to the Hochformat
                ' rows and shows those.
                If ist_Hochformat_Bildschirm() = False Then
                    ItemAbsteckung_Ergebnis_dS.Visible = True
                    ItemAbsteckung_Ergebnis_dZ.Visible = True
                Else
                    ItemAbsteckung_Ergebnis_dS_Hochformat.Text = ItemAbsteckung_Ergebnis_dS.Text
                    ItemAbsteckung_Ergebnis_dZ_Hochformat.Text = ItemAbsteckung_Ergebnis_dZ.Text
                    ItemAbsteckung_Ergebnis_dS_Hochformat.Visible = True
                    ItemAbsteckung_Ergebnis_dZ_Hochformat.Visible = True
                End If

            End If


        End If
        ' The button is repainted and pending messages are processed before the new state takes
        ' effect.
        cmdMessung_StartStop_Absteckung.Update()
        cmdMessung_StartStop_Absteckung.Refresh()
        cmdMessung_StartStop_Absteckung.Invalidate()

        Application.DoEvents()
        ' Messung_läuft gets its new value only here, after every check and UI update; each early
        ' exit above leaves it False.
        Messung_läuft = Messung_starten

    End Sub

#End Region


End Class
