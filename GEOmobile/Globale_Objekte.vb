' Holds the program's shared state in one place: device interface objects, references to open
' forms, directory paths, demo limits, display settings and the parameter set of the open project.
' Paths are built lazily from the program directory, created on disk when missing, and cached for
' the life of the process. Project parameters live in Projekt_Parameter. It reads each value from
' the project database on first access, falls back to an INI or registry default, caches the value
' as a string and writes back only on change. Reset must run after a project switch so the next
' read comes from the new database. INI-backed settings and key bindings come from
' INI_Werte_Klasse and Tastaturbelegung_Klasse, whose shared instances are created when this class
' initializes.
Imports System.IO
Imports System.Xml
Imports Renvaren.Drawing
Imports NorbeTia.Tachymeter
Imports NorbeTia.Disto
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS

''' <summary>
''' Apart from the nested types, every member here is Shared, so callers reach all state through the
''' class name and there is a single copy per process.
''' </summary>
Public NotInheritable Class Globale_Objekte

    ''' <summary>
    ''' Shared storage for the selection helper. XML_Liste starts as Nothing while the other two
    ''' lists start empty, so a caller must check XML_Liste before use but can add to the others
    ''' right away.
    ''' </summary>
    Public Class Auswahlhilfe
        ''' <summary>
        ''' One entry for the selection helper: a designation and an identifier, both starting as
        ''' empty strings rather than Nothing, plus a list of responsible offices that starts empty.
        ''' </summary>
        Public Class XML_Objekt
            Public Bezeichnung As String = ""
            Public Kennung As String = ""
            Public Zuständige_Stellen As New List(Of String)
        End Class

        Public Shared XML_Liste As List(Of XmlDocument)
        Public Shared XML_Objekt_Listen As New List(Of List(Of XML_Objekt))
        Public Shared XML_letzte_zuständige_Stelle As New List(Of Integer)
    End Class

#Region "Konstanten"
    
    Public Const Programmname As String = "NorbeTia"
    Public Const FormName As String = "NorbeTia"
    ''' <summary>
    ''' TempDateiendung is appended to "temp" in TempDateiname below, which gives "temp_tmp.db".
    ''' Changing the suffix here changes the name of the temporary database file.
    ''' </summary>
    Public Const TempDateiendung As String = "_tmp.db"
#End Region

#Region "Tastatur / Skalierung"

    ''' <summary>
    ''' Returns a fixed font name. No state or platform check is involved.
    ''' </summary>
    Public Shared ReadOnly Property Font_x86() As String
        Get
            Return "Segoe UI"
        End Get
    End Property

    ''' <summary>
    ''' The default temporary database name is "temp" &amp; "_tmp.db" = "temp_tmp.db".
    ''' Datenbank_Temporär_Pfad joins it with DatenPfad on each read, so a new name assigned here
    ''' takes effect on the next read.
    ''' </summary>
    Public Shared TempDateiname As String = "temp" & TempDateiendung
    Public Shared Projektname As String = ""
    ''' <summary>
    ''' MeßstapelIndex starts at the Integer default of 0.
    ''' </summary>
    Public Shared MeßstapelIndex As Integer
    Public Shared Beenden_ohne_Nachfrage As Boolean
    Public Shared Beenden_Änderungen_Verwerfen As Boolean
    Public Shared Neustart_nach_Beenden As Boolean
    Public Shared Forms_laden_abgeschlossen As Boolean
    ''' <summary>
    ''' The on-screen keyboard flags start as shown and undocked, with docking to the right rather
    ''' than the left.
    ''' </summary>
    Public Shared Tastatur_anzeigen_x86 As Boolean = True
    Public Shared Tastatur_links_angedockt_x86 As Boolean = False
    ''' <summary>
    ''' Shared fields initialize in declaration order. SQL_Datenbankzugriff is constructed around
    ''' this SQL_Datenbank instance, so this line must stay above the next one, or the access object
    ''' would receive Nothing.
    ''' </summary>
    Public Shared SQL_Datenbank As New SQL_Datenbank
    ''' <summary>
    ''' Every parameter read and write in Projekt_Parameter goes through this one shared access
    ''' object. That object is therefore always bound to whatever database SQL_Datenbank currently
    ''' represents.
    ''' </summary>
    Public Shared SQL_Datenbankzugriff As New SQL_Datenbankzugriff(SQL_Datenbank)
    ''' <summary>
    ''' Both scaling factors start at 1.0, which means no scaling until they are assigned.
    ''' </summary>
    Public Shared Skalierungsfaktor_X As Single = 1.0
    Public Shared Skalierungsfaktor_Y As Single = 1.0
    Public Shared Font_Scaling As Boolean = True
    Public Shared ctrlAuswahlhilfe_LostFocus_prüfen As Boolean = True
    Public Shared ctrlAuswahlhilfe_Aufrufzeitpunkt As Long = 0

#End Region

    Public Shared Büroname As String = String.Empty
    Public Shared Lizenz As Softlock.Lizenz

    ''' <summary>
    ''' Demomodus starts as False (the Boolean default). The limits below define what demo mode
    ''' allows.
    ''' </summary>
    Public Shared Demomodus As Boolean
    Public Shared Demomodus_im_Debugger_erzwingen As Boolean = False
    ''' <summary>
    ''' Demo mode allows at most 5000 points. The limit on calculation points is Integer.MaxValue,
    ''' so in practice it does not restrict the count.
    ''' </summary>
    Public Shared Demomodus_Punkte_maximal As Integer = 5000
    Public Shared Demomodus_Berechnungspunkte_maximal As Integer = Integer.MaxValue
    Public Shared Demomodus_Hinweis_Timer_aktiv As Boolean = True
    ''' <summary>
    ''' The hint stays visible for 15000 ms, which is 15 seconds. The timer frequency is 300000 ms,
    ''' which is 5 minutes.
    ''' </summary>
    Public Shared Demomodus_Hinweis_Anzeigedauer_ms As Integer = 15000
    Public Shared Demomodus_Hinweis_Timer_Häufigkeit_ms As Integer = 300000

    ' ------------------------------------------------------

#Region "Formen / Bilder"

    ''' <summary>
    ''' The title bar and correction mode images stay Nothing until assigned, so any drawing code
    ''' must check them for Nothing.
    ''' </summary>
    Public Shared Image_Korrekturmodus As Image = Nothing
    Public Shared Image_Speichern_Titelleiste_Disk As Image = Nothing
    Public Shared Image_Speichern_Titelleiste_Ja As Image = Nothing
    Public Shared Image_Speichern_Titelleiste_Nein As Image = Nothing

    ''' <summary>
    ''' Three top-to-bottom gradients for the normal, focused and pressed button states. Each is a
    ''' single shared instance, so changing one affects every button that uses it.
    ''' </summary>
    Public Shared Button_GradientStandard_Normal As New GradientColor(Color.WhiteSmoke, Color.Silver, FillDirection.TopToBottom)
    Public Shared Button_GradientStandard_Focused As New GradientColor(Color.LightGoldenrodYellow, Color.DarkOrange, FillDirection.TopToBottom)
    Public Shared Button_GradientStandard_Pressed As New GradientColor(Color.DarkOrange, Color.DarkRed, FillDirection.TopToBottom)

    ''' <summary>
    ''' Old coordinates are drawn in black and new ones in red.
    ''' </summary>
    Public Shared Farbe_Koordinaten_ALT As Color = Color.Black
    Public Shared Farbe_Koordinaten_NEU As Color = Color.Red

#End Region

#Region "Schnittstellen / Treiber"

    ''' <summary>
    ''' The serial and Bluetooth interfaces are created eagerly when the class initializes.
    ''' WithEvents allows Handles clauses on these shared instances.
    ''' </summary>
    Public Shared WithEvents Schnittstelle_Seriell As NorbeTia.Schnittstellen.Schnittstelle_Seriell = New NorbeTia.Schnittstellen.Schnittstelle_Seriell

    Public Shared WithEvents Schnittstelle_Bluetooth As New NorbeTia.Schnittstellen.Schnittstelle_Bluetooth

    ''' <summary>
    ''' Backing field for the TCP/IP interface. It stays Nothing until the property below is first
    ''' read.
    ''' </summary>
    Private Shared _Schnittstelle_TCP_IP As NorbeTia.Schnittstellen.Schnittstelle_TCP_IP = Nothing
    ''' <summary>
    ''' Creates the TCP/IP interface on the first read and returns that same instance on every later
    ''' read, so no connection object exists until something asks for it.
    ''' </summary>
    Public Shared ReadOnly Property Schnittstelle_TCP_IP As NorbeTia.Schnittstellen.Schnittstelle_TCP_IP
        Get
            If _Schnittstelle_TCP_IP Is Nothing Then
                _Schnittstelle_TCP_IP = New NorbeTia.Schnittstellen.Schnittstelle_TCP_IP
            End If
            Return _Schnittstelle_TCP_IP
        End Get
    End Property

    ''' <summary>
    ''' Backing field for the radio interface, filled on first access just like the TCP/IP field
    ''' above.
    ''' </summary>
    Private Shared _Schnittstelle_Funk As NorbeTia.Schnittstellen.Schnittstelle_Alrinor_Funk_CS10_CS15 = Nothing
    ''' <summary>
    ''' Creates the radio interface on the first read and returns the same instance afterwards.
    ''' </summary>
    Public Shared ReadOnly Property Schnittstelle_Funk As NorbeTia.Schnittstellen.Schnittstelle_Alrinor_Funk_CS10_CS15
        Get
            If _Schnittstelle_Funk Is Nothing Then
                _Schnittstelle_Funk = New NorbeTia.Schnittstellen.Schnittstelle_Alrinor_Funk_CS10_CS15
            End If
            Return _Schnittstelle_Funk
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until a total station driver is assigned. Tachymeter_automatisch_Einloggen
    ''' checks this field before it touches the driver's shared flag.
    ''' </summary>
    Public Shared Tachymetertreiber As Tachymeter_Basis = Nothing

    ''' <summary>
    ''' Stores nothing itself. Reads and writes go straight to the GNSS library's shared
    ''' GNSS_Antenne, so this property and that field always hold the same value.
    ''' </summary>
    Public Shared Property GPS_Antenne As GNSS_Antenne_Basis
        Get
            Return NorbeTia.GNSS.Globale_Objekte.GNSS_Antenne
        End Get
        Set(value As GNSS_Antenne_Basis)
            NorbeTia.GNSS.Globale_Objekte.GNSS_Antenne = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the GNSS library's shared internet profile with no local copy, in the same way
    ''' as GPS_Antenne.
    ''' </summary>
    Public Shared Property GPS_Internetprofil As NorbeTia.GNSS.Internetprofil
        Get
            Return NorbeTia.GNSS.Globale_Objekte.GNSS_Internetprofil
        End Get
        Set(value As NorbeTia.GNSS.Internetprofil)
            NorbeTia.GNSS.Globale_Objekte.GNSS_Internetprofil = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the GNSS library's shared RTK profile with no local copy.
    ''' </summary>
    Public Shared Property GPS_RTK_Profil As NorbeTia.GNSS.RTK_Profil
        Get
            Return NorbeTia.GNSS.Globale_Objekte.GNSS_RTK_Profil
        End Get
        Set(value As NorbeTia.GNSS.RTK_Profil)
            NorbeTia.GNSS.Globale_Objekte.GNSS_RTK_Profil = value
        End Set
    End Property

    Public Shared Event Geo8_Datenaustauschprüfung_aktiv_Changed()
    Private Shared _Geo8_Datenaustauschprüfung_aktiv As Boolean = False
    ''' <summary>
    ''' The setter raises the Changed event on every assignment, including one that repeats the
    ''' current value, so handlers must cope with repeated calls.
    ''' </summary>
    Public Shared Property Geo8_Datenaustauschprüfung_aktiv As Boolean
        Get
            Return _Geo8_Datenaustauschprüfung_aktiv
        End Get
        Set(value As Boolean)
            _Geo8_Datenaustauschprüfung_aktiv = value
            RaiseEvent Geo8_Datenaustauschprüfung_aktiv_Changed()
        End Set
    End Property

