' Copies total station settings from the INI file, the registry and Globale_Objekte.Parameter into
' the shared Tachymeter_Parameter store, rebuilds the prism list and chooses the connection type
' and parent form. It creates the total station driver only after all of these are written, and
' only if none exists yet. The VisualBasic class wraps Microsoft.VisualBasic functions behind its
' own signatures, with local enums that are cast to the library's types. Disto_initialisieren
' closes any open Disto connection, creates a driver by name and opens the new connection on a
' background thread, with a shared flag guarding against overlapping calls.
Imports NorbeTia.Disto
Imports NorbeTia.Tachymeter
Imports Tachymeter_Parameter = NorbeTia.Tachymeter.Parameter

Partial Public NotInheritable Class Funktionen
#Region "Klasse Tachymeter"
	Partial Public NotInheritable Class Tachymeter


		''' <summary>
		''' Reads Globale_Objekte.Parameter throughout, so that object must already be loaded. Any
		''' exception shows one error dialog and skips every assignment after it. A repeated call
		''' rewrites all settings but keeps an existing driver, so a changed Tachymetertyp only
		''' takes effect once Globale_Objekte.Tachymetertreiber has been set to Nothing.
		''' </summary>
		Public Shared Sub Globalen_Tachymetertreiber_laden_und_initialisieren()
			Try
				' globale Tachymetereinstellungen sichern
				'
				' Prisma als String: wird in Parameter bei den beiden Geräten zu Integer, wegen der Interpretation der vielen verschiedenen Prismen
				' Prisma als String: wird als String in den Tachymetertreibern ausgewertet derzeit für: ALRINOR_ATR_Modus
				'
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.GSI_StandardPrisma) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GSI_StandardPrisma)
				' INI values are stored exactly as INI_Wert_lesen returns them, without trimming
				' or conversion.
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.TPS1100_BR) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.TPS1100_BR)
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_COM_RTS) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Tachymeter_COM_RTS)
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.DORTATOR_DX_Standardprisma) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.DORTATOR_DX_Standardprisma)
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.ALRINOR_ATR_Modus) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.ALRINOR_ATR_Modus)
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_SchnittstellenLog) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Tachymeter_SchnittstellenLog)
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.TPSDK_Funk_COM_Port) = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.TPSDK_Funk_COM_Port)

				'Tachymeter automatisch einloggen
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_automatisch_Einloggen) = If(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen, "1", "0")

				' The third argument of RegRead_MIDEVO is the default used when the registry entry
				' is absent; for example, a missing Sektor_H stores "100".
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Topcon_Sektor_H) = RegRead_MIDEVO("Prismensuche", "Sektor_H", "100")
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Topcon_Sektor_V) = RegRead_MIDEVO("Prismensuche", "Sektor_V", "100")

				' The two joystick speeds are separate entries with different defaults, "8" for
				' the DORTATOR setting and "25" for the general one.
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_Joystick_Geschwindigkeit_DORTATOR) = RegRead_MIDEVO("Tachymeter", "Joystick_Geschwindigkeit_DORTATOR", "8")
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_Joystick_Geschwindigkeit) = RegRead_MIDEVO("Tachymeter", "Joystick_Geschwindigkeit", "25")

				' Only this registry value is trimmed, so leading or trailing spaces in the stored
				' prism never reach the parameter store.
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_Prisma) = RegRead_MIDEVO("Tachymeter", "Prisma", "").Trim

				' The PPM defaults "20" and "1000" are stored as strings, like every other entry
				' in Spezielle_Einstellung.
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.PPM_Temperatur) = RegRead_MIDEVO("PPM", "Temperatur", "20")
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.PPM_Luftdruck) = RegRead_MIDEVO("PPM", "Luftdruck", "1000")
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Tachymeter_CheckIDMode) = RegRead_MIDEVO("Tachymeter", "CheckIDMode", "0")

				' CStr turns the parameter into text, because the store holds string values.
				Tachymeter_Parameter.Spezielle_Einstellung(Tachymeter_Parameter.eSpezielle_Einstellung.Sollwertabsteckung_Interpretiert) = CStr(Globale_Objekte.Parameter.Sollwertabsteckung_Interpretiert)

				' The list is replaced rather than cleared, so repeated calls do not accumulate
				' prism entries.
				Tachymeter_Parameter.Prismenliste_aus_XML = New List(Of Tachymeter_Parameter.Prisma_aus_XML)
				For Each Prisma As Globale_Objekte.Auswahlhilfe.XML_Objekt In Funktionen_Auswahlhilfe.XML_Liste_zu_Typ(Funktionen_Auswahlhilfe.Typ.Prismen)
					Dim Prisma_aus_XML As New Tachymeter_Parameter.Prisma_aus_XML
					' The mapping crosses names: the XML entry's Bezeichnung fills
					' Additionskonstante, and its Kennung fills Bezeichnung.
					Prisma_aus_XML.Additionskonstante = Prisma.Bezeichnung
					Prisma_aus_XML.Bezeichnung = Prisma.Kennung
					' Only the first Zuständige_Stellen entry becomes the ID; with an empty list,
					' ID keeps its default value.
					If Prisma.Zuständige_Stellen.Count > 0 Then
						Prisma_aus_XML.ID = Prisma.Zuständige_Stellen.Item(0)
					End If
					Tachymeter_Parameter.Prismenliste_aus_XML.Add(Prisma_aus_XML)
				Next

				Tachymeter_Parameter.Verbindung.COM_Port = Globale_Objekte.Parameter.Tachymeterschnittstelle
				' The flags are tested in the order Bluetooth, Funk, USB, TCP_IP, and the first
				' one equal to "1" wins. If Funk and USB are both "1", Funk is chosen; if none is
				' "1", Kabel is used.
				If Globale_Objekte.Parameter.TachymeterBluetooth = "1" Then
					Tachymeter_Parameter.Verbindung.Verbindungsart = Tachymeter_Parameter.Verbindung.eVerbindungsart.Bluetooth
				ElseIf Globale_Objekte.Parameter.TachymeterFunk = "1" Then
					Tachymeter_Parameter.Verbindung.Verbindungsart = Tachymeter_Parameter.Verbindung.eVerbindungsart.Funk
				ElseIf Globale_Objekte.Parameter.TachymeterUSB = "1" Then
					Tachymeter_Parameter.Verbindung.Verbindungsart = Tachymeter_Parameter.Verbindung.eVerbindungsart.USB
				ElseIf Globale_Objekte.Parameter.TachymeterTCP_IP = "1" Then
					Tachymeter_Parameter.Verbindung.Verbindungsart = Tachymeter_Parameter.Verbindung.eVerbindungsart.TCP_IP
				Else
					Tachymeter_Parameter.Verbindung.Verbindungsart = Tachymeter_Parameter.Verbindung.eVerbindungsart.Kabel
				End If
				Tachymeter_Parameter.Verbindung.Bluetooth_DeviceAddress = CStr(Globale_Objekte.Parameter.Bluetooth_DeviceAddress_Tachymeter)
				Tachymeter_Parameter.Verbindung.Bluetooth_DeviceName = Globale_Objekte.Parameter.Bluetooth_DeviceName_Tachymeter
				Tachymeter_Parameter.Verbindung.Funk_Kanal = Globale_Objekte.Parameter.TachymeterFunk_Kanal
				Tachymeter_Parameter.Verbindung.Funk_Linknummer = Globale_Objekte.Parameter.TachymeterFunk_Linknummer
				Tachymeter_Parameter.Verbindung.Funk_NetzwerkID = Globale_Objekte.Parameter.TachymeterFunk_NetzwerkID

				' zusätzliche Einstellungen für Brimeto Unterstützung von Funkgeräten externer Dritter
				If Tachymeter_Parameter.Verbindung.Verbindungsart = Tachymeter_Parameter.Verbindung.eVerbindungsart.Bluetooth AndAlso GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.BRIMETO_Funk_extern) = "1" Then
					Tachymeter_Parameter.Verbindung.Funk_Kanal = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.BRIMETO_Funk_extern_Kanal)
					Tachymeter_Parameter.Verbindung.Funk_NetzwerkID = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.BRIMETO_Funk_extern_NetzwerkID)
					' The receiver flag is set only when both values differ from "0". Nothing here
					' sets it back to False, so a True from an earlier call remains.
					If Tachymeter_Parameter.Verbindung.Funk_Kanal <> "0" AndAlso Tachymeter_Parameter.Verbindung.Funk_NetzwerkID <> "0" Then
						Tachymeter_Parameter.Verbindung.Funk_externer_Empfänger = True
					End If
				End If
				Tachymeter_Parameter.Verbindung.ALRINOR_LongRange_Bluetooth_Device = Globale_Objekte.Parameter.TachymeterALRINOR_LongRange_Bluetooth_Device

				' The polar point form becomes the parent only when it exists and is visible; in
				' every other case the main form is used.
				If Globale_Objekte.myfrmPolarPunktBerechnung IsNot Nothing Then
					If Globale_Objekte.myfrmPolarPunktBerechnung.Visible Then
						Tachymeter_Parameter.ParentForm = Globale_Objekte.myfrmPolarPunktBerechnung
					Else
						Tachymeter_Parameter.ParentForm = Globale_Objekte.myfrmMain
					End If
				Else
					Tachymeter_Parameter.ParentForm = Globale_Objekte.myfrmMain
				End If
				' The driver is created after all parameters above are set, and
				' getTachymetertreiber is passed the configured Tachymetertyp.
				If Globale_Objekte.Tachymetertreiber Is Nothing Then
					Globale_Objekte.Tachymetertreiber = Tachymeter_Basis.getTachymetertreiber(Globale_Objekte.Parameter.Tachymetertyp)
				End If
			Catch ex As Exception
				Fehlerdialog(ex, "Fehler beim Laden des Tachymetertreibers!")
			End Try
		End Sub


	End Class
