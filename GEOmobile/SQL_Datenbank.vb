Imports System.Data.SQLite
Imports System.Data.Common
Imports System.IO
Imports System.Reflection
Imports GEO_mobile.Formeln
Imports GEO_mobile.Basis
Imports System.Threading
Imports GEO_mobile.NORBETIA_Schnittstellen

Public NotInheritable Class SQL_Datenbank

    ''' <summary>
    ''' Option für die Festlegung des Journal-Modi
    ''' </summary>
    ''' <remarks>
    ''' siehe auch SQLite-Doku! --> http://www.sqlite.org/pragma.html#pragma_journal_mode
    ''' </remarks>
    Public Enum Option_Journal_Mode
        [DELETE] = 0        ' Bei Beendigung einer Transaktion wird die Journal-Datei gelöscht.
        [TRUNCATE]          ' Bei Beendigung einer Transaktion wird die Journal-Datei auf die Größe Null gekürzt.
        [PERSIST]           ' Bei Beendigung einer Transaktion wird die Journal-Datei gefüllt, sie bleibt aber erhalten.
        [MEMORY]            ' Die Journal-Datei wird nicht in das Dateisystem geschrieben, sondern für jede Transaktion im RAM (Arbeitsspeicher) angelegt.
        [OFF]               ' Journaling wird deaktiviert. Der Journal-Modus wird OFF. Das Verhalten bei einem Programm- oder Gerätecrash ist undefiniert und eine Beschädigung der SQLite-Datenbank ist nicht auszuschließen.
    End Enum

    ''' <summary>
    ''' Option für die Festlegung des Synchronisierungsniveaus
    ''' </summary>
    ''' <remarks>
    ''' siehe auch SQLite-Doku! --> http://www.sqlite.org/pragma.html#pragma_synchronous
    ''' </remarks>
    Public Enum Option_Synchronous
        [OFF] = 0           ' SQLite setzt nach einer schreibenden Datenbankaktion die Übertragung an das Betriebssystem ab und setzt die Ausführung unmittel­bar fort. Das Betriebssystem ist für das Weiterreichen an die Festplatte verantwortlich.
        [NORMAL]            ' Normales Ausmaß an Sicherheit. SQLite fordert an einigen aber nicht an allen Stellen, eine Synchronisierung der Daten mit der Festplatte an. Das Ergebnis ist eine Sicherheit gegen Festplattencrash. Bei einem OS-Crash oder Stromausfall können aber unter Umstän­den die letzten Transaktionen verloren gehen und die Datenbank damit in einen fehlerhaften Zustand geraten.
        [FULL]              ' Hohe Sicherheit. SQLite fordert an allen kritischen Stellen eine Synchronisierung der Daten mit der Festplatte an. Der Synchronisierungsprozess stellt den Datenbank­inhalt wieder her und behält die atomare Integrität.
        [EXTRA]             ' Extrem hohe Sicherheit.
    End Enum

    ''' <summary>
    ''' Option für die Festlegung ds Lock-Modi
    ''' </summary>
    ''' <remarks>
    ''' siehe auch SQLite-Doku! --> http://www.sqlite.org/pragma.html#pragma_locking_mode
    ''' </remarks>
    Public Enum Option_locking_mode
        [NORMAL] = 0        ' Alle Programme können parallel auf die Datenbank zugreifen.
        [EXCLUSIVE]         ' Kein anderes Programm kann auf die Datenbank zugreifen, solange Ihr Programm geöffnet ist.
    End Enum

    ''' <summary>
    ''' Option für die Festlegung der Ablage temporärer Dateien
    ''' </summary>
    ''' <remarks>
    ''' siehe auch SQLite-Doku! --> http://www.sqlite.org/pragma.html#pragma_temp_store
    ''' </remarks>
    Public Enum Option_temp_Store
        [DEF] = 0           ' Standard, Festlegung in der SQLite-Quelltextdatei: SQLITE_TEMP_STORE=1
        [FILE]              ' Datei
        [MEMORY]            ' Speicher
    End Enum

    ''' <summary>
    ''' SQLFileName
    ''' </summary>
    ''' <remarks>
    ''' Dateiname der SQLite-Datenbankdatei (inkl. Pfad_lokal)
    ''' </remarks>
    Public SQL_Dateiname As String = ""

    ''' <summary>
    ''' enthält die Verbindung zur Datenbank
    ''' </summary>
    ''' <remarks>
    ''' Grundbaustein für die Arbeit mit der Datenbank
    ''' </remarks>
    Public SQL_Connection As SQLiteConnection

    ''' <summary>
    ''' Set once a connection is opened and never cleared in this class, so later calls close again.
    ''' The close thread copes with a missing connection.
    ''' </summary>
    Private _Connection_Initialisiert As Boolean

    Private _SQL_DB_Zugriff As SQL_Datenbankzugriff
    Public Property SQL_DB_Zugriff As SQL_Datenbankzugriff
        Get
            Return _SQL_DB_Zugriff
        End Get
        Set(value As SQL_Datenbankzugriff)
            _SQL_DB_Zugriff = value
        End Set
    End Property
    Private ReadOnly Property SQL_DB_Zugriff_lokal As SQL_Datenbankzugriff
        Get
            ' Without an assigned access object, all calls go to the global instance.
            If _SQL_DB_Zugriff Is Nothing Then Return Globale_Objekte.SQL_Datenbankzugriff
            Return _SQL_DB_Zugriff
        End Get
    End Property

    ''' <summary>
    ''' schließt die Verbindungen
    ''' </summary>
    Public Sub Schließe_Verbindungen(Optional ByVal nach_Abschluss_kurz_Warten As Boolean = True)
        ' SQLite rolls back a transaction that is still open when the connection closes, so
        ' pending work is committed first.
        If SQL_DB_Zugriff_lokal.Transaction_Aktiv Then
            SQL_DB_Zugriff_lokal.Transaction_Commit()
        End If

        'Journal-Datei noch leeren und schließen
        SQL_DB_Zugriff_lokal.LogFileStream_Schließen()

        'Connection in einem eigenen Thread schließen und auf dessen Abschluss warten
        Me._Schließe_Verbindungen_Thread_abgeschlossen = False
        Dim _Thread_Close As New Thread(New ThreadStart(AddressOf Schließe_Verbindungen_Thread))
        ' A background thread cannot keep the process alive if closing hangs at shutdown.
        _Thread_Close.IsBackground = True
        _Thread_Close.Start()
        Dim wartezeit As New Stopwatch
        wartezeit.Start()
        ' Polls every 50 ms for at most 50 s. DoEvents keeps the UI responsive but lets other
        ' event handlers run during the wait. After the timeout the method returns while the
        ' connection may still be open.
        While Not Me._Schließe_Verbindungen_Thread_abgeschlossen AndAlso wartezeit.ElapsedMilliseconds <= 50000                  ' max. 50 s. auf einen Threadabschluss warten
            Thread.Sleep(50)
            System.Windows.Forms.Application.DoEvents()
        End While
        wartezeit.Stop()
        ' Stops only when a debugger is attached and the wait took 5 s or more. In normal runs the
        ' elapsed time has no effect.
        If Debugger.IsAttached AndAlso wartezeit.ElapsedMilliseconds >= 5000 Then           ' bei großen Projekten oder langsamen Zugriffen auf die DB-Datenträger kann der Transaction_Commit() etc. auch sehr lange
            Debugger.Break()                                                                ' Laufzeit in Anspruch nehmen; wenn Sie solch einen Breakpoint erreichen, gehen Sie die Prozesse beim Beenden der App. 
        End If                                                                              ' Schrittweise durch.

        'Ende
        If nach_Abschluss_kurz_Warten Then

            'um sicherzustellen, dass auch wirklich alles beendet ist (insbesondere beim Starten des Programms)
            Thread.Sleep(250)

        End If
    End Sub
    Private _Schließe_Verbindungen_Thread_abgeschlossen As Boolean
    ''' <summary>
    ''' Runs on the worker thread. Close and Dispose are tried separately, so a failing Close still
    ''' disposes. Both errors are only logged, so the flag is set on every path.
    ''' </summary>
    Private Sub Schließe_Verbindungen_Thread()
        Try
            If Not Me.SQL_Connection Is Nothing Then Me.SQL_Connection.Close()
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Hinweis: DB-Connection konnte nicht korrekt geschlossen werden.", False)
        End Try
        Try
            If Not Me.SQL_Connection Is Nothing Then
                Me.SQL_Connection.Dispose()
                Me.SQL_Connection = Nothing
            End If
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Hinweis: DB-Connection konnte nicht korrekt verworfen werden.", False)
        End Try
        Me._Schließe_Verbindungen_Thread_abgeschlossen = True
    End Sub

    ''' <summary>
    ''' spielt die temporäre Arbeitsdatei in die Projektdatei zurück
    ''' </summary>
    ''' <remarks>
    ''' Ist die temporäre Arbeitsdatei geöffnet, wird die Connection geschlossen, die Arbeitsdatei über die Projektdatei kopiert und anschließend ein Backup des Projekts gesichert.
    ''' </remarks>
    Public Function Temporärdatei_zurückspielen() As Boolean
        Try

            ' Copies only when the open connection is on the temporary file: DataSource plus ".db"
            ' must equal TempDateiname, ignoring case. In any other case nothing is copied and the
            ' result is still True.
            If SQL_Connection Is Nothing OrElse (Me.SQL_Connection.DataSource & ".db").ToLower <> Globale_Objekte.TempDateiname.ToLower Then
            Else

                ' The connection is closed first, so committed data is in the file and no handle
                ' holds it while it is copied over the project file. The backup is taken only
                ' after the copy.
                If Me._Connection_Initialisiert Then Schließe_Verbindungen()
                File.Copy(Globale_Objekte.Datenbank_Temporär_Pfad, Globale_Objekte.Datenbank_Projekt_Pfad, True)

                'Backups sichern
                BACKUP_Projekt_sichern(Path.GetFileNameWithoutExtension(Globale_Objekte.Datenbank_Projekt_Pfad), True, Nothing)

            End If

            Return True

        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Hinweis: Fehler beim Zurückspielen der temporären Arbeitsdatei!", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' löscht die temporäre DB und schließt etwaige Connections
    ''' </summary>
    ''' <remarks>
    ''' löscht auch die Journal-Datei und versucht zu allererst zusätzlich noch alle Connections zu schließen
    ''' </remarks>
    Public Sub Temporärdatei_Löschen()

        ' DB-Connections beenden
        If _Connection_Initialisiert Then Schließe_Verbindungen()

        ' DBs Löschen
        Try
            If File.Exists(Globale_Objekte.Datenbank_Temporär_Pfad) Then File.Delete(Globale_Objekte.Datenbank_Temporär_Pfad)
            ' With journal mode TRUNCATE the journal file stays on disk at zero bytes after each
            ' transaction, so it has to be deleted separately.
            If File.Exists(Globale_Objekte.Datenbank_Temporär_Pfad & "-journal") Then File.Delete(Globale_Objekte.Datenbank_Temporär_Pfad & "-journal")
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Hinweis: Fehler beim Löschen der temporären Arbeitsdatei!", False)
        End Try

        ' gibt der .NET - Runtime die Gelegenheit abgeschlossene Connections komplett zu schließen
        Global.GEO_mobile.Funktionen.GC_Release(100, 25)

    End Sub

    ''' <summary>
    ''' öffnet eine Verbindung zur SQLite DB
    ''' </summary>
    ''' <returns>
    ''' offene Verbindung
    ''' </returns>
    ''' <remarks>
    ''' das Verbindungsobjekt muss selbst verworfen werden; wird verwendet in SQL_Datenbank.CreateConnection()
    ''' </remarks>
    Public Function SQL_Connection_aufbauen() As SQLiteConnection
        ' The caller owns the returned open connection and must dispose of it.
        Return New SQLiteConnection("Data Source=" & SQL_Dateiname & ";Version=3;").OpenAndReturn()
    End Function

    ''' <summary>
    ''' erzeugt eine neue SQLite Datenbank
    ''' </summary>
    ''' <param name="Neue_Datenbank_erstellen">es wird versucht eine neue DB-Datei zu erstellen</param>
    ''' <returns>
    ''' Ergebnis der Erstellung der Datenbank
    ''' </returns>
    ''' <remarks>
    ''' Funktion wird von der Funktion Init_Datenbank aufgerufen
    ''' </remarks>
    Private Function CreateConnection(Optional ByVal Neue_Datenbank_erstellen As Boolean = False) As Boolean
        Try
            'ggf. bestehende Verbindung schließen
            If _Connection_Initialisiert Then Schließe_Verbindungen()

            ' DB-File erstellen
            If Neue_Datenbank_erstellen Then SQLiteConnection.CreateFile(SQL_Dateiname)

            ' DB-Verbindung herstellen
            SQL_Connection = SQL_Connection_aufbauen()
            _Connection_Initialisiert = True

            ' Bei Projektdatei: Datei komprimieren?
            If Not Neue_Datenbank_erstellen Then
                ' OrElse skips the integrity check when the INI file already requests compaction.
                ' A failed check also writes a _bak copy before VACUUM rewrites the file.
                If INI_Wert_lesen(INIWert.DB_Komprimieren_beim_Start) = "1" OrElse Not Datenbank_auf_Fehler_prüfen() Then
                    ' A failed compaction returns False with the connection still open and marked
                    ' as initialised.
                    If Not Datenbank_komprimieren() Then Return False
                End If
            End If

            ' DB-Standardtransaktion
            PRAGMA_Journal_Mode(Option_Journal_Mode.TRUNCATE)

            ' DB-Standardsperrmodus setzen
            PRAGMA_locking_mode(Option_locking_mode.NORMAL)

            ' Standardsynchronisierungsniveau
            PRAGMA_synchronous(Option_Synchronous.EXTRA)
            SQL_Connection.SetAvRetry(10, 200)

        Catch ex As Exception
            Fehlerdialog(ex, "Verbindungsaufbau zur Datenbank fehlgeschlagen (DB: '" & SQL_Dateiname & "')")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' überprüft die Projektdatei auf Fehler
    ''' </summary>
    ''' <returns>Ergebnis der Überprüfung</returns>
    ''' <remarks>
    ''' prüft die Datei auf Konsistenz und legt, falls notwendig, eine Sicherung der Projektdatei vor deren Reparatur an
    ''' </remarks>
    Public Function Datenbank_auf_Fehler_prüfen() As Boolean
        Datenbank_auf_Fehler_prüfen = True
        Using ps As New SQLiteCommand("PRAGMA integrity_check", Me.SQL_Connection)
            Using DR As SQLiteDataReader = ps.ExecuteReader()
                ' integrity_check returns a single row "ok" for a sound file and otherwise one row
                ' per problem. The first non-empty row that is not "ok" marks the file as faulty.
                Do While DR.Read
                    Dim txt_e As String = CStr(DR.Item(0))
                    If txt_e.Trim <> "" AndAlso txt_e.Trim.ToLower <> "ok" Then
                        If Debugger.IsAttached Then Debugger.Break()
                        Datenbank_auf_Fehler_prüfen = False
                        Exit Do
                    End If
                Loop
            End Using
        End Using
        ' An existing _bak file is never overwritten, so it keeps the copy from the first failed
        ' check.
        If Not Datenbank_auf_Fehler_prüfen AndAlso Not File.Exists(Datenbank_Projekt_Pfad & "_bak") Then
            File.Copy(Datenbank_Projekt_Pfad, Datenbank_Projekt_Pfad & "_bak", True)
        End If
    End Function

    ''' <summary>
    ''' schließt eine Datenbank
    ''' </summary>
    Public Function Arbeitsdatei_nur_Journal_verarbeiten_und_wieder_schließen(Arbeitsdatei As String) As Boolean
        Try
            ' Opening the file and running VACUUM makes SQLite process a leftover journal of that
            ' file before the connection is closed again. The method returns True or rethrows; it
            ' never returns False.
            Using SqlconnectionArbeitsdatei As SQLiteConnection = New SQLiteConnection("Data Source=" & Arbeitsdatei & ";Version=3;").OpenAndReturn
                Using ps As New SQLiteCommand("VACUUM", SqlconnectionArbeitsdatei)
                    ps.ExecuteNonQuery()
                End Using
                SqlconnectionArbeitsdatei.Close()
            End Using
            Return True
        Catch ex As Exception
            Throw
        End Try
        Return False
    End Function

    ''' <summary>
    ''' setzt den Wert des PRAGMA-Parameters journal_mode auf die übergebene Option
    ''' </summary>
    ''' <param name="value">Wert</param>
    ''' <remarks>
    ''' erwartet geöffnete Connection; wird verwendet in SQL_Datenbank.CreateConnection() und Datenbank_komprimieren()
    ''' </remarks>
    Public Sub PRAGMA_Journal_Mode(ByVal value As Option_Journal_Mode)
        ' Funktion kann bei aktiver Transaktion nicht ausgeführt werden, weil immer eine implizierte commit-Zeile angehängt wird        
        If SQL_DB_Zugriff_lokal.Transaction_Aktiv Then
            ' Returns without notice, so the journal mode stays as it was. Callers cannot tell the
            ' setting was skipped.
            Exit Sub
        End If
        Dim PWert As String
        ' Names are sent rather than numbers, so the order of Option_Journal_Mode does not matter
        ' here. An unknown value falls back to DELETE.
        Select Case value
            Case Option_Journal_Mode.DELETE : PWert = "DELETE"
            Case Option_Journal_Mode.PERSIST : PWert = "PERSIST"
            Case Option_Journal_Mode.TRUNCATE : PWert = "TRUNCATE"
            Case Option_Journal_Mode.MEMORY : PWert = "MEMORY"
            Case Option_Journal_Mode.OFF : PWert = "OFF"
            Case Else : PWert = "DELETE"        ' Standardeinstellung
        End Select
        Using ps As New SQLiteCommand("PRAGMA journal_mode = " & PWert, Me.SQL_Connection)
            ps.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' setzt den Wert des PRAGMA-Parameters locking_mode auf die übergebene Option
    ''' </summary>
    ''' <param name="value">Wert</param>
    ''' <remarks>
    ''' erwartet geöffnete Connection; wird verwendet in SQL_Datenbank.CreateConnection() und Datenbank_komprimieren()
    ''' </remarks>
    Public Sub PRAGMA_locking_mode(ByVal value As Option_locking_mode)
        ' Funktion kann bei aktiver Transaktion nicht ausgeführt werden
        If SQL_DB_Zugriff_lokal.Transaction_Aktiv Then
            Exit Sub
        End If
        ' With Sicherung_Aktiv set to "1" the mode is always NORMAL, whatever the caller asks.
        ' EXCLUSIVE would keep the file locked against other connections.
        If INI_Wert_lesen(INIWert.Sicherung_Aktiv) = "1" Then value = Option_locking_mode.NORMAL
        Dim PWert As String
        Select Case value
            Case Option_locking_mode.NORMAL : PWert = "NORMAL"
            Case Option_locking_mode.EXCLUSIVE : PWert = "EXCLUSIVE"
            Case Else : PWert = "NORMAL"        ' Standardeinstellung
        End Select
        Using ps As New SQLiteCommand("PRAGMA locking_mode = " & PWert, Me.SQL_Connection)
            ps.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' setzt den Wert des PRAGMA-Parameters synchronous auf die übergebene Option
    ''' </summary>
    ''' <param name="value">Wert</param>
    ''' <remarks>
    ''' erwartet geöffnete Connection; wird verwendet in SQL_Datenbank.CreateConnection() und Datenbank_komprimieren()
    ''' </remarks>
    Public Sub PRAGMA_synchronous(ByVal value As Option_Synchronous)
        ' Funktion kann bei aktiver Transaktion nicht ausgeführt werden
        If SQL_DB_Zugriff_lokal.Transaction_Aktiv Then
            Exit Sub
        End If
        Using ps As New SQLiteCommand("PRAGMA synchronous = " & CInt(value), Me.SQL_Connection)
            ps.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' setzt den Wert des PRAGMA-Parameters temp_store auf die übergebene Option
    ''' </summary>
    ''' <param name="value">Wert</param>
    ''' <remarks>
    ''' erwartet geöffnete Connection
    ''' </remarks>
    Public Sub PRAGMA_temp_Store(ByVal value As Option_temp_Store)
        ' Funktion kann bei aktiver Transaktion nicht ausgeführt werden
        If SQL_DB_Zugriff_lokal.Transaction_Aktiv Then
            Exit Sub
        End If
        ' This is also sent as a number, so DEF, FILE and MEMORY must stay 0, 1 and 2.
        Using ps As New SQLiteCommand("PRAGMA temp_Store = " & CInt(value), Me.SQL_Connection)
            ps.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' komprimiert die Datenbank
    ''' </summary>
    ''' <returns>Ergebnis der Komprimierung</returns>
    ''' <remarks>
    ''' erwartet geöffnete Connection; wird verwendet in SQL_Datenbank.CreateConnection()
    ''' der Speicherplatzbedarf der Datenbank muss dem Doppelten ihrer ungetunten Größe entsprechen.
    ''' </remarks>
    Private Function Datenbank_komprimieren() As Boolean
        Try
            PRAGMA_Journal_Mode(Option_Journal_Mode.OFF)
            PRAGMA_synchronous(Option_Synchronous.OFF)
            PRAGMA_locking_mode(Option_locking_mode.NORMAL)
            Using ps As New SQLiteCommand("VACUUM", Me.SQL_Connection)
                ps.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Fehlerdialog(ex, "Komprimieren der Datenbank fehlgeschlagen (DB: '" & SQL_Dateiname & "')")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' modifizierte die bestehenden Datenbankstruktur
    ''' </summary>
    ''' <param name="Struktur_prüfen">die Datenbankstrukur soll geprüft / upgedated werden</param>
    ''' <param name="Daten_prüfen">Daten sollen geprüft / upgedated werden</param>
    ''' <param name="ctrlProgress">Fortschritt</param>
    ''' <param name="ist_neues_Projekt">ist_neues_Projekt</param>
    ''' <returns>das Ergebnis des Datenbank-Updates</returns>
    ''' <remarks>
    ''' erwartet geöffnete Connection
    ''' wird von der Funktion Init_Datenbank aufgerufen
    ''' </remarks>
    Private Function Datenbank_update(ByVal Struktur_prüfen As Boolean, ByVal Daten_prüfen As Boolean, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing, Optional ByVal ist_neues_Projekt As Boolean = False, Optional ByVal DB_Parameter_Version_MIDEVO As String = "") As Boolean
        Try
            ''''''''''''''''''''''''''''
            ' strukturelle Anpassungen '
            ''''''''''''''''''''''''''''
            If Not ctrlProgress Is Nothing Then
                ctrlProgress.itmInfotext.Text = "aktualisiere Projekt..."
                ctrlProgress.PerformStep(1)
            End If
            If Struktur_prüfen Then
                ' Version 2
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "1") = "1" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "CREATE TABLE LINIEN(ID INTEGER PRIMARY KEY, PNR1 TEXT, PNR2 TEXT, RADIUS NUMERIC, ART TEXT)"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "2")
                End If

                ' Version 3
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "2") = "2" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "CREATE TABLE BESCHRIFTUNGEN(ID INTEGER PRIMARY KEY, TXT TEXT, ART TEXT, Y NUMERIC, X NUMERIC, WINKEL NUMERIC)"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "3")
                End If

                ' Version 4
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "3") = "3" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "CREATE TABLE FLAECHEN(ID INTEGER PRIMARY KEY, ART TEXT, YX TEXT)"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "4")
                End If

                ' Version 5 
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "4") = "4" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "ALTER TABLE Beschriftungen ADD COLUMN YZIEL NUMERIC"
                        ps.ExecuteNonQuery()
                        ps.CommandText = "ALTER TABLE Beschriftungen ADD COLUMN XZIEL NUMERIC"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "5")
                End If

                ' Version 6
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "5") = "5" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "ALTER TABLE LINIEN ADD COLUMN MANUELL INTEGER DEFAULT 0"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "6")
                End If

                ' Version 8
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "6") = "6" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "CREATE TABLE ACHSEN(ID INTEGER PRIMARY KEY, DATEI INTEGER, PNR_A TEXT, PNR_E TEXT, PNR_A_ALT INTEGER DEFAULT 0, PNR_E_ALT INTEGER DEFAULT 0, SOLL_X NUMERIC, SOLL_Y NUMERIC, SOLL_Z NUMERIC, MASS_A NUMERIC, MASS_E NUMERIC)"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "8")
                End If

                ' Version 9
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "8") = "8" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "CREATE TABLE HOEHENSTATI(ID INTEGER PRIMARY KEY, HST TEXT, BEZEICHNER TEXT, UNDULATIONSTABELLE TEXT)"
                        ps.ExecuteNonQuery()
                    End Using
                    Daten_prüfen = True                         ' um die Geoid-Karte für alle Lagestati einzuspielen
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "9")
                End If

                ' Version 10
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "9") = "9" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "ALTER TABLE BERECHNUNGEN ADD COLUMN BEMERKUNG TEXT DEFAULT ''"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "10")
                End If

                ' Version 11
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "10") = "10" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "ALTER TABLE BERECHNUNGEN ADD COLUMN GELOESCHT INTEGER DEFAULT 0"
                        ps.ExecuteNonQuery()
                        ps.CommandText = "ALTER TABLE BERECHNUNGEN ADD COLUMN GELOESCHT_DATUM TEXT"
                        ps.ExecuteNonQuery()
                        ps.CommandText = "ALTER TABLE BERECHNUNGSSCHRITTE ADD COLUMN GELOESCHT INTEGER DEFAULT 0"
                        ps.ExecuteNonQuery()
                        ps.CommandText = "ALTER TABLE BERECHNUNGSSCHRITTE ADD COLUMN GELOESCHT_DATUM TEXT"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "11")
                End If

                ' Version 12
                If SQL_DB_Zugriff_lokal.getParameter("DB_Version", "11") = "11" Then
                    Using ps As New SQLiteCommand(Me.SQL_Connection)
                        ps.CommandText = "ALTER TABLE BERECHNUNGEN ADD COLUMN UEBERTRAGUNGSDATUM TEXT"
                        ps.ExecuteNonQuery()
                    End Using
                    SQL_DB_Zugriff_lokal.setParameter("DB_Version", "12")
                End If

            End If

            '''''''''''''''''''''''''''''''''''''''''
            ' Werteanpassung / -updates / Prüfungen '
            '''''''''''''''''''''''''''''''''''''''''
            If Daten_prüfen Then SQL_DB_Zugriff_lokal.Datenbankupdate_Werte_prüfen_und_aktualisieren(ist_neues_Projekt, DB_Parameter_Version_MIDEVO)

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Datenbankupdate (DB: '" & SQL_Dateiname & "')")
            ' Both branches roll back the same object that SQL_DB_Zugriff_lokal returns: the
            ' assigned access object, or else the global one.
            If SQL_DB_Zugriff Is Nothing Then
                If SQL_DB_Zugriff_lokal.Transaction_Aktiv Then SQL_DB_Zugriff_lokal.Transaction_Rollback()
            Else
                If SQL_DB_Zugriff.Transaction_Aktiv Then SQL_DB_Zugriff.Transaction_Rollback()
            End If
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Neue Datenbank erstellen
    ''' </summary>
    ''' <param name="SQL_DB_Dateiname">Dateiname der neue Datenbank</param>
    ''' <param name="ctrlProgress">Fortschrittsanzeige, eine Instanz des Controls für "Bitte warten"</param>
    ''' <remarks>
    ''' wenn der Parameter SQL_Datenbank_Zugriff nicht übergeben wird, wird die Default-Instanz der Klasse verwendet
    ''' </remarks>
    Public Sub Init_Datenbank(ByVal SQL_DB_Dateiname As String, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing, Optional ByVal SQL_Datenbank_Zugriff As SQL_Datenbankzugriff = Nothing, Optional Datenbankupdate_ggf_durchführen As Boolean = True)
        ' Datenbank nach aktueller Struktur erzeugen / öffnen (Konsistenzprüfung) / anpassen (Verbesserungen)

        SQL_Dateiname = SQL_DB_Dateiname
        ' Without a passed access object, the one already set, or else the global one, stays in
        ' use.
        If SQL_Datenbank_Zugriff Is Nothing Then
        Else
            SQL_DB_Zugriff = SQL_Datenbank_Zugriff
        End If

        If File.Exists(SQL_Dateiname) = False Then                          ' neue Datenbank
            If Neue_Datenbank_erzeugen() Then
                ' The new file holds only the base tables, so this call takes it from version 1 to
                ' the latest version. Its result is not checked here.
                Datenbank_update(True, True, ctrlProgress, True)

                ' neue Version erstmalig in parameter speichern
                Try
                    ' A failure to store the program version is ignored, and the new database
                    ' stays usable without it.
                    SQL_DB_Zugriff_lokal.setParameter("DB_ErstelltMitProgrammversion", Assembly.GetExecutingAssembly.GetName.Version.ToString)
                Catch ex As Exception
                End Try
            End If

        Else                                                                ' bestehende Datenbank
            If CreateConnection() Then

                ' With Datenbankupdate_ggf_durchführen False, an existing file is only opened,
                ' checked and set up, never upgraded.
                If Datenbankupdate_ggf_durchführen Then

                    ' wenn zuletzt eine höhere Version mit dieser Datenbank gearbeitet hat, muss diese hier nicht aktualisiert werden
                    Dim DB_Parameter_Version_MIDEVO As String = SQL_DB_Zugriff_lokal.getParameter("Version_MIDEVO", "")
                    If DB_Parameter_Version_MIDEVO.Trim = "" OrElse Not (New Version(DB_Parameter_Version_MIDEVO) > Assembly.GetExecutingAssembly.GetName.Version) Then

                        ' für DA-Projekte wird kein Datenbank-Update durchgeführt
                        If String.IsNullOrEmpty(SQL_DB_Zugriff_lokal.getParameter("DortaNor", "")) Then  ' reguläres NorbeTia-Projekt
                            Datenbank_update(True, True, ctrlProgress, False, DB_Parameter_Version_MIDEVO)
                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' legt neue Tabellen in einer neuen Datenbank an
    ''' </summary>
    ''' <returns>Ergebnis der Neuanlage</returns>
    ''' <remarks>
    ''' wird verwendet in SQL_Datenbank.Init_Datenbank()
    ''' </remarks>
    Public Function Neue_Datenbank_erzeugen() As Boolean
        ' The base tables must keep their version-1 shape. Datenbank_update then adds LINIEN,
        ' BERECHNUNGEN.BEMERKUNG and the rest, and an ALTER for a column that already exists would
        ' make that step fail.
        Try
            If CreateConnection(True) Then

                Using ps As New SQLiteCommand(Me.SQL_Connection)

                    ' Tabelle Punkte
                    ps.CommandText = "CREATE TABLE PUNKTE(ID INTEGER PRIMARY KEY, PNR TEXT, SY TEXT, OA TEXT, ABM TEXT)"
                    ps.ExecuteNonQuery()
                    ' Index auf ID
                    ps.CommandText = "CREATE INDEX PUNKTE_IDX ON PUNKTE(ID)"
                    ps.ExecuteNonQuery()

                    ' Tabelle Lagen
                    ps.CommandText = "CREATE TABLE LAGEN(ID INTEGER PRIMARY KEY, PUNKT_ID INTEGER, LST TEXT, GST TEXT, KST TEXT, DES TEXT, Y NUMERIC, X NUMERIC, ALT INTEGER DEFAULT 0)"
                    ps.ExecuteNonQuery()
                    ' Index auf ID
                    ps.CommandText = "CREATE INDEX LAGEN_IDX ON LAGEN(ID)"
                    ps.ExecuteNonQuery()
                    ' Index auf Punkt-ID
                    ps.CommandText = "CREATE INDEX LAGEN_PID ON LAGEN(PUNKT_ID)"
                    ps.ExecuteNonQuery()

                    ' Tabelle Höhen
                    ps.CommandText = "CREATE TABLE HOEHEN(ID INTEGER PRIMARY KEY, PUNKT_ID INTEGER, HST TEXT, Z NUMERIC, ALT INTEGER DEFAULT 0)"
                    ps.ExecuteNonQuery()
                    ' Index auf ID
                    ps.CommandText = "CREATE INDEX HOEHEN_IDX ON HOEHEN(ID)"
                    ps.ExecuteNonQuery()
                    ' Index auf Punkt-ID
                    ps.CommandText = "CREATE INDEX HOEHEN_PID ON HOEHEN(PUNKT_ID)"
                    ps.ExecuteNonQuery()

                    ' Tabelle Parameter
                    ps.CommandText = "CREATE TABLE PARAMETER(ID INTEGER PRIMARY KEY, BEZ TEXT, WERT TEXT)"
                    ps.ExecuteNonQuery()
                    ' Index auf ID
                    ps.CommandText = "CREATE INDEX PARAMETER_IDX ON PARAMETER(ID)"
                    ps.ExecuteNonQuery()

                    ' Tabelle Berechnungen
                    ps.CommandText = "CREATE TABLE BERECHNUNGEN(ID INTEGER PRIMARY KEY, DATEI TEXT, TYP INTEGER, DATUM TEXT, AKTIV INTEGER, INFO INTEGER)"
                    ps.ExecuteNonQuery()
                    ' Index auf DATEI
                    ps.CommandText = "CREATE INDEX BERECHNUNGEN_DATEI ON BERECHNUNGEN(DATEI)"
                    ps.ExecuteNonQuery()

                    ' Tabelle Berechnungsschritt
                    ps.CommandText = "CREATE TABLE BERECHNUNGSSCHRITTE(ID INTEGER PRIMARY KEY, BERECHNUNG_ID INTEGER, TYP INTEGER, WERTE TEXT)"
                    ps.ExecuteNonQuery()
                    ' Index auf BERECHNUNG_ID
                    ps.CommandText = "CREATE INDEX BERECHNUNGSSCHRITTE_BERECHNUNG_ID ON BERECHNUNGSSCHRITTE(BERECHNUNG_ID)"
                    ps.ExecuteNonQuery()

                    ' Tabelle Lagestatis
                    ps.CommandText = "CREATE TABLE LAGESTATI(ID INTEGER PRIMARY KEY, LST TEXT, ABB_VORSCHRIFT NUMERIC, RECHTSWERT NUMERIC, HOEHE NUMERIC, ERDRADIUS NUMERIC, FEHLERGRENZE TEXT)"
                    ps.ExecuteNonQuery()

                End Using
            Else
                Return False
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Aufbau der neuen Datenbank fehlgeschlagen!")
            Return False
        End Try

        Return True
    End Function

End Class
