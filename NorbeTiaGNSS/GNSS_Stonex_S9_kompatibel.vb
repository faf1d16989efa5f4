' Drives a GNSS receiver through mixed binary frames and text SOUTH commands: opening the device,
' storing an RTK correction profile (Internet NTRIP or phone dial-in), opening and closing the
' correction link, fetching the NTRIP mountpoint list and running a connection test. Most public
' operations funnel into VerbindungAufbauen, which wraps each run in a wait dialog and log
' section, stops background reading, switches into the modem unit, sends its commands and switches
' back. Replies are gathered by polling Lese and matching the text against a Like pattern. After a
' connect, a background thread splits the incoming stream into NMEA sentences in the shared
' _NmeaLines list, coordinated through lesen, LeseNmea and _LeseThread. A small subclass at the
' end supplies type, height offset and battery-query flag for one model.
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Threading
Imports NorbeTia.Schnittstellen
Imports System.ComponentModel
Imports NorbeTia.Basis

Public MustInherit Class GNSS_Stonex_S9_kompatibel : Inherits GNSS_Antenne_Basis

  ''' <summary>
  ''' Read only by the sourcetable loop in Mountpointliste_ermitteln, as the pause between reads.
  ''' </summary>
  Const MilliSecondsWait As Integer = 50 'In dieser Zeit wird gewartet bevor eine Empfangsdaten abgerufen werden
  ''' <summary>
  ''' True only while Verbindungstest runs Antenne_verbinden; it makes the connect path check the
  ''' OPEN reply instead of querying signal strength beforehand.
  ''' </summary>
  Private _Prüfe_Rückgabe_bei_Connect As Boolean = False
  ''' <summary>
  ''' Set at the end of VerbindungAufbauen and by AutoReceive2 when an ICY 200 OK reply is seen.
  ''' </summary>
  Private _Echtzeitkorrekturen_verbunden As Boolean = False

  ''' <summary>
  ''' Shared stop flag for the reader thread; clearing it ends the loop in AutoReceive2 at its next
  ''' check.
  ''' </summary>
  Private lesen As Boolean = True
  ''' <summary>
  ''' Identifies the one reader thread that may keep running; any earlier reader whose thread
  ''' differs from this value leaves its loop.
  ''' </summary>
  Private _LeseThread As Thread
  Private LeseNmea As Boolean = False
  Private LeseICY200OK As Boolean = False