#End Region


#Region "Klasse VisualBasic"
	''' <summary>
	''' Funktionen, welche die rudimentäre Funktionalität der Visual Basic Funktionen bereitstellen, um den Code vor der Portierung nach Java VB unabhängig zu halten
	''' </summary>
	Public NotInheritable Class VisualBasic
		''' <summary>
		''' The constants are taken directly from ControlChars, so they compare equal to the usual
		''' line feed and carriage return characters.
		''' </summary>
		Public Const vbLf As String = ControlChars.Lf
		Public Const vbCr As String = ControlChars.Cr

		Public Shared Function Chr(ByVal CharCode As Integer) As Char
			Return Microsoft.VisualBasic.Chr(CharCode)
		End Function
		Public Shared Function ChrW(ByVal CharCode As Integer) As Char
			Return Microsoft.VisualBasic.ChrW(CharCode)
		End Function
		Public Shared Function IsNumeric(ByVal Expression As Object) As Boolean
			Return Microsoft.VisualBasic.IsNumeric(Expression)
		End Function
		Public Shared Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
			Return Microsoft.VisualBasic.Format(Expression, Style)
		End Function
		Public Shared Function IsDate(ByVal Expression As Object) As Boolean
			Return Microsoft.VisualBasic.IsDate(Expression)
		End Function
		Public Shared Sub Beep()
			Microsoft.VisualBasic.Beep()
		End Sub
		Public Shared ReadOnly Property Now() As Date
			Get
				Return Microsoft.VisualBasic.Now
			End Get
		End Property
		Public Shared Property Today() As Date
			Get
				Return Microsoft.VisualBasic.Today
			End Get
			Set(value As Date)
				Microsoft.VisualBasic.Today = value
			End Set
		End Property
		''' <summary>
		''' The values match Microsoft.VisualBasic.CompareMethod, so the CType casts in Split and
		''' Instr map them one to one.
		''' </summary>
		Public Enum CompareMethod As Integer
			Binary = 0
			Text = 1
		End Enum
		''' <summary>
		''' A Limit of -1 returns all substrings, and the default delimiter is a single space.
		''' </summary>
		Public Shared Function Split(ByVal Expression As String, Optional ByVal Delimiter As String = " ", Optional ByVal Limit As Integer = -1, Optional ByVal Compare As CompareMethod = CompareMethod.Binary) As String()
			Return Microsoft.VisualBasic.Split(Expression, Delimiter, Limit, CType(Compare, Microsoft.VisualBasic.CompareMethod))
		End Function
		''' <summary>
		''' Start and the result are 1-based, and 0 means String2 was not found.
		''' </summary>
		Public Shared Function Instr(ByVal Start As Integer, ByVal String1 As String, ByVal String2 As String, Optional ByVal Compare As CompareMethod = CompareMethod.Binary) As Integer
			Return Microsoft.VisualBasic.Strings.InStr(Start, String1, String2, CType(Compare, Microsoft.VisualBasic.CompareMethod))
		End Function
		''' <summary>
		''' This overload always searches from position 1, the first character.
		''' </summary>
		Public Shared Function Instr(ByVal String1 As String, ByVal String2 As String, Optional ByVal Compare As CompareMethod = CompareMethod.Binary) As Integer
			Return Instr(1, String1, String2, Compare)
		End Function
		''' <summary>
		''' The overload is chosen by the argument's static type. The Char version converts through
		''' CInt, so "7"c yields the Integer 7.
		''' </summary>
		Public Shared Function Val(ByVal Expression As Object) As Double
			Return CDbl(Microsoft.VisualBasic.Val(Expression))
		End Function
		Public Shared Function Val(ByVal Expression As String) As Double
			Return CDbl(Microsoft.VisualBasic.Val(Expression))
		End Function
		Public Shared Function Val(ByVal Expression As Char) As Integer
			Return CInt(Microsoft.VisualBasic.Val(Expression))
		End Function
		''' <summary>
		''' Integer.MinValue marks an omitted Length and selects the two-argument Mid, which returns
		''' everything from Start to the end. Passing Integer.MinValue explicitly behaves the same
		''' way.
		''' </summary>
		Public Shared Function Mid(ByVal str As String, ByVal Start As Integer, Optional ByVal Length As Integer = Integer.MinValue) As String
			If Length <> Integer.MinValue Then
				Return Microsoft.VisualBasic.Mid(str, Start, Length)
			Else
				Return Microsoft.VisualBasic.Mid(str, Start)
			End If
		End Function
		''' <summary>
		''' Each overload returns the same type it receives; the Object version keeps the result
		''' boxed as Object.
		''' </summary>
		Public Shared Function Int(ByVal Number As Object) As Object
			Return Microsoft.VisualBasic.Int(Number)
		End Function
		Public Shared Function Int(ByVal Number As Double) As Double
			Return Microsoft.VisualBasic.Int(Number)
		End Function
		Public Shared Function Int(ByVal Number As Decimal) As Decimal
			Return Microsoft.VisualBasic.Int(Number)
		End Function
		Public Shared Function Int(ByVal Number As Single) As Single
			Return Microsoft.VisualBasic.Int(Number)
		End Function
		Public Shared Function Int(ByVal Number As Integer) As Integer
			Return Microsoft.VisualBasic.Int(Number)
		End Function

		Public Shared Function Left(ByVal str As String, ByVal length As Integer) As String
			Return Microsoft.VisualBasic.Left(str, length)
		End Function
		Public Shared Function Right(ByVal str As String, ByVal length As Integer) As String
			Return Microsoft.VisualBasic.Right(str, length)
		End Function

		''' <summary>
		''' The week defaults are Monday and Jan1, whereas the library itself defaults to Sunday.
		''' This changes results for week-based intervals such as DateInterval.WeekOfYear.
		''' </summary>
		Public Shared Function DateDiff(ByVal Interval As DateInterval, ByVal Date1 As Date, ByVal Date2 As Date, Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Monday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Long
			Return Microsoft.VisualBasic.DateDiff(Interval, Date1, Date2, DayOfWeek, WeekOfYear)
		End Function

		''' <summary>
		''' A NumDigitsAfterDecimal of -1 and TriState.UseDefault leave the digit count, leading
		''' zero, parentheses and grouping to the regional settings.
		''' </summary>
		Public Shared Function FormatNumber(ByVal Expression As Object, Optional ByVal NumDigitsAfterDecimal As Integer = -1, Optional ByVal IncludeLeadingDigit As TriState = TriState.UseDefault, Optional ByVal UseParensForNegativeNumbers As TriState = TriState.UseDefault, Optional ByVal GroupDigits As TriState = TriState.UseDefault) As String
			Return Microsoft.VisualBasic.FormatNumber(Expression, NumDigitsAfterDecimal, IncludeLeadingDigit, UseParensForNegativeNumbers, GroupDigits)
		End Function

		Public Shared Function Space(ByVal Number As Integer) As String
			Return Microsoft.VisualBasic.Space(Number)
		End Function
		Public Shared Function LTrim(ByVal str As String) As String
			Return Microsoft.VisualBasic.LTrim(str)
		End Function
		Public Shared Function Str(ByVal Number As Object) As String
			Return Microsoft.VisualBasic.Str(Number)
		End Function
		''' <summary>
		''' RSet right-aligns Source within Length characters by padding on the left with spaces,
		''' and it truncates Source when it is longer.
		''' </summary>
		Public Shared Function RSet(ByVal Source As String, ByVal Length As Integer) As String
			Return Microsoft.VisualBasic.RSet(Source, Length)
		End Function
		Public Shared Function Asc(ByVal str As Char) As Integer
			Return Microsoft.VisualBasic.Asc(str)
		End Function
		Public Shared Function Asc(ByVal str As String) As Integer
			Return Microsoft.VisualBasic.Asc(str)
		End Function
		Public Shared Function Fix(ByVal Number As Long) As Long
			Return Microsoft.VisualBasic.Fix(Number)
		End Function
		''' <summary>
		''' Unlike Split and Instr, Compare here uses the library's own CompareMethod type, not the
		''' local enum.
		''' </summary>
		Public Shared Function Replace(ByVal Expression As String, ByVal Find As String, ByVal Replacement As String, Optional ByVal Start As Integer = 1, Optional ByVal Count As Integer = -1, Optional ByVal Compare As Microsoft.VisualBasic.CompareMethod = Microsoft.VisualBasic.CompareMethod.Binary) As String
			Return Microsoft.VisualBasic.Replace(Expression, Find, Replacement, Start, Count, Compare)
		End Function
		Public Shared Function StrReverse(ByVal Expression As String) As String
			Return Microsoft.VisualBasic.StrReverse(Expression)
		End Function

		Public Class Conversion
			Public Shared Function Hex(ByVal Number As Object) As String
				Return Microsoft.VisualBasic.Hex(Number)
			End Function
			''' <summary>
			''' CObj routes both the String and the Double overloads to the library's Object
			''' overload of Hex.
			''' </summary>
			Public Shared Function Hex(ByVal Number As String) As String
				Return Microsoft.VisualBasic.Hex(CObj(Number))
			End Function
			Public Shared Function Hex(ByVal Number As Double) As String
				Return Microsoft.VisualBasic.Hex(CObj(Number))
			End Function
			Public Shared Function Hex(ByVal Number As Byte) As String
				Return Microsoft.VisualBasic.Hex(Number)
			End Function
			Public Shared Function Hex(ByVal Number As Integer) As String
				Return Microsoft.VisualBasic.Hex(Number)
			End Function
		End Class

		''' <summary>
		''' The numbers equal those of the library's MsgBoxResult, so an integer conversion maps
		''' results between the two enums.
		''' </summary>
		Public Enum MsgBoxResult As Integer
			Abort = 3
			Cancel = 2
			Ignore = 5
			No = 7
			Ok = 1
			Retry = 4
			Yes = 6
		End Enum
	End Class
#End Region


#Region "(feste) Funktionen"
	''' <summary>
	''' Initialisiert die Disto neu (bzw. erst). Wichtig! Nach Auswahl eines anderen Distos (=neuer Treiber) Distoname angeben.
	''' </summary>
	Public Shared Async Sub Disto_initialisieren(Optional ByVal Distoname As String = Nothing)
		' The flag makes a second call return immediately while a first call is still running.
		' Finally clears it, including after the early exit on unsupported systems.
		If _Disto_initialisieren_läuft Then Exit Sub
		Try


			' The flag is cleared once the old connection is closed and the thread is started, not
			' when the new connection is open. A call made while the background thread is still
			' connecting is therefore not blocked.
			_Disto_initialisieren_läuft = True

			'Disto kann nicht auf Windows XP betrieben werden
			If Not NorbeTia.Basis.Funktionen.ist_Windows_10_oder_neuer() OrElse Not NorbeTia.Basis.Funktionen.ist_64Bit() Then Exit Sub

			' Without an argument, the configured Distotyp is used. A caller that has just
			' selected another driver passes its name here.
			If Distoname Is Nothing Then Distoname = Globale_Objekte.Parameter.Distotyp

			' The old connection is awaited closed before the reference is dropped, so at most one
			' driver is held in Globale_Objekte.Disto.
			If Globale_Objekte.Disto IsNot Nothing Then
				Await Globale_Objekte.Disto.SchließeVerbindung
				Globale_Objekte.Disto = Nothing
			End If

			' Names beginning with "kein" in any letter case, for example "Kein Disto", leave
			' Globale_Objekte.Disto as Nothing.
			If Globale_Objekte.Disto Is Nothing AndAlso Not String.IsNullOrEmpty(Distoname) AndAlso Not Distoname.ToLower.StartsWith("kein") Then
				Globale_Objekte.Disto = Disto_Basis.getDistotreiber(Distoname)
				If Globale_Objekte.Disto IsNot Nothing Then
					' A background thread does not keep the process alive when the application
					' exits.
					Dim threadToDisto As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Disto_initialisieren_Thread))
					threadToDisto.IsBackground = True
					threadToDisto.Start()
				End If
			End If
		Catch ex As Exception
			Fehlerdialog(ex, "Fehler bei der Initialisierung der Disto-Verbindung!")
		Finally
			_Disto_initialisieren_läuft = False
		End Try
	End Sub
	''' <summary>
	''' Thread Start-Funktion zur Öffnung der Connection 
	''' </summary>
	Private Shared Async Sub Disto_initialisieren_Thread()
		Try
			' The thread runs only until the first Await. Without a synchronization context, the
			' rest of the method continues on a thread pool thread.
			Dim OK As Boolean = Await Globale_Objekte.Disto.InitialisiereVerbindung(Globale_Objekte.Parameter.Bluetooth_DeviceName_Disto)
			' A failed connection resets the global Disto to Nothing, so other code sees no
			' device.
			If OK = False Then
				Globale_Objekte.Disto = Nothing
			End If
		Catch ex As Exception
			' Errors here go only to the log file, not to the error dialog used by
			' Disto_initialisieren.
			Fehler_Log_Datei_schreiben(ex, "Fehler bei der Initialisierung der Disto-Verbindung!", False)
		End Try
	End Sub

#End Region


	''' <summary>
	''' Selects between a full point, position only or height only when querying point data.
	''' </summary>
	Public Enum Abfrage_Punktdaten_Art As Integer
		Punkt = 0
		Lage = 1
		Höhe = 2
	End Enum
	' Soundeffekt Konstanten für Signalklänge
	Public Enum Midevo_Sound As Integer
		''' <summary>
		''' The sound identifiers are stored as integers, starting with 0 for a running measurement.
		''' </summary>
		Messung_läuft = 0
		Messung_beendet = 1
		Messung_gespeichert = 2
		Messung_läuft_kurz = 3
		Messung_beendet_kurz = 4
		Tastenton = 5
	End Enum
	' Lautstärkewerte für Benutzerfreundliche Einstellung des Pegels
	Public Enum Lautstärke_Stufen As Integer
		''' <summary>
		''' The levels run from Aus = 0 up to Sehr_Laut = 5, so a larger value always means a louder
		''' level.
		''' </summary>
		Aus = 0
		Sehr_Leise = 1
		Leise = 2
		Standard = 3
		Laut = 4
		Sehr_Laut = 5
	End Enum

	''' <summary>
	''' The ByRef parameter lets the invoked method hand the cancellation state back to the caller.
	''' </summary>
	Private Delegate Sub Warten_AbgebrochenPrüfen_Invoker(ByRef abgebrochen As Boolean)
	Private Delegate Sub Warten_PerformStepMitInfoText_Invoker(ByVal Infotext As System.String)

	Private Delegate Sub Warten_PerformStep_Invoker(ByVal Add As System.Int32)


	Private Delegate Sub Warten_Schließen_Invoker()

	''' <summary>
	''' The values distinguish coordinates from the GST, DES and ABM variants of point information.
	''' </summary>
	Public Enum ePNR_Eingabefeld_PunktInfo_Typ As Integer
		Koordinaten = 0
		GST_OA = 1
		DES_OA = 2
		ABM_OA = 3
		ABM_GST = 4
	End Enum
End Class
