' Gathers shared helpers for photos, a wait dialog, web access, instrument heights, compass
' direction and registry settings, plus small data classes used elsewhere. Photo file names are
' joined with "*" into one text value, both in a calculation step and in the project parameter
' "Projektfotos", and are split again when read; the point-to-photo map is built from the steps
' the database returns. One wait dialog instance is held in the shared field _myWarten:
' WarteDialogAnzeigen creates it, the step and abort helpers marshal to its UI thread, and
' WarteDialogSchließen disposes it. On 64-bit systems the registry helpers read and write through
' the 32-bit registry view.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.IO
Imports Renvaren.CommonControls
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.SmartGrid
Imports System.Net
Imports MideVo_Controls
Imports NorbeTia_Images

Partial Public NotInheritable Class Funktionen
#Region "Fotos"
    Public Shared Function DetailView_Eingabefeld_selektiert(ByVal DV As DetailView_MideVo) As Boolean
        If DV IsNot Nothing Then
            If DV.SelectedItem IsNot Nothing Then
                'Eingabefelder
                If TypeOf DV.SelectedItem Is ItemTextBox_MideVo OrElse TypeOf DV.SelectedItem Is ItemNumeric_MideVo Then Return True
                ' Both the GeoInt and the plain Renvaren text and number items count as input fields.
                ' Any other item type, or no selection, gives False.
                If TypeOf DV.SelectedItem Is Renvaren.Controls.DetailView.ItemTextBox OrElse TypeOf DV.SelectedItem Is Renvaren.Controls.DetailView.ItemNumeric Then Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Combines the photo root folder with the current project name and creates that folder if it
    ''' is missing, so callers can write files to the returned path at once.
    ''' </summary>
    Public Shared Function Fotopfad_zum_aktuellen_Projekt() As String
        Fotopfad_zum_aktuellen_Projekt = Path.Combine(GEO_mobile.Globale_Objekte.FotoPfad, GEO_mobile.Globale_Objekte.Projektname)
        If Not Directory.Exists(Fotopfad_zum_aktuellen_Projekt) Then Directory.CreateDirectory(Fotopfad_zum_aktuellen_Projekt)
    End Function
    ' Fotos_Dateinamen in einem Berechungsschritt speichern
    Public Shared Sub Foto_Dateinamen_in_Berechnungsschritt_vermerken(ByRef Schritt As Berechnungsschritt, ByVal Foto_Dateinamen As List(Of String))
        ' The list is stored as a single text value with "*" as separator, so
        ' Foto_Dateinamen_aus_Berechnungsschritt_ermitteln must split with the same character.
        Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Foto_Dateiname, NorbeTia.Basis.Funktionen.Generic_List_zu_String(Foto_Dateinamen, "*"))
    End Sub
    ' Fotos_Dateinamen in einem Berechungsschritt hohlen
    Public Shared Function Foto_Dateinamen_aus_Berechnungsschritt_ermitteln(ByVal Schritt As Berechnungsschritt) As List(Of String)
        Return NorbeTia.Basis.Funktionen.String_zu_Generic_List(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Foto_Dateiname), "*")
    End Function
    ' Name der Fotos in Projekt speichern
    Public Shared Property Fotos_zum_Projekt As List(Of String)
        Get
            ' A project with no saved "Projektfotos" parameter passes an empty string to the
            ' split, so the result depends on how String_zu_Generic_List treats empty text.
            Return NorbeTia.Basis.Funktionen.String_zu_Generic_List(Globale_Objekte.SQL_Datenbankzugriff.getParameter("Projektfotos", String.Empty), "*")
        End Get
        Set(value As List(Of String))
            Globale_Objekte.SQL_Datenbankzugriff.setParameter("Projektfotos", NorbeTia.Basis.Funktionen.Generic_List_zu_String(value, "*"))
        End Set
    End Property

    ' Fotos zu Punkten im Projekt
    Public Shared Function Fotos_zu_Punkten_im_Projekt() As Dictionary(Of String, List(Of String))
        ' Maps each point number (PNR1 of a step) to the photo names of all its steps that have
        ' photos, merged without duplicates and in order of first appearance.
        Dim DaListe As New Dictionary(Of String, List(Of String))
        Try
            For Each Schritt As Berechnungsschritt In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte_mit_Fotos
                Dim Punktnummer As String = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                Dim Fote_Dateinamen As List(Of String) = Nothing
                ' A point seen for the first time gets a new list; a later step for the same point
                ' extends the list already in the dictionary.
                If Not DaListe.TryGetValue(Punktnummer, Fote_Dateinamen) Then
                    Fote_Dateinamen = New List(Of String)
                End If
                For Each Foto_Dateiname_aktuell As String In Foto_Dateinamen_aus_Berechnungsschritt_ermitteln(Schritt)
                    If Not Fote_Dateinamen.Contains(Foto_Dateiname_aktuell) Then Fote_Dateinamen.Add(Foto_Dateiname_aktuell)
                Next
                ' Writing the list back is needed only for a new point, since an existing entry
                ' already refers to the same list object.
                DaListe(Punktnummer) = Fote_Dateinamen
            Next
        Catch ex As Exception
            ' On any failure the error is logged without interrupting the caller, and the points
            ' collected up to then are still returned.
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Fotoauswertung!", False)
        End Try
        Return DaListe
    End Function

