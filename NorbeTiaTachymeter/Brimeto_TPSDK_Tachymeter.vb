' Controls a total station through the sensor library's interfaces on behalf of Tachymeter_Basis:
' connecting, turning, measuring angle and distance, choosing targets, searching and locking onto
' prisms, tracking, joystick, laser pointer, tilt and face changes.
' Tachymetertreiber_initialisieren must create Sensor and its connection settings before
' TachymeterVerbindung_öffnen can connect. Each capability is an interface fetched lazily from
' Sensor and cached. Those caches, the connection state, the current target and the lock status
' are cleared together whenever the connection opens or closes, and target events keep the target
' caches current in between. Long device operations start asynchronously, and the caller polls a
' completion flag with Thread.Sleep and Application.DoEvents under a timeout, while running flags
' block re-entry. Errors are assigned to letzter_Fehler, whose setter shows and logs them.
Imports Brimeto.Brasatec
Imports Brimeto.Brasatec.Interfaces
Imports Brimeto.Brasatec.Interfaces.TotalStation
Imports Brimeto.Brasatec.Interfaces.TotalStation.Targets
Imports Brimeto.Brasatec.Connection
Imports System.Threading
Imports System.Windows.Forms
Imports Brimeto.Brasatec.Interfaces.TotalStation.Search
Imports Brimeto.Brasatec.Interfaces.TotalStation.Observations
''' <summary>
''' MustInherit, so it is used through a derived class. Every device call goes through Sensor, which
''' Tachymetertreiber_initialisieren sets, so that method has to succeed before the other members
''' can do useful work.
''' </summary>
Public MustInherit Class Brimeto_TPSDK_Tachymeter
    Inherits Tachymeter_Basis
    Public TPSDK_Treiber_DLL As String = String.Empty

    'Connection
    Public WithEvents Sensor As Brimeto.Brasatec.ISensor

    ''' <summary>
    ''' Driver object handed back by CreateSensor during initialisation and passed again to the
    ''' close helper in TachymeterVerbindung_schließen.
    ''' </summary>
    Private _Driver As Brimeto.Brasatec.IDriver
    ''' <summary>
    ''' Filled by ConnectionSettings_initialisieren during initialisation and consumed by the open
    ''' helper in TachymeterVerbindung_öffnen.
    ''' </summary>
    Private _myConnectionSettings As ConnectionSettings


#Region "Interfaces"
    'Cache
    Private WithEvents _SensorInterface_Target As Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrasatecTargets = Nothing
    ''' <summary>
    ''' Each cache field here starts as Nothing, is filled on first use by its property below and is
    ''' reset by Interfaces_im_Cache_leeren. Because the fields are WithEvents, assigning one
    ''' attaches its Handles methods and assigning Nothing detaches them. Of the interface caches in
    ''' this group, only the targets interface has a handler (OnTargetChanged).
    ''' </summary>
    Private WithEvents _SensorInterface_Measurement As Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurement = Nothing
    Private WithEvents _SensorInterface_Servo As Brimeto.Brasatec.Interfaces.Servo.IBrasatecServo = Nothing
    Private WithEvents _SensorInterface_Tracklight As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecTrackLight = Nothing
    Private WithEvents _SensorInterface_Joystick As Brimeto.Brasatec.Interfaces.Joystick.IBrasatecJoystick = Nothing
    Private WithEvents _SensorInterface_Search As Brimeto.Brasatec.Interfaces.TotalStation.Search.IBrasatecSearch = Nothing
    Private WithEvents _SensorInterface_Tilt As Brimeto.Brasatec.Interfaces.Tilt.IBrasatecTilt = Nothing
    Private WithEvents _SensorInterface_PPMCorrectionParameter As Brimeto.Brasatec.Interfaces.IBrasatecPpmCorrectionParameter = Nothing
    Private WithEvents _SensorInterface_IdleAngles As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecIdleAngles = Nothing
    Private WithEvents _SensorInterface_Face As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecFace = Nothing
#End Region

#Region "Schnittstellen Properties"
    ''' <summary>
    ''' Lazy accessor. When the cache is empty, it asks the sensor whether the targets interface is
    ''' supported and fetches it. An unsupported interface, a missing Sensor (the cast yields
    ''' Nothing and the call throws) or any library error leaves the cache empty and returns
    ''' Nothing, and the next read tries again. Filling the field also subscribes OnTargetChanged,
    ''' so the first successful read starts the event-driven updates of the target and lock caches.
    ''' </summary>
    Private Property SensorInterface_Target As Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrasatecTargets
        Get
            If _SensorInterface_Target Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrasatecTargets)() Then
                        _SensorInterface_Target = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrasatecTargets)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Target
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrasatecTargets)
            _SensorInterface_Target = value
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern as SensorInterface_Target. Messen uses it for the supported parameter
    ''' list, BeginMeasure and EndMeasure, and Messung_abbrechen reads its state. When it stays
    ''' Nothing, Messen's calls throw and end in its exception handler.
    ''' </summary>
    Private Property SensorInterface_Measurement As Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurement
        Get
            If _SensorInterface_Measurement Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurement)() Then
                        _SensorInterface_Measurement = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurement)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Measurement
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurement)
            _SensorInterface_Measurement = value
        End Set
    End Property

    ''' <summary>
    ''' Servo interface, fetched the same way. Anfahren and Messung_abbrechen skip all servo work
    ''' when it is Nothing, so an instrument without this interface turns nothing and records no
    ''' error there.
    ''' </summary>
    Private Property SensorInterface_Servo As Brimeto.Brasatec.Interfaces.Servo.IBrasatecServo
        Get
            If _SensorInterface_Servo Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.Servo.IBrasatecServo)() Then
                        _SensorInterface_Servo = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.Servo.IBrasatecServo)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Servo
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.Servo.IBrasatecServo)
            _SensorInterface_Servo = value
        End Set
    End Property

    ''' <summary>
    ''' Track-light interface. Both track-light methods treat Nothing as nothing to do: switching
    ''' returns 0 and the status reads as off.
    ''' </summary>
    Private Property SensorInterface_Tracklight As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecTrackLight
        Get
            If _SensorInterface_Tracklight Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecTrackLight)() Then
                        _SensorInterface_Tracklight = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecTrackLight)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Tracklight
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecTrackLight)
            _SensorInterface_Tracklight = value
        End Set
    End Property

    ''' <summary>
    ''' Joystick interface. Both joystick methods return -1 when it is Nothing, unlike the
    ''' track-light methods, which report success.
    ''' </summary>
    Private Property SensorInterface_Joystick As Brimeto.Brasatec.Interfaces.Joystick.IBrasatecJoystick
        Get
            If _SensorInterface_Joystick Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.Joystick.IBrasatecJoystick)() Then
                        _SensorInterface_Joystick = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.Joystick.IBrasatecJoystick)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Joystick
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.Joystick.IBrasatecJoystick)
            _SensorInterface_Joystick = value
        End Set
    End Property

    ''' <summary>
    ''' Search interface used by Prismensuche and by its completion callback
    ''' Prismensuche_abgeschlossen. The callback calls EndSearch on this same cached instance, so
    ''' the cache must not be cleared while a search runs.
    ''' </summary>
    Private Property SensorInterface_Search As Brimeto.Brasatec.Interfaces.TotalStation.Search.IBrasatecSearch
        Get
            If _SensorInterface_Search Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.Search.IBrasatecSearch)() Then
                        _SensorInterface_Search = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.Search.IBrasatecSearch)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Search
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.TotalStation.Search.IBrasatecSearch)
            _SensorInterface_Search = value
        End Set
    End Property

    ''' <summary>
    ''' Tilt interface read by Neigungssensor_ermittle_Position; without it that method returns
    ''' False.
    ''' </summary>
    Private Property SensorInterface_Tilt As Brimeto.Brasatec.Interfaces.Tilt.IBrasatecTilt
        Get
            If _SensorInterface_Tilt Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.Tilt.IBrasatecTilt)() Then
                        _SensorInterface_Tilt = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.Tilt.IBrasatecTilt)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Tilt
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.Tilt.IBrasatecTilt)
            _SensorInterface_Tilt = value
        End Set
    End Property

    ''' <summary>
    ''' Refraction parameters. PPM_berechnen reads the backing field directly rather than this
    ''' property, so the device values are used only once the field has been filled; otherwise its
    ''' built-in constants apply.
    ''' </summary>
    Private Property SensorInterface_PPMCorrectionParameter As Brimeto.Brasatec.Interfaces.IBrasatecPpmCorrectionParameter
        Get
            If _SensorInterface_PPMCorrectionParameter Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.IBrasatecPpmCorrectionParameter)() Then
                        _SensorInterface_PPMCorrectionParameter = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.IBrasatecPpmCorrectionParameter)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_PPMCorrectionParameter
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.IBrasatecPpmCorrectionParameter)
            _SensorInterface_PPMCorrectionParameter = value
        End Set
    End Property

    ''' <summary>
    ''' Idle-angle interface. Richtung_und_Zenitwinkel_messen reads the current telescope angles
    ''' through it without starting a measurement.
    ''' </summary>
    Private Property SensorInterface_IdleAngles As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecIdleAngles
        Get
            If _SensorInterface_IdleAngles Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecIdleAngles)() Then
                        _SensorInterface_IdleAngles = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecIdleAngles)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_IdleAngles
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecIdleAngles)
            _SensorInterface_IdleAngles = value
        End Set
    End Property

    ''' <summary>
    ''' Face interface used by Lagenwechsel, AktuelleLage and unterstützt_Lagenwechsel.
    ''' </summary>
    Private Property SensorInterface_Face As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecFace
        Get
            If _SensorInterface_Face Is Nothing Then
                Try
                    If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecFace)() Then
                        _SensorInterface_Face = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecFace)()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _SensorInterface_Face
        End Get
        Set(value As Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecFace)
            _SensorInterface_Face = value
        End Set
    End Property
#End Region

#Region "Verbindung"
    'Cache
    Private _Cache_ConnectionState As ConnectionState? = Nothing

    ''' <summary>
    ''' Returns the cached state when there is one; otherwise it asks the helper once and caches the
    ''' answer. After that, only the two event handlers below or Interfaces_im_Cache_leeren change
    ''' it, so the value is only as fresh as the last event. Nearly every public method gates its
    ''' device work on this being Connected.
    ''' </summary>
    <CLSCompliant(False)>
    Public Overloads Function Verbindungsstatus() As ConnectionState
        If _Cache_ConnectionState Is Nothing Then _Cache_ConnectionState = Funktionen_Brimeto_TPSDK.Verbindungsstatus(Sensor)
        Return CType(_Cache_ConnectionState, ConnectionState)
    End Function

    ''' <summary>
    ''' Keeps the cache in step with the library's notifications, so later checks need no device
    ''' round trip.
    ''' </summary>
    Private Sub OnConnectionStatusChanged(ByVal sender As Object, ByVal e As Connection.ConnectionStateChangedEventArgs) Handles Sensor.ConnectionStateChanged
        _Cache_ConnectionState = e.ConnectionState
    End Sub

    ''' <summary>
    ''' On any sensor error, the cache takes the sensor's own current state, which may differ from
    ''' the last change event.
    ''' </summary>
    Private Sub Sensor_ErrorOccurred(ByVal sender As Object, ByVal e As SensorErrorEventArgs) Handles Sensor.ErrorOccurred
        _Cache_ConnectionState = e.Sensor.ConnectionState
    End Sub

    Public Function GetSensorName() As String
        Return Funktionen_Brimeto_TPSDK.GetSensorName(Sensor)
    End Function

    ''' <summary>
    ''' Creates Sensor from the driver DLL at Tachymeter_DLL_Pfad, then builds the connection
    ''' settings from Verbindungsart and the optional first parameter. Returns False when no sensor
    ''' could be created, when the settings helper reports failure, or on any exception, which is
    ''' stored in letzter_Fehler. Must run before TachymeterVerbindung_öffnen, which needs both
    ''' Sensor and _myConnectionSettings.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function Tachymetertreiber_initialisieren(Tachymeter_DLL_Pfad As String, Verbindungsart As Connection.ConnectionType, Optional Verbindungsparameter1 As String = "") As Boolean
        Try
            Sensor = Funktionen_Brimeto_TPSDK.CreateSensor(Tachymeter_DLL_Pfad,
                                                               letzter_Fehler,
                                                               _Driver)
            If Sensor Is Nothing Then Return False

            ' The result is the settings helper's verdict. When it fails, Sensor stays assigned.
            Return Funktionen_Brimeto_TPSDK.ConnectionSettings_initialisieren(Verbindungsart,
                                                                                  Verbindungsparameter1,
                                                                                  Sensor,
                                                                                  _myConnectionSettings,
                                                                                  letzter_Fehler)

        Catch ex As Exception
            letzter_Fehler = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection with the settings prepared during initialisation. Caches are cleared
    ''' first, so every interface, the target and the state are fetched fresh from this connection.
    ''' On failure, the connection is closed again before returning False; that close clears the
    ''' caches once more and hands the driver to the close helper.
    ''' </summary>
    Public Overloads Function TachymeterVerbindung_öffnen() As Boolean
        Interfaces_im_Cache_leeren()

        If Not Funktionen_Brimeto_TPSDK.Verbindung_öffnen(Sensor,
                                                          _myConnectionSettings,
                                                          letzter_Fehler,
                                                          60) Then

            TachymeterVerbindung_schließen()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Resets every per-connection cache, including the tracking interface, current target, lock
    ''' status and connection state, so nothing from a previous session survives. A new cache field
    ''' needs to be added here as well, or it keeps pointing at the old connection.
    ''' </summary>
    Private Sub Interfaces_im_Cache_leeren()
        _SensorInterface_IdleAngles = Nothing
        _SensorInterface_Joystick = Nothing
        _SensorInterface_Measurement = Nothing
        _SensorInterface_PPMCorrectionParameter = Nothing
        _SensorInterface_Search = Nothing
        _SensorInterface_Servo = Nothing
        _SensorInterface_Target = Nothing
        _SensorInterface_Tilt = Nothing
        _SensorInterface_Tracklight = Nothing
        _SensorInterface_Tracking = Nothing
        _SensorInterface_Face = Nothing
        _Cache_AktuellesTarget = Nothing
        _Cache_Lockstatus = Nothing
        _Cache_ConnectionState = Nothing
    End Sub

    ''' <summary>
    ''' Clears the caches before closing, so even if the close helper fails, later calls re-query
    ''' the state instead of trusting a stale Connected.
    ''' </summary>
    Public Overloads Sub TachymeterVerbindung_schließen()
        Interfaces_im_Cache_leeren()
        Funktionen_Brimeto_TPSDK.Verbindung_schließen(Sensor,
                                                         _Driver,
                                                         letzter_Fehler,
                                                         30)
    End Sub
