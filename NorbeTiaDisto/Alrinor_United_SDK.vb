' Adapts the Alrinor SDK to the Disto_Basis interface. It keeps one shared SDK object, scans for
' range finders by name, connects to one device and passes its distance readings and connection
' changes on to the base class. Each entry point, InitialisiereVerbindung and Gerätesuche, first
' tears down any earlier device and SDK through SchließeVerbindung and then recreates the SDK, so
' every scan starts on a fresh instance. Connection state flows from the device's
' ConnectionStateChanged event through Verbindungsstatus_aktualisieren into the base class status
' values. DataReceived writes each distance reply into Messwert.
Imports Alrinor.Sdk
Imports Alrinor.Sdk.Common.Public
Imports Alrinor.Sdk.Common.Public.Communication.Request.Request.Measurements
Imports Alrinor.Sdk.Common.Public.Communication.Response.Response
Imports Alrinor.Sdk.Common.Public.Communication.Response.Response.RangeFinderButtonEventArgs
Imports Alrinor.Sdk.Common.Public.Device
Imports Alrinor.Sdk.Common.Public.Device.EventArgs
Imports Alrinor.Sdk.Common.Public.Enums

Public Class Alrinor_United_SDK
    Inherits Disto_Basis
    ''' <summary>
    ''' Shared across every instance of this class, so closing one connection disposes the SDK for
    ''' all of them; Nothing means the SDK has not been created yet or has been disposed.
    ''' </summary>
    Private Shared _SDK As AlrinorSdk = Nothing
    Public Overrides ReadOnly Property Distotyp As eDistotypen
        Get
            Return eDistotypen.Alrinor_United_SDK
        End Get
    End Property
    ''' <summary>
    ''' WithEvents rewires the two handlers below whenever this field is reassigned, and setting it
    ''' to Nothing detaches them.
    ''' </summary>
    Private WithEvents _Device As IDevice
    ''' <summary>
    ''' Only DistanceBluetoothResponse replies update Messwert; other response types are ignored.
    ''' </summary>
    Private Sub _Device_DataReceived(sender As Object, e As Communication.Response.IResponse) Handles _Device.DataReceived
        If TypeOf e Is DistanceBluetoothResponse Then
            With CType(e, DistanceBluetoothResponse)
                Messwert = .Distance.ConvertedValue
            End With
        End If

    End Sub

    ''' <summary>
    ''' A missing device, or any exception while reading its state, counts as not connected.
    ''' </summary>
    Public Overrides Function Verbunden() As Boolean
        Try
            If _Device IsNot Nothing Then Return _Device.ConnectionState = ConnectionState.Connected
        Catch ex As Exception
        End Try
        Return False
    End Function
    Private Sub _Device_ConnectionStateChanged(sender As Object, e As ConnectionStateChangedEventArgs) Handles _Device.ConnectionStateChanged
        Verbindungsstatus_aktualisieren(e.ConnectionState)
    End Sub
    ''' <summary>
    ''' Maps SDK connection states onto the base class states. Without an argument it reads the
    ''' current state from the device, and with no device it reports Getrennt. A state not listed
    ''' below raises no event.
    ''' </summary>
    Private Sub Verbindungsstatus_aktualisieren(Optional ConnectionState As ConnectionState? = Nothing)

        If _Device Is Nothing Then
            OnVerbindungsstatus_geändert(eVerbindungsstatus.Getrennt)
        Else
            If ConnectionState Is Nothing Then ConnectionState = _Device.ConnectionState
            If ConnectionState = Enums.ConnectionState.Reconnecting OrElse
               ConnectionState = Enums.ConnectionState.Connecting Then
                OnVerbindungsstatus_geändert(eVerbindungsstatus.WirdVerbunden)
            ElseIf ConnectionState = Enums.ConnectionState.Connected Then
                OnVerbindungsstatus_geändert(eVerbindungsstatus.Verbunden)
            ElseIf ConnectionState = Enums.ConnectionState.Disconnected OrElse
                 ConnectionState = Enums.ConnectionState.InterfaceOffline OrElse
                 ConnectionState = Enums.ConnectionState.LostConnection Then
                OnVerbindungsstatus_geändert(eVerbindungsstatus.Getrennt)
            ElseIf ConnectionState = Enums.ConnectionState.Disconnecting Then
                OnVerbindungsstatus_geändert(eVerbindungsstatus.WirdGetrennt)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Connects to the first available device whose Name matches exactly. It returns False if the
    ''' SDK is gone, if no match appears within about 10 s, or if connecting takes longer than 15 s.
    ''' </summary>
    Public Overrides Async Function InitialisiereVerbindung(Gerätename As String) As Task(Of Boolean)
        ' Disposing first makes initialisiereSDK create a new SDK, since it only builds one when
        ' _SDK is Nothing.
        Await SchließeVerbindung()
        Await initialisiereSDK()
        Try
            OnVerbindungsstatus_geändert(eVerbindungsstatus.Suche)
            _SDK.DeviceManager.StartScanning()
            Return Await Task.Run(
                Async Function() As Task(Of Boolean)
                    Dim Z As New Stopwatch
                    Z.Start()
                    ' Polls the device list about every 10 ms; the loop ends only through a
                    ' Return.
                    While True
                        Dim Gerät As IDeviceInfo = Nothing
                        Try
                            If _SDK IsNot Nothing Then
                                Gerät = _SDK.DeviceManager.AvailableDevices.Where(Function(x) x.Name = Gerätename).FirstOrDefault
                            Else
                                Return False
                            End If
                        Catch ex As Exception
                        End Try
                        If Gerät IsNot Nothing Then
                            _Device = Gerät.Device
                            Dim connect As Task(Of ConnectionResult) = Gerät.Device.Connect()

                            ' Task.WhenAny returns whichever task finishes first, so comparing the
                            ' result with connect tells success apart from the 15 s timeout.
                            Dim ergebnis = Await Task.WhenAny(
                        connect,
                        Task.Delay(15000))
                            If ergebnis Is connect Then
                                Dim r As ConnectionResult = connect.Result
                                ' For an IYetiDevice, HID mode is switched off after a successful
                                ' connect and before the result is returned.
                                If r.Connected AndAlso TypeOf _Device Is Alrinor.Sdk.Common.Public.Device.IYetiDevice Then
                                    Await CType(_Device, Alrinor.Sdk.Common.Public.Device.IYetiDevice).HidModeOff
                                End If
                                Return r.Connected
                            Else                                '   Timeout
                                ' On timeout the device is disconnected, but _Device stays
                                ' assigned.
                                Await _Device.Disconnect
                                Return False
                            End If

                        Else
                            ' The 10 s search limit applies only while no device has been found;
                            ' once one is found, the 15 s connect limit applies instead.
                            If Z.Elapsed.TotalSeconds > 10 Then Return False
                            Threading.Thread.Sleep(10)
                        End If
                    End While
                End Function)

        Catch ex As Exception

        Finally
            ' Runs after every outcome, including the Returns inside the lambda, so scanning stops
            ' and the final device state replaces Suche.
            Try
                If _SDK IsNot Nothing Then _SDK.DeviceManager.StopScanning()
            Catch ex As Exception
            End Try
            Verbindungsstatus_aktualisieren()
        End Try
        ' Reached only when an exception was caught above.
        Return False
    End Function

    ''' <summary>
    ''' Releases the device first, then the device manager, then the SDK. Each step swallows its own
    ''' exception so that the later steps still run.
    ''' </summary>
    Public Overrides Async Function SchließeVerbindung() As Task(Of Boolean)
        If _Device IsNot Nothing Then
            Try
                Await _Device.Disconnect
            Catch ex As Exception
            End Try
            _Device = Nothing
        End If
        If _SDK IsNot Nothing Then
            Try
                If _SDK.DeviceManager IsNot Nothing Then Await _SDK.DeviceManager.DisposeAsync
            Catch ex As Exception
            End Try
            Try
                Await _SDK.DisposeAsync
            Catch ex As Exception
            End Try
            _SDK = Nothing
        End If
        Verbindungsstatus_aktualisieren()
        Return True
    End Function

    ''' <summary>
    ''' Does nothing when an SDK already exists. Otherwise it deletes log files next to the
    ''' executing assembly that were not last written today, for example one written yesterday at
    ''' 23:59, and then creates and licenses the SDK.
    ''' </summary>
    Private Async Function initialisiereSDK() As Task(Of Boolean)
        If _SDK Is Nothing Then
            Try
                For Each datei As String In IO.Directory.GetFiles(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "logs-20*.txt")
                    Dim fi As New IO.FileInfo(datei)
                    If fi.LastWriteTime.Year <> Date.Now.Year OrElse
                       fi.LastWriteTime.Month <> Date.Now.Month OrElse
                       fi.LastWriteTime.Day <> Date.Now.Day Then
                        IO.File.Delete(datei)
                    End If
                Next
            Catch ex As Exception
            End Try

            _SDK = Await AlrinorSdk.Create
            _SDK.SetLicenses({"YOUR_ALRINOR_SDK_LICENSE_KEY"})
        End If
        Return True
    End Function

    Public Overrides Async Function Gerätesuche() As Task(Of List(Of String))
        Dim Geräte As New List(Of String)
        Await SchließeVerbindung()
        Await initialisiereSDK()
        Try
            _SDK.DeviceManager.StartScanning()
            Dim z As New Stopwatch
            z.Start()
            ' The scan always lasts the full 10 s and does not end early when devices are found.
            While z.Elapsed.TotalSeconds < 10
                Await Task.Delay(100)
            End While
            _SDK.DeviceManager.StopScanning()
            ' Names are returned in the order AvailableDevices lists them. On any failure, the
            ' names gathered so far are returned, which may be an empty list.
            For Each g In _SDK.DeviceManager.AvailableDevices
                ' Devices that share a name appear only once, and InitialisiereVerbindung would
                ' then pick the first of them.
                If Not Geräte.Contains(g.Name) Then Geräte.Add(g.Name)
            Next

            Try
                ' _SDK is cleared only if DisposeAsync succeeds.
                Await _SDK.DisposeAsync
                _SDK = Nothing
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return Geräte

    End Function
End Class