#Region "Antenne"
  Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
    Get
      Return mögliche_Antennentypen.nicht_definiert
    End Get
  End Property

  ''' <summary>
  ''' The disconnect sequence needs the interface still open, so it runs before
  ''' Schnittstelle_schließen; passing True skips it and just closes the interface.
  ''' </summary>
  Public Overloads Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
    If nur_Geräteverbindung_trennen = False Then Echtzeitkorrekturen_trennen()
    Schnittstelle_schließen()
  End Sub

  Public Overrides Sub Antenne_konfigurieren()
    VerbindungAufbauen(False, False, True)
  End Sub

  ''' <summary>
  ''' With nur_Verbindung False only the binary settings frame is sent and the method returns; the
  ''' profile commands and SAVECONFIG run only when nur_Verbindung is True.
  ''' </summary>
  Private Sub Antenne_Konfigurieren_intern(Optional ByVal nur_Verbindung As Boolean = False)
    Einstellungen.Laden()

    If nur_Verbindung = False Then
      ' Height 0, NMEA interval 1 and PDOP limit 10 are fixed here; only the elevation mask comes
      ' from the settings.
      Dim sonstige_Einstellungen As String = getString_sonstige_Einstellungen(0, 1, Einstellungen.ElevationsMaske, 10)
      Dim _HexString As String = ""
      ' Turns "2429D6..." into "0x24 0x29 0xD6 ...", the spaced form used for every binary frame
      ' in this file.
      For i As Integer = 0 To sonstige_Einstellungen.Length - 1 Step 2
        _HexString &= "0x" & sonstige_Einstellungen.Substring(i, 2) & " "
      Next
      Schreibe(_HexString, 500, True)
      Exit Sub
    End If

    Dim _Propertyname As String = String.Empty
    If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then
      'Variante mit Firmware 2.29 nötig
      Schreibe_mit_Rückgabe("SOUTH,MODEGPRS", False, 500, "*modegprs*ok*")
      ' Internet profile: each step waits up to 500 ms for its own acknowledgement pattern, but
      ' the run continues whether or not it arrives.
      Schreibe_mit_Rückgabe("SOUTH,MODENTRIP", False, 500, "*modentrip*ok*")
      ' The trailing comma leaves the field after the mountpoint empty, matching the command
      ' layout used in Mountpointliste_ermitteln.
      Schreibe_mit_Rückgabe("SOUTH,IPSET," & Einstellungen.NtripIpAdresse & "," & Einstellungen.NtripPort & "," & Einstellungen.NtripMountPoint & ",", False, 500, "*ipset*ok*")
      Schreibe_mit_Rückgabe("SOUTH,USER," & Einstellungen.NtripBenutzername & ":" & Einstellungen.NtripPasswort, False, 500, "*user*ok*")
      Schreibe_mit_Rückgabe("SOUTH,APN," & Einstellungen.APN & "," & Einstellungen.APN_Benutzername & "," & Einstellungen.APN_Kennwort & ",", False, 500, "*apn*ok*")
      Schreibe_mit_Rückgabe("SOUTH,USEDNS,OFF", False, 500, "*usedns*ok*")

    Else
      'Variante mit Firmware 2.1x
      'Hier hat die letzte Konfiguration Vorrang
      Schreibe_mit_Rückgabe("SOUTH,AUTOCONNECT,OFF", False, 2500, "*connect*ok*")
      Schreibe_mit_Rückgabe("SOUTH,MODEGSM", False, 2500, "*modegsm*ok*")
      ' NtripBenutzername serves as the dial entry for the phone profile; the connect dialog shows
      ' the same value after "wähle".
      Schreibe_mit_Rückgabe("SOUTH,SETGSM,1," & Einstellungen.NtripBenutzername, False, 2500, "*setgsm*ok*")

    End If

    ' Stores the commands just sent on the receiver, for either profile type.
    Dim x As String = Schreibe_mit_Rückgabe("SOUTH,SAVECONFIG", False, 500, "*saveconfig*ok*")

  End Sub
  ''' <summary>
  ''' Opens the interface and, unless only the device is wanted, runs the combined
  ''' disconnect-then-connect sequence; the result is the base class's Antenne_verbunden, not the OK
  ''' of opening.
  ''' </summary>
  Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
    Log_Verbindung.Verbindung_Start()

    Cursor_Waitcursor()
    Dim OK As Boolean = Schnittstelle_öffnen()
    If OK Then
      Log_Verbindung.Log("Antennenverbindung OK")
    Else
      Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
    End If

    Log_Verbindung.Verbindung_Ende()

    If OK Then
      ' Short pause after opening before the first command is written.
      Call Thread.Sleep(250)

      If nur_Geräteverbindung_initialisieren = False Then
        Call VerbindungAufbauen(True, True, False)
      End If
    End If
    Cursor_Default()
    Return Antenne_verbunden
  End Function

  Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
    Log_Verbindung.Mountpointliste_Start()

    Dim _Liste As New List(Of String)
    ' Starts from a closed link so the sourcetable request runs on a fresh session; the antenna is
    ' left disconnected afterwards.
    If Antenne_verbunden = True Then Antenne_trennen()

    Try
      ' Ten steps, matching the ten WarteDialogPerformStep calls below.
      WarteDialogAnzeigen(ParentForm, 10, Mountpointliste_ermitteln_Text_frmProgress)
      ' True opens only the device, so no correction connect runs before the caster address is
      ' replaced.
      Antenne_verbinden(True)
      WarteDialogPerformStep(1)
      ' The same two frames VerbindungAufbauen sends to reach the modem unit, here with a 2.5 s
      ' wait for any reply.
      Schreibe_mit_Rückgabe("0x24 0x3B 0xC4 0x01 0x00 0x04 0xDE", True, 2500, "")
      Schreibe_mit_Rückgabe("0x24 0x35 0xCA 0x01 0x00 0x02 0xD8", True, 2500, "")
      WarteDialogPerformStep(1)
      ' The mountpoint field stays empty, so the caster is asked for its root, which in NTRIP
      ' returns the sourcetable.
      Schreibe_mit_Rückgabe("SOUTH,IPSET," & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse & "," & Einstellungen.Mountpointliste_ermitteln_NtripPort & ",,", False, 2500, "*ipset*ok*")
      WarteDialogPerformStep(1)
      ' Closing then reopening applies the new address; both allow up to 15 s for an answer
      ' containing "ok".
      Schreibe_mit_Rückgabe("SOUTH,CLOSE", False, 15000, "*ok*")
      WarteDialogPerformStep(1)
      Schreibe_mit_Rückgabe("SOUTH,OPEN", False, 15000, "*ok*")
      WarteDialogPerformStep(1)

      Dim Antwort As String = ""
      Dim _watch As New Stopwatch
      _watch.Start()
      ' Reads until the collected text contains "endsourcetable" in any case, at most 30 seconds.
      While _watch.ElapsedMilliseconds < 30000 'Maximal nach 30 Sekunden abbrechen
        Try
          Thread.Sleep(MilliSecondsWait)
          Dim inp As String = Lese()
          Antwort &= inp
          If Antwort.ToLower.Contains("endsourcetable") Then Exit While
        Catch ex As Exception
          ' A read error ends collection; whatever text arrived so far is still parsed below.
          If Debugger.IsAttached Then Debugger.Break()
          Exit While
        End Try
      End While
      _watch.Stop()
      WarteDialogPerformStep(1)

      _Liste = NTRIP_Sourcetable_ermittle_Mountpoints(Antwort)
      WarteDialogPerformStep(1)

      Schreibe_mit_Rückgabe("SOUTH,CLOSE", False, 15000, "*ok*")
      WarteDialogPerformStep(1)
      ' Leaves the modem unit with the same frame as the last step of VerbindungAufbauen, without
      ' waiting for a reply.
      Schreibe("0x24 0x35 0xCA 0x01 0x00 0x00 0xDA", 2500, True)
      WarteDialogPerformStep(1)

      Antenne_trennen()
      WarteDialogPerformStep(1)
    Catch ex As Exception
      ' On any error the list returned is the one from before the failure, normally still empty.
      Fehlerdialog(ex, "Fehler bei der Abfrage der Mountpointliste!")
    Finally
      WarteDialogSchließen()
    End Try

    Log_Verbindung.Mountpointliste_Ende()
    Return _Liste
  End Function

  Public Overrides Overloads ReadOnly Property KANN_GSV As Boolean
    Get
      Return True
    End Get
  End Property
  Public Overrides Overloads ReadOnly Property KANN_GSA As Boolean
    Get
      Return True
    End Get
  End Property
  Public Overrides Overloads ReadOnly Property KANN_GGA As Boolean
    Get
      Return True
    End Get
  End Property
  Public Overrides Overloads ReadOnly Property KANN_GST As Boolean
    Get
      Return True
    End Get
  End Property
#End Region

#Region "Echtzeitkorrekturen"
  ''' <summary>
  ''' Runs the disconnect sequence, which also stops the reader, then empties the sentence buffer so
  ''' no stale positions remain.
  ''' </summary>
  Public Overrides Overloads Sub Echtzeitkorrekturen_trennen()
    VerbindungAufbauen(False, True, False)
    AutoReceive(False, False)

    SyncLock (_NmeaLines)
      _NmeaLines.Clear()
      _NmeaLines.TrimExcess()
    End SyncLock
  End Sub

  Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Tests in two stages: a connect with OPEN-reply checking, then for the Internet profile a
  ''' sourcetable request as proof of internet access.
  ''' </summary>
  Public Overrides Sub Verbindungstest()
    If Antenne_verbunden Then Antenne_trennen()
    Log_Verbindung.Logeinträge.Clear()
    Log_Verbindung.Init_Verbindungstest()
    _Prüfe_Rückgabe_bei_Connect = True
    Antenne_verbinden()
    _Prüfe_Rückgabe_bei_Connect = False

    If Antenne_verbunden Then
      Antenne_trennen()

      ' A non-empty mountpoint list counts as a working internet link; the phone profile gets no
      ' second stage.
      If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then
        Call Thread.Sleep(2500)
        If Mountpointliste_ermitteln().Count > 0 Then
          Log_Verbindung.Log("Antennenverbindung OK")
          Log_Verbindung.Log("Internetverbindung OK")
        Else
          Log_Verbindung.Log("Antennenverbindung OK")
          Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
        End If
        If Antenne_verbunden Then Antenne_trennen()
      End If

    End If

    Log_Verbindung.Log_anzeigen()
  End Sub

  ''' <summary>
  ''' Shared sequence for connect, disconnect and configure; the flags may combine, e.g.
  ''' Antenne_verbinden passes Connect and Disconnect, so CLOSE runs before OPEN.
  ''' </summary>
  Private Sub VerbindungAufbauen(ByVal Connect As Boolean, ByVal Disconnect As Boolean, ByVal Konfigurieren As Boolean)
    Cursor_Waitcursor()
    ' Stays at -1 unless Signalstärke_abfragen parses a value during this run.
    _Signalstärke = -1.0F
    Dim erfolgreich As Boolean = False
    Try

      ' Six steps always run; Connect only gives 7, Connect plus Disconnect gives 8.
      Dim Anzahl_Schritte As Integer = 6
      If Connect Then Anzahl_Schritte += 1
      If Disconnect Then Anzahl_Schritte += 1
      If Konfigurieren Then Anzahl_Schritte += 1

      ' The dialog title follows the first true flag in the order Connect, Disconnect,
      ' Konfigurieren.
      If Connect Then
        Einstellungen.Laden()

        Log_Verbindung.Verbindung_Internet_Start()
        Log_Verbindung.Verbindung_RTK_Start()

        If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then
          WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, "verbinde NTRIP")
        Else
          WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, "wähle '" & Einstellungen.NtripBenutzername & "'")
        End If

      ElseIf Disconnect Then

        Log_Verbindung.Verbindung_RTK_trennen_Start()
        Log_Verbindung.Verbindung_Internet_trennen_Start()

        WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, "trenne NTRIP")
      ElseIf Konfigurieren Then
        Log_Verbindung.Konfigurieren_Start()

        WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, "konfiguriere Antenne")
      End If
      WarteDialogPerformStep(1)

      ' Stops the reader first so it cannot consume the command replies.
      AutoReceive(False, False)

      WarteDialogPerformStep(1)

      If Konfigurieren Then
        Antenne_Konfigurieren_intern()

        WarteDialogPerformStep(1)
      End If

      Log_Verbindung.Log("Change to modem data link...")
      ' Any failed write leaves through Exit Try, skipping the remaining steps and leaving
      ' erfolgreich False.
      If Schreibe("0x24 0x3B 0xC4 0x01 0x00 0x04 0xDE", 500, True) Then
        Log_Verbindung.Log("OK!")
      Else
        Log_Verbindung.Log("Befehl konnte nicht gesendet werden!", True)
        Exit Try
      End If

      WarteDialogPerformStep(1)

      Log_Verbindung.Log("Access to modem unit...")
      If Schreibe("0x24 0x35 0xCA 0x01 0x00 0x02 0xD8", 500, True) Then
        Log_Verbindung.Log("OK!")
      Else
        Log_Verbindung.Log("Befehl konnte nicht gesendet werden!", True)
        Exit Try
      End If
      WarteDialogPerformStep(1)

      If Disconnect Then
        Log_Verbindung.Log("deinitialisiere alle Verbindungen...")
        If Schreibe("SOUTH,CLOSE", 500, False) Then
          Log_Verbindung.Log("OK!")
        Else
          Log_Verbindung.Log("Befehl konnte nicht gesendet werden!", True)
          Exit Try
        End If
        Prüfe_Rückgabe(False, True)

        WarteDialogPerformStep(1)
      End If

      If Connect Then
        ' The phone profile gets an extra CLOSE first, with no reply checked.
        If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
          Schreibe("SOUTH,CLOSE", 500, False)
        End If
        _Echtzeitkorrekturen_verbunden = False

        Log_Verbindung.Log("initialisiere alle Verbindungen...")
        ' Without Konfigurieren the profile commands and SAVECONFIG are resent on every connect,
        ' since the settings were reloaded above.
        If Konfigurieren = False Then Antenne_Konfigurieren_intern(True)

        ' In test mode the signal query happens later inside Prüfe_Rückgabe, after OPEN.
        If _Prüfe_Rückgabe_bei_Connect = False Then Signalstärke_abfragen()
        If Schreibe("SOUTH,OPEN", 2100, False) Then
          Log_Verbindung.Log("OK!")
        Else
          Log_Verbindung.Log("Befehl konnte nicht gesendet werden!", True)
          Exit Try
        End If

        If _Prüfe_Rückgabe_bei_Connect Then Prüfe_Rückgabe(True)

        WarteDialogPerformStep(1)
      End If

      ' Wait 0 here: the reply, if any, is left for the reader started next.
      If Schreibe("0x24 0x35 0xCA 0x01 0x00 0x00 0xDA", 0, True) Then
        Log_Verbindung.Log("OK!")
      Else
        Log_Verbindung.Log("Befehl konnte nicht gesendet werden!", True)
        Exit Try
      End If

      WarteDialogPerformStep(1)

      ' Only a connect restarts background NMEA reading; disconnect and configure leave it
      ' stopped.
      If Connect Then
        AutoReceive(True, False)
      Else
        AutoReceive(False, False)
      End If

      WarteDialogPerformStep(1)

      If Connect Then
        Log_Verbindung.Verbindung_Internet_Ende()
        Log_Verbindung.Verbindung_RTK_Ende()
      ElseIf Disconnect Then
        Log_Verbindung.Verbindung_RTK_trennen_Ende()
        Log_Verbindung.Verbindung_Internet_trennen_Ende()
      ElseIf Konfigurieren Then
        Log_Verbindung.Konfigurieren_Ende()
      End If
      erfolgreich = True

    Catch ex As Exception
      Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
    End Try

    WarteDialogSchließen()
    Cursor_Default()
    ' This follows the Connect argument when all steps ran, False after Exit Try or an exception,
    ' not the receiver's answer.
    _Echtzeitkorrekturen_verbunden = Connect AndAlso erfolgreich
  End Sub

  ''' <summary>
  ''' Builds the settings frame as hex text: fixed header, height in mm low byte first, NMEA
  ''' interval, elevation mask, PDOP times 10, then an XOR checksum over all bytes.
  ''' </summary>
  Private Shared Function getString_sonstige_Einstellungen(ByVal Antennenhöhe As Double, ByVal NMEA_Intervall As Integer, ByVal Elevationswinkel As Double, ByVal max_PDOP As Double) As String
    Dim AH As String = Hex(Antennenhöhe * 1000).PadLeft(4, "0")
    ' Swaps the two bytes: 1.5 m gives 1500 = "05DC", sent as "DC05".
    AH = AH.Substring(2) & AH.Substring(0, 2)
    Dim NMEAI As String = Hex(NMEA_Intervall).PadLeft(2, "0")
    Dim MINELEVANGLE As String = Hex(Elevationswinkel).PadLeft(2, "0")
    ' Each field keeps its width only while the value fits: height times 1000 up to FFFF, the
    ' others up to FF after scaling.
    Dim PDOPMASK As String = Hex(max_PDOP * 10).PadLeft(2, "0")
    Dim HexString As String = ""
    HexString &= "24"
    HexString &= "29D6"
    HexString &= "0900"
    HexString &= "61626364"
    HexString &= AH
    HexString &= NMEAI
    HexString &= MINELEVANGLE
    HexString &= PDOPMASK
    Dim Checksumme_File As List(Of Byte) = New List(Of Byte)
    For i As Integer = 0 To HexString.Length - 1 Step 2
      Checksumme_File.Add(Byte.Parse(HexString.Substring(i, 2), System.Globalization.NumberStyles.HexNumber))
    Next
    ' With the arguments from Antenne_Konfigurieren_intern and an elevation mask of 10 the bytes
    ' XOR to B9, appended as "B9".
    Dim CheckSumme As Byte = Checksumme_File(0)
    For i As Integer = 1 To Checksumme_File.Count - 1
      CheckSumme = CheckSumme Xor Checksumme_File(i)
    Next
    Dim ChecksummeHex As String = Hex(CheckSumme).PadLeft(2, "0")
    HexString &= ChecksummeHex
    Return HexString
  End Function

  ''' <summary>
  ''' Reads the reply to SOUTH,OPEN for up to 5 s and logs success, an error code or a missing
  ''' reply; Text_Profilart stays empty for profile types other than Internet and Telefon.
  ''' </summary>
  Private Sub Prüfe_Rückgabe(Optional ByVal SOUTH_OPEN As Boolean = False,
                             Optional ByVal SOUTH_CLOSE As Boolean = False)
    Dim Text_Profilart As String = String.Empty
    Select Case Einstellungen_ReadOnly.Verbindungsart
      Case RTK_Profil.mögliche_Profilarten.Internet
        Text_Profilart = "GPRS"
      Case RTK_Profil.mögliche_Profilarten.Telefon
        Text_Profilart = "GSM"
    End Select

    If SOUTH_OPEN Then
      Dim Rückgabe As String = ""
      Rückgabe = Lese_mit_Timeout(5000, "*OPEN*")
      If Rückgabe <> "" Then
        If Rückgabe.Contains("SOUTH") Then
          ' For a reply ending "SOUTH,OPEN,OK" the split gives "SOUTH", "OPEN", "OK", and the
          ' third field is the status.
          Dim Rückgabe_split As String() = Split(Rückgabe.Substring(Rückgabe.IndexOf("SOUTH")), ",")

          If Rückgabe_split.Length >= 3 Then
            Dim Fehlermeldung As String = Rückgabe_split(2)
            If Rückgabe_split(2).Contains(" ") Then
              Try
                ' Text after a space in the status field is cut off, so "OK xyz" is judged as
                ' "OK".
                Fehlermeldung = Rückgabe_split(2).Substring(0, Rückgabe_split(2).IndexOf(" "))
              Catch ex As Exception

              End Try
            End If
            If Fehlermeldung.ToLower.Trim <> "ok" Then
              ' A status of "0" or "O" is logged neither as error nor as success.
              If Fehlermeldung = "0" OrElse Fehlermeldung = "O" Then
              Else
                Log_Verbindung.Log("FEHLERCODE " & Fehlermeldung & " beim Aufbau der " & Text_Profilart & "-Verbindung!", True)
              End If
            Else
              Log_Verbindung.Log(Text_Profilart & "-Verbindung OK!")
            End If
          End If
        Else
          Log_Verbindung.Log("Keine Rückmeldung zum Status der " & Text_Profilart & "-Verbindung erhalten!", True)
        End If

        ' A reply that reached the pattern leads to a signal query, whether or not it contained
        ' SOUTH.
        Signalstärke_abfragen()
      Else
        Log_Verbindung.Log("Keine Rückmeldung zum Status der " & Text_Profilart & "-Verbindung erhalten!", True)
        Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung der Antenne zum Status der " & Text_Profilart & "-Verbindung erhalten!" & Environment.NewLine & Environment.NewLine & "Bitte stellen Sie die Verbindung ggf. erneut her oder starten die Antenne neu.",
                                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
      End If

    End If

  End Sub

  ''' <summary>
  ''' Asks for the modem signal value and keeps it only when it lies between 0 and 31; any parse
  ''' error leaves _Signalstärke unchanged.
  ''' </summary>
  Private Sub Signalstärke_abfragen()
    Dim Rückgabe As String = Schreibe_mit_Rückgabe("SOUTH,CSQ", False, 5000, "*south,csq,*")
    Try
      Dim Rückgabe_Split As String() = Rückgabe.Split(",")
      If Rückgabe_Split.Length >= 4 Then
        Dim Signalstärke As String = Rückgabe_Split(2)
        If IsNumeric(Signalstärke) AndAlso CInt(Signalstärke) >= 0 AndAlso CInt(Signalstärke) <= 31 Then
          ' Scales 0..31 to percent with rounding on assignment: 20 gives 64.5, stored as 65; 0
          ' gives 0.
          Dim Signalstärke_in_Prozent As Integer = 100 / 31 * CInt(Signalstärke)
          ' Values up to 33 % are logged with the failure flag, e.g. 10 gives 32 %.
          Log_Verbindung.Log("Signalstärke: " & Signalstärke_in_Prozent & "%", (Signalstärke_in_Prozent <= 33))
          _Signalstärke = CSng(Signalstärke_in_Prozent / 100)
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub

  Public Overrides Sub Echtzeitkorrekturen_verbinden()
    VerbindungAufbauen(True, False, False)
  End Sub
  Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
    Get
      Return _Echtzeitkorrekturen_verbunden
    End Get
  End Property


  ''' <summary>
  ''' Sets the read mode for the next reader thread or stops reading; stopping also empties the
  ''' sentence buffer.
  ''' </summary>
  Private Sub AutoReceive(ByVal NMEA As Boolean, ByVal ICY200OK As Boolean)
    Try
      LeseNmea = NMEA
      LeseICY200OK = ICY200OK
      ' Every call that enables reading starts another thread; all of them share these flags,
      ' and an older one leaves its loop at its next check.
      lesen = (NMEA Or ICY200OK)
      ' Discards whatever is pending in the input before the new mode takes effect.
      Lese()
      If lesen Then
        Dim _AutoReceive2 As New Thread(AddressOf AutoReceive2)
        _AutoReceive2.IsBackground = True
        _LeseThread = _AutoReceive2
        _AutoReceive2.Start()
      Else
        ' Gives a running reader a moment before the shared buffer is cleared.
        Thread.Sleep(100)
        SyncLock (_NmeaLines)
          _NmeaLines.Clear()
          _NmeaLines.TrimExcess()
        End SyncLock
      End If
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Background loop: appends new input to data, then either extracts NMEA sentences or watches for
  ''' the NTRIP answer "ICY 200 OK".
  ''' </summary>
  Private Sub AutoReceive2()
    Dim data As String = ""
    While lesen AndAlso Thread.CurrentThread Is _LeseThread
      Try
        data &= Lese()
        If LeseNmea Then
          Dim alte_Antwort As String = ""
          ' Repeats until GetNmeaString stops shortening the text, so every complete sentence in
          ' the chunk is taken, not just the first.
          Do While alte_Antwort <> data
            alte_Antwort = data
            data = GetNmeaString(data)
          Loop
        ElseIf LeseICY200OK Then
          ' Sets the connected flag and ends this reader, since lesen is cleared.
          If data.Contains("ICY 200 OK") Then
            'Die Verbindung steht
            _Echtzeitkorrekturen_verbunden = True
            lesen = False
            Exit While
          End If
        End If
        If LeseNmea Then
          Thread.Sleep(200)
        Else
          Thread.Sleep(100)
        End If
      Catch ex As Exception
        ' Any other error stops reading altogether and is written to the error log.
        If Not TypeOf ex Is ThreadAbortException Then
          lesen = False
          Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!")
        End If
      End Try
    End While

  End Sub


  ''' <summary>
  ''' Takes the first complete sentence out of strNMEA into _NmeaLines and returns the unprocessed
  ''' remainder to be kept for the next read.
  ''' </summary>
  Private Function GetNmeaString(ByVal strNMEA As String) As String
    strNMEA = strNMEA.Replace(vbLf, "").Replace(vbCr, "")
    Dim NMEA_Pos_A As Integer = strNMEA.IndexOf("$")
    ' No "$", or a "$" second to last, leaves the text as is until more data arrives.
    If NMEA_Pos_A < 0 OrElse NMEA_Pos_A = strNMEA.Length - 2 Then Return strNMEA
    Dim NMEA_Pos_B As Integer = strNMEA.IndexOf("$", NMEA_Pos_A + 1)
    If NMEA_Pos_B > -1 Then 'Es sind zwei $-Zeichen enthalten
      Dim NMEA_String As String = strNMEA.Substring(NMEA_Pos_A, NMEA_Pos_B - NMEA_Pos_A).Trim
      ' A sentence counts as complete when it ends in "*" plus two checksum characters;
      ' "$GPGGA,...*5C$GPG" stores "$GPGGA,...*5C" and returns "$GPG".
      If NMEA_String.Length > 3 AndAlso NMEA_String.StartsWith("$") AndAlso NMEA_String(NMEA_String.Length - 3) = "*" Then
        SyncLock (_NmeaLines)
          _NmeaLines.Add(NMEA_String)
        End SyncLock
      End If
      Return strNMEA.Substring(NMEA_Pos_B)
    Else
      ' With a single "$" the text is taken only when it starts at index 0 and is already
      ' complete; text before a first "$" is dropped once a second "$" arrives.
      If NMEA_Pos_A = 0 AndAlso strNMEA.Length > 3 AndAlso strNMEA(strNMEA.Length - 3) = "*" Then
        SyncLock (_NmeaLines)
          _NmeaLines.Add(strNMEA)
        End SyncLock
        Return String.Empty
      Else
        Return strNMEA
      End If
    End If
  End Function

  Private Function Schreibe_mit_Rückgabe(ByVal HexString As String, ByVal alsHexString As Boolean, ByVal TimeOut As Integer, Optional ByVal warte_auf_bestimmte_Rückgabe As String = "") As String
    ' Writes with no wait, so the reply window is set by TimeOut alone; a failed write returns an
    ' empty string.
    If Schreibe(HexString, 0, alsHexString, True) Then
      Return Lese_mit_Timeout(TimeOut, warte_auf_bestimmte_Rückgabe)
    End If
    Return String.Empty
  End Function

  ''' <summary>
  ''' Polls Lese until time runs out: without a pattern it stops at the first non-empty text,
  ''' otherwise when the lowercased text matches the Like pattern with its * wildcards.
  ''' </summary>
  Private Shadows Function Lese_mit_Timeout(ByVal TimeOut As Integer, Optional ByVal warte_auf_bestimmte_Rückgabe As String = "") As String
    Dim Antwort As String = ""
    Dim _watch As New Stopwatch
    _watch.Start()
    While _watch.ElapsedMilliseconds <= TimeOut
      Antwort &= Lese
      If warte_auf_bestimmte_Rückgabe = "" Then
        If Antwort = "" Then
        Else
          Exit While
        End If
      Else
        ' "SOUTH,IPSET,OK" lowercases to "south,ipset,ok", which matches "*ipset*ok*".
        If Antwort.ToLower Like warte_auf_bestimmte_Rückgabe.ToLower Then
          ' One more read after the match picks up the rest of a reply already arriving.
          Antwort &= Lese
          Exit While
        End If
      End If

      ' Keeps the UI responsive while this loop blocks the calling thread.
      Application.DoEvents()
    End While

    ' Only an empty answer with TimeOut 0 goes unlogged.
    If Antwort <> "" OrElse TimeOut <> 0 Then Log_Verbindung.Empfange_Rückgabe(Antwort)
    Return Antwort
  End Function
#End Region

End Class

''' <summary>
''' Reports its own type, a fixed height offset and battery-query support; all other behavior comes
''' from its base class.
''' </summary>
Public Class GNSS_DORTATOR_GCX3 : Inherits GNSS_Topcon_GRIL
  Public Sub New()
  End Sub

  Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
    Get
      Return mögliche_Antennentypen.DORTATOR_GCX3
    End Get
  End Property

  Public Overrides ReadOnly Property Höhenoffset As Double
    Get
      Return 0.1567
    End Get
  End Property

  Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
    Get
      Return True
    End Get
  End Property
End Class
