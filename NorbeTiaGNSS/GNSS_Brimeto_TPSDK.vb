' Drives a GNSS receiver through its SDK. It loads the driver, opens a USB or Bluetooth link,
' starts positioning and satellite streaming, optionally enables tilt measurement, and starts an
' NTRIP correction survey. SDK events store the latest observations and satellite list under
' locks. Hole_NMEA_Daten turns that state, at most once per second, into GSV, GSA, GGA and GST
' sentences that callers drain from the shared _NmeaLines buffer. Antenne_verbinden must succeed
' before any data flows, and Antenne_trennen undoes it in reverse order. The flag
' _Mountpointliste_ermitteln_läuft switches connect, disconnect and correction setup into a
' reduced mode used by Mountpointliste_ermitteln to fetch the caster's mount-point table.
Imports NorbeTia.GNSS.Funktionen_Brimeto_TPSDK
Imports NorbeTia.Basis.Funktionen
Imports INIFileParser.Utils

Imports Brimeto.Brasatec.Connection
Imports Brimeto.Brasatec.Interfaces.Gnss
Imports Brimeto.Brasatec.Interfaces.Gnss.Rtk
Imports Brimeto.Brasatec.Interfaces.Gnss.Positioning
Imports Brimeto.Brasatec.Interfaces.Gnss.Satellites
Imports Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation

''' <summary>
''' Base class for Brimeto TPSDK receivers. Derived classes supply GNSS_DLL_Pfad, which
''' CreateSensor uses to load the driver.
''' </summary>
Public MustInherit Class GNSS_Brimeto_TPSDK : Inherits GNSS_Antenne_Basis

#Region "Eigenschaften"
  'Lokale Klasseneigenschaften
  Private _Sensor As Brimeto.Brasatec.ISensor
  ''' <summary>
  ''' Driver handle handed to CreateSensor together with the sensor, and passed again to
  ''' Verbindung_schließen so the helper can release both.
  ''' </summary>
  Private _Driver As Brimeto.Brasatec.IDriver
  Private _myConnectionType As ConnectionType
  ''' <summary>
  ''' Connection settings built by ConnectionSettings_initialisieren for the current sensor and
  ''' reused by Verbindung_öffnen; meaningful only after Treiber_und_Verbindung_initialisieren
  ''' returned True.
  ''' </summary>
  Private _myConnectionSettings As ConnectionSettings
  ''' <summary>
  ''' Path of the driver library; empty here, so a derived class has to set it before the first
  ''' connect, because CreateSensor loads the driver from it.
  ''' </summary>
  Protected GNSS_DLL_Pfad As String = String.Empty
  ''' <summary>
  ''' Fetched anew each time reception starts; Antenne_trennen and StatischerModus use it, and it
  ''' stays Nothing until the first successful connect.
  ''' </summary>
  Private _Positioning As Brimeto.Brasatec.Interfaces.Gnss.Positioning.IBrasatecPositioning
  ''' <summary>
  ''' Satellite interface, set together with _Positioning when reception starts; Antenne_trennen
  ''' stops its streaming only when it is not Nothing.
  ''' </summary>
  Private _Satellites As Brimeto.Brasatec.Interfaces.Gnss.Satellites.IBrasatecSatellites
#End Region


#Region "Verbindungen/Treiber"


  <CLSCompliant(False)>
  Private Function Treiber_und_Verbindung_initialisieren(Verbindungsart As ConnectionType, Optional Verbindungsparameter1 As String = "") As Boolean
    ' Two steps in fixed order: the sensor must exist before connection settings can be attached
    ' to it, so a Nothing sensor returns False without building settings.
    Try
      'Treiber und Sensor initialisieren
      _Sensor = CreateSensor(GNSS_DLL_Pfad, letzter_Fehler, _Driver)
      If _Sensor Is Nothing Then Return False

      'Verbindungsparameter setzen und Verbindung aufbauen
      Return ConnectionSettings_initialisieren(Verbindungsart, Verbindungsparameter1, _Sensor, _myConnectionSettings, letzter_Fehler)

    Catch ex As Exception
      ' Assigning through the property rather than the field stores the exception and shows the
      ' error dialog at the same time.
      letzter_Fehler = ex
      Return False
    End Try
  End Function

#End Region

#Region "Verbindung herstellen, prüfen, trennen"

''' <summary>
''' Opens the link described by _myConnectionSettings on _Sensor, so it only makes sense after
''' Treiber_und_Verbindung_initialisieren returned True; letzter_Fehler is handed to the helper for
''' error reporting.
''' </summary>
Private Function Verbindung_öffnen() As Boolean
  Return Funktionen_Brimeto_TPSDK.Verbindung_öffnen(_Sensor, _myConnectionSettings, letzter_Fehler, 60)
End Function

''' <summary>
''' Closes the device link and hands over the driver too; Antenne_trennen calls it after stopping
''' positioning and corrections, Verbindungstest calls it directly when it opened the link itself.
''' </summary>
Private Sub Verbindung_schließen()
  Funktionen_Brimeto_TPSDK.Verbindung_schließen(_Sensor, _Driver, letzter_Fehler, 30)
End Sub

#End Region

#Region "Antenne verbinden/trennen"
''' <summary>
''' Teardown runs in the reverse order of setup: streams first, then the correction survey, then the
''' device link, finally the NMEA buffer.
''' </summary>
Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
  ' In mount-point mode positioning and satellite streaming were never started and no battery
  ' value is wanted, so that part is skipped; corrections and the link are still closed.
  If Not _Mountpointliste_ermitteln_läuft Then

    'Positionierung und Satellitenübertragung stoppen
    If _Positioning IsNot Nothing Then _Positioning.StopPositioning()
    If _Satellites IsNot Nothing Then _Satellites.StopSatelliteStreaming()

    'Akkuabfrage
    Akkuabfrage()

  End If

  'Echtzeitkorrekturen trennen
  Echtzeitkorrekturen_trennen()

  'Geräteverbindung trennen
  Verbindung_schließen()

  'NMEA-Puffer leeren
  SyncLock _NmeaLines
    ' Buffered sentences belong to the closed session; clearing them under the same lock the NMEA
    ' build and Hole_NMEA_Daten use keeps old lines from reaching a caller after a reconnect, and
    ' TrimExcess releases the list capacity.
    _NmeaLines.Clear()
    _NmeaLines.TrimExcess()
  End SyncLock
