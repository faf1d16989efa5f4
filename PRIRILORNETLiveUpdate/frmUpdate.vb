Imports Microsoft.Win32
Imports System.Xml
Imports System.IO
Imports System.Collections.Generic
Imports System.Net

Public Class frmUpdate

    ''' <summary>
    ''' Base folder on the update server from which Ver reads Version.txt. Every Update_* routine
    ''' overwrites it with its product's normal or Sonderupdate folder before the first version
    ''' lookup, so this initial value matters only if Ver is read earlier.
    ''' </summary>
    Dim URL As String = "https://www.updates.example/dl/glu5/LiveUpdate/GwNet/"
    ''' <summary>
    ''' Set only in Update_PRIRILOR, when an argument equals "autors" after lower-casing. While
    ''' True, the consent prompt and the "up to date" notices are skipped. In the other product
    ''' routines it keeps its initial False.
    ''' </summary>
    Dim AutoUpdate As Boolean = False
    ''' <summary>
    ''' True when prompts are to be skipped. Update_PRIRILOR sets it from a "/DIR=" argument; the
    ''' other routines set it from a "silent" argument. The tablet and DortaNor routines end the
    ''' process unless it is True, and Update_GEO uses it to wait for a running geo8.net process.
    ''' </summary>
    Dim ohneFragen As Boolean = False
    ''' <summary>
    ''' This flag and immerLaden below are set in Update_PRIRILOR when an argument starts with their
    ''' name, compared case-insensitively.
    ''' </summary>
    Dim nurUpdateLaden As Boolean = False
    Dim immerLaden As Boolean = False
    ''' <summary>
    ''' Set when the run uses the Sonderupdate channel; it makes the routine append " sonderupdate"
    ''' to the arguments of the downloaded glu5.exe.
    ''' </summary>
    Private SonderUpdate As Boolean = False
    ''' <summary>
    ''' Set by UpdateVerfügbar when reading the online version throws a WebException. The callers
    ''' then skip their "up to date" notice, because the server-unavailable message has already been
    ''' shown.
    ''' </summary>
    Private ZurZeitOffline As Boolean = False

    ''' <summary>
    ''' Chosen from the executable's file name in the constructor. It decides which Update_* routine
    ''' runs and which other products' executables count as foreign in Programm. For GEO it also
    ''' triggers the extra update-date lookup in VersionOnlineNeuerAlsInstallierte and the "always
    ''' available" rule in UpdateVerfügbar.
    ''' </summary>
    Enum Ixritra_Produkt
        PRIRILOR
        NorbeTia_WinMobile
        GEO
        NorbeTia_Tablet
        NASEditorStandAlone
        DortaNor
    End Enum
    ''' <summary>
    ''' With normal, the routine reads from the product's regular server folder. With Sonderupdate,
    ''' it switches URL to the product's Sonderupdate folder, sets SonderUpdate and shows a beta
    ''' warning unless prompts are suppressed.
    ''' </summary>
    Enum Update_Typ
        normal
        Sonderupdate
    End Enum
    ''' <summary>
    ''' These defaults match the constructor's Case Else, so an unrecognised executable name updates
    ''' as PRIRILOR on the normal channel.
    ''' </summary>
    Dim Software As Ixritra_Produkt = Ixritra_Produkt.PRIRILOR
    Dim UpdateTyp As Update_Typ = Update_Typ.normal

    ''' <summary>
    ''' Cache for Internetverbindung. UseDefault means the check is still undecided; once the value
    ''' is True or False, the check is not repeated.
    ''' </summary>
    Private _InternetVerbindung As TriState = TriState.UseDefault
    ''' <summary>
    ''' Filled only for GEO, in VersionOnlineNeuerAlsInstallierte, from the server's version-date
    ''' answer. It stays Nothing (DateTime.MinValue) when that answer can't be parsed, and it is
    ''' shown in the title of the GEO consent prompt.
    ''' </summary>
    Dim UpdateDatum As Date = Nothing

