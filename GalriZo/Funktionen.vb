' Collects shared helper routines: reading the installed version from version files, locating
' Compact Framework CAB files, a progress form, web downloads, logging, zip packing and unpacking,
' registry access, and framework, rights and TLS checks. Apart from the nested classes, every
' member is Shared and needs no instance. Several routines report unexpected errors through the
' private Fehlermeldung message box, while others swallow errors and return a fallback value.
' DownloadFile and getInternetDatum both go through BuildWebClient, which returns a cookie-keeping
' client with an optional proxy read from proxy.ini. Show_Progress_Marquee and
' Show_Progress_Marquee_Beenden run on different threads and communicate only through a shared
' flag. OrdnerPacken feeds DateienKomprimieren, DateiEntpacken checks each entry with
' Pfad_im_Zielordner, and the GEOINT registry wrappers prefix a fixed base key before calling the
' CurrentUser read and write routines.
Imports System.IO
Imports System.Net
Imports System.IO.Compression
Imports Nini.Config
Imports Nini.Ini
Public Class Funktionen

#Region "GEOINT_Installationsinformationen"

  ''' <summary>
  ''' Plain data holder with three public string fields, each starting as String.Empty rather than
  ''' Nothing, so callers can compare against String.Empty without null checks.
  ''' </summary>
  Public Class GEOINT_Installation

    Public Pfad_mit_GEOINT_EXE As String = String.Empty
    Public Pfad As String = String.Empty
    Public Version As String = String.Empty

  End Class

  Public Shared Suche_GEOINT_Installationen_auf_dem_Gerät_Abbrechen As Boolean = False
  ''' <summary>
  ''' Base subkey below HKEY_CURRENT_USER that GetRegPfad_GEOINT puts in front of every relative
  ''' path passed to RegRead_GEOINT and RegWrite_GEOINT.
  ''' </summary>
  Private Const _RegistryPfad_GEOINT As String = "Software\IXRITRA\GEOINT_Mobile"

  ''' <summary>
  ''' Suche nach installierten GEOINT-Versionen
  ''' </summary>
  ''' <returns>Liste der gefundenen GEOINT_Installation</returns>
  Public Shared Function Suche_GEOINT_Installationen_auf_dem_Gerät() As List(Of GEOINT_Installation)

    Try

      ' Clearing happens inside Try, so a failure is reported through Fehlermeldung and the list
      ' is still returned afterwards.
      _GEOINT_Installationen.Clear()

    Catch ex As Exception

      Call Fehlermeldung(ex, "Fehler bei der Suche nach auf dem Gerät installierten NorbeTia-Versionen!")

    End Try

    Return _GEOINT_Installationen

  End Function

  ''' <summary>
  ''' Verzeichnisse auf dem Gerät durchsuchen nach einer installierten NorbeTia - Version
  ''' </summary>
  Private Shared Sub Durchsuche_Verzeichnisse_Thread()

    Try
      Dim myStopwatch As New Stopwatch()

      myStopwatch.Start()

      Call Durchsuche_Verzeichnisse("geo*mobile.exe")

      myStopwatch.Stop()

      myStopwatch.Stop()


    Catch ex As Exception

      ' A ThreadAbortException is raised when the thread running this search is aborted; it is
      ' swallowed, so cancelling the search shows no error box.
      If TypeOf (ex) Is Threading.ThreadAbortException Then

      Else

        ' The last directory and file recorded in the shared fields are appended, so the message
        ' shows where the search stopped.
        Call Fehlermeldung(ex, "Fehler bei der Suche nach auf dem Gerät installierten NorbeTia-Versionen!" & vbCrLf & vbCrLf & "Letzter Pfad: " & _Durchsuche_Verzeichnisse_aktueller_Pfad & vbCrLf & "Letzte Datei: " & _Durchsuche_Verzeichnisse_aktuelle_Datei)

      End If

    End Try

  End Sub

  ''' <summary>
  ''' Shared progress state for the directory search, read here only to build the error message.
  ''' </summary>
  Private Shared _Durchsuche_Verzeichnisse_aktueller_Pfad As String = String.Empty
  Private Shared _Durchsuche_Verzeichnisse_aktuelle_Datei As String = String.Empty

  ''' <summary>
  ''' Verzeichnisse auf dem Gerät durchsuchen nach einer installierten NorbeTia - Version
  ''' </summary>
  ''' <param name="Pfad">Nur der Start und das Ende eines Pfades ist notwendig, den Rest kann das Progamm herausarbeiten</param>
  Private Shared Sub Durchsuche_Verzeichnisse(ByVal Suchtext As String,
                                              Optional ByVal Pfad As String = "*")

  End Sub

  ''' <summary>
  ''' Shared result list; Suche_GEOINT_Installationen_auf_dem_Gerät returns this instance itself
  ''' rather than a copy, so each new call empties the list that earlier callers hold.
  ''' </summary>
  Private Shared _GEOINT_Installationen As New List(Of GEOINT_Installation)

  ''' <summary>
  ''' GEOINT_Installation aus der Exe lesen
  ''' </summary>
  ''' <param name="Dateiname">Name der NorbeTia.exe - Datei</param>
  ''' <returns>GEOINT_Installation</returns>
  Private Shared Function GEOINT_Installationsinformation_anhand_Dateiname(ByVal Dateiname As String) As GEOINT_Installation

    Dim _Info As New GEOINT_Installation

    Return _Info
  End Function

  ''' <summary>
  ''' Um die GEOINT_Installationsinformationen zu ergänzen, die nach der Ermittlung über den RohDump ergänzt werden sollen
  ''' </summary>
  Public Shared Sub Update_GEOINT_Installationsinformationen(ByRef Installationen As List(Of GEOINT_Installation))
  End Sub

#End Region