#End Region

#Region "Projekt wechselt"

    Public Shared Event Projekt_gewechselt(Projektname As String)
    ''' <summary>
    ''' The event carries the value of the shared Projektname at the moment of the call, so
    ''' Projektname must be assigned before this Sub runs.
    ''' </summary>
    Public Shared Sub Projekt_gewechselt_Event_auslösen()
        RaiseEvent Projekt_gewechselt(Projektname)
    End Sub

#End Region

    ''' <summary>
    ''' The project database path starts as an empty string. The four lists below start empty and
    ''' hold the project's points, lines, labels and areas in memory.
    ''' </summary>
    Public Shared Datenbank_Projekt_Pfad As String = ""
    Public Shared Punkte As New List(Of Punkt)
    Public Shared Linien_aus_DB As New List(Of Linie_aus_Datenbank)
    Public Shared Beschriftungen_aus_DB As New List(Of Beschriftung_aus_Datenbank)
    Public Shared Flächen_aus_DB As New List(Of Fläche_aus_Datenbank)

#Region "Neuauswertung"

    ''' <summary>
    ''' The distance meter object stays Nothing until assigned.
    ''' </summary>
    Public Shared Disto As Disto_Basis = Nothing

#Region "Antennentest - Auswertung"

    ''' <summary>
    ''' State flags for GPS measurement and the antenna test, all False or empty at start.
    ''' </summary>
    Public Shared GPS_Daten_werden_aus_Datei_eingelesen As Boolean = False
    Public Shared GPS_Messung_ist_geöffnet As Boolean = False
    Public Shared Antennendummy_Datei As String = String.Empty
    Public Shared GPS_Position_aktuell As frmGPS_Messung.PNR_gemittelte_Koordinaten
#End Region
    Public Shared neuer_Style As Boolean = False
    Public Shared Springe_zu_Neuauswertung As Boolean = False
    Public Shared Startprojektname As String = ""
    Public Shared Antennentest_läuft As Boolean = False

    ''' <summary>
    ''' Both dummy mode indices start at 0.
    ''' </summary>
    Public Shared GPS_Dummymodus_Index As Integer = 0
    Public Shared Polar_Dummymodus_Index As Integer = 0

    Public Shared Event NeuAuswertung_Anzahl_Punkte_neu_berechnet_geändert()
    Private Shared _NeuAuswertung_Anzahl_Punkte_neu_berechnet As Integer
    ''' <summary>
    ''' Like Geo8_Datenaustauschprüfung_aktiv, the setter raises its event on every assignment,
    ''' whether or not the count changed.
    ''' </summary>
    Public Shared Property NeuAuswertung_Anzahl_Punkte_neu_berechnet As Integer
        Get
            Return _NeuAuswertung_Anzahl_Punkte_neu_berechnet
        End Get
        Set(value As Integer)
            _NeuAuswertung_Anzahl_Punkte_neu_berechnet = value
            RaiseEvent NeuAuswertung_Anzahl_Punkte_neu_berechnet_geändert()
        End Set
    End Property

#End Region

#Region "Forms"

    ''' <summary>
    ''' Shared references to the program's forms, all Nothing until assigned. Any code can reach a
    ''' form through these fields, so a closed form stays referenced here until the field is
    ''' overwritten.
    ''' </summary>
    Public Shared myfrmMain As frmMain
    Public Shared myfrmPunktBearbeitung As frmPunktbearbeitung
    Public Shared myfrmPunktÜbersicht As frmPunktübersicht
    Public Shared myfrmParameter As frmParameter
    Public Shared myfrmParameter_Bluetooth As frmParameter_Bluetooth
    Public Shared myfrmPunktmatrix As frmPunktmatrix
    Public Shared myfrmFilter As frmFilter
    Public Shared myfrmOrthogonaleKleinpunkte As frmOrthogonale_Kleinpunkte
    Public Shared myfrmAuswahlhilfe As frmAuswahlhilfe
    Public Shared myfrmGeradenParallelenSchnitt As frmGeraden_Parallelen_Schnitt
    Public Shared myfrmKreisParallelenschnitt As frmKreis_Geraden_Schnitt
    Public Shared myfrmBogenschnitt As frmBogenschnitt
    Public Shared myfrmBogenberechnung As frmBogenberechnung
    Public Shared myfrmStreckenberechnung As frmStreckenberechnung
    Public Shared myfrmFlächenberechnung As frmFlächenberechnung
    Public Shared myfrmPolarPunktBerechnung As frmPolarpunktberechnung
    Public Shared myfrmPolarPunktBerechnung_Orientierung As frmPolarpunktberechnung_Orientierung
    Public Shared myfrmMesswerteEditieren As frmMesswerte_Editieren
    Public Shared myfrmDatenaustausch As frmDatenaustausch
    Public Shared myfrmMivimextion As frmMivimextion
    Public Shared myfrmDreiecksberechnung As frmDreiecksberechnung
    Public Shared myfrmGPSMessung As frmGPS_Messung
    Public Shared myfrmGPSMessung_Referenzhöhen As frmGPS_Messung_Referenzhöhen
    Public Shared myfrmGPSMessung_Mittelung As frmGPS_Messung_Mittelung
    Public Shared myfrmMittelung As frmMittelung
    Public Shared myfrmMeßstapel As frmMeßstapel
    Public Shared myfrmTaschenrechner As frmTaschenrechner
    Public Shared myMDIParentform As MDIParentform
#End Region

#Region "Pfade"

    ''' <summary>
    ''' Path caches. Nothing means the path has not been computed yet. No member of this class sets
    ''' them back, so once a path is computed it holds until the process ends.
    ''' </summary>
    Private Shared _ProgrammPfad_CACHE As String
    Private Shared _ExportPfad_CACHE As String
    Private Shared _ImportPfad_CACHE As String
    Private Shared _HilfetextePfad_CACHE As String
    Private Shared _MivimextionsSätzePfad_CACHE As String
    Private Shared _DatenPfad_CACHE As String
    Private Shared _ParameterPfad_CACHE As String
    Private Shared _FotoPfad_CACHE As String

    ''' <summary>
    ''' Returns True only when the process name matches one of three test host patterns and the
    ''' machine name equals one fixed name. It is evaluated on every read, but ProgrammPfad reads it
    ''' only once because of its cache.
    ''' </summary>
    Public Shared ReadOnly Property UnitTest As Boolean
        Get
            Dim curProcess As Process = Process.GetCurrentProcess()

            'Von zwei Rechnern gemeldet:
            If curProcess.ProcessName = "VSTestHost" OrElse curProcess.ProcessName.StartsWith("vstest.executionengine") _
                OrElse curProcess.ProcessName.StartsWith("QTAgent") Then
                If My.Computer.Name = "TESTRECHNER01" Then
                    Return True
                End If
            End If
            curProcess = Nothing
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Anwendung liegt
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ProgrammPfad As String
        Get
            ' The first read fixes the program path for the whole process. Under UnitTest a fixed
            ' build directory replaces Application.StartupPath, and every derived path (Parameter,
            ' Daten, Export, Import) follows that directory.
            If _ProgrammPfad_CACHE Is Nothing Then
                Dim strProgrammPfad As String = Application.StartupPath
                If UnitTest Then
                    strProgrammPfad = "D:\Ixritra\GeoInt.CE\GeoInt_CE\NorbeTia_Tablet\UnitTest\bin\Debug"
                End If
                _ProgrammPfad_CACHE = strProgrammPfad
            End If
            Return _ProgrammPfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Export
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ExportPfad As String
        Get
            ' Export goes into the parent of the program directory, not inside it.
            ' TABLET_Verzeichnispfad_generieren also moves an older Export folder out of the
            ' program directory if one exists.
            If _ExportPfad_CACHE Is Nothing Then
                _ExportPfad_CACHE = TABLET_Verzeichnispfad_generieren("Export\")
            End If

            Return _ExportPfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Import
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ImportPfad As String
        Get
            ' Import is resolved and cached the same way as Export: beside the program directory,
            ' moving an older folder if one exists.
            If _ImportPfad_CACHE Is Nothing Then
                _ImportPfad_CACHE = TABLET_Verzeichnispfad_generieren("Import\")
            End If

            Return _ImportPfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Hilfetexte liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property HilfetextePfad As String
        Get
            ' Reading ParameterPfad first makes sure that directory exists. CreateDirectory then
            ' adds the Hilfetexte subfolder. The trailing backslash makes the cached path end with
            ' a separator.
            If _HilfetextePfad_CACHE Is Nothing Then
                Dim strPfad As String = IO.Path.Combine(ParameterPfad, "Hilfetexte\")
                If Not IO.Directory.Exists(strPfad) Then IO.Directory.CreateDirectory(strPfad)

                _HilfetextePfad_CACHE = strPfad
            End If

            Return _HilfetextePfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Undulationstabellen liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Undulationstabellenpfad As String
        Get
            ' Not cached and does not create anything itself. It relies on ParameterPfad, which
            ' already creates the directory.
            Return ParameterPfad
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Mivimextionssätze liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property MivimextionsSätzePfad As String
        Get
            ' The Mivimextion folder sits under ParameterPfad and is created on the first read,
            ' just like Hilfetexte.
            If _MivimextionsSätzePfad_CACHE Is Nothing Then
                Dim strPfad As String = IO.Path.Combine(ParameterPfad, "Mivimextion\")
                If Not IO.Directory.Exists(strPfad) Then IO.Directory.CreateDirectory(strPfad)

                _MivimextionsSätzePfad_CACHE = strPfad
            End If

            Return _MivimextionsSätzePfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Datenbanken liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property DatenPfad As String
        Get
            ' Daten is placed beside the program directory, and an older Daten folder inside the
            ' program directory is moved there once.
            If _DatenPfad_CACHE Is Nothing Then
                _DatenPfad_CACHE = TABLET_Verzeichnispfad_generieren("Daten\")
            End If

            Return _DatenPfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Parameterdateien liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ParameterPfad As String
        Get
            ' The Parameter folder sits inside the program directory. For example, ProgrammPfad
            ' "C:\App\bin" gives "C:\App\bin\Parameter\". The trailing separator lets callers
            ' append file names directly.
            If _ParameterPfad_CACHE Is Nothing Then
                Dim strPfad As String = IO.Path.Combine(ProgrammPfad, "Parameter\")
                If Not IO.Directory.Exists(strPfad) Then IO.Directory.CreateDirectory(strPfad)

                _ParameterPfad_CACHE = strPfad
            End If

            Return _ParameterPfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Pfad, in dem die Fotos liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property FotoPfad As String
        Get
            ' Fotos is built on DatenPfad, so it ends up beside the program directory. For
            ' example, ProgrammPfad "C:\App\bin" gives "C:\App\Daten\Fotos\".
            If _FotoPfad_CACHE Is Nothing Then
                Dim strPfad As String = IO.Path.Combine(DatenPfad, "Fotos\")
                If Not IO.Directory.Exists(strPfad) Then IO.Directory.CreateDirectory(strPfad)

                _FotoPfad_CACHE = strPfad
            End If

            Return _FotoPfad_CACHE
        End Get
    End Property

    ''' <summary>
    ''' Pfad zur SQLite-Datenbank
    ''' </summary>
    ''' <remarks>Wird genutzt, wenn ein neues Projekt angelegt wird (→ leere Datenbank) und beim Auswertungsstart</remarks>
    Public Shared ReadOnly Property Datenbank_Temporär_Pfad As String
        Get
            ' Not cached, so a changed TempDateiname takes effect on the next read. For example,
            ' DatenPfad "C:\App\Daten\" with the default name gives "C:\App\Daten\temp_tmp.db".
            Return IO.Path.Combine(DatenPfad, TempDateiname)
        End Get
    End Property

#End Region

#Region "Parameterfelder"

    ''' <summary>
    ''' Nothing is cached: each read goes to the registry and splits the stored text on "|-|", and
    ''' each write joins the list with the same separator. Linienerfassung_Linienarten_in_DB falls
    ''' back to this list when the project has none.
    ''' </summary>
    Public Shared Property Linienerfassung_Standard_Linienarten As List(Of String)
        Get
            Return String_zu_Generic_List(RegRead_MIDEVO("Linienerfassung_Einstellungen_Default", "Linienarten", ""), "|-|")
        End Get
        Set(value As List(Of String))
            Dim strWert As String = NorbeTia.Basis.Funktionen.Generic_List_zu_String(value, "|-|")
            RegWrite_MIDEVO("Linienerfassung_Einstellungen_Default", "Linienarten", strWert)
        End Set
    End Property

    ''' <summary>
    ''' Builds the target as parent of ProgrammPfad plus the name, with each backslash replaced by
    ''' the platform separator. If the target is missing but the folder exists inside ProgrammPfad,
    ''' the whole folder is moved with its contents; otherwise an empty one is created. For example,
    ''' "C:\App\bin" with "Daten\" gives "C:\App\Daten\". ProgrammPfad must have a parent: for a
    ''' root directory Directory.GetParent returns Nothing and FullName throws.
    ''' </summary>
    Private Shared Function TABLET_Verzeichnispfad_generieren(Verzeichnisname As String) As String
        Dim strProgrammPfadParent As String = Directory.GetParent(ProgrammPfad).FullName

        Dim strPfad As String = IO.Path.Combine(strProgrammPfadParent, Verzeichnisname.Replace("\"c, IO.Path.DirectorySeparatorChar))
        If Not IO.Directory.Exists(strPfad) Then
            Dim strPfad_AlterVerzeichnispfad As String = IO.Path.Combine(ProgrammPfad, Verzeichnisname.Replace("\"c, IO.Path.DirectorySeparatorChar))
            If IO.Directory.Exists(strPfad_AlterVerzeichnispfad) Then
                ' The move runs only when the target does not exist, so Directory.Move never meets
                ' an existing destination here. After the move, the old location inside the
                ' program directory is gone.
                IO.Directory.Move(strPfad_AlterVerzeichnispfad, strPfad)
            Else
                IO.Directory.CreateDirectory(strPfad)
            End If

        End If

        Return strPfad
    End Function

#End Region

    ''' <summary>
    ''' The single shared parameter object. All of its properties work on the project database
    ''' behind the shared SQL_Datenbankzugriff.
    ''' </summary>
    Public Shared Parameter As New Projekt_Parameter

    ''' <summary>
    ''' Most string properties follow one pattern. A private cache set to Nothing means "not
    ''' loaded". The getter loads once with getParameter(key, default). The setter reads the getter
    ''' first, so the cache is loaded, and writes to the database and the cache only when the value
    ''' differs. Several database key strings differ from the property names and must stay as they
    ''' are so existing projects can still be read.
    ''' </summary>
    Public Class Projekt_Parameter

        ''' <summary>
        ''' The numeric values 0 and 1 match the "0" and "1" strings stored for GPS_KQ_prüfen, which
        ''' GPS_KQ_prüfen_interpretiert maps back.
        ''' </summary>
        Public Enum enum_GPS_KQ_prüfen_interpretiert
            nur_Pos = 0
            Pos_und_Höhe = 1
        End Enum

        ''' <summary>
        ''' The values 0 and 1 match the "0" and "1" stored for GPS_DOP_prüfen.
        ''' </summary>
        Public Enum enum_GPS_DOP_prüfen_interpretiert
            HDOP = 0
            PDOP = 1
        End Enum

#Region "Lagestati"

        ''' <summary>
        ''' Starts empty. Lagestatus_aktuell loads it on demand when the count is 0.
        ''' </summary>
        Public Lagestati As New List(Of Lagestatus)

        ''' <summary>
        ''' Replaces the list with whatever getLagestati returns. If that is Nothing,
        ''' Lagestatus_aktuell returns Nothing from then on without loading again.
        ''' </summary>
        Public Sub Lagestati_Laden()
            Lagestati = SQL_Datenbankzugriff.getLagestati
        End Sub

        ''' <summary>
        ''' The delete call with -1 comes first and the write of the full in-memory list second.
        ''' Reversing the two would run the delete after the new rows had been written.
        ''' </summary>
        Public Sub Lagestati_Speichern()
            SQL_Datenbankzugriff.deleteLagestati(-1)
            SQL_Datenbankzugriff.setLagestati(Lagestati, True)
        End Sub

