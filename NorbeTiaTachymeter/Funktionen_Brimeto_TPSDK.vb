' Shared helpers around the TPSDK driver library. A session starts with CreateSensor, which loads
' a driver assembly through the lazily created DriverManager and returns a sensor and its driver.
' It then runs ConnectionSettings_initialisieren, Verbindung_öffnen and any name, serial number or
' battery queries, and ends with Verbindung_schließen, which disconnects and disposes the driver.
' All state is shared by every caller: the one DriverManager, the Wi-Fi device found for a Wi-Fi
' connection, and the flag that refuses a second connection attempt while one runs. Failures
' mostly come back as Nothing, False, an empty string or -1, with the exception in an optional
' ByRef argument.
Imports NorbeTia.Basis
Imports Brimeto.Brasatec
Imports Brimeto.Brasatec.Interfaces
Imports Brimeto.Brasatec.DriverManagement
Imports Brimeto.Brasatec.Interfaces.SensorProperties
Imports Brimeto.Brasatec.Interfaces.Power
Imports Brimeto.Brasatec.TotalStation
Imports Brimeto.Brasatec.Optical
Imports Brimeto.Brasatec.Connection
Imports Brimeto.Brasatec.Interfaces.TotalStation
Imports Brimeto.Csi.IO
Imports Brimeto.Csi.IO.Win32
Imports Brimeto.Csi.IO.TCPDataTunnel

Public Class Funktionen_Brimeto_TPSDK