End Sub

  ''' <summary>
  ''' Returns Echtzeitkorrekturen_verbunden, so True means the correction survey is running, not
  ''' just that the device link is open. In mount-point mode no survey is started here, which is why
  ''' Mountpointliste_ermitteln checks Antenne_verbunden instead of this result.
  ''' </summary>
  Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
      If Not _Mountpointliste_ermitteln_läuft Then
          Cursor_Waitcursor()
          ' The six announced steps match the six step calls below: open link, battery,
          ' positioning, wait for position, NTRIP, and the final one.
          WarteDialogAnzeigen(ParentForm, 6, "Brimeto GNSS", "initialisiere Verbindungsparameter...", False, False)

      End If
      Try
          ' USB is the default and only the Bluetooth setting changes the type; COMPort is passed
          ' as the single connection parameter in both cases.
          Dim VArt As ConnectionType = ConnectionType.USBDirect
          Dim VParam As String = COMPort

          If Verbindungsart = mögliche_Verbindungsarten.Bluetooth Then VArt = ConnectionType.Bluetooth

          'Initialisieren, verbinden und Empfang starten
          If Treiber_und_Verbindung_initialisieren(VArt, VParam) Then
              'Verbindung aufbauen
              If Not _Mountpointliste_ermitteln_läuft Then WarteDialogPerformStepMitInfoText("öffne Antennenverbindung...")
              ' A failed open skips everything else, leaving the result False since no survey
              ' exists.
              If Verbindung_öffnen() Then
                  If Not _Mountpointliste_ermitteln_läuft Then
                      'Ladezustand prüfen
                      WarteDialogPerformStepMitInfoText("prüfe Ladestatus...")
                      ' The battery value is read once right after the link opens and again on
                      ' disconnect.
                      Akkuabfrage()

                      'Empfang starten
                      WarteDialogPerformStepMitInfoText("initialisiere Positionierung...")
                      ' Has to precede Position_prüfen: it clears Koordinaten and attaches the
                      ' observation event that fills it again.
                      Initialisiere_Parameter_und_starte_Positionierung()

                      'Position abwarten
                      WarteDialogPerformStepMitInfoText("warte auf Position...")
                      Dim Abbruch As Boolean = False
                      ' A missing position or a user cancel both undo the connection, so the
                      ' method then returns False.
                      If Not Position_prüfen(Abbruch) OrElse Abbruch Then
                          Antenne_trennen()
                      Else

                          'Schrägmessung initialisieren
                          WarteDialogPerformStepMitInfoText("initialisiere NTRIP-Verbindung...")
                          ' Runs only after a position exists and before the correction survey is
                          ' started.
                          Schrägmessung_initialisieren()

                          'NTRIP-Verbindung aufbauen
                          Echtzeitkorrekturen_verbinden()
                          ' Final step; with the five earlier ones it fills the six steps
                          ' announced when the dialog opened.
                          WarteDialogPerformStep(1)

                      End If
                  End If

              End If
          End If
      Catch ex As Exception
          ' Stored in the field, bypassing the property setter, so no error dialog appears here;
          ' the wait dialog and cursor are still reset below.
          _letzter_Fehler = ex
      End Try
      ' The wait dialog and cursor were only set outside mount-point mode, so they are only reset
      ' then.
      If Not _Mountpointliste_ermitteln_läuft Then
          WarteDialogSchließen()
          Cursor_Default()
      End If

      ' Queried after cleanup; after a cancel or failure the survey reference is Nothing and this
      ' yields False.
      Return Echtzeitkorrekturen_verbunden
  End Function

''' <summary>
''' Only does anything outside mount-point mode and while tilt measurement is in use; it sets the
''' antenna height, enables inertial navigation and waits for a valid IMU state.
''' </summary>
Private Sub Schrägmessung_initialisieren()
  If Not _Mountpointliste_ermitteln_läuft Then
    If Verwendet_Schrägmessung Then


      Dim _Calibration As Brimeto.Brasatec.Interfaces.Calibration.IBrasatecCalibration
      Dim _InertialNavigation As IBrasatecInertialNavigation
      _Calibration = _Sensor.GetInterface(Of Brimeto.Brasatec.Interfaces.Calibration.IBrasatecCalibration)()

      ' Writes a height of 2 into the receiver's internal antenna configuration and into
      ' _Schrägmessung_Antennenhöhe, which the GGA height subtracts when only uncorrected
      ' coordinates are available.
      Schrägmessung_initialisiere_Antennenhöhe(2)

      'IMU-Ausrichtung initialisieren
      _InertialNavigation = _Sensor.GetInterface(Of IBrasatecInertialNavigation)()
      If _InertialNavigation IsNot Nothing Then
        Try
          ' Errors from enabling are ignored; the 500 ms pause gives the receiver time before its
          ' state is polled.
          _InertialNavigation.SetInertialNavigationMode(InertialNavigationMode.Enabled)
          Threading.Thread.Sleep(500)
        Catch ex As Exception
        End Try

        'warten, bis InertialNavigation initialisiert ist
        Dim sw As New Stopwatch
        sw.Start()
        ' Polls every 100 ms for at most 5 seconds while DoEvents keeps the UI pumping messages;
        ' an IMU that turns valid after 1.3 s ends the loop on about the 13th pass.
        Do Until _InertialNavigation.ImuState = MotionSensorState.Valid
          Application.DoEvents()
          Threading.Thread.Sleep(100)
          If sw.Elapsed.TotalSeconds >= 5 Then Exit Do
        Loop

        'Prüfen, ob die IMU noch nicht initialisiert ist
        If _InertialNavigation.ImuState <> MotionSensorState.Valid Then
          ' After the timeout only a message is shown; the connect continues and the correction
          ' survey is still started.
          Messagebox_mit_Standardbuttons_anzeigen("Die Schrägmessung kann nicht initialisiert werden, die IMU meldet folgenden Status:" & Environment.NewLine & Environment.NewLine & _InertialNavigation.ImuState.ToString() & Environment.NewLine & Environment.NewLine & "Bitte führen Sie ggf. eine Kalibrierung laut Handbuch des Receivers durch.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Error, MessageBoxDefaultButton.Button3)
        End If
      End If

    End If
  End If

End Sub

#End Region

#Region "Empfangsinitialisierung"
''' <summary>
''' Starts positioning and satellite streaming on the connected sensor and attaches the two event
''' handlers that feed the NMEA build.
''' </summary>
Private Sub Initialisiere_Parameter_und_starte_Positionierung()
  ' Cleared so Position_prüfen waits for a coordinate from this session rather than one left over
  ' from an earlier connection.
  Koordinaten = Nothing
  _Positioning = _Sensor.GetInterface(Of Brimeto.Brasatec.Interfaces.Gnss.Positioning.IBrasatecPositioning)()
  Dim PositionParamSettings As New Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings()
  ' The static motion state is only requested when the receiver lists it as supported; otherwise
  ' positioning starts with an empty settings list.
  If _Positioning.ListSupportedPositioningParameterTypes().Contains(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType.MotionState) Then
    Dim paramMotion = DirectCast(_Positioning.CreatePositioningParameter(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType.MotionState), Brimeto.Brasatec.Interfaces.Gnss.Positioning.IPositioningParameterMotionState)
    paramMotion.State = Brimeto.Brasatec.Interfaces.Gnss.Positioning.MotionState.Static
    PositionParamSettings.Add(paramMotion)
  End If
  _Positioning.StartPositioning(PositionParamSettings)
  ' Attached after StartPositioning, so observations raised before this line are not stored.
  AddHandler _Positioning.NewPositioningObservations, AddressOf Ereignis_neue_Observationinfo

  _Satellites = _Sensor.GetInterface(Of Brimeto.Brasatec.Interfaces.Gnss.Satellites.IBrasatecSatellites)()
  'Satellitenmaske einstellen
  Dim SatMaskParamList = New List(Of ISatelliteMaskParameter)()
  ' The mask is built only from the parameter types the receiver reports; reported types not
  ' matched below are left out of it.
  For Each paramters As SatelliteMaskParameterType In _Satellites.ListSupportedSatelliteMaskParameterTypes

    Select Case paramters
      Case SatelliteMaskParameterType.ElevationMask
        Dim ElevationParameter = DirectCast(_Satellites.CreateSatelliteMaskParameter(SatelliteMaskParameterType.ElevationMask), ISatelliteMaskParameterMinElevation)
        Dim Wert As String = Einstellungen.ElevationsMaske
        ' A non-numeric setting falls back to 10 degrees; for example "15" yields 15 while an
        ' empty or textual value yields 10.
        ElevationParameter.MinElevation = If(IsNumeric(Wert), CInt(Wert), 10)
        SatMaskParamList.Add(ElevationParameter)

      Case SatelliteMaskParameterType.TrackGPS
        Dim TrackParameter = DirectCast(_Satellites.CreateSatelliteMaskParameter(SatelliteMaskParameterType.TrackGPS), ISatelliteMaskParameterTrackGPS)
        ' Tracking is switched on for each of GPS, GLONASS, Galileo and BeiDou that the receiver
        ' reports as configurable.
        TrackParameter.TrackGPS = True
        SatMaskParamList.Add(TrackParameter)

      Case SatelliteMaskParameterType.TrackGlonass
        Dim TrackParameter = DirectCast(_Satellites.CreateSatelliteMaskParameter(SatelliteMaskParameterType.TrackGlonass), ISatelliteMaskParameterTrackGlonass)
        TrackParameter.TrackGlonass = True
        SatMaskParamList.Add(TrackParameter)

      Case SatelliteMaskParameterType.TrackGalileo
        Dim TrackParameter = DirectCast(_Satellites.CreateSatelliteMaskParameter(SatelliteMaskParameterType.TrackGalileo), ISatelliteMaskParameterTrackGalileo)
        TrackParameter.TrackGalileo = True
        SatMaskParamList.Add(TrackParameter)

      Case SatelliteMaskParameterType.TrackBeiDou
        Dim TrackParameter = DirectCast(_Satellites.CreateSatelliteMaskParameter(SatelliteMaskParameterType.TrackBeiDou), ISatelliteMaskParameterTrackBeiDou)
        TrackParameter.TrackBeiDou = True
        SatMaskParamList.Add(TrackParameter)

    End Select

  Next

  Dim satMask = New SatelliteMask(SatMaskParamList)
  ' The mask is applied before streaming starts so the first satellite updates already reflect it.
  _Satellites.SetSatelliteMask(satMask)

  _Satellites.StartSatelliteStreaming()

  ' Like the positioning handler, attached after streaming starts, so earlier updates are not
  ' kept.
  AddHandler _Satellites.SatellitesUpdate, AddressOf Ereignis_neue_Satelliteninfo


End Sub

''' <summary>
''' Waits for the first coordinate from the observation event; returns True once one exists, False
''' on cancel, with Abbruch telling the caller the user stopped.
''' </summary>
Private Function Position_prüfen(ByRef Abbruch As Boolean) As Boolean
  Dim PositionVorhanden As Boolean = False
  Dim sw As New Stopwatch
  sw.Start()
  Do Until PositionVorhanden
    ' Cancel in the wait dialog is checked on every pass before anything else.
    If WarteDialogAbgebrochen() Then
      Abbruch = True
      Exit Do
    End If
    ' Koordinaten is written by Ereignis_neue_Observationinfo under the same lock.
    SyncLock _Observation_Synclock
      If Koordinaten IsNot Nothing Then PositionVorhanden = True
    End SyncLock
    ' After 30 s without a position the user decides; choosing to wait restarts the stopwatch, so
    ' the question returns after another 30 s.
    If Not PositionVorhanden AndAlso sw.ElapsedMilliseconds > 30000 Then
      Dim benutzerwahl As Integer = Messagebox_mit_Auswahlliste_anzeigen("Die Antenne hat noch keine aktuelle Position ermittelt!" & Environment.NewLine & "Dies ist jedoch erforderlich, damit die NTRIP-Verbindung aufgebaut werden kann." & Environment.NewLine & Environment.NewLine & "Möchten Sie nun weiter warten oder den Vorgang abbrechen?", 1, New String() {"Warten", "Abbrechen"}, 1)
      ' A result of 1 is treated as the second choice, cancel.
      If benutzerwahl = 1 Then
        'Benutzer will den Vorgang abbrechen
        Abbruch = True
        Exit Do
      Else
        'Benutzer will noch etwas warten
        sw.Stop()
        sw.Reset()
        sw.Start()
      End If
    End If
  Loop
  Return PositionVorhanden
End Function


#End Region

#Region "Verbindungsstatus"

  ''' <summary>
  ''' Reflects only the device link state reported for _Sensor; positioning and corrections do not
  ''' affect it.
  ''' </summary>
  Public Overrides ReadOnly Property Antenne_verbunden As Boolean
  Get
    Return Verbindungsstatus(_Sensor) = ConnectionState.Connected
  End Get
  End Property

#End Region

#Region "Ladezustand"
  ''' <summary>
  ''' Last valid battery value from Akkuabfrage; only overwritten by values of 0 or more.
  ''' </summary>
  Private _CheckbatteryStatus_Status1 As Single
  ''' <summary>
  ''' Time of the last successful battery query, set together with the value.
  ''' </summary>
  Private _CheckbatteryStatus_Uhrzeit As Date

  Public Overrides ReadOnly Property AkkuStatus As Single
    Get
      Return _CheckbatteryStatus_Status1
    End Get
  End Property

  ''' <summary>
  ''' Returns the same stored value as AkkuStatus; only one battery value is tracked.
  ''' </summary>
  Public Overrides ReadOnly Property AkkuStatus1 As Single
  Get
    Return _CheckbatteryStatus_Status1
  End Get
  End Property

  Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
  Get
    Return _CheckbatteryStatus_Uhrzeit
  End Get
  End Property

  ''' <summary>
  ''' A negative result from Batteriestatus counts as a failed query, so the previous value and its
  ''' check time stay unchanged.
  ''' </summary>
  Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)
  Dim AkkuBatterieStatus As Single = Batteriestatus(_Sensor, letzter_Fehler)
  If AkkuBatterieStatus >= 0 Then
    'neuen Ladezustand speichern
    _CheckbatteryStatus_Status1 = AkkuBatterieStatus
    _CheckbatteryStatus_Uhrzeit = Now

  End If