#End Region

#Region "Höhenstati"

        Public Höhenstati As New List(Of Höhenstatus)

        ''' <summary>
        ''' Replaces the height status list with the database result, in the same way as
        ''' Lagestati_Laden.
        ''' </summary>
        Public Sub Höhenstati_Laden()
            Höhenstati = SQL_Datenbankzugriff.getHöhenstati
        End Sub

        ''' <summary>
        ''' Delete first, then write the whole list, in the same order as Lagestati_Speichern.
        ''' </summary>
        Public Sub Höhenstati_Speichern()
            SQL_Datenbankzugriff.deleteHöhenstati(-1)
            SQL_Datenbankzugriff.setHöhenstati(Höhenstati, True)
        End Sub

#End Region

#Region "Parameter aus Datenbank lesen"

#Region "Parameter löschen bei Projektwechsel"

        ''' <summary>
        ''' Sets every parameter cache back to Nothing so that the next read of each property
        ''' queries the database that is current at that time. It also clears the last executed
        ''' filter. Call it after switching the project database and before reading any parameter,
        ''' otherwise values from the previous project are returned.
        ''' </summary>
        Public Sub Reset()
            Globale_Objekte.Letzter_Ausgeführter_Filter = Nothing

            _Projekt_erstmalig_in_GEO_geöffnet = Nothing
            _Abb_Vorschrift_CACHE = Nothing
            _Erdradius_CACHE = Nothing
            _GPS_Abweichung_Epochen_max = Nothing
            _GPS_Antennentyp = Nothing
            _GPS_DOP_max = Nothing
            _GPS_DOP_prüfen_CACHE = Nothing
            _GPS_Elevationswinkel = Nothing
            _GPS_Internetzugang = Nothing
            _GPS_KQ_max = Nothing
            _GPS_KQ_prüfen_CACHE = Nothing
            _GPS_Höhenoffset = Nothing
            _GPS_RTK_Profil = Nothing
            _GPS_Schnittstelle = Nothing
            _GPS_Seriennummer_Antenne = Nothing
            _GPS_Messung_beenden = Nothing
            _GPS_Messung_beenden_Epochen = Nothing
            _GPS_Mivimextionssatz = Nothing
            _höchste_Neupunkt_PNR_bisher = Nothing
            _HST_CACHE = Nothing
            _KMQ_CACHE = Nothing
            _LinExzArt_CACHE = Nothing
            _LST_CACHE = Nothing
            _mittlere_Gel_Höhe_CACHE = Nothing
            _mittlerer_Rechtswert_CACHE = Nothing
            _optionale_LSTs_als_Liste = Nothing
            _optionale_LSTs_CACHE = Nothing
            _PN_Inkrement_CACHE = Nothing
            _Sollwertabsteckung_CACHE = Nothing
            _TachymeterBluetooth_CACHE = Nothing
            _TachymeterFunk_CACHE = Nothing
            _TachymeterFunk_Linknummer_CACHE = Nothing
            _TachymeterFunk_Kanal_CACHE = Nothing
            _TachymeterFunk_NetzwerkID_CACHE = Nothing
            _Tachymeterschnittstelle_CACHE = Nothing
            _TachymeterTCP_IP_CACHE = Nothing
            _TachymeterUSB_CACHE = Nothing
            _Tachymetertyp_CACHE = Nothing
            _Distotyp_CACHE = Nothing
            _Vorwahl_BerechnungSpeichern_CACHE = Nothing
            _Vorwahl_Auswertung_Codierung_erster_Standpunkt_örtlich_CACHE = Nothing
            _Vorwahl_Auswertung_MittelungPunktcodes_CACHE = Nothing
            _Punktcode_Kontrollpunkt_anbieten = Nothing
            _Bundesland_CACHE = Nothing
            _Linienerfassung_Linienarten_in_DB_CACHE = Nothing
            _höchste_Neupunkt_PNR_bisher = Nothing

            ' 0 To 8 covers all nine slots of the per-object-type array declared with upper bound
            ' 8.
            For i As Integer = 0 To 8
                _höchste_Neupunkt_PNR_bisher_je_Objektart(i) = Nothing
            Next

        End Sub

#End Region

#Region "Lagestatus"

        ''' <summary>
        ''' Stored as the string "1" or "0". The default "1" means a project without this parameter
        ''' counts as opened for the first time.
        ''' </summary>
        Private _Projekt_erstmalig_in_GEO_geöffnet As String = Nothing
        Public Property Projekt_erstmalig_in_GEO_geöffnet As Boolean
            Get
                If _Projekt_erstmalig_in_GEO_geöffnet Is Nothing Then
                    _Projekt_erstmalig_in_GEO_geöffnet = SQL_Datenbankzugriff.getParameter("neues_Projekt", "1")
                End If

                Return _Projekt_erstmalig_in_GEO_geöffnet = "1"
            End Get
            Set(value As Boolean)
                Dim strValue As String = If(value, "1", "0")
                ' Compares against the raw cache without loading it. If the getter has not run
                ' yet, the cache is Nothing, which VB treats as "" and therefore as unequal to
                ' both "1" and "0", so the value gets written.
                If _Projekt_erstmalig_in_GEO_geöffnet <> strValue Then
                    SQL_Datenbankzugriff.setParameter("neues_Projekt", strValue)
                    _Projekt_erstmalig_in_GEO_geöffnet = strValue
                End If
            End Set
        End Property

        Private _Abb_Vorschrift_CACHE As String = Nothing
        Public Property Abb_Vorschrift As String
            Get
                If _Abb_Vorschrift_CACHE Is Nothing Then
                    ' "Gauß-Krüger" is used only when the database has no "Vorschrift" entry. The
                    ' result is cached until Reset.
                    _Abb_Vorschrift_CACHE = SQL_Datenbankzugriff.getParameter("Vorschrift", "Gauß-Krüger")
                End If

                Return _Abb_Vorschrift_CACHE
            End Get
            Set(value As String)
                ' The getter is called before the comparison so the stored value is loaded.
                ' Assigning an unchanged value causes no database write.
                If Abb_Vorschrift <> value Then
                    SQL_Datenbankzugriff.setParameter("Vorschrift", value)
                    _Abb_Vorschrift_CACHE = value
                End If
            End Set
        End Property

        Private _mittlerer_Rechtswert_CACHE As String = Nothing
        Public Property mittlerer_Rechtswert As String
            Get
                If _mittlerer_Rechtswert_CACHE Is Nothing Then
                    ' The mean easting is kept as a string with default "0". Callers convert it as
                    ' needed.
                    _mittlerer_Rechtswert_CACHE = SQL_Datenbankzugriff.getParameter("mittlRechtswert", "0")
                End If

                Return _mittlerer_Rechtswert_CACHE
            End Get
            Set(value As String)
                If mittlerer_Rechtswert <> value Then
                    SQL_Datenbankzugriff.setParameter("mittlRechtswert", value)
                    _mittlerer_Rechtswert_CACHE = value
                End If
            End Set
        End Property

        Private _mittlere_Gel_Höhe_CACHE As String = Nothing
        Public Property mittlere_Gel_Höhe As String
            Get
                If _mittlere_Gel_Höhe_CACHE Is Nothing Then
                    ' The mean terrain height is stored the same way as the mean easting, with
                    ' default "0".
                    _mittlere_Gel_Höhe_CACHE = SQL_Datenbankzugriff.getParameter("mittlGelHöhe", "0")
                End If

                Return _mittlere_Gel_Höhe_CACHE
            End Get
            Set(value As String)
                If mittlere_Gel_Höhe <> value Then
                    SQL_Datenbankzugriff.setParameter("mittlGelHöhe", value)
                    _mittlere_Gel_Höhe_CACHE = value
                End If

            End Set
        End Property

        Private _Erdradius_CACHE As String = Nothing
        Public Property Erdradius As String
            Get
                If _Erdradius_CACHE Is Nothing Then
                    ' The INI default is evaluated as an argument before getParameter runs. So the
                    ' INI is read whenever the cache is empty, even when the database already
                    ' holds a value.
                    _Erdradius_CACHE = SQL_Datenbankzugriff.getParameter("Erdradius", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Erdradius))
                End If

                Return _Erdradius_CACHE
            End Get
            Set(value As String)
                If Erdradius <> value Then
                    SQL_Datenbankzugriff.setParameter("Erdradius", value)
                    _Erdradius_CACHE = value
                End If

            End Set
        End Property

        Private _LST_CACHE As String = Nothing
        Public Property LST As String
            Get
                If _LST_CACHE Is Nothing Then
                    ' The position status key defaults to an empty string. Lagestatus_aktuell
                    ' compares against this value.
                    _LST_CACHE = SQL_Datenbankzugriff.getParameter("LST", "")
                End If

                Return _LST_CACHE
            End Get
            Set(value As String)
                If LST <> value Then
                    SQL_Datenbankzugriff.setParameter("LST", value)
                    _LST_CACHE = value
                End If

                ' Runs after every assignment, including an unchanged one. Assigning the same LST
                ' again therefore pushes the status values into Rechenparameter again.
                Lagestatus_aktuell_Faktoren_berechnen()

            End Set
        End Property

        ''' <summary>
        ''' Copies the matching position status into the shared Rechenparameter. If no status
        ''' matches LST, it returns and leaves the previous Rechenparameter values in place.
        ''' </summary>
        Private Sub Lagestatus_aktuell_Faktoren_berechnen()
            Dim aktuell As Lagestatus = Lagestatus_aktuell
            If aktuell Is Nothing Then Return
            With aktuell
                ' Maps the status projection to the calculation projection. GK gives GK and UTM
                ' gives UTM, while lokal or any other value gives coordinates.
                Select Case .Abbildungsvorschrift
                    Case Lagestatus.Abbildungsvorschriften.GK : Rechenparameter.Abbildung = Rechenparameter.Abbildungen.GK
                    Case Lagestatus.Abbildungsvorschriften.lokal : Rechenparameter.Abbildung = Rechenparameter.Abbildungen.coordinates
                    Case Lagestatus.Abbildungsvorschriften.UTM : Rechenparameter.Abbildung = Rechenparameter.Abbildungen.UTM
                    Case Else : Rechenparameter.Abbildung = Rechenparameter.Abbildungen.coordinates
                End Select
                Rechenparameter.Erdradius = .Erdradius
                Rechenparameter.MRW = .mittlerer_Rechtswert
                Rechenparameter.MGH = .mittlere_Gelände_Höhe
                Rechenparameter.KooStreckenMRW = True
                Rechenparameter.KooStreckenMGH = True

                ' Must run last, because it uses the projection, earth radius, mean easting and
                ' mean height set just above. Moving it up would compute the factors from the
                ' previous values.
                Rechenparameter.MFaktorenBerechnen(True)       'alle m-Faktoren ab [Basis] ermitteln 
            End With
        End Sub

        ''' <summary>
        ''' Finds the status whose LST equals the current LST parameter and returns the first match;
        ''' duplicates later in the list are ignored. It returns Nothing when the list is Nothing or
        ''' nothing matches. If loading yields an empty list, the count stays 0 and every call
        ''' queries the database again.
        ''' </summary>
        Public ReadOnly Property Lagestatus_aktuell As Lagestatus
            Get
                If Lagestati IsNot Nothing Then
                    If Lagestati.Count = 0 Then Lagestati_Laden()

                    For i As Integer = 0 To Lagestati.Count - 1
                        If Lagestati(i).LST = LST Then Return Lagestati(i)
                    Next
                End If

                Return Nothing
            End Get
        End Property

        Private _optionale_LSTs_CACHE As String = Nothing
        ''' <summary>
        ''' A comma-separated list stored as a single string, with an empty default.
        ''' </summary>
        Public Property optionale_LSTs As String
            Get
                If _optionale_LSTs_CACHE Is Nothing Then
                    _optionale_LSTs_CACHE = SQL_Datenbankzugriff.getParameter("optionale_LSTs", "")
                End If

                Return _optionale_LSTs_CACHE
            End Get
            Set(value As String)
                If optionale_LSTs <> value Then
                    SQL_Datenbankzugriff.setParameter("optionale_LSTs", value)
                    _optionale_LSTs_CACHE = value
                    ' Drops the parsed list so that optionale_LSTs_als_Liste is rebuilt from the
                    ' new string on its next read.
                    _optionale_LSTs_als_Liste = Nothing
                End If
            End Set

        End Property

        Private _optionale_LSTs_als_Liste As List(Of String) = Nothing
        ''' <summary>
        ''' Splits optionale_LSTs on "," once and caches the result until the string setter or Reset
        ''' clears it.
        ''' </summary>
        Public ReadOnly Property optionale_LSTs_als_Liste As List(Of String)
            Get
                If _optionale_LSTs_als_Liste Is Nothing Then
                    _optionale_LSTs_als_Liste = String_zu_Generic_List(Globale_Objekte.Parameter.optionale_LSTs, ",")
                End If

                Return _optionale_LSTs_als_Liste
            End Get

        End Property