#Region "Brimeto BRASATEC-Fehlerbehandlung"
    ''' <summary>
    ''' Kept for the process once created, and every assembly that LoadDriver loads is registered
    ''' with this one instance.
    ''' </summary>
    Private Shared _DriverManager As IDriverManager
    Private Shared ReadOnly Property DriverManager As IDriverManager
        Get
            ' Logging is decided only here, at creation. Turning Logdatei_schreiben on after the
            ' first LoadDriver call never sets DriverLogFilePath.
            If _DriverManager Is Nothing Then
                _DriverManager = New DriverManager(New IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"))

                If Logdatei_schreiben Then
                    If Not IO.Directory.Exists(Logdateipfad) Then IO.Directory.CreateDirectory(Logdateipfad)
                    DriverManagerBase.DriverLogFilePath = Logdateipfad
                End If
            End If
            Return _DriverManager
        End Get
    End Property

    Private Shared _Logdatei_schreiben As Boolean = False
    Public Shared Property Logdatei_schreiben As Boolean
        Set(value As Boolean)
            _Logdatei_schreiben = value
        End Set
        Get
            Return _Logdatei_schreiben
        End Get
    End Property

    ''' <summary>
    ''' Evaluates to the folder "BRASATECLog" under the user's temp path, for example %TEMP%\BRASATECLog.
    ''' </summary>
    Public Shared ReadOnly Property Logdateipfad As String
        Get
            Return IO.Path.Combine(IO.Path.GetTempPath, "BRASATECLog")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Registers the assembly with the shared DriverManager and creates a driver from the first
    ''' registered description. A missing file, an assembly with no drivers (First throws on an
    ''' empty result) or an error in CreateDriver leaves the exception in letzter_Fehler and returns
    ''' Nothing.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function LoadDriver(driverAssemblyPath As String, Optional ByRef letzter_Fehler As Exception = Nothing) As IDriver
        Try
            ' A plain file name resolves to lib\brasatec\Drivers under the application folder. An
            ' absolute path is used as given, because Path.Combine keeps a rooted second argument.
            driverAssemblyPath = IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, _
                                                                  "lib", _
                                                                  "brasatec", _
                                                                  "Drivers"), _
                                                  driverAssemblyPath)

            'Load and register the driver
            Dim driverAssembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(driverAssemblyPath)
            Dim registeredDriverInfo As IDriverInformation = DriverManager.RegisterDriverAssembly(driverAssembly).First()

            Return DriverManager.CreateDriver(registeredDriverInfo)

        Catch ex As Exception
            letzter_Fehler = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Driver comes back ByRef because Verbindung_schließen needs it to remove the sensor and
    ''' dispose the driver. Load errors give Nothing and set letzter_Fehler, but an exception from
    ''' Driver.CreateSensor is not caught here.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function CreateSensor(DLL_Pfad As String, Optional ByRef letzter_Fehler As Exception = Nothing, Optional ByRef Driver As IDriver = Nothing) As ISensor
        Driver = LoadDriver(DLL_Pfad, letzter_Fehler)
        If Driver IsNot Nothing Then
            Return Driver.CreateSensor() 'fehler möglich!
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' A Nothing sensor counts as Disconnected, so the name, serial number and battery helpers
    ''' accept Nothing without a check of their own.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function Verbindungsstatus(Sensor As ISensor) As Brimeto.Brasatec.Connection.ConnectionState
        If Sensor IsNot Nothing Then
            Return Sensor.ConnectionState
        Else
            Return Brimeto.Brasatec.Connection.ConnectionState.Disconnected
        End If
    End Function

    ''' <summary>
    ''' Returns String.Empty unless the sensor is connected and offers both the sensor properties
    ''' interface and a name property, and GetSerialNumber follows the same steps. The sensor must
    ''' implement IBrasatecInterfaceProvider, because DirectCast throws otherwise.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function GetSensorName(Sensor As ISensor) As String
        If Verbindungsstatus(Sensor) = Brimeto.Brasatec.Connection.ConnectionState.Connected Then
            Dim sensorProps As IBrasatecSensorProperties = DirectCast(Sensor, IBrasatecInterfaceProvider).GetInterface(Of IBrasatecSensorProperties)()
            If sensorProps IsNot Nothing Then
                Dim nameProp As ISensorNameProperty = sensorProps.GetProperty(Of ISensorNameProperty)()
                If nameProp IsNot Nothing Then
                    Return nameProp.Value
                End If
            End If
        End If

        Return String.Empty
    End Function

    <CLSCompliant(False)>
    Public Shared Function GetSerialNumber(Sensor As ISensor) As String
        If Verbindungsstatus(Sensor) = Brimeto.Brasatec.Connection.ConnectionState.Connected Then
            Dim sensorProps As IBrasatecSensorProperties = DirectCast(Sensor, IBrasatecInterfaceProvider).GetInterface(Of IBrasatecSensorProperties)()
            If sensorProps IsNot Nothing Then
                Dim snProp As ISensorSerialNumberProperty = sensorProps.GetProperty(Of ISensorSerialNumberProperty)()
                If snProp IsNot Nothing Then
                    Return snProp.Value
                End If
            End If
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the charge as a fraction, or -1 when the sensor is not connected. If the current
    ''' power source is an internal battery, only its level counts. Otherwise all internal batteries
    ''' are averaged, so levels 80 and 60 give 140 / 2 / 100 = 0.7. An exception ends the loop and
    ''' is stored in letzter_Fehler.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function Batteriestatus(Sensor As ISensor, Optional ByRef letzter_Fehler As Exception = Nothing) As Single
        Dim _Batteriestatus As Single = -1

        If Verbindungsstatus(Sensor) = Brimeto.Brasatec.Connection.ConnectionState.Connected Then
            Try
                Dim tempStopWatch As New Stopwatch
                tempStopWatch.Start()
                ' A result of 0 or -1 does not end the loop, so reads repeat without pause until a
                ' value above 0 appears or more than 10 seconds pass. The last value, 0 or -1, is
                ' then returned.
                Do
                    Dim summ As Integer = 0
                    Dim count As Integer = 0
                    If TypeOf DirectCast(Sensor, IBrasatecInterfaceProvider).GetInterface(Of IBrasatecPower).CurrentPowerSource Is IInternalBattery Then
                        summ = CType(DirectCast(Sensor, IBrasatecInterfaceProvider).GetInterface(Of IBrasatecPower).CurrentPowerSource, IInternalBattery).Level
                        count = 1
                    Else
                        For Each bat As IInternalBattery In DirectCast(Sensor, IBrasatecInterfaceProvider).GetInterface(Of IBrasatecPower).GetPowerSources(Of IInternalBattery)()
                            summ += bat.Level
                            count += 1
                        Next
                    End If
                    ' In Visual Basic, / divides as floating point, so integer levels are not
                    ' truncated before the division by 100.
                    _Batteriestatus = If(count > 0, CSng(summ / count / 100), -1) 'Nur mit CSng wird richtig gerundet
                    If _Batteriestatus > 0 Then Exit Do
                    If tempStopWatch.Elapsed.TotalSeconds > 10 Then Exit Do
                Loop
            Catch ex As Exception
                letzter_Fehler = ex
            End Try
        End If

        Return _Batteriestatus
    End Function

    ''' <summary>
    ''' Writes settings for the chosen type into myConnectionSettings and returns True. An unhandled
    ''' type, a Wi-Fi network that is not found or any exception (kept in letzter_Fehler) returns
    ''' False. Radio, TCP/IP and Wi-Fi values come from Parameter, and only the serial case and the
    ''' two socket cases read Verbindungsparameter1.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function ConnectionSettings_initialisieren(Verbindungsart As ConnectionType, Verbindungsparameter1 As String, Sensor As ISensor, ByRef myConnectionSettings As ConnectionSettings, Optional ByRef letzter_Fehler As Exception = Nothing) As Boolean
        Try
            If Verbindungsart = ConnectionType.Bluetooth Then Verbindungsparameter1 = Parameter.Verbindung.Bluetooth_DeviceAddress
            ' Bluetooth has no case below, so it yields settings only when this flag turns it into
            ' LocalRadio or the mock test matches. Otherwise Case Else returns False.
            If Verbindungsart = ConnectionType.Bluetooth And Parameter.Verbindung.Funk_externer_Empfänger Then Verbindungsart = ConnectionType.LocalRadio 'Damit auch die externen FR40 mit NB genutzt werden können
            ' Runs after the other adjustments and overrides them. A sensor whose ToString
            ' contains '.mock' in any letter case, or whose only supported type is None, gets a
            ' parameterless Mock connection.
            If Sensor.ToString.ToLower.Contains(".mock") OrElse (Sensor.ListSupportedConnectionTypes.Count = 1 AndAlso Sensor.ListSupportedConnectionTypes.First = ConnectionType.None) Then Verbindungsart = ConnectionType.Mock
            Select Case Verbindungsart
                ' Local radio needs both parameters in one list: the channel and network ID, and
                ' the serial settings with the radio's COM port number taken from a special
                ' setting.
                Case ConnectionType.LocalRadio
                    Dim LocalRadioParameters As New List(Of IConnectionParameter)()
                    Dim param As IConnectionParameterRadioCommonSettings = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.RadioCommon), IConnectionParameterRadioCommonSettings)
                    param.Channel = CInt(Parameter.Verbindung.Funk_Kanal)
                    param.NetworkId = CInt(Parameter.Verbindung.Funk_NetzwerkID)
                    LocalRadioParameters.Add(param)
                    Dim serParam As IConnectionParameterSerialSettings = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.SerialSettings), IConnectionParameterSerialSettings)
                    serParam.Port = CInt(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.BRIMETO_Funk_COM_Port))
                    LocalRadioParameters.Add(serParam)
                    myConnectionSettings = New ConnectionSettings(Verbindungsart, LocalRadioParameters)

                Case ConnectionType.LocalRadioSocket
                    'Der Betrieb mit einem externen Funkempfänger wurde unterstützt, ist allerdings nun aufgrund der Firmware-Updates nicht mehr möglich.
                    Dim LocalRadioParameters As New List(Of IConnectionParameter)()
                    Dim param As IConnectionParameterRadioCommonSettings = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.RadioCommon), IConnectionParameterRadioCommonSettings)
                    param.Channel = CInt(Parameter.Verbindung.Funk_Kanal)
                    param.NetworkId = CInt(Parameter.Verbindung.Funk_NetzwerkID)
                    LocalRadioParameters.Add(param)
                    Dim bluetoothsocketParam As IConnectionParameterBluetoothSocketSettings = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.BluetoothSocketSettings), IConnectionParameterBluetoothSocketSettings)
                    ' The address arrives as a number string. CULng converts it, and
                    ' BluetoothAddress gives the text form passed to CreateBluetoothParameter. A
                    ' string that CULng cannot convert throws, so the function returns False, and
                    ' the BluetoothSocket case converts the same way.
                    bluetoothsocketParam.BluetoothParameter = bluetoothsocketParam.CreateBluetoothParameter(New InTheHand.Net.BluetoothAddress(CULng(Verbindungsparameter1)).ToString)
                    LocalRadioParameters.Add(bluetoothsocketParam)
                    myConnectionSettings = New ConnectionSettings(Verbindungsart, LocalRadioParameters)

                Case ConnectionType.TCPIP
                    Dim TPSParameters As New List(Of IConnectionParameter)()
                    Dim tpsParam As IConnectionParameterIPSettings = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.IPSettings), IConnectionParameterIPSettings)
                    tpsParam.Host = Parameter.Verbindung.TCP_IP_Adresse
                    tpsParam.Port = Parameter.Verbindung.TCP_IP_Port
                    TPSParameters.Add(tpsParam)
                    myConnectionSettings = New ConnectionSettings(Verbindungsart, TPSParameters)

                ' The shared _WIFI_Device is reset first. The first discovered device whose SSID
                ' equals the stored one is then kept there, so that Verbindung_schließen can
                ' disconnect it later. With no provider or no matching SSID, a message box is
                ' shown and False is returned.
                Case ConnectionType.Wifi
                    _WIFI_Device = Nothing
                    Dim DevMan = New DeviceManager
                    Dim i = DevMan.GetDeviceProvider(Of IWifiDevice)(LinkType.Wifi)
                    If i IsNot Nothing Then
                        For Each d In i.Discover
                            If TypeOf d Is IWifiDevice Then
                                Dim _d = CType(d, IWifiDevice)
                                If _d.SSID = Parameter.Verbindung.WIFI_SSID Then
                                    _WIFI_Device = CType(d, IWifiDevice)
                                    ' Connect runs only when the status is missing or the device
                                    ' is neither connected nor connecting. It receives
                                    ' Application.DoEvents as a callback and a delegate that
                                    ' returns the stored password.
                                    If _d.ConnectionStatus Is Nothing OrElse _d.ConnectionStatus.ConnectionState <> Brimeto.Csi.IO.ConnectionState.Connected AndAlso _d.ConnectionStatus.ConnectionState <> Brimeto.Csi.IO.ConnectionState.Connecting Then
                                        _d.Connect(New ApplicationDoEvents(AddressOf System.Windows.Forms.Application.DoEvents), Function() Parameter.Verbindung.WIFI_Kennwort)
                                    End If

                                    Dim TPSParameters As New List(Of IConnectionParameter)()
                                    Dim tpsParam As IConnectionParameterWifiSettings
                                    tpsParam = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.WifiSettings), IConnectionParameterWifiSettings)
                                    ' The host is the IP address the device reports after Connect,
                                    ' and the port is fixed at 5555. If ConnectionStatus is still
                                    ' Nothing here, this line throws and the function returns
                                    ' False.
                                    tpsParam.Host = _d.ConnectionStatus.IPAddress.ToString
                                    tpsParam.Port = 5555
                                    TPSParameters.Add(tpsParam)
                                    myConnectionSettings = New ConnectionSettings(Verbindungsart, TPSParameters)
                                    Exit For
                                Else
                                    d = Nothing
                                End If
                            End If
                        Next
                    End If
                    If _WIFI_Device Is Nothing Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("WIFI-Verbindung nicht möglich:" & Environment.NewLine & Environment.NewLine & "Es wurde kein Gerät mit der WIFI-SSID '" & Parameter.Verbindung.WIFI_SSID & "' in der Umgebung gefunden.")
                        Return False
                    End If

                Case ConnectionType.Serial  'COM-Port übergeben
                    Dim TPSParameter As IConnectionParameterSerialSettings
                    TPSParameter = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.SerialSettings), IConnectionParameterSerialSettings)
                    ' The 'COM' prefix is removed before CInt, so 'COM3' gives port 3. Replace is
                    ' case-sensitive, so 'com3' makes CInt throw and the function return False.
                    TPSParameter.Port = CInt(Verbindungsparameter1.Replace("COM", String.Empty))
                    myConnectionSettings = New ConnectionSettings(Verbindungsart, TPSParameter)


                Case ConnectionType.BluetoothSocket
                    Dim TPSParameter As IConnectionParameterBluetoothSocketSettings
                    TPSParameter = CType(Sensor.CreateConnectionParameter(ConnectionParameterType.BluetoothSocketSettings), IConnectionParameterBluetoothSocketSettings)
                    TPSParameter.BluetoothParameter = TPSParameter.CreateBluetoothParameter(New InTheHand.Net.BluetoothAddress(CULng(Verbindungsparameter1)).ToString)
                    myConnectionSettings = New ConnectionSettings(Verbindungsart, TPSParameter)

                Case ConnectionType.Mock
                    myConnectionSettings = New ConnectionSettings(Verbindungsart)

                Case ConnectionType.None 'Nur für Auto-Connect
                    myConnectionSettings = New ConnectionSettings(Verbindungsart)

                Case Else
                    Return False
            End Select
            Return True
        Catch ex As Exception
            letzter_Fehler = ex
            Return False
        End Try
    End Function

    Private Shared _WIFI_Device As IWifiDevice = Nothing


    ''' <summary>
    ''' Shared across all sensors, so while one Connect call runs, every other Verbindung_öffnen
    ''' call returns False at once.
    ''' </summary>
    Private Shared _Verbindungsaufbau_läuft As Boolean = False
    ''' <summary>
    ''' Returns True when the sensor reports Connected or Connecting after Connect returns. An
    ''' exception is shown in an error dialog rather than thrown. The flag is cleared on both paths,
    ''' so later attempts are not blocked.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Function Verbindung_öffnen(ByRef Sensor As ISensor, myConnectionSettings As ConnectionSettings, Optional ByRef letzter_Fehler As Exception = Nothing, Optional ByVal Timeout_in_Sekunden As Integer = 60) As Boolean
        If _Verbindungsaufbau_läuft Then Return False
        _Verbindungsaufbau_läuft = True
        Try
            Sensor.Connect(myConnectionSettings)
            _Verbindungsaufbau_läuft = False

            Select Case Sensor.ConnectionState
                Case Brimeto.Brasatec.Connection.ConnectionState.Connected, Brimeto.Brasatec.Connection.ConnectionState.Connecting
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Öffnen der Verbindung!")
            _Verbindungsaufbau_läuft = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each step runs even if the one before fails. First the sensor is disconnected when it is
    ''' Connected, Connecting or Reconnecting, with any error kept in letzter_Fehler. Next the
    ''' shared Wi-Fi device is disconnected for a Wi-Fi sensor, with errors ignored. Last the sensor
    ''' is removed and the driver disposed. Both ByRef arguments end as Nothing. A Nothing sensor
    ''' skips everything, and a non-Nothing sensor needs its driver passed too.
    ''' </summary>
    <CLSCompliant(False)>
    Public Shared Sub Verbindung_schließen(ByRef Sensor As ISensor, ByRef Driver As IDriver, Optional ByRef letzter_Fehler As Exception = Nothing, Optional ByVal Timeout_in_Sekunden As Integer = 30)
        If Sensor IsNot Nothing Then
            Try
                Select Case Sensor.ConnectionState
                    Case Brimeto.Brasatec.Connection.ConnectionState.Connected, Brimeto.Brasatec.Connection.ConnectionState.Connecting, Brimeto.Brasatec.Connection.ConnectionState.Reconnecting
                        Sensor.Disconnect()
                End Select
            Catch ex As Exception
                letzter_Fehler = ex
            End Try

            Try
                If Sensor.ConnectionSettings IsNot Nothing AndAlso Sensor.ConnectionSettings.ConnectionType = ConnectionType.Wifi AndAlso _WIFI_Device IsNot Nothing Then
                    With _WIFI_Device
                        ' _WIFI_Device is cleared only when it was still connected, and otherwise
                        ' it stays until the next Wi-Fi setup resets it.
                        If .ConnectionStatus.ConnectionState = Brimeto.Csi.IO.ConnectionState.Connected Then
                            .Disconnect()
                            _WIFI_Device = Nothing
                        End If
                    End With
                End If
            Catch ex As Exception

            End Try

            ' These calls are outside any Try, so an exception here reaches the caller and the
            ' ByRef variables are not cleared.
            Driver.RemoveSensor(Sensor)
            Driver.Dispose()
            Driver = Nothing
            Sensor = Nothing
        End If
    End Sub

End Class
