Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' Shared helpers of the NorbeTia libraries. Everything that needs the program's screens (dialogs,
''' wait dialog, cursor, licence, version, GNSS connection test) is raised as an event; the program
''' wires its own handlers to these events at start (NorbeTia.vb). Without a handler nothing is shown.
''' </summary>
Public Module Funktionen

    ''' <summary>π</summary>
    Public Const π As Double = Math.PI

#Region "Enums"

    ''' <summary>
    ''' Time stamp in front of each log line. The callers use several names for the same stamp.
    ''' </summary>
    Public Enum eLogdatei_Datumsausgabe
        keine = 0
        NIE = keine
        Datum_und_Uhrzeit = 1
        TT_MM_JJJJ_HH_MM_SS = Datum_und_Uhrzeit
        mit_Zeit = Datum_und_Uhrzeit
        Jahr_bis_Millisekunde = 2
        Zeitpunkt = 3
        ohne_Datum = 4
    End Enum

    ''' <summary>Icon of the notice with timeout (same values as the program's notice control).</summary>
    Public Enum eHinweisMitTimeout_Icon
        keins = 0
        OK = 1
        Fehler = 2
        Info = 3
    End Enum

#End Region

#Region "Events (program screens)"

    Public Event EventFehlerdialog(ex As Exception, InfoText As String)
    Public Event EventFehlerlogDateiSchreiben(ex_Log As Exception, InfoText As String, Fehler_Messagebox_wurde_angezeigt As Boolean)
    Public Event EventHinweis_mit_Timeout_schließen()
    Public Event EventHinweisMitTimeoutAnzeigen(Hinweis As String, Timeout_in_ms As Integer, Icon As eHinweisMitTimeout_Icon, Abbruch_möglich As Boolean, NonBlocking As Boolean)
    Public Event EventMessagebox(text As String, buttons As MessageBoxButtons, defaultButton As MessageBoxDefaultButton, Icon As MessageBoxIcon, CancelButton As MessageBoxDefaultButton, ByRef ret As MsgBoxResult)
    Public Event EventMessagebox_mit_Auswahlliste_anzeigen(text As String, DefaultItem As Integer, Items() As String, CancelItem As Integer, ByRef ret As Integer)
    Public Event EventWarteDialogAnzeigen(ByRef ParentForm As Form, Anzahl_Schritte As Integer, Text_Überschrift As String, Text_Info As String, Marquee As Boolean, Abbruch_möglich As Boolean)
    Public Event EventWarteDialogPerformStep(Add As Integer)
    Public Event EventWarteDialogPerformStepMitInfoText(Infotext As String)
    Public Event EventWarteDialogAbgebrochenPrüfen(ByRef abgebrochen As Boolean)
    Public Event EventWarteDialogSchließen()
    Public Event EventBluetooth_Geräte_Auswahldialog(ByRef dlgResult As DialogResult)
    Public Event EventInit_Verbindungstest_GNSS()
    Public Event EventLog_Verbindungstest_GNSS(Text As String, als_Fehler_markieren As Boolean)
    Public Event EventLog_Verbindungstest_anzeigen_GNSS()
    Public Event EventCursor_Default()
    Public Event EventCursor_Waitcursor()
    Public Event EventGetVersionsnummer(ByRef Versionsnummer As String)
    Public Event EventistIXRITRALizenz(ByRef istIXRITRALizenz As Boolean)

    Public Sub Fehlerdialog(ex As Exception, Optional InfoText As String = "")
        RaiseEvent EventFehlerdialog(ex, InfoText)
    End Sub

    Public Sub Fehler_Log_Datei_schreiben(ex_Log As Exception, Optional InfoText As String = "", Optional Fehler_Messagebox_wurde_angezeigt As Boolean = False)
        RaiseEvent EventFehlerlogDateiSchreiben(ex_Log, InfoText, Fehler_Messagebox_wurde_angezeigt)
    End Sub

    Public Sub Hinweis_mit_Timeout_anzeigen(ByVal Hinweis As String, ByVal Timeout_in_ms As Integer, Optional ByVal Icon As eHinweisMitTimeout_Icon = eHinweisMitTimeout_Icon.keins,
                                            Optional Abbruch_möglich As Boolean = True, Optional NonBlocking As Boolean = False)
        RaiseEvent EventHinweisMitTimeoutAnzeigen(Hinweis, Timeout_in_ms, Icon, Abbruch_möglich, NonBlocking)
    End Sub

    Public Sub Hinweis_mit_Timeout_schließen()
        RaiseEvent EventHinweis_mit_Timeout_schließen()
    End Sub

    ''' <summary>Status text of an instrument: shown as a notice without timeout that does not block.</summary>
    Public Sub StatusMeldung(ByVal Text As String)
        Hinweis_mit_Timeout_anzeigen(Text, 0, eHinweisMitTimeout_Icon.Info, True, True)
    End Sub

    Public Function Messagebox_mit_Standardbuttons_anzeigen(text As String, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1,
                                                            Optional Icon As MessageBoxIcon = MessageBoxIcon.None, Optional CancelButton As MessageBoxDefaultButton = -1) As MsgBoxResult
        Dim ret As MsgBoxResult = MsgBoxResult.Ok
        RaiseEvent EventMessagebox(text, buttons, defaultButton, Icon, CancelButton, ret)
        Return ret
    End Function

    Public Function Messagebox_mit_Auswahlliste_anzeigen(text As String, ByVal DefaultItem As Integer, ByVal Items() As String, Optional ByVal CancelItem As Integer = -1) As Integer
        Dim ret As Integer = -1
        RaiseEvent EventMessagebox_mit_Auswahlliste_anzeigen(text, DefaultItem, Items, CancelItem, ret)
        Return ret
    End Function

    Public Sub WarteDialogAnzeigen(ByRef ParentForm As Form, ByVal Anzahl_Schritte As Integer, Optional ByVal Text_Überschrift As String = "",
                                   Optional ByVal Text_Info As String = "Bitte warten...", Optional ByVal Marquee As Boolean = False, Optional ByVal Abbruch_möglich As Boolean = False)
        RaiseEvent EventWarteDialogAnzeigen(ParentForm, Anzahl_Schritte, Text_Überschrift, Text_Info, Marquee, Abbruch_möglich)
    End Sub

    Public Sub WarteDialogPerformStep(Optional ByVal Add As Integer = 1)
        RaiseEvent EventWarteDialogPerformStep(Add)
    End Sub

    Public Sub WarteDialogPerformStepMitInfoText(ByVal Infotext As String)
        RaiseEvent EventWarteDialogPerformStepMitInfoText(Infotext)
    End Sub

    Public Function WarteDialogAbgebrochen() As Boolean
        Dim abgebrochen As Boolean = False
        RaiseEvent EventWarteDialogAbgebrochenPrüfen(abgebrochen)
        Return abgebrochen
    End Function

    Public Sub WarteDialogSchließen()
        RaiseEvent EventWarteDialogSchließen()
    End Sub

    Public Sub Init_Verbindungstest_GNSS()
        RaiseEvent EventInit_Verbindungstest_GNSS()
    End Sub

    Public Sub Log_Verbindungstest_GNSS(ByVal Text As String, Optional ByVal als_Fehler_markieren As Boolean = False)
        RaiseEvent EventLog_Verbindungstest_GNSS(Text, als_Fehler_markieren)
    End Sub

    Public Sub Log_Verbindungstest_anzeigen_GNSS()
        RaiseEvent EventLog_Verbindungstest_anzeigen_GNSS()
    End Sub

    Public Sub Cursor_Default()
        RaiseEvent EventCursor_Default()
    End Sub

    Public Sub Cursor_Waitcursor()
        RaiseEvent EventCursor_Waitcursor()
    End Sub

    Public Sub GetVersionsnummer(ByRef Versionsnummer As String)
        RaiseEvent EventGetVersionsnummer(Versionsnummer)
    End Sub

    ''' <summary>False unless the program's licence check says otherwise.</summary>
    Public Function istIXRITRALizenz() As Boolean
        Dim Lizenz As Boolean = False
        RaiseEvent EventistIXRITRALizenz(Lizenz)
        Return Lizenz
    End Function

#End Region

#Region "Runden und Winkel"

    ''' <summary>Rounds half away from zero on the decimal value, so 2.675 gives 2.68.</summary>
    Public Function Runden(ByVal Wert As Double, ByVal Stellen As Integer) As Double
        If Double.IsNaN(Wert) OrElse Double.IsInfinity(Wert) Then Return Wert
        Return CDbl(Decimal.Round(CDec(Wert), Stellen, MidpointRounding.AwayFromZero))
    End Function

    Public Function RoundAwayFromZero(ByVal Wert As Double, ByVal Stellen As Integer) As Double
        Return Math.Round(Wert, Stellen, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>Strecke auf mm</summary>
    Public Function fns(ByVal Strecke As Double) As Double
        Return Runden(Strecke, 3)
    End Function

    ''' <summary>Richtung auf 0.1 mgon</summary>
    Public Function fnr(ByVal Richtung As Double) As Double
        Return Runden(Richtung, 4)
    End Function

    ''' <summary>gon to radians</summary>
    Public Function Gradmaß_zu_Bogenmaß(ByVal Gon As Double) As Double
        Return Gon / Konstanten.GonPerRadian
    End Function

    ''' <summary>radians to gon</summary>
    Public Function Bogenmaß_zu_Gradmaß(ByVal Bogenmaß As Double) As Double
        Return Bogenmaß * Konstanten.GonPerRadian
    End Function

    ''' <summary>Metric distance between two coordinates: the coordinate length divided by the reduction factor.</summary>
    Public Function Strecke(ByVal Y1 As Double, ByVal X1 As Double, ByVal Y2 As Double, ByVal X2 As Double, Optional ByVal Reduktionsfaktor As Double = 1) As Double
        Return Math.Sqrt((Y2 - Y1) ^ 2 + (X2 - X1) ^ 2) / Reduktionsfaktor
    End Function

    ''' <summary>Metric distance S and bearing R (radians, 0 along +X, clockwise, 0..2π) from point 1 to point 2.</summary>
    Public Sub Richtungswinkel(ByRef S As Double, ByRef R As Double, ByVal Y1 As Double, ByVal X1 As Double, ByVal Y2 As Double, ByVal X2 As Double, Optional ByVal Reduktionsfaktor As Double = 1)
        S = Strecke(Y1, X1, Y2, X2, Reduktionsfaktor)
        R = Math.Atan2(Y2 - Y1, X2 - X1)
        If R < 0 Then R += 2 * π
    End Sub

    ''' <summary>
    ''' Longitudinal eccentricity (gon): the target stands Exz behind (+) or in front of (-) the
    ''' measured point along the line of sight. Slant: added to the slant distance. Otherwise added
    ''' to the horizontal distance, the height difference stays.
    ''' </summary>
    Public Sub ExzAusLin(ByVal Exz As Double, ByRef dStrecke As Double, ByRef dZenit As Double, Optional ByVal ist_schräg As Boolean = False)
        If ist_schräg Then
            dStrecke += Exz
        Else
            Dim z As Double = Gradmaß_zu_Bogenmaß(dZenit)
            Dim e As Double = dStrecke * Math.Sin(z) + Exz
            Dim h As Double = dStrecke * Math.Cos(z)
            dStrecke = Math.Sqrt(e * e + h * h)
            dZenit = Bogenmaß_zu_Gradmaß(Math.Atan2(e, h))
        End If
    End Sub

    ''' <summary>
    ''' Lateral eccentricity (gon): the target stands Exz to the right (+) or left (-) of the measured
    ''' point, square to the line of sight. Direction, distance and zenith are turned to the target.
    ''' </summary>
    Public Sub ExzAusSeit(ByVal Exz As Double, ByRef dStrecke As Double, ByRef dRichtung As Double, ByRef dZenit As Double)
        Dim z As Double = Gradmaß_zu_Bogenmaß(dZenit)
        Dim e As Double = dStrecke * Math.Sin(z)
        Dim h As Double = dStrecke * Math.Cos(z)
        Dim e_neu As Double = Math.Sqrt(e * e + Exz * Exz)
        dRichtung += Bogenmaß_zu_Gradmaß(Math.Atan2(Exz, e))
        If dRichtung >= 400 Then dRichtung -= 400
        If dRichtung < 0 Then dRichtung += 400
        dStrecke = Math.Sqrt(e_neu * e_neu + h * h)
        dZenit = Bogenmaß_zu_Gradmaß(Math.Atan2(e_neu, h))
    End Sub

    ''' <summary>Kilometre of the easting within its zone: 32512345.6 gives 512.</summary>
    Public Function KM_Wert_aus_Koordinate(ByVal Rechtswert As Double) As Integer
        Return CInt(Math.Floor((Rechtswert Mod 1000000) / 1000))
    End Function

#End Region

#Region "Koordinaten"

    ''' <summary>
    ''' WGS84 latitude/longitude (degrees) to UTM: UTM_Y is the easting with the zone in front
    ''' (32512345.6), UTM_X the northing. Without immer_transformieren, values outside the
    ''' geographic range are taken as UTM already and copied.
    ''' </summary>
    Public Sub Koordinatenmivimextion_Geografisch_UTM(ByVal Breite As Double, ByVal Länge As Double, ByRef UTM_Y As Double, ByRef UTM_X As Double, Optional ByVal immer_transformieren As Boolean = False)
        If Not immer_transformieren AndAlso (Math.Abs(Breite) > 90 OrElse Math.Abs(Länge) > 180) Then
            UTM_Y = Länge
            UTM_X = Breite
            Exit Sub
        End If
        Dim Zone As Integer = Koordinatentrafo.UTMZoneErmittelnAusBreite(Länge)
        If Zone = 0 Then Zone = CInt(Math.Floor((Länge + 180) / 6)) + 1
        Dim K As New Koordinatentrafo.Koordinate With {.Y = Breite, .X = Länge}
        Koordinatentrafo.TransformGEOgrafToUTM(Zone, K)
        UTM_Y = K.Y + Zone * 1000000.0
        UTM_X = K.X
    End Sub

    ''' <summary>UTM (easting with zone in front, northing) to WGS84 latitude/longitude in degrees.</summary>
    Public Sub Koordinatenmivimextion_UTM_Geografisch(ByVal UTM_Y As Double, ByVal UTM_X As Double, ByRef Breite As Double, ByRef Länge As Double)
        Dim K As New Koordinatentrafo.Koordinate With {.Y = UTM_Y, .X = UTM_X}
        Koordinatentrafo.TransformUTMToGEOgraf(0, K)
        Breite = K.Y
        Länge = K.X
    End Sub

#End Region

#Region "Zeichenketten"

    Public Function String_zu_Generic_List(ByVal Text As String, ByVal Trennzeichen As String) As List(Of String)
        If String.IsNullOrEmpty(Text) Then Return New List(Of String)
        Return Text.Split(New String() {Trennzeichen}, StringSplitOptions.RemoveEmptyEntries).ToList
    End Function

    Public Function Generic_List_zu_String(ByVal Liste As IEnumerable, ByVal Trennzeichen As String) As String
        If Liste Is Nothing Then Return String.Empty
        Return String.Join(Trennzeichen, Liste.Cast(Of Object).Select(Function(o) CStr(o)))
    End Function

    ''' <summary>Zeichen Anzahl times; a count below 1 gives an empty string.</summary>
    Public Function String_anhand_Zeichen_und_Anzahl(ByVal Zeichen As String, ByVal Anzahl As Integer) As String
        Dim sb As New StringBuilder
        For i As Integer = 1 To Anzahl
            sb.Append(Zeichen)
        Next
        Return sb.ToString
    End Function

    Public Function String_Zeichenhäufigkeit(ByVal Text As String, ByVal Zeichen As Char) As Integer
        If Text Is Nothing Then Return 0
        Return Text.Count(Function(c) c = Zeichen)
    End Function

    Public Function String_entferne_nicht_druckbare_Zeichen(ByVal Text As String) As String
        If Text Is Nothing Then Return String.Empty
        Return New String(Text.Where(Function(c) Not Char.IsControl(c)).ToArray)
    End Function

    ''' <summary>Device text (decimal point) to Double; without the current culture a decimal comma is read too
    ''' (GNSS_Datensatz keeps its GGA values as "5131,015"); text that is no number gives 0.</summary>
    Public Function StringToDouble(ByVal Text As String, Optional ByVal aktuelle_Kultur_verwenden As Boolean = False) As Double
        Dim Wert As Double
        Dim Kultur As CultureInfo = If(aktuelle_Kultur_verwenden, CultureInfo.CurrentCulture, CultureInfo.InvariantCulture)
        If Text IsNot Nothing AndAlso Double.TryParse(If(aktuelle_Kultur_verwenden, Text.Trim, Text.Trim.Replace(",", ".")), NumberStyles.Float, Kultur, Wert) Then Return Wert
        Return 0
    End Function

    Public Function StringToInteger(ByVal Text As String) As Integer
        Dim Wert As Integer
        If Text IsNot Nothing AndAlso Integer.TryParse(Text.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, Wert) Then Return Wert
        Return 0
    End Function

    ''' <summary>Device text to bytes, one byte per character (ISO 8859-1).</summary>
    Public Function StringToByteArray(ByVal Text As String) As Byte()
        Return Encoding.GetEncoding(28591).GetBytes(Text)
    End Function

    ''' <summary>Received bytes to text, one character per byte (ISO 8859-1); the zero bytes that fill the rest of a receive buffer are dropped.</summary>
    Public Function ByteArrayToString(ByVal Daten As Byte()) As String
        Return Encoding.GetEncoding(28591).GetString(Daten).TrimEnd(ControlChars.NullChar)
    End Function

    ''' <summary>"0A ff" or "0aff" to {&amp;H0A, &amp;HFF}; blanks are skipped.</summary>
    Public Function ConvertHexStringToByteArray(ByVal Hex As String) As Byte()
        Hex = Hex.Replace(" ", String.Empty)
        Dim Bytes(Hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Return Bytes
    End Function

    Public Function ToBase64(ByVal Text As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(Text))
    End Function

    Public Function DateFromString(ByVal Text As String) As Date
        Dim Datum As Date
        If Date.TryParse(Text, CultureInfo.GetCultureInfo("de-DE"), DateTimeStyles.None, Datum) Then Return Datum
        If Date.TryParse(Text, CultureInfo.InvariantCulture, DateTimeStyles.None, Datum) Then Return Datum
        Return Date.MinValue
    End Function

    Public Function PNR_als_Decimal_möglich(ByVal PNR As String) As Boolean
        Dim Wert As Decimal
        Return Decimal.TryParse(PNR, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.CurrentCulture, Wert)
    End Function

    ''' <summary>Right-aligned fixed-point text: (12.5, 3, 9) gives "   12,500" under a German culture.</summary>
    Public Function FormatNumber_Fixed_Rechtsbündig(ByVal Wert As Double, ByVal Nachkommastellen As Integer, ByVal Breite As Integer) As String
        Return Wert.ToString("F" & Nachkommastellen, CultureInfo.CurrentCulture).PadLeft(Breite)
    End Function

    ''' <summary>Variables in a text are words that start with "@": "H @Hoehe m" gives {"@Hoehe"}.</summary>
    Public Function ermittle_Variablen_im_Text(ByVal Text As String) As List(Of String)
        Dim Variablen As New List(Of String)
        For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(Text, "@\w+")
            If Not Variablen.Contains(m.Value) Then Variablen.Add(m.Value)
        Next
        Return Variablen
    End Function

    Public Function Bemerkung_zur_Absteckung_generieren(ByVal dQ As Double, ByVal dL As Double, ByVal dZ As Double, ByVal Bezugsrichtung As String) As String
        Dim Text As String = "Absteckung: dQ=" & fns(dQ).ToString("0.000") & " dL=" & fns(dL).ToString("0.000")
        If Not Double.IsNaN(dZ) Then Text &= " dZ=" & fns(dZ).ToString("0.000")
        If Not String.IsNullOrWhiteSpace(Bezugsrichtung) Then Text &= " (" & Bezugsrichtung & ")"
        Return Text
    End Function

    Public Function Bemerkung_zur_Achsabsteckung_generieren(ByVal dQ As Double, ByVal dL As Double, ByVal dZ As Double, ByVal PNR_A As String, ByVal PNR_E As String,
                                                           ByVal Maß_A As Double, ByVal Maß_E As Double, ByVal Y As Double, ByVal X As Double, ByVal Z As Double) As String
        Dim Text As String = "Achsabsteckung " & PNR_A & " (" & fns(Maß_A).ToString("0.000") & ") - " & PNR_E & " (" & fns(Maß_E).ToString("0.000") & "): " &
                             "Q=" & fns(dQ).ToString("0.000") & " L=" & fns(dL).ToString("0.000")
        If Not Double.IsNaN(dZ) Then Text &= " dZ=" & fns(dZ).ToString("0.000")
        If Not Double.IsNaN(Y) AndAlso Not Double.IsNaN(X) Then Text &= " Y=" & fns(Y).ToString("0.000") & " X=" & fns(X).ToString("0.000")
        If Not Double.IsNaN(Z) Then Text &= " Z=" & fns(Z).ToString("0.000")
        Return Text
    End Function

#End Region

#Region "Bits"

    Public Function IsBitSet(ByVal Wert As Integer, ByVal Bit As Integer) As Boolean
        Return (Wert And (1 << Bit)) <> 0
    End Function

    ''' <summary>Wert with bit number Bit (0 = lowest) set: SetBit(0, 14) gives 16384.</summary>
    Public Function SetBit(ByVal Wert As Integer, ByVal Bit As Integer) As Integer
        Return Wert Or (1 << Bit)
    End Function

#End Region

#Region "Objektarten"

    ''' <summary>Entries of the object-type box: index 0 is "no type", then the known object types.</summary>
    Public Function Combobox_Liste_OA_Objektarten() As List(Of String)
        Dim Liste As New List(Of String) From {String.Empty}
        Liste.AddRange(Punktobjektarten.Objektarten)
        Return Liste
    End Function

    ''' <summary>Box index of a stored object-type code ("" gives 0); an unknown code gives -1.</summary>
    Public Function Objektart_ComboboxIndex_zu_OA(ByVal OA As String) As Integer
        If String.IsNullOrEmpty(OA) Then Return 0
        Dim Objektart As String = Punktobjektarten.getObjektartZuKennung(OA)
        If Objektart Is Nothing Then Return -1
        Return Combobox_Liste_OA_Objektarten.IndexOf(Objektart)
    End Function

    ''' <summary>Stored object-type code (signature ID) of a box index; index 0 or none gives "".</summary>
    Public Function Objektart_OA_zu_ComboboxIndex(ByVal ComboboxIndex As Integer) As String
        Dim Liste As List(Of String) = Combobox_Liste_OA_Objektarten()
        If ComboboxIndex < 1 OrElse ComboboxIndex >= Liste.Count Then Return String.Empty
        Return Punktobjektarten.getKennungZuObjekart(Liste(ComboboxIndex))
    End Function

#End Region

#Region "Registry"

    Private Function GetRegPfad_MIDEVO(ByVal Pfad As String) As String
        Return "Software\IXRITRA\MIDEVO\" & Pfad
    End Function

    Public Function RegRead_MIDEVO(ByVal Pfad As String, ByVal Feldname As String, Optional ByVal DefaultWert As String = "") As String
        Try
            Using RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(GetRegPfad_MIDEVO(Pfad))
                Return CStr(RegKey.GetValue(Feldname, DefaultWert))
            End Using
        Catch ex As Exception
            Return DefaultWert
        End Try
    End Function

    Public Sub RegWrite_MIDEVO(ByVal Pfad As String, ByVal Feldname As String, ByVal Wert As Object)
        If Wert Is Nothing Then Wert = String.Empty
        Try
            Using RegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(GetRegPfad_MIDEVO(Pfad))
                RegKey.SetValue(Feldname, Wert)
            End Using
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Registry: " & Pfad & "\" & Feldname, False)
        End Try
    End Sub

#End Region

#Region "Dateien"

    Public Sub Logdatei_Ausgabe(ByVal Dateiname As String, ByVal Text As List(Of String), Optional ByVal Datumsausgabe As eLogdatei_Datumsausgabe = eLogdatei_Datumsausgabe.keine)
        Try
            Using _FileStream As New FileStream(Dateiname, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                Using _StreamWriter As New StreamWriter(_FileStream, Encoding.Default)
                    For Each Zeile As String In Text
                        If Zeile Is Nothing Then Continue For
                        Select Case Datumsausgabe
                            Case eLogdatei_Datumsausgabe.Datum_und_Uhrzeit
                                Zeile = Now.ToString("dd.MM.yyyy HH:mm:ss") & ": " & Zeile
                            Case eLogdatei_Datumsausgabe.Jahr_bis_Millisekunde
                                Zeile = Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & ": " & Zeile
                            Case eLogdatei_Datumsausgabe.Zeitpunkt
                                Zeile = Now.ToString("HH:mm:ss.fff") & ": " & Zeile
                            Case eLogdatei_Datumsausgabe.ohne_Datum
                                Zeile = Now.ToString("HH:mm:ss") & ": " & Zeile
                        End Select
                        _StreamWriter.WriteLine(Zeile)
                    Next
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Logdatei_Ausgabe(ByVal Dateiname As String, ByVal Text As String, Optional ByVal Datumsausgabe As eLogdatei_Datumsausgabe = eLogdatei_Datumsausgabe.keine)
        Logdatei_Ausgabe(Dateiname, New List(Of String) From {Text}, Datumsausgabe)
    End Sub

    Public Function SerialisiereObjekt_XML(ByVal Objekt As Object, ByVal Dateiname As String, Optional ByRef Fehler As Exception = Nothing) As Boolean
        Try
            Using datenstrom As Stream = File.Create(Dateiname)
                Dim serializer As New System.Xml.Serialization.XmlSerializer(Objekt.GetType())
                serializer.Serialize(datenstrom, Objekt)
            End Using
            Return True
        Catch ex As Exception
            Fehler = ex
            Return False
        End Try
    End Function

    ''' <summary>Nothing when reading fails and Fehler_abfangen is set (the error is handed back), else the error is thrown.</summary>
    Public Function DeSerialisiereObjekt_XML(ByVal Typ As Type, ByVal Dateiname As String, Optional ByVal Fehler_abfangen As Boolean = True, Optional ByRef Fehler As Exception = Nothing) As Object
        Try
            Using datenstrom As Stream = File.Open(Dateiname, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim serializer As New System.Xml.Serialization.XmlSerializer(Typ)
                Return serializer.Deserialize(datenstrom)
            End Using
        Catch ex As Exception
            If Not Fehler_abfangen Then Throw
            Fehler = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>"1.5 2 0,5" or "1.5;2" to Single(); the decimal sign may be point or comma.</summary>
    Public Function XML_LeseSingleArray(ByVal Text As String) As Single()
        Dim Teile As String() = Text.Split(New Char() {" "c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        Return Teile.Select(Function(t) Single.Parse(t.Replace(",", "."), CultureInfo.InvariantCulture)).ToArray
    End Function

    ''' <summary>Reads all lines also while another program holds the file open.</summary>
    Public Function ReadAllLines(ByVal Dateiname As String) As String()
        Dim Zeilen As New List(Of String)
        Using fs As New FileStream(Dateiname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using sr As New StreamReader(fs, Encoding.Default, True)
                Do While Not sr.EndOfStream
                    Zeilen.Add(sr.ReadLine)
                Loop
            End Using
        End Using
        Return Zeilen.ToArray
    End Function

    ''' <summary>A file that cannot be opened exclusively is in use; a missing file is not.</summary>
    Public Function FileInUse(ByVal Dateiname As String) As Boolean
        If Not File.Exists(Dateiname) Then Return False
        Try
            Using fs As New FileStream(Dateiname, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return False
        Catch
            Return True
        End Try
    End Function

    ''' <summary>Waits until the file is free or Timeout_ms has passed; True when it is free.</summary>
    Public Function FileInUse_WaitForUnlock(ByVal Dateiname As String, ByVal Timeout_ms As Integer, ByVal Intervall_ms As Integer) As Boolean
        Dim Uhr As Stopwatch = Stopwatch.StartNew
        Do While FileInUse(Dateiname)
            If Uhr.ElapsedMilliseconds >= Timeout_ms Then Return False
            Threading.Thread.Sleep(Intervall_ms)
        Loop
        Return True
    End Function

    ''' <summary>Clears the read-only flag. False when the file is missing or the flag stays.</summary>
    Public Function RemoveWriteProtection(ByVal Dateiname As String) As Boolean
        If Not File.Exists(Dateiname) Then Return False
        Dim Info As New FileInfo(Dateiname)
        Try
            If (Info.Attributes And FileAttributes.ReadOnly) <> 0 Then
                Info.Attributes = Info.Attributes Xor FileAttributes.ReadOnly
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>1536 gives "1,5 KB" under a German culture.</summary>
    Public Function Dateigröße_String_anhand_Bytes(ByVal Bytes As Double) As String
        Dim Einheiten As String() = {"Bytes", "KB", "MB", "GB", "TB"}
        Dim i As Integer = 0
        Do While Math.Abs(Bytes) >= 1024 AndAlso i < Einheiten.Length - 1
            Bytes /= 1024
            i += 1
        Loop
        Return Runden(Bytes, If(i = 0, 0, 1)).ToString(CultureInfo.CurrentCulture) & " " & Einheiten(i)
    End Function

    Public Function Dateiname_ersetze_ungültige_Zeichen(ByVal Dateiname As String, Optional ByVal Ersatz As String = "_") As String
        For Each c As Char In Path.GetInvalidFileNameChars
            Dateiname = Dateiname.Replace(c, Ersatz)
        Next
        Return Dateiname
    End Function

    Public Function ist_gültiger_Dateiname(ByVal Dateiname As String) As Boolean
        ' An empty name passes: its callers read it as a cancelled input box.
        If String.IsNullOrWhiteSpace(Dateiname) Then Return Dateiname = ""
        Return Dateiname.IndexOfAny(Path.GetInvalidFileNameChars) < 0
    End Function

    Public Function GetFreeSpace(ByVal Laufwerk As String) As String
        Return Dateigröße_String_anhand_Bytes(New DriveInfo(Laufwerk).AvailableFreeSpace)
    End Function

    Public Function GetTotalSpace(ByVal Laufwerk As String) As String
        Return Dateigröße_String_anhand_Bytes(New DriveInfo(Laufwerk).TotalSize)
    End Function

#End Region

#Region "System"

    Public Function ist_64Bit() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

    Public Function ist_Windows_10_oder_neuer() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 10
    End Function

    ''' <summary>The current field software ships "Supersonic CS15.dll" beside the program; older ones only the _comp library.</summary>
    Public Function ist_aktuelle_SmartworX_Version_installiert() As Boolean
        Return File.Exists(Path.Combine(Application.StartupPath, "Supersonic CS15.dll"))
    End Function

    ''' <summary>True when the running program is DortaNor rather than GEO mobile.</summary>
    Public Function ist_DortaNor() As Boolean
        Return String.Equals(Path.GetFileNameWithoutExtension(Application.ExecutablePath), "DortaNor", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Waits the given seconds while the screen keeps handling its messages.</summary>
    Public Sub TastInk(ByVal Sekunden As Double)
        Dim Uhr As Stopwatch = Stopwatch.StartNew
        Do While Uhr.Elapsed.TotalSeconds < Sekunden
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

#End Region

End Module