#End Region

#Region "Messen"
    ''' <summary>
    ''' Completion flags written by the asynchronous callbacks below and polled by Messen and
    ''' Prismensuche; each is reset to False right before its operation starts. _Messung_läuft keeps
    ''' Messen from being entered again through Application.DoEvents.
    ''' </summary>
    Private _Messung_läuft As Boolean = False
    Private _Messung_abgeschlossen As Boolean = False
    Private _SetTarget_abgeschlossen As Boolean = False
    Private _Prismensuche_abgeschlossen_Exception As Exception = Nothing
    Private _Prismensuche_abgeschlossen As Boolean = False
    ''' <summary>
    ''' Callback passed to BeginMeasure. It only raises the flag. Messen calls EndMeasure after its
    ''' polling loop sees the flag, so results and exceptions surface there.
    ''' </summary>
    Private Sub Messung_abgeschlossen(ar As IAsyncResult)
        _Messung_abgeschlossen = True
    End Sub
    ''' <summary>
    ''' Callback for BeginSetTarget. As with the measurement, EndSetTarget is left to Messen.
    ''' </summary>
    Private Sub SetTarget_abgeschlossen(ar As IAsyncResult)
        _SetTarget_abgeschlossen = True
    End Sub

    ''' <summary>
    ''' Fills Strecke_gemessen with the slope distance corrected by the prism constant and the
    ''' atmospheric ppm, or with 0 when the container holds no distance; in that case the
    ''' last-measurement prism and ppm fields stay unchanged. The prism constant is added first, and
    ''' the ppm scale is applied to the sum. Example: 100.000 slope, constant -0.0344 and 26 ppm
    ''' give 99.9656 + 99.9656 × 26 / 1,000,000 ≈ 99.9682.
    ''' </summary>
    Private Sub getStrecke(Messdaten As IObservationContainer, ByRef Strecke_gemessen As Double, Optional Messmodus As Parameter.Messmodus = Parameter.Messmodus.IR_Standard_I)
        Strecke_gemessen = 0
        Dim DistanceObs = Messdaten.GetObservation(Of IDistanceObservation)()
        If Not DistanceObs Is Nothing Then
            Strecke_gemessen = DistanceObs.SlopeDistance

            'Addition der Prismenkonstante nur für IR und nicht für NR 
            If Messmodus <> Parameter.Messmodus.RL_Standard_R Then

                ' The constant comes from the prism selected in the settings. With no selection or
                ' a non-numeric constant, nothing is added, and the stored prism name and constant
                ' keep their previous values.
                Dim ausgewähltesPrisma As Parameter.Prisma_aus_XML = gewähltes_Prisma()
                If ausgewähltesPrisma IsNot Nothing Then
                    If IsNumeric(ausgewähltesPrisma.Additionskonstante) Then
                        ' IsNumeric checked the raw string. A comma is replaced by a dot and
                        ' the text is read with the invariant culture, so the result does not
                        ' depend on the current culture. Example: "-0,0344" and "-0.0344" both
                        ' give -0.0344.
                        Dim AK As Double = Double.Parse(ausgewähltesPrisma.Additionskonstante.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                        Strecke_gemessen += AK
                        Tachymeter_letzte_Messung_Prismenkonstante = AK
                        Tachymeter_letzte_Messung_Prismenname = ausgewähltesPrisma.Bezeichnung
                    End If
                End If
            End If

            ' Temperature and pressure come from the special settings. PPM_berechnen returns 0
            ' when the interface manager is closed or the sensor is disconnected, which leaves the
            ' distance unscaled.
            Dim TAPPM = PPM_berechnen(CDbl(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.PPM_Temperatur)),
                                      CDbl(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.PPM_Luftdruck)))

            ' Scales by parts per million of the current value; 0 ppm leaves it unchanged.
            Strecke_gemessen += TAPPM / 1000000 * Strecke_gemessen
            Tachymeter_letzte_Messung_PPM = TAPPM

        End If
    End Sub
    ''' <summary>
    ''' Converts the observed horizontal and vertical angle with Bogenmaß_zu_Gradmaß. Both outputs
    ''' are 0 when the container has no angle observation, so that case looks the same as a real
    ''' reading at zero.
    ''' </summary>
    Private Shared Sub getWinkel(Messdaten As IObservationContainer, ByRef Richtungswinkel As Double, ByRef Zenitwinkel As Double)
        Richtungswinkel = 0
        Zenitwinkel = 0
        Dim AngleObs = Messdaten.GetObservation(Of IAngleObservation)()
        If Not AngleObs Is Nothing Then
            Richtungswinkel = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(AngleObs.Angles.HorizontalAngle)
            Zenitwinkel = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(AngleObs.Angles.VerticalAngle)
        End If
    End Sub

    ''' <summary>
    ''' Releases the prism lock by setting the current target again with a non-locking working mode.
    ''' 3D prisms get NoCompensation; 360 and MultiTrack targets get PLS_2D when supported and
    ''' NoCompensation otherwise. Any other current target is replaced by a new 3D prism target in
    ''' NoCompensation, but only when prism login is supported. Requires a connected sensor, and
    ''' errors go to letzter_Fehler. The result is False on every path.
    ''' </summary>
    Public Function Prisma_ausloggen() As Boolean

        If Not Verbindungsstatus() = ConnectionState.Connected Then Return False

        Try

            Dim BrasatecTargets = SensorInterface_Target
            If BrasatecTargets IsNot Nothing Then
                Dim NewTarget = GetAktuellesTarget()
                If NewTarget IsNot Nothing Then
                    If NewTarget.TargetType = TargetType.Prism3DTarget Then
                        ' The object comes from the target cache and is changed in place, so the
                        ' cache already shows the new working mode before SetTarget returns or any
                        ' TargetChanged event arrives.
                        CType(NewTarget, Targets.IPrismAdvancedTarget).WorkingMode = Targets.WorkingMode.NoCompensation
                        BrasatecTargets.SetTarget(NewTarget)
                    ElseIf NewTarget.TargetType = TargetType.Brimeto360Target Then
                        With CType(NewTarget, Targets.IBrimeto360Target)
                            If .ListSupportedWorkingModes.Contains(Targets.WorkingMode.PLS_2D) Then
                                CType(NewTarget, Targets.IBrimeto360Target).WorkingMode = Targets.WorkingMode.PLS_2D
                            Else
                                CType(NewTarget, Targets.IBrimeto360Target).WorkingMode = Targets.WorkingMode.NoCompensation
                            End If
                        End With
                        BrasatecTargets.SetTarget(NewTarget)
                    ElseIf NewTarget.TargetType = TargetType.BrimetoMultiTrackTarget Then
                        With CType(NewTarget, Targets.IBrimetoMultiTrackTarget)
                            If .ListSupportedWorkingModes.Contains(Targets.WorkingMode.PLS_2D) Then
                                CType(NewTarget, Targets.IBrimetoMultiTrackTarget).WorkingMode = Targets.WorkingMode.PLS_2D
                            Else
                                CType(NewTarget, Targets.IBrimetoMultiTrackTarget).WorkingMode = Targets.WorkingMode.NoCompensation
                            End If
                        End With
                        BrasatecTargets.SetTarget(NewTarget)
                    ElseIf unterstützt_Prisma_einloggen Then
                        'Nicht 360°, 3D oder Brimeto (360 oder Brimeto MultiTrack): Versuchen auszuloggen

                        Dim PrismTarget = CType(BrasatecTargets.CreateTarget(TargetType.Prism3DTarget), Targets.IPrismAdvancedTarget)
                        PrismTarget.WorkingMode = Targets.WorkingMode.NoCompensation
                        BrasatecTargets.SetTarget(PrismTarget)
                    End If
                End If
            End If

        Catch ex As Exception
            letzter_Fehler = ex
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs when the search finishes. EndSearch rethrows a failed or cancelled search. That
    ''' exception is kept for Prismensuche to rethrow in its own call, and the Finally raises the
    ''' flag in every case, so the polling loop always ends.
    ''' </summary>
    Private Sub Prismensuche_abgeschlossen(ar As IAsyncResult)
        Try
            SensorInterface_Search.EndSearch(ar)
        Catch ex As Exception
            _Prismensuche_abgeschlossen_Exception = ex
        Finally
            _Prismensuche_abgeschlossen = True
        End Try
    End Sub

    ''' <summary>
    ''' Maps the CheckID setting for 360 targets: "0" gives DoNotCheckId, "1" gives CheckId, and any
    ''' other text gives CheckRangeOnly.
    ''' </summary>
    Private Shared Function Brimeto360CheckIdMode_aus_Einstellung() As Targets.Brimeto360CheckIdMode
        Select Case Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.BRIMETO_CheckIDModus)
            Case "0"
                Return Targets.Brimeto360CheckIdMode.DoNotCheckId
            Case "1"
                Return Targets.Brimeto360CheckIdMode.CheckId
            Case Else
                Return Targets.Brimeto360CheckIdMode.CheckRangeOnly
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Storing an exception also reports it: the setter builds a German message according to the
    ''' exception type, shows it in a message box and usually writes it to the error log. Nothing,
    ''' and the exception already stored, are ignored, so assigning the same instance twice shows
    ''' only one dialog. Cancellations, thread aborts and busy-sensor errors are stored without a
    ''' dialog, because they leave the message empty.
    ''' </summary>
    Public Property letzter_Fehler As Exception
        Get
            Return _letzter_Fehler
        End Get
        Set(value As Exception)
            If value IsNot Nothing AndAlso value IsNot _letzter_Fehler Then
                _letzter_Fehler = value

                Dim Mess As String = String.Empty
                ' Measurement errors add one line for each failure flag that is set.
                If TypeOf value Is InvalidMeasurementException Then
                    Dim Exept As InvalidMeasurementException = CType(value, InvalidMeasurementException)
                    Mess = "Fehler bei der Messung:" & Environment.NewLine & Environment.NewLine
                    Mess &= Exept.Message & Environment.NewLine & Environment.NewLine
                    If Exept.IsStdDevNotReached Then Mess &= "StdDevNotReached" & Environment.NewLine
                    If Exept.IsTiltOutOfRange Then Mess &= "Bitte stellen Sie sicher, dass das Gerät gerade steht (Neigungswinkel außerhalb der Toleranz)." & Environment.NewLine
                    If Exept.IsWrongTargetDistance Then Mess &= "Ungültige Entfernung zum Ziel."
                ElseIf TypeOf value Is NoTargetException OrElse
                    value.Message.Contains("(2002)") OrElse
                    value.Message.Contains("(2007)") OrElse
                    value.Message.Contains("Target not found") OrElse
                    value.Message.Contains("(305)") Then
                    ' Reached for NoTargetException, or for any exception whose message contains
                    ' one of the listed codes or "Target not found".
                    Mess = "Prisma nicht gefunden!" & Environment.NewLine & Environment.NewLine
                    Mess &= value.Message & Environment.NewLine & Environment.NewLine
                    Mess &= "Bitte stellen Sie sicher, dass sich das aktuell eingestellte Prisma (ggf. ID beachten) in einer zulässigen Entfernung befindet und nicht verdeckt wird."
                ElseIf TypeOf value Is TargetLostException Then
                    Dim Exept As TargetLostException = CType(value, TargetLostException)
                    Mess = "Prisma verloren:" & Environment.NewLine & Environment.NewLine
                    Mess &= Exept.Message & Environment.NewLine & Environment.NewLine
                    Mess &= "Bitte stellen Sie sicher, dass keine Hindernisse die Sicht zum Prisma einschränken."
                ElseIf Not TypeOf value Is Brimeto.Brasatec.OperationCanceledException AndAlso
                    Not TypeOf value Is ThreadAbortException AndAlso
                    Not TypeOf value Is SensorBusyException Then

                    ' Every remaining type shows the raw message and its stack trace. Code (1034)
                    ' on a radio connection also points the user to the configured radio COM port.
                    Mess = "Das Tachymeter hat einen Fehler zurückgemeldet:" & Environment.NewLine & Environment.NewLine
                    Mess &= value.Message

                    If Mess.Contains("(1034)") Then
                        If Parameter.Verbindung.Verbindungsart = Parameter.Verbindung.eVerbindungsart.Funk Then
                            Mess &= Environment.NewLine & Environment.NewLine
                            Mess &= "Bitte prüfen Sie ggf. den eingestellten Funk-COM-Port (COM" & Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.BRIMETO_Funk_COM_Port) & ")!"
                        End If
                    End If

                    Mess &= Environment.NewLine & Environment.NewLine
                    Mess &= value.StackTrace

                End If

                ' An empty message means one of the silent types above; then nothing is shown or
                ' logged.
                If Mess <> String.Empty Then
                    NorbeTia.Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen(Mess, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                    ' The dialog still appears for these field conditions, but they are kept out
                    ' of the error log file.
                    Dim loggen As Boolean = True
                    If Mess.Contains("E_NoTarget") OrElse
                        Mess.Contains("TargetNotFound") OrElse
                        Mess.Contains("E_TargetLost") OrElse
                        Mess.Contains("E_Timeout") Then loggen = False

                    If loggen Then NorbeTia.Basis.Funktionen.Fehler_Log_Datei_schreiben(value, "BRIMETO TPSDK", False)

                End If
            End If

        End Set
    End Property
    Private _letzter_Fehler As Exception

    ''' <summary>
    ''' Turns the instrument toward a point. In Hz_V mode both angles are sent; otherwise only the
    ''' horizontal angle is sent. Angles are converted with Gradmaß_zu_Bogenmaß, and dStrecke is not
    ''' read. Without a servo interface nothing happens and no error is recorded; errors from the
    ''' turn go to letzter_Fehler.
    ''' </summary>
    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        If Not SchnittstellenManager_Öffnen(True) Then Exit Sub
        Statusmeldung(eStatusmeldung.Punkt_anfahren)
        Try
            If Not SensorInterface_Servo Is Nothing Then
                If Parameter.Sollwertabsteckung_Interpretiert = Parameter.eSollwertabsteckung.Hz_V_anfahren Then


                    Dim TO_Parameter = CType(SensorInterface_Servo.CreateTurnToParameter(Servo.TurnToParameterType.Angle), Servo.ITurnToParameterAngle)
                    TO_Parameter.Angles = New SphericalAngles(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(dRichtung),
                                                                 NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(dZenit))

                    SensorInterface_Servo.TurnTo(TO_Parameter)
                Else

                    Dim TO_Parameter = CType(SensorInterface_Servo.CreateTurnToParameter(Servo.TurnToParameterType.HorizontalAngle), Servo.ITurnToParameterHorizontalAngle)
                    TO_Parameter.HorizontalAngle = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(dRichtung)

                    SensorInterface_Servo.TurnTo(TO_Parameter)
                End If
            End If
        Catch ex As Exception
            letzter_Fehler = ex
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Measures direction, zenith angle and, except in angle-only mode, slope distance. The steps
    ''' are: build the measurement settings, select or reuse a target that fits the mode, lock onto
    ''' the prism when needed, start the measurement and poll for completion, then convert the
    ''' results. Outputs are zeroed first, so any False return leaves 0 in all three. Returns False
    ''' when disconnected, when a measurement is already running, on a timeout or on any error.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        If Not SchnittstellenManager_Öffnen(True) Then Return False
        Statusmeldung(eStatusmeldung.Messung_erfolgt)

        dStrecke = 0
        dRichtung = 0
        dZenit = 0

        If Not Verbindungsstatus() = ConnectionState.Connected Then Return False
        ' Application.DoEvents in the loops below can dispatch a second Messen call; this flag
        ' turns it away.
        If _Messung_läuft Then Return False

        Try
            _Messung_läuft = True

            'Messung vorbereiten

            Dim Measurement_Settings As MeasurementSettings
            ' Angle-only measurements send no parameters. All other modes request angle and
            ' distance with parameters built from Messmodus_Infrarot.
            If Messmodus = Parameter.Messmodus.Winkel_W Then
                Measurement_Settings = New MeasurementSettings(MeasurementType.AngleOnly)
            Else
                Dim Measurementparameters As New List(Of IMeasurementParameter)
                Try
                    ' Only parameter types that the device lists for AngleAndDistance are
                    ' configured. An exception while building them is swallowed, and the
                    ' measurement goes ahead with whatever parameters were collected so far,
                    ' possibly none.
                    For Each Measurementparameter As MeasurementParameterType In SensorInterface_Measurement.ListSupportedMeasurementParameterTypes(MeasurementType.AngleAndDistance)
                        Select Case Measurementparameter

                            Case MeasurementParameterType.DistancePrecision
                                Dim PrecisionParam = CType(SensorInterface_Measurement.CreateMeasurementParameter(MeasurementParameterType.DistancePrecision), Observations.IMeasurementParameterDistancePrecision)
                                ' Target standard deviation. Standard mode keeps 0.003 unless the
                                ' device minimum is larger (a minimum of 0.005 gives 0.005); fast
                                ' mode takes the device maximum; other modes keep 0.003. The
                                ' parameter is sent only when it differs from the value the device
                                ' reports.
                                Dim StdDev As Double = 0.003
                                Select Case Messmodus_Infrarot
                                    Case eMessmodus_Infrarot.Standard
                                        If PrecisionParam.StandardDeviationMinLimit > StdDev Then StdDev = PrecisionParam.StandardDeviationMinLimit
                                    Case eMessmodus_Infrarot.Schnell
                                        StdDev = PrecisionParam.StandardDeviationMaxLimit
                                End Select
                                If PrecisionParam.StandardDeviation <> StdDev Then
                                    PrecisionParam.StandardDeviation = StdDev
                                    Measurementparameters.Add(PrecisionParam)
                                End If

                            Case MeasurementParameterType.MeasurementMode
                                ' The mode parameter is always sent. For modes other than Standard
                                ' and Schnell, it carries whatever Mode the library created it
                                ' with.
                                Dim ModeParam = CType(SensorInterface_Measurement.CreateMeasurementParameter(MeasurementParameterType.MeasurementMode), Observations.IMeasurementParameterMode)
                                Select Case Messmodus_Infrarot
                                    Case eMessmodus_Infrarot.Standard
                                        ModeParam.Mode = MeasurementMode.Precise
                                    Case eMessmodus_Infrarot.Schnell
                                        ModeParam.Mode = MeasurementMode.Fast
                                End Select
                                Measurementparameters.Add(ModeParam)

                        End Select
                    Next
                Catch ex As Exception
                End Try
                Measurement_Settings = New MeasurementSettings(MeasurementType.AngleAndDistance, Measurementparameters)
            End If

            'Target auswählen oder erzeugen, falls noch nicht vorhanden

            _SetTarget_abgeschlossen = False
            ' The flag reset above and this handle belong to the asynchronous SetTarget further
            ' down.
            Dim ar_Target As IAsyncResult = Nothing
            Dim BrasatecTargets = SensorInterface_Target
            Dim New_Target As Targets.ITarget = Nothing

            ' The current target is read once, from the cache or the device. A failure is ignored
            ' and counts as no current target, which makes each branch below create a new one.
            Dim cur_Target As Targets.ITarget = Nothing
            Try
                cur_Target = GetAktuellesTarget()
            Catch ex As Exception

            End Try

            ' Chooses the target by mode. Angle-only and reflectorless use a laser-pointer target
            ' when the device lists one, otherwise a direct-reflex target, but keep a current
            ' target of either type. Prism modes build a target from the selected prism when login
            ' is supported, otherwise a plain PrismTarget. In each branch New_Target ends as
            ' Nothing when the current target already matches, so SetTarget is skipped.
            Select Case Messmodus
                Case Parameter.Messmodus.Winkel_W, Parameter.Messmodus.RL_Standard_R

                    'Winkelmessung und reflektorlose
                    'Wenn bereits ein Target für passiv gesetzt ist, dann kein neues setzen

                    If cur_Target Is Nothing OrElse (cur_Target.TargetType <> TargetType.DirectReflexTarget AndAlso cur_Target.TargetType <> TargetType.LaserPointerTarget) Then
                        If BrasatecTargets.ListSupportedTargetTypes.Contains(TargetType.LaserPointerTarget) Then
                            New_Target = BrasatecTargets.CreateTarget(TargetType.LaserPointerTarget)
                        Else
                            New_Target = BrasatecTargets.CreateTarget(TargetType.DirectReflexTarget)
                        End If
                    End If

                Case Else

                    If unterstützt_Prisma_einloggen Then
                        'Messung am Prisma
                        Dim aP = gewähltes_Prisma()
                        Dim ID_des_Prisma As String = String.Empty
                        If Not aP Is Nothing AndAlso Not String.IsNullOrEmpty(aP.ID) Then
                            ID_des_Prisma = aP.ID.Trim

                            If ID_des_Prisma <> String.Empty Then
                                If Not IsNumeric(ID_des_Prisma) Then ID_des_Prisma = String.Empty
                            End If
                        End If

                        If String.IsNullOrWhiteSpace(ID_des_Prisma) Then
                            New_Target = BrasatecTargets.CreateTarget(TargetType.Prism3DTarget)
                            With CType(New_Target, Targets.IPrismAdvancedTarget)
                                ' With automatic login, LockTarget is requested when the target
                                ' supports it. Without that support, or without automatic login,
                                ' the prism is measured with NoCompensation.
                                If automatisch_Einloggen Then
                                    If .IsSupported(Targets.WorkingMode.LockTarget) Then
                                        .WorkingMode = Targets.WorkingMode.LockTarget
                                    Else
                                        .WorkingMode = Targets.WorkingMode.NoCompensation
                                    End If
                                Else
                                    .WorkingMode = Targets.WorkingMode.NoCompensation
                                End If
                            End With
                            'Prüfen, ob Target schon passt

                            If Not cur_Target Is Nothing AndAlso cur_Target.TargetType = TargetType.Prism3DTarget Then
                                ' A current 3D prism with the same working mode is kept, which
                                ' saves the SetTarget round trip.
                                If CType(cur_Target, Targets.IPrismAdvancedTarget).WorkingMode = CType(New_Target, Targets.IPrismAdvancedTarget).WorkingMode Then
                                    New_Target = Nothing
                                End If
                            End If

                        Else
                            'ID vorhanden
                            If BrasatecTargets.ListSupportedTargetTypes.Contains(TargetType.BrimetoMultiTrackTarget) Then
                                ' MultiTrack is used instead of the 360 target whenever the device
                                ' lists it.
                                New_Target = BrasatecTargets.CreateTarget(TargetType.BrimetoMultiTrackTarget)
                                With CType(New_Target, Targets.IBrimetoMultiTrackTarget)
                                    ' The MultiTrack target only distinguishes "0" (no ID
                                    ' check) from everything else (check ID). The 360 target
                                    ' uses the three-way mapping in
                                    ' Brimeto360CheckIdMode_aus_Einstellung.
                                    Select Case Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.BRIMETO_CheckIDModus)
                                        Case "0"
                                            .CheckIdMode = Targets.BrimetoMultiTrackCheckIdMode.DoNotCheckId
                                        Case Else
                                            .CheckIdMode = Targets.BrimetoMultiTrackCheckIdMode.CheckId
                                    End Select
                                    ' CInt rounds a numeric ID, so "12.6" becomes 13.
                                    .TargetId = CInt(ID_des_Prisma)

                                    ' Without automatic login and without PLS_2D support,
                                    ' WorkingMode keeps the value the target was created with.
                                    If automatisch_Einloggen Then
                                        .WorkingMode = Targets.WorkingMode.LockTarget
                                    ElseIf .ListSupportedWorkingModes.Contains(Targets.WorkingMode.PLS_2D) Then
                                        .WorkingMode = Targets.WorkingMode.PLS_2D
                                    End If

                                End With

                                If Not cur_Target Is Nothing AndAlso cur_Target.TargetType = TargetType.BrimetoMultiTrackTarget Then
                                    With CType(cur_Target, Targets.IBrimetoMultiTrackTarget)
                                        ' Only the three fields set above are compared; when all
                                        ' match, the current target is reused.
                                        If .CheckIdMode = CType(New_Target, Targets.IBrimetoMultiTrackTarget).CheckIdMode AndAlso
                                            .TargetId = CType(New_Target, Targets.IBrimetoMultiTrackTarget).TargetId AndAlso
                                            .WorkingMode = CType(New_Target, Targets.IBrimetoMultiTrackTarget).WorkingMode Then

                                            New_Target = Nothing
                                        End If
                                    End With
                                End If

                            Else

                                ' Devices without MultiTrack get a 360 target. It uses the
                                ' three-way CheckID mapping, and its working mode is LockTarget
                                ' with automatic login and PLS_2D otherwise, without a support
                                ' check.
                                New_Target = BrasatecTargets.CreateTarget(TargetType.Brimeto360Target)
                                With CType(New_Target, Targets.IBrimeto360Target)
                                    .CheckIdMode = Brimeto360CheckIdMode_aus_Einstellung()

                                    .TargetId = CInt(ID_des_Prisma)

                                    If automatisch_Einloggen Then
                                        .WorkingMode = Targets.WorkingMode.LockTarget
                                    Else
                                        .WorkingMode = Targets.WorkingMode.PLS_2D
                                    End If
                                End With

                                If Not cur_Target Is Nothing AndAlso cur_Target.TargetType = TargetType.Brimeto360Target Then
                                    With CType(cur_Target, Targets.IBrimeto360Target)
                                        If .CheckIdMode = CType(New_Target, Targets.IBrimeto360Target).CheckIdMode AndAlso
                                            .TargetId = CType(New_Target, Targets.IBrimeto360Target).TargetId AndAlso
                                            .WorkingMode = CType(New_Target, Targets.IBrimeto360Target).WorkingMode Then

                                            New_Target = Nothing
                                        End If
                                    End With
                                End If


                            End If

                        End If
                    Else
                        ' Without prism login support, a current PrismTarget is reused as it is.
                        If cur_Target Is Nothing OrElse cur_Target.TargetType <> TargetType.PrismTarget Then
                            New_Target = BrasatecTargets.CreateTarget(TargetType.PrismTarget)
                        End If
                    End If
            End Select

            'SetTarget ausführen und abwarten
            If Not New_Target Is Nothing Then
                ' SetTarget runs asynchronously while the UI keeps processing messages. After 30
                ' seconds, Messen gives up and returns False, and the Finally clears
                ' _Messung_läuft. A failed target change is rethrown by EndSetTarget into the
                ' outer handler.
                ar_Target = BrasatecTargets.BeginSetTarget(New_Target, AddressOf SetTarget_abgeschlossen, Nothing)
                Dim sw = New Stopwatch
                sw.Start()
                While Not _SetTarget_abgeschlossen
                    Thread.Sleep(10)
                    Application.DoEvents()
                    If sw.ElapsedMilliseconds > 30000 Then Return False
                End While
                BrasatecTargets.EndSetTarget(ar_Target)
            End If

            ' Only infrared standard measurements with both prism login and automatic login search
            ' for the prism first, and only while no lock is reported. A search result other than
            ' 0 (error, not found or cancelled) ends the measurement with False.
            If unterstützt_Prisma_einloggen AndAlso Messmodus = Parameter.Messmodus.IR_Standard_I Then
                If automatisch_Einloggen Then
                    If Not Lockstatus() Then
                        If Prismensuche(ePrismensucheModus.Standard) <> 0 Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' Reflectorless results carry no prism constant, so the stored constant is set to 0;
            ' getStrecke does not add one in this mode.
            If Messmodus = Parameter.Messmodus.RL_Standard_R Then
                Tachymeter_letzte_Messung_Prismenkonstante = 0
            End If

            'Messung starten
            _Messung_abgeschlossen = False

            ' Completion is signalled through Messung_abgeschlossen, whose flag is reset just
            ' before the start.
            Dim ar_Mess = SensorInterface_Measurement.BeginMeasure(Measurement_Settings, AddressOf Messung_abgeschlossen, Nothing)

            Dim sw_end = New Stopwatch
            sw_end.Start()

            ' Timeout in seconds: 120 for reflectorless, 30 for every other mode.
            Dim Timeoutwert As Integer = 30
            Select Case Messmodus
                Case Parameter.Messmodus.RL_Standard_R
                    Timeoutwert = 120
            End Select

            While Not _Messung_abgeschlossen
                Thread.Sleep(10)
                Application.DoEvents()

                ' On timeout the running measurement is cancelled before the dialog. EndMeasure is
                ' not called, and the outputs stay 0.
                If sw_end.ElapsedMilliseconds > Timeoutwert * 1000 Then

                    sw_end.Stop()
                    sw_end.Reset()
                    Messung_abbrechen()
                    NorbeTia.Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Timeout aufgetreten:" & Environment.NewLine & Environment.NewLine &
                                                  "Die Messung wurde abgebrochen.",
                                                   MessageBoxButtons.OK,
                                                   MessageBoxDefaultButton.Button1,
                                                   MessageBoxIcon.Error,
                                                   MessageBoxDefaultButton.Button3)
                    Return False
                End If
            End While
            ' EndMeasure returns the observation container or rethrows the measurement error,
            ' which then reaches the handler below.
            Dim result = SensorInterface_Measurement.EndMeasure(ar_Mess)
            getStrecke(result, dStrecke, Messmodus)
            getWinkel(result, dRichtung, dZenit)

        Catch ex As Exception
            ' In angle-only mode, a busy sensor or a missing passive target returns False without
            ' storing the error, so no dialog appears. All other errors, in any mode, go to
            ' letzter_Fehler.
            Select Case Messmodus
                Case Parameter.Messmodus.Winkel_W
                    'Wenn bereits eine Messung läuft oder derzeit kein Target für die passive Messung ausgewählt ist nicht als Fehlermeldung zurükmelden

                    If Not TypeOf ex Is SensorBusyException AndAlso Not TypeOf ex Is NoTargetException Then
                        letzter_Fehler = ex
                    End If

                Case Else

                    letzter_Fehler = ex

            End Select

            Return False

        Finally
            ' Runs on every exit, including the timeout returns, so a later call is not locked
            ' out.
            _Messung_läuft = False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Return codes: -1 when the interface manager cannot open or the device call fails, and 0
    ''' otherwise, including when disconnected or when the device has no track light.
    ''' </summary>
    Public Overrides Function Tracklight_An_Aus(Einschalten As Boolean) As Integer
        If Not SchnittstellenManager_Öffnen(True) Then Return -1 'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return 0 'Verbindung getrennt

        Try
            If Not SensorInterface_Tracklight Is Nothing Then
                If Einschalten Then
                    SensorInterface_Tracklight.SetTrackLightState(Global.Brimeto.Brasatec.Interfaces.TotalStation.TrackLightState.Enabled)
                Else
                    SensorInterface_Tracklight.SetTrackLightState(Global.Brimeto.Brasatec.Interfaces.TotalStation.TrackLightState.Disabled)
                End If
            End If
        Catch ex As Exception
            letzter_Fehler = ex
            Return -1 'Unspezifischer Fehler
        End Try

        Return 0 'OK
    End Function
    ''' <summary>
    ''' True only when the device reports Enabled. A missing interface, a disconnected sensor or an
    ''' error all read as False; errors are also stored.
    ''' </summary>
    Public Overrides Function Tracklight_Status() As Boolean
        If Not SchnittstellenManager_Öffnen(True) Then Return False 'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return False 'Verbindung getrennt

        Try
            If Not SensorInterface_Tracklight Is Nothing Then
                If SensorInterface_Tracklight.GetTrackLightState = Global.Brimeto.Brasatec.Interfaces.TotalStation.TrackLightState.Enabled Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            letzter_Fehler = ex
        End Try
        Return False 'Unspezifischer Fehler
    End Function
    ''' <summary>
    ''' Switching on returns 0 without any device call; movement starts only when
    ''' Joystick_Geschwindigkeit_ändern sends non-zero speeds. Switching off needs a connection and
    ''' the joystick interface and stops any running turn.
    ''' </summary>
    Public Overrides Function Joystick_An_Aus(Einschalten As Boolean) As Integer
        If Not SchnittstellenManager_Öffnen(True) Then Return -1 'Schnittstelle nicht geöffnet

        If Einschalten Then
            Return 0
        End If


        If Not Verbindungsstatus() = ConnectionState.Connected Then Return -1 'Verbindung getrennt


        Try
            If SensorInterface_Joystick Is Nothing Then Return -1 'Schnittstelle Joystick nicht vorhanden

            If Not Einschalten Then
                SensorInterface_Joystick.StopJoystick()
            End If


        Catch ex As Exception
            letzter_Fehler = ex
            Return -1 'Unspezifischer Fehler
        End Try

        Return 0 'OK
    End Function
    ''' <summary>
    ''' Scales H and V by a percentage of the device's maximum speed taken from the joystick speed
    ''' setting, then starts or stops the joystick. Example: a setting of 50 with MaximumSpeed 2
    ''' gives a factor of 1, so H = -0.4 sends -0.4. A setting of 0 or below becomes 1 percent, and
    ''' results above MaximumSpeed are capped by the check after the scaling. A non-numeric or
    ''' unreadable setting leaves both speeds as the library created them.
    ''' </summary>
    Public Overrides Function Joystick_Geschwindigkeit_ändern(H As Double, V As Double) As Integer      'H,V im Bereich -1 bis 1
        If Not SchnittstellenManager_Öffnen(True) Then Return -1 'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return -1 'Verbindung getrennt

        Try
            If SensorInterface_Joystick Is Nothing Then Return -1 'Schnittstelle Joystick nicht vorhanden
            Dim Joystick As Joystick.IJoystickTurnVariableDirection =
                             CType(SensorInterface_Joystick.CreateTurn(Global.Brimeto.Brasatec.Interfaces.Joystick.JoystickTurnType.VariableDirection), Joystick.IJoystickTurnVariableDirection)

            Try
                Dim es = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Joystick_Geschwindigkeit_BRIMETO)
                If IsNumeric(es) Then
                    Dim Faktor As Double = CType(es, Integer)
                    If Faktor <= 0 Then Faktor = 1 : If Faktor > 100 Then Faktor = 100
                    Faktor = Faktor * Joystick.MaximumSpeed / 100
                    If Faktor > Joystick.MaximumSpeed Then Faktor = Joystick.MaximumSpeed
                    Joystick.VerticalSpeed = V * Faktor
                    Joystick.HorizontalSpeed = H * Faktor
                End If
            Catch ex As Exception

            End Try

            ' When both speeds are zero, the joystick is stopped instead of started with a zero
            ' turn.
            If Joystick.VerticalSpeed = 0 AndAlso Joystick.HorizontalSpeed = 0 Then
                SensorInterface_Joystick.StopJoystick()
            Else
                SensorInterface_Joystick.StartJoystick(Joystick)
            End If

        Catch ex As Exception
            letzter_Fehler = ex
            Return -1 'Unspezifischer Fehler
        End Try

        Return 0 'OK
    End Function
    ''' <summary>
    ''' Runs a standard prism search and reports the lock state rather than the search result: 0
    ''' when Lockstatus is True, -1 otherwise.
    ''' </summary>
    Public Overrides Function auf_Prisma_einloggen() As Integer
        Prismensuche(ePrismensucheModus.Standard)
        If Not Lockstatus() Then Return -1     'Nicht eingeloggt
        Return 0   'ok

    End Function
    ''' <summary>
    ''' Einschalten is not read. Both requests release the lock through Prisma_ausloggen, whose
    ''' result is ignored, and the method returns True whenever the interface manager opens.
    ''' </summary>
    Public Overrides Function ATR_Lock_An_Aus(Einschalten As Boolean) As Boolean
        If Not SchnittstellenManager_Öffnen(True) Then Return False 'Schnittstelle nicht geöffnet
        Prisma_ausloggen()
        Return True
    End Function

    ''' <summary>
    ''' Sets up the target for a prism search from the selected prism. It works like the target
    ''' choice in Messen but with its own rules: MultiTrack targets never check the ID, and they get
    ''' LockTarget only when automatic login is on and supported; 360 targets always get LockTarget;
    ''' without an ID, the 3D prism gets LockTarget whenever it is supported, regardless of
    ''' automatic login. The target is set synchronously, and only when it differs from the current
    ''' one. Nothing happens without a targets interface.
    ''' </summary>
    Public Sub Prisma_für_Prismensuche_einstellen()
        'Target setzen

        Dim BrasatecTargets = SensorInterface_Target
        If Not BrasatecTargets Is Nothing Then

            Dim aP = gewähltes_Prisma()
            Dim ID_des_Prisma As String = String.Empty
            If Not aP Is Nothing AndAlso Not String.IsNullOrEmpty(aP.ID) Then
                ID_des_Prisma = aP.ID.Trim

                If ID_des_Prisma <> String.Empty Then
                    If Not IsNumeric(ID_des_Prisma) Then ID_des_Prisma = String.Empty
                End If
            End If

            ' Exceptions from reading or setting the target are not caught here. Inside
            ' Prismensuche they reach its handler and give -1, or -2 for the library's
            ' cancellation exception.
            Dim cur_Target = GetAktuellesTarget()
            Dim New_Target As Targets.ITarget = Nothing

            If Not String.IsNullOrWhiteSpace(ID_des_Prisma) Then
                'ID Vorhanden

                If BrasatecTargets.ListSupportedTargetTypes.Contains(TargetType.BrimetoMultiTrackTarget) Then
                    New_Target = BrasatecTargets.CreateTarget(TargetType.BrimetoMultiTrackTarget)
                    With CType(New_Target, Targets.IBrimetoMultiTrackTarget)

                        .CheckIdMode = BrimetoMultiTrackCheckIdMode.DoNotCheckId

                        .TargetId = CInt(ID_des_Prisma)

                        If automatisch_Einloggen AndAlso
                            .ListSupportedWorkingModes.Contains(Targets.WorkingMode.LockTarget) Then
                            .WorkingMode = Targets.WorkingMode.LockTarget
                        ElseIf .ListSupportedWorkingModes.Contains(Targets.WorkingMode.PLS_2D) Then
                            .WorkingMode = Targets.WorkingMode.PLS_2D
                        Else
                            .WorkingMode = Targets.WorkingMode.NoCompensation
                        End If

                    End With

                    If Not cur_Target Is Nothing AndAlso cur_Target.TargetType = TargetType.BrimetoMultiTrackTarget Then
                        With CType(cur_Target, Targets.IBrimetoMultiTrackTarget)
                            If .CheckIdMode = CType(New_Target, Targets.IBrimetoMultiTrackTarget).CheckIdMode AndAlso
                                .TargetId = CType(New_Target, Targets.IBrimetoMultiTrackTarget).TargetId AndAlso
                                .WorkingMode = CType(New_Target, Targets.IBrimetoMultiTrackTarget).WorkingMode Then

                                New_Target = Nothing
                            End If
                        End With
                    End If

                Else

                    New_Target = BrasatecTargets.CreateTarget(TargetType.Brimeto360Target)
                    With CType(New_Target, Targets.IBrimeto360Target)
                        .CheckIdMode = Brimeto360CheckIdMode_aus_Einstellung()

                        .TargetId = CInt(ID_des_Prisma)

                        .WorkingMode = Targets.WorkingMode.LockTarget
                    End With

                    If Not cur_Target Is Nothing AndAlso cur_Target.TargetType = TargetType.Brimeto360Target Then
                        With CType(cur_Target, Targets.IBrimeto360Target)
                            If .CheckIdMode = CType(New_Target, Targets.IBrimeto360Target).CheckIdMode AndAlso
                                .TargetId = CType(New_Target, Targets.IBrimeto360Target).TargetId AndAlso
                                .WorkingMode = CType(New_Target, Targets.IBrimeto360Target).WorkingMode Then

                                New_Target = Nothing
                            End If
                        End With
                    End If

                End If

            Else
                'Keine ID- Prisma einloggen

                New_Target = BrasatecTargets.CreateTarget(TargetType.Prism3DTarget)
                With CType(New_Target, Targets.IPrismAdvancedTarget)
                    If .IsSupported(Targets.WorkingMode.LockTarget) Then
                        .WorkingMode = Targets.WorkingMode.LockTarget
                    Else
                        .WorkingMode = Targets.WorkingMode.NoCompensation
                    End If
                End With

                If Not cur_Target Is Nothing AndAlso cur_Target.TargetType = TargetType.Prism3DTarget AndAlso
                    CType(cur_Target, Targets.IPrismAdvancedTarget).WorkingMode = CType(New_Target, Targets.IPrismAdvancedTarget).WorkingMode Then

                    New_Target = Nothing
                End If

            End If
            If Not New_Target Is Nothing Then

                BrasatecTargets.SetTarget(New_Target)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Either cancels a running search (Abbrechen) or runs a relative-angle search. For a search,
    ''' it clamps the sector settings to the device limits, sets up the target, starts BeginSearch
    ''' and polls every 50 ms until the callback reports completion. A user cancel request through
    ''' Tachymeter_Prismensuche_abbrechen stops the search and returns -3, a search that the device
    ''' ends as cancelled returns -2, and other errors are stored and return -1.
    ''' </summary>
    Public Overrides Function Prismensuche(Modus As ePrismensucheModus) As Integer  '0: OK; -1: Fehler oder keine Verbindung zum Tachymeter; -2: nicht gefunden; -3: manuell abgebrochen
        If Not SchnittstellenManager_Öffnen(True) Then Return -1 'Schnittstelle nicht geöffnet
        Statusmeldung(eStatusmeldung.Prisma_suchen)

        If Not Verbindungsstatus() = ConnectionState.Connected Then Return -1 'Verbindung getrennt

        Try

            ' Abbrechen only sends CancelSearch and returns 0; it does not wait for the search
            ' callback.
            If Modus = ePrismensucheModus.Abbrechen Then
                If Not SensorInterface_Search Is Nothing Then
                    SensorInterface_Search.CancelSearch()
                End If
                Return 0
            End If

            If SensorInterface_Search Is Nothing Then Return -1

            Dim SuchParams As Search.ISearchParameterRelativeAngles = CType(SensorInterface_Search.CreateParameter(Search.SearchParameterType.RelativeAngles), Search.ISearchParameterRelativeAngles)
            Try
                ' The horizontal sector comes from the settings, is converted with
                ' Gradmaß_zu_Bogenmaß and is clamped into the device range. With limits of 0.1 and
                ' 3.0, a converted 5.0 is sent as 3.0. An unreadable setting falls back to the
                ' maximum.
                Dim H As Double = CDbl(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(CDbl(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_H))))
                If H < SuchParams.HorizontalAngleMinimum Then
                    SuchParams.HorizontalAngle = SuchParams.HorizontalAngleMinimum
                ElseIf H > SuchParams.HorizontalAngleMaximum Then
                    SuchParams.HorizontalAngle = SuchParams.HorizontalAngleMaximum
                Else
                    SuchParams.HorizontalAngle = H
                End If
            Catch ex As Exception
                SuchParams.HorizontalAngle = SuchParams.HorizontalAngleMaximum
            End Try
            Try
                ' The vertical sector uses the same clamping and the same fallback to the maximum.
                Dim V As Double = CDbl(NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(CDbl(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_V))))
                If V < SuchParams.VerticalAngleMinimum Then
                    SuchParams.VerticalAngle = SuchParams.VerticalAngleMinimum
                ElseIf V > SuchParams.VerticalAngleMaximum Then
                    SuchParams.VerticalAngle = SuchParams.VerticalAngleMaximum
                Else
                    SuchParams.VerticalAngle = V
                End If
            Catch ex As Exception
                SuchParams.VerticalAngle = SuchParams.VerticalAngleMaximum
            End Try


            ' Sets the target for the selected prism before BeginSearch. A cancel request pending
            ' at this point returns -3 without starting the search.
            Prisma_für_Prismensuche_einstellen()
            If Tachymeter_Prismensuche_abbrechen Then Return -3

            'Suche ausführen
            _Prismensuche_läuft = True
            ' The flags are reset right before BeginSearch, so a completion or exception left over
            ' from an earlier search cannot end or fail this loop.
            Tachymeter_Prismensuche_abbrechen = False
            _Prismensuche_abgeschlossen = False
            _Prismensuche_abgeschlossen_Exception = Nothing
            SensorInterface_Search.BeginSearch(SuchParams, AddressOf Prismensuche_abgeschlossen, Nothing)
            'Für die Abfrage von Tachymeter_Prismensuche_abbrechen kein TachymeterEventSpooler verwendet, da BeginSearch von EndeSearch bzw. CancelSearch kommt und es egtl. nie zu einem TimeOut kommen kann 
            While Not _Prismensuche_abgeschlossen

                Threading.Thread.Sleep(50)
                Application.DoEvents()
                ' The request flag is cleared, and the nested Abbrechen call sends CancelSearch.
                ' The loop is left without waiting, and the callback still runs later and sets the
                ' completion flag.
                If Tachymeter_Prismensuche_abbrechen Then
                    Tachymeter_Prismensuche_abbrechen = False
                    Prismensuche(ePrismensucheModus.Abbrechen)
                    Return -3
                End If
            End While
            ' An exception captured in the callback is rethrown here, so the handler below
            ' classifies it like any other.
            If Not _Prismensuche_abgeschlossen_Exception Is Nothing Then Throw _Prismensuche_abgeschlossen_Exception

        Catch ex As Exception
            ' The library's cancellation exception is treated as "not found" (-2) and is not
            ' stored, so no dialog appears. Any other exception is stored and gives -1.
            If Not TypeOf ex Is Brimeto.Brasatec.OperationCanceledException Then
                letzter_Fehler = ex
                Return -1 'Unspezifischer Fehler
            Else
                Return -2 'Target Not Found
            End If
        Finally
            ' Cleared on every exit. The nested Abbrechen call passes through here too and clears
            ' it before the outer call returns.
            _Prismensuche_läuft = False
        End Try

        Return 0 'OK
    End Function
    ''' <summary>
    ''' True while Prismensuche is inside its search section; Messung_abbrechen uses it to decide
    ''' whether a search needs cancelling.
    ''' </summary>
    Public Overrides ReadOnly Property Prismensuche_läuft As Boolean
        Get
            Return _Prismensuche_läuft
        End Get
    End Property
    Private _Prismensuche_läuft As Boolean = False

    Public Overrides Sub Prismensuche_abbrechen()
        Prismensuche(ePrismensucheModus.Abbrechen)
    End Sub
    ''' <summary>
    ''' Returns -1 when the interface manager cannot open; otherwise it returns the value from the
    ''' helper, which is also given letzter_Fehler.
    ''' </summary>
    Public Overrides Function Batteriestatus() As Double
        If Not SchnittstellenManager_Öffnen(True) Then Return -1
        Return Funktionen_Brimeto_TPSDK.Batteriestatus(Sensor, letzter_Fehler)
    End Function
    ''' <summary>
    ''' Switches the laser pointer by way of a reflectorless target. When the device lists
    ''' LaserPointerTarget, that type is used with OperationMode on or off; otherwise a
    ''' DirectReflexTarget is used with UseLaserPointer. A current target of the right type is
    ''' changed in place and set again; any other target, such as a locked prism, is replaced.
    ''' Returns 0 also when disconnected or without a targets interface, and -1 on errors.
    ''' </summary>
    Public Overrides Function Laserpointer_An_Aus(Einschalten As Boolean) As Integer
        If Not SchnittstellenManager_Öffnen(True) Then Return -1 'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return 0 'Verbindung getrennt

        Try
            'Target setzen
            Dim BrasatecTargets = SensorInterface_Target
            If Not BrasatecTargets Is Nothing Then
                Dim myTarget = GetAktuellesTarget()
                If SensorInterface_Target.ListSupportedTargetTypes.Contains(TargetType.LaserPointerTarget) Then
                    If myTarget Is Nothing OrElse Not myTarget.TargetType = TargetType.LaserPointerTarget Then
                        Dim LaserTarget = CType(BrasatecTargets.CreateTarget(TargetType.LaserPointerTarget), Targets.ILaserPointerAdvancedTarget)
                        LaserTarget.OperationMode = If(Einschalten, Targets.LaserPointerOperationMode.On, Targets.LaserPointerOperationMode.Off)
                        BrasatecTargets.SetTarget(LaserTarget)
                    Else
                        With CType(myTarget, Targets.ILaserPointerAdvancedTarget)
                            .OperationMode = If(Einschalten, Targets.LaserPointerOperationMode.On, Targets.LaserPointerOperationMode.Off)
                            BrasatecTargets.SetTarget(myTarget)
                        End With
                    End If
                Else
                    If myTarget Is Nothing OrElse Not myTarget.TargetType = TargetType.DirectReflexTarget Then
                        Dim ReflexTarget = CType(BrasatecTargets.CreateTarget(TargetType.DirectReflexTarget), Targets.IDirectReflexTarget)
                        ReflexTarget.UseLaserPointer = Einschalten
                        BrasatecTargets.SetTarget(ReflexTarget)
                    Else
                        CType(myTarget, Targets.IDirectReflexTarget).UseLaserPointer = Einschalten
                        BrasatecTargets.SetTarget(myTarget)
                    End If
                End If
            End If

        Catch ex As Exception
            letzter_Fehler = ex
            Return -1 'Unspezifischer Fehler
        End Try

        Return 0 'OK
    End Function
    ''' <summary>
    ''' Reads the pointer state from the current target only; a prism or any other target type reads
    ''' as off.
    ''' </summary>
    Public Overrides Function Laserpointer_Status() As Boolean
        If Not SchnittstellenManager_Öffnen(True) Then Return False 'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return False 'Verbindung getrennt

        Try
            If Not SensorInterface_Target Is Nothing Then
                Dim Target As Targets.ITarget = GetAktuellesTarget()
                If Not Target Is Nothing Then
                    If Target.TargetType = TargetType.DirectReflexTarget Then
                        Return CType(Target, Targets.IDirectReflexTarget).UseLaserPointer
                    ElseIf Target.TargetType = TargetType.LaserPointerTarget Then
                        Return CType(Target, Targets.ILaserPointerAdvancedTarget).OperationMode = Targets.LaserPointerOperationMode.On
                    End If
                End If
            End If
        Catch ex As Exception
            letzter_Fehler = ex
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Guards against re-entry while a tilt read is in progress.
    ''' </summary>
    Private _Neigungssensor_ermittle_Position_läuft As Boolean = False

    ''' <summary>
    ''' Reads the tilt as cross and length inclination. It requires that the interface manager's
    ''' last receive succeeded, that the manager opens and that the sensor is connected. Valid and
    ''' still-stabilising readings are accepted and scaled by 20, so a trunnion reading of 0.001
    ''' returns 0.02. Any other state or a missing tilt interface returns False, and busy-sensor
    ''' errors are dropped without storing.
    ''' </summary>
    Public Overrides Function Neigungssensor_ermittle_Position(ByRef CrossIncline As Double, ByRef LengthIncline As Double) As Boolean
        If _Neigungssensor_ermittle_Position_läuft Then Return False
        If Not SchnittstellenManager_empfange_Daten_letzter_Status Then Return False
        If Not SchnittstellenManager_Öffnen(True) Then Return False  'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return False 'Verbindung getrennt

        Try
            _Neigungssensor_ermittle_Position_läuft = True
            If Not SensorInterface_Tilt Is Nothing Then
                Dim tiltData As Tilt.LevelTilt = SensorInterface_Tilt.GetTilt()
                If Not tiltData Is Nothing Then
                    Select Case tiltData.State
                        Case Tilt.TiltState.DataIsValid, Tilt.TiltState.Stabilizing
                            Dim CF = 20
                            CrossIncline = tiltData.Trunnion * CF
                            LengthIncline = tiltData.Sighting * CF
                            Return True
                    End Select
                End If
            End If
        Catch ex As Exception
            If Not TypeOf ex Is SensorBusyException Then
                letzter_Fehler = ex
            End If
        Finally
            _Neigungssensor_ermittle_Position_läuft = False
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Lock status and current target caches. Both are filled on first read and afterwards replaced
    ''' only by TargetChanged events, and both are cleared with the other connection caches.
    ''' </summary>
    Private _Cache_Lockstatus As Boolean? = Nothing
    Private _Cache_AktuellesTarget As Targets.ITarget = Nothing

    ''' <summary>
    ''' Each target change reported by the device refreshes both caches from the event's target, so
    ''' Lockstatus needs no device call.
    ''' </summary>
    Private Sub OnTargetChanged(sender As Object, e As Targets.TargetChangedEventArgs) Handles _SensorInterface_Target.TargetChanged
        _Cache_Lockstatus = LockstatusAnhandTarget(e.Target)
        _Cache_AktuellesTarget = e.Target
    End Sub
    ''' <summary>
    ''' Returns the cached target and asks the device only while the cache is empty, so a device
    ''' that reports no target is asked again on every call. Reading SensorInterface_Target here
    ''' also attaches OnTargetChanged, after which the cache follows the device's events. Returns
    ''' Nothing without a targets interface.
    ''' </summary>
    Private Function GetAktuellesTarget() As Targets.ITarget
        If _Cache_AktuellesTarget Is Nothing Then
            Dim Targets = SensorInterface_Target
            If Not Targets Is Nothing Then
                _Cache_AktuellesTarget = Targets.GetTarget
            End If
        End If
        Return _Cache_AktuellesTarget
    End Function

    ''' <summary>
    ''' Locked means a 3D prism, 360 or MultiTrack target whose State is Ok, with all three read
    ''' through the IPrismAdvancedTarget cast. Every other target type, and Nothing, count as not
    ''' locked.
    ''' </summary>
    Private Function LockstatusAnhandTarget(tmp As Targets.ITarget) As Boolean
        If Not tmp Is Nothing Then
            If tmp.TargetType = TargetType.Prism3DTarget Then
                Return CType(tmp, Targets.IPrismAdvancedTarget).State = Targets.TargetState.Ok
            ElseIf tmp.TargetType = TargetType.Brimeto360Target Then
                Return CType(tmp, Targets.IPrismAdvancedTarget).State = Targets.TargetState.Ok
            ElseIf tmp.TargetType = TargetType.BrimetoMultiTrackTarget Then
                Return CType(tmp, Targets.IPrismAdvancedTarget).State = Targets.TargetState.Ok
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns the cached lock state. When the cache is empty and the sensor is connected, the
    ''' state is computed once from the current target; a device without the targets interface
    ''' caches False. Errors are stored and return False without filling the cache, so the next call
    ''' tries again.
    ''' </summary>
    Public Overrides Function Lockstatus() As Boolean
        'Schnittstelle unterstützt
        Try
            If _Cache_Lockstatus Is Nothing Then
                'Cache ist noch nicht gefüllt

                If Verbindungsstatus() <> ConnectionState.Connected Then Return False 'damit kann man nicht weiterarbeiten

                If CType(Sensor, IBrasatecInterfaceProvider).IsSupported(Of Targets.IBrasatecTargets)() Then
                    ' Reading the property here makes sure the targets interface is cached and
                    ' OnTargetChanged attached before the state is first computed.
                    Dim Targets = SensorInterface_Target
                    _Cache_Lockstatus = LockstatusAnhandTarget(GetAktuellesTarget())
                Else
                    _Cache_Lockstatus = False
                End If
            End If

            Return CType(_Cache_Lockstatus, Boolean)

        Catch ex As Exception
            letzter_Fehler = ex
        End Try
        Return False
    End Function
    Public Overrides Function ist_verbunden() As Boolean
        Return Verbindungsstatus() = ConnectionState.Connected
    End Function
    ''' <summary>
    ''' Atmospheric correction in whole ppm: the first constant minus the second constant times
    ''' Luftdruck over (273.16 + Temperatur), rounded to 0 decimals. With the built-in constants, 20
    ''' and 1013.25 give 274.41 - 79.39 × 1013.25 / 293.16 ≈ 0.01, which rounds to 0; 30 and 950
    ''' give about 25.6, which rounds to 26. Returns 0 when the interface manager is closed or the
    ''' sensor is disconnected.
    ''' </summary>
    Public Function PPM_berechnen(Temperatur As Double, Luftdruck As Double) As Double
        If Not SchnittstellenManager_Öffnen(True) Then Return 0 'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return 0 'Verbindung getrennt


        Dim atmospheric As Double = 274.41
        Dim carrier As Double = 79.39

        ' Device values replace the defaults only when the correction interface is already in the
        ' cache field; this method reads the field directly and never starts the lazy fetch.
        If Not _SensorInterface_PPMCorrectionParameter Is Nothing Then
            atmospheric = _SensorInterface_PPMCorrectionParameter.RefractiveIndex
            carrier = _SensorInterface_PPMCorrectionParameter.CarrierWaveLength
        End If

        Return NorbeTia.Basis.Funktionen.Runden(atmospheric - carrier * Luftdruck / (273.16 + Temperatur), 0)
    End Function
    ''' <summary>
    ''' Reads the current telescope direction and zenith angle without starting a measurement. Any
    ''' error, and a missing idle-angle interface, return False without storing the error, so no
    ''' dialog appears.
    ''' </summary>
    Public Overrides Function Richtung_und_Zenitwinkel_messen(ByRef Richtung As Double, ByRef Zenit As Double) As Boolean
        If Not SchnittstellenManager_empfange_Daten_letzter_Status Then Return False
        If Not SchnittstellenManager_Öffnen(True) Then Return False  'Schnittstelle nicht geöffnet
        If Not Verbindungsstatus() = ConnectionState.Connected Then Return False 'Verbindung getrennt


        Try
            If Not SensorInterface_IdleAngles Is Nothing Then
                Dim Winkel As SphericalAngles = SensorInterface_IdleAngles.GetIdleAngles
                Richtung = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Winkel.HorizontalAngle)
                Zenit = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Winkel.VerticalAngle)
                Return True
            End If
        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns an empty string when the interface manager cannot open; otherwise it returns the
    ''' helper's name for Sensor.
    ''' </summary>
    Public Function SensorName() As String
        If Not SchnittstellenManager_Öffnen(True) Then Return String.Empty 'Schnittstelle nicht geöffnet
        Return GetSensorName()
    End Function
    ''' <summary>
    ''' Stops whatever is running, in order: a prism search, a pending turn, then a measurement.
    ''' Each step has its own handler, so a failure in one still lets the others run; failures only
    ''' break into an attached debugger. Does nothing when disconnected. _Messung_läuft is cleared
    ''' whenever a measurement interface exists, so Messen can start again.
    ''' </summary>
    Public Overrides Sub Messung_abbrechen()
        If Not Verbindungsstatus() = ConnectionState.Connected Then Exit Sub

        Try
            If _Prismensuche_läuft Then
                Prismensuche_abbrechen()
            End If
        Catch
            If Debugger.IsAttached Then Debugger.Break()
        End Try

        Try
            If Not SensorInterface_Servo Is Nothing Then
                ' The turn is cancelled only while the servo reports TurnToState.Unknown; other
                ' states leave it alone.
                If SensorInterface_Servo.TurnToState = Servo.TurnToState.Unknown Then
                    SensorInterface_Servo.CancelTurnTo()
                End If
            End If
        Catch
            If Debugger.IsAttached Then Debugger.Break()
        End Try

        If Not SensorInterface_Measurement Is Nothing Then
            Try
                ' The local flag is checked as well, so a measurement started by Messen is
                ' cancelled even when the device state reads neither Measuring nor Active.
                If SensorInterface_Measurement.MeasurementState = Observations.MeasurementState.Measuring OrElse
                   SensorInterface_Measurement.MeasurementState = Observations.MeasurementState.Active OrElse
                   _Messung_läuft Then

                    SensorInterface_Measurement.CancelMeasure()
                End If
            Catch
                If Debugger.IsAttached Then Debugger.Break()
            End Try

            _Messung_läuft = False
        End If
    End Sub