#End Region

#Region "Höhenstatus"

        Private _HST_CACHE As String = Nothing
        ''' <summary>
        ''' The height status key is cached like LST, but assigning it recalculates nothing.
        ''' </summary>
        Public Property HST As String
            Get
                If _HST_CACHE Is Nothing Then
                    _HST_CACHE = SQL_Datenbankzugriff.getParameter("HST", "")
                End If

                Return _HST_CACHE
            End Get
            Set(value As String)
                If HST <> value Then
                    SQL_Datenbankzugriff.setParameter("HST", value)
                    _HST_CACHE = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Works like Lagestatus_aktuell: it loads on demand when the list is empty, returns the
        ''' first entry whose HST matches, and returns Nothing when none does.
        ''' </summary>
        Public ReadOnly Property Höhenstatus_aktuell As Höhenstatus
            Get
                If Höhenstati IsNot Nothing Then
                    If Höhenstati.Count = 0 Then Höhenstati_Laden()

                    For i As Integer = 0 To Höhenstati.Count - 1
                        If Höhenstati(i).HST = HST Then Return Höhenstati(i)
                    Next
                End If

                Return Nothing
            End Get
        End Property

#End Region

        Private _KMQ_CACHE As String = Nothing
        Public Property KMQ As String
            Get
                If _KMQ_CACHE Is Nothing Then
                    ' Defaults to "-1" when the project has no KMQ entry.
                    _KMQ_CACHE = SQL_Datenbankzugriff.getParameter("KMQ", "-1")
                End If
                Return _KMQ_CACHE
            End Get
            Set(value As String)
                If KMQ <> value Then
                    SQL_Datenbankzugriff.setParameter("KMQ", value)
                    _KMQ_CACHE = value
                End If

            End Set
        End Property

        Private _Distotyp_CACHE As String = Nothing
        Public Property Distotyp As String
            Get
                If _Distotyp_CACHE Is Nothing Then
                    ' Defaults to "kein Disto" when no distance meter type is stored.
                    _Distotyp_CACHE = SQL_Datenbankzugriff.getParameter("Distotyp", "kein Disto")
                End If

                Return _Distotyp_CACHE
            End Get
            Set(value As String)
                If Distotyp <> value Then
                    SQL_Datenbankzugriff.setParameter("Distotyp", value)
                    _Distotyp_CACHE = value
                End If
            End Set
        End Property

        Private _Tachymetertyp_CACHE As String = Nothing
        Public Property Tachymetertyp As String
            Get
                If _Tachymetertyp_CACHE Is Nothing Then
                    ' Defaults to "manuelle Eingabe" when no instrument type is stored.
                    _Tachymetertyp_CACHE = SQL_Datenbankzugriff.getParameter("Tachymetertyp", "manuelle Eingabe")
                End If

                Return _Tachymetertyp_CACHE
            End Get
            Set(value As String)
                If Tachymetertyp <> value Then
                    SQL_Datenbankzugriff.setParameter("Tachymetertyp", value)
                    _Tachymetertyp_CACHE = value
                End If
            End Set
        End Property

        Private _Tachymeterschnittstelle_CACHE As String = Nothing
        Public Property Tachymeterschnittstelle As String
            Get
                If _Tachymeterschnittstelle_CACHE Is Nothing Then
                    ' The port defaults to "COM1".
                    _Tachymeterschnittstelle_CACHE = SQL_Datenbankzugriff.getParameter("Tachymeterschnittstelle", "COM1")
                End If

                Return _Tachymeterschnittstelle_CACHE
            End Get
            Set(value As String)
                If Tachymeterschnittstelle <> value Then
                    SQL_Datenbankzugriff.setParameter("Tachymeterschnittstelle", value)
                    _Tachymeterschnittstelle_CACHE = value
                End If
            End Set
        End Property

        Private _TachymeterBluetooth_CACHE As String = Nothing
        Public Property TachymeterBluetooth As String
            Get
                If _TachymeterBluetooth_CACHE Is Nothing Then
                    ' The Bluetooth, USB, TCP/IP and radio connection flags each default to "0"
                    ' and are stored as strings.
                    _TachymeterBluetooth_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterBluetooth", "0")
                End If

                Return _TachymeterBluetooth_CACHE
            End Get
            Set(value As String)
                If TachymeterBluetooth <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterBluetooth", value)
                    _TachymeterBluetooth_CACHE = value
                End If
            End Set
        End Property

        Private _TachymeterUSB_CACHE As String = Nothing
        Public Property TachymeterUSB As String
            Get
                If _TachymeterUSB_CACHE Is Nothing Then
                    _TachymeterUSB_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterUSB", "0")
                End If

                Return _TachymeterUSB_CACHE
            End Get
            Set(value As String)
                ' Compares against the raw cache rather than the getter. A setter called before
                ' any read sees Nothing, which is unequal to a non-empty value, so the value is
                ' written.
                If _TachymeterUSB_CACHE <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterUSB", value)
                    _TachymeterUSB_CACHE = value
                End If
            End Set
        End Property

        Private _TachymeterTCP_IP_CACHE As String = Nothing
        Public Property TachymeterTCP_IP As String
            Get
                If _TachymeterTCP_IP_CACHE Is Nothing Then
                    _TachymeterTCP_IP_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterTCP_IP", "0")
                End If

                Return _TachymeterTCP_IP_CACHE
            End Get
            Set(value As String)
                If TachymeterTCP_IP <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterTCP_IP", value)
                    _TachymeterTCP_IP_CACHE = value
                End If

            End Set
        End Property

        Private _TachymeterFunk_CACHE As String = Nothing
        Public Property TachymeterFunk As String
            Get
                If _TachymeterFunk_CACHE Is Nothing Then
                    _TachymeterFunk_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterFunk", "0")
                End If

                Return _TachymeterFunk_CACHE
            End Get
            Set(value As String)
                If TachymeterFunk <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterFunk", value)
                    _TachymeterFunk_CACHE = value
                End If
            End Set
        End Property

        Private _TachymeterFunk_Linknummer_CACHE As String = Nothing
        Public Property TachymeterFunk_Linknummer As String
            Get
                If _TachymeterFunk_Linknummer_CACHE Is Nothing Then
                    _TachymeterFunk_Linknummer_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterFunk_Linknummer", "0")
                End If

                Return _TachymeterFunk_Linknummer_CACHE
            End Get
            Set(value As String)
                If TachymeterFunk_Linknummer <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterFunk_Linknummer", value)
                    _TachymeterFunk_Linknummer_CACHE = value
                End If
            End Set
        End Property

        Private _TachymeterFunk_Kanal_CACHE As String = Nothing
        Public Property TachymeterFunk_Kanal As String
            Get
                If _TachymeterFunk_Kanal_CACHE Is Nothing Then
                    ' The radio channel and the network ID both default to "1". The link number
                    ' defaults to "0".
                    _TachymeterFunk_Kanal_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterFunk_Kanal", "1")
                End If

                Return _TachymeterFunk_Kanal_CACHE
            End Get
            Set(value As String)
                If TachymeterFunk_Kanal <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterFunk_Kanal", value)
                    _TachymeterFunk_Kanal_CACHE = value
                End If
            End Set
        End Property

        Private _TachymeterFunk_NetzwerkID_CACHE As String = Nothing
        Public Property TachymeterFunk_NetzwerkID As String
            Get
                If _TachymeterFunk_NetzwerkID_CACHE Is Nothing Then
                    _TachymeterFunk_NetzwerkID_CACHE = SQL_Datenbankzugriff.getParameter("TachymeterFunk_NetzwerkID", "1")
                End If

                Return _TachymeterFunk_NetzwerkID_CACHE
            End Get
            Set(value As String)
                If TachymeterFunk_NetzwerkID <> value Then
                    SQL_Datenbankzugriff.setParameter("TachymeterFunk_NetzwerkID", value)
                    _TachymeterFunk_NetzwerkID_CACHE = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads the registry first and falls back to the project database parameter only when the
        ''' registry value is empty. The setter writes only to the registry, so assigning an empty
        ''' string brings the database fallback back into effect.
        ''' </summary>
        Public Property TachymeterALRINOR_LongRange_Bluetooth_Device As String
            Get
                Dim newValue As String = RegRead_MIDEVO("Verbindungen", "CTR16_DeviceName", "")
                If newValue = String.Empty Then
                    newValue = SQL_Datenbankzugriff.getParameter("TachymeterCTR16_Device", "")
                End If

                Return newValue

            End Get
            Set(value As String)
                RegWrite_MIDEVO("Verbindungen", "CTR16_DeviceName", value)
            End Set
        End Property

        Private _LinExzArt_CACHE As String = Nothing
        Public Property LinExzArt As String
            Get
                If _LinExzArt_CACHE Is Nothing Then
                    ' The default "LExz. schräg" contains "schräg", so LinExzArt_ist_schräg is
                    ' True for projects without this parameter.
                    _LinExzArt_CACHE = SQL_Datenbankzugriff.getParameter("LinExzArt", "LExz. schräg")
                End If

                Return _LinExzArt_CACHE
            End Get
            Set(value As String)
                If LinExzArt <> value Then
                    SQL_Datenbankzugriff.setParameter("LinExzArt", value)
                    _LinExzArt_CACHE = value
                End If
            End Set
        End Property

        Public ReadOnly Property LinExzArt_ist_schräg As Boolean
            Get
                ' A case-sensitive substring test. Any stored text that contains "schräg" anywhere
                ' counts as the slanted variant.
                Return LinExzArt.Contains("schräg")
            End Get
        End Property

        Private _Sollwertabsteckung_CACHE As String = Nothing
        ''' <summary>
        ''' "0" = nur Hz anfahren, "1" = Hz and V anfahren
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Sollwertabsteckung As String
            Get
                If _Sollwertabsteckung_CACHE Is Nothing Then
                    _Sollwertabsteckung_CACHE = SQL_Datenbankzugriff.getParameter("Sollwertabsteckung", "0")
                End If

                Return _Sollwertabsteckung_CACHE
            End Get
            Set(value As String)
                If Sollwertabsteckung <> value Then
                    SQL_Datenbankzugriff.setParameter("Sollwertabsteckung", value)
                    _Sollwertabsteckung_CACHE = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The numeric values match the strings stored in Sollwertabsteckung: 0 for "0" and 1 for
        ''' "1".
        ''' </summary>
        Public Enum Sollwertabsteckung_mögliche_Werte
            Hz_anfahren = 0
            Hz_V_anfahren = 1
        End Enum

        Public ReadOnly Property Sollwertabsteckung_Interpretiert As Sollwertabsteckung_mögliche_Werte
            Get
                ' Only the exact string "0" means Hz only. "1", an empty string or any other value
                ' gives Hz_V_anfahren.
                If Sollwertabsteckung = "0" Then
                    Return Sollwertabsteckung_mögliche_Werte.Hz_anfahren
                Else
                    Return Sollwertabsteckung_mögliche_Werte.Hz_V_anfahren
                End If

            End Get
        End Property

        Private _PN_Inkrement_CACHE As String = Nothing
        Public Property PN_Inkrement As String
            Get
                If _PN_Inkrement_CACHE Is Nothing Then
                    ' The default comes from the INI and is evaluated on every cache miss, like
                    ' Erdradius.
                    _PN_Inkrement_CACHE = SQL_Datenbankzugriff.getParameter("PNInkrement", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.PNR_Inkrement))
                End If

                Return _PN_Inkrement_CACHE
            End Get
            Set(value As String)
                If PN_Inkrement <> value Then
                    SQL_Datenbankzugriff.setParameter("PNInkrement", value)
                    _PN_Inkrement_CACHE = value
                End If
            End Set
        End Property

        Private _Vorwahl_BerechnungSpeichern_CACHE As String = Nothing
        ''' <summary>
        ''' "0" = Berechnung speichern; "1" = nicht speichern
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Vorwahl_BerechnungSpeichern As String
            Get
                If _Vorwahl_BerechnungSpeichern_CACHE Is Nothing Then
                    _Vorwahl_BerechnungSpeichern_CACHE = SQL_Datenbankzugriff.getParameter("Vorwahl_BerechnungSpeichern", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Vorwahl_Berechnung))
                End If

                Return _Vorwahl_BerechnungSpeichern_CACHE
            End Get
            Set(value As String)
                If Vorwahl_BerechnungSpeichern <> value Then
                    SQL_Datenbankzugriff.setParameter("Vorwahl_BerechnungSpeichern", value)
                    _Vorwahl_BerechnungSpeichern_CACHE = value
                End If

            End Set
        End Property

        Public ReadOnly Property Vorwahl_BerechnungSpeichern_interpretiert As Boolean
            Get
                ' True means "0", which the summary above describes as saving the calculation.
                Return Vorwahl_BerechnungSpeichern = "0"
            End Get
        End Property

        Private _Vorwahl_Auswertung_Codierung_erster_Standpunkt_örtlich_CACHE As String = Nothing
        ''' <summary>
        ''' "0" = erster Standpunkt zentral; "1" = Codierung
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Auswertung_Codierung_erster_Standpunkt_örtlich As String
            Get
                If _Vorwahl_Auswertung_Codierung_erster_Standpunkt_örtlich_CACHE Is Nothing Then
                    _Vorwahl_Auswertung_Codierung_erster_Standpunkt_örtlich_CACHE = SQL_Datenbankzugriff.getParameter("Codierung_erster_Standpunkt_oertlich", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Codierung_erster_Standpunkt_örtlich))
                End If

                Return _Vorwahl_Auswertung_Codierung_erster_Standpunkt_örtlich_CACHE
            End Get
            Set(value As String)
                If Auswertung_Codierung_erster_Standpunkt_örtlich <> value Then
                    SQL_Datenbankzugriff.setParameter("Codierung_erster_Standpunkt_oertlich", value)
                    _Vorwahl_Auswertung_Codierung_erster_Standpunkt_örtlich_CACHE = value
                End If
            End Set
        End Property

        Public ReadOnly Property Auswertung_Codierung_erster_Standpunkt_örtlich_interpretiert As Boolean
            Get
                ' True only for the exact string "1", the coding variant. Every other value counts
                ' as the central first station.
                Return Auswertung_Codierung_erster_Standpunkt_örtlich = "1"
            End Get
        End Property

        Private _Vorwahl_Auswertung_MittelungPunktcodes_CACHE As String = Nothing
        ''' <summary>
        ''' "0" = Punktcodes mitteln; "1" = Punktcodes nicht mitteln
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Vorwahl_Auswertung_MittelungPunktcodes As String
            Get
                If _Vorwahl_Auswertung_MittelungPunktcodes_CACHE Is Nothing Then
                    _Vorwahl_Auswertung_MittelungPunktcodes_CACHE = SQL_Datenbankzugriff.getParameter("Vorwahl_Auswertung_MittelungPunktcodes", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Vorwahl_Auswertung_MittelungPunktcodes))
                End If

                Return _Vorwahl_Auswertung_MittelungPunktcodes_CACHE
            End Get
            Set(value As String)
                If Vorwahl_Auswertung_MittelungPunktcodes <> value Then
                    SQL_Datenbankzugriff.setParameter("Vorwahl_Auswertung_MittelungPunktcodes", value)
                    _Vorwahl_Auswertung_MittelungPunktcodes_CACHE = value
                End If
            End Set
        End Property

        Public ReadOnly Property Vorwahl_Auswertung_MittelungPunktcodes_interpretiert As Boolean
            Get
                ' True means "1", which the summary describes as not averaging point codes. The
                ' Boolean is therefore the reverse of what the name suggests.
                Return Vorwahl_Auswertung_MittelungPunktcodes = "1"
            End Get
        End Property

        Public ReadOnly Property Geoidundulation_SQLite_anbringen As Boolean
            Get
                ' True when the current height status names a non-empty undulation table. With no
                ' matching status, Geoidundulationstabelle returns String.Empty, so the result is
                ' False.
                Return Geoidundulationstabelle <> String.Empty
            End Get
        End Property

        Public ReadOnly Property Geoidundulationstabelle As String
            Get
                ' Goes through Höhenstatus_aktuell, so reading this can trigger a database load of
                ' the height statuses.
                Dim Höhenstatus As Höhenstatus = Höhenstatus_aktuell
                If Höhenstatus IsNot Nothing Then
                    Return Höhenstatus.Undulationstabelle
                End If

                Return String.Empty
            End Get
        End Property


        Public Property Bluetooth_DeviceAddress_Tachymeter As ULong
            Get
                ' Not cached: each read goes to the registry under "Verbindungen" with default 0.
                ' A non-numeric value returns 0, and for example "12345" returns 12345. A negative
                ' number passes IsNumeric, but CULng then throws an OverflowException.
                Dim strID As String = RegRead_MIDEVO("Verbindungen", "Bluetooth_DeviceAddress", 0)
                If IsNumeric(strID) Then
                    Return CULng(strID)
                End If
                Return 0
            End Get

            Set(ByVal value As ULong)
                RegWrite_MIDEVO("Verbindungen", "Bluetooth_DeviceAddress", value)
            End Set
        End Property

        Public Property Bluetooth_DeviceName_Tachymeter As String
            Get
                Return RegRead_MIDEVO("Verbindungen", "Bluetooth_DeviceName", "")
            End Get

            Set(ByVal value As String)
                RegWrite_MIDEVO("Verbindungen", "Bluetooth_DeviceName", value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the total station and distance meter addresses, this one uses a signed Long.
        ''' Non-numeric registry values give 0.
        ''' </summary>
        Public Property Bluetooth_DeviceAddress_GPS As Long
            Get
                Dim strID As String = RegRead_MIDEVO("Verbindungen", "Bluetooth_DeviceAddress_GPS", 0)
                If IsNumeric(strID) Then
                    Return CLng(strID)
                End If
                Return 0
            End Get

            Set(ByVal value As Long)
                RegWrite_MIDEVO("Verbindungen", "Bluetooth_DeviceAddress_GPS", value)
            End Set
        End Property

        Public Property Bluetooth_DeviceName_GPS As String
            Get
                Return RegRead_MIDEVO("Verbindungen", "Bluetooth_DeviceName_GPS", "")
            End Get

            Set(ByVal value As String)
                RegWrite_MIDEVO("Verbindungen", "Bluetooth_DeviceName_GPS", value)
            End Set
        End Property

        ''' <summary>
        ''' ULong is not CLS-compliant, which is why the attribute marks this property as
        ''' non-compliant.
        ''' </summary>
        <CLSCompliant(False)>
        Public Property Bluetooth_DeviceAddress_Disto As ULong
            Get
                Dim strID As String = RegRead_MIDEVO("Verbindungen", "Bluetooth_DeviceAddress_Disto", 0)
                If IsNumeric(strID) Then
                    Return CULng(strID)
                End If
                Return 0
            End Get

            Set(ByVal value As ULong)
                RegWrite_MIDEVO("Verbindungen", "Bluetooth_DeviceAddress_Disto", value)
            End Set
        End Property

        Public Property Bluetooth_DeviceName_Disto As String
            Get
                Return RegRead_MIDEVO("Verbindungen", "Bluetooth_DeviceName_Disto", "")
            End Get

            Set(ByVal value As String)
                RegWrite_MIDEVO("Verbindungen", "Bluetooth_DeviceName_Disto", value)
            End Set
        End Property

        Private _GPS_KQ_prüfen_CACHE As String = Nothing
        ''' <summary>
        ''' "0" = nur Lage; "1" = Lage und Höhe
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property GPS_KQ_prüfen As String
            Get
                ' The default follows the INI setting: nur_Pos gives "0" and Pos_und_Höhe gives
                ' "1". For example, an INI value "nur Pos." becomes "0" unless the project
                ' database already holds its own value.
                If _GPS_KQ_prüfen_CACHE Is Nothing Then
                    Dim strWert As String = ""
                    Select Case INI_Werte_Klasse.GPS_KQ_prüfen
                        Case INI_Werte_Klasse.enum_GPS_KQ_prüfen.nur_Pos : strWert = "0"
                        Case INI_Werte_Klasse.enum_GPS_KQ_prüfen.Pos_und_Höhe : strWert = "1"
                    End Select

                    _GPS_KQ_prüfen_CACHE = SQL_Datenbankzugriff.getParameter("GPS_KQ_prüfen", strWert)
                End If

                Return _GPS_KQ_prüfen_CACHE
            End Get
            Set(value As String)
                If GPS_KQ_prüfen <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_KQ_prüfen", value)
                    _GPS_KQ_prüfen_CACHE = value
                End If
            End Set
        End Property

        Public ReadOnly Property GPS_KQ_prüfen_interpretiert As enum_GPS_KQ_prüfen_interpretiert
            Get
                ' Only "1" means position and height. "0", an empty string or any other text falls
                ' back to position only.
                Select Case GPS_KQ_prüfen
                    Case "1" : Return enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                    Case Else : Return enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                End Select

            End Get
        End Property

        Private _GPS_DOP_prüfen_CACHE As String = Nothing
        ''' <summary>
        ''' "0" = HDOP; "1" = PDOP
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property GPS_DOP_prüfen As String
            Get
                ' The default is derived from the INI: an INI value "PDOP" gives "1" and anything
                ' else gives "0".
                If _GPS_DOP_prüfen_CACHE Is Nothing Then
                    Dim strWert As String = ""
                    Select Case INI_Werte_Klasse.GPS_DOP_prüfen
                        Case INI_Werte_Klasse.enum_GPS_DOP_prüfen.HDOP : strWert = "0"
                        Case INI_Werte_Klasse.enum_GPS_DOP_prüfen.PDOP : strWert = "1"
                    End Select

                    _GPS_DOP_prüfen_CACHE = SQL_Datenbankzugriff.getParameter("GPS_DOP_prüfen", strWert)
                End If

                Return _GPS_DOP_prüfen_CACHE
            End Get
            Set(value As String)
                If GPS_DOP_prüfen <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_DOP_prüfen", value)
                    _GPS_DOP_prüfen_CACHE = value
                End If
            End Set
        End Property

        Public ReadOnly Property GPS_DOP_prüfen_interpretiert As enum_GPS_DOP_prüfen_interpretiert
            Get
                ' Only "0" gives HDOP, so an empty or unknown value means PDOP. The fallback here
                ' is the opposite of GPS_KQ_prüfen_interpretiert.
                Select Case GPS_DOP_prüfen
                    Case "0" : Return enum_GPS_DOP_prüfen_interpretiert.HDOP
                    Case Else : Return enum_GPS_DOP_prüfen_interpretiert.PDOP
                End Select
            End Get
        End Property

        Private _GPS_KQ_max As String = Nothing
        Public Property GPS_KQ_max As String
            Get
                If _GPS_KQ_max Is Nothing Then
                    ' The GPS thresholds below are kept as strings with INI defaults. Parsing them
                    ' into numbers is left to the caller.
                    _GPS_KQ_max = SQL_Datenbankzugriff.getParameter("GPS_KQ_max", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_KQ_max))
                End If

                Return _GPS_KQ_max
            End Get
            Set(value As String)
                If GPS_KQ_max <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_KQ_max", value)
                    _GPS_KQ_max = value
                End If
            End Set
        End Property

        Private _GPS_DOP_max As String = Nothing
        Public Property GPS_DOP_max As String
            Get
                If _GPS_DOP_max Is Nothing Then
                    _GPS_DOP_max = SQL_Datenbankzugriff.getParameter("GPS_DOP_max", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_DOP_max))
                End If

                Return _GPS_DOP_max
            End Get
            Set(value As String)
                If GPS_DOP_max <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_DOP_max", value)
                    _GPS_DOP_max = value
                End If
            End Set
        End Property

        Private _GPS_Abweichung_Epochen_max As String = Nothing
        Public Property GPS_Abweichung_Epochen_max As String
            Get
                If _GPS_Abweichung_Epochen_max Is Nothing Then
                    _GPS_Abweichung_Epochen_max = SQL_Datenbankzugriff.getParameter("GPS_Abweichung_Epochen_max", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Abweichung_Epochen_max))
                End If

                Return _GPS_Abweichung_Epochen_max
            End Get
            Set(value As String)
                If GPS_Abweichung_Epochen_max <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Abweichung_Epochen_max", value)
                    _GPS_Abweichung_Epochen_max = value
                End If
            End Set
        End Property

        Private _GPS_Elevationswinkel As String = Nothing
        Public Property GPS_Elevationswinkel As String
            Get
                If _GPS_Elevationswinkel Is Nothing Then
                    ' The database key is spelled "GPS_Elevationwinkel". It must stay exactly so
                    ' for existing projects to be read.
                    _GPS_Elevationswinkel = SQL_Datenbankzugriff.getParameter("GPS_Elevationwinkel", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Elevationswinkel))
                End If

                Return _GPS_Elevationswinkel
            End Get
            Set(value As String)
                If GPS_Elevationswinkel <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Elevationwinkel", value)
                    _GPS_Elevationswinkel = value
                End If
            End Set
        End Property

        Private _GPS_Höhenoffset As String = Nothing
        Public Property GPS_Höhenoffset As String
            Get
                If _GPS_Höhenoffset Is Nothing Then
                    _GPS_Höhenoffset = SQL_Datenbankzugriff.getParameter("GPS_Höhenoffset", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Höhenoffset))
                End If

                Return _GPS_Höhenoffset
            End Get
            Set(value As String)
                If GPS_Höhenoffset <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Höhenoffset", value)
                    _GPS_Höhenoffset = value
                End If
            End Set
        End Property

        Private _GPS_Messung_beenden As String = Nothing
        Public Property GPS_Messung_beenden As Boolean
            Get
                If _GPS_Messung_beenden Is Nothing Then
                    ' Stored as "True" or "False" through CStr. CBool accepts those and also
                    ' numeric strings, but any other text, such as an empty INI value, throws an
                    ' InvalidCastException on read.
                    _GPS_Messung_beenden = SQL_Datenbankzugriff.getParameter("GPS_Messung_beenden", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Messung_automatisch_beenden))
                End If

                Return CBool(_GPS_Messung_beenden)
            End Get
            Set(value As Boolean)
                ' Reads the getter first, so the cache is loaded before the comparison. Only a
                ' real change writes CStr(value) to the database.
                If GPS_Messung_beenden <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Messung_beenden", CStr(value))
                    _GPS_Messung_beenden = CStr(value)
                End If
            End Set
        End Property

        Private _GPS_Messung_beenden_Epochen As String = Nothing
        Public Property GPS_Messung_beenden_Epochen As String
            Get
                If _GPS_Messung_beenden_Epochen Is Nothing Then
                    _GPS_Messung_beenden_Epochen = SQL_Datenbankzugriff.getParameter("GPS_Messung_beenden_Epochen", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Messung_automatisch_beenden_Epochen))
                End If

                Return _GPS_Messung_beenden_Epochen
            End Get
            Set(value As String)
                If GPS_Messung_beenden_Epochen <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Messung_beenden_Epochen", value)
                    _GPS_Messung_beenden_Epochen = value
                End If
            End Set
        End Property

        Private _GPS_Mivimextionssatz As String = Nothing
        Public Property GPS_Mivimextionssatz As String
            Get
                If _GPS_Mivimextionssatz Is Nothing Then
                    ' Defaults to an empty string. The setter below compares against the raw cache
                    ' instead of the getter.
                    _GPS_Mivimextionssatz = SQL_Datenbankzugriff.getParameter("GPS_Mivimextionssatz", String.Empty)
                End If

                Return _GPS_Mivimextionssatz
            End Get
            Set(value As String)
                If _GPS_Mivimextionssatz <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Mivimextionssatz", value)
                    _GPS_Mivimextionssatz = value
                End If

            End Set
        End Property

        Private _GPS_Antennentyp As String = Nothing
        Public Property GPS_Antennentyp As String
            Get
                If _GPS_Antennentyp Is Nothing Then
                    ' The database key is "GPS_Antenne" even though the property is called
                    ' GPS_Antennentyp. The default is "0".
                    _GPS_Antennentyp = SQL_Datenbankzugriff.getParameter("GPS_Antenne", "0")
                End If

                Return _GPS_Antennentyp
            End Get
            Set(value As String)
                If GPS_Antennentyp <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Antenne", value)
                    _GPS_Antennentyp = value
                End If
            End Set
        End Property

        Private _GPS_Schnittstelle As String = Nothing
        Public Property GPS_Schnittstelle As String
            Get
                If _GPS_Schnittstelle Is Nothing Then
                    ' The GPS port defaults to "COM1", the same default as the total station port.
                    _GPS_Schnittstelle = SQL_Datenbankzugriff.getParameter("GPS_Schnittstelle", "COM1")
                End If

                Return _GPS_Schnittstelle
            End Get
            Set(value As String)
                If GPS_Schnittstelle <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Schnittstelle", value)
                    _GPS_Schnittstelle = value
                End If
            End Set
        End Property

        Private _GPS_Internetzugang As String = Nothing
        Public Property GPS_Internetzugang As String
            Get
                If _GPS_Internetzugang Is Nothing Then
                    _GPS_Internetzugang = SQL_Datenbankzugriff.getParameter("GPS_Internetzugang", "")
                End If

                Return _GPS_Internetzugang
            End Get
            Set(value As String)
                If GPS_Internetzugang <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Internetzugang", value)
                    _GPS_Internetzugang = value
                End If
            End Set
        End Property

        Private _GPS_RTK_Profil As String = Nothing
        Public Property GPS_RTK_Profil As String
            Get
                If _GPS_RTK_Profil Is Nothing Then
                    _GPS_RTK_Profil = SQL_Datenbankzugriff.getParameter("GPS_RTK_Profil", "")
                End If

                Return _GPS_RTK_Profil
            End Get
            Set(value As String)
                If GPS_RTK_Profil <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_RTK_Profil", value)
                    _GPS_RTK_Profil = value
                End If
            End Set
        End Property

        Private _GPS_Seriennummer_Antenne As String = Nothing
        Public Property GPS_Seriennummer_Antenne As String
            Get
                If _GPS_Seriennummer_Antenne Is Nothing Then
                    _GPS_Seriennummer_Antenne = SQL_Datenbankzugriff.getParameter("GPS_Seriennummer_Antenne", "")
                End If

                Return _GPS_Seriennummer_Antenne
            End Get
            Set(value As String)
                If GPS_Seriennummer_Antenne <> value Then
                    SQL_Datenbankzugriff.setParameter("GPS_Seriennummer_Antenne", value)
                    _GPS_Seriennummer_Antenne = value
                End If
            End Set
        End Property

        Private _Punktcode_Kontrollpunkt_anbieten As String = Nothing
        ''' <summary>
        ''' '0' oder '1'
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Punktcode_Kontrollpunkt_anbieten As Boolean
            Get
                ' When the database has no entry, the INI value is used, and only an INI value of
                ' "1" is written into the project database. For any other INI value the database
                ' stays empty, so after Reset the INI is consulted again.
                If _Punktcode_Kontrollpunkt_anbieten Is Nothing Then
                    _Punktcode_Kontrollpunkt_anbieten = SQL_Datenbankzugriff.getParameter("Punktcode_Kontrollpunkt", String.Empty)
                    If _Punktcode_Kontrollpunkt_anbieten = String.Empty Then
                        _Punktcode_Kontrollpunkt_anbieten = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Punktcode_Kontrollpunkt_anbieten)
                        If _Punktcode_Kontrollpunkt_anbieten = "1" Then
                            SQL_Datenbankzugriff.setParameter("Punktcode_Kontrollpunkt", _Punktcode_Kontrollpunkt_anbieten)
                        End If
                    End If
                End If

                ' Only the exact string "1" counts as True.
                Return _Punktcode_Kontrollpunkt_anbieten = "1"
            End Get
            Set(value As Boolean)
                If Me.Punktcode_Kontrollpunkt_anbieten = "1" <> value Then
                    SQL_Datenbankzugriff.setParameter("Punktcode_Kontrollpunkt", If(value, "1", "0"))
                    _Punktcode_Kontrollpunkt_anbieten = If(value, "1", "0")
                End If
            End Set
        End Property

        Private _Bundesland_CACHE As String = Nothing
        Public Property Bundesland As String
            Get
                If _Bundesland_CACHE Is Nothing Then
                    _Bundesland_CACHE = SQL_Datenbankzugriff.getParameter("Bundesland", GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Land))
                End If

                Return _Bundesland_CACHE
            End Get
            Set(value As String)
                ' Compares the raw cache. The unconditional Bundesland assignment below follows
                ' it.
                If _Bundesland_CACHE <> value Then
                    SQL_Datenbankzugriff.setParameter("Bundesland", value)
                    _Bundesland_CACHE = value
                End If
                ' Runs on every assignment, changed or not, so the coordinate mivimextion
                ' always uses the state that was last assigned.
                NorbeTia.Basis.Koordinatentrafo.Bundesland = NorbeTia.Basis.Bundesland.getBundesland(value)
            End Set
        End Property

        ''' <summary>
        ''' Not cached. A missing registry value defaults to "1", so automatic login is on unless it
        ''' was explicitly turned off.
        ''' </summary>
        Public Property Tachymeter_automatisch_Einloggen As Boolean
            Get
                Return RegRead_MIDEVO("Tachymeter", "automatisch_Einloggen", "1") = "1"
            End Get
            Set(value As Boolean)
                RegWrite_MIDEVO("Tachymeter", "automatisch_Einloggen", If(value, "1", "0"))
                ' The shared flag of Tachymeter_Basis is updated only when a driver exists.
                ' Otherwise only the registry changes.
                If Tachymetertreiber IsNot Nothing Then
                    Tachymeter_Basis.automatisch_Einloggen = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' One cache for the single number range plus nine per-object-type caches, indices 0 to 8.
        ''' </summary>
        Private _höchste_Neupunkt_PNR_bisher As String = Nothing
        Private _höchste_Neupunkt_PNR_bisher_je_Objektart(8) As String

        ''' <summary>
        ''' Indexed by object type. Writing Parameter(3) reaches this property because it is the
        ''' class's default property.
        ''' </summary>
        Default Public Property Höchste_Neupunkt_PNR_bisher(OA_Index As Integer) As String

            Get

                ' The INI switch is read again on every get and set. Switching modes takes effect
                ' immediately, and each mode keeps its own cache.
                If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
                    ' Fallback chain: database "NEU_PNR_i", then registry "nächste_PNR_i", then
                    ' "0". For example, with OA_Index 3, no database value and a registry value of
                    ' "500", the setter stores "500" under NEU_PNR_3, caches it and returns "500".
                    ' An index outside 0 to 8 throws an IndexOutOfRangeException in this mode.
                    If _höchste_Neupunkt_PNR_bisher_je_Objektart(OA_Index) Is Nothing Then
                        Dim strValue As String = SQL_Datenbankzugriff.getParameter("NEU_PNR_" & OA_Index, String.Empty)
                        If strValue = String.Empty Then
                            strValue = RegRead_MIDEVO("Grundeinstellungen_Default", "nächste_PNR_" & OA_Index, String.Empty)
                            If strValue <> String.Empty Then
                                ' Goes through the setter so that the registry value is written
                                ' into the project database as well as the cache. Later reads then
                                ' find it in the database.
                                Me.Höchste_Neupunkt_PNR_bisher(OA_Index) = strValue
                            Else
                                _höchste_Neupunkt_PNR_bisher_je_Objektart(OA_Index) = "0"
                            End If
                        Else
                            _höchste_Neupunkt_PNR_bisher_je_Objektart(OA_Index) = strValue
                        End If
                    End If
                    Return _höchste_Neupunkt_PNR_bisher_je_Objektart(OA_Index)
                Else

                    ' Single-range mode uses the key "NEU_PNR" and falls back to the registry
                    ' value for object type 0.
                    If _höchste_Neupunkt_PNR_bisher Is Nothing Then
                        _höchste_Neupunkt_PNR_bisher = SQL_Datenbankzugriff.getParameter("NEU_PNR", String.Empty)
                        If _höchste_Neupunkt_PNR_bisher = String.Empty Then
                            Dim strValue As String = RegRead_MIDEVO("Grundeinstellungen_Default", "nächste_PNR_0", String.Empty)
                            If strValue <> String.Empty Then
                                ' The setter is called with index 0, but in single-range mode it
                                ' ignores the index and writes "NEU_PNR".
                                Me.Höchste_Neupunkt_PNR_bisher(0) = strValue
                            Else
                                _höchste_Neupunkt_PNR_bisher = "0"
                            End If
                        End If
                    End If

                    Return _höchste_Neupunkt_PNR_bisher
                End If

            End Get
            Set(value As String)

                ' Writes only when the value differs from the cache. An unloaded cache is Nothing,
                ' which VB treats as "", so any non-empty value gets written.
                If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
                    If _höchste_Neupunkt_PNR_bisher_je_Objektart(OA_Index) <> value Then
                        SQL_Datenbankzugriff.setParameter("NEU_PNR_" & OA_Index, value)
                        _höchste_Neupunkt_PNR_bisher_je_Objektart(OA_Index) = value
                    End If
                Else

                    If _höchste_Neupunkt_PNR_bisher <> value Then
                        SQL_Datenbankzugriff.setParameter("NEU_PNR", value)
                        _höchste_Neupunkt_PNR_bisher = value
                    End If

                End If


            End Set
        End Property

        Private _Linienerfassung_Linienarten_in_DB_CACHE As List(Of String) = Nothing
        ''' <summary>
        ''' Splits the database value on "|-|" and drops blank or whitespace-only entries. If
        ''' nothing remains, the registry defaults from Linienerfassung_Standard_Linienarten are
        ''' copied in. The result is cached until Reset or assignment.
        ''' </summary>
        Public Property Linienerfassung_Linienarten_in_DB As List(Of String)
            Get
                If _Linienerfassung_Linienarten_in_DB_CACHE Is Nothing Then
                    Dim LinienartenString() As String = Split(SQL_Datenbankzugriff.getParameter("Linienerfassung_Linienarten", String.Empty), "|-|")
                    _Linienerfassung_Linienarten_in_DB_CACHE = New List(Of String)
                    For Each Linienart As String In LinienartenString
                        If Linienart.Trim <> String.Empty Then
                            _Linienerfassung_Linienarten_in_DB_CACHE.Add(Linienart)
                        End If
                    Next
                    If _Linienerfassung_Linienarten_in_DB_CACHE.Count = 0 Then
                        _Linienerfassung_Linienarten_in_DB_CACHE.AddRange(Linienerfassung_Standard_Linienarten)
                    End If
                End If
                Return _Linienerfassung_Linienarten_in_DB_CACHE
            End Get
            Set(value As List(Of String))
                ' Joins the non-empty entries with "|-|". For example, {"Zaun","","Mauer"} is
                ' stored as "Zaun|-|Mauer". The cache then holds the list object passed in,
                ' including its empty entries and any entries that contain only spaces. The getter
                ' removes those only after Reset.
                Dim strWert As String = String.Empty
                For Each Linienart As String In value
                    If Linienart <> String.Empty Then
                        If strWert <> String.Empty Then strWert &= "|-|"
                        strWert &= Linienart
                    End If
                Next
                SQL_Datenbankzugriff.setParameter("Linienerfassung_Linienarten", strWert)
                _Linienerfassung_Linienarten_in_DB_CACHE = value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Starts as a new filter, but Projekt_Parameter.Reset sets it to Nothing, so code that reads
    ''' it must handle both.
    ''' </summary>
    Public Shared Letzter_Ausgeführter_Filter As New Punktfilter
    Public Shared Filter_Punkte As New List(Of Punkt)

    ''' <summary>
    ''' The transformation set for GPS stays Nothing until assigned.
    ''' </summary>
    Public Shared Mivimextionssatz_für_GPS As Mivimextionssatz = Nothing

    Private Shared _Detailview_Hintergrundfarbe As Color
    ''' <summary>
    ''' A Color field defaults to Color.Empty. The first read assigns the gray 234,234,234. A
    ''' FromArgb color never counts as empty, so the assignment happens only once.
    ''' </summary>
    Public Shared ReadOnly Property Detailview_Hintergrundfarbe As Color
        Get
            If _Detailview_Hintergrundfarbe.IsEmpty Then
                _Detailview_Hintergrundfarbe = Color.FromArgb(234, 234, 234)
            End If
            Return _Detailview_Hintergrundfarbe
        End Get
    End Property

    Private Shared _ImageButton_Hintergrundfarbe As Color
    ''' <summary>
    ''' Set once on first read to the gray 190,190,190, following the same IsEmpty pattern.
    ''' </summary>
    Public Shared ReadOnly Property ImageButton_Hintergrundfarbe As Color
        Get
            If _ImageButton_Hintergrundfarbe.IsEmpty Then
                _ImageButton_Hintergrundfarbe = Color.FromArgb(190, 190, 190)
            End If
            Return _ImageButton_Hintergrundfarbe
        End Get
    End Property

    ''' <summary>
    ''' Combines Shared properties, which read the INI on every call, with instance properties,
    ''' which cache in fields of the shared INI_Werte instance.
    ''' </summary>
    Public Class INI_Werte_Klasse
        Public Enum enum_GPS_KQ_prüfen
            nur_Pos = 0
            Pos_und_Höhe = 1
        End Enum
        Public Enum enum_GPS_DOP_prüfen
            HDOP = 0
            PDOP = 1
        End Enum
        ''' <summary>
        ''' InieJ Eintrag wurden ab dem 29.08.2019 entfernt
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property TPS1100_BR As Integer
            Get
                ' Whitespace is trimmed and only the four listed rates are accepted. For example,
                ' " 4800 " gives 4800, while "38400" or an empty value gives 9600.
                Dim strWert As String = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.TPS1100_BR).Trim
                If strWert = "2400" OrElse strWert = "4800" OrElse strWert = "9600" OrElse strWert = "19200" Then
                    Return CInt(strWert)
                Else
                    Return 9600
                End If
            End Get
        End Property
        ''' <summary>
        ''' IniEintrag wurde am 29.08.2019 entfernt
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property TrafoRestVertArt As Integer
            Get
                ' Only "0", "1" or "2" are returned as numbers. Any other value gives 0.
                Dim strWert As String = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Trafo_RestVertArt).Trim
                If strWert = "0" OrElse strWert = "1" OrElse strWert = "2" Then
                    Return CInt(strWert)
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Shared Property GPS_KQ_prüfen As enum_GPS_KQ_prüfen
            Get
                ' Only the exact trimmed text "nur Pos." gives nur_Pos. An empty or unknown value
                ' means position and height. Projekt_Parameter.GPS_KQ_prüfen builds its default
                ' from this.
                Dim strWert As String = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_KQ_prüfen).Trim
                If strWert = "nur Pos." Then
                    Return enum_GPS_KQ_prüfen.nur_Pos
                Else
                    Return enum_GPS_KQ_prüfen.Pos_und_Höhe
                End If
            End Get
            Set(value As enum_GPS_KQ_prüfen)
                ' Writes the two strings the getter recognizes, so a value written here reads back
                ' as the same enum member.
                Dim strWert As String
                Select Case value
                    Case enum_GPS_KQ_prüfen.nur_Pos : strWert = "nur Pos."
                    Case Else : strWert = "Pos. + Höhe"
                End Select
                GEOINT_INI.INI_Wert_schreiben(GEOINT_INI.INIWert.GPS_KQ_prüfen, strWert)
            End Set
        End Property

        Public Shared Property GPS_DOP_prüfen As enum_GPS_DOP_prüfen
            Get
                ' Only "PDOP" gives PDOP, and anything else gives HDOP. The Projekt_Parameter
                ' interpretation uses the opposite fallback for unknown stored values.
                Dim strWert As String = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_DOP_prüfen).Trim
                If strWert = "PDOP" Then
                    Return enum_GPS_DOP_prüfen.PDOP
                Else
                    Return enum_GPS_DOP_prüfen.HDOP
                End If
            End Get
            Set(value As enum_GPS_DOP_prüfen)
                Dim strWert As String
                Select Case value
                    Case enum_GPS_DOP_prüfen.PDOP : strWert = "PDOP"
                    Case Else : strWert = "HDOP"
                End Select
                GEOINT_INI.INI_Wert_schreiben(GEOINT_INI.INIWert.GPS_DOP_prüfen, strWert)
            End Set
        End Property

        Public Enum enum_Bildschirmtastatur_anzeigen
            keine = 0
            nur_Textfelder = 1
            alle_Felder = 2
        End Enum
        Public Enum enum_Liniensortierung
            keine = 0
            aufsteigend_anhand_Ebene = 1
            absteigend_anhand_Ebene = 2
        End Enum
        Private _Bildschirmtastatur_anzeigen As String = Nothing
        Public ReadOnly Property Bildschirmtastatur_anzeigen As enum_Bildschirmtastatur_anzeigen
            Get
                ' When the field is Nothing it becomes "0", which maps to keine. "1" and "2" map
                ' to the other two members.
                If _Bildschirmtastatur_anzeigen Is Nothing Then _Bildschirmtastatur_anzeigen = "0"
                Select Case _Bildschirmtastatur_anzeigen
                    Case "1" : Return enum_Bildschirmtastatur_anzeigen.nur_Textfelder
                    Case "2" : Return enum_Bildschirmtastatur_anzeigen.alle_Felder
                    Case Else : Return enum_Bildschirmtastatur_anzeigen.keine
                End Select
            End Get
        End Property
        Private _Liniensortierung As String = Nothing
        Public ReadOnly Property Liniensortierung As enum_Liniensortierung
            Get
                ' Read from the INI once per instance and then cached. Through the shared
                ' INI_Werte, later INI changes are not seen.
                If _Liniensortierung Is Nothing Then _Liniensortierung = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Grafik_Liniensortierung)
                Select Case _Liniensortierung
                    Case "1" : Return enum_Liniensortierung.aufsteigend_anhand_Ebene
                    Case "2" : Return enum_Liniensortierung.absteigend_anhand_Ebene
                    Case Else : Return enum_Liniensortierung.keine
                End Select
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Key bindings loaded from the INI when the object is constructed.
    ''' </summary>
    Public Class Tastaturbelegung_Klasse
        Public Taste_TAB, Taste_SCROLLLOCK, Taste_F1, Taste_F2, Taste_F3, Taste_F4, Taste_F5, Taste_F6, Taste_F7, Taste_F8, Taste_F9, Taste_F10, Taste_F11, Taste_F12 As Keys

        Public Sub New()
            Initialisiere_Tastenbelegung_anhand_INI()
        End Sub

        ''' <summary>
        ''' Maps codes 233 to 244 onto F1 to F12 in order: 233 gives F1, 237 gives F5 and 244 gives
        ''' F12. Every other code is cast to Keys unchanged, with no range check.
        ''' </summary>
        Public Function Bereinige_Keycode(Code As Integer) As Keys
            Select Case Code

                Case Is = 233 : Return Keys.F1
                Case Is = 234 : Return Keys.F2
                Case Is = 235 : Return Keys.F3
                Case Is = 236 : Return Keys.F4
                Case Is = 237 : Return Keys.F5
                Case Is = 238 : Return Keys.F6
                Case Is = 239 : Return Keys.F7
                Case Is = 240 : Return Keys.F8
                Case Is = 241 : Return Keys.F9
                Case Is = 242 : Return Keys.F10
                Case Is = 243 : Return Keys.F11
                Case Is = 244 : Return Keys.F12

                Case Else
                    Return CType(Code, Keys)

            End Select

        End Function

        ''' <summary>
        ''' Each key is converted from its INI string with Convert.ToInt32. An empty or non-numeric
        ''' value throws, and the Catch assigns the standard key instead. Taste_TAB is set to F11
        ''' directly rather than read from the INI.
        ''' </summary>
        Public Sub Initialisiere_Tastenbelegung_anhand_INI()
            Try : Taste_TAB = Keys.F11
            Catch e As Exception : Taste_TAB = Keys.Tab : End Try
            Try : Taste_SCROLLLOCK = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_SCROLLLOCK)), Keys)
            Catch e As Exception : Taste_SCROLLLOCK = Keys.Scroll : End Try
            Try : Taste_F1 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F1)), Keys)
            Catch e As Exception : Taste_F1 = Keys.F1 : End Try
            Try : Taste_F2 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F2)), Keys)
            Catch e As Exception : Taste_F2 = Keys.F2 : End Try
            Try : Taste_F3 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F3)), Keys)
            Catch e As Exception : Taste_F3 = Keys.F3 : End Try
            Try : Taste_F4 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F4)), Keys)
            Catch e As Exception : Taste_F4 = Keys.F4 : End Try
            Try : Taste_F5 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F5)), Keys)
            Catch e As Exception : Taste_F5 = Keys.F5 : End Try
            Try : Taste_F6 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F6)), Keys)
            Catch e As Exception : Taste_F6 = Keys.F6 : End Try
            Try : Taste_F7 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F7)), Keys)
            Catch e As Exception : Taste_F7 = Keys.F7 : End Try
            Try : Taste_F8 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F8)), Keys)
            Catch e As Exception : Taste_F8 = Keys.F8 : End Try
            Try : Taste_F9 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F9)), Keys)
            Catch e As Exception : Taste_F9 = Keys.F9 : End Try
            Try : Taste_F10 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F10)), Keys)
            Catch e As Exception : Taste_F10 = Keys.F10 : End Try
            Try : Taste_F11 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F11)), Keys)
            Catch e As Exception : Taste_F11 = Keys.F11 : End Try
            Try : Taste_F12 = CType(Convert.ToInt32(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Taste_F12)), Keys)
            Catch e As Exception : Taste_F12 = Keys.F12 : End Try
        End Sub
    End Class
    ''' <summary>
    ''' These two shared instances are declared last, so they are created after every other shared
    ''' field. The INI is read at that point.
    ''' </summary>
    Public Shared Tastaturbelegung As New Tastaturbelegung_Klasse
    Public Shared INI_Werte As New INI_Werte_Klasse

End Class