#Region "Sub New"
    ''' <summary>
    ''' The constructor performs the whole update before the form is shown. It enables TLS
    ''' protocols, derives product and channel from the executable name, and stops when Programm
    ''' contains another product's executable. It then calls the matching Update_* routine. Those
    ''' routines end most paths with Process.Kill, so in most runs this constructor never returns.
    ''' Exceptions that escape them are caught at the end and shown in a message box.
    ''' </summary>
    Public Sub New()

        Me.InitializeComponent()

        'Form nicht anzeigen
        Me.Hide()

        'Visual Styles aktivieren
        Application.EnableVisualStyles()

        ' Tls 1.2
        SetTls()


        Try
            ' Matching uses only the lower-cased file name. For example, "NorbeTia Tab
            ' Sonderupdate.exe" becomes "norbetia tab sonderupdate.exe", which selects
            ' NorbeTia_Tablet with Sonderupdate. Renaming the executable therefore changes both
            ' product and channel.
            Dim strFileName As String = Path.GetFileName(Application.ExecutablePath)
            Select Case strFileName.ToLower
                Case "pririlor.net update.exe"
                    Software = Ixritra_Produkt.PRIRILOR
                    UpdateTyp = Update_Typ.normal
                Case "pririlor.net sonderupdate.exe"
                    Software = Ixritra_Produkt.PRIRILOR
                    UpdateTyp = Update_Typ.Sonderupdate

                Case "geoint update.exe", "norbetia update.exe"
                    Software = Ixritra_Produkt.NorbeTia_WinMobile
                    UpdateTyp = Update_Typ.normal
                Case "geoint sonderupdate.exe", "norbetia sonderupdate.exe"
                    Software = Ixritra_Produkt.NorbeTia_WinMobile
                    UpdateTyp = Update_Typ.Sonderupdate

                Case "geoint tab update.exe", "norbetia tab update.exe", "norbetia tablet update.exe"
                    Software = Ixritra_Produkt.NorbeTia_Tablet
                    UpdateTyp = Update_Typ.normal
                Case "geoint tab sonderupdate.exe", "norbetia tab sonderupdate.exe", "norbetia tablet sonderupdate.exe"
                    Software = Ixritra_Produkt.NorbeTia_Tablet
                    UpdateTyp = Update_Typ.Sonderupdate

                Case "dortanor update.exe", "norbetia 2 update.exe"
                    Software = Ixritra_Produkt.DortaNor
                    UpdateTyp = Update_Typ.normal
                Case "dortanor sonderupdate.exe", "norbetia 2 sonderupdate.exe"
                    Software = Ixritra_Produkt.DortaNor
                    UpdateTyp = Update_Typ.Sonderupdate

                Case "geo.net update.exe"
                    Software = Ixritra_Produkt.GEO
                    UpdateTyp = Update_Typ.normal
                Case "geo.net sonderupdate.exe"
                    Software = Ixritra_Produkt.GEO
                    UpdateTyp = Update_Typ.Sonderupdate

                Case "nas-inspektor update.exe",
                    "nas-viewer update.exe", "nasviewer update.exe",
                    "nas-editor update.exe", "naseditor update.exe"
                    Software = Ixritra_Produkt.NASEditorStandAlone
                    UpdateTyp = Update_Typ.normal
                Case "nas-inspektor sonderupdate.exe",
                    "nas-viewer sonderupdate.exe", "nasviewer sonderupdate.exe",
                    "nas-editor sonderupdate.exe", "naseditor sonderupdate.exe"
                    Software = Ixritra_Produkt.NASEditorStandAlone
                    UpdateTyp = Update_Typ.Sonderupdate
                ' Any other name, including a renamed copy, falls back to PRIRILOR on the normal
                ' channel.
                Case Else
                    Software = Ixritra_Produkt.PRIRILOR
                    UpdateTyp = Update_Typ.normal
            End Select

            ' For GEO, the working directory is forced to the executable's folder, and the process
            ' ends if that folder has no Programm subfolder. All later relative paths (setup.exe,
            ' Programm, proxy.ini, glu5.exe) then resolve against this folder.
            If Software = Ixritra_Produkt.GEO Then
                Directory.SetCurrentDirectory(Application.StartupPath)
                If Not Directory.Exists("Programm") Then
                    MessageBox.Show("Bitte starten Sie dieses Programm aus folgendem Ordner: z.Bsp.:" & vbNewLine & " c:\Programme\IXRITRA\GEO8.NET\", "IXRITRA", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If

            End If

            'Wurde versehentlich ins falsche Programmverzeichnis entpackt?
            Try
                ' Builds the paths of four product executables inside Programm under the startup
                ' folder. Each product checks for the other three, so finding Geo8.NET.exe while
                ' running as PRIRILOR stops the update. NASEditorStandAlone has no Case below, so
                ' for it the flag stays False.
                Dim pfadGEO8 As String = IO.Path.Combine(Application.StartupPath, "Programm", "Geo8.NET.exe")
                Dim pfadPRIRILOR As String = IO.Path.Combine(Application.StartupPath, "Programm", "Pririlor.NET.exe")
                Dim pfadNorbeTia As String = IO.Path.Combine(Application.StartupPath, "Programm", "GalriZo.exe")
                Dim pfadDortaNor As String = IO.Path.Combine(Application.StartupPath, "Programm", "DortaNor.exe")
                Dim DateiEinesAnderenProgrammsVorhanden As Boolean = False
                Dim AndereProgrammname As String = String.Empty
                Select Case Software
                    Case Ixritra_Produkt.PRIRILOR
                        DateiEinesAnderenProgrammsVorhanden = (IO.File.Exists(pfadGEO8) OrElse IO.File.Exists(pfadNorbeTia)) OrElse IO.File.Exists(pfadDortaNor)
                    Case Ixritra_Produkt.GEO
                        DateiEinesAnderenProgrammsVorhanden = (IO.File.Exists(pfadPRIRILOR) OrElse IO.File.Exists(pfadNorbeTia)) OrElse IO.File.Exists(pfadDortaNor)
                    Case Ixritra_Produkt.NorbeTia_WinMobile, Ixritra_Produkt.NorbeTia_Tablet
                        DateiEinesAnderenProgrammsVorhanden = (IO.File.Exists(pfadGEO8) OrElse IO.File.Exists(pfadPRIRILOR)) OrElse IO.File.Exists(pfadDortaNor)
                    Case Ixritra_Produkt.DortaNor
                        DateiEinesAnderenProgrammsVorhanden = (IO.File.Exists(pfadGEO8) OrElse IO.File.Exists(pfadPRIRILOR)) OrElse IO.File.Exists(pfadNorbeTia)
                End Select
                ' Kill ends the process immediately. An exception anywhere in this block, such as
                ' a path error, is swallowed by the empty Catch, and the update continues as if no
                ' foreign file had been found.
                If DateiEinesAnderenProgrammsVorhanden Then
                    'zur Sicherheit ist ein weiteres Update in einem nicht passenden Verzeichnis nicht mehr möglich
                    MessageBox.Show(
                        "Im Zielverzeichnis " & Chr(34) & Path.Combine(Application.StartupPath, "Programm") & Chr(34) & " wurden Dateien eines anderen Programms gefunden." & vbNewLine & vbNewLine &
                        "Bitte prüfen Sie, ob die " & Chr(34) & strFileName & Chr(34) & " im korrekten Ordner liegt." & vbNewLine & vbNewLine &
                        "Das Update wird zur Sicherheit nicht ausgeführt." _
                        , "IXRITRA", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Catch ex As Exception
                'Fehler nur ignorieren..
            End Try


            lblInfo.Text = ""
            lblIxritra.Text = "© " & Now.Year & " IXRITRA Vermessungssysteme GmbH"

            ' Each routine sets its own URL and downloader. They depend only on Software,
            ' UpdateTyp and the current directory as it stands at this point.
            If Software = Ixritra_Produkt.PRIRILOR Then
                lblProgrammname.Text = "PRIRILOR"
                Update_PRIRILOR()
            ElseIf Software = Ixritra_Produkt.NorbeTia_WinMobile Then
                lblProgrammname.Text = "NorbeTia"
                Update_GEOINT()
            ElseIf Software = Ixritra_Produkt.NorbeTia_Tablet Then
                lblProgrammname.Text = "NorbeTia"
                Update_GEOINT_Tablet()
            ElseIf Software = Ixritra_Produkt.DortaNor Then
                lblProgrammname.Text = "DortaNor"
                Update_DortaNor()
            ElseIf Software = Ixritra_Produkt.NASEditorStandAlone Then
                lblProgrammname.Text = "NAS-Editor"
                Update_NASEditor()
            Else
                lblProgrammname.Text = "GEO8.NET"
                Update_GEO()
            End If
        Catch ex As Exception
            ' Any exception not handled inside the chosen routine arrives here, for example a
            ' FormatException from Ver when Version.txt doesn't hold a version. After the message,
            ' the constructor returns normally.
            MessageBox.Show(ex.Message, "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Builds a SecurityProtocolType mask by OR-ing every member defined by the running framework,
    ''' except the zero-valued member and Ssl3. With members Ssl3, Tls, Tls11 and Tls12, the result
    ''' is Tls Or Tls11 Or Tls12. The mask replaces the process-wide ServicePointManager setting
    ''' rather than extending it.
    ''' </summary>
    Private Sub SetTls()
        'src: https://msdn.microsoft.com/en-us/library/system.net.securityprotocoltype(v=vs.110).aspx
        Dim Protokoll As SecurityProtocolType
        For Each item As SecurityProtocolType In System.Enum.GetValues(GetType(SecurityProtocolType))
            If item <> 0 And item <> SecurityProtocolType.Ssl3 Then
                Protokoll = Protokoll Or item
            End If
        Next

        ServicePointManager.SecurityProtocol = Protokoll
    End Sub

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' ANSI import from kernel32. It copies the value of Key in Section of the INI file, or
    ''' lpDefault when the key is missing, into the preallocated lpReturnedString. It returns the
    ''' number of characters copied, excluding the terminating null.
    ''' </summary>
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Allocates 1024 spaces as the receive buffer and lets GetPrivateProfileString write into it.
    ''' It then keeps only the returned number of characters and trims them. A missing key yields
    ''' DefaultWert, and longer values arrive cut to fit the buffer.
    ''' </summary>
    Private Function GetINIString(ByVal INIFile As String, ByVal Section As String, ByVal Key As String, _
            ByVal DefaultWert As String) As String
        Dim Buffersize As Integer = 1024
        Dim StrBuffer As String = Space$(Buffersize)
        Dim Length As Integer

        Length = GetPrivateProfileString(Section, Key, DefaultWert, StrBuffer, Buffersize, INIFile)

        GetINIString = StrBuffer.Substring(0, Length).Trim
    End Function

    ''' <summary>
    ''' PRIRILOR update in a fixed order. First, reinstall via setup.exe if present, and require an
    ''' internet connection. Next, find a directory with fs.ini (current, parent or registered
    ''' install folder) and make it current. Refuse network drives on parameterless starts, then
    ''' read the arguments, pick the channel and configure the proxy. Finally, compare the online
    ''' and installed versions and hand over to glu5.exe.
    ''' </summary>
    Private Sub Update_PRIRILOR()
        'Zweite Installation erforderlich?
        If IO.File.Exists("setup.exe") Then
            ' This runs before the arguments are parsed further down, so AutoUpdate is still False
            ' here.
            Helper.SchließeLaufendesPririlor(AutoUpdate)
            If Directory.Exists("Programm") = True Then
                Directory.Delete("Programm", True)
            End If

            Application.DoEvents()

            ' The installer runs from the temp copy, which the True flag overwrites if it already
            ' exists, so the original setup.exe can be deleted right after copying.
            IO.File.Copy("setup.exe", IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), True)
            IO.File.Delete("setup.exe")

            ' Passes /SILENT, /NOCANCEL, /DIR with the quoted startup path and /TYPE=Nur_Client.
            ' The installer is started and not waited for, because Kill follows at once.
            Dim PsI As New ProcessStartInfo(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), "/SILENT /NOCANCEL   /DIR=" & Chr(34) & Application.StartupPath & Chr(34) & " /TYPE=" & Chr(34) & "Nur_Client" & Chr(34))
            Dim P As Process = Process.Start(PsI)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Me.Hide()
        End If

        ' Internetverbindung caches a definite answer, so only the first successful check contacts
        ' the network layer.
        If Not Internetverbindung Then
            MessageBox.Show("Verbindung fehlgeschlagen!" & Environment.NewLine() & Environment.NewLine() & _
            "PRIRILOR.NET Update kann keine Verbindung zum Internet aufbauen." & Environment.NewLine() & Environment.NewLine() & _
            "Bitte überprüfen Sie folgende Punkte:" & Environment.NewLine() & _
            "• Ist der Computer mit dem Internet verbunden?" & Environment.NewLine() & _
            "• Können Sie andere Webseiten aufrufen?" & Environment.NewLine() & _
            "• Wird Ihr Computer durch eine Firewall oder einen Proxy geschützt?", _
                "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If


        '**************************************** 
        'Im richtigen, installierten Pririlor.net Verzeichnis gestartet?
        '****************************************
        Dim FileExistPririlor As Boolean = True

        'Verzeichnis:
        If Not System.IO.File.Exists(IO.Path.Combine(CurDir(), "fs.ini")) Then
            'Unterverzeichnis prüfen:
            FileExistPririlor = False
            ' fs.ini marks a usable directory. If it is missing from the current directory but
            ' present in the parent, the parent becomes current. For example, a start in X\Update
            ' with X\fs.ini continues in X.
            If System.IO.File.Exists(IO.Path.Combine(IO.Path.Combine(CurDir(), ".."), "fs.ini")) Then
                FileExistPririlor = True
                'Verzeichnis setzen, damit Upadte im Pririlor Netzwerk laufen kann:
                Directory.SetCurrentDirectory(IO.Path.Combine(CurDir(), ".."))
            End If
        Else
            'Prüfung OK:
            FileExistPririlor = True
        End If

        'Pfad in Registry vorhanden...
        'und nicht in Lokmer22
        If Not FileExistPririlor Then
            ' Fallback to the install directory stored in the value Programmverzeichnis of the
            ' current user's GwNet key. The directory is accepted only if it exists and its
            ' lower-cased path doesn't start with the client folder under Program Files. Once
            ' accepted, it becomes the current directory.
            Dim Registry64 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRITRA\", False)
            Dim GwNetKey As RegistryKey = Nothing
            If Registry64 IsNot Nothing Then GwNetKey = Registry64.OpenSubKey("GwNet", False)
            If GwNetKey IsNot Nothing Then
                Dim strPririlorInstallDir As String = CStr(GwNetKey.GetValue("Programmverzeichnis"))

                If Directory.Exists(strPririlorInstallDir) Then
                    'Und nicht in Program Files oder .. Files (x86)
                    If Not strPririlorInstallDir.ToLower.StartsWith(My.Computer.FileSystem.SpecialDirectories.ProgramFiles.ToLower() & "\Ixritra\Pririlor.NET\Client\".ToLower) Then
                        FileExistPririlor = True
                        'Verzeichnis setzen, damit Update im Client Verzeichnis laufen kann:
                        Directory.SetCurrentDirectory(strPririlorInstallDir)
                    End If
                End If
            End If
        End If

        ' If none of the three candidates matched, the process ends here.
        If Not FileExistPririlor Then
            MessageBox.Show("Es konnte kein gültiger PRIRILOR.NET Pfad ermittelt werden." & vbNewLine & "Bitte starten Sie das Update aus dem Pririlor Verzeichnis." & vbNewLine & vbNewLine & "Bsp.: c:\Programme\Ixritra\Pririlor.NET", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If

        '**************************************** 
        'Update von einen lokalen Laufwerk gestartet?
        '****************************************
        'Netzlaufwerk erkennen.
        If My.Application.CommandLineArgs.Count = 0 Then
            'nur als Start Update prüfen, nicht als Start mit Parametern (bspw. aus Pririlor Netz)
            Dim strStartup As String = Application.StartupPath
            ' Only parameterless starts reach this check. A drive reported as Network ends the
            ' process; every other drive type continues.
            Dim driveType As System.IO.DriveType = New System.IO.DriveInfo(strStartup).DriveType
            Select Case driveType
                Case System.IO.DriveType.Network
                    MessageBox.Show("Das PRIRILOR.NET Update darf nur lokal gestartet werden." & Environment.NewLine() & Environment.NewLine() & _
                                    "Bitte starten Sie das Update über ein lokales Laufwerk.", _
                                    "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                Case Else
                    'lokales Laufwerk - alles OK
            End Select
        Else
            'Mit Parametern der Kommandozeile (bspw. aus Pririlor.net) gestartet: Update ohne Fragen
            For Each Para In My.Application.CommandLineArgs
                ' "/DIR=" is matched case-sensitively, and the rest of the argument becomes the
                ' working directory, so "/DIR=C:\Data" gives "C:\Data". Seeing it also suppresses
                ' all prompts. The two flags below are matched case-insensitively by prefix, so
                ' "immerLaden2" also sets immerLaden.
                If Para.StartsWith("/DIR=") Then
                    Directory.SetCurrentDirectory(Para.Remove(0, 5)) 'Verzeichnis setzen, damit Update im richtigen Arbeitsverzeichnis gestartet werden kann
                    ohneFragen = True
                End If
                If Para.ToLower.StartsWith("nurUpdateLaden".ToLower) Then nurUpdateLaden = True
                If Para.ToLower.StartsWith("immerLaden".ToLower) Then immerLaden = True
            Next

        End If

        ' "autors" must be the whole argument after lower-casing, so "AutoRS" matches but
        ' "autors=1" does not. This runs after the setup.exe branch above.
        For i As Integer = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs.Item(i).ToLower = "autors" Then AutoUpdate = True
        Next

        ' Normal uses the GwNet folder, and Sonderupdate uses the GwNetSonderupdate folder. The
        ' beta warning appears only for interactive starts, and Cancel ends the process.
        URL = "https://www.updates.example/dl/glu5/LiveUpdate/GwNet/"
        If UpdateTyp = UpdateTyp.Sonderupdate Then
            URL = "https://www.updates.example/dl/glu5/LiveUpdate/GwNetSonderupdate/"
            SonderUpdate = True
            'Warnung bei Neuinstallation
            If AutoUpdate = False AndAlso ohneFragen = False Then
                If MessageBox.Show("WARNUNG!" & Environment.NewLine & Environment.NewLine & _
                           "Sie starten das PRIRILOR.NET Update als Sonderupdate." & Environment.NewLine & _
                           "Hierbei handelt es sich unter Umständen um eine nicht ausreichend getestete Beta-Version. Installieren Sie diese nur, wenn Sie von IXRITRA ausdrücklich darum gebeten wurden." & Environment.NewLine & Environment.NewLine & _
                           "Bitte klicken Sie nur auf ""OK"", wenn Sie sich sicher sind, dass diese Version installiert werden soll.", _
                                "IXRITRA Live Update: Sonderupdate", _
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            End If
        End If

        ' A fresh WebClient replaces the field's initial instance, so the proxy set below applies
        ' to every later download: Ver, the version date and glu5.xex.
        downloader = New WebClient
        ' Reads proxy settings from Daten\ini\proxy.ini under the current directory, not from the
        ' proxy.ini used by the other routines. Missing keys default to empty strings and port 80.
        Dim proxy As String = IO.Path.Combine(CurDir(), "Daten", "ini", "proxy.ini")
        If File.Exists(proxy) Then
            Dim Inird As New PRIRILOR.NET_LiveUpdate.Klassen.IniReader(proxy)
            Dim padresse As String = Inird.ReadString("Proxy", "adresse", "")
            Dim pport As Integer = Inird.ReadInteger("Proxy", "port", 80)
            Dim uid As String = Inird.ReadString("proxy", "uid", "")
            Dim pwd As String = Inird.ReadString("Proxy", "pwd", "")
            ' CBool on the text accepts "True"/"False" and numeric text, where any non-zero number
            ' counts as True. Any other text throws InvalidCastException, which reaches the
            ' constructor's handler.
            Dim crypto As Boolean = CBool(Inird.ReadString("Proxy", "crypto", CStr(False)))

            ' With crypto set, each value is expected as Base64 output of Verschlüsseln and is
            ' decrypted here. For the port, the integer read is turned back into text, decrypted
            ' and converted again.
            If crypto Then
                padresse = Entschlüsseln(padresse)
                pport = CInt(Entschlüsseln(CStr(pport)))
                uid = Entschlüsseln(uid)
                pwd = Entschlüsseln(pwd)
            End If

            Dim meinProxy As New WebProxy(padresse, pport)
            Dim netzwerkcredentials As New System.Net.NetworkCredential(uid, pwd)
            meinProxy.Credentials = netzwerkcredentials
            downloader.Proxy = meinProxy
        Else
            ' Without a proxy.ini, the system default proxy is used.
            downloader.Proxy = WebRequest.DefaultWebProxy()
        End If

        Dim AnzahlUpdates As Integer = 0

        ' Programm is created before the version check, so InstallierteVersion and UpdateVerfügbar
        ' look into an existing folder. An empty folder gives no installed version, which then
        ' counts as outdated.
        If Not Directory.Exists("Programm") Then
            Directory.CreateDirectory("Programm")
        End If

        'Version online abrufen und mit lokaler Version vergleichen
        If UpdateVerfügbar() Then
            If VersionOnlineNeuerAlsInstallierte() Then
                If (ohneFragen Or AutoUpdate) OrElse
                MessageBox.Show("Möchten Sie auf die PRIRILOR.NET - Version " & Me.Ver.ToString() & " aktualisieren?", "IXRITRA Live Update",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                    ' Continues only if the value returned by Helper.SchließeLaufendesPririlor
                    ' converts to True; otherwise the process ends without updating.
                    If CBool(Helper.SchließeLaufendesPririlor(AutoUpdate)) Then
                        'GLU-Setup starten
                        Try
                            'Datei downloaden
                            Dim Download2 As String = IO.Path.Combine(CurDir(), "glu5.exe")
                            ' The installer is downloaded completely into memory. Any older
                            ' glu5.exe in the current directory is then deleted, and the bytes are
                            ' written there under the .exe name before it is started.
                            Dim xex As Byte() = downloader.DownloadData("https://www.updates.example/dl/glu5/LiveUpdate/glu5.xex")
                            If File.Exists(Download2) Then
                                File.Delete(Download2)
                            End If
                            'Download speichern
                            System.IO.File.WriteAllBytes(Download2, xex)

                            'Update starten
                            Dim param As String = ""

                            'Parameter anhängen:
                            For i As Integer = 0 To My.Application.CommandLineArgs.Count - 1
                                ' Forwards the original arguments in order, each preceded by a
                                ' space, except those starting with /dir= in any case. For
                                ' example, "autors" and "/DIR=C:\X" give " autors", and a
                                ' Sonderupdate run then adds " sonderupdate".
                                If Not My.Application.CommandLineArgs.Item(i).ToLower.StartsWith("/dir=") Then
                                    param &= " " & My.Application.CommandLineArgs.Item(i)
                                End If
                            Next

                            If SonderUpdate Then
                                param &= " sonderupdate"
                            End If

                            Dim PsI As New ProcessStartInfo(Download2, param)
                            Process.Start(PsI)
                            System.Diagnostics.Process.GetCurrentProcess.Kill()

                        Catch ex As Exception
                            ' A failure while downloading, writing or starting is shown with the
                            ' full exception text. Unlike the other branches, this one doesn't
                            ' kill the process, so control returns to the constructor.
                            MessageBox.Show(ex.ToString(),
                       "PRIRILOR Live Update")
                        End Try
                    Else
                        'nicht geschlossen: raus
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If
                Else
                    'raus
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Else
                ' Reached when the online version is not higher than the installed one. The notice
                ' is suppressed for AutoUpdate runs.
                If AutoUpdate = False Then
                    MessageBox.Show("Ihre PRIRILOR.NET Version ist auf dem aktuellsten Stand (Sonderupdate).", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If
        Else 'Keine Updates 
            ' ZurZeitOffline means the server-unavailable message has already been shown, so a
            ' second notice is skipped.
            If AutoUpdate = False AndAlso ZurZeitOffline = False Then
                MessageBox.Show("Ihre PRIRILOR.NET Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If
    End Sub

    ''' <summary>
    ''' Encrypts UTF-8 text with RijndaelManaged using its default mode and padding. The key is the
    ''' 16-byte MD5 hash of a fixed passphrase, which makes a 128-bit key. A fresh random IV is
    ''' written first, so the output is IV plus ciphertext, Base64-encoded, and it differs on every
    ''' call. Example: "abc" is 3 bytes, padded to one 16-byte block; with the 16-byte IV that is 32
    ''' bytes, or 44 Base64 characters.
    ''' </summary>
    Public Shared Function Verschlüsseln(ByVal Text As String) As String
        Dim CryptStr As String = String.Empty
        Dim aes As New System.Security.Cryptography.RijndaelManaged
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider

        Dim keyBytes() As Byte = _
            md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes("ENCRYPTION_PASSPHRASE"))
        md5.Clear()

        aes.Key = keyBytes
        aes.GenerateIV()
        Dim iv() As Byte = aes.IV
        Dim ms As New System.IO.MemoryStream
        ms.Write(iv, 0, iv.Length)

        Dim encrypt2 As System.Security.Cryptography.ICryptoTransform = _
                                                aes.CreateEncryptor()

        Dim cs As New System.Security.Cryptography.CryptoStream(ms, encrypt2, _
                        System.Security.Cryptography.CryptoStreamMode.Write)


        Dim strBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)

        cs.Write(strBytes, 0, strBytes.Length)

        ' FlushFinalBlock writes the padded last block into ms before ToArray reads it; without
        ' this call, the final block would be missing from the output.
        cs.FlushFinalBlock()
        Dim eStr() As Byte = ms.ToArray()

        CryptStr = System.Convert.ToBase64String(eStr)

        cs.Close()

        aes.Clear()

        Return CryptStr
    End Function

    ''' <summary>
    ''' Reverses Verschlüsseln. It Base64-decodes the text, takes the first 16 bytes as the IV,
    ''' derives the same MD5 key and decrypts the remaining bytes. Exceptions from decoding or
    ''' decryption are not caught here; they propagate to the caller.
    ''' </summary>
    Public Shared Function Entschlüsseln(ByVal Text As String) As String
        Dim CryptStr As String = String.Empty
        Dim aes As New System.Security.Cryptography.RijndaelManaged

        Dim ivlen As Integer = 16

        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider

        Dim keyBytes() As Byte = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes("ENCRYPTION_PASSPHRASE"))

        md5.Clear()

        Dim encryptedData() As Byte = System.Convert.FromBase64String(Text)

        Dim ms As New System.IO.MemoryStream(encryptedData)

        Dim iv(15) As Byte
        ms.Read(iv, 0, ivlen)

        aes.IV = iv
        aes.Key = keyBytes
        Dim decrypt As System.Security.Cryptography.ICryptoTransform _
            = aes.CreateDecryptor()

        Dim cs As New System.Security.Cryptography.CryptoStream(ms, decrypt, System.Security.Cryptography.CryptoStreamMode.Read)

        ' A VB array bound is the upper index, so the buffer holds ms.Length - 16 + 1 elements,
        ' one more than the ciphertext length. rByte, not the buffer size, decides how many bytes
        ' are decoded. For the 32-byte "abc" example, the buffer has 17 elements and the plaintext
        ' is 3 bytes.
        Dim decrypted(CInt(ms.Length - ivlen)) As Byte
        Dim rByte As Integer = cs.Read(decrypted, 0, decrypted.Length)

        CryptStr = System.Text.Encoding.UTF8.GetString(decrypted, 0, rByte)

        cs.Close()
        aes.Clear()
        Return CryptStr
    End Function

    ''' <summary>
    ''' NorbeTia_WinMobile update, a reduced form of Update_PRIRILOR. The setup.exe reinstall runs
    ''' without closing a running program, and there are no directory or drive checks. A "silent"
    ''' argument sets ohneFragen, the GEOINT server folders are used and proxy.ini is read as plain
    ''' text. glu5.exe is started with prog=geoint.
    ''' </summary>
    Private Sub Update_GEOINT()
        'Zweite Installation erforderlich?
        If IO.File.Exists("setup.exe") Then
            ' As in Update_PRIRILOR, Programm is deleted recursively before the reinstall. Here no
            ' close of a running program precedes it, so an IOException from locked files reaches
            ' the constructor's handler.
            If Directory.Exists("Programm") = True Then
                Directory.Delete("Programm", True)
            End If

            Application.DoEvents()

            IO.File.Copy("setup.exe", IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), True)
            IO.File.Delete("setup.exe")

            Dim PsI As New ProcessStartInfo(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), "/SILENT /NOCANCEL   /DIR=" & Chr(34) & Application.StartupPath & Chr(34) & " /TYPE=" & Chr(34) & "Nur_Client" & Chr(34))
            Dim P As Process = Process.Start(PsI)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Me.Hide()
        End If

        If Not Internetverbindung Then
            MessageBox.Show("Verbindung fehlgeschlagen!" & Environment.NewLine() & Environment.NewLine() & _
            "NorbeTia - Update kann keine Verbindung zum Internet aufbauen." & Environment.NewLine() & Environment.NewLine() & _
            "Bitte überprüfen Sie folgende Punkte:" & Environment.NewLine() & _
            "• Ist der Computer mit dem Internet verbunden?" & Environment.NewLine() & _
            "• Können Sie andere Webseiten aufrufen?" & Environment.NewLine() & _
            "• Wird Ihr Computer durch eine Firewall oder einen Proxy geschützt?", _
                "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If

        'Kommandozeilenparameter für Update ohne Fragen abfangen
        For Each para In My.Application.CommandLineArgs
            ' Only an argument equal to "silent" after trimming and lower-casing sets ohneFragen.
            ' AutoUpdate is never set in this routine and stays False.
            If para.ToLower.Trim = "silent" Then ohneFragen = True
        Next

        URL = "https://www.updates.example/dl/glu5/LiveUpdate/GEOINT/"
        If UpdateTyp = UpdateTyp.Sonderupdate Then
            URL = "https://www.updates.example/dl/glu5/LiveUpdate/GEOINTSonderupdate/"
            SonderUpdate = True
            'Warnung bei Neuinstallation
            If AutoUpdate = False AndAlso ohneFragen = False Then
                If MessageBox.Show("WARNUNG!" & Environment.NewLine & Environment.NewLine & _
                           "Sie starten das NorbeTia - Update als Sonderupdate." & Environment.NewLine & _
                           "Hierbei handelt es sich unter Umständen um eine nicht ausreichend getestete Beta-Version. Installieren Sie diese nur, wenn Sie von IXRITRA ausdrücklich darum gebeten wurden." & Environment.NewLine & Environment.NewLine & _
                           "Bitte klicken Sie nur auf ""OK"", wenn Sie sich sicher sind, dass diese Version installiert werden soll.", _
                                "IXRITRA Live Update: Sonderupdate", _
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            End If
        End If

        downloader = New WebClient
        ' Proxy settings come from proxy.ini in the current directory and are used as stored,
        ' without the crypto option of Update_PRIRILOR.
        Dim proxy As String = IO.Path.Combine(CurDir(), "proxy.ini")
        If File.Exists(proxy) Then
            Dim Inird As New PRIRILOR.NET_LiveUpdate.Klassen.IniReader(proxy)
            Dim uid As String = Inird.ReadString("proxy", "uid", "")
            Dim pwd As String = Inird.ReadString("Proxy", "pwd", "")
            Dim padresse As String = Inird.ReadString("Proxy", "adresse", "")
            Dim pport As Integer = Inird.ReadInteger("Proxy", "port", 80)
            Dim meinProxy As New WebProxy(padresse, pport)
            Dim netzwerkcredentials As New System.Net.NetworkCredential(uid, pwd)
            meinProxy.Credentials = netzwerkcredentials
            downloader.Proxy = meinProxy
        Else
            downloader.Proxy = WebRequest.DefaultWebProxy()
        End If

        Dim AnzahlUpdates As Integer = 0
        ' Same three gates as in Update_PRIRILOR. Each Me.Ver in the prompt repeats the
        ' Version.txt download.
        If UpdateVerfügbar() Then
            If VersionOnlineNeuerAlsInstallierte() Then
                If (ohneFragen Or AutoUpdate) OrElse
                MessageBox.Show("Möchten Sie auf die NorbeTia - Version " & Me.Ver.ToString() & " aktualisieren?", "IXRITRA Live Update",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                    'GLU-Setup starten

                    If Not Directory.Exists("Programm") Then
                        Directory.CreateDirectory("Programm")
                    End If

                    'Datei downloaden
                    Dim Download2 As String = IO.Path.Combine(CurDir(), "glu5.exe")
                    Dim xex As Byte() = downloader.DownloadData("https://www.updates.example/dl/glu5/LiveUpdate/glu5.xex")
                    If File.Exists(Download2) Then
                        File.Delete(Download2)
                    End If
                    'Download speichern
                    System.IO.File.WriteAllBytes(Download2, xex)

                    'Update starten
                    Dim param As String = "prog=geoint"
                    If SonderUpdate Then
                        param &= " sonderupdate"
                    End If
                    Dim PsI As New ProcessStartInfo(Download2, param)

                    Process.Start(PsI)
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                Else
                    'raus
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Else
                If AutoUpdate = False Then
                    MessageBox.Show("Ihre NorbeTia - Version ist auf dem aktuellsten Stand (Sonderupdate).", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If
        Else
            If AutoUpdate = False AndAlso ZurZeitOffline = False Then
                MessageBox.Show("Ihre NorbeTia - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If
    End Sub

    ''' <summary>
    ''' NorbeTia_Tablet update. The reinstall branch keeps Programm but first copies
    ''' Programm\Parameter to Parameter_BAK. The update branch refuses interactive starts: without a
    ''' "silent" argument the user is referred to the management program. Because ohneFragen must be
    ''' True to get past that point, the Sonderupdate warning below never appears here. glu5.exe is
    ''' started with prog=geointtab.
    ''' </summary>
    Private Sub Update_GEOINT_Tablet()
        'Zweite Installation erforderlich?
        If IO.File.Exists("setup.exe") Then
            Application.DoEvents()

            IO.File.Copy("setup.exe", IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), True)
            IO.File.Delete("setup.exe")

            ' Parameter is copied, not moved, with overwrite set. Files already in Parameter_BAK
            ' are replaced by newer copies, and files that exist only in the backup are kept.
            If IO.Directory.Exists(IO.Path.Combine(Application.StartupPath(), "Programm", "Parameter")) Then
                My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(Application.StartupPath(), "Programm", "Parameter"), IO.Path.Combine(Application.StartupPath(), "Programm", "Parameter_BAK"), True)
            End If


            Dim PsI As New ProcessStartInfo(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), "/SILENT /NOCANCEL   /DIR=" & Chr(34) & Application.StartupPath & Chr(34) & " /TYPE=" & Chr(34) & "Nur_Client" & Chr(34))
            Dim P As Process = Process.Start(PsI)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Me.Hide()
        End If

        If Not Internetverbindung Then
            MessageBox.Show("Verbindung fehlgeschlagen!" & Environment.NewLine() & Environment.NewLine() & _
            "NorbeTia - Update kann keine Verbindung zum Internet aufbauen." & Environment.NewLine() & Environment.NewLine() & _
            "Bitte überprüfen Sie folgende Punkte:" & Environment.NewLine() & _
            "• Ist der Computer mit dem Internet verbunden?" & Environment.NewLine() & _
            "• Können Sie andere Webseiten aufrufen?" & Environment.NewLine() & _
            "• Wird Ihr Computer durch eine Firewall oder einen Proxy geschützt?", _
                "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If

        'Kommandozeilenparameter für Update ohne Fragen abfangen
        For Each para In My.Application.CommandLineArgs
            If para.ToLower.Trim = "silent" Then ohneFragen = True
        Next
        ' Only starts that carry the silent argument continue, and for them ohneFragen is True for
        ' the rest of this routine.
        If ohneFragen = False Then
            MessageBox.Show("Bitte starten Sie das Update über das NorbeTia - Verwaltungsprogramm.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If


        URL = "https://www.updates.example/dl/glu5/LiveUpdate/GEOINTTablet/"
        If UpdateTyp = UpdateTyp.Sonderupdate Then
            URL = "https://www.updates.example/dl/glu5/LiveUpdate/GEOINTTabletSonderupdate/"
            SonderUpdate = True
            'Warnung bei Neuinstallation
            If AutoUpdate = False AndAlso ohneFragen = False Then
                If MessageBox.Show("WARNUNG!" & Environment.NewLine & Environment.NewLine & _
                           "Sie starten das NorbeTia - Update als Sonderupdate." & Environment.NewLine & _
                           "Hierbei handelt es sich unter Umständen um eine nicht ausreichend getestete Beta-Version. Installieren Sie diese nur, wenn Sie von IXRITRA ausdrücklich darum gebeten wurden." & Environment.NewLine & Environment.NewLine & _
                           "Bitte klicken Sie nur auf ""OK"", wenn Sie sich sicher sind, dass diese Version installiert werden soll.", _
                                "IXRITRA Live Update: Sonderupdate", _
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            End If
        End If

        downloader = New WebClient
        Dim proxy As String = IO.Path.Combine(CurDir(), "proxy.ini")
        If File.Exists(proxy) Then
            Dim Inird As New PRIRILOR.NET_LiveUpdate.Klassen.IniReader(proxy)
            Dim uid As String = Inird.ReadString("proxy", "uid", "")
            Dim pwd As String = Inird.ReadString("Proxy", "pwd", "")
            Dim padresse As String = Inird.ReadString("Proxy", "adresse", "")
            Dim pport As Integer = Inird.ReadInteger("Proxy", "port", 80)
            Dim meinProxy As New WebProxy(padresse, pport)
            Dim netzwerkcredentials As New System.Net.NetworkCredential(uid, pwd)
            meinProxy.Credentials = netzwerkcredentials
            downloader.Proxy = meinProxy
        Else
            downloader.Proxy = WebRequest.DefaultWebProxy()
        End If

        Dim AnzahlUpdates As Integer = 0
        If UpdateVerfügbar() Then
            If VersionOnlineNeuerAlsInstallierte() Then
                If (ohneFragen Or AutoUpdate) OrElse
                MessageBox.Show("Möchten Sie auf die NorbeTia - Version " & Me.Ver.ToString() & " aktualisieren?", "IXRITRA Live Update",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then

                    'GLU-Setup starten

                    If Not Directory.Exists("Programm") Then
                        Directory.CreateDirectory("Programm")
                    End If

                    'Datei downloaden
                    Dim Download2 As String = IO.Path.Combine(CurDir(), "glu5.exe")
                    ' The installer download and the replacement of any older glu5.exe in the
                    ' current directory follow the same pattern as in the other routines.
                    Dim xex As Byte() = downloader.DownloadData("https://www.updates.example/dl/glu5/LiveUpdate/glu5.xex")
                    If File.Exists(Download2) Then
                        File.Delete(Download2)
                    End If
                    'Download speichern
                    System.IO.File.WriteAllBytes(Download2, xex)

                    'Update starten
                    Dim param As String = "prog=geointtab"
                    If SonderUpdate Then
                        param &= " sonderupdate"
                    End If
                    Dim PsI As New ProcessStartInfo(Download2, param)

                    Process.Start(PsI)
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                Else
                    'raus
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Else
                If AutoUpdate = False Then
                    MessageBox.Show("Ihre NorbeTia - Version ist auf dem aktuellsten Stand (Sonderupdate).", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If
        Else
            If AutoUpdate = False AndAlso ZurZeitOffline = False Then
                MessageBox.Show("Ihre NorbeTia - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If
    End Sub

    ''' <summary>
    ''' DortaNor update, structured like the tablet path without the Parameter backup. The reinstall
    ''' branch leaves Programm untouched. An interactive start without "silent" is refused, the
    ''' DortaNor server folders are used, and glu5.exe is started with prog=dortanor.
    ''' </summary>
    Private Sub Update_DortaNor()
        'Zweite Installation erforderlich?
        If IO.File.Exists("setup.exe") Then
            Application.DoEvents()

            IO.File.Copy("setup.exe", IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), True)
            IO.File.Delete("setup.exe")

            Dim PsI As New ProcessStartInfo(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), "/SILENT /NOCANCEL   /DIR=" & Chr(34) & Application.StartupPath & Chr(34) & " /TYPE=" & Chr(34) & "Nur_Client" & Chr(34))
            Dim P As Process = Process.Start(PsI)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Me.Hide()
        End If

        If Not Internetverbindung Then
            MessageBox.Show("Verbindung fehlgeschlagen!" & Environment.NewLine() & Environment.NewLine() & _
            "DortaNor - Update kann keine Verbindung zum Internet aufbauen." & Environment.NewLine() & Environment.NewLine() & _
            "Bitte überprüfen Sie folgende Punkte:" & Environment.NewLine() & _
            "• Ist der Computer mit dem Internet verbunden?" & Environment.NewLine() & _
            "• Können Sie andere Webseiten aufrufen?" & Environment.NewLine() & _
            "• Wird Ihr Computer durch eine Firewall oder einen Proxy geschützt?", _
                "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If

        'Kommandozeilenparameter für Update ohne Fragen abfangen
        For Each para In My.Application.CommandLineArgs
            If para.ToLower.Trim = "silent" Then ohneFragen = True
        Next
        ' As in the tablet path, only starts with the silent argument continue, so the
        ' Sonderupdate warning further down is never shown here.
        If ohneFragen = False Then
            MessageBox.Show("Bitte starten Sie das Update über das DortaNor - Verwaltungsprogramm.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If


        URL = "https://www.updates.example/dl/glu5/LiveUpdate/DortaNor/"
        If UpdateTyp = UpdateTyp.Sonderupdate Then
            URL = "https://www.updates.example/dl/glu5/LiveUpdate/DortaNorSonderupdate/"
            SonderUpdate = True
            'Warnung bei Neuinstallation
            If AutoUpdate = False AndAlso ohneFragen = False Then
                If MessageBox.Show("WARNUNG!" & Environment.NewLine & Environment.NewLine & _
                           "Sie starten das DortaNor - Update als Sonderupdate." & Environment.NewLine & _
                           "Hierbei handelt es sich unter Umständen um eine nicht ausreichend getestete Beta-Version. Installieren Sie diese nur, wenn Sie von IXRITRA ausdrücklich darum gebeten wurden." & Environment.NewLine & Environment.NewLine & _
                           "Bitte klicken Sie nur auf ""OK"", wenn Sie sich sicher sind, dass diese Version installiert werden soll.", _
                                "IXRITRA Live Update: Sonderupdate", _
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            End If
        End If

        downloader = New WebClient
        Dim proxy As String = IO.Path.Combine(CurDir(), "proxy.ini")
        If File.Exists(proxy) Then
            Dim Inird As New PRIRILOR.NET_LiveUpdate.Klassen.IniReader(proxy)
            Dim uid As String = Inird.ReadString("proxy", "uid", "")
            Dim pwd As String = Inird.ReadString("Proxy", "pwd", "")
            Dim padresse As String = Inird.ReadString("Proxy", "adresse", "")
            Dim pport As Integer = Inird.ReadInteger("Proxy", "port", 80)
            Dim meinProxy As New WebProxy(padresse, pport)
            Dim netzwerkcredentials As New System.Net.NetworkCredential(uid, pwd)
            meinProxy.Credentials = netzwerkcredentials
            downloader.Proxy = meinProxy
        Else
            downloader.Proxy = WebRequest.DefaultWebProxy()
        End If

        Dim AnzahlUpdates As Integer = 0
        If UpdateVerfügbar() Then
            ' Consent is always implied at this point, because ohneFragen has to be True to get
            ' past the silent check.
            If VersionOnlineNeuerAlsInstallierte() Then
                If (ohneFragen Or AutoUpdate) OrElse
                MessageBox.Show("Möchten Sie auf die DortaNor - Version " & Me.Ver.ToString() & " aktualisieren?", "IXRITRA Live Update",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then

                    'GLU-Setup starten

                    If Not Directory.Exists("Programm") Then
                        Directory.CreateDirectory("Programm")
                    End If

                    'Datei downloaden
                    Dim Download2 As String = IO.Path.Combine(CurDir(), "glu5.exe")
                    Dim xex As Byte() = downloader.DownloadData("https://www.updates.example/dl/glu5/LiveUpdate/glu5.xex")
                    If File.Exists(Download2) Then
                        File.Delete(Download2)
                    End If
                    'Download speichern
                    System.IO.File.WriteAllBytes(Download2, xex)

                    'Update starten
                    Dim param As String = "prog=dortanor"
                    If SonderUpdate Then
                        param &= " sonderupdate"
                    End If
                    Dim PsI As New ProcessStartInfo(Download2, param)

                    Process.Start(PsI)
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                Else
                    'raus
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Else
                If AutoUpdate = False Then
                    MessageBox.Show("Ihre DortaNor - Version ist auf dem aktuellsten Stand (Sonderupdate).", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If
        Else
            If AutoUpdate = False AndAlso ZurZeitOffline = False Then
                MessageBox.Show("Ihre DortaNor - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End If
    End Sub

    ''' <summary>
    ''' NAS-Editor update. The reinstall branch deletes only top-level files in Programm whose names
    ''' don't end with an entry of Konstanten.GEODateiExclude, then removes subfolders that hold no
    ''' files at any depth. The online update sits in the Else branch, so it runs only when no
    ''' setup.exe exists. Prompting follows the "silent" rule of the WinMobile path, and glu5.exe
    ''' gets prog=naseditor.
    ''' </summary>
    Private Sub Update_NASEditor()
        'Zweite Installation erforderlich?
        If IO.File.Exists("setup.exe") Then
            'Löschen der Programmdateien
            If Directory.Exists("Programm") Then
                ' Both sides are lower-cased, so with an entry ".lic", "Programm\A.LIC" is kept.
                ' Only files directly in Programm are considered; files in subfolders are left to
                ' the empty-folder pass below.
                For Each item In Directory.EnumerateFiles("Programm")
                    Dim Endpruefung As Boolean = False
                    For Each exFile In Konstanten.GEODateiExclude
                        If item.ToLower.EndsWith(exFile.ToLower) Then
                            Endpruefung = True
                        End If
                    Next
                    If Endpruefung = True Then
                        'Datei mit entsprechender Endung – nicht löschen.
                    Else
                        'alles andere kann weg.
                        File.Delete(item)
                    End If
                Next

                ' A subfolder is deleted only when GetFiles across all its levels finds nothing. A
                ' folder with any file at any depth survives, while a tree of empty folders is
                ' removed.
                For Each item In Directory.EnumerateDirectories("Programm")
                    If Directory.GetFiles(item, "*", IO.SearchOption.AllDirectories).Length = 0 Then
                        Directory.Delete(item, True)
                    End If
                Next
            End If

            Application.DoEvents()

            ' The installer is staged in the temp folder as update.exe, which replaces an existing
            ' copy, before setup.exe is deleted, so the next start does not take this branch
            ' again.
            File.Copy("setup.exe", IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), True)
            File.Delete("setup.exe")

            Dim PsI As New ProcessStartInfo(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), "/SILENT /NOCANCEL   /DIR=" & Chr(34) & Application.StartupPath & Chr(34) & " /TYPE=" & Chr(34) & "Nur_Client" & Chr(34))
            Dim P As Process = Process.Start(PsI)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Me.Hide()
        Else

            If Not Internetverbindung Then
                MessageBox.Show("Verbindung fehlgeschlagen!" & Environment.NewLine() & Environment.NewLine() & _
                "NAS-Editor Update kann keine Verbindung zum Internet aufbauen." & Environment.NewLine() & Environment.NewLine() & _
                "Bitte überprüfen Sie folgende Punkte:" & Environment.NewLine() & _
                "• Ist der Computer mit dem Internet verbunden?" & Environment.NewLine() & _
                "• Können Sie andere Webseiten aufrufen?" & Environment.NewLine() & _
                "• Wird Ihr Computer durch eine Firewall oder einen Proxy geschützt?", _
                "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If

            'Kommandozeilenparameter für Update ohne Fragen abfangen
            For Each para In My.Application.CommandLineArgs
                If para.ToLower.Trim = "silent" Then ohneFragen = True
            Next

            URL = "https://www.updates.example/dl/glu5/LiveUpdate/NASEditor/"
            If UpdateTyp = UpdateTyp.Sonderupdate Then
                URL = "https://www.updates.example/dl/glu5/LiveUpdate/NASEditorSonderupdate/"
                SonderUpdate = True
                'Warnung bei Neuinstallation
                If AutoUpdate = False AndAlso ohneFragen = False Then
                    If MessageBox.Show("WARNUNG!" & Environment.NewLine & Environment.NewLine & _
                               "Sie starten das NAS-Editor Update als Sonderupdate." & Environment.NewLine & _
                               "Hierbei handelt es sich unter Umständen um eine nicht ausreichend getestete Beta-Version. Installieren Sie diese nur, wenn Sie von IXRITRA ausdrücklich darum gebeten wurden." & Environment.NewLine & Environment.NewLine & _
                               "Bitte klicken Sie nur auf ""OK"", wenn Sie sich sicher sind, dass diese Version installiert werden soll.", _
                                    "IXRITRA Live Update: Sonderupdate", _
                                        MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If
                End If
            End If

            downloader = New WebClient
            Dim proxy As String = IO.Path.Combine(CurDir(), "proxy.ini")
            If File.Exists(proxy) Then
                Dim Inird As New PRIRILOR.NET_LiveUpdate.Klassen.IniReader(proxy)
                Dim uid As String = Inird.ReadString("proxy", "uid", "")
                Dim pwd As String = Inird.ReadString("Proxy", "pwd", "")
                Dim padresse As String = Inird.ReadString("Proxy", "adresse", "")
                Dim pport As Integer = Inird.ReadInteger("Proxy", "port", 80)
                Dim meinProxy As New WebProxy(padresse, pport)
                Dim netzwerkcredentials As New System.Net.NetworkCredential(uid, pwd)
                meinProxy.Credentials = netzwerkcredentials
                downloader.Proxy = meinProxy
            Else
                downloader.Proxy = WebRequest.DefaultWebProxy()
            End If

            Dim AnzahlUpdates As Integer = 0
            ' Same gates as in the other routines. When the version is not newer, the "up to date"
            ' notice below is shown unless AutoUpdate is set.
            If UpdateVerfügbar() Then
                If VersionOnlineNeuerAlsInstallierte() Then
                    If (ohneFragen Or AutoUpdate) OrElse
                    MessageBox.Show("Möchten Sie auf die NAS-Editor - Version " & Me.Ver.ToString() & " aktualisieren?", "IXRITRA Live Update",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then

                        'GLU-Setup starten

                        If Not Directory.Exists("Programm") Then
                            Directory.CreateDirectory("Programm")
                        End If

                        'Datei downloaden
                        Dim Download2 As String = IO.Path.Combine(CurDir(), "glu5.exe")
                        Dim xex As Byte() = downloader.DownloadData("https://www.updates.example/dl/glu5/LiveUpdate/glu5.xex")
                        If File.Exists(Download2) Then
                            File.Delete(Download2)
                        End If
                        'Download speichern
                        System.IO.File.WriteAllBytes(Download2, xex)

                        'Update starten
                        Dim param As String = "prog=naseditor"
                        If SonderUpdate Then
                            param &= " sonderupdate"
                        End If
                        Dim PsI As New ProcessStartInfo(Download2, param)

                        Process.Start(PsI)
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    Else
                        'raus
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If
                Else
                    If AutoUpdate = False Then
                        MessageBox.Show("Ihre NAS-Editor - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Else
                If AutoUpdate = False AndAlso ZurZeitOffline = False Then
                    MessageBox.Show("Ihre NAS-Editor - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If
        End If
    End Sub

    ''' <summary>
    ''' GEO update, structured like Update_NASEditor with pre-checks before the server is contacted.
    ''' With "silent", it waits up to 60 seconds for geo8.net processes to end. It then checks
    ''' access to Programm and Geo8.NET.exe through Helper.ZugriffVorhanden, stops while glu5.exe
    ''' exists in the application folder, and applies an optional user whitelist. The consent prompt
    ''' shows the server's update date rather than a version number.
    ''' </summary>
    Private Sub Update_GEO()
        'Zweite Installation erforderlich?
        If IO.File.Exists("setup.exe") Then
            'Alle Dateien im Programm löschen, die erstmal nicht Bestandteil des normalen Updates sind.
            If Directory.Exists("Programm") Then
                ' The same exclusion rule as in Update_NASEditor applies: top-level files ending
                ' with an entry of Konstanten.GEODateiExclude, compared in lower case, are kept,
                ' and all other top-level files are deleted.
                For Each Datei In Directory.EnumerateFiles("Programm")
                    Dim Endpruefung As Boolean = False
                    For Each exFile In Konstanten.GEODateiExclude
                        If Datei.ToLower.EndsWith(exFile.ToLower) Then
                            Endpruefung = True
                        End If
                    Next
                    If Endpruefung = True Then
                        'Datei mit entsprechender Endung – nicht löschen.
                    Else
                        'alles andere kann weg.
                        File.Delete(Datei)
                    End If
                Next

                ' A subfolder goes only when it contains no file at any depth.
                For Each item In Directory.EnumerateDirectories("Programm")
                    If Directory.GetFiles(item, "*", IO.SearchOption.AllDirectories).Length = 0 Then
                        Directory.Delete(item, True)
                    End If
                Next
            End If

            Application.DoEvents()

            File.Copy("setup.exe", IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), True)
            File.Delete("setup.exe")

            Dim PsI As New ProcessStartInfo(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "update.exe"), "/SILENT /NOCANCEL   /DIR=" & Chr(34) & Application.StartupPath & Chr(34) & " /TYPE=" & Chr(34) & "Nur_Client" & Chr(34))
            Dim P As Process = Process.Start(PsI)
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Me.Hide()
        Else

            If Not Internetverbindung Then
                MessageBox.Show("Verbindung fehlgeschlagen!" & Environment.NewLine() & Environment.NewLine() & _
                "GEO8-Update kann keine Verbindung zum Internet aufbauen." & Environment.NewLine() & Environment.NewLine() & _
                "Bitte überprüfen Sie folgende Punkte:" & Environment.NewLine() & _
                "• Ist der Computer mit dem Internet verbunden?" & Environment.NewLine() & _
                "• Können Sie andere Webseiten aufrufen?" & Environment.NewLine() & _
                "• Wird Ihr Computer durch eine Firewall oder einen Proxy geschützt?", _
                "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If

            'Kommandozeilenparameter für Update ohne Fragen abfangen
            For Each para In My.Application.CommandLineArgs
                If para.ToLower.Trim = "silent" Then ohneFragen = True
            Next
            'Wird ausgeführt?
            Try
                ' Polls once per second for any process whose trimmed, lower-cased name is
                ' geo8.net. The wait ends as soon as none is found, or after 60 seconds
                ' regardless, and the update then continues. An exception while listing processes
                ' ends the wait silently.
                If ohneFragen Then
                    Try
                        Dim s As New Stopwatch()
                        s.Start()
                        While s.ElapsedMilliseconds < 60000
                            Dim _MyRunningProcess As Boolean = False
                            For Each Prozess As Process In Process.GetProcesses
                                If Prozess.ProcessName IsNot Nothing AndAlso Prozess.ProcessName.ToLower.Trim = "geo8.net" Then
                                    _MyRunningProcess = True
                                    Exit For
                                End If
                            Next

                            If _MyRunningProcess = False Then
                                Exit While
                            End If

                            System.Threading.Thread.Sleep(1000)
                        End While
                    Catch ex As Exception
                    End Try
                End If

                'Prüfen, ob GEO8 im gleichen Ordner installiert ist
                Dim GEO8ProgrammDir As String = Path.Combine(My.Application.Info.DirectoryPath, "Programm")

                ' These checks run only when Programm exists, so a fresh install skips them all.
                ' Any exception inside them jumps to the empty Catch below, which skips the
                ' remaining checks and lets the update proceed.
                If Directory.Exists(GEO8ProgrammDir) Then

                    'für Update Zugriffsrechte prüfen
                    If Not Helper.ZugriffVorhanden(GEO8ProgrammDir) Then
                        'Zugriff auf GEO8 Programm Pfad nicht möglich > Update kann nicht durchgeführt werden > Rausgehen!
                        MessageBox.Show("Kein Zugriff oder fehlende Zugriffsrechte auf den Pfad '" & GEO8ProgrammDir & "'!" & Environment.NewLine & Environment.NewLine & "Das Update kann nicht durchgeführt werden.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If

                    ' The file check applies only if Geo8.NET.exe exists; a missing executable
                    ' passes.
                    Dim GEO8_Exe As String = Path.Combine(GEO8ProgrammDir, "Geo8.NET.exe")
                    If File.Exists(GEO8_Exe) AndAlso Not Helper.ZugriffVorhanden(GEO8_Exe) Then
                        MessageBox.Show("Kein Zugriff auf die Datei '" & GEO8_Exe & "'!" & Environment.NewLine & Environment.NewLine & "Bitte stellen Sie sicher, dass ausreichende Zugriffsrechte vorhanden sind und dass gerade kein Benutzer GEO8 in diesem Verzeichnis gestartet hat." & Environment.NewLine & Environment.NewLine & "Das Update kann nicht durchgeführt werden.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If

                    'Prüfen, ob bereits ein anderer User das Update startet und glu5.exe im Programmverzeichnis existiert
                    Dim glu5Pfad As String = Path.Combine(My.Application.Info.DirectoryPath, "glu5.exe")
                    ' A glu5.exe in the application folder counts as a running update, because
                    ' each run writes the installer there before starting it. A leftover file
                    ' blocks later runs until it is deleted by hand, as the message explains.
                    If File.Exists(glu5Pfad) Then
                        'Wenn ja, rausgehen und Fehlermeldung anzeigen
                        MessageBox.Show("Scheinbar wird aktuell bereits ein Update durchgeführt." & Environment.NewLine & Environment.NewLine & "Falls diese Meldung wiederholt bzw. unbegründet erscheint, löschen Sie bitte die Datei '" & glu5Pfad & "' und starten das Update erneut.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If

                    'Whitelist Update prüfen: nur Benutzer, die in der Datei Update_Whitelist.txt aufgeführt sind, dürfen ein Update durchführen.
                    Dim GEO8ParameterVor2020Pfad As String = Path.Combine(GEO8ProgrammDir, "Geo8.xml")
                    ' Helper.GEO8ParameterPfad is given the older Geo8.xml location and returns
                    ' the parameter folder. An empty result or a missing folder skips the
                    ' whitelist check.
                    Dim GEO8ParameterPfad As String = Helper.GEO8ParameterPfad(GEO8ParameterVor2020Pfad)

                    If Not String.IsNullOrEmpty(GEO8ParameterPfad) AndAlso Directory.Exists(GEO8ParameterPfad) Then
                        Dim Update_Whitelist_Pfad As String = Path.Combine(GEO8ParameterPfad, "Sonderfunktionen", "Update_Whitelist.txt")
                        If File.Exists(Update_Whitelist_Pfad) Then
                            Dim listWhiteUsers As New List(Of String)
                            ' Reads the file with the system default encoding unless a byte-order
                            ' mark indicates another encoding. Each non-blank line is trimmed and
                            ' lower-cased before it is added.
                            Using stream As New FileStream(Update_Whitelist_Pfad, FileMode.Open, FileAccess.Read)
                                Using sr As New StreamReader(stream, System.Text.Encoding.Default, True)
                                    While Not sr.EndOfStream
                                        Dim zeile As String = sr.ReadLine()
                                        If Not String.IsNullOrWhiteSpace(zeile) Then
                                            listWhiteUsers.Add(zeile.Trim.ToLower)
                                        End If
                                    End While
                                End Using
                            End Using

                            ' An empty or blank-only file places no restriction. Example: the
                            ' lines " Builder " and "" give {"builder"}; user "BUILDER" passes and
                            ' "admin1" is refused.
                            If listWhiteUsers.Count > 0 AndAlso Not listWhiteUsers.Contains(Environment.UserName.ToLower.Trim) Then
                                MessageBox.Show("Keine Berechtigung zur Durchführung des Updates vorhanden:" & Environment.NewLine & Environment.NewLine & "Bitte wenden Sie sich bei Bedarf an ihren GEO8-Administrator.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                System.Diagnostics.Process.GetCurrentProcess.Kill()
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' GEONet and GEONetSonderupdate are the GEO server folders. As elsewhere, the beta
            ' warning appears only when neither ohneFragen nor AutoUpdate is set.
            URL = "https://www.updates.example/dl/glu5/LiveUpdate/GEONet/"
            If UpdateTyp = UpdateTyp.Sonderupdate Then
                URL = "https://www.updates.example/dl/glu5/LiveUpdate/GEONetSonderupdate/"
                SonderUpdate = True
                'Warnung bei Neuinstallation
                If AutoUpdate = False AndAlso ohneFragen = False Then
                    If MessageBox.Show("WARNUNG!" & Environment.NewLine & Environment.NewLine & _
                               "Sie starten das GEO8-Update als Sonderupdate." & Environment.NewLine & _
                               "Hierbei handelt es sich unter Umständen um eine nicht ausreichend getestete Beta-Version. Installieren Sie diese nur, wenn Sie von IXRITRA ausdrücklich darum gebeten wurden." & Environment.NewLine & Environment.NewLine & _
                               "Bitte klicken Sie nur auf ""OK"", wenn Sie sich sicher sind, dass diese Version installiert werden soll.", _
                                    "IXRITRA Live Update: Sonderupdate", _
                                        MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If
                End If
            End If

            downloader = New WebClient
            ' Proxy settings are read as plain text from proxy.ini in the current directory, with
            ' port 80 when the key is missing.
            Dim proxy As String = IO.Path.Combine(CurDir(), "proxy.ini")
            If File.Exists(proxy) Then
                Dim Inird As New PRIRILOR.NET_LiveUpdate.Klassen.IniReader(proxy)
                Dim uid As String = Inird.ReadString("proxy", "uid", "")
                Dim pwd As String = Inird.ReadString("Proxy", "pwd", "")
                Dim padresse As String = Inird.ReadString("Proxy", "adresse", "")
                Dim pport As Integer = Inird.ReadInteger("Proxy", "port", 80)
                Dim meinProxy As New WebProxy(padresse, pport)
                Dim netzwerkcredentials As New System.Net.NetworkCredential(uid, pwd)
                meinProxy.Credentials = netzwerkcredentials
                downloader.Proxy = meinProxy
            Else
                downloader.Proxy = WebRequest.DefaultWebProxy()
            End If

            Dim AnzahlUpdates As Integer = 0
            If UpdateVerfügbar() Then
                If VersionOnlineNeuerAlsInstallierte() Then
                    ' The title uses UpdateDatum, which VersionOnlineNeuerAlsInstallierte filled
                    ' just before. An unparsable server answer leaves DateTime.MinValue, and that
                    ' value is what the title then shows.
                    If (ohneFragen Or AutoUpdate) OrElse
                MessageBox.Show("Es sind Neuerungen vorhanden. Programm aktualisieren?", "GEO8 Live Update vom " & Me.UpdateDatum.ToShortDateString() & " " & Me.UpdateDatum.ToShortTimeString(),
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                        'GLU-Setup starten

                        If Not Directory.Exists("Programm") Then
                            Directory.CreateDirectory("Programm")
                        End If

                        'Datei downloaden
                        Dim Download2 As String = IO.Path.Combine(CurDir(), "glu5.exe")
                        Dim xex As Byte() = downloader.DownloadData("https://www.updates.example/dl/glu5/LiveUpdate/glu5.xex")
                        If File.Exists(Download2) Then
                            File.Delete(Download2)
                        End If
                        'Download speichern
                        System.IO.File.WriteAllBytes(Download2, xex)

                        'Update starten
                        Dim param As String = "prog=geo"
                        If SonderUpdate Then
                            param &= " sonderupdate"
                        End If
                        Dim PsI As New ProcessStartInfo(Download2, param)

                        Process.Start(PsI)
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    Else
                        'raus
                        System.Diagnostics.Process.GetCurrentProcess.Kill()
                    End If
                Else
                    If AutoUpdate = False Then
                        MessageBox.Show("Ihre GEO8 - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    System.Diagnostics.Process.GetCurrentProcess.Kill()
                End If
            Else
                ' Like the other routines, this one ends the process on every path that reaches
                ' this point.
                If AutoUpdate = False AndAlso ZurZeitOffline = False Then
                    MessageBox.Show("Ihre GEO8 - Version ist auf dem aktuellsten Stand.", "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End If
        End If
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Decides the answer once. If no network interface is available, the cache becomes False. If
    ''' one is available and Win32.InternetGetConnectedState returns True, the cache becomes True.
    ''' If an interface is available but the call returns False, the cache stays UseDefault: the
    ''' getter returns False and the next read repeats the check.
    ''' </summary>
    Private ReadOnly Property Internetverbindung() As Boolean
        Get
            If _InternetVerbindung = TriState.UseDefault Then
                If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                    Dim e As Win32.InternetConnectionState = Nothing
                    If Win32.InternetGetConnectedState(e, 0) Then
                        _InternetVerbindung = TriState.True
                    End If
                Else
                    _InternetVerbindung = TriState.False
                End If
            End If

            If _InternetVerbindung = TriState.True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Function VersionOnlineNeuerAlsInstallierte() As Boolean
        Try
            Dim AktVersion As String = Me.InstallierteVersion
            If AktVersion <> String.Empty AndAlso AktVersion.Split(CChar(".")).Length = 4 Then

                'Version online ist neuer als installierte Version

                Dim vo As New System.Version(Me.InstallierteVersion)
                If Software = Ixritra_Produkt.GEO Then
                    'VersionsduUpdateDatum ermitteln
                    Dim VersionsduUpdateDatumURL As String = ""
                    ' The query uses version=0 for normal and version=1 for Sonderupdate. The
                    ' answer is parsed with DateTime.TryParse under the current culture.
                    If UpdateTyp = Update_Typ.normal Then
                        VersionsduUpdateDatumURL = "https://www.updates.example/dl/glu5/LiveUpdate/versionsdatum.php?version=0"
                    ElseIf UpdateTyp = Update_Typ.Sonderupdate Then
                        VersionsduUpdateDatumURL = "https://www.updates.example/dl/glu5/LiveUpdate/versionsdatum.php?version=1"
                    End If
                    Dim result As String = Me.downloader.DownloadString(VersionsduUpdateDatumURL)
                    If Not DateTime.TryParse(result, UpdateDatum) Then
                        UpdateDatum = Nothing
                    End If

                End If

                ' Ver downloads Version.txt again here; its result is not cached.
                Dim vn As System.Version = Me.Ver

                ' Equal versions give False, which leads the callers to their "up to date" notice.
                Dim PruefeN_Grösser_O As Boolean = (vn > vo) 'N größer O?
                Return PruefeN_Grösser_O
            Else
                Return True
            End If
        Catch ex As Exception
            Return True 'Update durchführen; wenn installierte Version nichts erwartetes ist
        End Try
    End Function

    ''' <summary>
    ''' Advances ProgressBar1 by its Step value, shows the file name and processes pending window
    ''' messages, so the change is painted while the caller keeps the UI thread busy.
    ''' </summary>
    Public Sub PerformStep(ByVal Datei As String)
        Me.ProgressBar1.PerformStep()
        Me.lblDatei.Text = Datei
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each Update_* routine replaces this instance with a new WebClient that carries the proxy
    ''' before Ver is read. The initial instance is only used if Ver runs earlier.
    ''' </summary>
    Private WithEvents downloader As New System.Net.WebClient


    Public ReadOnly Property InstallierteVersion() As String
        Get
            Dim ProgrammVER As String = ""
            Dim AktVersion As String

            Select Case Software
                Case Ixritra_Produkt.GEO
                    ProgrammVER = IO.Path.Combine(CurDir(), "Programm")
                Case Else
                    ProgrammVER = IO.Path.Combine(CurDir(), "Programm")
            End Select

            If Directory.Exists(ProgrammVER) Then
                Dim Eintraege As String() = Directory.GetFiles(ProgrammVER, "Ver*")
                Array.Sort(Eintraege)
                If Eintraege.Length > 0 Then
                    Dim verInfo As New DirectoryInfo(Eintraege(Eintraege.Length - 1))
                    AktVersion = verInfo.Name.Replace("Ver_", String.Empty)
                    Return AktVersion
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Performs the same lookup as InstallierteVersion but returns the marker's LastWriteTime
    ''' converted to text. There is no folder check here, so a missing Programm folder makes
    ''' GetFiles throw DirectoryNotFoundException.
    ''' </summary>
    Public ReadOnly Property InstallierteVersionDatum() As String
        Get
            Dim ProgrammVER As String = ""
            Select Case Software
                Case Ixritra_Produkt.GEO
                    ProgrammVER = IO.Path.Combine(CurDir(), "Programm")
                Case Else
                    ProgrammVER = IO.Path.Combine(CurDir(), "Programm")
            End Select
            Dim Eintraege As String() = Directory.GetFiles(ProgrammVER, "Ver*")
            Array.Sort(Eintraege)
            If Eintraege.Length > 0 Then
                Dim verInfo As New FileInfo(Eintraege(Eintraege.Length - 1))
                Return verInfo.LastWriteTime
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' If "Pririlor.net Start.exe" exists in the current directory, starts it with every
    ''' command-line argument appended, each followed by a space. No quoting is added, and the
    ''' window gets focus. Failures are shown and appended to err.txt.
    ''' </summary>
    Public Sub Start()
        Try
            If File.Exists("Pririlor.net Start.exe") Then
                'Wenn Parameter angegeben, entwerfen und Programm starten
                Dim sParameter As String = String.Empty
                For Each item In My.Application.CommandLineArgs
                    sParameter &= item & " "
                Next
                Shell("Pririlor.net Start.exe " & sParameter, AppWinStyle.NormalFocus) 'damit nach dem Start auch der Focus darauf gelegt wird, was ab 2007 bei PririlorLU wichtig ist
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PRIRILOR.NET Start", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Log(ex.Message)
        End Try
    End Sub

    Public Function UpdateVerfügbar() As Boolean

        Dim VersionOnline As String = String.Empty
        Try
            VersionOnline = Me.Version.ToString
        Catch exWeb As WebException
            Log(exWeb.ToString)
            MessageBox.Show("Das Update kann zur Zeit nicht ausgeführt werden, weil dieses aktualisiert wird." & Environment.NewLine & Environment.NewLine & "Bitte probieren Sie es zu einem späteren Zeitpunkt erneut.",
                                    "IXRITRA Live Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ZurZeitOffline = True

            Return False
        End Try

        Try
            Dim Verfügbar As Boolean = False
            If Software = Ixritra_Produkt.GEO Then
                Verfügbar = True
            Else
                'Prüfen, ob die Version vorhanden ist und nicht gerade Neu aufgespielt wird.
                If Not File.Exists(IO.Path.Combine("Programm", VersionOnline)) Then
                    Verfügbar = True
                End If
            End If
            Return Verfügbar
        Catch ex As Exception
            MessageBox.Show(ex.Message, "IXRITRA Live Update Start", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Log(ex.Message)
            ' A failure in the file check is shown and logged, and then ends the process.
            System.Diagnostics.Process.GetCurrentProcess.Kill()
        End Try
    End Function

    ''' <summary>
    ''' Appends a timestamped entry followed by blank lines to err.txt in the current directory; the
    ''' file is created if it doesn't exist.
    ''' </summary>
    Private Sub Log(ByVal Log As String)
        Dim sw As New StreamWriter("err.txt", True)
        sw.WriteLine(Now & " : " & Log & vbNewLine & vbNewLine)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Builds "Ver_" plus the online version, matching the marker names that InstallierteVersion
    ''' strips. Each read triggers a download through Ver.
    ''' </summary>
    Public ReadOnly Property Version() As String
        Get
            Return "Ver_" & Ver.ToString
        End Get
    End Property

    ''' <summary>
    ''' Downloads URL &amp; "Version.txt" on every read and parses the text as System.Version. Text
    ''' that isn't two to four dot-separated numbers makes the constructor throw.
    ''' </summary>
    Public ReadOnly Property Ver() As System.Version
        Get
            Dim verWebsite As String = downloader.DownloadString(URL & "Version.txt")
            Dim nVer As New System.Version(verWebsite)
            Return nVer
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Drag state. The press point is stored in client coordinates and used as the anchor while the
    ''' left button is held.
    ''' </summary>
    Private _IsMouseDragging As Boolean = False
    Private _MouseDownX As Integer = 0
    Private _MouseDownY As Integer = 0

    ''' <summary>
    ''' Only a left-button press within the top 28 pixels of the client area starts a drag.
    ''' </summary>
    Private Sub frmUpdate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Y < 28 Then
            'Hier kann das Formular mit der Maus verschoben werden..
            If e.Button = MouseButtons.Left Then
                Me._IsMouseDragging = True
                Me._MouseDownX = e.X
                Me._MouseDownY = e.Y
            End If
        End If
    End Sub

    Private Sub frmUpdate_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Me._IsMouseDragging Then
            ' Get the new location
            Dim folgepositionMaus As Point = New Point()
            ' e is relative to the form, which moves with the pointer, so the offset from the
            ' press point is the distance to move. Pressed at (100,10) with the pointer now at
            ' (130,15), the form moves 30 right and 5 down, and the pointer is again at (100,10)
            ' in client terms.
            folgepositionMaus.X = Me.Location.X + (e.X - Me._MouseDownX)
            folgepositionMaus.Y = Me.Location.Y + (e.Y - Me._MouseDownY)
            Me.Location = folgepositionMaus
        End If
    End Sub

    Private Sub frmUpdate_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Releasing the left button anywhere on the form ends the drag; other buttons leave the
        ' state unchanged.
        If e.Button = MouseButtons.Left Then
            System.Diagnostics.Debug.WriteLine("MouseButtons.Left hat Release")
            Me._IsMouseDragging = False
        End If
    End Sub
End Class