End Sub


#End Region

#Region "Echtzeitkorrekturen"
''' <summary>
''' Ends the correction survey if one exists and waits for it to stop; also clears the reference
''' station shown in GGA.
''' </summary>
Public Overrides Sub Echtzeitkorrekturen_trennen()
  If _RTK_Verbindung IsNot Nothing Then
    Try
      ' Errors from EndSurvey are ignored so the wait and cleanup below always run.
      _RTK_Verbindung.EndSurvey()
    Catch ex As Exception
    End Try

    'warten, bis Survey gestoppt ist
    Dim sw As New Stopwatch
    sw.Start()
    ' Waits up to 10 seconds in 20 ms steps for the survey to report Stopped; after a timeout the
    ' reference is dropped anyway.
    Do Until _RTK_Verbindung.SurveyState = SurveyState.Stopped
      Application.DoEvents()
      Threading.Thread.Sleep(20)
      If sw.ElapsedMilliseconds > 10000 Then Exit Do
    Loop

    _RTK_Verbindung = Nothing
  End If
  ' Cleared even when no survey existed, so GGA sentences stop carrying an old station ID.
  _Referenzstation = String.Empty
End Sub

''' <summary>
''' Declared WithEvents so the Handles clause below follows whichever survey object is assigned;
''' assigning Nothing detaches the ReferenceStationUpdated handler.
''' </summary>
Private WithEvents _RTK_Verbindung As IBrasatecRtkSurvey = Nothing
''' <summary>
''' Set False before BeginStartSurvey and True by the completion callback or the error path; the
''' wait loops here and in Mountpointliste_ermitteln spin on it.
''' </summary>
Private _Echtzeitkorrekturen_Verbindungsaufbau_abgeschlossen As Boolean = False
''' <summary>
''' Guards _Referenzstation, written by the survey event and read while building GGA.
''' </summary>
Private _Referenzstation_SyncLock As New Object
Private _Referenzstation As String = String.Empty

  ''' <summary>
  ''' Configures an NTRIP correction source and an internet link, starts the survey asynchronously
  ''' and blocks until the start has completed or failed.
  ''' </summary>
  Public Overrides Sub Echtzeitkorrekturen_verbinden()
  Try
    'RTK-Verbindung abrufen und konfigurieren
    _RTK_Verbindung = _Sensor.GetInterface(Of IBrasatecRtkSurvey)()
    ' Settings are reloaded on every call so changes made since the last connect take effect.
    Einstellungen_ReadOnly.Laden()
    Dim _ntripSetting As ICorrectionDataSourceNTRIPSettings = DirectCast(_RTK_Verbindung.CreateCorrectionDataSource(Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataSourceType.NTRIP), ICorrectionDataSourceNTRIPSettings)
    'Korrektursignal
    Select Case Einstellungen_ReadOnly.KorrekturSignal
      ' Automatisch and CMR+ both map to CMR+, CMR and CMRx map to CMR; any other selection leaves
      ' the data format as the SDK created it.
      Case GNSS_Antenne_Einstellungen.eKorrekturSignal.Automatisch, GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR_plus
        DirectCast(_ntripSetting, ICorrectionDataSourceAdvanced).DataFormat = Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataFormat.CompactMeasurementRecordPlus
      Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR, GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRx
        DirectCast(_ntripSetting, ICorrectionDataSourceAdvanced).DataFormat = Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataFormat.CompactMeasurementRecord
    End Select
    'Mountpoint, Passwort und Benutzername festlegen
    If Not _Mountpointliste_ermitteln_läuft Then
      ' Normal mode: mount point, caster address, port and credentials all come from the settings;
      ' CInt throws on a non-numeric port, which ends in the error dialog below.
      _ntripSetting.MountPoint = Einstellungen_ReadOnly.NtripMountPoint
      _ntripSetting.Password = Einstellungen_ReadOnly.NtripPasswort
      DirectCast(_ntripSetting, ICorrectionDataSourceTCPSettings).ServerAddress = Einstellungen_ReadOnly.NtripIpAdresse
      DirectCast(_ntripSetting, ICorrectionDataSourceTCPSettings).ServerPort = CInt(Einstellungen_ReadOnly.NtripPort)
      _ntripSetting.User = Einstellungen_ReadOnly.NtripBenutzername
    Else
      ' Mount-point mode: no mount point is set; instead MountPointRequested is handled, where the
      ' caster's source table is read into _Mountpoints, and a separate address and port from the
      ' settings are used.
      AddHandler _ntripSetting.MountPointRequested, AddressOf MountPointRequested
      DirectCast(_ntripSetting, ICorrectionDataSourceTCPSettings).ServerAddress = Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripIpAdresse
      DirectCast(_ntripSetting, ICorrectionDataSourceTCPSettings).ServerPort = CInt(Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripPort)
    End If
    'Internetverbindung festlegen
    Dim Internen_Internetverbindung_möglich As Boolean = False
    Try
      ' The antenna's own modem is only considered when the receiver lists InternalInternet; if
      ' listing the types throws, it is assumed to be available.
      For Each LinkParameter As LinkParameterType In _RTK_Verbindung.ListSupportedLinkParameterTypes()
        If LinkParameter = LinkParameterType.InternalInternet Then Internen_Internetverbindung_möglich = True
      Next
    Catch ex As Exception
      Internen_Internetverbindung_möglich = True
    End Try

    Dim controllerverbindung As Boolean = False
    If Internen_Internetverbindung_möglich Then
      ' Controller internet is used when the receiver has no internal modem, when
      ' ControllerNTRIPVerwenden is set, or when the special setting TPSDK_ControllerInternet
      ' equals "1"; only otherwise the antenna's modem is used.
      controllerverbindung = ControllerNTRIPVerwenden OrElse ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.TPSDK_ControllerInternet) = "1"
    Else
      controllerverbindung = True
    End If
    'Internet: Controller
    Dim _Verbindung As SurveySettings
    If controllerverbindung Then
      ' The controller link takes no credentials here; only the internal modem branch below needs
      ' APN data.
      Dim _InternetverbindungAntenne As ILinkParameterControllerInternetSettings = DirectCast(_RTK_Verbindung.CreateLinkParameter(LinkParameterType.Internet), ILinkParameterControllerInternetSettings)
      _Verbindung = New SurveySettings(_InternetverbindungAntenne, _ntripSetting)
    Else
      'Internet: interne Antenneneinstellungen
      Dim _InternetverbindungAntenne As ILinkParameterInternalInternetSettings = DirectCast(_RTK_Verbindung.CreateLinkParameter(LinkParameterType.InternalInternet), ILinkParameterInternalInternetSettings)
      ' APN, APN user, password and SIM PIN all come from the settings and are passed unchanged.
      _InternetverbindungAntenne.APN = Einstellungen_ReadOnly.APN
      _InternetverbindungAntenne.User = Einstellungen_ReadOnly.APN_Benutzername
      _InternetverbindungAntenne.Password = Einstellungen_ReadOnly.APN_Kennwort
      _InternetverbindungAntenne.PIN = Einstellungen_ReadOnly.PIN
      _Verbindung = New SurveySettings(_InternetverbindungAntenne, _ntripSetting)
    End If

    'RTK-Verbindung starten (Asynchron)
    _Echtzeitkorrekturen_Verbindungsaufbau_abgeschlossen = False
    ' Starts asynchronously; OnEchtzeitkorrekturen_verbunden runs on completion, possibly on
    ' another thread, and sets the flag that ends the loop below.
    _RTK_Verbindung.BeginStartSurvey(_Verbindung, AddressOf OnEchtzeitkorrekturen_verbunden, Nothing)

    'warten, bis die Korrekturen verbunden sind/Mountpointliste empfangen wurde
    Do Until _Echtzeitkorrekturen_Verbindungsaufbau_abgeschlossen
      ' The loop ends only when the flag is set; 100 ms sleeps with DoEvents keep the UI
      ' responsive while waiting.
      Threading.Thread.Sleep(100)
      Application.DoEvents()
    Loop

  Catch ex As Exception
    ' Set here too, so the wait loop in Mountpointliste_ermitteln also ends after a failure during
    ' setup.
    _Echtzeitkorrekturen_Verbindungsaufbau_abgeschlossen = True
    Fehlerdialog(ex, "Fehler beim Aufbau der RTK-Verbindung!")
  End Try
End Sub

''' <summary>
''' Completion callback of BeginStartSurvey; EndStartSurvey raises the failure, if any, of the
''' asynchronous start.
''' </summary>
Private Sub OnEchtzeitkorrekturen_verbunden(ar As IAsyncResult)
  Try
    'asynchronen Aufruf abschließen
    _RTK_Verbindung.EndStartSurvey(ar)
  Catch ex As Exception
    ' In mount-point mode failures stay silent; the caller then gets an empty list when no source
    ' table arrived.
    If Not _Mountpointliste_ermitteln_läuft Then Fehlerdialog(ex, "Fehler beim Aufbau der RTK-Verbindung!")
  End Try

  ' Always set, on success and on failure, because both wait loops depend on it.
  _Echtzeitkorrekturen_Verbindungsaufbau_abgeschlossen = True
End Sub


''' <summary>
''' The station ID is padded to four digits, e.g. ID 27 becomes "0027", and is appended as the last
''' GGA field.
''' </summary>
Private Sub _RTK_Verbindung_ReferenceStationUpdated(sender As Object, e As ReferenceStationUpdateEventArgs) Handles _RTK_Verbindung.ReferenceStationUpdated
  SyncLock _Referenzstation_SyncLock
    _Referenzstation = e.ReferenceStation.ID.ToString().PadLeft(4, "0"c)

  End SyncLock
End Sub

  ''' <summary>
  ''' True only while the device link is connected and the survey is Started or Starting, so a
  ''' survey that is still starting already counts as connected.
  ''' </summary>
  Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
  Get
    If Verbindungsstatus(_Sensor) = ConnectionState.Connected Then
      Return _RTK_Verbindung IsNot Nothing AndAlso (_RTK_Verbindung.SurveyState = SurveyState.Started OrElse _RTK_Verbindung.SurveyState = SurveyState.Starting)
    Else
      Return False
    End If
  End Get
  End Property
#End Region

#Region "NMEA"
  ''' <summary>
  ''' Generates fresh sentences at most once per second and returns and removes everything buffered,
  ''' so each sentence is handed out only once.
  ''' </summary>
  Public Overrides Function Hole_NMEA_Daten() As List(Of String)
      Dim Ergebnis As New List(Of String)

      ' Without a connected sensor nothing is generated and buffered lines stay for a later call.
      If _Sensor Is Nothing OrElse _Sensor.ConnectionState <> Brimeto.Brasatec.Connection.ConnectionState.Connected Then Return Ergebnis

      ' _Timestamp_letzte_Daten starts at 0, so the first call always generates; a call 400 ms
      ' after a generating one only drains the buffer.
      Dim Zeitdifferenz As New TimeSpan(Now.Ticks - _Timestamp_letzte_Daten)
      If Zeitdifferenz.TotalMilliseconds > 1000 Then
          NMEA_Messages_erzeugen()
          _Timestamp_letzte_Daten = Now.Ticks
      End If

      SyncLock _NmeaLines
          Ergebnis.AddRange(_NmeaLines)
          _NmeaLines.Clear()
          _NmeaLines.TrimExcess()
      End SyncLock

      Return Ergebnis
  End Function

  'Im Fehlerfall: alte Daten bleiben erhalten
  Private _Timestamp_letzte_Daten As Long
  ''' <summary>
  ''' Guards the observation fields below; NMEA_Messages_erzeugen takes it first and then the
  ''' satellite lock, while the satellite event takes only the satellite lock.
  ''' </summary>
  Private _Observation_Synclock As New Object
  ''' <summary>
  ''' Latest observations per type: replaced only when an event carries that type, and set to
  ''' Nothing by NMEA_Messages_erzeugen once older than 2.5 s.
  ''' </summary>
  Private Koordinaten As ICoordinateObservation = Nothing
  Private KoordinatenSchrägmessung As IGroundCoordinateObservation = Nothing
  Private CorrectionAge As ICorrectionAgeObservation = Nothing
  Private DOP As IDilutionOfPrecisionObservation = Nothing
  Private DOP_Extended As IExtendedDilutionOfPrecisionObservation = Nothing
  Private Zeit As IGpsTimeObservation = Nothing
  Private KQ As IPrecisionObservation = Nothing
  Private Tilt As ITiltObservation = Nothing
  Private IMU As IIMUAlignmentStatusObservation = Nothing
  ''' <summary>
  ''' Tick timestamps of Now, set alongside each observation; the NMEA build compares them with the
  ''' current time to discard stale values.
  ''' </summary>
  Private _letzte_Observation_Koordinaten_Timestamp As Long
  Private _letzte_Observation_KoordinatenSchrägmessung_Timestamp As Long
  Private _letzte_Observation_CorrectionAge_Timestamp As Long
  Private _letzte_Observation_DOP_Timestamp As Long
  Private _letzte_Observation_DOP_Extended_Timestamp As Long
  Private _letzte_Observation_Epoche_Timestamp As Long
  Private _letzte_Observation_Zeit_Timestamp As Long
  Private _letzte_Observation_KQ_Timestamp As Long
  Private _letzte_Observation_Satelliten_Timestamp As Long
  Private _letzte_Observation_HDSolutionType_Timestamp As Long
  Private _letzte_Observation_RMS_Timestamp As Long
  Private _letzte_Observation_SolutionType_Timestamp As Long
  Private _letzte_Observation_Tilt_Timestamp As Long
  Private _letzte_Observation_IMU_Timestamp As Long
  ''' <summary>
  ''' Guards _letzte_Satelliten and its timestamp between the satellite event and the NMEA build.
  ''' </summary>
  Private _letzte_Satelliten_Synclock As New Object

  ''' <summary>
  ''' Satellite list from the last SatellitesUpdate event; set to Nothing by the NMEA build when
  ''' older than 5 s.
  ''' </summary>
  Private _letzte_Satelliten As IEnumerable(Of ISatellite) = Nothing
  Private _letzte_Satelliten_Timestamp As Long

  'Empfängt die neuesten positionen vom empfänger und legt diese ab...
  Private Sub Ereignis_neue_Observationinfo(sender As Object, e As Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningObservationEventArgs)
    ' Each observation type found in the event overwrites its field and stamps its time; types
    ' missing from the event keep their previous value until it ages out.
    Dim Observations = e.GetObservations()

    SyncLock _Observation_Synclock
      'Es wird hier immer nur globalisiert wenn es empfangen wird ...
      'ansonsten wird nicht gesetzt, sodass hier später kein NMEA-Befehl mehr ausgegeben wird

      'Koordinaten
      If Observations.HasObservation(Of ICoordinateObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Coordinate) Then

        Koordinaten = Observations.GetObservation(Of ICoordinateObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Coordinate)
        _letzte_Observation_Koordinaten_Timestamp = Now.Ticks

      End If

      ' Ground coordinates are only kept while tilt measurement is in use, so without it GGA
      ' always uses the plain coordinate.
      If Observations.HasObservation(Of IGroundCoordinateObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.GroundCoordinate) AndAlso Verwendet_Schrägmessung Then

        KoordinatenSchrägmessung = Observations.GetObservation(Of IGroundCoordinateObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.GroundCoordinate)
        _letzte_Observation_KoordinatenSchrägmessung_Timestamp = Now.Ticks

      End If

      'Correktur Alters
      If Observations.HasObservation(Of ICorrectionAgeObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.CorrectionAge) Then

        CorrectionAge = Observations.GetObservation(Of ICorrectionAgeObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.CorrectionAge)
        _letzte_Observation_CorrectionAge_Timestamp = Now.Ticks

      End If

      'DOP
      If Observations.HasObservation(Of IDilutionOfPrecisionObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.DilutionOfPrecision) Then

        DOP = Observations.GetObservation(Of IDilutionOfPrecisionObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.DilutionOfPrecision)
        _letzte_Observation_DOP_Timestamp = Now.Ticks

      End If

      'DOPextended
      If Observations.HasObservation(Of IExtendedDilutionOfPrecisionObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.ExtendedDilutionOfPrecision) Then

        DOP_Extended = Observations.GetObservation(Of IExtendedDilutionOfPrecisionObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.ExtendedDilutionOfPrecision)
        _letzte_Observation_DOP_Extended_Timestamp = Now.Ticks

      End If

      'Zeit
      If Observations.HasObservation(Of IGpsTimeObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.GpsTime) Then

        Zeit = Observations.GetObservation(Of IGpsTimeObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.GpsTime)
        _letzte_Observation_Zeit_Timestamp = Now.Ticks

      End If

      'KQ
      If Observations.HasObservation(Of IPrecisionObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Precision) Then

        KQ = Observations.GetObservation(Of IPrecisionObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Precision)
        _letzte_Observation_KQ_Timestamp = Now.Ticks

      End If

      'Lagewinkel
      If Observations.HasObservation(Of ITiltObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Tilt) Then

        Tilt = Observations.GetObservation(Of ITiltObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Tilt)
        _letzte_Observation_Tilt_Timestamp = Now.Ticks

      End If

      'Statusabfrage IMU
      If Observations.HasObservation(Of IIMUAlignmentStatusObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.IMUAlignmentStatus) Then

        IMU = Observations.GetObservation(Of IIMUAlignmentStatusObservation)(Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.IMUAlignmentStatus)
        _letzte_Observation_IMU_Timestamp = Now.Ticks

      End If
    End SyncLock
  End Sub

  ''' <summary>
  ''' Event Satelliten-Update
  ''' </summary>
  Private Sub Ereignis_neue_Satelliteninfo(sender As Object, e As Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteUpdateEventArgs)
      ' Replaces the whole list and stamps its time in one lock so the NMEA build never sees a
      ' list without its matching timestamp.
      SyncLock _letzte_Satelliten_Synclock
          _letzte_Satelliten = e.SatelliteContainer.Satellites
          _letzte_Satelliten_Timestamp = Now.Ticks
      End SyncLock

  End Sub

  ''' <summary>
  ''' NMEA-Messages erzeugen
  ''' </summary>
  Private Sub NMEA_Messages_erzeugen()
      ' Builds GSV, then GSA, GGA and GST from the stored satellites and observations, appends
      ' checksums and adds the sentences to _NmeaLines; afterwards it clears observations that
      ' have aged out.
      Dim Ergebnis As New List(Of String)
      Dim GPGSV As New List(Of String)
      Dim GLGSV As New List(Of String)
      Dim GAGSV As New List(Of String)
      Dim BDGSV As New List(Of String)
      Dim GSV As List(Of String)
      ' Radians-to-degrees factor, 360/(2π) ≈ 57.2958.
      Dim GRAD_2_BOGEN As Double = 360 / (2 * Math.PI)

      'GSV erzeugen
      SyncLock _letzte_Satelliten_Synclock
          If _letzte_Satelliten IsNot Nothing Then
              For Each satellit In _letzte_Satelliten
                  'Kennung
                  Dim ID As Integer = satellit.Number
                  If satellit.SatelliteType = Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Glonass Then
                      ' GLONASS numbers are shifted by 65 in both GSV and GSA, so satellite 3 is
                      ' reported as 68.
                      ID += 65
                  End If

                  'GPGSV erzeugen
                  Dim Message As String = ID.ToString & "," & Math.Floor((satellit.Elevation) * GRAD_2_BOGEN).ToString.Replace(",", ".") & "," & Math.Floor((satellit.Azimuth) * GRAD_2_BOGEN).ToString.Replace(",", ".") & "," & (Math.Floor(satellit.SNR1)).ToString.Replace(",", ".")
                  ' Satellites of other types get a message text but are added to no list and so
                  ' do not appear in GSV.
                  Select Case satellit.SatelliteType
                      Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Gps
                          GPGSV.Add(Message)
                      Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Glonass
                          GLGSV.Add(Message)
                      Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Galileo
                          GAGSV.Add(Message)
                      Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Beidou
                          BDGSV.Add(Message)
                  End Select

              Next
          End If
      End SyncLock

      'GPGSV erzeugen
      GSV = New List(Of String)
      ' One sentence per constellation carries all its satellites; its number is the count of
      ' sentences built so far plus one, and @Anzahl@ waits for the total. Example: with GPS and
      ' Galileo only, GPGSV is sentence 1 and GAGSV sentence 2.
      If GPGSV.Any Then
          Dim Message As String = "$GPGSV,@Anzahl@," & (GSV.Count + 1) & "," & GPGSV.Count
          For i = 0 To GPGSV.Count - 1
              Message &= "," & GPGSV(i)
          Next
          GSV.Add(Message)
      End If
      If GLGSV.Any Then
          Dim Message As String = "$GLGSV,@Anzahl@," & (GSV.Count + 1) & "," & GLGSV.Count
          For i = 0 To GLGSV.Count - 1
              Message &= "," & GLGSV(i)
          Next
          GSV.Add(Message)
      End If
      If GAGSV.Any Then
          Dim Message As String = "$GAGSV,@Anzahl@," & (GSV.Count + 1) & "," & GAGSV.Count
          For i = 0 To GAGSV.Count - 1
              Message &= "," & GAGSV(i)
          Next
          GSV.Add(Message)
      End If
      If BDGSV.Any Then
          Dim Message As String = "$BDGSV,@Anzahl@," & (GSV.Count + 1) & "," & BDGSV.Count
          For i = 0 To BDGSV.Count - 1
              Message &= "," & BDGSV(i)
          Next
          GSV.Add(Message)
      End If

      'Anzahl der Nachrichten einfügen
      For i = 0 To GSV.Count - 1
          ' Fills in the final total; in the example above both sentences receive 2.
          GSV(i) = GSV(i).Replace("@Anzahl@", GSV.Count)
      Next
      Ergebnis.AddRange(GSV)

      'Antenneninformationen dem Benutzer mitteilen
      SyncLock _Observation_Synclock


          'GSA erzeugen
          '---------------
          Dim GSA As String = "$GNGSA,A,0,"
          Dim DOPvalues As String = String.Empty
          Dim ListeGPSSV_ConstellationId_GPS As New List(Of Integer)
          Dim ListeGPSSV_ConstellationId_Glonass As New List(Of Integer)
          Dim ListeGPSSV_ConstellationId_Galileo As New List(Of Integer)
          Dim ListeGPSSV_ConstellationId_Beidou As New List(Of Integer)
          ' Nested inside the observation lock, matching the lock order noted at the lock fields.
          SyncLock _letzte_Satelliten_Synclock
              If _letzte_Satelliten IsNot Nothing Then
                  For Each satellit In _letzte_Satelliten
                      ' Only satellites flagged Used enter GSA and the GGA satellite count.
                      If satellit.Used Then
                          Select Case satellit.SatelliteType
                              Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Gps
                                  ListeGPSSV_ConstellationId_GPS.Add(satellit.Number)
                              Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Glonass
                                  ListeGPSSV_ConstellationId_Glonass.Add(satellit.Number + 65)
                              Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Galileo
                                  ListeGPSSV_ConstellationId_Galileo.Add(satellit.Number)
                              Case Brimeto.Brasatec.Interfaces.Gnss.Satellites.SatelliteType.Beidou
                                  ListeGPSSV_ConstellationId_Beidou.Add(satellit.Number)
                          End Select
                      End If
                  Next

                  'Satelliten in Export übernehmen highCheck ob zu Alte Epoche vor
                  Dim ZeitDifferenz_letzte_Satelliten As New TimeSpan(Now.Ticks - _letzte_Satelliten_Timestamp)     'Zeitstempel letze Epoche
                  ' A list older than 5 s is dropped after this use, so the next build emits no
                  ' GSV and no used satellites until a new update arrives.
                  If ZeitDifferenz_letzte_Satelliten.TotalMilliseconds >= 5000 Then _letzte_Satelliten = Nothing   'ungültig 5000 =5 Sekunden !!!!
              End If
          End SyncLock

          If DOP_Extended Is Nothing Then
              If DOP IsNot Nothing Then
                  DOPvalues &= Runden(DOP.PDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP.HDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP.VDOP, 1).ToString.Replace(",", ".")
              Else
                  DOPvalues &= "," & "," 'Platzhalter
              End If
          Else
              DOPvalues &= Runden(DOP_Extended.PDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP_Extended.HDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP_Extended.VDOP, 1).ToString.Replace(",", ".")
          End If

          ' Extended DOP wins when present, then the basic DOP, and without either the three
          ' fields are written as 0,0,0.
          Dim DOP_besteMessung As String = String.Empty
          If DOP_Extended Is Nothing Then
              If DOP IsNot Nothing Then
                  DOP_besteMessung &= Runden(DOP.PDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP.HDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP.VDOP, 1).ToString.Replace(",", ".")
              Else
                  DOP_besteMessung &= "0" & "," & "0" & "," & "0"
              End If
          Else
              DOP_besteMessung &= Runden(DOP_Extended.PDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP_Extended.HDOP, 1).ToString.Replace(",", ".") & "," & Runden(DOP_Extended.VDOP, 1).ToString.Replace(",", ".")
          End If
          Dim GSA1 As String = GSA
          ' Fourteen ID fields follow, filled from the start of the list and left empty beyond it;
          ' used GPS satellites 5 and 12 give "5,12," and twelve empty fields, and IDs past the
          ' fourteenth are not written.
          For i As Integer = 0 To 13
              If i <= ListeGPSSV_ConstellationId_GPS.Count - 1 Then GSA1 &= ListeGPSSV_ConstellationId_GPS(i)
              GSA1 &= ","
          Next

          ' The closing field tags the constellation: 1 for the GPS list, 2 GLONASS, 3 Galileo, 4
          ' BeiDou; all four GSA sentences carry the same DOP triple.
          GSA1 &= DOP_besteMessung & ",1"
          Ergebnis.Add(GSA1)

          Dim GSA2 As String = GSA
          '' Sequence Constellation B
          For i As Integer = 0 To 13
              If i <= ListeGPSSV_ConstellationId_Glonass.Count - 1 Then GSA2 &= ListeGPSSV_ConstellationId_Glonass(i)
              GSA2 &= ","
          Next

          GSA2 &= DOP_besteMessung & ",2"
          Ergebnis.Add(GSA2)


          Dim GSA3 As String = GSA
          ''Sequence Constellation C   '' Galileo
          For i As Integer = 0 To 13
              If i <= ListeGPSSV_ConstellationId_Galileo.Count - 1 Then GSA3 &= ListeGPSSV_ConstellationId_Galileo(i)
              GSA3 &= ","
          Next

          GSA3 &= DOP_besteMessung & ",3"
          Ergebnis.Add(GSA3)

          Dim GSA4 As String = GSA
          ''Sequence Constellation D  '' BeiDou
          For i As Integer = 0 To 13
              If i <= ListeGPSSV_ConstellationId_Beidou.Count - 1 Then GSA4 &= ListeGPSSV_ConstellationId_Beidou(i)
              GSA4 &= ","
          Next

          GSA4 &= DOP_besteMessung & ",4"
          Ergebnis.Add(GSA4)


          '############## NMEA Teil 1 ######################
          Dim GGA As String = "$GPGGA,"
          ' UTC field as hhmmss.00 from the GPS time observation; without one the field stays
          ' empty.
          If Zeit IsNot Nothing Then GGA &= Zeit.GpsTime.Hour.ToString.PadLeft(2, "0"c) & Zeit.GpsTime.Minute.ToString.PadLeft(2, "0"c) & Zeit.GpsTime.Second.ToString.PadLeft(2, "0"c) & ".00," Else GGA &= ","

          If Koordinaten IsNot Nothing OrElse KoordinatenSchrägmessung IsNot Nothing Then
              Dim Lon As Decimal, Lat As Decimal
              ' Tilt-corrected ground coordinates take precedence while tilt measurement is
              ' active; otherwise the plain coordinate is converted.
              If KoordinatenSchrägmessung IsNot Nothing AndAlso Verwendet_Schrägmessung Then
                  Lat = Brimeto_TPSDK_Koordinate_zu_NMEA_Koordinate(KoordinatenSchrägmessung.Coordinates.Latitude)
                  Lon = Brimeto_TPSDK_Koordinate_zu_NMEA_Koordinate(KoordinatenSchrägmessung.Coordinates.Longitude)
              ElseIf Koordinaten IsNot Nothing Then
                  Lat = Brimeto_TPSDK_Koordinate_zu_NMEA_Koordinate(Koordinaten.Coordinates.Latitude)
                  Lon = Brimeto_TPSDK_Koordinate_zu_NMEA_Koordinate(Koordinaten.Coordinates.Longitude)
              End If

              'statischer Modus    
              If Verwendet_Schrägmessung Then
                  ' While static mode is on, each reading is appended and the running mean is
                  ' written instead, e.g. longitudes 845.10 and 845.30 give 845.20; the lists are
                  ' emptied whenever the mode is switched.
                  If StatischerModusAktiv Then
                      _StatischerModusKoordinatenX.Add(Lon)
                      _StatischerModusKoordinatenY.Add(Lat)
                      Try
                          Lon = _StatischerModusKoordinatenX.Sum() / _StatischerModusKoordinatenX.Count
                          Lat = _StatischerModusKoordinatenY.Sum() / _StatischerModusKoordinatenY.Count
                      Catch ex As Exception

                      End Try
                  End If
              End If

              ' Latitude is written as ddmm.mmmm; longitude's whole part is padded to five digits
              ' and its fraction appended without the leading zero, so 845.5 becomes "00845" plus
              ' ".5"; N and E are always written because the conversion drops the sign.
              GGA &= Lat.ToString.Replace(",", ".") & ",N," & Math.Floor(Lon).ToString.PadLeft(5, "0"c) & Runden(CDbl(Lon - Math.Floor(Lon)), 8).ToString.Substring(1).Replace(",", ".") & ",E,"
          Else
              GGA &= ",N,," & "E,"
          End If
          ' The fix quality field is always written as 0.
          GGA &= "0,"              'Position fix indicator
          ' Sum of used satellites over all four constellations, e.g. 8 GPS plus 5 Galileo gives
          ' 13.
          GGA &= (ListeGPSSV_ConstellationId_GPS.Count + ListeGPSSV_ConstellationId_Glonass.Count + ListeGPSSV_ConstellationId_Galileo.Count + ListeGPSSV_ConstellationId_Beidou.Count).ToString & ","          'Satellites Used
          If DOP_Extended Is Nothing Then
              If DOP IsNot Nothing Then
                  GGA &= Runden(DOP.HDOP, 1).ToString.Replace(",", ".") & ","
              Else
                  GGA &= "," 'Platzhalter
              End If
          Else
              GGA &= Runden(DOP_Extended.HDOP, 1).ToString.Replace(",", ".") & ","
          End If
          'MSL Altitude = Ellipsoidische Höhe - MSL - Kopf
          If Verwendet_Schrägmessung Then
              ' With tilt measurement: ground height plus Höhenoffset, else the raw height minus
              ' the configured antenna height, so 250.000 m with height 2 gives 248.000 m; static
              ' mode averages the height like the position.
              If Koordinaten IsNot Nothing OrElse KoordinatenSchrägmessung IsNot Nothing Then
                  Dim Höhe As Double
                  If KoordinatenSchrägmessung IsNot Nothing Then
                      Höhe = KoordinatenSchrägmessung.Coordinates.Height + Höhenoffset
                  ElseIf Koordinaten IsNot Nothing Then
                      Höhe = Koordinaten.Coordinates.Height - _Schrägmessung_Antennenhöhe
                  End If
                  If StatischerModusAktiv Then
                      _StatischerModusKoordinatenZ.Add(Höhe)
                      Try
                          Höhe = _StatischerModusKoordinatenZ.Sum() / _StatischerModusKoordinatenZ.Count
                      Catch ex As Exception

                      End Try
                  End If
                  GGA &= Runden(Höhe, 3).ToString.Replace(",", ".") & ",M,"
              Else
                  GGA &= ",M,"
              End If
          Else
              ' Without tilt measurement the raw receiver height goes out unchanged, rounded to
              ' millimetres.
              If Koordinaten IsNot Nothing Then
                  GGA &= Runden(Koordinaten.Coordinates.Height, 3).ToString.Replace(",", ".") & ",M,"
              Else
                  GGA &= ",M,"
              End If
          End If

          'GeoidHöheGeoid-Sea Level(Geoidhöhe)
          GGA &= "0,M,"

          'Time in seconds since last SC104 type 1 or 9 update, empty field when DGPS is not used
          If CorrectionAge IsNot Nothing Then
              ' Correction age in seconds with one decimal, e.g. 2.46 s becomes "2.5"; Replace
              ' turns a decimal comma from the current culture into a point.
              GGA &= CorrectionAge.Age.TotalSeconds.ToString("0.0").Replace(",", ".") & ","
          Else
              GGA &= ","
          End If

          ' Appended without a trailing comma; empty while no reference station has been reported.
          SyncLock _Referenzstation_SyncLock
              GGA &= _Referenzstation
          End SyncLock

          Ergebnis.Add(GGA)

          '############## NMEA Teil 7 #############
          If KQ IsNot Nothing Then
              ' The first five GST fields stay empty; horizontal precision fills both following
              ' fields and vertical precision the last.
              Dim GST As String = "$GNGST,,,,,," 'empty
              GST &= Runden(KQ.HorizontalPrecision, 4).ToString.Replace(",", ".") & "," 'Standardabweichung des angewendeten Modells in m in der Position r
              GST &= Runden(KQ.HorizontalPrecision, 4).ToString.Replace(",", ".") & "," 'Standardabweichung der ellipsoidischen Breite in m
              GST &= Runden(KQ.VerticalPrecision, 4).ToString.Replace(",", ".")
              Ergebnis.Add(GST)
          End If

          'veraltete Informationen löschen
          Dim ZeitdifferenzMS_ab_Alter As Integer = 2500
          ' Every observation older than 2.5 s is cleared after the sentences are built, so its
          ' fields go empty from the next build on; this happens only here, so held values persist
          ' while nobody calls Hole_NMEA_Daten.
          If New TimeSpan(Now.Ticks - _letzte_Observation_CorrectionAge_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then CorrectionAge = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_DOP_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then DOP = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_DOP_Extended_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then DOP_Extended = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_Koordinaten_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then Koordinaten = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_KoordinatenSchrägmessung_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then KoordinatenSchrägmessung = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_KQ_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then KQ = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_Zeit_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then Zeit = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_Tilt_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then Tilt = Nothing
          If New TimeSpan(Now.Ticks - _letzte_Observation_IMU_Timestamp).TotalMilliseconds > ZeitdifferenzMS_ab_Alter Then IMU = Nothing
      End SyncLock


      ' The checksum is computed by the helper over each finished sentence, after the "*"
      ' separator is appended.
      If Ergebnis.Count > 0 Then
          For i As Integer = 0 To Ergebnis.Count - 1
              Ergebnis(i) &= "*"
              Ergebnis(i) &= Funktionen.GetNMEAChecksum(Ergebnis(i))
          Next

          ' Added under the buffer lock so Hole_NMEA_Daten and Antenne_trennen never see a partly
          ' added batch.
          SyncLock _NmeaLines
              'NMEA dem Pufferspeicher hinzufügen
              _NmeaLines.AddRange(Ergebnis)
          End SyncLock
      End If

  End Sub

  ''' <summary>
  ''' Converts radians to the NMEA form degrees*100 + minutes; 0.8 rad is 45.83662°, whose fraction
  ''' times 60 is 50.1972 minutes, giving 4550.1972.
  ''' </summary>
  Private Shared Function Brimeto_TPSDK_Koordinate_zu_NMEA_Koordinate(Koordinate As Decimal) As Decimal
      Dim Ergebnis As Decimal

      ' Math.Abs discards the sign, so southern and western values come out as their positive
      ' magnitude.
      Ergebnis = Math.Abs(Koordinate * 180 / Math.PI)
      Dim Grad = Math.Floor(Ergebnis)
      Ergebnis = (Ergebnis - Grad) * 60
      Dim Minuten = Math.Floor(Ergebnis)
      Ergebnis = (Grad * 100) + Minuten + (Ergebnis - Minuten)
      Return Math.Round(Ergebnis, 8)

  End Function
#End Region

#Region "Eigenschaften Nmea"
  ''' <summary>
  ''' Constant capability flags: this receiver type always reports GGA, GSV, GSA and GST support
  ''' plus the features below.
  ''' </summary>
  Public Overrides ReadOnly Property KANN_GGA As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property KANN_GSV As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property KANN_GSA As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property KANN_GST As Boolean
    Get
      Return True
    End Get
  End Property
  ''' <summary>
  ''' Battery queries go through Akkuabfrage, which keeps the last valid value.
  ''' </summary>
  Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
    Get
      Return True
    End Get
  End Property
  Public Overrides ReadOnly Property Unterstützt_Verbindungstest() As Boolean
    Get
      Return True
    End Get
  End Property
  ''' <summary>
  ''' Advertises controller-based NTRIP, which Echtzeitkorrekturen_verbinden chooses via
  ''' ControllerNTRIPVerwenden.
  ''' </summary>
  Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Marks this antenna as driven through the TPSDK driver; always True for every derived class.
  ''' </summary>
  Public Overrides ReadOnly Property BRIMETO_TPSDK_Treiber As Boolean

    Get

      Return True
    End Get

  End Property

#End Region

#Region "Verbindungstest"
  ''' <summary>
  ''' Logs the device link state and the sensor's name, model, serial number, firmware and firmware
  ''' warranty date, connecting temporarily when no link exists.
  ''' </summary>
  Public Overrides Sub Verbindungstest()
  'Logeinträge zurücksetzen
  Log_Verbindung.Logeinträge.Clear()
  'Initialisieren
  Log_Verbindung.Init_Verbindungstest()

  'verbinden
  Log_Verbindung.Log("prüfe Geräteverbindung...", False)
  ' Remembers whether this test opened the link itself, so only that link is closed again at the
  ' end.
  Dim _verbinden As Boolean = Not Antenne_verbunden
  If _verbinden Then
    Log_Verbindung.Log("Geräteverbindung wird initialisiert...", False)
    'Verbindungart abhängig von den Parametern bestimmen
    Dim VArt As ConnectionType = ConnectionType.USBDirect
    Dim VParam As String = COMPort
    If Verbindungsart = mögliche_Verbindungsarten.Bluetooth Then VArt = ConnectionType.Bluetooth
    If Treiber_und_Verbindung_initialisieren(VArt, VParam) Then
      Log_Verbindung.Log("Geräteverbindung wird aufgebaut...", False)
      ' The result is not checked here; Antenne_verbunden below decides what gets logged.
      Verbindung_öffnen()
    End If
  End If

  'Programmversion ausgeben
  If Antenne_verbunden Then
    Log_Verbindung.Log("Geräteverbindung OK!", False)
    Log_Verbindung.Log(String.Empty, False)

    ' Without the properties interface only an error line is logged.
    Dim _SensorProperties As Brimeto.Brasatec.Interfaces.SensorProperties.IBrasatecSensorProperties = _Sensor.GetInterface(Of Brimeto.Brasatec.Interfaces.SensorProperties.IBrasatecSensorProperties)()
    If _SensorProperties IsNot Nothing Then
      'Eigenschaften abfragen
      'Sensorname
      Dim Sensorname As String = "?"
      ' Each property is read in its own Try with "?" as fallback, so one unreadable property does
      ' not stop the others.
      Try
        Dim _Sensorname As Brimeto.Brasatec.Interfaces.SensorProperties.ISensorNameProperty = _SensorProperties.GetProperty(Of Brimeto.Brasatec.Interfaces.SensorProperties.ISensorNameProperty)()
        If _Sensorname IsNot Nothing Then Sensorname = _Sensorname.Value
      Catch ex As Exception
      End Try
      Log_Verbindung.Log("Sensorname: " & Sensorname, False)

      'Sensormodell
      Dim SensorModell As String = "?"
      Try
        Dim _SensorModell As Brimeto.Brasatec.Interfaces.SensorProperties.ISensorModelProperty = _SensorProperties.GetProperty(Of Brimeto.Brasatec.Interfaces.SensorProperties.ISensorModelProperty)
        If _SensorModell IsNot Nothing Then SensorModell = _SensorModell.Value
      Catch ex As Exception
      End Try
      Log_Verbindung.Log("Modell: " & SensorModell, False)


      'Seriennummer
      Dim Seriennummer As String = "?"
      Try
        Dim _Seriennummer As Brimeto.Brasatec.Interfaces.SensorProperties.ISensorSerialNumberProperty = _SensorProperties.GetProperty(Of Brimeto.Brasatec.Interfaces.SensorProperties.ISensorSerialNumberProperty)()
        If _Seriennummer IsNot Nothing Then Seriennummer = _Seriennummer.Value
      Catch ex As Exception
      End Try
      Log_Verbindung.Log("SerienNr: " & Seriennummer, False)
      'Firmwareeigenschaften

      'Firmwareversion
      Dim SensorFirmware As String = "?"
      Try
        Dim _SensorFirmware As Brimeto.Brasatec.Interfaces.SensorProperties.ISensorFirmwareProperty = _SensorProperties.GetProperty(Of Brimeto.Brasatec.Interfaces.SensorProperties.ISensorFirmwareProperty)()
        If _SensorFirmware IsNot Nothing Then SensorFirmware = _SensorFirmware.Value
      Catch ex As Exception
      End Try
      Log_Verbindung.Log("Firmware: " & SensorFirmware, False)

      'Firmwarehaftung gültig bis

      Dim SensorFirmwareWarrantyDate As String = "?"
      Try
        Dim _SensorFirmwareWarrantyDate As Brimeto.Brasatec.Interfaces.SensorProperties.ISensorFirmwareWarrantyDateProperty = _SensorProperties.GetProperty(Of Brimeto.Brasatec.Interfaces.SensorProperties.ISensorFirmwareWarrantyDateProperty)()
        If _SensorFirmwareWarrantyDate IsNot Nothing Then SensorFirmwareWarrantyDate = _SensorFirmwareWarrantyDate.Value
      Catch ex As Exception
      End Try
      Log_Verbindung.Log("Firmware WarrantyDate: " & SensorFirmwareWarrantyDate, False)

      Log_Verbindung.Log(String.Empty, False)
    Else
      Log_Verbindung.Log("Antenneneigenschaften konnten nicht ermittelt werden!", True)
    End If

  Else

    'Fehlermeldung ausgeben
    Log_Verbindung.Log("Geräteverbindung fehlgeschlagen!", True)
  End If

  ' An already existing session stays untouched; only the link opened by this test is closed, and
  ' positioning was never started for it.
  If _verbinden Then
    'Antenne trennen
    Log_Verbindung.Log("trenne/deinitialisiere Geräteverbindung...", False)
    Verbindung_schließen()
    Log_Verbindung.Log("OK!", False)
  End If

  'Log anzeigen
  Log_Verbindung.Log_anzeigen()

End Sub
#End Region

#Region "Mountpointliste"

  Public Overrides ReadOnly Property Mountpointliste_unterstützt As Boolean
  Get
    Return True
  End Get
  End Property

  ''' <summary>
  ''' Rows of the caster's source table; the first element of each row is taken as the mount-point
  ''' name.
  ''' </summary>
  Private _Mountpoints As IEnumerable(Of String()) = Nothing
  ''' <summary>
  ''' Raised during the survey start in mount-point mode, where no mount point was set; the whole
  ''' table is stored for Mountpointliste_ermitteln.
  ''' </summary>
  Private Sub MountPointRequested(sender As Object, e As Brimeto.Brasatec.Interfaces.Gnss.Rtk.MountPointRequestedEventArgs)
  _Mountpoints = e.LoadMountPointSourceTable()
End Sub

''' <summary>
''' While True, connect, disconnect and correction setup skip dialogs, battery queries, positioning
''' and credentials.
''' </summary>
Private _Mountpointliste_ermitteln_läuft As Boolean = False
  ''' <summary>
  ''' Connects in mount-point mode, starts a credential-less survey to receive the source table,
  ''' collects the first column of each row and disconnects again.
  ''' </summary>
  Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
      Dim Ergebnis As New List(Of String)
      'Fenster anzeigen
      Try
          WarteDialogAnzeigen(ParentForm, 5, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)
          ' Set before any connect so all following calls run in reduced mode.
          _Mountpointliste_ermitteln_läuft = True

          'Sicherstellen, dass keine aktive Verbindung mehr vorhanden ist (zB. weil ein Vorgang von einem vorherigen Benutzer nicht ordentlich abgeschlossen wurde)
          If Antenne_verbunden Then Antenne_trennen()

          ' Five steps were announced: after clearing, after connecting, after the survey start,
          ' after collecting and after disconnecting.
          WarteDialogPerformStep(1)

          'Antenne initialisieren
          Antenne_verbinden(True)
          WarteDialogPerformStep(1)

          ' Antenne_verbinden returns False in this mode because it starts no survey, so the open
          ' link is checked instead.
          If Antenne_verbunden Then
              'Mountpointliste anfragen und entgegen nehmen
              _Mountpoints = Nothing
              ' Resetting _Mountpoints first means a missing source table yields an empty list
              ' rather than the previous one.
              Echtzeitkorrekturen_verbinden()
              WarteDialogPerformStep(1)

              'Versuche, die daten der Antenne zu erhalten
              Do Until _Echtzeitkorrekturen_Verbindungsaufbau_abgeschlossen
                  Threading.Thread.Sleep(100)
                  Application.DoEvents()
              Loop

              'Mountpoints eintragen
              If _Mountpoints IsNot Nothing Then
                  For Each Mountpoint In _Mountpoints
                      ' Each row contributes only its first element.
                      Ergebnis.Add(Mountpoint.First())
                  Next
              End If

              WarteDialogPerformStep(1)

              'Antenne trennen
              Antenne_trennen()
              WarteDialogPerformStep(1)
          End If
      Catch ex As Exception
          ' Rethrown unchanged; the Finally block still resets the flag and closes the dialog.
          Throw
      Finally
          ' Reset even after an exception so later connects run the full sequence again.
          _Mountpointliste_ermitteln_läuft = False
          WarteDialogSchließen()
      End Try

      Return Ergebnis
  End Function
#End Region

#Region "Fehlermeldung"
  ''' <summary>
  ''' letzter Fehler im DLL
  ''' </summary>
  Public Property letzter_Fehler As Exception
      Get
          ' Getter returns the last stored exception; it is never cleared through the property.
          Return _letzter_Fehler
      End Get
      Set(ex As Exception)
          ' Nothing is ignored, so helpers reporting no error leave the earlier one in place; any
          ' other exception is stored and shown in a dialog.
          If ex IsNot Nothing Then
              _letzter_Fehler = ex

              Fehlerdialog(ex, "Brimeto - GNSS - Fehlermeldung:")

          End If
      End Set
  End Property
  Private _letzter_Fehler As Exception

#End Region

#Region "Schrägmessung"

  ''' <summary>
  ''' Antenna height last set through Schrägmessung_initialisiere_Antennenhöhe; GGA subtracts it
  ''' from uncorrected heights.
  ''' </summary>
  Private _Schrägmessung_Antennenhöhe As Double = 0.0
  Private _Libelle_Winkel_X As Double = Double.NaN
  Private _Libelle_Winkel_Y As Double = Double.NaN

  ''' <summary>
  ''' Stores the height and, when a sensor exists, writes it to the internal antenna as a plumb-bob
  ''' measurement.
  ''' </summary>
  Public Overrides Sub Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe As Double)
      Try
          ' Stored before the sensor check so the value is kept even without a connection.
          _Schrägmessung_Antennenhöhe = Antennenhöhe

          If _Sensor IsNot Nothing Then
              'Antennenhöhe einstellen
              Dim _Antenna As Brimeto.Brasatec.Interfaces.Gnss.Antenna.IBrasatecAntenna = _Sensor.GetInterface(Of Brimeto.Brasatec.Interfaces.Gnss.Antenna.IBrasatecAntenna)()
              Dim _Antenne As Brimeto.Brasatec.Interfaces.Gnss.Antenna.IAntenna = _Antenna.GetAntenna(Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaType.Internal)
              ' Any error while reading or writing the antenna configuration is swallowed, leaving
              ' only the stored field updated.
              _Antenne.HeightConfiguration = New Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaHeightConfiguration(Antennenhöhe, Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.PlumbBob)
              _Antenna.SetAntenna(_Antenne)
          End If
      Catch ex As Exception

      End Try

  End Sub

#End Region

  ''' <summary>
  ''' True while a ground coordinate observation is held, which lasts until the NMEA build finds it
  ''' older than 2.5 s.
  ''' </summary>
  Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
      Get
          Dim Ergebnis As Boolean
          SyncLock _Observation_Synclock
              Ergebnis = (KoordinatenSchrägmessung IsNot Nothing)
          End SyncLock
          Return Ergebnis
      End Get
  End Property

  ''' <summary>
  ''' Reported as supported only while tilt observations are held, so the answer changes with the
  ''' data flow.
  ''' </summary>
  Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
      Get
          Dim Ergebnis As Boolean
          SyncLock _Observation_Synclock
              Ergebnis = (Tilt IsNot Nothing)
          End SyncLock
          Return Ergebnis
      End Get
  End Property

  Public Overrides ReadOnly Property Libelle_Winkel_X As Double
      Get
          SyncLock _Observation_Synclock
              ' Roll converted from radians to degrees, e.g. 0.1 rad gives about 5.73°; NaN
              ' without tilt data.
              If Tilt IsNot Nothing Then Return Tilt.Roll * 180 / Math.PI
              Return Double.NaN
          End SyncLock
      End Get
  End Property

  Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
      Get
          SyncLock _Observation_Synclock
              ' Pitch converted the same way with its sign inverted, so a pitch of 0.1 rad gives
              ' about −5.73°.
              If Tilt IsNot Nothing Then Return -Tilt.Pitch * 180 / Math.PI
              Return Double.NaN
          End SyncLock
      End Get
  End Property

#Region "statischer Modus"
  ''' <summary>
  ''' Collected latitudes (Y), longitudes (X) and heights (Z) for the running mean written in static
  ''' mode.
  ''' </summary>
  Private _StatischerModusKoordinatenY As New List(Of Double)
  Private _StatischerModusKoordinatenX As New List(Of Double)
  Private _StatischerModusKoordinatenZ As New List(Of Double)
  Private _StatischerModusAktiv As Boolean = False

  ''' <summary>
  ''' Every assignment clears the three lists, even when the value does not change.
  ''' </summary>
  Private Property StatischerModusAktiv As Boolean
      Get
          Return _StatischerModusAktiv
      End Get
      Set(value As Boolean)
          _StatischerModusAktiv = value

          'Positionsberechnung zurücksetzen
          _StatischerModusKoordinatenY.Clear()
          _StatischerModusKoordinatenX.Clear()
          _StatischerModusKoordinatenZ.Clear()

      End Set
  End Property

  ''' <summary>
  ''' Only acts while static mode is supported and corrections are connected; otherwise the mode is
  ''' forced off and False returned.
  ''' </summary>
  Public Overrides Function StatischerModus(an_aus As Boolean, Optional Antennenhöhe As Double = Double.MinValue) As Boolean
      If Unterstützt_StatischenModus AndAlso Echtzeitkorrekturen_verbunden Then

          ' Switching off restarts positioning with the Static motion state, switching on restarts
          ' it with Dynamic.
          If Not an_aus Then
              Dim paramMotion = DirectCast(_Positioning.CreatePositioningParameter(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType.MotionState), Brimeto.Brasatec.Interfaces.Gnss.Positioning.IPositioningParameterMotionState)
              paramMotion.State = Brimeto.Brasatec.Interfaces.Gnss.Positioning.MotionState.Static
              Dim PositionParamSettings As New Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings()
              PositionParamSettings.Add(paramMotion)
              _Positioning.StartPositioning(PositionParamSettings)
          End If
          ' Double.MinValue marks that no height was given, so the antenna height is only updated
          ' when one is passed and tilt measurement is used.
          If Verwendet_Schrägmessung AndAlso Antennenhöhe <> Double.MinValue Then Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe)

          If an_aus Then
              Dim paramMotion = DirectCast(_Positioning.CreatePositioningParameter(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType.MotionState), Brimeto.Brasatec.Interfaces.Gnss.Positioning.IPositioningParameterMotionState)
              paramMotion.State = Brimeto.Brasatec.Interfaces.Gnss.Positioning.MotionState.Dynamic
              Dim PositionParamSettings As New Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings()
              PositionParamSettings.Add(paramMotion)
              _Positioning.StartPositioning(PositionParamSettings)
          End If

          ' Assigning the property also empties the averaging lists, so averaging always starts
          ' fresh.
          StatischerModusAktiv = an_aus
          Return an_aus


      End If

      ' Also clears any averaging collected so far.
      StatischerModusAktiv = False
      Return False
  End Function

#End Region

  Public Overrides ReadOnly Property Unterstützt_Richtungswinkel As Boolean
      Get
          Return Verwendet_Schrägmessung
      End Get
  End Property

  Public Overrides ReadOnly Property Unterstützt_Absteckung_in_Antennenrichtung As Boolean
      Get
          Return Verwendet_Schrägmessung
      End Get
  End Property


  Public Overrides ReadOnly Property Richtungswinkel As Double
      Get
          SyncLock _Observation_Synclock
              ' Absolute yaw converted by Bogenmaß_zu_Gradmaß, then 100 is added; NaN while no
              ' tilt data is held.
              If Tilt IsNot Nothing Then Return Bogenmaß_zu_Gradmaß(Math.Abs(Tilt.Yaw)) + 100
              Return Double.NaN
          End SyncLock
      End Get
  End Property


  ''' <summary>
  ''' Only derived classes, which supply GNSS_DLL_Pfad, can create instances.
  ''' </summary>
  Protected Sub New()

  End Sub

End Class
