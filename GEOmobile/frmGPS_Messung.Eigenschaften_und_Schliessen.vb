' Manages the running-measurement state and the shutdown of the GPS measurement form.
' Position_aktuell and Messung_läuft are setters with side effects. The first refreshes the
' new-point button text. The second switches the antenna's static mode, records which page an
' oblique measurement ran on, clears the stake-out deviation lists and locks or unlocks inputs and
' page tabs. The Closing handler first stops a running measurement through the start/stop click
' handler. It then releases streams, evaluates measured points lacking a calculation step in one
' database transaction, removes empty calculation records, writes settings to the registry and
' resets the form's fields.
Imports MideVo_Controls
Imports NorbeTia.GNSS
Imports MideVo_Controls.Koordinaten_Basis
Imports System.ComponentModel
Imports NorbeTia.Basis
Imports NorbeTia.Fenster_Layout
Imports GEO_mobile.SapCon
Imports NorbeTia.Formeln

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' The setter passes a 1-based position: with value 0 and two points the button text is built
    ''' from (1, 2). Writing _Position_aktuell directly, as the Closing handler does, skips this
    ''' button update.
    ''' </summary>
    Private Property Position_aktuell As Integer
        Set(value As Integer)
            _Position_aktuell = value
            cmdNeupunktposition.Text = Neupunktposition_Buttontext(value + 1, _GPS_Punkte.Count)
        End Set
        Get
            Return _Position_aktuell
        End Get
    End Property

    ''' <summary>
    ''' Leaves exactly one empty point with index 0 instead of an empty list, so position 0 stays
    ''' valid; the property setter then refreshes the button text with a count of 1.
    ''' </summary>
    Public Sub GPS_Punkte_zurücksetzen()
        _GPS_Punkte.Clear()
        _GPS_Punkte.TrimExcess()
        _GPS_Punkte.Add(New GPS_Punkt(0))
        Position_aktuell = 0
    End Sub

    Public Property Neuauswertung_wurde_abgebrochen As Boolean

    ''' <summary>
    ''' Page 2 is the stake-out page and page 3 the axis stake-out page, judged by the controls
    ''' enabled for each below; any other page sets the plain oblique-measurement flag.
    ''' </summary>
    Private Property Messung_läuft As Boolean
        Set(value As Boolean)
            ' The done flags are set on every assignment, start or stop, when the antenna uses
            ' oblique measurement; with no antenna or without oblique mode all three are cleared.
            If Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Verwendet_Schrägmessung Then
                If DetailView1.CurrentPageIndex = 2 Then
                    _Schrägmessung_Absteckung_durchgeführt = True
                ElseIf DetailView1.CurrentPageIndex = 3 Then
                    _Schrägmessung_Achsabsteckung_durchgeführt = True
                Else
                    _Schrägmessung_durchgeführt = True
                End If
            Else
                _Schrägmessung_durchgeführt = False
                _Schrägmessung_Absteckung_durchgeführt = False
                _Schrägmessung_Achsabsteckung_durchgeführt = False
            End If
            If Not GPS_Antenne Is Nothing Then
                If GPS_Antenne.Unterstützt_StatischenModus Then
                    ' Starting passes the current antenna height only when oblique measurement is
                    ' active; otherwise, and on every stop, Double.MinValue is passed.
                    If value Then
                        If GPS_Antenne.Verwendet_Schrägmessung Then
                            GPS_Antenne.StatischerModus(True, Aktuelle_Antennenhöhe(True))
                        Else
                            GPS_Antenne.StatischerModus(True, Double.MinValue)
                        End If
                    Else
                        GPS_Antenne.StatischerModus(False, Double.MinValue)
                        ' After stopping on a stake-out page the oblique antenna height is
                        ' initialised again; antennas without static mode do this at start
                        ' instead.
                        If DetailView1.CurrentPageIndex = 2 OrElse DetailView1.CurrentPageIndex = 3 Then
                            Schrägmessung_Antennenhöhe_initialisieren(Aktuelle_Antennenhöhe(True))
                        End If
                    End If
                ElseIf GPS_Antenne.Verwendet_Schrägmessung Then
                    If value Then
                        Schrägmessung_Antennenhöhe_initialisieren(Aktuelle_Antennenhöhe(True))
                    End If
                End If
            End If
            ' During a re-measurement the collected deviation values are kept rather than cleared.
            If value AndAlso Not _Nachmessung_läuft Then
                _Absteckung_dQ_während_Messung.Clear()
                _Absteckung_dL_während_Messung.Clear()
                _Absteckung_dZ_während_Messung.Clear()
            End If
            ' The field is stored before the mode flags and control states below are updated.
            _Messung_läuft = value
            _Messung_im_Absteckungmodus = (DetailView1.CurrentPageIndex = 2)
            _Messung_im_Achsabsteckungmodus = (DetailView1.CurrentPageIndex = 3)
            txtPNR_N.Enabled = Not value
            cmdPNR_N.Enabled = Not value
            cmdNeupunktposition.Enabled = Not value
            If _Messung_im_Absteckungmodus Then
                txtPNR_Absteckung.Enabled = Not value
                cmdPNR_Absteckung.Enabled = Not value
                txtAbsteckung_Antennenhöhe.Enabled = Not value
                txtAbsteckung_Bemerkung.Enabled = Not value
                txtAbsteckung_SY.Enabled = Not value
                cmdAbsteckung_Übernehmen.Enabled = Not value
                cmdAbsteckung_Abbrechen.Enabled = Not value
            ElseIf _Messung_im_Achsabsteckungmodus Then
                txtSG_Punkt_A.Enabled = Not value
                cmdSG_Punkt_A.Enabled = Not value
                txtSG_Punkt_E.Enabled = Not value
                cmdSG_Punkt_E.Enabled = Not value
                txtSG_Punkt_N.Enabled = Not value
                cmdSG_Punkt_N.Enabled = Not value
                txtAchsabsteckung_Antennenhöhe.Enabled = Not value
                txtAchsabsteckung_Bemerkung.Enabled = Not value
                txtAchsabsteckung_SY.Enabled = Not value
                cmdSG_Übernehmen.Enabled = Not value
                cmdSG_Abbrechen.Enabled = Not value
            End If
            ' While measuring, only the current page's tab stays enabled, so the page cannot be
            ' switched mid-measurement; when idle, edit mode leaves only page 1 selectable.
            If _Messung_läuft Then
                DetailView1.Pages(0).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 0)
                DetailView1.Pages(1).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 1)
                DetailView1.Pages(2).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 2)
                DetailView1.Pages(3).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 3)
                DetailView1.Pages(4).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 4)
                DetailView1.Pages(5).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 5)
            Else
                DetailView1.Pages(0).PagingItem.Enabled = Not _Bearbeiten_Modus
                DetailView1.Pages(1).PagingItem.Enabled = True
                DetailView1.Pages(2).PagingItem.Enabled = Not _Bearbeiten_Modus
                DetailView1.Pages(3).PagingItem.Enabled = Not _Bearbeiten_Modus
                DetailView1.Pages(4).PagingItem.Enabled = Not _Bearbeiten_Modus
                DetailView1.Pages(5).PagingItem.Enabled = Not _Bearbeiten_Modus
            End If
            XYZ_Koordinatenbutton_aktualisieren()
            cmdXYZ.Enabled = Not value
            DetailView1.Refresh()
        End Set
        Get
            Return _Messung_läuft
        End Get
    End Property

    Private Sub frmGPS_Messung_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Cursor_Waitcursor()
        ' A running measurement is stopped through the same handler as the button, so its
        ' finishing steps run before the data and streams below are released.
        If Messung_läuft Then cmdMessung_StartStop_Click(Nothing, New System.EventArgs)

        tmr_GPS_Daten.Enabled = False
        _GPS_Daten.Clear()
        _GPS_Daten.TrimExcess()
        If Not _Daten_aus_Datei_StreamReader Is Nothing Then
            _Daten_aus_Datei_StreamReader.Close()
            _Daten_aus_Datei_StreamReader = Nothing
        End If
        ' In file test mode a different antenna object was in use, so a real antenna is created
        ' again from the stored type and interface parameters.
        If _Daten_aus_Datei_Testmodus Then
            GPS_Antenne = Nothing
            GPS_Antenne = myfrmParameter.GPS_Antenne_aktivieren(Parameter.GPS_Antennentyp, Parameter.GPS_Schnittstelle)
        End If
        _Daten_aus_Datei_Testmodus = False
        GPS_Daten_werden_aus_Datei_eingelesen = False
        If Not _Daten_Log_Modus_StreamWriter Is Nothing Then
            _Daten_Log_Modus_StreamWriter.Close()
            _Daten_Log_Modus_StreamWriter = Nothing
        End If
        If Not _Daten_Log_Modus_FileStream Is Nothing Then
            _Daten_Log_Modus_FileStream.Close()
            _Daten_Log_Modus_FileStream = Nothing
        End If
        _Daten_Log_Modus = False
        Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)

        ' Only outside edit mode and with more than one point: looks for any point that has
        ' measured data but no calculation step (ID of 0 or less).
        If Not _Bearbeiten_Modus AndAlso _GPS_Punkte.Count > 1 Then
            Dim keine_Berechnungsschritt_gefunden As Boolean = False
            For i As Integer = 0 To _GPS_Punkte.Count - 1
                If _GPS_Punkte(i).BerechnungsschrittID <= 0 AndAlso _GPS_Punkte(i).Messdaten.Count > 0 Then
                    keine_Berechnungsschritt_gefunden = True
                    Exit For
                End If
            Next
            If keine_Berechnungsschritt_gefunden Then
                ' The loop borrows the edit-mode flags in automatic mode without info so each such
                ' point is displayed and written back into the list inside one transaction; the
                ' flags are reset after the commit. Assigning _Position_aktuell directly leaves
                ' the button text unchanged.
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                _Bearbeiten_Modus = True
                _Bearbeiten_Automatikmodus = True
                _Bearbeiten_Automatik_mit_Info = False
                For i As Integer = 0 To _GPS_Punkte.Count - 1
                    If _GPS_Punkte(i).BerechnungsschrittID <= 0 AndAlso _GPS_Punkte(i).Messdaten.Count > 0 Then
                        _Position_aktuell = i
                        Aktuellen_GPS_Punkt_anzeigen(False)
                        Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, False, True, True)
                    End If
                Next
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                _Bearbeiten_Modus = False
                _Bearbeiten_Automatikmodus = False
                _Bearbeiten_Automatik_mit_Info = False
            End If
        End If
        ' The last point's calculation step is deleted from the database when its ID is 0 or more
        ' but it has no GPS coordinates, e.g. a trailing point that was created but never
        ' measured.
        If _GPS_Punkte.Count > 1 AndAlso _GPS_Punkte(_GPS_Punkte.Count - 1).BerechnungsschrittID > -1 Then
            If Not _GPS_Punkte(_GPS_Punkte.Count - 1).GPS_Koordinaten_vorhanden() Then
                Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritt(_GPS_Punkte(_GPS_Punkte.Count - 1).BerechnungsschrittID)
            End If
        End If
        ' For an opened calculation, the whole calculation is deleted when the list is empty, or
        ' holds a single point with ID -1 or without coordinates.
        If Not _Bearbeiten_Modus AndAlso Not _Berechnung_zum_Bearbeiten Is Nothing Then
            Dim Berechnung_in_DB_löschen As Boolean = False
            If _GPS_Punkte.Count = 1 Then
                If _GPS_Punkte(0).BerechnungsschrittID = -1 OrElse Not _GPS_Punkte(0).GPS_Koordinaten_vorhanden() Then
                    Berechnung_in_DB_löschen = True
                End If
            ElseIf _GPS_Punkte.Count = 0 Then
                Berechnung_in_DB_löschen = True
            End If
            If Berechnung_in_DB_löschen Then _Berechnung_zum_Bearbeiten.Löschen()
        End If
        ' A missing or zero antenna height is not saved, so the last non-zero value remains
        ' stored.
        If Not _Bearbeiten_Modus AndAlso Not txtAntennenhöhe.Value Is Nothing AndAlso Not CBool(txtAntennenhöhe.Value = 0) Then
            RegWrite_MIDEVO("GNSS_Einstellungen_Default", "letzte_Antennenhöhe", txtAntennenhöhe.Value)
        End If
        If Not _Bearbeiten_Modus Then
            RegWrite_MIDEVO("GNSS_Einstellungen_Default", "Absteckmodus", Convert.ToInt32(Absteckwerte_Bestimmungsart))
            RegWrite_MIDEVO("GNSS_Einstellungen_Default", "Absteckmodus_Bezugsrichtung", _Absteckwerte_Bezugsrichtung)
        End If
        ' Axis name and axis list are saved even in edit mode; the list field is set to Nothing
        ' afterwards.
        RegWrite_MIDEVO("GPS", "letzte_Achse", cmbAchse.Text)
        Globale_Objekte.SQL_Datenbankzugriff.setAchsen_für_Achsabsteckung(_Achsabsteckung_Achsen, MeßstapelIndex)
        _Achsabsteckung_Achsen = Nothing
        Geoid_Höhen_SQLite.Geoid_DB_schließen()
        Mivimextionssatz_prüfen_und_ggf_laden()
        cmbMivimextionssatz.Clear()
        ' Only this one antenna type is disconnected on close; other antenna types stay connected.
        If Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Antennentyp = GNSS_Antenne_Basis.mögliche_Antennentypen.ALRINOR_GS12 Then
            If GPS_Antenne.Antenne_verbunden Then GPS_Antenne.Antenne_trennen(False)
        End If
        ' Remaining state is reset and the detail view returned to page 0, so the next opening
        ' starts on the first page with no calculation selected.
        CtrlGpsSkyPlot1.GSV_zurücksetzen()
        GPS_Position_aktuell = Nothing
        _letzte_Höhendifferenz = 0
        _Berechnung_zum_Bearbeiten = Nothing
        _Berechnung_Ausgangswerte = Nothing
        _Bearbeiten_Modus = False
        _Bearbeiten_Automatikmodus = False
        DetailView1.BackgroundImage = Nothing
        DetailView1.CurrentPageIndex = 0
        _Verarbeite_Tastendruck = False
        Cursor_Default()
    End Sub

End Class