#Region "Trackingmode"

    ''' <summary>
    ''' Tracking interface, fetched on demand by Trackingmodus_einschalten rather than through a
    ''' lazy property, and cleared with the other caches. Being WithEvents, it attaches the
    ''' observation handler below when it is assigned.
    ''' </summary>
    Private WithEvents _SensorInterface_Tracking As Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecTracking
    ''' <summary>
    ''' Every tracking observation overwrites the three tracking values. Because getStrecke defaults
    ''' to IR_Standard_I, the distance gets the same prism and ppm correction as an infrared
    ''' measurement in Messen. Exceptions are swallowed here.
    ''' </summary>
    Private Sub _TrackingInterface_NewTrackingObservations(ByVal sender As Object, ByVal e As TrackingObservationsEventArgs) Handles _SensorInterface_Tracking.NewTrackingObservations
        Try
            Dim mes = e.GetMeasurement
            getStrecke(mes, _Trackingmodus_S)
            getWinkel(mes, _Trackingmodus_R, _Trackingmodus_Z)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Latest tracking distance; like the direction and zenith below it, it reads 0 until an
    ''' observation arrives after tracking is switched on, and again after it is switched off.
    ''' </summary>
    Public Overrides ReadOnly Property Trackingmodus_S As Double
        Get
            Return _Trackingmodus_S
        End Get
    End Property
    Private _Trackingmodus_S As Double = 0
    Public Overrides ReadOnly Property Trackingmodus_R As Double
        Get
            Return _Trackingmodus_R
        End Get
    End Property
    Private _Trackingmodus_R As Double = 0
    Public Overrides ReadOnly Property Trackingmodus_Z As Double
        Get
            Return _Trackingmodus_Z
        End Get
    End Property
    Private _Trackingmodus_Z As Double = 0
    ''' <summary>
    ''' Starts continuous tracking. It locks onto the prism first if needed, showing a wait dialog,
    ''' fetches the tracking interface on first use, starts tracking and waits up to 5 seconds for a
    ''' first non-zero distance. Returns True only when that distance has arrived.
    ''' _Trackingmodus_aktiv is set once StartTracking succeeds, even if no distance arrives in
    ''' time, so a second call then returns True at once.
    ''' </summary>
    Public Overrides Function Trackingmodus_einschalten() As Boolean
        If Not SchnittstellenManager_Öffnen(True) Then Return False  'Schnittstelle nicht geöffnet
        If _Trackingmodus_aktiv Then Return True 'Tracking ist bereits aktiv

        'Sicherstellen, dass Target definiert ist

        _Trackingmodus_S = Nothing
        ' Assigning Nothing to a Double stores 0. The wait loop below watches the distance for
        ' leaving 0.
        _Trackingmodus_R = Nothing
        _Trackingmodus_Z = Nothing

        If Not Lockstatus() Then
            NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(Parameter.ParentForm, 1, "Trackingmodus", "Prisma suchen / einloggen...", True, False)
            ' A failed login closes the dialog and returns before tracking starts.
            If auf_Prisma_einloggen() <> 0 Then
                NorbeTia.Basis.Funktionen.WarteDialogSchließen()
                Return False
            End If
            NorbeTia.Basis.Funktionen.WarteDialogSchließen()
        End If


        Try

            If _SensorInterface_Tracking Is Nothing Then
                If CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecTracking)() Then
                    _SensorInterface_Tracking = CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).GetInterface(Of Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecTracking)()
                Else
                    Return False
                End If
            End If

            _SensorInterface_Tracking.StartTracking(Brimeto.Brasatec.Interfaces.TotalStation.Observations.TrackingMode.Default)

        Catch ex As Exception
            letzter_Fehler = ex
            Return False 'Unspezifischer Fehler
        End Try


        _Trackingmodus_aktiv = True

        Dim sw = New Stopwatch
        sw.Start()

        ' Polls every 50 ms while processing UI messages, so the observation handler can fill the
        ' distance. A real distance of exactly 0 looks the same as no data.
        While _Trackingmodus_S = Nothing
            Application.DoEvents()
            Thread.Sleep(50)
            If sw.ElapsedMilliseconds > 5000 Then Exit While
        End While

        sw.Stop()
        Return Not _Trackingmodus_S = Nothing
    End Function
    Private _Trackingmodus_aktiv As Boolean = False

    ''' <summary>
    ''' Stops tracking if it was started here. The flag is cleared first, so a repeated call returns
    ''' at once. After StopTracking comes a 250 ms pause, and the values are zeroed afterwards, so
    ''' anything written by observations arriving during the pause is cleared too. Returns True even
    ''' when stopping failed; the error is stored.
    ''' </summary>
    Public Overrides Function Trackingmodus_ausschalten() As Boolean
        If Not _Trackingmodus_aktiv Then Return True

        _Trackingmodus_aktiv = False
        Try

            If Verbindungsstatus() = ConnectionState.Connected Then
                If Not _SensorInterface_Tracking Is Nothing Then
                    _SensorInterface_Tracking.StopTracking()
                End If
            End If

        Catch ex As Exception
            letzter_Fehler = ex
        End Try

        Thread.Sleep(250)
        _Trackingmodus_S = Nothing
        _Trackingmodus_R = Nothing
        _Trackingmodus_Z = Nothing
        Return True
    End Function

#End Region
    ''' <summary>
    ''' Builds a new list on each read: standard, fast and tracking.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützte_Messmodi_Infrarot() As List(Of Tachymeter_Basis.eMessmodus_Infrarot)
        Get
            Return New List(Of Tachymeter_Basis.eMessmodus_Infrarot) From {Tachymeter_Basis.eMessmodus_Infrarot.Standard, Tachymeter_Basis.eMessmodus_Infrarot.Schnell, Tachymeter_Basis.eMessmodus_Infrarot.Tracking}
        End Get

    End Property

    ''' <summary>
    ''' Changes the face with ChangeFace when the face interface exists. Returns True after the
    ''' call, and False without the interface or on error; errors are stored.
    ''' </summary>
    Public Overrides Function Lagenwechsel() As Boolean

        Try
            If Not SensorInterface_Face Is Nothing Then
                SensorInterface_Face.ChangeFace()
                Return True
            End If
        Catch ex As Exception
            letzter_Fehler = ex
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Maps the device face: left is Lage1 and right is Lage2. Any other value, a missing interface
    ''' or an error gives unbekannt.
    ''' </summary>
    Public Overrides Function AktuelleLage() As eMöglicheLagen
        Try
            If Not SensorInterface_Face Is Nothing Then
                Select Case SensorInterface_Face.GetFace
                    Case InstrumentFace.FaceLeft
                        Return eMöglicheLagen.Lage1
                    Case InstrumentFace.FaceRight
                        Return eMöglicheLagen.Lage2
                End Select
            End If
        Catch ex As Exception
            letzter_Fehler = ex
        End Try
        Return eMöglicheLagen.unbekannt
    End Function
    ''' <summary>
    ''' While connected, a face change needs Anfahren support, the face interface and more than one
    ''' supported face. When disconnected or without a sensor, it falls back to unterstützt_Anfahren
    ''' alone.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Lagenwechsel As Boolean
        Get
            If Not Sensor Is Nothing AndAlso Verbindungsstatus() = ConnectionState.Connected Then
                Return unterstützt_Anfahren AndAlso
                    CType(Sensor, Brimeto.Brasatec.IBrasatecInterfaceProvider).IsSupported(Of Brimeto.Brasatec.Interfaces.TotalStation.IBrasatecFace)() AndAlso
                    SensorInterface_Face.ListSupportedInstrumentFaces.Count > 1
            End If
            Return unterstützt_Anfahren
        End Get
    End Property

End Class
