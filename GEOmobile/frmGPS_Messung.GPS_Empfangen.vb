' Handles staking out points relative to a line through two given points (the axis) from live GPS
' positions, and carries the measured offsets into the list of target points.
' Berechne_Achsabsteckung_Reiter turns the current position into transverse, longitudinal and
' height offsets, shows them, and appends them to the _Absteckung_d*_während_Messung lists while
' Messung_läuft is set. The start/stop handler toggles that flag, clears the raw GNSS sentence
' collections on start and evaluates them on stop.
' Aktuelle_Achsabsteckung_zu_Zielpunkten_übertragen must run after a stop: it averages the
' collected offsets and writes the averaged result and the measurement data into the current
' target point.
Imports Janus.Windows.Ribbon
Imports NorbeTia
Imports NorbeTia.GNSS

Partial Public Class frmGPS_Messung
    Inherits GeoInt_Controls.Form

#Region "Variablendeklaration"

#Region "Allgemeine Variablen"

#End Region

#Region "Absteckung ab Achslinie"

#End Region

#Region "Absteckwerte"

#End Region

#Region "Messungsdaten"

#End Region

#Region "Nachmessung"

#End Region

#Region "Zuletzt gemessene Höhendifferenz"

#End Region

#Region "Achsabsteckung"

#End Region

#End Region

#Region "Steuerelemente"

#End Region