#Region "Image Manipulation"
    ' Bildqualität einer JPEG Datei auf QualityLevel 0-100 anpassen
    Public Shared Sub Image_VaryQualityLevel(ByVal Eingabedatei As String, ByVal Ausgabedatei As String, ByVal QualityLevel As Byte, ByVal format As System.Drawing.Imaging.ImageFormat)

        ' Errors are logged and swallowed, so the caller cannot tell whether the output file was
        ' written.
        Try

            ' The source bitmap stays open until the outer Using ends, and GDI+ keeps the source
            ' file locked while it is open, so the output path must differ from the input path or
            ' the save fails and is logged.
            Using qualityBitmap = New Bitmap(Eingabedatei)
                Dim qualityEncoder As System.Drawing.Imaging.ImageCodecInfo = GetEncoder(format)
                Dim qualityArt As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
                ' One encoder parameter, the quality, is passed; it must be a Long, hence the
                ' CLng, because the value type of an EncoderParameter decides how the codec reads
                ' it.
                Using qualityParam As New System.Drawing.Imaging.EncoderParameters(1)
                    Dim qualityWert As New System.Drawing.Imaging.EncoderParameter(qualityArt, CLng(QualityLevel))
                    qualityParam.Param(0) = qualityWert
                    qualityBitmap.Save(Ausgabedatei, qualityEncoder, qualityParam)
                End Using
            End Using

        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Anpassung einer Bilddatei!", False)
        End Try
    End Sub


    ' Image-Encoder-Format finden (z.B. für System.Drawing.Imaging.ImageFormat.Jpeg
    Private Shared Function GetEncoder(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        ' Picks the codec whose FormatID matches the Guid of the requested format; Nothing is
        ' returned when no codec matches.
        For Each codec As System.Drawing.Imaging.ImageCodecInfo In System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()
            If codec.FormatID = format.Guid Then Return codec
        Next

        Return Nothing
    End Function


#End Region

#End Region


#Region "Form"

    ''' <summary>
    ''' Only one wait dialog exists at a time: an open one is closed and disposed first, then a new
    ''' one is started on ParentForm.
    ''' </summary>
    Public Shared Sub WarteDialogAnzeigen(ByRef ParentForm As Form, _
                                          ByVal Anzahl_Schritte As Integer, _
                                           Optional ByVal Text_Überschrift As String = "", _
                                           Optional ByVal Text_Info As String = "Bitte warten...", _
                                           Optional ByVal Marquee As Boolean = False, _
                                           Optional ByVal Abbruch_möglich As Boolean = False)
        ' Any failure while creating or starting the dialog is swallowed, leaving the caller to
        ' continue without a dialog.
        Try
            If _myWarten IsNot Nothing Then
                WarteDialogSchließen()
            End If
            _myWarten = New ctrlBitteWarten
            _myWarten.Starten(ParentForm, Anzahl_Schritte, Text_Überschrift, Text_Info, Marquee, Abbruch_möglich)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Safe to call from a worker thread: if the dialog belongs to another thread, the same method
    ''' is re-entered on the UI thread through Invoke with Add as its argument.
    ''' </summary>
    Public Shared Sub WarteDialogPerformStep(Optional ByVal Add As Integer = 1)
        Try
            If _myWarten IsNot Nothing Then
                If _myWarten.InvokeRequired Then
                    ' Invoke blocks until the step has been shown, so steps from one worker stay
                    ' in call order.
                    _myWarten.Invoke(New Warten_PerformStep_Invoker(AddressOf WarteDialogPerformStep), New Object() {Add})
                Else
                    _myWarten.PerformStep(Add)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like WarteDialogPerformStep, but advances by one step with a new info text instead of
    ''' a count.
    ''' </summary>
    Public Shared Sub WarteDialogPerformStepMitInfoText(ByVal Infotext As String)
        Try
            If _myWarten IsNot Nothing Then
                If _myWarten.InvokeRequired Then
                    _myWarten.Invoke(New Warten_PerformStepMitInfoText_Invoker(AddressOf WarteDialogPerformStepMitInfoText), New Object() {Infotext})
                Else
                    _myWarten.PerformStep(Infotext)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets abgebrochen to the dialog's abort state; when no dialog is open the argument is left as
    ''' the caller passed it.
    ''' </summary>
    Public Shared Sub WarteDialogAbgebrochenPrüfen(ByRef abgebrochen As Boolean)
        Try
            If _myWarten IsNot Nothing Then
                If _myWarten.InvokeRequired Then
                    ' The argument is passed in an array because Control.Invoke writes a ByRef
                    ' result back into that array, and it is read from there into the caller's
                    ' variable.
                    Dim Argumente As Object() = New Object() {abgebrochen}
                    _myWarten.Invoke(New Warten_AbgebrochenPrüfen_Invoker(AddressOf WarteDialogAbgebrochenPrüfen), Argumente)
                    abgebrochen = CBool(Argumente(0))
                Else
                    abgebrochen = _myWarten.ist_abgebrochen
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' From another thread the close is re-entered on the UI thread, where the dialog is hidden,
    ''' disposed and the shared reference cleared, so later step or abort calls do nothing.
    ''' </summary>
    Public Shared Sub WarteDialogSchließen()
        Try
            If _myWarten IsNot Nothing Then
                If _myWarten.InvokeRequired Then
                    _myWarten.Invoke(New Warten_Schließen_Invoker(AddressOf WarteDialogSchließen))
                Else
                    _myWarten.Hide()
                    _myWarten.Dispose()
                    _myWarten = Nothing
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "WebClient"

    ' WebClient bauen
    Public Shared Function BuildWebClient(Optional ByVal timeout As Integer = 100000) As WebClient
        ' The timeout is handed to the cookie-keeping client, whose handling of it is done in
        ' MyCookieClient.
        Dim CookieClient As New MyCookieClient(timeout)
        Try
            ' Sends a fixed browser-style user agent string with every request.
            CookieClient.Headers(HttpRequestHeader.UserAgent) = "Mozilla/5.0 (Windows NT 6.0; WOW64) AppleWebKit/535.7 (KHTML, like Gecko) Chrome/16.0.912.75 Safari/535.7"

            ' Uses the system default proxy; failures while setting header or proxy are ignored
            ' and the client is still returned.
            CookieClient.Proxy = WebRequest.DefaultWebProxy()
        Catch ex As Exception
        End Try
        Return CookieClient
    End Function
#End Region

#Region "Versionsnummer ermitteln"
    Public Shared Sub GetVersionsnummer(ByRef Versionsnummer As String)
        Versionsnummer = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    End Sub

#End Region


#Region "Konstruktionshöhen"
    ''' <summary>
    ''' Read from RH.xml only on first access and then cached; the flag is set before the attempt,
    ''' so a failed read is not retried during the run.
    ''' </summary>
    Public Shared ReadOnly Property Default_Antennenhöhe As Double
        Get
            If Not _Default_Antennenhöhe_ermittelt Then
                _Default_Antennenhöhe_ermittelt = True
                Try
                    _Default_Antennenhöhe = Funktionen.Default_Höhe_aus_RH_XML("Antennenhöhe")
                Catch ex As Exception
                    ' Skip
                End Try
            End If
            Return _Default_Antennenhöhe
        End Get
    End Property

    ''' <summary>
    ''' Same lazy, one-time lookup as Default_Antennenhöhe, for entries whose zustaendigestelle is
    ''' "Reflektorhöhe".
    ''' </summary>
    Public Shared ReadOnly Property Default_Reflektorhöhe As Double
        Get
            If Not _Default_Reflektorhöhe_ermittelt Then
                _Default_Reflektorhöhe_ermittelt = True
                Try
                    _Default_Reflektorhöhe = Funktionen.Default_Höhe_aus_RH_XML("Reflektorhöhe")
                Catch ex As Exception
                    ' Skip
                End Try
            End If
            Return _Default_Reflektorhöhe
        End Get
    End Property
#Region "Reflektorhöhe und Antennenhöhe"
    ''' <summary>
    ''' One entry of RH.xml: zustaendigestelle names the kind of height, Bezeichner "True" marks the
    ''' default entry, and Wert holds the height as text.
    ''' </summary>
    Public Class Reflektorhoehe
        Private _Bezeichner As String = Nothing
        Public Property Bezeichner() As String
            Get
                Return _Bezeichner
            End Get
            Set(ByVal value As String)
                _Bezeichner = value
            End Set
        End Property
        Private _Wert As String = String.Empty
        Public Property Wert() As String
            Get
                Return _Wert
            End Get
            Set(ByVal value As String)
                _Wert = value
            End Set
        End Property
        ''' <summary>
        ''' Entries whose XML has no zustaendigestelle keep this value and so count as reflector
        ''' heights.
        ''' </summary>
        Private _zustaendigestelle As String = "Reflektorhöhe"
        Public Property zustaendigestelle() As String
            Get
                Return _zustaendigestelle
            End Get
            Set(ByVal value As String)
                _zustaendigestelle = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Returns the first parseable default height for the given kind, or NaN when the file is
    ''' missing or no entry matches.
    ''' </summary>
    Private Shared Function Default_Höhe_aus_RH_XML(ByVal ZustaendigeStelle As String) As Double
        Dim Dateiname As String = Path.Combine(Globale_Objekte.ParameterPfad, "RH.xml")
        If File.Exists(Dateiname) Then

            Dim RH_Liste As List(Of Reflektorhoehe) = NorbeTia.Basis.Funktionen.DeSerialisiereObjekt_XML(GetType(List(Of Reflektorhoehe)), Dateiname, True, Nothing)
            For Each RH As Reflektorhoehe In RH_Liste
                ' An entry qualifies only if its kind matches and Bezeichner is exactly the text
                ' "True"; other entries are skipped.
                If (RH.zustaendigestelle = ZustaendigeStelle) AndAlso (Not String.IsNullOrEmpty(RH.Bezeichner)) AndAlso (RH.Bezeichner = "True") Then
                    Try
                        ' Points are replaced by commas before conversion with the current
                        ' culture, so "1.80" becomes "1,80" and reads as 1.8 under a comma-decimal
                        ' culture; a text that fails to convert is skipped and the search goes on.
                        Return Convert.ToDouble(RH.Wert.Replace(".", ","))
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        Return Double.NaN
    End Function
    ''' <summary>
    ''' Returns the fixed GNSS antenna height from the INI only when its switch is "1"; otherwise,
    ''' or when the value cannot be converted, the result is NaN.
    ''' </summary>
    Public Shared ReadOnly Property GNSS_fixe_Antennenhöhe() As Double
        Get
            Dim Ergebnis As Double = Double.NaN
            Try
                If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Antennenhöhe_Fix_JaNein) = "1" Then Return Convert.ToDouble(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Antennenhöhe_Fix_Wert).Replace(".", ","))
            Catch ex As Exception

            End Try
            Return Ergebnis
        End Get
    End Property