#Region "is Tablet Version"

  Public Shared ReadOnly Property Tablet_Version As Boolean
    Get

      ' Hard-wired to True, so every caller that branches on it, such as
      ' Device_Framework_35_installiert, takes the tablet branch.
      Return True

    End Get
  End Property

#End Region

#Region "Versionsdatei löschen"

  Public Shared Sub Versionsdatei_löschen()

    ' Matches every file in the startup folder whose name begins with Ver, the same pattern
    ' InstallierteVersion reads, so after a complete run InstallierteVersion returns String.Empty.
    Dim dateien As String() = Directory.GetFiles(Application.StartupPath, "Ver*")

    If dateien.Length > 0 Then
      For Each dat In dateien
        ' Each deletion has its own Try, so one locked or read-only file does not stop the
        ' remaining files from being removed.
        Try
          File.Delete(dat)
        Catch ex As Exception

        End Try
      Next
    End If
  End Sub

#End Region

#Region "InstallierteVersion"

  Public Shared Function InstallierteVersion() As String
    Try
      Dim dateien As String() = Directory.GetFiles(Application.StartupPath, "Ver*")
      ' Array.Sort compares the names as text, not as version numbers: for Ver_1.2 and Ver_1.10
      ' the character 2 sorts after 1, so Ver_1.2 ends up as the last element.
      Array.Sort(dateien)
      If dateien.Length > 0 Then
        ' DirectoryInfo is used only to take the last path segment, i.e. the file name; removing
        ' Ver_ leaves 1.2 from Ver_1.2, while a name matching Ver* without the underscore is
        ' returned unchanged.
        Return New DirectoryInfo(dateien(dateien.Length - 1)).Name.Replace("Ver_", String.Empty)
      Else
        Return String.Empty
      End If
    Catch ex As Exception
      ' Any IO failure, such as an unreadable startup folder, is reported as no installed version
      ' instead of as an error.
      Return String.Empty
    End Try
  End Function

#End Region