#Region "Absteckung ab Achslinie"

    ''' <summary>
    ''' Recomputes the axis stakeout display. All fields are reset to "-", blank or hidden first, so
    ''' they stay empty unless both axis points and a valid position are available.
    ''' </summary>
    Private Sub Berechne_Achsabsteckung_Reiter()
        Me.HeaderSG_Länge2.Label = "-"
        Me.HeaderSG_Länge_Hochformat.Text = "-"


        Me.HeaderAchsabsteckungDL.Text = ""
        Me.HeaderAchsabsteckungDQ.Text = ""
        Me.HeaderAchsabsteckungDZ.Text = ""

        Me.HeaderAchsabsteckungDLPic.Visible = False
        Me.HeaderAchsabsteckungDQPic.Visible = False
        Me.HeaderAchsabsteckungDZPic.Visible = False

        ' Both axis points and their positions are required. Heights are optional: a missing
        ' height becomes Z = 0, which later counts as "no design height".
        If Me._Achsabsteckung_Punkt(0) IsNot Nothing AndAlso Me._Achsabsteckung_Punkt_Lagen(0) IsNot Nothing AndAlso _
           Me._Achsabsteckung_Punkt(1) IsNot Nothing AndAlso Me._Achsabsteckung_Punkt_Lagen(1) IsNot Nothing Then

            Dim PA As Formeln.Ortho
            If Me._Achsabsteckung_Punkt_Höhen(0) Is Nothing Then
                PA = New Formeln.Ortho(Me._Achsabsteckung_Punkt_Lagen(0).Y, Me._Achsabsteckung_Punkt_Lagen(0).X, 0)
            Else
                PA = New Formeln.Ortho(Me._Achsabsteckung_Punkt_Lagen(0).Y, Me._Achsabsteckung_Punkt_Lagen(0).X, Me._Achsabsteckung_Punkt_Höhen(0).cs)
            End If
            Dim PE As Formeln.Ortho
            If Me._Achsabsteckung_Punkt_Höhen(1) Is Nothing Then
                PE = New Formeln.Ortho(Me._Achsabsteckung_Punkt_Lagen(1).Y, Me._Achsabsteckung_Punkt_Lagen(1).X, 0)
            Else
                PE = New Formeln.Ortho(Me._Achsabsteckung_Punkt_Lagen(1).Y, Me._Achsabsteckung_Punkt_Lagen(1).X, Me._Achsabsteckung_Punkt_Höhen(1).cs)
            End If

            ' Builds the line from PA to PE with heights enabled. PAX and PEX carry the axis
            ' distances at A and E. Init and Rechnen must run before Abstecken, which projects the
            ' point assigned to Altpunkt onto this line.
            Dim gerade As New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
            gerade.Höhen = True
            gerade.PA = PA
            gerade.PE = PE
            gerade.Y = 0
            gerade.X = 0
            gerade.PAX = _Achsabsteckung_Achse_Maß_A
            gerade.PEX = _Achsabsteckung_Achse_Maß_E
            gerade.Init()
            gerade.Rechnen()

            'Neupunkt anlegen
            Dim letzte_Position As PNR_gemittelte_Koordinaten = ermittle_Koordinaten_zu_aktueller_Position(txtAchsabsteckung_Antennenhöhe.Value)
            gerade.Altpunkt = New Formeln.Ortho(letzte_Position.Y, letzte_Position.X, letzte_Position.Z)
            gerade.Abstecken()

            ' Length of the line between A and E, shown in both the landscape and the portrait
            ' header.
            Me.HeaderSG_Länge2.Label = gerade.StreckeGer.Strecke.ToString("0.000")
            Me.HeaderSG_Länge_Hochformat.Text = HeaderSG_Länge2.Label

            ' A position with X or Y equal to 0 is treated as having no fix, so the offset fields
            ' remain blank and their icons hidden.
            If letzte_Position.X <> 0 AndAlso letzte_Position.Y <> 0 Then
                ' After Abstecken, gerade.Y is used as the transverse offset and gerade.X as the
                ' longitudinal offset.
                Dim dQ As Double = gerade.Y
                Dim dL As Double = gerade.X
                Dim dz As Double
                ' Without a height at A the height offset is forced to 0. Otherwise it is design
                ' minus measured height, e.g. PA.Z 100.50 and position Z 100.20 give dz = 0.30.
                If PA.Z = 0 Then
                    dz = 0
                Else
                    dz = PA.Z - letzte_Position.Z
                End If
                ' With tilt measurement on an antenna supporting static mode, the antenna height
                ' is subtracted once more from dz.
                If Globale_Objekte.GPS_Antenne IsNot Nothing AndAlso Globale_Objekte.GPS_Antenne.Verwendet_Schrägmessung AndAlso Globale_Objekte.GPS_Antenne.Unterstützt_StatischenModus Then 'Schrägmessung
                    dz -= txtAchsabsteckung_Antennenhöhe.Value
                End If

                ' In Z mode the absolute measured height replaces the difference, overriding both
                ' steps above.
                If AchsabsteckungZModus = eAchsabsteckungZ.Z Then
                    dz = letzte_Position.Z
                End If

                ' Only while a measurement is running are non-NaN values collected. The transfer
                ' function later averages these lists into the stored result.
                If Me.Messung_läuft Then
                    If Not Double.IsNaN(dQ) Then Me._Absteckung_dQ_während_Messung.Add(dQ)
                    If Not Double.IsNaN(dL) Then Me._Absteckung_dL_während_Messung.Add(dL)
                    If Not Double.IsNaN(dz) Then Me._Absteckung_dZ_während_Messung.Add(dz)
                End If

                Absteckung_zeige_Messwert(Me.HeaderAchsabsteckungDQ, dQ, False)
                Absteckung_zeige_Messwert(Me.HeaderAchsabsteckungDL, dL, False)
                ' The last argument is True when A has no height, so the height value is flagged
                ' as not meaningful.
                Absteckung_zeige_Messwert(Me.HeaderAchsabsteckungDZ, dz, PA.Z = 0)


                Me.HeaderAchsabsteckungDLPic.Visible = True
                Me.HeaderAchsabsteckungDQPic.Visible = True
                Me.HeaderAchsabsteckungDZPic.Visible = True

                ' Forces a repaint so the new offsets and icons appear immediately.
                Me.DetailView1.Invalidate()
            End If
        End If
    End Sub

#End Region

#Region "Funktionen zum Empfang der GPS-Daten"

    ''' <summary>
    ''' Ermittelt die gemittelten Koordinaten zur aktuellen Position
    ''' </summary>
    ''' <param name="Antennenhöhe"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ermittle_Koordinaten_zu_aktueller_Position(ByVal Antennenhöhe As Double) As PNR_gemittelte_Koordinaten
        ' Delegates to the shared GPS routine, passing this form's last height difference and
        ' received GPS data so the result matches what the other tabs compute.
        Return Funktionen.GPS.ermittle_Koordinaten_zu_aktueller_Position(Antennenhöhe, _letzte_Höhendifferenz, _GPS_Daten)
    End Function

#End Region