#End Region
#End Region

    ''' <summary>
    ''' Reads the device compass direction and adds the INI correction, then wraps the sum into 0 to
    ''' 360; for a reading of 350 and a correction of 20 the sum 370 becomes 10, and for 10 with
    ''' correction -30 the sum -20 becomes 340.
    ''' </summary>
    Public Shared Function Kompassrichtung() As Integer
        Dim Ergebnis As Integer = Softlock.Geräteinformationen.Kompass_Richtung
        ' Korrektur
        If Ergebnis >= 0 Then
            Ergebnis += CType(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Kompasskorrektur), Integer)
            ' The loop runs only while the value is above 360, so exactly 360 is returned as 360
            ' rather than 0.
            Do While Ergebnis > 360
                Ergebnis -= 360
            Loop
            Do While Ergebnis < 0
                Ergebnis += 360
            Loop

        End If
        Return Ergebnis
    End Function

#Region "Registry Lesen/Schreiben"
    ''' <summary>
    ''' Opens the given hive and view, reads the value and falls back to DefaultWert when the field
    ''' does not exist.
    ''' </summary>
    Private Shared Function RegRead(ByVal hKey As RegistryHive, ByVal view As RegistryView, ByVal Pfad As String, ByVal Feldname As String, Optional ByVal DefaultWert As String = "") As String
        ' http://msdn.microsoft.com/en-us/library/microsoft.win32.registrykey.aspx
        Using RegSchlüssel As RegistryKey = RegistryKey.OpenBaseKey(hKey, view)
            Try
                Using RegKey As RegistryKey = RegSchlüssel.OpenSubKey(Pfad, False)
                    Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                End Using

            Catch ex As Exception
                ' If opening fails, for example because the key does not exist so RegKey is
                ' Nothing, the key is created and read, which yields DefaultWert for a new key.
                Using RegKey As RegistryKey = RegSchlüssel.CreateSubKey(Pfad)
                    Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                End Using
            End Try

        End Using
    End Function


    ''' <summary>
    ''' An empty path returns DefaultWert without touching the registry.
    ''' </summary>
    Public Shared Function RegRead_LocalMachine(ByVal Pfad As String, ByVal Feldname As String, Optional ByVal DefaultWert As String = "") As String
        If Pfad = String.Empty Then Return DefaultWert
        If NorbeTia.Basis.Funktionen.ist_64Bit() Then
            ' On 64-bit systems the 32-bit view is used, so the values are the same ones a 32-bit
            ' process would see.
            Using RegSchlüssel As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                Try
                    Using RegKey As RegistryKey = RegSchlüssel.OpenSubKey(Pfad, False)
                        Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                    End Using

                Catch ex As Exception
                    ' If the key cannot be opened it is created and read; if creating also fails,
                    ' DefaultWert is returned.
                    Try
                        Using RegKey As RegistryKey = RegSchlüssel.CreateSubKey(Pfad)
                            Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                        End Using
                    Catch
                        Return DefaultWert
                    End Try
                End Try
            End Using
        Else
            Try
                ' On 32-bit systems the default view is used with the same open, then create, then
                ' default fallback chain.
                Using RegKey As RegistryKey = Registry.LocalMachine.OpenSubKey(Pfad, False)
                    Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                End Using

            Catch ex As Exception
                Try
                    Using RegKey As RegistryKey = Registry.LocalMachine.CreateSubKey(Pfad)
                        Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                    End Using
                Catch
                    Return DefaultWert
                End Try
            End Try

        End If


    End Function
    ''' <summary>
    ''' Writes to the same view that RegRead_LocalMachine reads from; Nothing is stored as an empty
    ''' string and any error is swallowed.
    ''' </summary>
    Public Shared Sub RegWrite_LocalMachine(ByVal Pfad As String, ByVal Feldname As String, ByVal Wert As Object)
        If Pfad = String.Empty Then Exit Sub
        If Wert Is Nothing Then Wert = String.Empty
        Try
            If NorbeTia.Basis.Funktionen.ist_64Bit() Then
                Using RegschlüsseL As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                    ' CreateSubKey opens the key or creates it with any missing parent keys before
                    ' the value is set.
                    Using RegKey As RegistryKey = RegschlüsseL.CreateSubKey(Pfad)
                        RegKey.SetValue(Feldname, Wert)
                    End Using
                End Using
            Else
                Using RegKey As RegistryKey = Registry.LocalMachine.CreateSubKey(Pfad)
                    RegKey.SetValue(Feldname, Wert)
                End Using
            End If


        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' With a field name only that value is deleted; with an empty field name the whole key tree
    ''' under Pfad is removed.
    ''' </summary>
    Public Shared Sub RegDelete_LocalMachine(ByVal Pfad As String, Optional ByVal Feldname As String = "")
        If Pfad = String.Empty Then Exit Sub
        If NorbeTia.Basis.Funktionen.ist_64Bit() Then
            Try
                ' Aus der 64 Bit Registry löschen
                Using RegKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                    If Feldname <> String.Empty Then
                        Using RegKey0 As RegistryKey = RegKey.CreateSubKey(Pfad)
                            ' Passing False makes a missing value no error.
                            RegKey0.DeleteValue(Feldname, False)
                        End Using
                    Else
                        ' A missing key makes DeleteSubKeyTree throw here, which the surrounding
                        ' Try swallows.
                        RegKey.DeleteSubKeyTree(Pfad)
                    End If
                End Using
            Catch ex As Exception
            End Try
        Else
            ' In the 32-bit branch there is no Try, so errors from opening or deleting reach the
            ' caller.
            If Feldname <> String.Empty Then
                Using RegKey As RegistryKey = Registry.LocalMachine.CreateSubKey(Pfad)
                    RegKey.DeleteValue(Feldname, False)
                End Using
            Else
                ' The False argument makes a missing key no error.
                Registry.LocalMachine.DeleteSubKeyTree(Pfad, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On 64-bit systems the value is read from the 32-bit view; if that throws, or on 32-bit
    ''' systems, it is read from the default view. Either way a missing key is created by the read.
    ''' </summary>
    Public Shared Function RegRead_CurrentUser(ByVal Pfad As String, ByVal Feldname As String, Optional ByVal DefaultWert As String = "") As String
        If Pfad = String.Empty Then Return DefaultWert
        Try
            If NorbeTia.Basis.Funktionen.ist_64Bit() Then
                Using RegschlüsseL As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry32)
                    Using RegKey As RegistryKey = RegschlüsseL.CreateSubKey(Pfad)
                        Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
                    End Using
                End Using
            End If
        Catch ex As Exception
        End Try
        Using RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(Pfad)
            Return CType(RegKey.GetValue(Feldname, DefaultWert), String)
        End Using
    End Function
    ''' <summary>
    ''' Writes through the same view choice as RegRead_CurrentUser; Nothing becomes an empty string
    ''' and errors are swallowed.
    ''' </summary>
    Public Shared Sub RegWrite_CurrentUser(ByVal Pfad As String, ByVal Feldname As String, ByVal Wert As Object)
        If Pfad = String.Empty Then Exit Sub
        If Wert Is Nothing Then Wert = String.Empty
        Try

            If NorbeTia.Basis.Funktionen.ist_64Bit() Then
                Using RegschlüsseL As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry32)
                    Using RegKey As RegistryKey = RegschlüsseL.CreateSubKey(Pfad)
                        RegKey.SetValue(Feldname, Wert)
                    End Using
                End Using
                ' Returning here keeps the value from also being written to the default view.
                Exit Sub
            End If
            Using RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(Pfad)
                RegKey.SetValue(Feldname, Wert)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same value-or-tree delete rule as RegDelete_LocalMachine, applied to the current user hive.
    ''' </summary>
    Public Shared Sub RegDelete_CurrentUser(ByVal Pfad As String, Optional ByVal Feldname As String = "")
        If Pfad = String.Empty Then Exit Sub
        If NorbeTia.Basis.Funktionen.ist_64Bit() Then
            Try
                ' Aus der 64 Bit Registry löschen
                Using RegKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry32)
                    If Feldname <> String.Empty Then
                        Using RegKey0 As RegistryKey = RegKey.CreateSubKey(Pfad)
                            RegKey0.DeleteValue(Feldname, False)
                        End Using
                    Else
                        RegKey.DeleteSubKeyTree(Pfad)
                    End If
                End Using
            Catch ex As Exception
            End Try
        Else
            If Feldname <> String.Empty Then
                Using RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(Pfad)
                    RegKey.DeleteValue(Feldname, False)
                End Using
            Else
                Registry.CurrentUser.DeleteSubKeyTree(Pfad, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prefixes a relative path with the program's fixed software subkey; an empty path stays empty
    ''' so the callers return the default or do nothing.
    ''' </summary>
    Private Shared Function GetRegPfad_GEOINT(ByVal Pfad As String) As String
        If Pfad.Length > 0 Then
            Return "Software\IXRITRA\GEOINT_Mobile\" & Pfad
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Reads a value below the program's subkey in the current user hive, for example path
    ''' "Einstellungen" resolves to the prefixed key.
    ''' </summary>
    Public Shared Function RegRead_MIDEVO(ByVal Pfad As String, ByVal Feldname As String, Optional ByVal DefaultWert As String = "") As String
        Return RegRead_CurrentUser(GetRegPfad_GEOINT(Pfad), Feldname, DefaultWert)
    End Function
    Public Shared Sub RegWrite_MIDEVO(ByVal Pfad As String, ByVal Feldname As String, ByVal Wert As Object)
        RegWrite_CurrentUser(GetRegPfad_GEOINT(Pfad), Feldname, Wert)
    End Sub
    Public Shared Sub RegDelete_GEOINT(ByVal Pfad As String, Optional ByVal Feldname As String = "")
        RegDelete_CurrentUser(GetRegPfad_GEOINT(Pfad), Feldname)
    End Sub

#End Region

#Region "Formulartasten"
    Private Class Form_Hardwarekeys_Handler
        Public Sub New(ByVal frm As Form)
        End Sub
    End Class
#End Region

    Friend Class NativeMethods
        ' Use System.Runtime.InteropServices.Marshal.GetLastWin32Error() to obtain error codes if
        ' needed. To display these errors, you can use New ComponentModel.Win32Exception(iError).Message 
        <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", _
          CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
        Friend Shared Function SendMessage( _
                  ByVal hWnd As IntPtr, _
                  ByVal Msg As UInt32, _
                  ByVal wParam As IntPtr, _
                  ByVal lParam As IntPtr) _
                     As IntPtr
        End Function

        Friend Const SW_MINIMIZED As Integer = 6
        Friend Const WM_LBUTTONDOWN As Integer = &H201
        Friend Const WM_LBUTTONUP As Integer = &H202

    End Class


#Region "Neuabsteckung PNR-Suchmessung"
    ' Daten einer PNR-Suchmessung
    Public Class PNR_Suchmessung_Daten
        Public PNR As String = String.Empty
        Public Strecke As Double
        Public X, Y, Z As Double
        Public ist_Altpunkt As Boolean
    End Class
#End Region


#Region "XML-Austausch GEO_8 Schritt 1"
    ''' <summary>
    ''' Default settings for the step 1 exchange data: interface version 1 and a span of 1 day.
    ''' </summary>
    Public Class XML_Austausch_Geo8_Schritt1
        Public Schnittstellen_Version As Integer = 1
        Public Anzahl_Tage As Integer = 1
    End Class