#Region ".NET Framework - Einstellungen"

  ''' <summary>
  ''' Ist auf dem GEOINT-Tablet der Compact Framework installiert?
  ''' </summary>
  Public Shared Function Device_Framework_35_installiert() As Boolean
    ' Because Tablet_Version always returns True, this function returns True.
    If Tablet_Version Then
      Return True
    Else

    End If
  End Function


  ''' <summary>
  ''' Welche CAB - Datei wird für das Compact Framework benötigt?
  ''' </summary>
  Public Shared Function Compact_Framework_benötigte_CAB_Datei(ByVal Betriebssystem_Kürzel As String) As String

    ' Returning String.Empty makes Compact_Framework_benötigte_CAB_Datei_mit_Pfad take its branch
    ' that reports the installation file could not be determined.
    Return String.Empty

  End Function

  ''' <summary>
  ''' Welche CAB - Datei wird für das Compact Framework Messages benötigt?
  ''' </summary>
  Public Shared Function Compact_Framework_Messages_benötigte_CAB_Datei(ByVal Betriebssystem_Kürzel As String) As String

    ' The abbreviation is trimmed and lower-cased first, so " WM " and "wm" both select the
    ' wm-specific file; any other value, including an empty string, gets the generic file name.
    If Betriebssystem_Kürzel.ToLower.Trim = "wm" Then
      Return "NETCFv35.Messages.DE.wm.cab"
    Else
      Return "NETCFv35.Messages.DE.cab"
    End If
  End Function

  ''' <summary>
  ''' Pfad zur CAB - Datei für das Compact Framework abhängig von dem Betriebssystem bestimmen
  ''' </summary>
  Public Shared Function Compact_Framework_benötigte_CAB_Datei_mit_Pfad(ByVal Betriebssystem_Kürzel As String) As String
    Dim Pfad As String = String.Empty
    Try
      Dim ass As String = Application.StartupPath
      Dim info As New DirectoryInfo(ass)
      ' A startup folder without a parent, i.e. a drive root, is rejected silently with
      ' String.Empty before any message box is shown.
      If IsNothing(info.Parent) Then
        Return String.Empty
      End If
      ' The CompactFramework folder is looked for directly inside the startup folder
      ' (info.FullName), not inside its parent.
      Pfad = Path.Combine(info.FullName, "CompactFramework\")
      If Not Directory.Exists(Pfad) Then
        Call GsMessageBox.Show("Das Verzeichnis '" & Pfad & "' mit den benötigten Installationsdateien wurde nicht gefunden!" & vbCrLf & vbCrLf & "Bitte installieren Sie NorbeTia ggf. erneut am PC oder installieren das .NET - Framework manuell auf diesem Gerät.", "GalriZo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return String.Empty
      End If

      ' CAB - Datei aus dem Install - Verzeichnis herausfinden, nur diese muss kopiert werden
      Dim CABDatei As String = Compact_Framework_benötigte_CAB_Datei(Betriebssystem_Kürzel)
      If CABDatei <> String.Empty Then
        Pfad = Path.Combine(Pfad, CABDatei)
      Else
        Call GsMessageBox.Show("Die benötigte Installationsdatei konnte nicht bestimmt werden!" & vbCrLf & vbCrLf & "Bitte installieren Sie das .NET - Framework ggf. manuell auf diesem Gerät.", "GalriZo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return String.Empty
      End If
      ' Every failure path tells the user and then returns String.Empty, so a caller only needs to
      ' test for String.Empty.
      If Not File.Exists(Pfad) Then
        Call GsMessageBox.Show("Die benötigte Installationsdatei '" & Pfad & "' liegt nicht vor!" & vbCrLf & vbCrLf & "Bitte installieren Sie NorbeTia ggf. erneut am PC oder installieren das .NET - Framework manuell auf diesem Gerät.", "GalriZo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return String.Empty
      End If
    Catch ex As Exception
      ' After an unexpected exception there is no early Return, so the function returns whatever
      ' Pfad held at that moment, which may be the folder without the file name.
      Call Fehlermeldung(ex, "Fehler bei der Ermittlung der benötigten .NET - Framework - Installationsdatei!")
    End Try
    Return Pfad
  End Function

  ''' <summary>
  ''' Pfad zur CAB - Datei für das Compact Framework Messages abhängig von dem Betriebssystem bestimmen
  ''' </summary>
  Public Shared Function Compact_Framework_Messages_benötigte_CAB_Datei_mit_Pfad(ByVal Betriebssystem_Kürzel As String) As String
    ' Same sequence as Compact_Framework_benötigte_CAB_Datei_mit_Pfad, but the file name comes
    ' from Compact_Framework_Messages_benötigte_CAB_Datei, which always yields a non-empty name,
    ' so the branch that reports an undetermined file is not reached.
    Dim Pfad As String = String.Empty
    Try
      Dim ass As String = Application.StartupPath
      Dim info As New DirectoryInfo(ass)
      If IsNothing(info.Parent) Then
        Return String.Empty
      End If
      Pfad = Path.Combine(info.FullName, "CompactFramework\")
      If Not Directory.Exists(Pfad) Then
        Call GsMessageBox.Show("Das Verzeichnis '" & Pfad & "' mit den benötigten Installationsdateien wurde nicht gefunden!" & vbCrLf & vbCrLf & "Bitte installieren Sie NorbeTia ggf. erneut am PC oder installieren die .NET - Framework - Meldungen manuell auf diesem Gerät.", "GalriZo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return String.Empty
      End If

      ' CAB - Datei aus dem Install - Verzeichnis herausfinden, nur diese muss kopiert werden
      Dim CABDatei As String = Compact_Framework_Messages_benötigte_CAB_Datei(Betriebssystem_Kürzel)
      If CABDatei <> String.Empty Then
        Pfad = Path.Combine(Pfad, CABDatei)
      Else
        Call GsMessageBox.Show("Die benötigte Installationsdatei konnte nicht bestimmt werden!" & vbCrLf & vbCrLf & "Bitte installieren Sie die .NET - Framework - Meldungen ggf. manuell auf diesem Gerät.", "GalriZo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return String.Empty
      End If
      If Not File.Exists(Pfad) Then
        Call GsMessageBox.Show("Die benötigte Installationsdatei '" & Pfad & "' liegt nicht vor!" & vbCrLf & vbCrLf & "Bitte installieren Sie NorbeTia ggf. erneut am PC oder installieren die .NET - Framework - Meldungen manuell auf diesem Gerät.", "GalriZo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return String.Empty
      End If
    Catch ex As Exception
      Call Fehlermeldung(ex, "Fehler bei der Ermittlung der benötigten .NET - FrameworkMessages - Installationsdatei!")
    End Try
    Return Pfad
  End Function

#End Region

#Region "WarteUhr Fortschrittsbalken"

  ''' <summary>
  ''' Shared flag that Show_Progress_Marquee polls every 100 ms; it is the only link between the
  ''' thread showing the progress form and the thread ending it.
  ''' </summary>
  Private Shared _Show_Progress_Marquee_aktiv As Boolean

  ''' <summary>
  ''' Soll der ProgressMarquee angezeigt werden?
  ''' </summary>
  Public Shared Property Show_Progress_Marquee_aktiv As Boolean
    Get
      Return _Show_Progress_Marquee_aktiv
    End Get
    Set(ByVal value As Boolean)
      _Show_Progress_Marquee_aktiv = value
      ' After storing the value, the setter sleeps one polling interval and pumps messages, giving
      ' the marquee loop a chance to notice the change before the caller continues.
      System.Threading.Thread.Sleep(100)
      Application.DoEvents()
    End Set
  End Property

  ''' <summary>
  ''' Fortschrittsbalken anzeigen als Extra Thread damit die GsListbox ungestört arbeiten
  ''' </summary>
  Public Shared Sub Show_Progress_Marquee(ByVal InfoText As String)
    Try
      ' The flag is set by this method itself on entry, so the loop below runs until
      ' Show_Progress_Marquee_Beenden or the property sets it to False.
      _Show_Progress_Marquee_aktiv = True
      Using _ProgrssMarquee As New frmProgress
        Try
          _ProgrssMarquee.Init_Marquee(InfoText)
          _ProgrssMarquee.Show()
          _ProgrssMarquee.TopMost = True
          ' Keeps the form alive on this thread: sleep 100 ms, bring the form forward, repaint,
          ' then process pending messages with Application.DoEvents.
          While _Show_Progress_Marquee_aktiv
            System.Threading.Thread.Sleep(100)
            _ProgrssMarquee.BringToFront()
            _ProgrssMarquee.Refresh()
            Application.DoEvents()
          End While
        Catch ex As Exception

        End Try
        ' Close is reached even if the loop threw, because the inner Catch swallows the exception;
        ' Using then disposes the form.
        _ProgrssMarquee.Close()
      End Using

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Fortschrittsbalken beenden und ggf warten, bis der Thread beendet ist
  ''' </summary>
  ''' <param name="ProgressThread">ggf. ProgressThread auf beenden warten, alternativ den Wert Nothing eintragen und das Programm läuft weiter</param>
  Public Shared Sub Show_Progress_Marquee_Beenden(ByVal ProgressThread As Threading.Thread)
    Try
      ' The property rather than the field is set, so the 100 ms pause and DoEvents in its setter
      ' happen before the wait starts.
      Show_Progress_Marquee_aktiv = False
      ' With ProgressThread = Nothing, reading IsAlive raises a NullReferenceException that the
      ' Catch swallows, so the method returns right away without waiting, as the parameter
      ' description says.
      While ProgressThread.IsAlive
        System.Threading.Thread.Sleep(100)
        Application.DoEvents()
      End While
    Catch ex As Exception
      ' keine Ausgabe, da ggf. der Thread vorher selbst aufgerufen wurde
    End Try
  End Sub

#End Region

#Region "Web - Zugriffe"

  Public Shared Function BuildWebClient() As System.Net.WebClient
    ' Avoid "403 Forbidden" responses
    Dim su As New MyCookieClient()
    Try
      ' A browser-like user agent header is sent with every request made by this client.
      su.Headers(HttpRequestHeader.UserAgent) = "Mozilla/5.0 (Windows NT 6.0; WOW64) AppleWebKit/535.7 (KHTML, like Gecko) Chrome/16.0.912.75 Safari/535.7"

      Dim Datei As String = Path.Combine(Application.StartupPath, "proxy.ini")
      Try
        ' proxy.ini is looked for first in the startup folder, then in its parent; if the startup
        ' folder has no parent, the exception is ignored and the first path is kept, so the
        ' File.Exists check below simply fails.
        If Not File.Exists(Datei) Then
          Datei = Path.Combine(New DirectoryInfo(Application.StartupPath).Parent.FullName, "proxy.ini")
        End If
      Catch ex As Exception

      End Try
      If File.Exists(Datei) Then
        Try
          ' CaseSensitive = False lets section and key names match regardless of their case in the
          ' INI file.
          Dim source As New IniConfigSource(Datei) With {
          .CaseSensitive = False
          }
          ' Missing keys fall back to empty user name, password and address and to port 80; any
          ' exception while reading or building the proxy leads to the system default proxy
          ' instead.
          Dim UID As String = source.Configs("Proxy").GetString("uid", String.Empty)
          Dim PWD As String = source.Configs("Proxy").GetString("pwd", String.Empty)
          Dim ProxyAdresse As String = source.Configs("Proxy").GetString("adresse", String.Empty)
          Dim ProxyPort As Integer = source.Configs("Proxy").GetInt("port", 80)
          Dim myProxy = New WebProxy(ProxyAdresse, ProxyPort)
          Dim mycredentials = New NetworkCredential(UID, PWD)
          myProxy.Credentials = mycredentials
          su.Proxy = myProxy
        Catch ex As Exception
          su.Proxy = WebRequest.DefaultWebProxy
        End Try
      Else
        su.Proxy = WebRequest.DefaultWebProxy
      End If
    Catch ex As Exception

    End Try

    ' Returned typed as WebClient, but the object is a MyCookieClient, so requests made through it
    ' share one cookie container.
    Return su
  End Function

  ''' <summary>
  ''' WebClient subclass that attaches one CookieContainer per instance to every HTTP request, so
  ''' cookies set by one response are sent with later requests of the same client object.
  ''' </summary>
  Public Class MyCookieClient
    Inherits WebClient

    Private m_container As New Net.CookieContainer()
    Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest

      Dim _WebRequest As WebRequest = Nothing

      Try

        _WebRequest = MyBase.GetWebRequest(address)

        ' Only HTTP and HTTPS requests expose CookieContainer; other request types, such as file
        ' URIs, pass through unchanged.
        If TypeOf _WebRequest Is HttpWebRequest Then
          CType(_WebRequest, HttpWebRequest).CookieContainer = m_container
        End If

      Catch ex As Exception
        ' On failure the error box is shown and Nothing is returned to WebClient.
        Call Funktionen.Fehlermeldung(ex, "Fehler beim Erzeugen einer Web-Anfrage!")
      End Try

      Return _WebRequest

    End Function

  End Class

  Public Shared Function DownloadFile(ByVal address As String,
                                      ByVal fileName As String) As Boolean
    Try
      ' A new client, with proxy settings read again from proxy.ini, is built for each download
      ' and disposed afterwards, so cookies do not carry over between DownloadFile calls.
      Using _WebClient As WebClient = BuildWebClient()
        _WebClient.DownloadFile(address, fileName)
      End Using
      Return True
    Catch ex As Exception
      ' Any failure, network or file system, is reduced to False; the exception details are not
      ' passed on.
      Return False
    End Try
  End Function

  Public Shared Function getInternetDatum() As Date
    ' Local time is the fallback whenever the download or the parsing fails.
    Dim Datum As Date = Now
    Try
      Dim TempDatei As String = Path.GetTempFileName()
      Try
        If DownloadFile("http://www.vendor.example/dl/GwNet/datum.php", TempDatei) Then
          ' CDate parses the downloaded text with the current culture's date rules; unparsable
          ' content throws, is caught below and leaves Now in place.
          Datum = CDate(File.ReadAllText(TempDatei))
        End If
      Finally
        ' The temp file from GetTempFileName is deleted in Finally, whether or not the download
        ' worked.
        File.Delete(TempDatei)
      End Try
    Catch ex As Exception

    End Try
    ' Only the date part is returned; the time of day is set to midnight.
    Return Datum.Date
  End Function

#End Region

#Region "Fehlermeldung"

  Private Shared Sub Fehlermeldung(ByVal ex As Exception,
                                   Optional ByVal ZusatzInfo As String = "")
    Dim Meldung As String = String.Empty
    ' Without ZusatzInfo the message starts directly with the error text. Example: ZusatzInfo "X"
    ' and exception message "Y" give X, a blank line, Fehler: Y, a blank line, then the stack
    ' trace.
    If ZusatzInfo <> String.Empty Then
      Meldung = ZusatzInfo & vbCrLf & vbCrLf
    End If
    Meldung = Meldung & "Fehler: " & ex.Message & vbCrLf & vbCrLf & "StackTrace:" & vbCrLf & ex.StackTrace
    Call GsMessageBox.Show(Meldung, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Error)
  End Sub

#End Region

#Region "Lizenz"

  Public Shared Function Lizenz_Online_Dateiname(ByVal Büroname As String) As String
    ' Lower-casing comes first, so capital umlauts are replaced too; Trim removes invalid
    ' file-name characters only at both ends, not inside. Example: "Büro Süd" becomes "büro süd",
    ' then "buero sued", then "buero_sued".
    Return Büroname.ToLower.Trim(Path.GetInvalidFileNameChars()).Replace("ü", "ue").Replace("ö", "oe").Replace("ä", "ae").Replace("ß", "ss").Replace(" ", "_")
  End Function

#End Region

#Region "Image - Manipulation"

  ''' <summary>
  ''' Skaliert ein Bild und somit auch das Control
  ''' </summary>
  Public Shared Function Image_Skalieren(ByVal myImage As Image,
                                         Optional ByVal Faktor_X As Double = 0,
                                         Optional ByVal Faktor_Y As Double = 0) As Image

    ' Only the exact pair 1 and 1 returns the original image object; any other pair, including the
    ' default 0 and 0, creates a new bitmap of the scaled size, so callers pass both factors.
    If Faktor_X = 1 AndAlso Faktor_Y = 1 Then
      Return myImage
    Else
      ' Sizes go through CInt, which rounds halves to even: a 5 x 3 image at factor 0.5 gives 2 x
      ' 2, since 2.5 rounds to 2 and 1.5 rounds to 2.
      Dim mybitmap As New Bitmap(CInt(myImage.Width * Faktor_X), CInt(myImage.Height * Faktor_Y))

      Using g As Graphics = Graphics.FromImage(mybitmap)
        ' Clearing to Transparent keeps uncovered pixels transparent; DrawImage then stretches the
        ' whole source rectangle onto the whole target bitmap.
        g.Clear(Color.Transparent)
        g.DrawImage(myImage,
                    New Rectangle(0, 0, mybitmap.Width, mybitmap.Height),
                    New Rectangle(0, 0, myImage.Width, myImage.Height),
                    GraphicsUnit.Pixel)
      End Using

      Return mybitmap
    End If

  End Function

#End Region

#Region "Form - Controls skalieren"

  ''' <summary>
  ''' Alle Controls auf einem Formular skalieren
  ''' </summary>
  Public Shared Sub Form_Skalieren(ByRef Frm As Form,
                                   ByVal Faktor As Double)

    ' Children are scaled first, while the form's own size is still unscaled.
    For i = 0 To Frm.Controls.Count - 1
      Control_Skalieren(Frm.Controls(i), Faktor)
    Next
    ' Setting maximum, current and minimum size to the same value fixes the form size: 800 x 600
    ' with Faktor 1.25 becomes exactly 1000 x 750. MaximumSize is set before Size, so the new size
    ' is not limited by an older maximum.
    Frm.MaximumSize = New Size(CInt(Frm.Width * Faktor), CInt(Frm.Height * Faktor))
    Frm.Size = Frm.MaximumSize
    Frm.MinimumSize = Frm.MaximumSize
  End Sub

  ''' <summary>
  ''' Form mit allen Controls darauf skalieren
  ''' </summary>
  Private Shared Sub Control_Skalieren(ByRef ctrl As Control,
                                       ByVal Faktor As Double)
    ' Recursion is depth first: a container's children are scaled before the container itself,
    ' each relative to its own parent.
    For i = 0 To ctrl.Controls.Count - 1
      Control_Skalieren(ctrl.Controls(i), Faktor)
    Next

    ' das Dock muss immer None sein, ZB die Ribbonstatusbar ist ein typischer Fall dafür
    ' ein Old - Style - Ribbon besitzt dieser Eigenschaft nicht
    ctrl.Dock = DockStyle.None
    ' Only the anchor combinations checked here are handled: Top+Left scales position and size,
    ' Top+Bottom+Left and Top+Left+Right scale only the position, and any other anchoring, such as
    ' all four sides, leaves position and size unchanged.
    If ctrl.Anchor = (AnchorStyles.Top Or AnchorStyles.Left) Then
      ctrl.Location = New Point(CInt(ctrl.Left * Faktor), CInt(ctrl.Top * Faktor))
      ctrl.Size = New Size(CInt(ctrl.Width * Faktor), CInt(ctrl.Height * Faktor))
    ElseIf ctrl.Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left) OrElse
           ctrl.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right) Then
      ctrl.Location = New Point(CInt(ctrl.Left * Faktor), CInt(ctrl.Top * Faktor))
    End If

    ' Type-specific adjustments follow; the status bar branch docks it to Bottom again after the
    ' Dock reset above.
    If TypeOf (ctrl) Is Janus.Windows.UI.Tab.UITab Then
      With CType(ctrl, Janus.Windows.UI.Tab.UITab)
        .ItemSize = New Size(CInt(.ItemSize.Width * Faktor), CInt(.ItemSize.Height * Faktor))
      End With
    ElseIf TypeOf (ctrl) Is PictureBox Then
      With CType(ctrl, PictureBox)
        ' StretchImage makes the picture follow the box's scaled size instead of keeping its pixel
        ' size.
        .SizeMode = PictureBoxSizeMode.StretchImage
      End With
    ElseIf TypeOf (ctrl) Is Janus.Windows.EditControls.UIButton Then
      With CType(ctrl, Janus.Windows.EditControls.UIButton)
        ' ImageSize is scaled only when the button actually has an image.
        If Not .Image Is Nothing Then
          .ImageSize = New Size(CInt(.ImageSize.Width * Faktor), CInt(.ImageSize.Height * Faktor))
        End If
      End With
    ElseIf TypeOf (ctrl) Is DataGridView Then
      With CType(ctrl, DataGridView)
        .RowHeadersWidth = CInt(.RowHeadersWidth * Faktor)
        .ColumnHeadersHeight = CInt(.ColumnHeadersHeight * Faktor)

        .RowTemplate.Height = CInt(.RowTemplate.Height * Faktor)
        ' MinimumHeight is set to the new row height, so new rows can't become shorter than the
        ' scaled height.
        .RowTemplate.MinimumHeight = .RowTemplate.Height

        For Each c As DataGridViewColumn In .Columns
          c.Width = CInt(c.Width * Faktor)
        Next
      End With
    ElseIf TypeOf (ctrl) Is Janus.Windows.Ribbon.RibbonStatusBar Then
      With CType(ctrl, Janus.Windows.Ribbon.RibbonStatusBar)
        .Dock = DockStyle.Bottom
      End With
    End If

  End Sub

#End Region

#Region "Logdatei"

  ''' <summary>
  ''' Logausgabe in eine Ausgabedatei schreiben
  ''' </summary>
  Public Shared Sub Logdatei_Ausgabe(ByVal Dateiname As String,
                                     ByVal Text As List(Of String),
                                     Optional ByVal Datum_und_Uhrzeit_voranstellen As Boolean = False)

    ' Any IO error is swallowed, so logging never interrupts the caller.
    Try

      ' Append mode creates the file if it is missing and writes at its end; FileShare.ReadWrite
      ' lets other readers and writers keep the log open at the same time.
      Using _FileStream As New FileStream(Dateiname, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
        ' Encoding.Default writes the text in the system's ANSI code page.
        Using _StreamWriter As New StreamWriter(_FileStream, System.Text.Encoding.Default)

          For i = 0 To Text.Count - 1
            ' Nothing entries are skipped, so a list holding only Nothing writes no lines.
            If Not Text(i) Is Nothing Then
              If Datum_und_Uhrzeit_voranstellen Then
                ' The timestamp uses day.month.year and 24-hour hours:minutes:seconds, followed by
                ' a colon and a space before the text.
                _StreamWriter.WriteLine(Format(Now, "dd.MM.yyyy HH:mm:ss") & ": " & Text(i))
              Else
                _StreamWriter.WriteLine(Text(i))
              End If
            End If
          Next

        End Using
      End Using

    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Logausgabe in eine Ausgabedatei schreiben
  ''' </summary>
  Public Shared Sub Logdatei_Ausgabe(ByVal Dateiname As String,
                                     ByVal Text As String,
                                     Optional ByVal Datum_und_Uhrzeit_voranstellen As Boolean = False)

    ' Wraps the single text in a list, so both overloads share the list-based writer.
    Dim _list As New List(Of String)
    _list.Add(Text)
    Call Logdatei_Ausgabe(Dateiname, _list, Datum_und_Uhrzeit_voranstellen)

  End Sub

#End Region

#Region "Datei löschen"

  ''' <summary>
  ''' Löscht ggf einen Schreibschutz einer Datei vor dem Löschen der Datei durch System.IO.File.Delete(_Installationsverzeichnis_auf_Tablet & dateien_mit_Pfad_.Items(i).ToString)
  ''' </summary>
  Public Shared Function RemoveWriteProtection(ByVal sFile As String) As Boolean

    ' A missing file returns False; an existing file that is not read-only returns True without
    ' any change.
    If Not File.Exists(sFile) Then
      Return False
    Else
      Dim FileAtt As New FileInfo(sFile)
      Try
        ' Xor toggles the bit, so the check before it is needed: only a set ReadOnly flag is
        ' flipped off, and all other attributes stay as they are.
        If (FileAtt.Attributes And FileAttributes.ReadOnly) <> 0 Then
          FileAtt.Attributes = FileAtt.Attributes Xor FileAttributes.ReadOnly
        End If
        Return True
      Catch
        Return False
      End Try
    End If

  End Function

#End Region

#Region "Datei packen und in Zip - Datei aufnehmen"

  ''' <summary>
  ''' Treats a file as in use when it can't be opened for exclusive read and write; any exception,
  ''' including access denied on a read-only file, counts as in use. A file that opens successfully
  ''' falls through and returns False, the function's default value.
  ''' </summary>
  Private Shared Function FileInUse(ByVal sFile As String) As Boolean

    If File.Exists(sFile) Then
      Try
        Using objFileStream As New FileStream(sFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
      Catch
        Return True
      End Try
    Else
      Return False
    End If

  End Function

  ''' <summary>
  ''' Ordnercontent komprimieren und zurückgeben
  ''' </summary>
  ''' <param name="Ordner">Zu komprimierender Ordner</param>
  ''' <param name="Ziel">Komprimiertne Zieldatei</param>
  Public Shared Sub OrdnerPacken(ByVal Ordner As String,
                                 ByVal Ziel As String)

    ' Two passes into the same archive: first all subfolders as directory entries, then all files;
    ' each pass opens and closes the zip again in Update mode, which also creates Ziel if it
    ' doesn't exist yet.
    DateienKomprimieren(Ordner, Directory.GetDirectories(Ordner, "*", SearchOption.AllDirectories), Ziel)
    DateienKomprimieren(Ordner, Directory.GetFiles(Ordner, "*", SearchOption.AllDirectories), Ziel)

  End Sub

  ''' <summary>
  ''' Dateien komprimieren
  ''' </summary>
  ''' <param name="StammOrdner">Pfad, von dem aus komprimiert werden soll</param>
  ''' <param name="Dateien">Liste der Dateien, die komprimiert werden sollen</param>
  ''' <param name="Ziel">Komprimierte Zieldatei</param>
  Private Shared Sub DateienKomprimieren(ByVal StammOrdner As String,
                                         ByVal Dateien As String(),
                                         ByVal Ziel As String)

    ' Offset of the first character after StammOrdner and its separator. Example: C:\Daten (8
    ' characters) gives 9, so C:\Daten\Sub\a.txt becomes the entry name Sub\a.txt; C:\Daten\ also
    ' gives 9.
    Dim RelPostion As Integer = StammOrdner.Length + If(StammOrdner.EndsWith("\"), 0, 1)
    Using archive As ZipArchive = System.IO.Compression.ZipFile.Open(Ziel, ZipArchiveMode.Update)
      For Each Datei As String In Dateien
        Dim RelPfadUndName As String = Datei.Substring(RelPostion)
        If File.Exists(Datei) Then
          ' An existing entry with the same name is deleted first, so repacking replaces it
          ' instead of adding a second entry with that name.
          Dim entry As ZipArchiveEntry = archive.GetEntry(RelPfadUndName)
          If entry IsNot Nothing Then
            entry.Delete()
          End If
          Dim datEntry As ZipArchiveEntry = archive.CreateEntry(RelPfadUndName, CompressionLevel.Fastest)
          Try
            Dim fiTemp As String = String.Empty
            ' A file locked by another process is copied to Datei.tmp and the copy is read
            ' instead; the copy is deleted again after the entry has been written.
            If FileInUse(Datei) Then
              fiTemp = Datei & ".tmp"
              File.Copy(Datei, fiTemp, True)
              Datei = fiTemp
            End If
            ' FileShare.ReadWrite on the read stream tolerates other writers on the source file
            ' while it is copied.
            Using strmRead As New FileStream(Datei, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), strmWrite As Stream = datEntry.Open()
              strmRead.CopyTo(strmWrite)
            End Using
            If fiTemp <> String.Empty Then
              File.Delete(fiTemp)
            End If
          Catch ex As Exception
            If System.Diagnostics.Debugger.IsAttached Then
              System.Diagnostics.Debugger.Break()
            End If
            Throw ex
          End Try
        ElseIf Directory.Exists(Datei) Then

          ' Directory entries get a trailing slash, which marks them as folders in the zip format
          ' and makes DateiEntpacken treat them as directories.
          RelPfadUndName &= "/"
          Dim entry As ZipArchiveEntry = archive.GetEntry(RelPfadUndName)
          If entry IsNot Nothing Then
            entry.Delete()
          End If
          archive.CreateEntry(RelPfadUndName)
        End If
      Next
    End Using

  End Sub

  ''' <summary>
  ''' Datei im Zip - Datei entpacken
  ''' </summary>
  ''' <param name="ZipDatei">Name der Zip - Datei</param>
  ''' <param name="ZielOrdner">In welchem Verzeichnis sollen die Dateien entpackt werden?</param>
  ''' <param name="Filter">* oder *.XLS</param>
  Public Shared Sub DateiEntpacken(ByVal ZipDatei As String,
                                   ByVal ZielOrdner As String,
                                   Optional Filter As String = "")

    Using _FileStream As New FileStream(ZipDatei, FileMode.Open, FileAccess.Read)
      ' Entry names that are not flagged as UTF-8 are decoded with the current culture's OEM code
      ' page.
      Using archive As New ZipArchive(_FileStream, ZipArchiveMode.Read, False, System.Text.Encoding.GetEncoding(System.Globalization.CultureInfo.CurrentCulture.TextInfo.OEMCodePage))
        For Each entry As ZipArchiveEntry In archive.Entries
          ' Filter is a VB Like pattern matched case-insensitively against the entry's file name
          ' only; directory entries have an empty Name, so a filter such as *.xls skips them,
          ' while matching files still get their folders created below.
          If Filter = String.Empty OrElse entry.Name.ToLower Like Filter.ToLower Then
            If entry.Name = String.Empty AndAlso entry.FullName.EndsWith("/") Then
              ' Directory
              Dim newDir As String = Pfad_im_Zielordner(ZielOrdner, entry.FullName)
              ' Pfad_im_Zielordner returns Nothing for names that resolve outside ZielOrdner, such
              ' as ..\x.txt, and such entries are skipped.
              If newDir Is Nothing Then
                Continue For
              End If
              If Not Directory.Exists(newDir) Then
                Directory.CreateDirectory(newDir)
              End If
            Else
              ' File
              Dim newFilePath As String = Pfad_im_Zielordner(ZielOrdner, entry.FullName)
              If newFilePath Is Nothing Then
                Continue For
              End If
              Dim newDir As String = System.IO.Path.GetDirectoryName(newFilePath)
              If Not Directory.Exists(newDir) Then
                Directory.CreateDirectory(newDir)
              End If
              Try
                entry.ExtractToFile(newFilePath, True)
              Catch ex As Exception
                ' After an IOException the method waits 100 ms, then polls FileInUse every 100 ms
                ' for at most about 500 ms, and makes one more extraction attempt; if that attempt
                ' fails, its exception propagates.
                If TypeOf (ex) Is IOException Then
                  System.Threading.Thread.Sleep(100)
                  Dim _Stopwatch As New Stopwatch
                  _Stopwatch.Start()
                  While FileInUse(newFilePath)
                    System.Threading.Thread.Sleep(100)
                    If _Stopwatch.ElapsedMilliseconds > 500 Then
                      Exit While
                    End If
                  End While
                  entry.ExtractToFile(newFilePath, True)
                Else
                  Throw ex
                End If
              End Try
            End If
          End If
        Next
      End Using
    End Using

  End Sub

  ''' <summary>
  ''' Vollständigen Pfad eines Zip - Eintrags im Zielordner bestimmen, Nothing wenn er außerhalb des Zielordners liegt
  ''' </summary>
  Private Shared Function Pfad_im_Zielordner(ByVal ZielOrdner As String,
                                             ByVal EintragName As String) As String
    ' An empty ZielOrdner means the current directory. A trailing separator is added so the prefix
    ' test can't accept a sibling folder: with base C:\Ziel\, the path C:\Ziel2\a.txt does not
    ' match.
    Dim Basis As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(ZielOrdner), ".", ZielOrdner))
    If Not Basis.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
      Basis &= System.IO.Path.DirectorySeparatorChar
    End If
    ' GetFullPath resolves .. segments, so an entry name like ..\..\x ends up above the base and
    ' fails the test; the comparison ignores case.
    Dim Ziel As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(ZielOrdner, EintragName))
    If Ziel.StartsWith(Basis, StringComparison.OrdinalIgnoreCase) Then
      Return Ziel
    End If
    Return Nothing
  End Function