#Region "Linie verwalten"

    ''' <summary>
    ''' Toggles the axis stakeout measurement. During a re-measurement it only stops. Otherwise it
    ''' validates inputs, initialises the accumulators on start, or evaluates the collected data on
    ''' stop.
    ''' </summary>
    Private Sub cmdMessung_StartStop_SG_Click(sender As System.Object, e As System.EventArgs)
        If Me._Nachmessung_läuft = True Then
            Me.Messung_läuft = False
            Exit Sub

        ElseIf Me.Messung_läuft = False Then
            ' Starting requires both line points to be non-empty and not "0". Focus goes to the
            ' first missing one.
            If txtSG_Punkt_A.Value Is Nothing OrElse txtSG_Punkt_A.Text.Trim = "" OrElse txtSG_Punkt_A.Text.Trim = "0" OrElse _
            txtSG_Punkt_E.Value Is Nothing OrElse txtSG_Punkt_E.Text.Trim = "" OrElse txtSG_Punkt_E.Text.Trim = "0" Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst Anfangs- und Endpunkt der Linie angeben!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                If txtSG_Punkt_A.Value Is Nothing OrElse txtSG_Punkt_A.Text.Trim = "" OrElse txtSG_Punkt_A.Text.Trim = "0" Then
                    txtSG_Punkt_A.SetFocus()
                Else
                    txtSG_Punkt_E.SetFocus()
                End If
                Exit Sub
            End If
        End If

        ' Captured once, because Messung_läuft is changed further down and the rest of the method
        ' must follow the original intent.
        Dim WirdGestartet As Boolean = Me.Messung_läuft = False

        'Falls ein Abbruch vorliegt, und direkt eine neue Pnr eingegeben wurde -> Abfrage, ob gemessene Meßwerte gespeichert werden sollen
        If WirdGestartet AndAlso _zuletzt_gemessene_PNR_Achsabsteckung <> "" AndAlso _zuletzt_gemessene_PNR_Achsabsteckung.Trim <> Me.txtSG_Punkt_N.Text.Trim Then
            Dim Wert1 As Integer = Messagebox_mit_Auswahlliste_anzeigen("Meßwerte zu PNR " & _zuletzt_gemessene_PNR_Achsabsteckung & " vorhanden!", 2, {"Meßwerte speichern", "Meßwerte verwerfen", "Abbrechen"}, -1)
            Select Case Wert1
                Case 0
                    Dim aktuelle_PNR As String = txtSG_Punkt_N.Text.Trim
                    txtSG_Punkt_N.Value = _zuletzt_gemessene_PNR_Achsabsteckung
                    Aktuelle_Achsabsteckung_zu_Zielpunkten_übertragen(True)
                    txtSG_Punkt_N.Value = aktuelle_PNR
                Case 2
                    'Abbruch, zur Bearbeitung der zuletzt gemessenen PNR zurückkehren
                    txtSG_Punkt_N.Value = _zuletzt_gemessene_PNR_Achsabsteckung
                    txtSG_Punkt_N.SetFocus()
                    Exit Sub
            End Select
        End If

        'Initialisieren bei Start der Messung
        If WirdGestartet Then
            Me._Messung_letzter_GGA_Satz = Nothing
            Me._Messung_GGA.Clear()
            Me._Messung_LLQ.Clear()
            Me._Messung_GGQ.Clear()
            Me._Messung_GSA.Clear()
            Me._Messung_GST.Clear()
            Me._Messung_SV = 0
            Me._Messung_max_KQ = 0
            Me._Messung_max_DOP = 0
            Me._Messung_max_Abweichung_Epochen = 0
            Me._Messung_max_Abweichung_Mittel = 0
            Me._Messung_letzte_BasisStation = ""
            Me._zuletzt_gemessene_PNR_Achsabsteckung = txtSG_Punkt_N.Text.Trim
            Me._Schrägmessung_Achsabsteckung_durchgeführt = False
            Me._Messung_Schrägstellung_geändert = False
            If Globale_Objekte.GPS_Antenne IsNot Nothing Then
                ' Stores the antenna tilt at the start so a change during the measurement can be
                ' detected.
                Me._Messung_Schrägstellung_bei_Messbeginn = Globale_Objekte.GPS_Antenne.Antenne_korrigiert_aktuell_Schrägstellung
            End If
        Else
            ' On stop the flag is cleared right away so no further offsets are collected while
            ' evaluating.
            Me.Messung_läuft = False
        End If

        XYZ_Koordinatenbutton_aktualisieren()

        ' The licence and connection checks run after the reset, so a refused start leaves cleared
        ' accumulators and Messung_läuft False.
        If WirdGestartet AndAlso Globale_Objekte.Lizenz.Modul_GPS_Erfassung = Softlock.Lizenz.eModulstatus.keine_Lizenz Then
            Me.Messung_läuft = False
            Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Erfassung' liegt keine Lizenz vor!" & Environment.NewLine & Environment.NewLine & _
                                               "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        If WirdGestartet AndAlso _GPS_Daten_Übertragung_aktiv = False Then
            Me.Messung_läuft = False
            Messagebox_mit_Standardbuttons_anzeigen("Keine aktuellen GPS-Daten vorhanden!" & Environment.NewLine & Environment.NewLine & _
                                               "Bitte prüfen Sie, ob eine Verbindung zum Empfänger besteht.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' Loads the latest cached GNSS data into _GPS_Daten before either branch uses it.
        GNSS.Funktionen.Hole_letzte_GNSS_Daten_aus_Cache(_GPS_Daten, 3, True)

        If WirdGestartet Then
            'Messung starten
            Funktionen.GPS.Messungsverzögerung(Me.cmdMessung_StartStop_SG)
            Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_läuft)
            Me.cmdMessung_StartStop_SG.Text = "Stop (0)"
            Me.cmdMessung_StartStop_SG.Focus()
        Else
            'Messung beenden
            Nachmessung_prüfen()
            Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_beendet)
            Me.cmdMessung_StartStop_SG.Text = "Messung starten"
            ' The stop path evaluates the collected data with True and Double.MinValue, unlike the
            ' transfer, which passes False and the antenna height.
            Me.GPS_Messdaten_auswerten(Me._Messung_GGQ, Me._Messung_GGA, Me._Messung_GSA, Me._Messung_LLQ, Me._Messung_GST, True, Double.MinValue)
        End If

        ' Forces the button text to repaint and lets pending messages run before the flag is
        ' finally set. Collection therefore only begins after the UI shows the new state.
        Me.cmdMessung_StartStop_SG.Update()
        Me.cmdMessung_StartStop_SG.Refresh()
        Me.cmdMessung_StartStop_SG.Invalidate()
        Application.DoEvents()
        Me.Messung_läuft = WirdGestartet
    End Sub

    ''' <summary>
    ''' A running measurement is stopped through the same handler, including its evaluation, before
    ''' the data are discarded. Clearing the remembered point number suppresses the save prompt on
    ''' the next start.
    ''' </summary>
    Private Sub cmdSG_Abbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdSG_Abbrechen.Click
        If Me.Messung_läuft Then
            cmdMessung_StartStop_SG_Click(Nothing, Nothing) 'Messdatenerfassung beenden
        End If

        Me.Messung_Verwerfen(True)
        Me.DetailView1.SelectedItem = Me.txtPNR_N
        Me._zuletzt_gemessene_PNR_Achsabsteckung = ""
    End Sub

    ''' <summary>
    ''' Focus moves back to the accept button only when the transfer failed while the detail view is
    ''' not focused and page index 3 is shown. The remembered point number is cleared in all cases.
    ''' </summary>
    Private Sub cmdSG_Übernehmen_Click(sender As System.Object, e As System.EventArgs) Handles cmdSG_Übernehmen.Click
        If Not Aktuelle_Achsabsteckung_zu_Zielpunkten_übertragen(True) _
            AndAlso Me.DetailView1.Focused = False AndAlso Me.DetailView1.CurrentPageIndex = 3 Then
            Me.cmdSG_Übernehmen.Focus()
        End If

        Me._zuletzt_gemessene_PNR_Achsabsteckung = ""
    End Sub

    ''' <summary>
    ''' Arbeitet die Meßwerte der Achslinie in die Zielpunkte ein
    ''' </summary>
    ''' <param name="direkt_neuen_Zielpunkt_anlegen">Flag, ob direkt im Anschluss ein neuer Zielpunkt inits werden soll. 
    ''' Ist NUR false, wenn der letzte Punkt eines Durchgangs abgesteckt wurde!</param>
    ''' <remarks></remarks>
    Private Function Aktuelle_Achsabsteckung_zu_Zielpunkten_übertragen(ByVal direkt_neuen_Zielpunkt_anlegen As Boolean) As Boolean
        ' Refuses to transfer while collecting. The raw GGA list must also be non-empty, and in
        ' demo mode the point limit must not be reached.
        If Me.Messung_läuft Then Beep() : Return False

        If Me._Messung_GGA.Count = 0 Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Keine Messwerte vorhanden, bitte zunächst Messung durchführen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            Return False
        End If
        If Globale_Objekte.Demomodus AndAlso Me._GPS_Punkte.Count >= Globale_Objekte.Demomodus_Berechnungspunkte_maximal Then
            Beep()

            Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Globale_Objekte.Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            Return False
        End If


        'Die Werte aus der Detailview zunächst sichern
        Me.Aktualisiere_Detailview_Werte(True)

        If Me.txtSG_Punkt_N.Value Is Nothing OrElse Me.txtSG_Punkt_N.Value.ToString.Trim = "0" OrElse Me.txtSG_Punkt_N.Value.ToString.Trim = "" Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Punkt eingeben.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

            Me.txtSG_Punkt_N.SetFocus()
            Return False
        End If


        Cursor_Waitcursor()
        Application.DoEvents()

        'Temporär gespeicherte Achsabsteckungswerte löschen
        Me._GPS_Punkte(Position_aktuell).Bemerkung_intern = String.Empty

        ' If an earlier point is shown, its edited values are saved and the last point becomes
        ' current. Otherwise a last point that already has coordinates is refreshed from the view.
        If Position_aktuell <> Me._GPS_Punkte.Count - 1 Then
            'Der aktuell angezeigte GPS_Punkt ist nicht der letzte in der Liste, 

            'Werte die in der Detailview stehen sichern:
            Me.Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)

            'Auf den letzten Punkt der Liste wechseln
            Me.Position_aktuell = Me._GPS_Punkte.Count - 1

            'Den letzten Punkt final anzeigen
            Me.Aktuellen_GPS_Punkt_anzeigen(False)
        ElseIf Me._GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden Then
            Me.Angezeigten_GPS_Punkt_in_Liste_aktualisieren(False, False, True, True)
        End If


        ' A point that already holds GPS coordinates is never overwritten: a new point is appended
        ' to receive this measurement.
        If Me._GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden Then
            'Neuen Punkt anlegen, falls der aktuell ausgewählte GPS_Punkt bereits GPS-Koordinaten enthält
            Me.Neupunkt_hinzu(-1, False, False, True)
        End If




        ' Copies the point code, number, antenna height, SY value and remark from the stakeout
        ' fields into the general point fields used by the evaluation below.
        Me.Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
        Me.txtPNR_N.Value = Me.txtSG_Punkt_N.Value

        Me.txtAntennenhöhe.Value = Me.txtAchsabsteckung_Antennenhöhe.Value
        Me.txtSY.Value = Me.txtAchsabsteckung_SY.Value
        Me.txtBemerkungZielpunkt.Value = Me.txtAchsabsteckung_Bemerkung.Value


        'Schrägmessung wird auf den neuen Punkt übernommen, nicht vorher!
        Me._Foto_Dateinamen.Clear()
        Me._Foto_Dateinamen.AddRange(Me._Foto_Dateinamen_Achsabsteckung)


        'Da Null ein zulässiges Lotfußpunktmaß sein kann, müssen alle drei
        ' Werte getrennt überprüft werden
        Dim dQ As Double = 0
        Dim dL As Double = 0
        Dim dz As Double = 0

        ' Each offset is the plain mean of its collected values, e.g. dQ samples 0.012 and 0.018
        ' give 0.015. An empty list yields NaN, meaning "not measured".
        If Me._Absteckung_dQ_während_Messung.Count > 0 Then
            For Each d As Double In Me._Absteckung_dQ_während_Messung
                dQ += d
            Next
            dQ /= Me._Absteckung_dQ_während_Messung.Count
        Else
            dQ = Double.NaN
        End If

        If Me._Absteckung_dL_während_Messung.Count > 0 Then
            For Each d As Double In Me._Absteckung_dL_während_Messung
                dL += d
            Next
            dL /= Me._Absteckung_dL_während_Messung.Count
        Else
            dL = Double.NaN
        End If

        If Me._Absteckung_dZ_während_Messung.Count > 0 Then
            For Each d As Double In Me._Absteckung_dZ_während_Messung
                dz += d
            Next
            dz /= Me._Absteckung_dZ_während_Messung.Count

            ' A mean height offset of exactly 0 is stored as NaN, matching the display step that
            ' forces dz to 0 when A has no height.
            If dz = 0 Then
                dz = Double.NaN
            End If
        Else
            dz = Double.NaN
        End If

        'Die gemittelten Meßwerte in die Bemerkung des aktuellen Zielpunkts schreiben
        Me._GPS_Punkte(Position_aktuell).Bemerkung_zur_Absteckung = Basis.Funktionen.Bemerkung_zur_Achsabsteckung_generieren(dQ, dL, dz, txtSG_Punkt_A.Text, txtSG_Punkt_E.Text, Me._Achsabsteckung_Achse_Maß_A, Me._Achsabsteckung_Achse_Maß_E, Double.NaN, Double.NaN, Double.NaN)
        Me._Schrägmessung_durchgeführt = Me._Schrägmessung_Achsabsteckung_durchgeführt

        ' Evaluates the collected GNSS data with the stakeout antenna height, then writes the
        ' result back into the point list.
        GPS_Messdaten_auswerten(Me._Messung_GGQ, Me._Messung_GGA, Me._Messung_GSA, Me._Messung_LLQ, Me._Messung_GST, False, txtAchsabsteckung_Antennenhöhe.Value)
        Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_gespeichert)

        Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)

        'Neue Koordinaten einsetzen
        If direkt_neuen_Zielpunkt_anlegen Then
            Me.Neupunkt_hinzu(-1, False, False, False)
            Me.txtSG_Punkt_N.Value = Me.txtPNR_N.Value

        Else
            'Beim letzten Punkt eines Durchgangs 
            'kann direkt eine neue Punktnummer angegeben werden
            Me.txtSG_Punkt_N.Value = "0"
        End If

        ' Discards the collected data after the transfer, then updates the position label, the
        ' stakeout defaults and the coordinate button.
        Me.Messung_Verwerfen(True)

        Me.HeaderAchsabsteckungPosition.Label = Neupunktposition_Buttontext(Me._GPS_Punkte.Count, Me._GPS_Punkte.Count)
        Me.Achsabsteckung_Felder_vorbelegen()
        XYZ_Koordinatenbutton_aktualisieren()

        Cursor_Default()
        Me.cmdMessung_StartStop_SG.Focus()

        Return True
    End Function

    ''' <summary>
    ''' Checks whether the entered new point number already exists, using cmdSG_Punkt_N for the
    ''' result.
    ''' </summary>
    Private Sub txtSG_Punkt_N_LostFocus(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSG_Punkt_N.LostFocus
        Neupunktnummer_vorhanden_prüfen(Me.txtSG_Punkt_N.Text, Me.cmdSG_Punkt_N)
    End Sub

    ''' <summary>
    ''' Punktdetails zum Absteckpunkt anzeigen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HeaderAbstPkt_Y_LabelClicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderAbstPkt_Y.LabelClicked, HeaderAbstPkt_Y.Clicked, _
        HeaderAbstPkt_X.LabelClicked, HeaderAbstPkt_X.Clicked

        ' Both the Y and X header items map to the same stakeout point. Details open only when the
        ' point and its position exist. A change refreshes the coordinate display, and focus
        ' returns to the stakeout point number.
        Dim Item_zur_Punktnummer As Renvaren.Controls.DetailView.Item = Nothing
        Dim Punkt As Punkt = Nothing
        Dim Lage As Lage = Nothing
        Dim Höhe As Höhe = Nothing

        If sender Is Me.HeaderAbstPkt_X OrElse sender Is Me.HeaderAbstPkt_Y Then
            Item_zur_Punktnummer = Me.txtPNR_Absteckung
            Punkt = Me._Absteckpunkt
            Lage = Me._Absteckpunkt_Lage
            Höhe = Me._Absteckpunkt_Höhe
        End If

        Dim Punkt_geändert As Boolean

        If Punkt IsNot Nothing AndAlso Lage IsNot Nothing Then
            Funktionen.Punktdetails_anzeigen(Punkt, Lage, Höhe, Punkt_geändert)

            If Punkt_geändert = True Then
                Absteckpunkt_Koordinatenanzeige_aktualisieren()
            End If
        End If

        If Item_zur_Punktnummer IsNot Nothing Then
            Me.DetailView1.SelectedItem = Item_zur_Punktnummer

            Me.DetailView1.Focus()
            Item_zur_Punktnummer.SetFocus()
        End If
    End Sub

#End Region

#Region "Absteckmodus konfigurieren"


    ''' <summary>
    ''' Right-clicking the mode button opens the configuration for how stakeout values are
    ''' determined and their reference direction, then returns focus to the stakeout start button.
    ''' </summary>
    Private Sub cmdAbsteckmodus_Rechtsklick(ByVal sender As MideVo_Controls.ImageButton_MideVo) Handles cmdAbsteckmodus.Rechtsklick
        Funktionen.GPS.Absteckmodus_konfigurieren(Me.Absteckwerte_Bestimmungsart, Me._Absteckwerte_Bezugsrichtung, Me)
        Me.cmdMessung_StartStop_Absteckung.Focus()
    End Sub

#End Region

End Class