#End Region

#Region "XML Import G8L Linienart"

    Public Class Linienart_G8L
        Public Name As String
        Public Breite As Integer
        Public DashStyle As String = ""
        Public Farbe As Color
        Public Ebene As String = ""
        Public NorbeTia_sichtbar As Boolean = True

        Public StartCap As Integer
        Public MiterLimit As Single
        Public LineJoin As Integer
        Public EndCap As Integer
        Public DashCap As Integer

        Public DashOffset As Single
        Public Alignment As Integer
        Public CompoundArray() As Single
        Public DashPattern() As Single

        ''' <summary>
        ''' Returns the name so lists and combo boxes show the line type by its name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

#End Region

    Partial Public NotInheritable Class GPS


        ''' <summary>
        ''' Overlay form and control for configuring the stake-out mode; WithEvents lets the class
        ''' handle events of the form.
        ''' </summary>
        Private Shared WithEvents _Absteckmodus_OverlayForm As NorbeTia_OverlayForm
        Private Shared _ctrl_AM As ctrlGPS_Absteckmodus_konfigurieren

        Private Shared WithEvents _GPSBogenschnitt_OverlayForm As NorbeTia_OverlayForm
        Private Shared _ctrl_BS As ctrlGPS_Bogenschnitt


        Private Shared WithEvents _Verbindungstest_RTF_Anzeige_GPS As ctrlRTF_Anzeige
        Private Shared WithEvents _Verbindungstest_RTF_OverlayForm_GPS As NorbeTia_OverlayForm

#Region "NativeGPS PropSheet"
        ''' <summary>
        ''' Shared cache field, Nothing until set.
        ''' </summary>
        Private Shared _GPS_LST As String = Nothing
#End Region
        ' ################ Absteckmodus konfigurieren ##########
        Private Shared _Absteckmodus_OverlayForm_abgebrochen As Boolean = False

        ' ################ Bogenschnitt ##########
        Private Shared _GPSBogenschnitt_OverlayForm_abgebrochen As Boolean = False

        ''' <summary>
        ''' Keeps track of whether an error about the sun stake-out values has already been logged,
        ''' so it can be logged once.
        ''' </summary>
        Private Shared _Absteckwerte_Sonne_Fehler_geloggt As Boolean = False

        ' Punktverschub
        Private Shared _Punktverschub_Images_klein As ImageList = Nothing


        ' Verbindungstest
        Private Shared _Verbindungstest_RTF_OverlayForm_GPS_abgebrochen As Boolean = False
    End Class
End Class