#End Region

#Region "Registry - Read / Write"

  Private Shared Function GetRegPfad_GEOINT(ByVal Pfad As String) As String
    ' An empty relative path yields String.Empty, which makes RegRead_CurrentUser return the
    ' default and RegWrite_CurrentUser do nothing; the base key itself can't be addressed this
    ' way.
    If Pfad.Length > 0 Then
      Return _RegistryPfad_GEOINT & "\" & Pfad
    Else
      Return String.Empty
    End If
  End Function

  Public Shared Function RegRead_GEOINT(ByVal Pfad As String,
                                        ByVal Feldname As String,
                                        Optional ByVal DefaultWert As String = "") As String
    RegRead_GEOINT = RegRead_CurrentUser(GetRegPfad_GEOINT(Pfad), Feldname, DefaultWert)
  End Function

  Public Shared Sub RegWrite_GEOINT(ByVal Pfad As String,
                                    ByVal Feldname As String,
                                    ByVal Wert As Object)
    RegWrite_CurrentUser(GetRegPfad_GEOINT(Pfad), Feldname, Wert)
  End Sub

  Public Shared Function RegRead_CurrentUser(ByVal Pfad As String,
                                 ByVal Feldname As String,
                                 Optional ByVal DefaultWert As String = "") As String
    If Pfad = String.Empty Then
      RegRead_CurrentUser = DefaultWert
    Else
      Try
        ' In a 64-bit process the 32-bit registry view is opened explicitly, so 32-bit and 64-bit
        ' builds read the same values; a failure there falls through to the default view below.
        If Environment.Is64BitProcess Then
          Using _BaseKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.CurrentUser, Microsoft.Win32.RegistryView.Registry32),
                _SubKey As Microsoft.Win32.RegistryKey = _BaseKey.CreateSubKey(Pfad)
            ' CreateSubKey creates a missing key, so even a read can create empty keys; CStr
            ' converts the stored value to a string.
            Return CStr(_SubKey.GetValue(Feldname, DefaultWert))
          End Using
        End If
      Catch ex As Exception

      End Try
      ' Reached in 32-bit processes, where the default view already is the 32-bit view, and after
      ' a failure above.
      Using _SubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Pfad)
        Return CStr(_SubKey.GetValue(Feldname, DefaultWert))
      End Using
    End If
  End Function

  Public Shared Sub RegWrite_CurrentUser(ByVal Pfad As String,
                                         ByVal Feldname As String,
                                         ByVal Wert As Object)
    If Pfad <> String.Empty Then
      If Wert Is Nothing Then
        ' Nothing is replaced by an empty string because RegistryKey.SetValue rejects a null
        ' value.
        Wert = String.Empty
      End If
      ' Write errors, such as missing permissions, are swallowed, and no second attempt in the
      ' default view is made.
      Try
        If Environment.Is64BitProcess Then
          Using _BaseKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.CurrentUser, Microsoft.Win32.RegistryView.Registry32),
                _SubKey As Microsoft.Win32.RegistryKey = _BaseKey.CreateSubKey(Pfad)
            _SubKey.SetValue(Feldname, Wert)
          End Using
        Else
          Using _SubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Pfad)
            _SubKey.SetValue(Feldname, Wert)
          End Using
        End If
      Catch ex As Exception

      End Try
    End If
  End Sub

