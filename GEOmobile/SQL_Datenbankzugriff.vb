' Reads and writes a project's SQLite tables through the connection held by the SQL_Datenbank
' passed to the constructor: points with their positions and heights, calculations and their
' steps, lines, labels, areas, status tables, parameters and axes. Each get method builds SQL
' text, logs it, opens a reader and hands it to a matching Build method. The Build method resolves
' column ordinals into instance fields and turns the rows into objects. Most write methods fill
' named command parameters whose names double as column names, let InsertDs or UpdateDs assemble
' the statement, and then call BACKUP_Projekt_sichern. Soft deletion through GELOESCHT, one
' explicit transaction per instance, an optional SQL log in the temp folder and a flag-driven data
' migration complete the class.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Public NotInheritable Class SQL_Datenbankzugriff
    ''' <summary>
    ''' The database object whose SQL_Connection every query uses unless a method accepts its own
    ''' connection. It also supplies SQL_Dateiname, from which the log file name is derived.
    ''' </summary>
    Private _SQL As SQL_Datenbank

    Public Sub New(SQL_Datenbank As SQL_Datenbank)
        _SQL = SQL_Datenbank
    End Sub

    ''' <summary>
    ''' The NULL-safe readers turn a NULL into the type's neutral value: empty string, 0, False or
    ''' Date.MinValue. Callers therefore cannot tell NULL from a stored zero or empty text. The
    ''' setters rely on this when they write NULL for zero or empty values, for example setLinie,
    ''' setBeschriftung and setPunkt.
    ''' </summary>
    Private Shared Function GetString(sqldatareader As SQLite.SQLiteDataReader, ColumnIndex As Integer) As String
        If sqldatareader.IsDBNull(ColumnIndex) Then
            Return String.Empty
        Else
            Return sqldatareader.GetString(ColumnIndex)
        End If
    End Function

    Private Shared Function GetInteger(sqldatareader As SQLite.SQLiteDataReader, ColumnIndex As Integer) As Integer
        If sqldatareader.IsDBNull(ColumnIndex) Then
            Return 0
        Else
            Return sqldatareader.GetInt32(ColumnIndex)
        End If
    End Function

    Private Shared Function GetDouble(sqldatareader As SQLite.SQLiteDataReader, ColumnIndex As Integer) As Double
        If sqldatareader.IsDBNull(ColumnIndex) Then
            Return 0
        Else
            Return sqldatareader.GetDouble(ColumnIndex)
        End If
    End Function

    Private Shared Function GetBoolean(sqldatareader As SQLite.SQLiteDataReader, ColumnIndex As Integer) As Boolean
        If sqldatareader.IsDBNull(ColumnIndex) Then
            Return False
        Else
            Return sqldatareader.GetBoolean(ColumnIndex)
        End If
    End Function

    ''' <summary>
    ''' Dates are stored as text, so the value is read as a trimmed string and parsed by
    ''' DateFromString instead of GetDateTime. NULL maps to Date.MinValue, the same value
    ''' getBerechnungsdatei_Übertragungsdatum returns when no row exists.
    ''' </summary>
    Private Shared Function GetDatum(sqldatareader As SQLite.SQLiteDataReader, ColumnIndex As Integer) As Date
        If sqldatareader.IsDBNull(ColumnIndex) Then
            Return Date.MinValue
        Else
            Return NorbeTia.Basis.Funktionen.DateFromString(GetString(sqldatareader, ColumnIndex).Trim)
        End If
    End Function

    ''' <summary>
    ''' Returns the log folder under the user temp path and creates it on first use. When the folder
    ''' already exists, each access deletes every file in it that was last written more than 31 days
    ''' ago. A file that cannot be deleted, for example one still open, is kept without notice.
    ''' Log(List) reads this property only when the database file name changes.
    ''' </summary>
    Private Shared ReadOnly Property Logpfad As String
        Get
            Dim neuwert As String
            neuwert = IO.Path.Combine(IO.Path.GetTempPath, "NorbeTia\Datenbank")
            If Not IO.Directory.Exists(neuwert) Then
                IO.Directory.CreateDirectory(neuwert)
            Else
                ' Only files directly in the folder are examined. LastWriteTime is compared with
                ' the current local time minus 31 days.
                For Each _file As String In IO.Directory.GetFiles(neuwert)
                    Dim fi As New IO.FileInfo(_file)
                    If fi.LastWriteTime < Now.AddDays(-31) Then
                        Try
                            IO.File.Delete(_file)
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If
            Return neuwert
        End Get
    End Property

    ''' <summary>
    ''' Cached column ordinals, one group per table; -1 means not yet resolved. On the first row,
    ''' each Build method resolves its group when the group's guard field (usually the ID ordinal)
    ''' is -1, then reuses it for every later reader of this instance. Those later readers must
    ''' therefore have the same column layout as the first one.
    ''' </summary>
    Private Ordinal_ID As Integer = -1
    Private Ordinal_PNR As Integer = -1
    Private Ordinal_SY As Integer = -1
    Private Ordinal_OA As Integer = -1
    Private Ordinal_ABM As Integer = -1

    ''' <summary>
    ''' The Lage and Höhe ordinals serve two layouts. BuildPunkte fills them from the joined query
    ''' using the aliases lagen_id, lagen_alt, hoehen_id and hoehen_alt, while BuildLagen and
    ''' BuildHöhen fill them from SELECT * using ID and ALT. BuildPunkte resets the guard fields
    ''' when it finishes, so the next caller resolves them again for its own layout.
    ''' </summary>
    Private Ordinal_Lage_ID As Integer = -1
    Private Ordinal_Lage_PUNKT_ID As Integer = -1
    Private Ordinal_Lage_LST As Integer = -1
    Private Ordinal_Lage_GST As Integer = -1
    Private Ordinal_Lage_KST As Integer = -1
    Private Ordinal_Lage_DES As Integer = -1
    Private Ordinal_Lage_Y As Integer = -1
    Private Ordinal_Lage_X As Integer = -1
    Private Ordinal_Lage_ALT As Integer = -1

    Private Ordinal_Höhe_ID As Integer = -1
    Private Ordinal_Höhe_PUNKT_ID As Integer = -1
    Private Ordinal_Höhe_HST As Integer = -1
    Private Ordinal_Höhe_Z As Integer = -1
    Private Ordinal_Höhe_ALT As Integer = -1

    Private Ordinal_Berechnungen_ID As Integer = -1
    Private Ordinal_Berechnungen_Datei As Integer = -1
    Private Ordinal_Berechnungen_Typ As Integer = -1
    Private Ordinal_Berechnungen_Datum As Integer = -1
    Private Ordinal_Berechnungen_Aktiv As Integer = -1
    Private Ordinal_Berechnungen_Info As Integer = -1
    Private Ordinal_Berechnungen_Bemerkung As Integer = -1
    Private Ordinal_Berechnungen_Geloescht As Integer = -1
    Private Ordinal_Berechnungen_Geloescht_Datum As Integer = -1

    Private Ordinal_Berechnungsschritt_ID As Integer = -1
    Private Ordinal_Berechnungsschritt_BerechnungID As Integer = -1
    Private Ordinal_Berechnungsschritt_Typ As Integer = -1
    Private Ordinal_Berechnungsschritt_Werte As Integer = -1
    Private Ordinal_Berechnungsschritt_Geloescht As Integer = -1
    Private Ordinal_Berechnungsschritt_Geloescht_Datum As Integer = -1

    Private Ordinal_LST_ID As Integer = -1
    Private Ordinal_LST_LST As Integer = -1
    Private Ordinal_LST_AbbVorschrift As Integer = -1
    Private Ordinal_LST_Rechtswert As Integer = -1
    Private Ordinal_LST_Höhe As Integer = -1
    Private Ordinal_LST_Erdradius As Integer = -1
    Private Ordinal_LST_Fehlergrenze As Integer = -1

    Private Ordinal_HST_ID As Integer = -1
    Private Ordinal_HST_HST As Integer = -1
    Private Ordinal_HST_Bezeichner As Integer = -1
    Private Ordinal_HST_Undulationstabelle As Integer = -1

    Private Ordinal_Linien_ID As Integer = -1
    Private Ordinal_Linien_PNR1 As Integer = -1
    Private Ordinal_Linien_PNR2 As Integer = -1
    Private Ordinal_Linien_Radius As Integer = -1
    Private Ordinal_Linien_Art As Integer = -1
    Private Ordinal_Linien_Manuell As Integer = -1

    Private Ordinal_Beschriftungen_ID As Integer = -1
    Private Ordinal_Beschriftungen_Text As Integer = -1
    Private Ordinal_Beschriftungen_Art As Integer = -1
    Private Ordinal_Beschriftungen_Y As Integer = -1
    Private Ordinal_Beschriftungen_X As Integer = -1
    Private Ordinal_Beschriftungen_Winkel As Integer = -1
    Private Ordinal_Beschriftungen_Y_Ziel As Integer = -1
    Private Ordinal_Beschriftungen_X_Ziel As Integer = -1

    Private Ordinal_Flächen_ID As Integer = -1
    Private Ordinal_Flächen_Art As Integer = -1
    Private Ordinal_Flächen_YX As Integer = -1

    Private Ordinal_Achsen_ID As Integer = -1
    Private Ordinal_Achsen_Datei As Integer = -1
    Private Ordinal_Achsen_PNR_A As Integer = -1
    Private Ordinal_Achsen_PNR_E As Integer = -1
    Private Ordinal_Achsen_PNR_A_ist_alt As Integer = -1
    Private Ordinal_Achsen_PNR_E_ist_alt As Integer = -1
    Private Ordinal_Achsen_Soll_X As Integer = -1
    Private Ordinal_Achsen_Soll_Y As Integer = -1
    Private Ordinal_Achsen_Soll_Z As Integer = -1
    Private Ordinal_Achsen_Mass_A As Integer = -1
    Private Ordinal_Achsen_Mass_E As Integer = -1

    Private Const Trennzeichen As Char = "@"c

    ''' <summary>
    ''' Log state kept across calls: the database file the log belongs to, the log file path, and a
    ''' stream plus writer. The stream stays open between writes until the database file name
    ''' changes or LogFileStream_Schließen is called.
    ''' </summary>
    Private _Log_letzter_Datenbankdateiname As String = Nothing
    Private _Logdateiname As String = Nothing
    Private _LogFileStream As FileStream = Nothing
    Private _LogStreamWriter As StreamWriter = Nothing
    ''' <summary>
    ''' Logging is on only when the INI value SQL_Log is exactly "1". The single statement is
    ''' wrapped in a new list so that the list overload does all the writing.
    ''' </summary>
    Private Sub Log(CommandText As String)
        If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) = "1" Then
            Dim _liste As New List(Of String)
            _liste.Add(CommandText)
            Log(_liste)
        End If
    End Sub

    ''' <summary>
    ''' Closes the writer before its underlying stream and clears both fields, so the next Log call
    ''' reopens the file in append mode. While SQL_Log is not "1" it does nothing, and any error
    ''' only breaks into an attached debugger.
    ''' </summary>
    Public Sub LogFileStream_Schließen()
        Try
            If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) <> "1" Then
                Exit Sub
            End If

            If _LogStreamWriter IsNot Nothing Then
                _LogStreamWriter.Close()
                _LogStreamWriter.Dispose()
                _LogStreamWriter = Nothing
            End If

            If _LogFileStream IsNot Nothing Then
                _LogFileStream.Close()
                _LogFileStream.Dispose()
                _LogFileStream = Nothing
            End If
        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a batch of lines to the current database's log file, all with one shared timestamp
    ''' prefix. Every failure is swallowed and only breaks into an attached debugger, so logging
    ''' never aborts the database operation that called it.
    ''' </summary>
    Private Sub Log(CommandText As List(Of String))
        Try
            If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) <> "1" Then
                Exit Sub
            End If

            If _SQL Is Nothing Then Exit Sub

            ' On the first call, and whenever the database file changes, the log name is derived
            ' from the database file name: upper-cased, "_TMP.DB" removed, extension stripped,
            ' ".dblog" appended. "proj_tmp.db" gives "PROJ", and "proj.db" gives "PROJ.DB" and
            ' then "PROJ", so a temporary copy and its project share "PROJ.dblog". The old stream
            ' is closed and a marker line is inserted at the head of the caller's list.
            If _Log_letzter_Datenbankdateiname <> _SQL.SQL_Dateiname Then
                _Logdateiname = Path.Combine(Logpfad, String.Concat(Path.GetFileNameWithoutExtension(Path.GetFileName(_SQL.SQL_Dateiname).ToUpper.Replace("_tmp.db".ToUpper, String.Empty)), ".dblog"))
                _Log_letzter_Datenbankdateiname = _SQL.SQL_Dateiname
                LogFileStream_Schließen()
                CommandText.Insert(0, "### Datenbank geöffnet")
            End If
            If _Logdateiname Is Nothing Then Exit Sub
            ' The stream opens lazily in append mode with FileShare.ReadWrite, so the file can be
            ' read while it is held open. AutoFlush pushes every written line to the file at once.
            If _LogFileStream Is Nothing Then
                _LogFileStream = New FileStream(_Logdateiname, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                _LogStreamWriter = New StreamWriter(_LogFileStream, Encoding.Default)
                _LogStreamWriter.AutoFlush = True
            End If
            ' The prefix "dd.MM.yyyy HH:mm:ss.fff: " is built by hand, with the milliseconds
            ' left-padded to three digits; 7 ms becomes "007".
            Dim _prefix As String = String.Concat(Now.ToString("dd.MM.yyyy HH:mm:ss"), ".", Now.Millisecond.ToString.PadLeft(3, "0"c), ": ")
            For Each _commandtext As String In CommandText
                If _commandtext Is Nothing Then Continue For
                ' Statements beginning with the upper-case word SELECT are left out, so the log
                ' records changes rather than reads. Nothing entries are skipped.
                If _commandtext.StartsWith("SELECT") Then Continue For
                _LogStreamWriter.WriteLine(_prefix & _commandtext)
            Next
        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Loads points with all their positions and heights in one joined query, optionally narrowed
    ''' by a Punktfilter. A caller may pass another connection. Any error is shown through
    ''' Fehlerdialog, and the method then returns an empty list instead of throwing, because
    ''' PunktListe is only replaced once BuildPunkte has finished.
    ''' </summary>
    Public Function getPunkte(Optional Filter As Punktfilter = Nothing, Optional SQLConnection As SQLiteConnection = Nothing) As List(Of Punkt)
        Dim PunktListe As New List(Of Punkt)
        Dim PunktIDs_Filterbedingungen_erfüllt As HashSet(Of Integer) = Nothing ' Punktlisten, die Beziehung zwischen ID und den Punktcodes wird hier hergestellt
        Try
            ' Without an explicit connection the instance's SQL_Connection is used. The connection
            ' is passed on, so the filter sub-queries read the same database.
            If SQLConnection Is Nothing Then SQLConnection = _SQL.SQL_Connection

            ' Both joins are LEFT joins, so a point without heights or positions still yields one
            ' row with NULLs there. A point with h heights and l positions yields
            ' max(h,1)×max(l,1) rows, which BuildPunkte folds back into one Punkt. The aliases
            ' separate the ID and ALT columns that HOEHEN and LAGEN both contain.
            Using cmd As New SQLiteCommand("SELECT PUNKTE.*, HOEHEN.*, LAGEN.* , HOEHEN.ID AS hoehen_id, LAGEN.ID AS lagen_id , hoehen.alt as hoehen_alt, lagen.alt as lagen_alt FROM PUNKTE LEFT JOIN hoehen on punkte.id = hoehen.PUNKT_ID " &
                                           "LEFT JOIN lagen on punkte.id = lagen.PUNKT_ID ", SQLConnection)

                ' Point columns (PNR, SY, OA, ABM) are filtered in SQL here, while position and
                ' height status conditions are evaluated separately into an ID set. A WHERE on the
                ' joined LAGEN or HOEHEN columns would also remove the non-matching positions and
                ' heights from the points that are kept.
                If Filter IsNot Nothing Then
                    cmd.CommandText &= " " & BuildFilterString_Punkt(Filter)
                    ' Punktlisten bei Bedarf filtern (nach Lagestatus und/oder Höhenstatus)
                    PunktIDs_Filterbedingungen_erfüllt = Filter_Punktliste_Filterbedingungen_erfüllt(Filter, SQLConnection)
                End If
                ' The numeric cast sorts "2" before "10", and it has to follow the WHERE text.
                ' BuildPunkte needs all rows of one point to arrive one after another. That holds
                ' as long as no two points share the same numeric PNR value.
                cmd.CommandText &= " ORDER BY CAST(PUNKTE.PNR AS NUMERIC)"
                Log(cmd.CommandText)
                Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                    ' BuildPunkte reads the reader from its first row. The filter set decides
                    ' which point IDs are kept; it is Nothing when there is no position or height
                    ' condition.
                    PunktListe = BuildPunkte(sqldatareader, PunktIDs_Filterbedingungen_erfüllt)
                End Using
            End Using
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Laden der Punktdaten (Datenbank)!")
        End Try
        ' The ID set is only needed inside BuildPunkte. It is cleared after the reader has been
        ' closed, whether loading succeeded or not.
        If PunktIDs_Filterbedingungen_erfüllt IsNot Nothing Then
            ' Filterliste freigeben
            PunktIDs_Filterbedingungen_erfüllt.Clear()
        End If
        Return PunktListe
    End Function

    ''' <summary>
    ''' Folds the joined rows into Punkt objects: a new point starts whenever the ID differs from
    ''' the previous row's ID, and the finished previous point is appended at that moment. With a
    ''' filter set, points whose ID is not in it are skipped. Nothing means no filtering, while an
    ''' empty set drops every point.
    ''' </summary>
    Public Function BuildPunkte(ByRef sqldatareader As SQLiteDataReader, Optional ByVal PunktIDs_Filterbedingungen_erfüllt As HashSet(Of Integer) = Nothing) As List(Of Punkt)
        Dim PunktListe As New List(Of Punkt)
        ' lastID starts at -1, so the first row always opens a new point.
        Dim lastID As Integer = -1
        Dim AktuellerPunkt As Punkt = Nothing
        If sqldatareader.Read Then
            ' Ordinal_ID guards the whole joined layout. "PUNKT_ID" exists in both joined tables
            ' and is resolved to one ordinal for both groups, but this method takes Punkt_ID from
            ' lastID instead of reading that column.
            If Ordinal_ID = -1 Then
                Ordinal_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_PNR = sqldatareader.GetOrdinal("PNR")
                Ordinal_SY = sqldatareader.GetOrdinal("SY")
                Ordinal_OA = sqldatareader.GetOrdinal("OA")
                Ordinal_ABM = sqldatareader.GetOrdinal("ABM")

                Ordinal_Lage_ID = sqldatareader.GetOrdinal("lagen_id")
                Ordinal_Lage_PUNKT_ID = sqldatareader.GetOrdinal("PUNKT_ID")
                Ordinal_Lage_LST = sqldatareader.GetOrdinal("LST")
                Ordinal_Lage_GST = sqldatareader.GetOrdinal("GST")
                Ordinal_Lage_KST = sqldatareader.GetOrdinal("KST")
                Ordinal_Lage_DES = sqldatareader.GetOrdinal("DES")
                Ordinal_Lage_Y = sqldatareader.GetOrdinal("Y")
                Ordinal_Lage_X = sqldatareader.GetOrdinal("X")
                Ordinal_Lage_ALT = sqldatareader.GetOrdinal("lagen_alt")

                Ordinal_Höhe_ID = sqldatareader.GetOrdinal("hoehen_id")
                Ordinal_Höhe_PUNKT_ID = sqldatareader.GetOrdinal("PUNKT_ID")
                Ordinal_Höhe_HST = sqldatareader.GetOrdinal("HST")
                Ordinal_Höhe_Z = sqldatareader.GetOrdinal("Z")
                Ordinal_Höhe_ALT = sqldatareader.GetOrdinal("hoehen_alt")
            End If

            Do
                Try
                    ' lade die Punkte
                    Dim ID As Integer = GetInteger(sqldatareader, Ordinal_ID)
                    If lastID <> ID Then
                        lastID = ID
                        If AktuellerPunkt IsNot Nothing Then PunktListe.Add(AktuellerPunkt)
                        ' Prüfen, ob Punkt für die Anzeige benötigt wird. Wenn PunktIDs_Filterbedingungen_erfüllt belegt, dann
                        ' enthält diese Liste die IDs der Punkte, die nach dem Filtern in der Liste angezeigt werden sollen.
                        ' Nur wenn Punktliste gesetzt ist und die ID dort NICHT enthalten ist, soll der Punkt weggelassen werden!
                        If PunktIDs_Filterbedingungen_erfüllt IsNot Nothing AndAlso
                            Not PunktIDs_Filterbedingungen_erfüllt.Contains(ID) Then
                            ' AktuellerPunkt becomes Nothing, so the remaining rows of the skipped
                            ' point fall through the check below. Continue Do jumps to the Loop
                            ' While test, which reads the next row.
                            AktuellerPunkt = Nothing
                            Continue Do
                        End If
                        ' A new Punkt is filled from the point columns of the first row of its
                        ' group. Later rows of the same group only add heights and positions.
                        AktuellerPunkt = New Punkt
                        With AktuellerPunkt
                            .Lagen.Clear()
                            .ID = ID
                            .Punktnummer = GetString(sqldatareader, Ordinal_PNR)
                            .Symbolcode = GetString(sqldatareader, Ordinal_SY)
                            .ALKIS_Objektart = GetString(sqldatareader, Ordinal_OA)
                            .ALKIS_Abmarkung = GetString(sqldatareader, Ordinal_ABM)
                        End With
                    End If
                    If AktuellerPunkt Is Nothing Then Continue Do
                    ' Punkt(e) wurde(n) geladen, jetzt Höhe(n) laden, falls vorhanden
                    If Not sqldatareader.IsDBNull(Ordinal_Höhe_ID) Then
                        ' The join repeats each height once per position of the point, so a height
                        ' is added only when its ID is not yet in the list. With 2 heights and 3
                        ' positions, the 6 rows give 2 heights and 3 positions.
                        Dim HöhenID As Integer = GetInteger(sqldatareader, Ordinal_Höhe_ID)
                        Dim Höhe_vorhanden As Boolean = False
                        For i As Integer = 0 To AktuellerPunkt.Höhen.Count - 1
                            If AktuellerPunkt.Höhen(i).ID = HöhenID Then
                                Höhe_vorhanden = True
                                Exit For
                            End If
                        Next

                        If Not Höhe_vorhanden Then
                            Dim neueHöhe As New Höhe
                            neueHöhe.ID = HöhenID
                            ' The owning point's ID comes from the current group rather than from
                            ' the joined PUNKT_ID column.
                            neueHöhe.Punkt_ID = lastID
                            neueHöhe.Höhenstatus = GetString(sqldatareader, Ordinal_Höhe_HST)
                            neueHöhe.cs = GetDouble(sqldatareader, Ordinal_Höhe_Z)
                            neueHöhe.ist_Alt_Höhe = GetBoolean(sqldatareader, Ordinal_Höhe_ALT)
                            AktuellerPunkt.Höhen.Add(neueHöhe)
                        End If
                    End If
                    ' Lage(n) laden, falls vorhanden
                    If Not sqldatareader.IsDBNull(Ordinal_Lage_ID) Then
                        ' A NULL lagen_id means the LEFT JOIN found no position. Otherwise
                        ' positions are deduplicated by ID, just like heights, because each
                        ' repeats once per height of the point.
                        Dim LagenID As Integer = GetInteger(sqldatareader, Ordinal_Lage_ID)
                        Dim Lage_vorhanden As Boolean = False
                        For i As Integer = 0 To AktuellerPunkt.Lagen.Count - 1
                            If AktuellerPunkt.Lagen(i).ID = LagenID Then
                                Lage_vorhanden = True
                                Exit For
                            End If
                        Next
                        If Not Lage_vorhanden Then
                            Dim neueLage As New Lage
                            neueLage.ID = LagenID
                            neueLage.Punkt_ID = lastID
                            neueLage.Lagestatus = GetString(sqldatareader, Ordinal_Lage_LST)
                            neueLage.ALKIS_Genauigkeitsstufe = GetString(sqldatareader, Ordinal_Lage_GST)
                            neueLage.ALKIS_Koordinatenstatus = GetString(sqldatareader, Ordinal_Lage_KST)
                            neueLage.ALKIS_Description = GetString(sqldatareader, Ordinal_Lage_DES)
                            neueLage.Y = GetDouble(sqldatareader, Ordinal_Lage_Y)
                            neueLage.X = GetDouble(sqldatareader, Ordinal_Lage_X)
                            neueLage.ist_Alt_Lage = GetBoolean(sqldatareader, Ordinal_Lage_ALT)
                            AktuellerPunkt.Lagen.Add(neueLage)
                        End If
                    End If
                Catch ex As Exception
                    ' A failing row breaks into an attached debugger, and loading then continues
                    ' with the next row. Without a debugger the exception propagates to the
                    ' caller; getPunkte reports it through Fehlerdialog.
                    If Debugger.IsAttached Then
                        Debugger.Break()
                    Else
                        Throw
                    End If
                End Try
            Loop While sqldatareader.Read()
        End If

        ' The last point has no following ID change that would append it, so it is added here
        ' after the same filter test.
        If AktuellerPunkt IsNot Nothing Then
            If PunktIDs_Filterbedingungen_erfüllt IsNot Nothing Then
                If PunktIDs_Filterbedingungen_erfüllt.Contains(AktuellerPunkt.ID) Then
                    PunktListe.Add(AktuellerPunkt)
                End If
            Else
                PunktListe.Add(AktuellerPunkt)
            End If
        End If
        ' The guard ordinals are reset so that the next BuildPunkte, BuildLagen or BuildHöhen call
        ' resolves its ordinals again from its own column layout instead of using the joined
        ' query's aliases.
        Ordinal_ID = -1
        Ordinal_Lage_ID = -1
        Ordinal_Höhe_ID = -1
        Return PunktListe
    End Function

    ''' <summary>
    ''' Builds the WHERE text for the point columns. Every condition goes through
    ''' Filterbedingung_hinzu, so the result is either empty or starts with " WHERE ". Values are
    ''' embedded as literals escaped by SQL_Text.
    ''' </summary>
    Private Shared Function BuildFilterString_Punkt(Filter As Punktfilter) As String
        Dim _where As String = ""
        ' With only a start number, exact mode matches the number and its dotted sub-numbers: "12"
        ' finds "12" and "12.3" but not "123". Otherwise '%' is stripped and the number may be a
        ' suffix: "12" also finds "112" and "5.12", and through the second pattern "112.3".
        If Filter.PNR_bis = "" Then
            If Filter.PNR_von <> "" Then
                Dim _pnr As String = Filter.PNR_von.Trim
                If Filter.genaue_Entsprechung Then
                    Filterbedingung_hinzu(_where, "(PNR = '" & SQL_Text(_pnr) & "' OR PNR LIKE '" & SQL_Text(_pnr) & ".%')")
                Else
                    _pnr = _pnr.Replace("%", "")
                    Filterbedingung_hinzu(_where, "(PNR LIKE('%" & SQL_Text(_pnr) & "') OR PNR LIKE('%" & SQL_Text(_pnr) & ".%'))")
                End If
            End If
        Else
            ' A range is applied only when both bounds are numeric after trimming and removing
            ' '%'. A decimal comma becomes a dot for SQL, so "100" and "200,5" give >= 100 and <=
            ' 200.5. If either bound is not numeric, no PNR condition is added at all.
            Dim _pnr_von As String = Filter.PNR_von.Trim.Replace("%", "")
            Dim _pnr_bis As String = Filter.PNR_bis.Trim.Replace("%", "")
            If IsNumeric(_pnr_von) AndAlso IsNumeric(_pnr_bis) Then
                Filterbedingung_hinzu(_where, "CAST(PNR AS NUMERIC) >= " & _pnr_von.Replace(",", "."))
                Filterbedingung_hinzu(_where, "CAST(PNR AS NUMERIC) <= " & _pnr_bis.Replace(",", "."))
            End If
        End If
        ' In exact mode the condition is added even for an empty field, and empty then means "no
        ' value": the clause matches '' as well as NULL, since setPunkt stores empty codes as
        ' NULL. In the other mode the value is wrapped in '%' for a contains-match, so "AB"
        ' becomes "%AB%".
        If Filter.SY <> "" OrElse Filter.genaue_Entsprechung Then
            Dim _SY As String = Filter.SY
            If Not Filter.genaue_Entsprechung Then
                If Not _SY.Trim.StartsWith("%") Then _SY = "%" & _SY
                If Not _SY.Trim.EndsWith("%") Then _SY = _SY & "%"
            End If
            If Filter.genaue_Entsprechung AndAlso _SY = String.Empty Then
                Filterbedingung_hinzu(_where, "(SY = '' OR SY IS NULL)")
            Else
                Filterbedingung_hinzu(_where, "SY LIKE('" & SQL_Text(_SY) & "')")
            End If
        End If
        ' Same rules as for SY, applied to the OA column.
        If Filter.OA <> "" OrElse Filter.genaue_Entsprechung Then
            Dim _OA As String = Filter.OA
            If Not Filter.genaue_Entsprechung Then
                If Not _OA.Trim.StartsWith("%") Then _OA = "%" & _OA
                If Not _OA.Trim.EndsWith("%") Then _OA = _OA & "%"
            End If
            If Filter.genaue_Entsprechung AndAlso _OA = String.Empty Then
                Filterbedingung_hinzu(_where, "(OA = '' OR OA IS NULL)")
            Else
                Filterbedingung_hinzu(_where, "OA LIKE('" & SQL_Text(_OA) & "')")
            End If
        End If
        ' Same rules as for SY, applied to the ABM column.
        If Filter.ABM <> "" OrElse Filter.genaue_Entsprechung Then
            Dim _ABM As String = Filter.ABM
            If Not Filter.genaue_Entsprechung Then
                If Not _ABM.Trim.StartsWith("%") Then _ABM = "%" & _ABM
                If Not _ABM.Trim.EndsWith("%") Then _ABM = _ABM & "%"
            End If
            If Filter.genaue_Entsprechung AndAlso _ABM = String.Empty Then
                Filterbedingung_hinzu(_where, "(ABM = '' OR ABM IS NULL)")
            Else
                Filterbedingung_hinzu(_where, "ABM LIKE('" & SQL_Text(_ABM) & "')")
            End If
        End If
        Return _where
    End Function

    ''' <summary>
    ''' Builds the WHERE text that is run against LAGEN alone. Unlike GST, KST and DES, the LST
    ''' condition is only added when a status text is given, even in exact mode. In exact mode the
    ''' LIKE pattern has no added wildcards, so the whole value is compared, with SQLite's LIKE
    ''' ignoring ASCII case.
    ''' </summary>
    Private Shared Function BuildFilterString_Lage(Filter As Punktfilter) As String
        Dim _where As String = ""
        If Filter.LST <> "" Then
            Dim _LST As String = Filter.LST
            If Not Filter.genaue_Entsprechung Then
                If Not _LST.Trim.StartsWith("%") Then _LST = "%" & _LST
                If Not _LST.Trim.EndsWith("%") Then _LST = _LST & "%"
            End If
            Filterbedingung_hinzu(_where, "LST LIKE('" & SQL_Text(_LST) & "')")
        End If
        If Filter.GST <> "" OrElse Filter.genaue_Entsprechung Then
            Dim _GST As String = Filter.GST
            If Not Filter.genaue_Entsprechung Then
                If Not _GST.Trim.StartsWith("%") Then _GST = "%" & _GST
                If Not _GST.Trim.EndsWith("%") Then _GST = _GST & "%"
            End If
            If Filter.genaue_Entsprechung AndAlso _GST = String.Empty Then
                Filterbedingung_hinzu(_where, "(GST = '' OR GST IS NULL)")
            Else
                Filterbedingung_hinzu(_where, "GST LIKE('" & SQL_Text(_GST) & "')")
            End If
        End If
        If Filter.KST <> "" OrElse Filter.genaue_Entsprechung Then
            Dim _KST As String = Filter.KST
            If Not Filter.genaue_Entsprechung Then
                If Not _KST.Trim.StartsWith("%") Then _KST = "%" & _KST
                If Not _KST.Trim.EndsWith("%") Then _KST = _KST & "%"
            End If
            If Filter.genaue_Entsprechung AndAlso _KST = String.Empty Then
                Filterbedingung_hinzu(_where, "(KST = '' OR KST IS NULL)")
            Else
                Filterbedingung_hinzu(_where, "KST LIKE('" & SQL_Text(_KST) & "')")
            End If
        End If
        If Filter.DES <> "" OrElse Filter.genaue_Entsprechung Then
            Dim _DES As String = Filter.DES
            If Not Filter.genaue_Entsprechung Then
                If Not _DES.Trim.StartsWith("%") Then _DES = "%" & _DES
                If Not _DES.Trim.EndsWith("%") Then _DES = _DES & "%"
            End If
            If Filter.genaue_Entsprechung AndAlso _DES = String.Empty Then
                Filterbedingung_hinzu(_where, "(DES = '' OR DES IS NULL)")
            Else
                Filterbedingung_hinzu(_where, "DES LIKE('" & SQL_Text(_DES) & "')")
            End If
        End If
        ' 05.09.2019 LST=PK-Filter
        If Filter.nur_aktuelle_LSTs Then
            ' Restricts positions to the current project status Parameter.LST or any of the
            ' optional ones. The OR list is wrapped in parentheses so that it combines with the
            ' other conditions through AND, giving for example "(LST = 'A' OR LST = 'B')".
            Dim _sql As String = "LST = '" & SQL_Text(Parameter.LST) & "'"
            If Parameter.optionale_LSTs_als_Liste.Count > 0 Then
                For i As Integer = 0 To Parameter.optionale_LSTs_als_Liste.Count - 1
                    _sql &= " OR LST = '" & SQL_Text(Parameter.optionale_LSTs_als_Liste(i)) & "'"
                Next
            End If
            Filterbedingung_hinzu(_where, "(" & _sql & ")")
        End If

        Return _where
    End Function

    ''' <summary>
    ''' Only the height status can be filtered. An empty HST adds nothing, so exact mode never
    ''' restricts heights to an empty status.
    ''' </summary>
    Private Shared Function BuildFilterString_Höhe(Filter As Punktfilter) As String
        Dim _where As String = ""
        If Filter.HST <> "" Then
            Dim _HST As String = Filter.HST
            If Not Filter.genaue_Entsprechung Then
                If Not _HST.Trim.StartsWith("%") Then _HST = "%" & _HST
                If Not _HST.Trim.EndsWith("%") Then _HST = _HST & "%"
            End If
            Filterbedingung_hinzu(_where, "HST LIKE('" & SQL_Text(_HST) & "')")
        End If
        Return _where
    End Function

    ''' <summary>
    ''' Joins conditions: the first one gets " WHERE " in front and every later one " AND ". Two
    ''' calls with a and b give " WHERE a AND b".
    ''' </summary>
    Private Shared Sub Filterbedingung_hinzu(ByRef SQL As String, ByVal Bedingung As String)
        If SQL.Length = 0 Then
            SQL &= " WHERE "
        Else
            SQL &= " AND "
        End If
        SQL &= Bedingung
    End Sub

    ''' <summary>
    ''' Ermittelt die IDs der Punkte, deren Lagen und Höhen die gefilterten Lagestati und/oder Höhenstati erfüllen.
    ''' Gibt Nothing zurück, wenn weder Lage- noch Höhenfilter definiert sind.
    ''' </summary>
    ''' <param name="Filter"></param>
    ''' <returns></returns>
    Private Function Filter_Punktliste_Filterbedingungen_erfüllt(Filter As Punktfilter, SQLConnection As SQLiteConnection) As HashSet(Of Integer)
        ' Nothing means there is no position or height condition, which BuildPunkte treats as
        ' "keep all", while an empty set means no point qualifies. A side without a condition is
        ' replaced by all point IDs, so the intersection reduces to the other side: positions
        ' matching {1,2,5} with no height filter yield {1,2,5}. With both filters, a point needs
        ' at least one matching position and at least one matching height, not necessarily related
        ' to each other.
        Dim Filtertreffer_PunktIDs As New HashSet(Of Integer)()
        Dim PunktIDs_Filterbedingungen_erfüllt_Lage As New HashSet(Of Integer)()
        Dim PunktIDs_Filterbedingungen_erfüllt_Höhe As New HashSet(Of Integer)()
        Dim _whereClause_Lage As String = BuildFilterString_Lage(Filter)
        Dim _whereClause_Höhe As String = BuildFilterString_Höhe(Filter)
        If _whereClause_Lage = "" AndAlso _whereClause_Höhe = "" Then
            ' keine Filterbedingung Lage / Höhe definiert -> es können alle Punkt-IDs angezeigt werden
            Return Nothing
        End If
        ' This queries the connection that getPunkte was given.
        Using cmd As New SQLiteCommand(SQLConnection)
            If _whereClause_Lage <> "" Then
                ' Lagefilter definiert
                cmd.CommandText = "SELECT DISTINCT(PUNKT_ID) FROM LAGEN " & _whereClause_Lage
            Else
                ' Lagefilter nicht definiert
                cmd.CommandText = "SELECT DISTINCT(ID) FROM PUNKTE"
            End If
            Log(cmd.CommandText)
            Using dat As SQLiteDataReader = cmd.ExecuteReader
                While dat.Read
                    ' Column 0 holds PUNKT_ID or ID depending on which query ran; a NULL would be
                    ' stored as 0.
                    Dim lageID As Integer = GetInteger(dat, 0)
                    PunktIDs_Filterbedingungen_erfüllt_Lage.Add(lageID)
                End While
            End Using
        End Using
        Using cmd As New SQLiteCommand(SQLConnection)
            If _whereClause_Höhe <> "" Then
                ' Höhenfilter definiert
                cmd.CommandText = "SELECT DISTINCT(PUNKT_ID) FROM HOEHEN " & _whereClause_Höhe
            Else
                ' Höhenfilter nicht definiert
                cmd.CommandText = "SELECT DISTINCT(ID) FROM PUNKTE"
            End If
            Log(cmd.CommandText)
            Using dat As SQLiteDataReader = cmd.ExecuteReader
                While dat.Read
                    Dim hoeheID As Integer = GetInteger(dat, 0)
                    PunktIDs_Filterbedingungen_erfüllt_Höhe.Add(hoeheID)
                End While
            End Using
        End Using
        ' Intersection of both sets. The helper sets are cleared before the result is returned.
        For Each _ID As Integer In PunktIDs_Filterbedingungen_erfüllt_Lage
            If PunktIDs_Filterbedingungen_erfüllt_Höhe.Contains(_ID) Then
                Filtertreffer_PunktIDs.Add(_ID)
            End If
        Next
        PunktIDs_Filterbedingungen_erfüllt_Lage.Clear()
        PunktIDs_Filterbedingungen_erfüllt_Höhe.Clear()
        Return Filtertreffer_PunktIDs
    End Function

#Region "Lagen"
    ''' <summary>
    ''' With the default -1 all positions are returned in table order. For one point they are sorted
    ''' by ALT descending, so rows flagged as old come first. The ID is embedded directly into the
    ''' SQL text.
    ''' </summary>
    Public Function getLagen(Optional Punkt_ID As Integer = -1) As List(Of Lage)
        Using cmd As New SQLiteCommand("SELECT * FROM LAGEN " & If(Punkt_ID = -1, "", "WHERE PUNKT_ID = " & Punkt_ID & " ORDER BY ALT DESC"), _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildLagen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads a SELECT * over LAGEN. Ordinal_Lage_ID is the guard, and BuildPunkte resets it, so
    ''' after a point load the ordinals are looked up again from ID and ALT. An empty reader gives
    ''' an empty list.
    ''' </summary>
    Public Function BuildLagen(sqldatareader As SQLiteDataReader) As List(Of Lage)
        Dim Lagen As New List(Of Lage)
        If sqldatareader.Read Then
            If Ordinal_Lage_ID = -1 Then
                Ordinal_Lage_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Lage_PUNKT_ID = sqldatareader.GetOrdinal("PUNKT_ID")
                Ordinal_Lage_LST = sqldatareader.GetOrdinal("LST")
                Ordinal_Lage_GST = sqldatareader.GetOrdinal("GST")
                Ordinal_Lage_KST = sqldatareader.GetOrdinal("KST")
                Ordinal_Lage_DES = sqldatareader.GetOrdinal("DES")
                Ordinal_Lage_Y = sqldatareader.GetOrdinal("Y")
                Ordinal_Lage_X = sqldatareader.GetOrdinal("X")
                Ordinal_Lage_ALT = sqldatareader.GetOrdinal("ALT")
            End If

            Do
                Dim neueLage As New Lage

                neueLage.ID = GetInteger(sqldatareader, Ordinal_Lage_ID)
                neueLage.Punkt_ID = GetInteger(sqldatareader, Ordinal_Lage_PUNKT_ID)
                neueLage.Lagestatus = GetString(sqldatareader, Ordinal_Lage_LST)
                neueLage.ALKIS_Genauigkeitsstufe = GetString(sqldatareader, Ordinal_Lage_GST)
                neueLage.ALKIS_Koordinatenstatus = GetString(sqldatareader, Ordinal_Lage_KST)
                neueLage.ALKIS_Description = GetString(sqldatareader, Ordinal_Lage_DES)
                neueLage.Y = GetDouble(sqldatareader, Ordinal_Lage_Y)
                neueLage.X = GetDouble(sqldatareader, Ordinal_Lage_X)
                neueLage.ist_Alt_Lage = GetBoolean(sqldatareader, Ordinal_Lage_ALT)
                Lagen.Add(neueLage)
            Loop While sqldatareader.Read()
        End If
        Return Lagen
    End Function
#End Region

#Region "Höhen"
    ''' <summary>
    ''' Same scheme as getLagen for HOEHEN: -1 loads every height, otherwise one point's heights
    ''' with old rows first.
    ''' </summary>
    Public Function getHöhen(Optional Punkt_ID As Integer = -1) As List(Of Höhe)
        Using cmd As New SQLiteCommand("SELECT * FROM HOEHEN " & If(Punkt_ID = -1, "", "WHERE PUNKT_ID = " & Punkt_ID & " ORDER BY ALT DESC"), _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildHöhen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counterpart of BuildLagen for heights: Z goes into cs, and the guard is Ordinal_Höhe_ID,
    ''' which BuildPunkte also resets.
    ''' </summary>
    Public Function BuildHöhen(sqldatareader As SQLiteDataReader) As List(Of Höhe)
        Dim Höhen As New List(Of Höhe)
        ' Daten lesen und in Höhenliste schreiben
        If sqldatareader.Read Then
            If Ordinal_Höhe_ID = -1 Then
                Ordinal_Höhe_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Höhe_PUNKT_ID = sqldatareader.GetOrdinal("PUNKT_ID")
                Ordinal_Höhe_HST = sqldatareader.GetOrdinal("HST")
                Ordinal_Höhe_Z = sqldatareader.GetOrdinal("Z")
                Ordinal_Höhe_ALT = sqldatareader.GetOrdinal("ALT")
            End If

            Do
                Dim neueHöhe As New Höhe

                neueHöhe.ID = GetInteger(sqldatareader, Ordinal_Höhe_ID)
                neueHöhe.Punkt_ID = GetInteger(sqldatareader, Ordinal_Höhe_PUNKT_ID)
                neueHöhe.Höhenstatus = GetString(sqldatareader, Ordinal_Höhe_HST)
                neueHöhe.cs = GetDouble(sqldatareader, Ordinal_Höhe_Z)
                neueHöhe.ist_Alt_Höhe = GetBoolean(sqldatareader, Ordinal_Höhe_ALT)
                Höhen.Add(neueHöhe)
            Loop While sqldatareader.Read()
        End If
        ' fertig
        Return Höhen
    End Function
#End Region

#Region "Parameter"
    ''' <summary>
    ''' Sentinel default that setParameter passes to tell "no row" from any stored value. A stored
    ''' value equal to this text is therefore treated as absent.
    ''' </summary>
    Const _Parameter_nicht_vorhanden_Text As String = "nicht_vorhanden"
    ''' <summary>
    ''' Without a connection the default is returned without querying. ExecuteScalar returns Nothing
    ''' when no row exists, which also yields the default.
    ''' </summary>
    Public Function getParameter(Bezeichnung As String, Optional Defaultwert As String = "") As String
        If _SQL.SQL_Connection Is Nothing Then Return Defaultwert
        ' The stored name and the argument are both lower-cased, and the argument is also trimmed,
        ' so " Version_GEOINT" and "version_geoint" find the same row.
        Using cmd As New SQLiteCommand("SELECT WERT FROM PARAMETER WHERE LOWER(BEZ) = '" & SQL_Text(Bezeichnung.ToLower.Trim()) & "'", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Dim _Wert As Object = cmd.ExecuteScalar
            If _Wert Is Nothing Then
                Return Defaultwert
            Else
                Return CStr(_Wert)
            End If
        End Using
    End Function
#End Region

#Region "Berechnungen"
    ''' <summary>
    ''' A blank stack index returns every non-deleted calculation. Otherwise DATEI is compared
    ''' lower-cased with the trimmed, lower-cased index. NOT GELOESCHT=1 also excludes rows whose
    ''' GELOESCHT is NULL, because the comparison then yields NULL. BuildBerechnungen may reorder
    ''' the result.
    ''' </summary>
    Public Function getBerechnungen(Optional Messstapelindex As String = "") As List(Of Berechnung)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If Messstapelindex.Trim = "" Then
                cmd.CommandText = "SELECT * FROM BERECHNUNGEN WHERE (NOT GELOESCHT=1)"
            Else
                cmd.CommandText = "SELECT * FROM BERECHNUNGEN WHERE LOWER(DATEI) = '" & SQL_Text(Messstapelindex.ToLower.Trim()) & "' AND (NOT GELOESCHT=1)"
            End If
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Collects up to max_Anzahl distinct remarks from calculation steps, newest step first by ID.
    ''' WERTE holds "key=value" fields separated by "|-|". Steps with an empty remark, stored as
    ''' "BEM=|-|", are excluded in SQL.
    ''' </summary>
    Public Function getBemerkungen(Optional max_Anzahl As Integer = 10) As List(Of String)
        Dim _Liste As New List(Of String)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "SELECT WERTE FROM BERECHNUNGSSCHRITTE WHERE WERTE LIKE('%BEM=%') AND NOT WERTE LIKE('%BEM=|-|%') AND (NOT GELOESCHT=1) ORDER BY ID DESC"
            Log(cmd.CommandText)
            Using _dat As SQLiteDataReader = cmd.ExecuteReader()
                If _dat.Read Then
                    Do
                        Dim _bem As String = GetString(_dat, 0)
                        ' The text between the first "BEM=" and the next "|-|" is taken and
                        ' trimmed: "P1=7|-|BEM= Wall |-|" gives "Wall". Duplicates are compared
                        ' case-insensitively, so the newest spelling wins. The loop stops when the
                        ' list reaches max_Anzahl, so 0 or a negative value never stops it and all
                        ' distinct remarks are returned.
                        Dim _i As Integer = _bem.IndexOf("BEM=") + 4
                        Dim _text_bem As String = _bem.Substring(_i, _bem.IndexOf("|-|", _i) - _i).Trim()
                        Dim _text_bem_exists As Boolean = False
                        For i As Integer = 0 To _Liste.Count - 1
                            If _Liste(i).ToLower = _text_bem.ToLower Then
                                _text_bem_exists = True
                                Exit For
                            End If
                        Next
                        If Not _text_bem_exists Then
                            _Liste.Add(_text_bem)
                            If _Liste.Count = max_Anzahl Then Exit Do
                        End If
                    Loop While _dat.Read
                End If
                Return _Liste
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns only active, non-deleted calculations of the two listed types. The enum values are
    ''' concatenated as their numbers into the IN list.
    ''' </summary>
    Public Function getBerechnungen_für_AUTOGRAF_Auswertung(Optional Messstapelindex As String = "") As List(Of Berechnung)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            ' The condition text starts with a space and both WHERE variants end without one, so
            ' they join as "WHERE TYP IN(...)". The AKTIV and GELOESCHT conditions are then
            ' appended to either variant.
            Dim _bedingung As String = " TYP IN(" & Berechnung.Typdefinitionen.Geraden_Parallelenschnitt & "," & Berechnung.Typdefinitionen.Bogenschnitt & ")"
            If Messstapelindex.Trim = "" Then
                cmd.CommandText = "SELECT * FROM BERECHNUNGEN WHERE" & _bedingung
            Else
                cmd.CommandText = "SELECT * FROM BERECHNUNGEN WHERE LOWER(DATEI) = '" & SQL_Text(Messstapelindex.ToLower.Trim()) & "' AND" & _bedingung
            End If
            cmd.CommandText &= " AND AKTIV = 1 AND (NOT GELOESCHT=1)"
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the non-deleted steps of one calculation whose WERTE contain a symbol code, remark
    ''' or line-capture field. Each key comes from String_zu_Eigenschaft and is matched as "key="
    ''' anywhere in the serialized text.
    ''' </summary>
    Public Function getBerechnungsschritte_für_AUTOGRAF_Auswertung(Berechnung_ID As Integer) As List(Of Berechnungsschritt)
        Using cmd As New SQLiteCommand("SELECT * FROM BERECHNUNGSSCHRITTE WHERE (NOT GELOESCHT=1) AND BERECHNUNG_ID = " & Berechnung_ID & " AND (" &
                                       "WERTE LIKE '%" & Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode) & "=%'" &
                                       " OR WERTE LIKE '%" & Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung) & "=%'" &
                                       " OR WERTE LIKE '%" & Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen) & "=%'" &
                                       ")", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungsschritte(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Searches all calculations for non-deleted steps whose serialized values contain a photo file
    ''' name field.
    ''' </summary>
    Public Function getBerechnungsschritte_mit_Fotos() As List(Of Berechnungsschritt)
        Using cmd As New SQLiteCommand("SELECT * FROM BERECHNUNGSSCHRITTE WHERE (NOT GELOESCHT=1) " &
                                       " AND (" &
                                       "WERTE LIKE '%" & Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.Foto_Dateiname) & "=%'" &
                                       ")", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungsschritte(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The trailing "|-|" makes this an exact value match: PNR "12" matches "P1=12|-|" but not
    ''' "P1=123|-|". SQL_Text escapes quotes only, so % or _ in the PNR still act as LIKE wildcards.
    ''' </summary>
    Public Function getBerechnungsschritte_zu_PNR(PNR As String) As List(Of Berechnungsschritt)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "SELECT * FROM BERECHNUNGSSCHRITTE WHERE WERTE LIKE('%P1=" & SQL_Text(PNR) & "|-|%') AND (NOT GELOESCHT=1)"
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungsschritte(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the non-deleted calculation with this ID, or Nothing when none exists or it is
    ''' soft-deleted.
    ''' </summary>
    Public Function getBerechnung(Berechnung_ID As Integer) As Berechnung
        Using cmd As New SQLiteCommand("SELECT * FROM BERECHNUNGEN WHERE ID = " & Berechnung_ID & " AND (NOT GELOESCHT=1)", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Dim Berechnungsliste As List(Of Berechnung)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Berechnungsliste = BuildBerechnungen(sqldatareader)
            End Using
            If Berechnungsliste.Count > 0 Then
                Return Berechnungsliste.Item(0)
            Else
                Return Nothing
            End If
        End Using
    End Function

    ''' <summary>
    ''' Turns BERECHNUNGEN rows into Berechnung objects, caching the ordinals after the first
    ''' reader. AKTIV and INFO count as true for any non-zero value, and TYP is cast straight to
    ''' Typdefinitionen.
    ''' </summary>
    Public Function BuildBerechnungen(sqldatareader As SQLiteDataReader) As List(Of Berechnung)
        Dim Berechnungen As New List(Of Berechnung)
        Dim includesGPSBerechnung As Boolean
        If sqldatareader.Read Then
            If Ordinal_Berechnungen_ID = -1 Then
                Ordinal_Berechnungen_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Berechnungen_Datei = sqldatareader.GetOrdinal("DATEI")
                Ordinal_Berechnungen_Typ = sqldatareader.GetOrdinal("TYP")
                Ordinal_Berechnungen_Datum = sqldatareader.GetOrdinal("DATUM")
                Ordinal_Berechnungen_Aktiv = sqldatareader.GetOrdinal("AKTIV")
                Ordinal_Berechnungen_Info = sqldatareader.GetOrdinal("INFO")
                Ordinal_Berechnungen_Bemerkung = sqldatareader.GetOrdinal("BEMERKUNG")

            End If
            Do
                Dim aktBerechnung As New Berechnung
                aktBerechnung.ID = GetInteger(sqldatareader, Ordinal_Berechnungen_ID)
                aktBerechnung.Datei = GetString(sqldatareader, Ordinal_Berechnungen_Datei)
                aktBerechnung.Typ = DirectCast(GetInteger(sqldatareader, Ordinal_Berechnungen_Typ), Berechnung.Typdefinitionen)
                ' DATUM is parsed with Convert.ToDateTime in the current culture; setBerechnung
                ' writes it as "yyyy-MM-dd HH:mm:ss". A NULL DATUM becomes an empty string, and
                ' the conversion then throws.
                aktBerechnung.Datum = Convert.ToDateTime(GetString(sqldatareader, Ordinal_Berechnungen_Datum))
                aktBerechnung.Aktiv = GetInteger(sqldatareader, Ordinal_Berechnungen_Aktiv) <> 0
                aktBerechnung.Info_Ausgeben = GetInteger(sqldatareader, Ordinal_Berechnungen_Info) <> 0
                aktBerechnung.Bemerkung = GetString(sqldatareader, Ordinal_Berechnungen_Bemerkung)
                Berechnungen.Add(aktBerechnung)
                If aktBerechnung.Typ = Berechnung.Typdefinitionen.GPS_erfassen Then includesGPSBerechnung = True
            Loop While sqldatareader.Read
        End If
        ' When any GPS capture is present, the list is reordered: first the first file-start
        ' record, then every GPS capture, then all remaining records in their original order. [A,
        ' D, G1, B, G2] becomes [D, G1, G2, A, B]. Without GPS captures the original order is
        ' kept.
        If includesGPSBerechnung Then
            Dim liste As New List(Of Berechnung)
            For i As Integer = 0 To Berechnungen.Count - 1
                If Berechnungen(i).Typ = Berechnung.Typdefinitionen.Dateibeginn Then
                    liste.Add(Berechnungen(i))
                    Exit For
                End If
            Next
            For i As Integer = 0 To Berechnungen.Count - 1
                If Berechnungen(i).Typ = Berechnung.Typdefinitionen.GPS_erfassen Then
                    liste.Add(Berechnungen(i))
                End If
            Next
            For i As Integer = 0 To Berechnungen.Count - 1
                ' Only the one file-start record already placed is skipped, so any further
                ' file-start records stay in the rest. liste(0) always exists here because at
                ' least one GPS capture was found. Without a file-start record, liste(0) is a GPS
                ' capture and nothing extra is skipped.
                If (Berechnungen(i).Typ <> Berechnung.Typdefinitionen.Dateibeginn OrElse liste(0) IsNot Berechnungen(i)) AndAlso
                    Berechnungen(i).Typ <> Berechnung.Typdefinitionen.GPS_erfassen Then
                    liste.Add(Berechnungen(i))
                End If
            Next
            Return liste
        End If
        Return Berechnungen
    End Function

    ''' <summary>
    ''' Returns the distinct stack indices of non-deleted calculations, sorted numerically through
    ''' CAST so that "2" comes before "10". SQLite casts text without leading digits to 0, which
    ''' sorts it first.
    ''' </summary>
    Public Function getBerechnungsdateiIndizes() As List(Of String)
        Dim _items As New List(Of String)
        Using cmd As New SQLiteCommand("SELECT DISTINCT(DATEI) FROM BERECHNUNGEN WHERE (NOT GELOESCHT=1) ORDER BY CAST(DATEI AS INTEGER)", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using _datenreader As SQLiteDataReader = cmd.ExecuteReader()
                While _datenreader.Read
                    _items.Add(GetString(_datenreader, 0))
                End While
                Return _items
            End Using
        End Using
    End Function

    ''' <summary>
    ''' MAX over the DATUM text gives the latest date, because setBerechnung stores "yyyy-MM-dd
    ''' HH:mm:ss", which sorts like time. With no matching row MAX yields NULL, CDate fails, and the
    ''' default Date (Nothing) is returned.
    ''' </summary>
    Public Function getBerechnungsdatei_jüngstes_Datum(Dateiname As String) As Date
        Using cmd As New SQLiteCommand("SELECT MAX(DATUM) FROM BERECHNUNGEN WHERE LOWER(DATEI) = '" & SQL_Text(Dateiname) & "' AND (NOT GELOESCHT=1)", _SQL.SQL_Connection)
            Try
                Log(cmd.CommandText)
                Return CDate(cmd.ExecuteScalar)
            Catch ex As Exception
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Counts non-deleted calculations without the file-start records, optionally for one DATEI
    ''' compared exactly and case-sensitively. The closing Return Nothing gives 0 for an Integer.
    ''' </summary>
    Public Function getBerechnungenAnzahl(Optional Dateiname As String = "") As Integer
        Using cmd As New SQLiteCommand("SELECT COUNT(*) FROM BERECHNUNGEN WHERE (NOT GELOESCHT=1) AND " &
                                     "TYP != " & Berechnung.Typdefinitionen.Dateibeginn & If(Dateiname = "", "", " AND DATEI = '" & SQL_Text(Dateiname) & "'"), _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                If sqldatareader.Read Then
                    Return GetInteger(sqldatareader, 0)
                End If
            End Using
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' A stack's display name is kept in the BEMERKUNG of its file-start record. An empty string is
    ''' returned when that record does not exist.
    ''' </summary>
    Public Function getBerechnungsdateiname(DateiIndex As String) As String
        Using cmd As New SQLiteCommand("SELECT BEMERKUNG FROM BERECHNUNGEN WHERE (NOT GELOESCHT=1) AND TYP = " & Berechnung.Typdefinitionen.Dateibeginn & " AND DATEI = '" & SQL_Text(DateiIndex) & "'", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                If sqldatareader.Read Then
                    Return GetString(sqldatareader, 0)
                End If
            End Using
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Reads the transfer date from the stack's file-start record. NULL or a missing record gives
    ''' Date.MinValue. setBerechnungsdatei_Übertragungsdatum writes it as "dd.MM.yyyy HH:mm:ss"
    ''' text, which GetDatum parses back.
    ''' </summary>
    Public Function getBerechnungsdatei_Übertragungsdatum(DateiIndex As String) As Date
        Using cmd As New SQLiteCommand("SELECT UEBERTRAGUNGSDATUM FROM BERECHNUNGEN WHERE (NOT GELOESCHT=1) AND TYP = " & Berechnung.Typdefinitionen.Dateibeginn & " AND DATEI = '" & SQL_Text(DateiIndex) & "'", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                If sqldatareader.Read Then
                    Return GetDatum(sqldatareader, 0)
                End If
            End Using
        End Using
        Return Date.MinValue
    End Function
#End Region

#Region "Berechnungsschritte"
    ''' <summary>
    ''' Any error, including a failed conversion of the scalar, is reported as 0 steps.
    ''' </summary>
    Public Function getBerechnungsschritteAnzahl(Berechnung_ID As Integer, Typ As Berechnungsschritt.Typdefinitionen_BS) As Integer
        Using cmd As New SQLiteCommand("SELECT COUNT(*) FROM BERECHNUNGSSCHRITTE WHERE BERECHNUNG_ID = " & Berechnung_ID & " AND TYP = " & Typ & " AND (NOT GELOESCHT=1)", _SQL.SQL_Connection)
            Try
                Log(cmd.CommandText)
                Return CInt(cmd.ExecuteScalar())
            Catch ex As Exception
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns every non-deleted step of one calculation, with GPS capture steps moved to the front
    ''' by BuildBerechnungsschritte.
    ''' </summary>
    Public Function getBerechnungsschritte(Berechnung_ID As Integer) As List(Of Berechnungsschritt)
        Using cmd As New SQLiteCommand("SELECT * FROM BERECHNUNGSSCHRITTE WHERE BERECHNUNG_ID = " & Berechnung_ID & " AND (NOT GELOESCHT=1)", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungsschritte(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the step only when exactly one non-deleted row has this ID, otherwise Nothing.
    ''' </summary>
    Public Function getBerechnungsschritt_einzeln(Berechnungsschritt_ID As Integer) As Berechnungsschritt
        Using cmd As New SQLiteCommand("SELECT * FROM BERECHNUNGSSCHRITTE WHERE ID = " & Berechnungsschritt_ID & " AND (NOT GELOESCHT=1)", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Dim _liste As List(Of Berechnungsschritt)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                _liste = BuildBerechnungsschritte(sqldatareader)
            End Using
            If _liste.Count = 1 Then
                Return _liste(0)
            End If
            Return Nothing
        End Using
    End Function

    ''' <summary>
    ''' Comma-separated numeric list of the step types that hold a calculation's starting values. It
    ''' is built on first use, kept for the instance's lifetime and reused for the IN clause.
    ''' </summary>
    Private _Ausgangswerte_Typen As String = ""
    Public Function getBerechnungsschritt_Ausgangswerte(Berechnung_ID As Integer) As List(Of Berechnungsschritt)
        If _Ausgangswerte_Typen = "" Then _Ausgangswerte_Typen = Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Flächenberechnung & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.orthogonale_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Richtungswinkel_und_Entfernung & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Mivimextion_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte & "," &
                                                        Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen
        Using cmd As New SQLiteCommand("SELECT * FROM BERECHNUNGSSCHRITTE WHERE BERECHNUNG_ID = " & Berechnung_ID & " AND TYP IN(" & _Ausgangswerte_Typen & ") AND (NOT GELOESCHT=1)", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBerechnungsschritte(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Each step is constructed with its calculation ID and type, then gets its ID, and
    ''' init_aus_String restores its fields from the serialized WERTE text written by
    ''' setBerechnungsschritt. The ordinals are cached after the first reader.
    ''' </summary>
    Public Function BuildBerechnungsschritte(sqldatareader As SQLiteDataReader) As List(Of Berechnungsschritt)
        Dim Berechnungsschritte As New List(Of Berechnungsschritt)
        Dim includesGPSAusgangswerte As Boolean
        If sqldatareader.Read Then
            If Ordinal_Berechnungsschritt_ID = -1 Then
                Ordinal_Berechnungsschritt_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Berechnungsschritt_BerechnungID = sqldatareader.GetOrdinal("BERECHNUNG_ID")
                Ordinal_Berechnungsschritt_Typ = sqldatareader.GetOrdinal("TYP")
                Ordinal_Berechnungsschritt_Werte = sqldatareader.GetOrdinal("WERTE")
                Ordinal_Berechnungsschritt_Geloescht = sqldatareader.GetOrdinal("GELOESCHT")
                Ordinal_Berechnungsschritt_Geloescht_Datum = sqldatareader.GetOrdinal("GELOESCHT_DATUM")
            End If
            Do
                ' The stored type integer is cast directly to Typdefinitionen_BS, so a number
                ' without an enum member becomes an unnamed enum value rather than an error.
                Dim aktBerechnungsschritt As New Berechnungsschritt(GetInteger(sqldatareader, Ordinal_Berechnungsschritt_BerechnungID),
                                                                    DirectCast(GetInteger(sqldatareader, Ordinal_Berechnungsschritt_Typ), Berechnungsschritt.Typdefinitionen_BS))
                aktBerechnungsschritt.ID = GetInteger(sqldatareader, Ordinal_Berechnungsschritt_ID)
                aktBerechnungsschritt.init_aus_String(GetString(sqldatareader, Ordinal_Berechnungsschritt_Werte))
                Berechnungsschritte.Add(aktBerechnungsschritt)
                If aktBerechnungsschritt.Typ = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen Then includesGPSAusgangswerte = True
            Loop While sqldatareader.Read
        End If

        ' When a GPS capture step is present, all such steps move to the front and the others
        ' follow in their original order: [A, G1, B, G2] becomes [G1, G2, A, B].
        If includesGPSAusgangswerte Then
            Dim liste As New List(Of Berechnungsschritt)
            For i As Integer = 0 To Berechnungsschritte.Count - 1
                If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen Then
                    liste.Add(Berechnungsschritte(i))
                End If
            Next
            For i As Integer = 0 To Berechnungsschritte.Count - 1
                If Berechnungsschritte(i).Typ <> Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen Then
                    liste.Add(Berechnungsschritte(i))
                End If
            Next
            Return liste
        End If

        Return Berechnungsschritte
    End Function
#End Region

#Region "Linien"
    ''' <summary>
    ''' The query depends on the INI line sorting. Without sorting, every line is returned in table
    ''' order. With sorting, the non-manual lines (MANUELL NULL) are ordered by ART ascending or
    ''' descending, and the manual ones (MANUELL = 1) follow unsorted, so manual lines always come
    ''' last. nur_manuell_angelegte returns only the manual lines.
    ''' </summary>
    Public Function getLinien(Optional SQLConnection As SQLiteConnection = Nothing, Optional ByVal nur_manuell_angelegte As Boolean = False) As List(Of Linie_aus_Datenbank)
        Dim _Liste As New List(Of Linie_aus_Datenbank)
        If SQLConnection Is Nothing Then SQLConnection = _SQL.SQL_Connection
        If Not nur_manuell_angelegte Then
            ' A sorting value not named in the Case branches matches nothing and leaves the list
            ' empty.
            Select Case INI_Werte.Liniensortierung
                Case INI_Werte_Klasse.enum_Liniensortierung.keine
                    Using cmd As New SQLiteCommand("SELECT * FROM LINIEN", SQLConnection)
                        Log(cmd.CommandText)
                        Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                            _Liste = BuildLinien(sqldatareader)
                        End Using
                    End Using
                Case INI_Werte_Klasse.enum_Liniensortierung.aufsteigend_anhand_Ebene,
                            INI_Werte_Klasse.enum_Liniensortierung.absteigend_anhand_Ebene
                    Dim _sort As String
                    If INI_Werte.Liniensortierung = INI_Werte_Klasse.enum_Liniensortierung.aufsteigend_anhand_Ebene Then
                        _sort = "ORDER BY ART ASC"
                    Else
                        _sort = "ORDER BY ART DESC"
                    End If
                    ' Sorted mode picks up only MANUELL NULL and 1. setLinie writes NULL for
                    ' non-manual lines, and Datenbankupdate_Werte_prüfen_und_aktualisieren turns
                    ' stored zeros into NULL. A row with any other MANUELL value would appear in
                    ' neither query.
                    Using cmd As New SQLiteCommand("SELECT * FROM LINIEN WHERE MANUELL IS NULL " & _sort, SQLConnection)
                        Log(cmd.CommandText)
                        Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                            _Liste = BuildLinien(sqldatareader)
                        End Using
                    End Using
                    Using cmd As New SQLiteCommand("SELECT * FROM LINIEN WHERE MANUELL = 1", SQLConnection)
                        Log(cmd.CommandText)
                        Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                            Dim _liste_manuell As List(Of Linie_aus_Datenbank) = BuildLinien(sqldatareader)
                            _Liste.AddRange(_liste_manuell)
                        End Using
                    End Using
            End Select
        Else
            Using cmd As New SQLiteCommand("SELECT * FROM LINIEN WHERE MANUELL = 1", SQLConnection)
                Log(cmd.CommandText)
                Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                    _Liste = BuildLinien(sqldatareader)
                End Using
            End Using
        End If
        Return _Liste
    End Function

    ''' <summary>
    ''' Plain lines store NULL for Radius and MANUELL, which GetDouble and GetBoolean read back as 0
    ''' and False, matching what setLinie writes.
    ''' </summary>
    Public Function BuildLinien(sqldatareader As SQLiteDataReader) As List(Of Linie_aus_Datenbank)
        Dim Linien As New List(Of Linie_aus_Datenbank)
        ' Daten lesen und in Linienliste schreiben
        If sqldatareader.Read Then
            If Ordinal_Linien_ID = -1 Then
                Ordinal_Linien_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Linien_PNR1 = sqldatareader.GetOrdinal("PNR1")
                Ordinal_Linien_PNR2 = sqldatareader.GetOrdinal("PNR2")
                Ordinal_Linien_Radius = sqldatareader.GetOrdinal("RADIUS")
                Ordinal_Linien_Art = sqldatareader.GetOrdinal("ART")
                Ordinal_Linien_Manuell = sqldatareader.GetOrdinal("MANUELL")
            End If

            Do
                Dim neueLinie As New Linie_aus_Datenbank
                neueLinie.ID = GetInteger(sqldatareader, Ordinal_Linien_ID)
                neueLinie.PNR1 = GetString(sqldatareader, Ordinal_Linien_PNR1)
                neueLinie.PNR2 = GetString(sqldatareader, Ordinal_Linien_PNR2)
                neueLinie.Radius = GetDouble(sqldatareader, Ordinal_Linien_Radius)
                neueLinie.Art = GetString(sqldatareader, Ordinal_Linien_Art)
                neueLinie.manuell_angelegt = GetBoolean(sqldatareader, Ordinal_Linien_Manuell)
                Linien.Add(neueLinie)
            Loop While sqldatareader.Read()
        End If
        ' fertig
        Return Linien
    End Function
#End Region

#Region "Beschriftungen"
    Public Function getBeschriftungen(Optional SQLConnection As SQLiteConnection = Nothing) As List(Of Beschriftung_aus_Datenbank)
        If SQLConnection Is Nothing Then SQLConnection = _SQL.SQL_Connection
        Using cmd As New SQLiteCommand("SELECT * FROM BESCHRIFTUNGEN", SQLConnection)
            ' Daten lesen und in Beschriftungsliste schreiben
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildBeschriftungen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Target coordinates are only taken when YZIEL is not NULL; otherwise Y_Ziel and X_Ziel keep
    ''' the defaults of a new Beschriftung_aus_Datenbank. setBeschriftung stores zero targets as
    ''' NULL.
    ''' </summary>
    Public Function BuildBeschriftungen(sqldatareader As SQLiteDataReader) As List(Of Beschriftung_aus_Datenbank)
        Dim Beschriftungen As New List(Of Beschriftung_aus_Datenbank)
        ' Daten lesen und in Beschriftungsliste schreiben
        If sqldatareader.Read Then
            If Ordinal_Beschriftungen_ID = -1 Then
                Ordinal_Beschriftungen_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Beschriftungen_Text = sqldatareader.GetOrdinal("TXT")
                Ordinal_Beschriftungen_Art = sqldatareader.GetOrdinal("ART")
                Ordinal_Beschriftungen_Y = sqldatareader.GetOrdinal("Y")
                Ordinal_Beschriftungen_X = sqldatareader.GetOrdinal("X")
                Ordinal_Beschriftungen_Winkel = sqldatareader.GetOrdinal("WINKEL")
                Ordinal_Beschriftungen_Y_Ziel = sqldatareader.GetOrdinal("YZIEL")
                Ordinal_Beschriftungen_X_Ziel = sqldatareader.GetOrdinal("XZIEL")
            End If
            Do
                Dim neueBeschriftung As New Beschriftung_aus_Datenbank
                neueBeschriftung.ID = GetInteger(sqldatareader, Ordinal_Beschriftungen_ID)
                neueBeschriftung.Text = GetString(sqldatareader, Ordinal_Beschriftungen_Text)
                neueBeschriftung.Art = GetString(sqldatareader, Ordinal_Beschriftungen_Art)
                neueBeschriftung.Y = GetDouble(sqldatareader, Ordinal_Beschriftungen_Y)
                neueBeschriftung.X = GetDouble(sqldatareader, Ordinal_Beschriftungen_X)
                neueBeschriftung.Winkel = GetDouble(sqldatareader, Ordinal_Beschriftungen_Winkel)
                ' Only YZIEL is tested. X_Ziel is read whenever YZIEL is present, and a NULL XZIEL
                ' then gives 0.
                If Not sqldatareader.IsDBNull(Ordinal_Beschriftungen_Y_Ziel) Then
                    neueBeschriftung.Y_Ziel = GetDouble(sqldatareader, Ordinal_Beschriftungen_Y_Ziel)
                    neueBeschriftung.X_Ziel = GetDouble(sqldatareader, Ordinal_Beschriftungen_X_Ziel)
                End If
                Beschriftungen.Add(neueBeschriftung)
            Loop While sqldatareader.Read()
        End If
        ' fertig
        Return Beschriftungen
    End Function
#End Region

#Region "Flächen"
    ''' <summary>
    ''' Loads every area of the table, through an optional other connection.
    ''' </summary>
    Public Function getFlächen(Optional SQLConnection As SQLiteConnection = Nothing) As List(Of Fläche_aus_Datenbank)
        If SQLConnection Is Nothing Then SQLConnection = _SQL.SQL_Connection
        Using cmd As New SQLiteCommand("SELECT * FROM FLAECHEN", SQLConnection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildFlächen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Unlike the other Build methods, this one looks up the ordinals for every reader. A row whose
    ''' coordinates cannot be parsed is skipped as a whole and does not abort the load.
    ''' </summary>
    Public Function BuildFlächen(sqldatareader As SQLiteDataReader) As List(Of Fläche_aus_Datenbank)
        Dim Flächen As New List(Of Fläche_aus_Datenbank)
        ' Daten lesen und in Flächenliste schreiben
        If sqldatareader.Read Then
            Ordinal_Flächen_ID = sqldatareader.GetOrdinal("ID")
            Ordinal_Flächen_Art = sqldatareader.GetOrdinal("ART")
            Ordinal_Flächen_YX = sqldatareader.GetOrdinal("YX")

            Do
                Dim neueFläche As New Fläche_aus_Datenbank
                Dim ÜbernahmeOK As Boolean = True
                Try
                    neueFläche.ID = GetInteger(sqldatareader, Ordinal_Flächen_ID)
                    neueFläche.Art = GetString(sqldatareader, Ordinal_Flächen_Art)

                    ' The values are split by |-| and read back with the comma as the decimal mark,
                    ' whatever the culture. An empty or NULL YX yields one empty value, parsing
                    ' fails, and the area is dropped. With an odd count, the last Y has no X.
                    Dim Werte() As String = Split(GetString(sqldatareader, Ordinal_Flächen_YX), "|-|")
                    ' Values alternate Y, X, Y, X, which is the reverse of setFläche:
                    ' "10,5|-|20|-|12|-|21,25" gives Y = [10.5, 12] and X = [20, 21.25].
                    Dim isY As Boolean = True
                    For j = 0 To Werte.Length - 1
                        If isY Then
                            ' Each value is turned into dot-decimal form before invariant parsing,
                            ' so "10,5" and "10.5" both read as 10.5.
                            neueFläche.Y.Add(Double.Parse(Werte(j).Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                        Else
                            neueFläche.X.Add(Double.Parse(Werte(j).Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
                        End If
                        isY = Not isY
                    Next
                Catch ex As Exception
                    ÜbernahmeOK = False
                    If Debugger.IsAttached Then Debugger.Break()
                End Try
                If ÜbernahmeOK Then Flächen.Add(neueFläche)
            Loop While sqldatareader.Read()
        End If
        ' fertig
        Return Flächen
    End Function
#End Region

#Region "Lagestatus"
    ''' <summary>
    ''' Loads all position status definitions. ABB_VORSCHRIFT is cast to the Abbildungsvorschriften
    ''' enum without validation, ERDRADIUS is read as an integer, and FEHLERGRENZE stays text.
    ''' </summary>
    Public Function getLagestati() As List(Of Lagestatus)
        Dim Lagestati As New List(Of Lagestatus)
        Using cmd As New SQLiteCommand("SELECT * FROM LAGESTATI", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader
                If sqldatareader.Read Then
                    If Ordinal_LST_ID = -1 Then
                        Ordinal_LST_ID = sqldatareader.GetOrdinal("ID")
                        Ordinal_LST_LST = sqldatareader.GetOrdinal("LST")
                        Ordinal_LST_AbbVorschrift = sqldatareader.GetOrdinal("ABB_VORSCHRIFT")
                        Ordinal_LST_Rechtswert = sqldatareader.GetOrdinal("RECHTSWERT")
                        Ordinal_LST_Höhe = sqldatareader.GetOrdinal("HOEHE")
                        Ordinal_LST_Erdradius = sqldatareader.GetOrdinal("ERDRADIUS")
                        Ordinal_LST_Fehlergrenze = sqldatareader.GetOrdinal("FEHLERGRENZE")
                    End If
                    Do
                        Dim neueLST As New Lagestatus
                        neueLST.ID = GetInteger(sqldatareader, Ordinal_LST_ID)
                        neueLST.LST = GetString(sqldatareader, Ordinal_LST_LST)
                        neueLST.Abbildungsvorschrift = CType(GetInteger(sqldatareader, Ordinal_LST_AbbVorschrift), Lagestatus.Abbildungsvorschriften)
                        neueLST.mittlerer_Rechtswert = GetDouble(sqldatareader, Ordinal_LST_Rechtswert)
                        neueLST.mittlere_Gelände_Höhe = GetDouble(sqldatareader, Ordinal_LST_Höhe)
                        neueLST.Erdradius = GetInteger(sqldatareader, Ordinal_LST_Erdradius)
                        neueLST.Fehlergrenze = GetString(sqldatareader, Ordinal_LST_Fehlergrenze)

                        Lagestati.Add(neueLST)
                    Loop While sqldatareader.Read()
                End If
                Return Lagestati
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Entries with ID -1 are inserted and receive their new ID, and all others are updated by ID.
    ''' Insert_Erzwingen inserts every entry whatever its ID. The backup runs once, after the whole
    ''' list.
    ''' </summary>
    Public Sub setLagestati(ByRef Lagestati As List(Of Lagestatus), Optional Insert_Erzwingen As Boolean = False)
        For i As Integer = 0 To Lagestati.Count - 1
            If Lagestati(i).ID = -1 OrElse Insert_Erzwingen Then
                InsertLagestatus(Lagestati(i))
            Else
                UpdateLagestatus(Lagestati(i))
            End If
        Next
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    ''' <summary>
    ''' The parameter names must equal the LAGESTATI column names, because InsertDs and UpdateDs
    ''' derive the columns from them. Doubles are written as text with a dot decimal, so 4500000,5
    ''' becomes "4500000.5".
    ''' </summary>
    Private Shared Sub PrepareSetLagestatus(ByRef cmd As SQLiteCommand, ByVal LST As Lagestatus)
        cmd.Parameters.AddWithValue("@LST", LST.LST)
        cmd.Parameters.AddWithValue("@ABB_VORSCHRIFT", LST.Abbildungsvorschrift)
        cmd.Parameters.AddWithValue("@RECHTSWERT", LST.mittlerer_Rechtswert.ToString().Replace(",", "."))
        cmd.Parameters.AddWithValue("@HOEHE", LST.mittlere_Gelände_Höhe.ToString().Replace(",", "."))
        cmd.Parameters.AddWithValue("@ERDRADIUS", LST.Erdradius)
        cmd.Parameters.AddWithValue("@FEHLERGRENZE", LST.Fehlergrenze)
    End Sub

    ''' <summary>
    ''' The generated row ID is written back into the passed object.
    ''' </summary>
    Private Sub InsertLagestatus(ByRef LST As Lagestatus)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            PrepareSetLagestatus(cmd, LST)
            LST.ID = InsertDs(cmd, "LAGESTATI")
        End Using
    End Sub

    Private Sub UpdateLagestatus(LST As Lagestatus)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            PrepareSetLagestatus(cmd, LST)
            UpdateDs(cmd, "LAGESTATI", "ID=" & LST.ID)
        End Using
    End Sub
#End Region

#Region "Höhenstatus"
    ''' <summary>
    ''' Loads all height status definitions with their designation and undulation table name.
    ''' </summary>
    Public Function getHöhenstati() As List(Of Höhenstatus)
        Dim Höhenstati As New List(Of Höhenstatus)
        Using cmd As New SQLiteCommand("SELECT * FROM HOEHENSTATI", _SQL.SQL_Connection)
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                If sqldatareader.Read Then
                    If Ordinal_HST_ID = -1 Then
                        Ordinal_HST_ID = sqldatareader.GetOrdinal("ID")
                        Ordinal_HST_HST = sqldatareader.GetOrdinal("HST")
                        Ordinal_HST_Bezeichner = sqldatareader.GetOrdinal("BEZEICHNER")
                        Ordinal_HST_Undulationstabelle = sqldatareader.GetOrdinal("UNDULATIONSTABELLE")
                    End If
                    Do
                        Dim neueHST As New Höhenstatus
                        neueHST.ID = GetInteger(sqldatareader, Ordinal_HST_ID)
                        neueHST.HST = GetString(sqldatareader, Ordinal_HST_HST)
                        neueHST.Bezeichner = GetString(sqldatareader, Ordinal_HST_Bezeichner)
                        neueHST.Undulationstabelle = GetString(sqldatareader, Ordinal_HST_Undulationstabelle)
                        Höhenstati.Add(neueHST)
                    Loop While sqldatareader.Read()
                End If
                Return Höhenstati
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same insert-or-update rule as setLagestati, applied to HOEHENSTATI.
    ''' </summary>
    Public Sub setHöhenstati(ByRef Höhenstati As List(Of Höhenstatus), Optional Insert_Erzwingen As Boolean = False)
        For i As Integer = 0 To Höhenstati.Count - 1
            If Höhenstati(i).ID = -1 OrElse Insert_Erzwingen Then
                InsertHöhenstatus(Höhenstati(i))
            Else
                UpdateHöhenstatus(Höhenstati(i))
            End If
        Next
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    ''' <summary>
    ''' The parameter names equal the HOEHENSTATI columns, as InsertDs and UpdateDs require.
    ''' </summary>
    Private Shared Sub PrepareSetHöhenstatus(ByRef cmd As SQLiteCommand, ByVal HST As Höhenstatus)
        cmd.Parameters.AddWithValue("@HST", HST.HST)
        cmd.Parameters.AddWithValue("@BEZEICHNER", HST.Bezeichner)
        cmd.Parameters.AddWithValue("@UNDULATIONSTABELLE", HST.Undulationstabelle)
    End Sub

    Private Sub InsertHöhenstatus(ByRef HST As Höhenstatus)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            PrepareSetHöhenstatus(cmd, HST)
            HST.ID = InsertDs(cmd, "HOEHENSTATI")
        End Using
    End Sub

    Private Sub UpdateHöhenstatus(HST As Höhenstatus)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            PrepareSetHöhenstatus(cmd, HST)
            UpdateDs(cmd, "HOEHENSTATI", "ID=" & HST.ID)
        End Using
    End Sub
#End Region

#Region "einzelne Datensätze setzen / einfügen"
    ''' <summary>
    ''' Inserts the point when its ID is -1, storing the generated ID back into it; otherwise
    ''' updates the row with that ID. This method does not write positions or heights; setLage and
    ''' setHöhe do. PNR is trimmed before it is stored.
    ''' </summary>
    Public Function setPunkt(ByRef Punkt As Punkt) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@PNR", Punkt.Punktnummer.ToString().Trim())
            ' Nothing and empty text both become NULL, so SY, OA and ABM never get '' through this
            ' method. The exact-match filter therefore tests for '' and NULL together.
            If Punkt.Symbolcode Is Nothing OrElse Punkt.Symbolcode = String.Empty Then
                cmd.Parameters.AddWithValue("@SY", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@SY", Punkt.Symbolcode)
            End If
            If Punkt.ALKIS_Objektart Is Nothing OrElse Punkt.ALKIS_Objektart = String.Empty Then
                cmd.Parameters.AddWithValue("@OA", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@OA", Punkt.ALKIS_Objektart)
            End If
            If Punkt.ALKIS_Abmarkung Is Nothing OrElse Punkt.ALKIS_Abmarkung = String.Empty Then
                cmd.Parameters.AddWithValue("@ABM", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@ABM", Punkt.ALKIS_Abmarkung)
            End If

            If Punkt.ID = -1 Then
                Punkt.ID = InsertDs(cmd, "PUNKTE")
            Else
                UpdateDs(cmd, "PUNKTE", "ID=" & Punkt.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return Punkt.ID
    End Function
    ''' <summary>
    ''' Writes one position for Punkt_ID. Coordinates go through getNumericString_für_SQL, so NaN or
    ''' infinity are stored as "0". With ID_aktualisieren False a new row is inserted without
    ''' reading its ID back; Lage.ID stays -1, and -1 is returned.
    ''' </summary>
    Public Function setLage(ByRef Lage As Lage, Punkt_ID As Integer, Optional ByVal ID_aktualisieren As Boolean = True) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@PUNKT_ID", Punkt_ID)
            cmd.Parameters.AddWithValue("@LST", Lage.Lagestatus)
            If Lage.ALKIS_Genauigkeitsstufe Is Nothing OrElse Lage.ALKIS_Genauigkeitsstufe = String.Empty Then
                cmd.Parameters.AddWithValue("@GST", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@GST", Lage.ALKIS_Genauigkeitsstufe)
            End If
            If Lage.ALKIS_Koordinatenstatus Is Nothing OrElse Lage.ALKIS_Koordinatenstatus = String.Empty Then
                cmd.Parameters.AddWithValue("@KST", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@KST", Lage.ALKIS_Koordinatenstatus)
            End If
            If Lage.ALKIS_Description Is Nothing OrElse Lage.ALKIS_Description = String.Empty Then
                cmd.Parameters.AddWithValue("@DES", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@DES", Lage.ALKIS_Description)
            End If
            cmd.Parameters.AddWithValue("@Y", getNumericString_für_SQL(Lage.Y))
            cmd.Parameters.AddWithValue("@X", getNumericString_für_SQL(Lage.X))
            cmd.Parameters.AddWithValue("@ALT", If(Lage.ist_Alt_Lage, 1, 0))
            If Lage.ID = -1 Then
                If ID_aktualisieren Then
                    Lage.ID = InsertDs(cmd, "LAGEN")
                Else
                    InsertDs(cmd, "LAGEN", False)
                End If
            Else
                UpdateDs(cmd, "LAGEN", "ID=" & Lage.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return Lage.ID
    End Function

    ''' <summary>
    ''' Same scheme as setLage for one height; the value in cs is written to column Z.
    ''' </summary>
    Public Function setHöhe(ByRef Höhe As Höhe, Punkt_ID As Integer, Optional ByVal ID_aktualisieren As Boolean = True) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@PUNKT_ID", Punkt_ID)
            cmd.Parameters.AddWithValue("@HST", Höhe.Höhenstatus)
            cmd.Parameters.AddWithValue("@Z", getNumericString_für_SQL(Höhe.cs))
            cmd.Parameters.AddWithValue("@ALT", If(Höhe.ist_Alt_Höhe, 1, 0))
            If Höhe.ID = -1 Then
                If ID_aktualisieren Then
                    Höhe.ID = InsertDs(cmd, "HOEHEN")
                Else
                    InsertDs(cmd, "HOEHEN", False)
                End If
            Else
                UpdateDs(cmd, "HOEHEN", "ID=" & Höhe.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return Höhe.ID
    End Function
    ''' <summary>
    ''' A radius of 0 and a non-manual line are both stored as NULL. getLinien's sorted mode selects
    ''' non-manual lines through MANUELL IS NULL, so this encoding has to be kept.
    ''' </summary>
    Public Function setLinie(ByRef L As Linie_aus_Datenbank, Optional ByVal ID_aktualisieren As Boolean = True) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@PNR1", L.PNR1)
            cmd.Parameters.AddWithValue("@PNR2", L.PNR2)
            cmd.Parameters.AddWithValue("@ART", L.Art)
            If L.Radius = 0 Then
                cmd.Parameters.AddWithValue("@RADIUS", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@RADIUS", getNumericString_für_SQL(L.Radius))
            End If
            If L.manuell_angelegt = False Then
                cmd.Parameters.AddWithValue("@MANUELL", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@MANUELL", 1)
            End If
            If L.ID = -1 Then
                If ID_aktualisieren Then
                    L.ID = InsertDs(cmd, "LINIEN")
                Else
                    InsertDs(cmd, "LINIEN", False)
                End If
            Else
                UpdateDs(cmd, "LINIEN", "ID=" & L.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return L.ID
    End Function

    Public Function setBeschriftung(ByRef B As Beschriftung_aus_Datenbank, Optional ByVal ID_aktualisieren As Boolean = True) As Integer
        ' Turns the two-character text "\n" (VB string literals have no escapes) into a real line
        ' break before storing. Apostrophes are then replaced by Sonderzeichen_Schutz. Each zero
        ' target coordinate is stored as NULL on its own.
        If B.Text.Contains("\n") Then B.Text = B.Text.Replace("\n", Environment.NewLine)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@TXT", Sonderzeichen_Schutz(B.Text))
            cmd.Parameters.AddWithValue("@ART", B.Art)
            cmd.Parameters.AddWithValue("@Y", getNumericString_für_SQL(B.Y))
            cmd.Parameters.AddWithValue("@X", getNumericString_für_SQL(B.X))
            cmd.Parameters.AddWithValue("@WINKEL", getNumericString_für_SQL(B.Winkel))
            If B.Y_Ziel = 0 Then
                cmd.Parameters.AddWithValue("@YZIEL", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@YZIEL", getNumericString_für_SQL(B.Y_Ziel))
            End If
            If B.X_Ziel = 0 Then
                cmd.Parameters.AddWithValue("@XZIEL", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@XZIEL", getNumericString_für_SQL(B.X_Ziel))
            End If
            If B.ID = -1 Then
                If ID_aktualisieren Then
                    B.ID = InsertDs(cmd, "BESCHRIFTUNGEN")
                Else
                    InsertDs(cmd, "BESCHRIFTUNGEN", False)
                End If
            Else
                UpdateDs(cmd, "BESCHRIFTUNGEN", "ID=" & B.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return B.ID
    End Function

    ''' <summary>
    ''' Writes the area as alternating Y and X text with a comma decimal, which BuildFlächen
    ''' reverses. Only min(Y.Count, X.Count) pairs are written: with 3 Y and 2 X values Groesse is
    ''' 1, so 2 pairs are stored. With no values the text is empty.
    ''' </summary>
    Public Function setFläche(ByRef F As Fläche_aus_Datenbank, Optional ByVal ID_aktualisieren As Boolean = True) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)

            Dim Y_X_String As String = String.Empty
            Dim Groesse As Integer = F.Y.Count - 1
            If (F.X.Count - 1) < Groesse Then Groesse = F.X.Count - 1
            For i As Integer = 0 To Groesse
                If Y_X_String <> String.Empty Then Y_X_String &= "|-|"
                ' The separator is placed before every pair after the first, so Y 10.5 and X 20
                ' followed by Y 12 and X 21.25 give "10,5|-|20|-|12|-|21,25".
                Y_X_String &= F.Y.Item(i).ToString.Replace(".", ",") & "|-|" & F.X.Item(i).ToString.Replace(".", ",")
            Next
            cmd.Parameters.AddWithValue("@ART", F.Art)
            cmd.Parameters.AddWithValue("@YX", Y_X_String)
            If F.ID = -1 Then
                If ID_aktualisieren Then
                    F.ID = InsertDs(cmd, "FLAECHEN")
                Else
                    InsertDs(cmd, "FLAECHEN", False)
                End If
            Else
                UpdateDs(cmd, "FLAECHEN", "ID=" & F.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return F.ID
    End Function

    ''' <summary>
    ''' Writes only when the value differs from the stored one. If the sentinel comes back, the
    ''' parameter is missing and gets inserted; otherwise it is updated by its lower-cased name.
    ''' Names are stored lower-cased and trimmed, and apostrophes in the value are replaced by
    ''' Sonderzeichen_Schutz. The backup runs even when nothing was written.
    ''' </summary>
    Public Sub setParameter(Bezeichnung As String, Wert As String)
        Dim aktWert As String = getParameter(Bezeichnung, _Parameter_nicht_vorhanden_Text)
        If aktWert <> Wert Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.Parameters.AddWithValue("@BEZ", Bezeichnung.ToLower.Trim)
                cmd.Parameters.AddWithValue("@WERT", Sonderzeichen_Schutz(Wert))
                If aktWert = _Parameter_nicht_vorhanden_Text Then
                    InsertDs(cmd, "PARAMETER", False)
                Else
                    UpdateDs(cmd, "PARAMETER", "LOWER(BEZ)='" & SQL_Text(Bezeichnung.ToLower.Trim) & "'")
                End If
            End Using
        End If
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    ''' <summary>
    ''' DATUM is stored as "yyyy-MM-dd HH:mm:ss", the form that getBerechnungsdatei_jüngstes_Datum
    ''' relies on for MAX. Datei and Bemerkung are trimmed, and ID -1 inserts.
    ''' </summary>
    Public Function setBerechnung(ByRef Berechnung As Berechnung) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@DATEI", Berechnung.Datei.Trim)
            cmd.Parameters.AddWithValue("@TYP", Berechnung.Typ)
            cmd.Parameters.AddWithValue("@DATUM", Datum_für_SQL(Berechnung.Datum))
            cmd.Parameters.AddWithValue("@AKTIV", If(Berechnung.Aktiv, 1, 0))
            cmd.Parameters.AddWithValue("@INFO", If(Berechnung.Info_Ausgeben, 1, 0))
            cmd.Parameters.AddWithValue("@BEMERKUNG", Berechnung.Bemerkung.Trim)
            If Berechnung.ID = -1 Then
                Berechnung.ID = InsertDs(cmd, "BERECHNUNGEN")
            Else
                UpdateDs(cmd, "BERECHNUNGEN", "ID=" & Berechnung.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return Berechnung.ID
    End Function

    ''' <summary>
    ''' Renames a stack by updating BEMERKUNG of its non-deleted file-start record. No row is
    ''' created when that record does not exist.
    ''' </summary>
    Public Sub setBerechnungsdateiname(DateiIndex As String, Name As String)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@BEMERKUNG", Name.Trim)
            UpdateDs(cmd, "BERECHNUNGEN", "TYP = " & Berechnung.Typdefinitionen.Dateibeginn & " AND DATEI = '" & SQL_Text(DateiIndex) & "' AND (NOT GELOESCHT=1)")
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    ''' <summary>
    ''' Date.MinValue clears the transfer date to NULL, matching what GetDatum returns for NULL. Any
    ''' other date is written as "dd.MM.yyyy HH:mm:ss" text.
    ''' </summary>
    Public Sub setBerechnungsdatei_Übertragungsdatum(DateiIndex As String, Datum As Date)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If Datum <> Date.MinValue Then
                cmd.Parameters.AddWithValue("@UEBERTRAGUNGSDATUM", Datum.ToString("dd.MM.yyyy HH:mm:ss"))
            Else
                cmd.Parameters.AddWithValue("@UEBERTRAGUNGSDATUM", DBNull.Value)
            End If
            UpdateDs(cmd, "BERECHNUNGEN", "TYP = " & Berechnung.Typdefinitionen.Dateibeginn & " AND DATEI = '" & SQL_Text(DateiIndex) & "' AND (NOT GELOESCHT=1)")
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    ''' <summary>
    ''' Sets INFO on every calculation of the stack, soft-deleted ones included, since the WHERE has
    ''' no GELOESCHT condition. DATEI is compared exactly.
    ''' </summary>
    Public Sub setBerechnungen_InfoAusgeben(Meßstapelindex As String, Info_Ausgeben As Boolean)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "UPDATE BERECHNUNGEN SET INFO = " & If(Info_Ausgeben = True, 1, 0) &
                " WHERE DATEI = '" & SQL_Text(Meßstapelindex) & "'"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    ''' <summary>
    ''' WERTE receives the step's serialized ToString() text, which BuildBerechnungsschritte reads
    ''' back through init_aus_String. ID -1 inserts; any other ID updates.
    ''' </summary>
    Public Function setBerechnungsschritt(ByRef Berechnung As Berechnungsschritt) As Integer
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.Parameters.AddWithValue("@BERECHNUNG_ID", Berechnung.gehört_zu_Berechnung_ID)
            cmd.Parameters.AddWithValue("@TYP", Berechnung.Typ)
            cmd.Parameters.AddWithValue("@WERTE", Berechnung.ToString())
            If Berechnung.ID = -1 Then
                Berechnung.ID = InsertDs(cmd, "BERECHNUNGSSCHRITTE")
            Else
                UpdateDs(cmd, "BERECHNUNGSSCHRITTE", "ID=" & Berechnung.ID)
            End If
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
        Return Berechnung.ID
    End Function

    ''' <summary>
    ''' Hard-deletes the point, then all its positions and heights. IDs below 0 are ignored. The
    ''' three statements reuse one command and run inside whatever transaction the caller has
    ''' opened, if any.
    ''' </summary>
    Public Sub deletePunkt(ID As Integer)
        If ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM PUNKTE WHERE ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DELETE FROM LAGEN WHERE PUNKT_ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DELETE FROM HOEHEN WHERE PUNKT_ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    Public Sub deleteLage(ID As Integer)
        If ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM LAGEN WHERE ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    Public Sub deleteLagen(Punkt_ID As Integer)
        If Punkt_ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM LAGEN WHERE PUNKT_ID = " & Punkt_ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    Public Sub deleteHöhe(ID As Integer)
        If ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM HOEHEN WHERE ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    Public Sub deleteHöhen(Punkt_ID As Integer)
        If Punkt_ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM HOEHEN WHERE PUNKT_ID = " & Punkt_ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    ''' <summary>
    ''' Soft delete: GELOESCHT becomes 1 with the current time only where it is still 0, so a
    ''' repeated call keeps the first deletion time. The calculation's steps are then soft-deleted
    ''' the same way. The backup also runs for a negative ID.
    ''' </summary>
    Public Sub deleteBerechnung(ID As Integer)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If ID > -1 Then
                cmd.CommandText = "UPDATE BERECHNUNGEN SET GELOESCHT=1, GELOESCHT_DATUM='" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "' WHERE GELOESCHT=0 AND ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
                deleteBerechnungsschritte(ID)
            End If
            BACKUP_Projekt_sichern(, , _SQL)
        End Using
    End Sub

    ''' <summary>
    ''' Soft-deletes a whole stack: first the steps of each non-deleted calculation with that DATEI,
    ''' then the calculations. The order matters, because the first query finds calculations through
    ''' NOT GELOESCHT=1, which no longer matches once they are flagged. Indices of 0 or below are
    ''' ignored.
    ''' </summary>
    Public Sub deleteMeßstapelindex(DateiIndex As Integer)
        If DateiIndex <= 0 Then Exit Sub
        Dim _dateiindex As String = DateiIndex.ToString.ToLower.Trim
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "SELECT * FROM BERECHNUNGEN WHERE (NOT GELOESCHT=1) AND LOWER(DATEI) = '" & _dateiindex & "'"
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader
                Dim berechnung_ID_ordinal As Integer = sqldatareader.GetOrdinal("ID")
                ' Read is tested before the first row, so an empty stack issues no updates. The
                ' step updates run through other commands on the same connection while this reader
                ' is still open.
                Do While sqldatareader.Read
                    deleteBerechnungsschritte(CInt(sqldatareader(berechnung_ID_ordinal)))
                Loop
            End Using
        End Using

        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "UPDATE BERECHNUNGEN SET GELOESCHT=1, GELOESCHT_DATUM='" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "' WHERE GELOESCHT=0 AND LOWER(DATEI) = '" & _dateiindex & "'"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub
    Public Sub deleteLinie(ID As Integer)
        If ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM LINIEN WHERE ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    Public Sub deleteBeschriftung(ID As Integer)
        If ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM BESCHRIFTUNGEN WHERE ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    Public Sub deleteFläche(ID As Integer)
        If ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "DELETE FROM FLAECHEN WHERE ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    ''' <summary>
    ''' Soft-deletes a single step. The backup only runs when an ID of 0 or more was given.
    ''' </summary>
    Public Sub deleteBerechnungsschritt(ID As Integer)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If ID > -1 Then
                cmd.CommandText = "UPDATE BERECHNUNGSSCHRITTE SET GELOESCHT=1, GELOESCHT_DATUM='" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "' WHERE GELOESCHT=0 AND ID = " & ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
                BACKUP_Projekt_sichern(, , _SQL)
            End If
        End Using
    End Sub

    Public Sub deleteBerechnungsschritte(Berechnung_ID As Integer)
        If Berechnung_ID > -1 Then
            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                cmd.CommandText = "UPDATE BERECHNUNGSSCHRITTE SET GELOESCHT=1, GELOESCHT_DATUM='" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "' WHERE GELOESCHT=0 AND BERECHNUNG_ID = " & Berechnung_ID
                Log(cmd.CommandText)
                cmd.ExecuteNonQuery()
            End Using
            BACKUP_Projekt_sichern(, , _SQL)
        End If
    End Sub

    ''' <summary>
    ''' Without an ID (-1) the whole LAGESTATI table is emptied.
    ''' </summary>
    Public Sub deleteLagestati(Optional ID As Integer = -1)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If ID = -1 Then
                cmd.CommandText = "DELETE FROM LAGESTATI"
            Else
                cmd.CommandText = "DELETE FROM LAGESTATI WHERE ID = " & ID
            End If
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
            BACKUP_Projekt_sichern(, , _SQL)
        End Using
    End Sub

    Public Sub deleteHöhenstati(Optional ID As Integer = -1)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If ID = -1 Then
                cmd.CommandText = "DELETE FROM HOEHENSTATI"
            Else
                cmd.CommandText = "DELETE FROM HOEHENSTATI WHERE ID = " & ID
            End If
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
            BACKUP_Projekt_sichern(, , _SQL)
        End Using
    End Sub

    ''' <summary>
    ''' Removes every position not flagged as old. Rows with ALT NULL are kept, since NULL = 0 is
    ''' not true.
    ''' </summary>
    Public Sub deleteLagen_ohne_Alt_Flag()
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "DELETE FROM LAGEN WHERE ALT = 0"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
        End Using
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    Public Sub deleteHöhen_ohne_Alt_Flag()
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "DELETE FROM HOEHEN WHERE ALT = 0"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
            BACKUP_Projekt_sichern(, , _SQL)
        End Using
    End Sub

    ''' <summary>
    ''' First deletes points without any position, then heights whose point no longer exists. This
    ''' order lets the second statement also remove the heights of the points just deleted.
    ''' </summary>
    Public Sub deletePunkte_ohne_Lagen()
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "DELETE FROM PUNKTE WHERE NOT EXISTS(SELECT PUNKT_ID FROM LAGEN WHERE PUNKTE.ID = LAGEN.PUNKT_ID)"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM HOEHEN WHERE NOT EXISTS(SELECT ID FROM PUNKTE WHERE HOEHEN.PUNKT_ID = PUNKTE.ID)"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
            BACKUP_Projekt_sichern(, , _SQL)
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' One transaction per instance. _Transaction_Aktiv tracks whether it is open, because the
    ''' transaction object is kept after commit or rollback.
    ''' </summary>
    Private _Transaction As SQLiteTransaction
    Private _Transaction_Aktiv As Boolean = False

    ''' <summary>
    ''' Nesting is not supported: beginning while a transaction is open commits the open one first,
    ''' so its work can no longer be rolled back.
    ''' </summary>
    Public Sub Transaction_Begin()
        If Transaction_Aktiv Then Transaction_Commit()
        _Transaction = _SQL.SQL_Connection.BeginTransaction()
        _Transaction_Aktiv = True
    End Sub

    ''' <summary>
    ''' Commit and rollback do nothing when no transaction is open, and both run the project backup
    ''' afterwards.
    ''' </summary>
    Public Sub Transaction_Commit()
        If _Transaction_Aktiv = False Then Exit Sub
        _Transaction.Commit()
        _Transaction_Aktiv = False
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    Public Sub Transaction_Rollback()
        If _Transaction_Aktiv = False Then Exit Sub
        ' The flag is cleared before Rollback, so the transaction counts as closed even if
        ' Rollback throws.
        _Transaction_Aktiv = False
        _Transaction.Rollback()
        BACKUP_Projekt_sichern(, , _SQL)
    End Sub

    Public ReadOnly Property Transaction_Aktiv As Boolean
        Get
            Return _Transaction_Aktiv
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the database file with VACUUM on the same connection. The statement is logged, but
    ''' no backup follows.
    ''' </summary>
    Public Sub Vacuum()
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "VACUUM"
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Sortable text form with the four-digit year first, used for BERECHNUNGEN.DATUM so that text
    ''' comparison and MAX follow time order.
    ''' </summary>
    Private Shared Function Datum_für_SQL(NET_Datum As DateTime) As String
        Return NET_Datum.ToString("yyyy-MM-dd HH:mm:ss")
    End Function

#Region "für Autografvergleich"
    ''' <summary>
    ''' Returns the distinct position status texts present in LAGEN, with NULL returned as an empty
    ''' string.
    ''' </summary>
    Public Function getPunkte_VorhandeneLagestati() As List(Of String)
        Dim _Liste As New List(Of String)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "SELECT DISTINCT(LST) FROM LAGEN"
            Log(cmd.CommandText)
            Using _datenreader As SQLiteDataReader = cmd.ExecuteReader()
                While _datenreader.Read
                    _Liste.Add(GetString(_datenreader, 0))
                End While
                Return _Liste
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the distinct height status texts present in HOEHEN, with NULL returned as an empty
    ''' string.
    ''' </summary>
    Public Function getPunkte_VorhandeneHöhenstati() As List(Of String)
        Dim _Liste As New List(Of String)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "SELECT DISTINCT(HST) FROM HOEHEN"
            Log(cmd.CommandText)
            Using _datenreader As SQLiteDataReader = cmd.ExecuteReader()
                While _datenreader.Read
                    _Liste.Add(GetString(_datenreader, 0))
                End While
                Return _Liste
            End Using
        End Using
    End Function
#End Region

#Region "für Achsabsteckung"
    ''' <summary>
    ''' Without a stack index, every axis is returned ordered by DATEI. Otherwise DATEI is compared
    ''' lower-cased with the trimmed index.
    ''' </summary>
    Public Function getAchsen_für_Achsabsteckung(Optional Messstapelindex As String = "") As List(Of Achse)
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            If Messstapelindex.Trim = "" Then
                cmd.CommandText = "SELECT * FROM ACHSEN ORDER BY DATEI"
            Else
                cmd.CommandText = "SELECT * FROM ACHSEN WHERE LOWER(DATEI) = '" & SQL_Text(Messstapelindex.ToLower.Trim()) & "'"
            End If
            Log(cmd.CommandText)
            Using sqldatareader As SQLiteDataReader = cmd.ExecuteReader()
                Return BuildAchsen(sqldatareader)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' DATEI is read as an integer stack index. The two ALT columns count as an old point for any
    ''' non-zero value, and NULL counts as not old.
    ''' </summary>
    Public Function BuildAchsen(sqldatareader As SQLiteDataReader) As List(Of Achse)
        Dim Achsen As New List(Of Achse)
        ' Daten lesen und in Achsenliste schreiben
        If sqldatareader.Read Then
            If Ordinal_Achsen_ID = -1 Then
                Ordinal_Achsen_ID = sqldatareader.GetOrdinal("ID")
                Ordinal_Achsen_Datei = sqldatareader.GetOrdinal("DATEI")
                Ordinal_Achsen_PNR_A = sqldatareader.GetOrdinal("PNR_A")
                Ordinal_Achsen_PNR_E = sqldatareader.GetOrdinal("PNR_E")
                Ordinal_Achsen_PNR_A_ist_alt = sqldatareader.GetOrdinal("PNR_A_ALT")
                Ordinal_Achsen_PNR_E_ist_alt = sqldatareader.GetOrdinal("PNR_E_ALT")
                Ordinal_Achsen_Soll_X = sqldatareader.GetOrdinal("SOLL_X")
                Ordinal_Achsen_Soll_Y = sqldatareader.GetOrdinal("SOLL_Y")
                Ordinal_Achsen_Soll_Z = sqldatareader.GetOrdinal("SOLL_Z")
                Ordinal_Achsen_Mass_A = sqldatareader.GetOrdinal("MASS_A")
                Ordinal_Achsen_Mass_E = sqldatareader.GetOrdinal("MASS_E")
            End If

            Do
                Dim neueAchse As New Achse
                neueAchse.Meßstapelindex = GetInteger(sqldatareader, Ordinal_Achsen_Datei)
                neueAchse.PNR_A = GetString(sqldatareader, Ordinal_Achsen_PNR_A)
                neueAchse.PNR_E = GetString(sqldatareader, Ordinal_Achsen_PNR_E)
                neueAchse.PNR_A_ist_Altpunkt = If(GetInteger(sqldatareader, Ordinal_Achsen_PNR_A_ist_alt) = 0, False, True)
                neueAchse.PNR_E_ist_Altpunkt = If(GetInteger(sqldatareader, Ordinal_Achsen_PNR_E_ist_alt) = 0, False, True)
                neueAchse.Soll_X = GetDouble(sqldatareader, Ordinal_Achsen_Soll_X)
                neueAchse.Soll_Y = GetDouble(sqldatareader, Ordinal_Achsen_Soll_Y)
                neueAchse.Soll_Z = GetDouble(sqldatareader, Ordinal_Achsen_Soll_Z)
                neueAchse.Maß_A = GetDouble(sqldatareader, Ordinal_Achsen_Mass_A)
                neueAchse.Maß_E = GetDouble(sqldatareader, Ordinal_Achsen_Mass_E)
                Achsen.Add(neueAchse)
            Loop While sqldatareader.Read()
        End If
        Return Achsen
    End Function

    ''' <summary>
    ''' Replaces all axes of one stack: the old rows are deleted, then the list is inserted, and
    ''' Nothing only deletes. When no transaction is open, a temporary one makes the delete and the
    ''' inserts commit together, and it is committed after the backup. A transaction that is already
    ''' open is left to its owner.
    ''' </summary>
    Public Sub setAchsen_für_Achsabsteckung(Achsen As List(Of Achse), Meßstapelindex As Integer)
        Dim temp_Transaction As Boolean = Not Transaction_Aktiv
        If temp_Transaction Then Transaction_Begin()
        Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
            cmd.CommandText = "DELETE FROM ACHSEN WHERE DATEI = " & Meßstapelindex
            Log(cmd.CommandText)
            cmd.ExecuteNonQuery()
        End Using

        If Achsen IsNot Nothing Then
            For i As Integer = 0 To Achsen.Count - 1
                With Achsen(i)
                    Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                        cmd.Parameters.AddWithValue("@DATEI", Meßstapelindex)
                        cmd.Parameters.AddWithValue("@PNR_A", .PNR_A.Trim)
                        cmd.Parameters.AddWithValue("@PNR_E", .PNR_E.Trim)
                        cmd.Parameters.AddWithValue("@PNR_A_ALT", If(.PNR_A_ist_Altpunkt, 1, 0))
                        cmd.Parameters.AddWithValue("@PNR_E_ALT", If(.PNR_E_ist_Altpunkt, 1, 0))
                        cmd.Parameters.AddWithValue("@SOLL_X", getNumericString_für_SQL(.Soll_X))
                        cmd.Parameters.AddWithValue("@SOLL_Y", getNumericString_für_SQL(.Soll_Y))
                        cmd.Parameters.AddWithValue("@SOLL_Z", getNumericString_für_SQL(.Soll_Z))
                        cmd.Parameters.AddWithValue("@MASS_A", getNumericString_für_SQL(.Maß_A))
                        cmd.Parameters.AddWithValue("@MASS_E", getNumericString_für_SQL(.Maß_E))

                        InsertDs(cmd, "ACHSEN")
                    End Using
                End With
            Next
        End If

        BACKUP_Projekt_sichern(, , _SQL)
        ' The temporary transaction is committed only when this method opened it.
        If temp_Transaction Then Transaction_Commit()
    End Sub
#End Region

    ''' <summary>
    ''' NaN and infinity give "0", and because the argument is ByRef the caller's variable becomes 0
    ''' too. Otherwise the current-culture text gets a dot decimal, so 1234,5 becomes "1234.5".
    ''' </summary>
    Public Shared Function getNumericString_für_SQL(ByRef Expression As Double) As String
        If Double.IsNaN(Expression) OrElse Double.IsInfinity(Expression) Then
            Expression = 0
            Return "0"
        Else
            Return Expression.ToString.Replace(",", ".")
        End If
    End Function

    ''' <summary>
    ''' Replaces every apostrophe with an acute accent, so the stored text contains no single
    ''' quotes. Nothing is passed through unchanged.
    ''' </summary>
    Public Shared Function Sonderzeichen_Schutz(Wert As String) As String
        If Not Wert Is Nothing Then Wert = Wert.Replace("'", "´")
        Return Wert
    End Function

    ''' <summary>
    ''' Doubles single quotes for use inside an SQL string literal: a'b becomes a''b, which reads
    ''' back as a'b once enclosed in quotes. Nothing is returned as is.
    ''' </summary>
    Private Shared Function SQL_Text(Wert As String) As String
        If Wert Is Nothing Then Return Wert
        Return Wert.Replace("'", "''")
    End Function

    Private Function InsertDs(ByRef cmd As SQLiteCommand, ByVal tabellenname As String, Optional SCOPE_IDENTITY As Boolean = True, Optional DEV_SCOPE As Integer = -1) As Integer
        Dim sqlstatement As New StringBuilder("INSERT INTO " & tabellenname & " (")
        For i As Integer = 0 To cmd.Parameters.Count - 1
            sqlstatement.Append(cmd.Parameters.Item(i).ParameterName.Replace("@", String.Empty) & ",")
        Next
        ' Removes the trailing comma of the column list; the value list below is trimmed the same
        ' way.
        sqlstatement.Remove(sqlstatement.Length - 1, 1)
        sqlstatement.Append(") VALUES(")
        For i As Integer = 0 To cmd.Parameters.Count - 1
            sqlstatement.Append(cmd.Parameters.Item(i).ParameterName & ",")
        Next i
        sqlstatement.Remove(sqlstatement.Length - 1, 1)
        sqlstatement.Append(");")

        ' Debug-Infos
        Dim messages As New List(Of String)
        ' When SQL_Log is on, each parameter is logged as "name=value" ahead of the statement.
        If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) = "1" Then
            For i As Integer = 0 To cmd.Parameters.Count - 1
                Try
                    messages.Add(cmd.Parameters.Item(i).ParameterName & "=" & cmd.Parameters.Item(i).Value)
                Catch ex As Exception
                    If Debugger.IsAttached Then Debugger.Break()
                End Try
            Next
        End If

        ' The appended second statement returns the rowid of this insert, which ExecuteScalar
        ' delivers. With @PNR and @SY on PUNKTE the text is "INSERT INTO PUNKTE (PNR,SY)
        ' VALUES(@PNR,@SY); SELECT last_insert_rowid();".
        If SCOPE_IDENTITY Then
            ' immer AutoIncrement bei ID
            sqlstatement.Append(" SELECT last_insert_rowid();")
            cmd.CommandText = sqlstatement.ToString
            If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) = "1" Then
                messages.Add(cmd.CommandText)
                Log(messages)
            End If
            Dim ID As Integer = Convert.ToInt32(cmd.ExecuteScalar)
            If ID.Equals(0) Then
                Return DEV_SCOPE
            Else
                Return ID
            End If
        Else
            ' ohne AutoIncrement bei ID
            cmd.CommandText = sqlstatement.ToString
            If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) = "1" Then
                messages.Add(cmd.CommandText)
                Log(messages)
            End If
            cmd.ExecuteNonQuery()
            Return DEV_SCOPE
        End If
    End Function

    Private Function UpdateDs(ByVal cmd As SQLiteCommand, ByVal tabellenname As String, ByVal WHEREbedingung As String) As Integer
        Dim sqlstatement As New StringBuilder("UPDATE " & tabellenname & " SET ")
        For i As Integer = 0 To cmd.Parameters.Count - 1
            sqlstatement.Append(cmd.Parameters.Item(i).ParameterName.Replace("@", String.Empty) & "=" & cmd.Parameters.Item(i).ParameterName & ",")
        Next
        sqlstatement.Remove(sqlstatement.Length - 1, 1)
        If WHEREbedingung.Trim.Length > 0 Then sqlstatement.Append(" WHERE " & WHEREbedingung)
        cmd.CommandText = sqlstatement.ToString
        If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.SQL_Log) = "1" Then
            ' Debug-Info
            Dim messages As New List(Of String)
            For i As Integer = 0 To cmd.Parameters.Count - 1
                Try
                    messages.Add(cmd.Parameters.Item(i).ParameterName & "=" & cmd.Parameters.Item(i).Value)
                Catch ex As Exception
                    If Debugger.IsAttached Then Debugger.Break()
                End Try
            Next
            messages.Add(cmd.CommandText)
            Log(messages)
        End If
        Return cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' One-time data migrations, each guarded by a parameter flag that is set to "1" after the step
    ''' ran, even when no row needed a change. The four oldest steps run only for existing projects
    ''' whose stored Version_GEOINT is missing or below 13.5.27.1. Later steps run for every project
    ''' but change data only in existing ones. A transaction begins at the first actual change and
    ''' is committed once at the end.
    ''' </summary>
    Public Sub Datenbankupdate_Werte_prüfen_und_aktualisieren(ByVal ist_neues_Projekt As Boolean, Optional DB_Parameter_Version_GEOINT As String = "")
        Dim _Transaction As Boolean = False
        Dim folgende_Versionsprüfungen_ausführen As Boolean = False
        If Not ist_neues_Projekt Then
            ' A version passed by the caller takes precedence over the stored parameter.
            If DB_Parameter_Version_GEOINT = String.Empty Then DB_Parameter_Version_GEOINT = getParameter("Version_GEOINT", "")
            If Not DB_Parameter_Version_GEOINT.Trim = String.Empty Then
                ' A malformed version text makes System.Version throw, which aborts the whole
                ' update.
                Dim _Version As New System.Version(DB_Parameter_Version_GEOINT)
                If _Version < New System.Version(13, 5, 27, 1) Then folgende_Versionsprüfungen_ausführen = True
            Else
                folgende_Versionsprüfungen_ausführen = True
            End If
        End If
        If folgende_Versionsprüfungen_ausführen Then
            ' Recomputes GPS capture steps that have raw measurement data but no stored X
            ' coordinate. Coordinates, PDOP, HDOP and VDOP, and the 2D and 3D accuracy values are
            ' derived from the parsed GNSS records, and each step is then saved.
            If getParameter("2012020801", "0") <> "1" Then
                ' Version 20120208_01
                If Not ist_neues_Projekt Then
                    ' prüfen, ob UTM-Werte der GPS-Daten korrekt sind
                    Dim _Berechnungen As List(Of Berechnung) = getBerechnungen()
                    For i As Integer = 0 To _Berechnungen.Count - 1
                        If _Berechnungen(i).Typ = Berechnung.Typdefinitionen.GPS_erfassen Then
                            Dim _Berechnungsschritte As List(Of Berechnungsschritt) = getBerechnungsschritte(_Berechnungen(i).ID)
                            For j As Integer = 0 To _Berechnungsschritte.Count - 1
                                Dim GPS_Messdaten_String As String = _Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Messdaten)
                                ' Only steps with raw GPS data and an empty X coordinate are
                                ' changed; all others stay as they are.
                                If _Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_X_Koordinate) = "" AndAlso
                                        GPS_Messdaten_String <> "" Then
                                    ' keine UTM-Koordinaten vorhanden -> wahrscheinlich Default-Koordinatensystem. UTM aus Messdatentext berechnen und dann auf neues Koordinatensystem umrechnen
                                    If Not _Transaction Then
                                        Transaction_Begin()
                                        _Transaction = True
                                    End If
                                    ' UTM neu berechnen und auf neues Koordinatensystem transformieren
                                    Dim Y_UTM As Double
                                    Dim X_UTM As Double
                                    Dim Z_UTM As Double

                                    Dim GNSS_Daten As List(Of NorbeTia.GNSS.GNSS_Datensatz) = Funktionen.GPS.Messdaten_als_Berechnungsschritt_Eigenschaften(GPS_Messdaten_String)

                                    Dim Antennenhöhe As Double = _Berechnungsschritte(j).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Antennenhöhe)
                                    Dim Höhenoffset_anbringen As Boolean = _Berechnungsschritte(j).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.GPS_Höhenoffset_anbringen)

                                    Funktionen.GPS.Koordinaten_aus_Messdaten(GNSS_Daten, Y_UTM, X_UTM, Z_UTM, Antennenhöhe, False, Höhenoffset_anbringen)

                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Y_Koordinate, Y_UTM)
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_X_Koordinate, X_UTM)
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Z_Koordinate, Z_UTM)
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_PDOP, NorbeTia.GNSS.Funktionen.DOP(GNSS_Daten, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.PDOP))
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_HDOP, NorbeTia.GNSS.Funktionen.DOP(GNSS_Daten, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.HDOP))
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_VDOP, NorbeTia.GNSS.Funktionen.DOP(GNSS_Daten, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.VDOP))
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_2D, NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(GNSS_Daten, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_Lage))
                                    _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_3D, NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(GNSS_Daten, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_Lage_3D))
                                    _Berechnungsschritte(j).Speichern(Me)
                                End If
                            Next
                        End If
                    Next
                End If
                setParameter("2012020801", "1")
                If Not ist_neues_Projekt Then Funktionen.GC_Release(100, 25)
            End If

            ' For circle-line and arc intersection steps, point code index 1 becomes 2 and every
            ' higher index drops by one: 1→2, 2→1, 3→2, 4→3. Index 0 is left unchanged.
            If getParameter("2012022401", "0") <> "1" Then
                ' Version 20120224_01
                If Not ist_neues_Projekt Then
                    Dim _Berechnungen As List(Of Berechnung) = getBerechnungen()
                    For i As Integer = 0 To _Berechnungen.Count - 1
                        Select Case _Berechnungen(i).Typ
                            Case Berechnung.Typdefinitionen.Kreis_Geradenschnitt,
                                Berechnung.Typdefinitionen.Bogenschnitt
                                Dim _Berechnungsschritte As List(Of Berechnungsschritt) = getBerechnungsschritte(_Berechnungen(i).ID)
                                For j As Integer = 0 To _Berechnungsschritte.Count - 1
                                    ' The index is stored as a number inside the serialized
                                    ' values, read as a Double and converted with CInt.
                                    Dim Punktcode_Index As Integer = CInt(_Berechnungsschritte(j).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))
                                    If Punktcode_Index > 0 Then
                                        If Not _Transaction Then
                                            Transaction_Begin()
                                            _Transaction = True
                                        End If
                                        ' 02.05.2019 (Version_GEOINT 13.5.1) Punktcodedefinition geändert
                                        Dim neuer_Punktcode_Index As Integer
                                        If Punktcode_Index = 1 Then
                                            neuer_Punktcode_Index = 2
                                        Else
                                            neuer_Punktcode_Index = Punktcode_Index - 1
                                        End If
                                        _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, neuer_Punktcode_Index)
                                        _Berechnungsschritte(j).Speichern(Me)
                                    End If
                                Next
                        End Select
                    Next
                End If
                setParameter("2012022401", "1")
                If Not ist_neues_Projekt Then Funktionen.GC_Release(100, 25)
            End If

            ' Remaps point code indices through the per-type table below (old → new); orthogonal
            ' calculations, for example, map 4 → 2. Steps already marked with Punktcodes_Version
            ' are skipped, and every changed step is marked "1", so no step is converted twice.
            ' Index 0 and indices missing from the table stay unchanged. The message appears only
            ' when more than one calculation exists.
            If getParameter("2012031301", "0") <> "1" Then
                ' Version 20120313_01
                ' 13.03.2012 Änderung der Punktcodedefinitionen:
                ' die im Projekt verwendeten Kustag-Punktcodes erhalten ein "0" am Ende (s.auch INI-Punktcodes[Code_Kustag])
                ' in der INI neue Punktcodes einfügen, wenn nicht vorhanden und und in der Datenbank Berechnungen suchen, wo Punktcodes verwendet werden
                ' alle Punktcodenamensfelder (max. 7 pro Berechnung) umbenennen (in Kustag-Versionen ändert sich der Code)
                ' bei den Berechnungsschritten, wo Punktcodes verwendet werden, den alten Wert in einen 0-Wert umwandeln (sofern kleiner als 8)
                If Not ist_neues_Projekt Then
                    Dim _Berechnungsliste As List(Of Berechnung) = getBerechnungen()
                    If _Berechnungsliste.Count > 1 Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das Projekt wird nun automatisiert an die neuen NorbeTia-Punktcodes angepasst." & Environment.NewLine & Environment.NewLine &
                                                          "Bitte führen Sie zunächst unter 'Stapel bearbeiten / auswerten' eine Neuauswertung durch und prüfen anschließend die berechneten Koordinaten." & Environment.NewLine)
                    End If
                    For i As Integer = 0 To _Berechnungsliste.Count - 1
                        Dim _Berechnungsschritte As List(Of Berechnungsschritt) = getBerechnungsschritte(_Berechnungsliste(i).ID)
                        Dim Punktcodewerte As New Dictionary(Of Integer, Integer) ' key = alter Wert, value = neuer Wert

                        Select Case _Berechnungsliste(i).Typ
                            Case Berechnung.Typdefinitionen.Geraden_Parallelenschnitt,
                                Berechnung.Typdefinitionen.Kreis_Geradenschnitt,
                                Berechnung.Typdefinitionen.Bogenschnitt,
                                Berechnung.Typdefinitionen.Kreisbogenberechnung,
                                Berechnung.Typdefinitionen.Mivimextion,
                                Berechnung.Typdefinitionen.GPS_erfassen
                                Punktcodewerte.Add(1, 0)
                                Punktcodewerte.Add(2, 0)
                                Punktcodewerte.Add(3, 1)

                            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung
                                Punktcodewerte.Add(1, 0)
                                Punktcodewerte.Add(2, 0)
                                Punktcodewerte.Add(3, 1)
                                Punktcodewerte.Add(4, 2)

                            Case Berechnung.Typdefinitionen.Ziele_erfassen
                                Punktcodewerte.Add(1, 0)
                                Punktcodewerte.Add(2, 0)
                                Punktcodewerte.Add(3, 1)
                                Punktcodewerte.Add(4, 2)
                                Punktcodewerte.Add(5, 3)
                                Punktcodewerte.Add(6, 4)
                                Punktcodewerte.Add(7, 5)
                        End Select

                        If Punktcodewerte.Count > 0 Then
                            For j As Integer = 0 To _Berechnungsschritte.Count - 1
                                Dim bereits_umbenannt As Boolean = _Berechnungsschritte(j).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Punktcodes_Version)
                                If Not bereits_umbenannt Then
                                    Dim Punktcode_Index As Integer = CInt(_Berechnungsschritte(j).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))
                                    Dim neuer_Punktcode_Index As Integer
                                    If Punktcode_Index > 0 AndAlso Punktcodewerte.TryGetValue(Punktcode_Index, neuer_Punktcode_Index) Then
                                        If Not _Transaction Then
                                            Transaction_Begin()
                                            _Transaction = True
                                        End If
                                        _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, neuer_Punktcode_Index)
                                        _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcodes_Version, "1")
                                        _Berechnungsschritte(j).Speichern(Me)
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
                setParameter("2012031301", "1")
                If Not ist_neues_Projekt Then Funktionen.GC_Release(100, 25)
            End If

            ' Second remap, applied only to steps marked "1" by the previous one. Each mapped step
            ' is marked "2", including mappings that keep the value (0 → 0). For target capture,
            ' for example, 4 → 2 and 5 → 6.
            If getParameter("2013050201", "0") <> "1" Then
                ' Version 20130502_01
                ' 04.04.2012 Punktcodes geändert -> Code_Kustag um 2 erhöht. Bei Berechnungen wo noch "2012031301_umbenennen" = "1" vorhanden ist, Kustag-Code um 1 weitererhöhen
                If Not ist_neues_Projekt Then
                    Dim _Berechnungsliste As List(Of Berechnung) = getBerechnungen()
                    For i As Integer = 0 To _Berechnungsliste.Count - 1
                        Dim _Berechnungsschritte As List(Of Berechnungsschritt) = getBerechnungsschritte(_Berechnungsliste(i).ID)
                        Dim Punktcodewerte As New Dictionary(Of Integer, Integer) ' key = alter Wert, value = neuer Wert

                        Select Case _Berechnungsliste(i).Typ
                            Case Berechnung.Typdefinitionen.Geraden_Parallelenschnitt,
                                 Berechnung.Typdefinitionen.Kreis_Geradenschnitt,
                                 Berechnung.Typdefinitionen.Bogenschnitt,
                                 Berechnung.Typdefinitionen.Kreisbogenberechnung,
                                 Berechnung.Typdefinitionen.Mivimextion,
                                 Berechnung.Typdefinitionen.GPS_erfassen
                                Punktcodewerte.Add(0, 0)
                                Punktcodewerte.Add(1, 2)
                            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung
                                Punktcodewerte.Add(0, 0)
                                Punktcodewerte.Add(1, 1)
                                Punktcodewerte.Add(2, 2)
                            Case Berechnung.Typdefinitionen.Ziele_erfassen
                                Punktcodewerte.Add(0, 0)
                                Punktcodewerte.Add(1, 3)
                                Punktcodewerte.Add(2, 4)
                                Punktcodewerte.Add(3, 5)
                                Punktcodewerte.Add(4, 2)
                                Punktcodewerte.Add(5, 6)
                        End Select

                        If Punktcodewerte.Count > 0 Then
                            For j As Integer = 0 To _Berechnungsschritte.Count - 1
                                ' Only steps converted by the previous remap are touched here.
                                If _Berechnungsschritte(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcodes_Version) = "1" Then
                                    Dim Punktcode_Index As Integer = CInt(_Berechnungsschritte(j).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))
                                    Dim neuer_Punktcode_Index As Integer
                                    If Punktcodewerte.TryGetValue(Punktcode_Index, neuer_Punktcode_Index) Then
                                        If Not _Transaction Then
                                            Transaction_Begin()
                                            _Transaction = True
                                        End If
                                        _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, neuer_Punktcode_Index)
                                        _Berechnungsschritte(j).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcodes_Version, "2")
                                        _Berechnungsschritte(j).Speichern(Me)
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
                setParameter("2013050201", "1")
                If Not ist_neues_Projekt Then Funktionen.GC_Release(100, 25)
            End If
        End If

        ' For each height status listed comma-separated in the HSTs_Projekt parameter, inserts a
        ' HOEHENSTATI row. Designation and undulation table are copied from the matching entry
        ' returned by Höhenstati_XML_einlesen, and a non-empty geoidundulationstabelle parameter
        ' overrides the table. Both parameters are read through
        ' Globale_Objekte.SQL_Datenbankzugriff, not through this instance.
        If getParameter("2016120601", "0") <> "1" Then ' Version 20161206_01 -> 4.11
            ' Wenn noch nicht vorhanden, Geoidundulationstabelle der aktuellen Position den Höhenstatus zuordnen
            If Not ist_neues_Projekt Then
                Dim Alte_HSTs As List(Of String) = NorbeTia.Basis.Funktionen.String_zu_Generic_List(Globale_Objekte.SQL_Datenbankzugriff.getParameter("HSTs_Projekt", "").Trim, ",")
                Dim _vorhandene_HSTs As List(Of Höhenstatus) = Höhenstati_XML_einlesen()
                For Each neuer_HST_Text As String In Alte_HSTs
                    Dim neuer_HST As New Höhenstatus
                    neuer_HST.HST = neuer_HST_Text
                    For Each vorhandener_HST As Höhenstatus In _vorhandene_HSTs
                        If vorhandener_HST.HST = neuer_HST.HST Then
                            neuer_HST.Bezeichner = vorhandener_HST.Bezeichner
                            neuer_HST.Undulationstabelle = vorhandener_HST.Undulationstabelle
                            Exit For
                        End If
                    Next
                    ' Undulationstabelle ersetzen 
                    Dim Undulationstabelle As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("geoidundulationstabelle", "")
                    If Undulationstabelle <> String.Empty Then
                        neuer_HST.Undulationstabelle = Undulationstabelle
                    End If
                    InsertHöhenstatus(neuer_HST)
                Next
            End If
            setParameter("2016120601", "1")
        End If

        ' Replaces the text 'NULL' in the label target columns with real NULL, and zero MANUELL
        ' and RADIUS values of lines with NULL, matching what setBeschriftung, setLinie and
        ' getLinien expect.
        If getParameter("2017042501", "0") <> "1" Then ' Version 20170425_01 -> 5.2
            ' in allen Projekten leere Zeichenfolgen in den Feldern YZiel bzw. XZiel von Beschriftungen durch NULL ersetzen
            ' Linienradien und Manuell-Flags auf NULL, wenn 0
            If Not ist_neues_Projekt Then
                Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                    cmd.CommandText = "UPDATE Beschriftungen SET YZIEL = NULL WHERE YZIEL = 'NULL'"
                    Log(cmd.CommandText)
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "UPDATE Beschriftungen SET XZIEL = NULL WHERE XZIEL = 'NULL'"
                    Log(cmd.CommandText)
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "UPDATE Linien SET Manuell = NULL WHERE Manuell = 0"
                    Log(cmd.CommandText)
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "UPDATE Linien SET Radius = NULL WHERE Radius = 0"
                    Log(cmd.CommandText)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            setParameter("2017042501", "1")
        End If

        ' GPS-Rohdatensätze vereinigen
        ' Berechnungsschritt Ausgangswerte nach letzten Rohdatensatz verschieben
        If Not ist_neues_Projekt Then
            ' Runs on every call for existing projects and has no flag. In each stack the first
            ' GPS capture in getBerechnungen order is kept. The steps of every further GPS capture
            ' are moved to it, except its starting-value steps, which are deleted, and the further
            ' capture is deleted as well. Once a stack has a single GPS capture, later calls
            ' change nothing.
            Dim _update_running As Boolean = False
            Dim _Berechnungsdateiindizes As List(Of String) = getBerechnungsdateiIndizes()
            For i As Integer = 0 To _Berechnungsdateiindizes.Count - 1
                Dim _Berechnungen As List(Of Berechnung) = getBerechnungen(_Berechnungsdateiindizes(i))
                Dim erster_Rohdatensatz_ID As Integer = 0
                For j = 0 To _Berechnungen.Count - 1
                    If _Berechnungen(j).Typ <> Berechnung.Typdefinitionen.GPS_erfassen Then Continue For
                    ' ID 0 marks that no GPS capture has been seen yet in this stack.
                    If erster_Rohdatensatz_ID = 0 Then
                        erster_Rohdatensatz_ID = _Berechnungen(j).ID
                        Continue For
                    End If
                    If Not _Transaction Then
                        Transaction_Begin()
                        _Transaction = True
                    End If
                    _update_running = True
                    Dim _Berechnungsschritte_GPS As List(Of Berechnungsschritt) = getBerechnungsschritte(_Berechnungen(j).ID)
                    For k As Integer = 0 To _Berechnungsschritte_GPS.Count - 1
                        If _Berechnungsschritte_GPS(k).Typ <> Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte Then
                            _Berechnungsschritte_GPS(k).gehört_zu_Berechnung_ID = erster_Rohdatensatz_ID
                            _Berechnungsschritte_GPS(k).Speichern(Me)
                        Else
                            _Berechnungsschritte_GPS(k).Löschen(Me)
                        End If
                    Next
                    ' The further capture is removed through Löschen only after its steps have
                    ' been moved or deleted.
                    _Berechnungen(j).Löschen()
                Next
            Next
            If _update_running Then Funktionen.GC_Release(100, 25)
        End If

        If Not ist_neues_Projekt Then
            ' Berechnung mit Typ Dateibeginn in Datenbank einfügen, wenn nicht vorhanden
            Dim _Berechnungsdateiindizes As List(Of String) = getBerechnungsdateiIndizes()
            ' Each stack without a file-start record gets one, copying Datei and Datum from the
            ' first listed calculation (the first GPS capture when the stack has one). Its ID is
            ' then moved to the nearest free number below that calculation's ID. With a first ID
            ' of 5 and IDs 4 and 3 taken, it gets 2.
            For i As Integer = 0 To _Berechnungsdateiindizes.Count - 1
                Dim _Berechnungen As List(Of Berechnung) = getBerechnungen(_Berechnungsdateiindizes(i))
                If _Berechnungen.Count > 0 Then
                    Dim gibt_es_Dateibeginn As Boolean = False
                    For j = 0 To _Berechnungen.Count - 1
                        If _Berechnungen(j).Typ = Berechnung.Typdefinitionen.Dateibeginn Then
                            gibt_es_Dateibeginn = True
                            Exit For
                        End If
                    Next
                    If Not gibt_es_Dateibeginn Then
                        If Not _Transaction Then
                            Transaction_Begin()
                            _Transaction = True
                        End If
                        ' Verwendung der nächstverfügbaren ID unterhalb des Dateibeginns
                        Dim neue_Berechnungs_ID As Integer = 0
                        ' With a first ID of 1 there is no lower number, so neue_Berechnungs_ID
                        ' stays 0 and no record is created.
                        If _Berechnungen(0).ID > 1 Then
                            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                                For j As Integer = _Berechnungen(0).ID - 1 To 1 Step -1
                                    cmd.CommandText = "SELECT * FROM BERECHNUNGEN WHERE ID = " & j
                                    Log(cmd.CommandText)
                                    ' SELECT * with ExecuteScalar returns Nothing only when no row
                                    ' has this ID, so the downward loop stops at the first free
                                    ' ID.
                                    If cmd.ExecuteScalar() Is Nothing Then
                                        neue_Berechnungs_ID = j
                                        Exit For
                                    End If
                                Next
                            End Using
                        End If
                        If neue_Berechnungs_ID > 0 Then
                            Dim neue_Berechnung As New Berechnung(_Berechnungen(0).Datei, Berechnung.Typdefinitionen.Dateibeginn)
                            neue_Berechnung.Datum = _Berechnungen(0).Datum
                            ' After Speichern, the row stored under neue_Berechnung.ID is
                            ' renumbered to the free ID found above.
                            neue_Berechnung.Speichern()
                            ' ID überschreiben
                            Using cmd As New SQLiteCommand(_SQL.SQL_Connection)
                                cmd.CommandText = "UPDATE BERECHNUNGEN SET ID = " & neue_Berechnungs_ID & " WHERE ID = " & neue_Berechnung.ID
                                Log(cmd.CommandText)
                                cmd.ExecuteNonQuery()
                            End Using
                        Else
                            If Debugger.IsAttached Then Debugger.Break()
                        End If
                    End If
                End If
            Next
        End If

        ' Commits the single transaction when any migration step changed data.
        If _Transaction Then Transaction_Commit()

    End Sub

    ''' <summary>
    ''' For every step of every GPS capture, converts the stored UTM coordinates to geographic ones
    ''' using the currently set zone, then back to UTM with True as the last argument. The result
    ''' goes into both the GPS and the general coordinate fields, and the step is saved with Nothing
    ''' as argument.
    ''' </summary>
    Private Sub Datenbankupdate_Sonderfall_Thüringen_UTM32_Zone()
        ' getBerechnungen without a stack index returns every non-deleted calculation; only the
        ' GPS captures among them are processed.
        For Each GPS_Berechnung In getBerechnungen.Where(Function(bm) bm.Typ = Berechnung.Typdefinitionen.GPS_erfassen)
            For Each _Berechnungsschritt In getBerechnungsschritte(GPS_Berechnung.ID)
                ' alte Koordinaten
                Dim Y_old As Double = _Berechnungsschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Y_Koordinate)
                Dim X_old As Double = _Berechnungsschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_X_Koordinate)
                ' UTM in Geografische Koordinaten umrechnen (gehe von aktuell eingestellter UTM_Zone aus)
                Dim Neigung As Double
                Dim Länge As Double
                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_UTM_Geografisch(Y_old, X_old, Länge, Neigung)
                ' geografische Koordinaten in westliche UTM-Zone transformieren
                Dim Y As Double
                Dim X As Double
                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(Länge, Neigung, Y, X, True)
                _Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Y_Koordinate, Y)
                _Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_X_Koordinate, X)
                _Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, Y)
                _Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, X)
                _Berechnungsschritt.Speichern(Nothing)
            Next
        Next
    End Sub

End Class