#End Region

#Region ".NET - Framework prüfen"

  Public Shared Function istFramework48OderNeuerInstalliert() As Boolean
    Try
      ' Opens the 32-bit view of HKEY_LOCAL_MACHINE read-only; a missing key leaves key as Nothing
      ' and makes the next line throw.
      Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(
                                                  Microsoft.Win32.RegistryHive.LocalMachine,
                                                  Microsoft.Win32.RegistryView.Registry32).OpenSubKey(
                                                  "SOFTWARE\\Microsoft\\NET Framework Setup\\NDP\\v4\\Full\\",
                                                  False
                                               )
      Dim _Release As Integer = CInt(key.GetValue("Release"))
      ' Release values of 528040 and higher count as installed.
      If _Release >= 528040 Then
        Return True
      End If
      Return False
    Catch
      ' Any error, including a missing key or value, is treated as installed.
      Return True
    End Try
  End Function

  Public Shared Sub FrameworkPrüfenUndInstallieren()


  End Sub

  Public Shared Sub Brimeto_TPSDK_Prüfen()


  End Sub


#End Region

#Region "Administrator - Rechte prüfen"

  Public Shared Function Administratorrechte_vorhanden() As Boolean
    Try
      Dim currentIdentity = New System.Security.Principal.WindowsPrincipal(System.Security.Principal.WindowsIdentity.GetCurrent())
      ' Checks the current process token; when UAC filters the token, a member of Administrators
      ' who is not running elevated gets False.
      Return currentIdentity.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
    Catch ex As Exception
      ' Failure to query the identity counts as no administrator rights.
      Return False
    End Try
  End Function

#End Region

#Region "TLS - Versionen einstellen"

  Public Shared Sub SetTlsVersions()
    Try
      Dim myProtocols As SecurityProtocolType
      ' Every value defined in the runtime's SecurityProtocolType enum is combined except 0 and
      ' Ssl3, so the result depends on which protocols the installed framework declares.
      For Each Protocol As SecurityProtocolType In [Enum].GetValues(GetType(SecurityProtocolType))
        If Protocol <> 0 And
           Protocol <> SecurityProtocolType.Ssl3 Then  'Probably should be excluded at this point
          myProtocols = myProtocols Or Protocol
        End If
      Next
      ' Sets the process-wide default for connections created afterwards through
      ' ServicePointManager, such as WebClient requests from BuildWebClient; an exception here is
      ' ignored and leaves the previous value.
      ServicePointManager.SecurityProtocol = myProtocols
    Catch ex As Exception

    End Try
  End Sub

#End Region

End Class
