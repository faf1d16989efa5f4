' Loads geoid undulation grids from binary or text files into a shared in-memory list of grid
' points and writes them into an SQLite table GEOID with columns Y, X and Z. Later it opens one
' such database and interpolates the undulation at a UTM position. Every member is shared: the
' readers fill the point list that SQL_DB_erstellen consumes, and Geoid_DB_öffnen sets the
' connection and grid spacings that Geoid_Höhe reads. Geoid_Höhe returns 0 unless a connection is
' open. It caches the neighbouring points it fetched and reuses them until they lie too far away
' or a refresh is requested. Geoid_DB_schließen empties that cache and releases the connection,
' and Geoid_DB_öffnen calls it before opening another database.
Imports System.Data.SQLite
Imports NorbeTia.Basis

''' <summary>
''' All members are Shared, so every caller works on one process-wide grid list, one connection and
''' one neighbour cache.
''' </summary>
Public NotInheritable Class Geoid_Höhen_SQLite

#Region " Membervariablen "

    ''' <summary>
    ''' One grid node. Latitude and longitude are in degrees, and Höhe holds the undulation value.
    ''' </summary>
    Private NotInheritable Class Gitterpunkt
        Public Breite As Double
        Public Länge As Double
        Public Höhe As Double
        ''' <summary>
        ''' Set when the height exceeds 99. SQL_DB_erstellen does not insert such points.
        ''' </summary>
        Public Höhe_ist_Pseudowert As Boolean
        ''' <summary>
        ''' Scratch distance, in degrees, to the most recent query point. Geoid_Höhe overwrites it
        ''' on every call, so it holds valid data only for the last query.
        ''' </summary>
        Public Strecke As Double
    End Class

    ''' <summary>
    ''' Filled by the readers and consumed by SQL_DB_erstellen. Only
    ''' Höhen_einlesen_ASCII_Brimeto_TRB and SQL_DB_erstellen clear it, so the binary and ASCII
    ''' readers append to whatever is already there.
    ''' </summary>
    Private Shared _Geoidhöhen_Gitterpunkte As New List(Of Gitterpunkt)
    ''' <summary>
    ''' Geoid_DB_geöffnet reports an open database by testing this field against Nothing.
    ''' </summary>
    Private Shared _SQL_Connection As SQLiteConnection = Nothing     ' Nothing, wenn kein DB geöffnet ist
    ''' <summary>
    ''' Grid points around the last queried position. Geoid_Höhe reuses them across calls, and
    ''' Geoid_DB_schließen empties the list.
    ''' </summary>
    Private Shared _nächste_Punkte As New List(Of Gitterpunkt)
    ''' <summary>
    ''' Only Höhen_einlesen_Binärdatei assigns these two spacings, taken from the file header.
    ''' </summary>
    Private Shared _Geoidhöhen_Gitterabstand_in_Breite As Double
    Private Shared _Geoidhöhen_Gitterabstand_in_Länge As Double
    ''' <summary>
    ''' Lazily built caches. After the first call they are never rebuilt, so .db files added later
    ''' stay invisible to them.
    ''' </summary>
    Private Shared _vorhandene_Undulationstabellen As List(Of String)
    Private Shared _vorhandene_lizenzfreie_Undulationstabellen As List(Of String)

    ''' <summary>
    ''' Grid spacing in degrees, set by Geoid_DB_öffnen. Geoid_Höhe uses it to size its query window
    ''' and to decide when the cache is stale.
    ''' </summary>
    Private Shared _Gitterabstand_Y As Double
    Private Shared _Gitterabstand_X As Double

#End Region

#Region " Einlesen der Höhen "

    ''' <summary>
    ''' If the file is missing, nothing happens. The file begins with 18 Int32 header values, which
    ''' are six degree/minute/second triples. The remaining Int32 values are heights, each divided
    ''' by 10000.
    ''' </summary>
    Public Shared Sub Höhen_einlesen_Binärdatei(Dateiname As String)
        If IO.File.Exists(Dateiname) Then
            Dim Header_Werte As New List(Of Integer)
            Dim Undulationswerte As New List(Of Double)

            Using fs As New IO.FileStream(Dateiname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Dim bBuffer(3) As Byte
                For i As Integer = 1 To 18
                    fs.Read(bBuffer, 0, 4)
                    Header_Werte.Add(BitConverter.ToInt32(bBuffer, 0))
                Next

                ' Reads four bytes at a time until no more than one byte remains before the end.
                Do Until fs.Position >= fs.Length - 1
                    fs.Read(bBuffer, 0, 4)
                    Undulationswerte.Add(BitConverter.ToInt32(bBuffer, 0) / 10000.0)
                Loop

            End Using

            ' Header order is south, north, west and east bound, then the latitude spacing and the
            ' longitude spacing.
            Dim Breite_Süd As Decimal = Convert_Decimal(Header_Werte(0), Header_Werte(1), Header_Werte(2))
            Dim Breite_Nord As Decimal = Convert_Decimal(Header_Werte(3), Header_Werte(4), Header_Werte(5))
            Dim Länge_West As Decimal = Convert_Decimal(Header_Werte(6), Header_Werte(7), Header_Werte(8))
            Dim Länge_Ost As Decimal = Convert_Decimal(Header_Werte(9), Header_Werte(10), Header_Werte(11))
            _Geoidhöhen_Gitterabstand_in_Breite = Convert_Decimal(Header_Werte(12), Header_Werte(13), Header_Werte(14))
            _Geoidhöhen_Gitterabstand_in_Länge = Convert_Decimal(Header_Werte(15), Header_Werte(16), Header_Werte(17))


            Dim i_Wert As Integer = 0
            ' Rows run north to south and columns run west to east. The half step added to the
            ' east bound stops rounding drift from dropping the last column. For example, with
            ' west 6.0, east 6.1 and spacing 0.05, the limit becomes 6.125 and the columns are
            ' 6.0, 6.05 and 6.1.
            For Breite As Double = Breite_Nord To Breite_Süd Step -_Geoidhöhen_Gitterabstand_in_Breite
                For Länge As Double = Länge_West To Länge_Ost + _Geoidhöhen_Gitterabstand_in_Länge / 2.0 Step _Geoidhöhen_Gitterabstand_in_Länge
                    Dim neuer_Gitterpunkt As New Gitterpunkt
                    ' Once the values run out, each remaining row exits immediately, so a short
                    ' file leaves the southern rows incomplete.
                    If i_Wert >= Undulationswerte.Count Then Exit For
                    neuer_Gitterpunkt.Breite = Breite
                    neuer_Gitterpunkt.Länge = Länge
                    neuer_Gitterpunkt.Höhe = Undulationswerte(i_Wert)
                    neuer_Gitterpunkt.Höhe_ist_Pseudowert = (neuer_Gitterpunkt.Höhe > 99)
                    _Geoidhöhen_Gitterpunkte.Add(neuer_Gitterpunkt)
                    i_Wert += 1
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' Reads a grid with a fixed extent of 50.25 to 52.6 north and 5.75 to 9.6 east. The spacings
    ''' are 2.35/141 ≈ 0.0166667 in latitude and 3.85/154 = 0.025 in longitude. It clears the list
    ''' first.
    ''' </summary>
    Public Shared Sub Höhen_einlesen_ASCII_Brimeto_TRB(Dateiname As String)
        _Geoidhöhen_Gitterpunkte.Clear()
        _Geoidhöhen_Gitterpunkte.TrimExcess()

        If IO.File.Exists(Dateiname) Then
            Dim Breite_Süd As Decimal = 50.25D
            Dim Breite_Nord As Decimal = 52.6D
            ' These locals share names with the shared spacing fields, so this method leaves those
            ' fields unchanged.
            Dim _Geoidhöhen_Gitterabstand_in_Breite As Decimal = (Breite_Nord - Breite_Süd) / 141
            Dim Länge_West As Decimal = 5.75D
            Dim Länge_Ost As Decimal = 9.6D
            Dim _Geoidhöhen_Gitterabstand_in_Länge As Decimal = (Länge_Ost - Länge_West) / 154

            ' Decimal arithmetic keeps the 0.025 steps exact. The bound comparison below then
            ' needs no tolerance.
            Using sr As New IO.StreamReader(Dateiname, System.Text.Encoding.Default, True)
                While Not sr.EndOfStream
                    ' Drops the first character of each line and splits on single spaces. Values
                    ' flow across lines in row order, so line breaks do not reset the column
                    ' position.
                    Dim Datenzeilen As String() = sr.ReadLine.Substring(1).Split(" ")

                    For i As Integer = 0 To Datenzeilen.Length - 1
                        ' Placeholder entries are not stored, but the position still advances
                        ' below, so later values keep their correct coordinates.
                        If Datenzeilen(i) <> "99.999" Then
                            Dim neuer_Gitterpunkt As New Gitterpunkt
                            neuer_Gitterpunkt.Breite = Breite_Nord
                            neuer_Gitterpunkt.Länge = Länge_West
                            ' Swapping the point for a comma relies on the implicit
                            ' string-to-Double conversion using a culture with a decimal comma.
                            ' Höhe_ist_Pseudowert stays False here.
                            neuer_Gitterpunkt.Höhe = Datenzeilen(i).Replace(".", ",")
                            _Geoidhöhen_Gitterpunkte.Add(neuer_Gitterpunkt)
                        End If
                        Länge_West += _Geoidhöhen_Gitterabstand_in_Länge
                        ' Wraps to the next row after 155 columns per row. After 154 steps the
                        ' longitude reaches exactly 9.6, and the next step gives 9.625, which
                        ' triggers the wrap.
                        If Länge_West > Länge_Ost Then
                            Länge_West = 5.75D
                            Breite_Nord -= _Geoidhöhen_Gitterabstand_in_Breite
                        End If
                    Next
                End While
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Expects one point per line, given as latitude, longitude and height separated by spaces.
    ''' Points are appended without clearing the list. A line with fewer than three values throws.
    ''' </summary>
    Public Shared Sub Höhen_einlesen_ASCIIdatei(Dateiname As String)
        If IO.File.Exists(Dateiname) Then
            Using fs As New IO.FileStream(Dateiname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Using sr As New IO.StreamReader(fs)
                    Do Until sr.EndOfStream
                        ' Trimming, collapsing double spaces and removing empty entries let
                        ' columns be separated by any run of spaces.
                        Dim Werte As String() = sr.ReadLine.Trim.Replace("  ", " ").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim neuer_Gitterpunkt As New Gitterpunkt

                        neuer_Gitterpunkt.Breite = Werte(0).Replace(".", ",")
                        neuer_Gitterpunkt.Länge = Werte(1).Replace(".", ",")
                        neuer_Gitterpunkt.Höhe = Werte(2).Replace(".", ",")
                        neuer_Gitterpunkt.Höhe_ist_Pseudowert = (neuer_Gitterpunkt.Höhe > 99)
                        _Geoidhöhen_Gitterpunkte.Add(neuer_Gitterpunkt)
                    Loop
                End Using
            End Using

        End If

    End Sub

#End Region

#Region " Dezimalzahl berechnen "

    ' Berechnung einer DMS-Koordinate in eine Dezimalzahl

    Private Shared Function Convert_Decimal(sDegrees As String, _
                                           sMinutes As String, _
                                           sSeconds As String) As Double

        ' Val parses a leading number and yields 0 when there is none. The callers pass Int32
        ' header values, which convert implicitly to String.
        Dim dDegrees As Double = Val(sDegrees)
        Dim dMinutes As Double = Val(sMinutes)
        Dim dSeconds As Double = Val(sSeconds)

        Convert_Decimal = dDegrees + ((dMinutes / 60.0) + (dSeconds / 3600.0) / 1000000.0)

    End Function

#End Region

#Region " Datenbankdateien "

    ''' <summary>
    ''' If files are given, the list is rebuilt from them with the ASCII reader. Otherwise the
    ''' database is written from whatever the list already holds, for example after
    ''' Höhen_einlesen_Binärdatei.
    ''' </summary>
    Public Shared Sub SQL_DB_erstellen(Dateiname As String, _
                                       Optional BKG_Quasigeoid_Binärdateien As List(Of String) = Nothing)
        If BKG_Quasigeoid_Binärdateien IsNot Nothing Then
            ' Sind mehrere Dateien anzugeben, dann kann im BKG-Datendownload nicht die ganze Deutschlandabdeckung ausgewählt werden, da die Datei maximal 2GB groß sein darf.
            _Geoidhöhen_Gitterpunkte.Clear()
            _Geoidhöhen_Gitterpunkte.TrimExcess()
            For Each Datei In BKG_Quasigeoid_Binärdateien
                Höhen_einlesen_ASCIIdatei(Datei)
            Next
        End If

        ' An existing database file is replaced rather than extended.
        If IO.File.Exists(Dateiname) Then IO.File.Delete(Dateiname)
        SQLiteConnection.CreateFile(Dateiname)
        Using Suchpfad As New SQLiteConnection("Data Source=" & Dateiname & ";Version=3;")
            Suchpfad.Open()
            Using Kommando As New SQLiteCommand(Suchpfad)
                ' ID is the rowid, so SQLite assigns it. Geoid_Höhe reads columns by position (1 =
                ' Y, 2 = X, 3 = Z), so this column order must stay.
                Kommando.CommandText = "CREATE TABLE GEOID (ID INTEGER PRIMARY KEY, Y NUMERIC, X NUMERIC, Z NUMERIC)"
                Kommando.ExecuteNonQuery()
            End Using

            ' All inserts go into one transaction that is committed after the loop. If an insert
            ' throws, the commit never runs.
            Dim sTransaktion As SQLiteTransaction = Suchpfad.BeginTransaction

            For i As Integer = 0 To _Geoidhöhen_Gitterpunkte.Count - 1
                With _Geoidhöhen_Gitterpunkte(i)
                    ' Pseudowerte nicht in die Datenbank schreiben
                    If Not .Höhe_ist_Pseudowert Then
                        Using Kommando As New SQLiteCommand("INSERT INTO GEOID (Y,X,Z) VALUES(@Y,@X,@Z)", Suchpfad)
                            Kommando.Parameters.AddWithValue("@Y", .Breite)
                            Kommando.Parameters.AddWithValue("@X", .Länge)
                            Kommando.Parameters.AddWithValue("@Z", .Höhe)
                            Kommando.ExecuteNonQuery()
                        End Using
                    End If
                End With
            Next

            sTransaktion.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Collects .db files in Undulationstabellenpfad whose names start with "Geoid_" or "GCG", or
    ''' contain "_NHN". GetFiles does not guarantee an order, yet Geoid_DB_öffnen falls back to the
    ''' first entry.
    ''' </summary>
    Public Shared Function vorhandene_Undulationstabellen() As List(Of String)
        If _vorhandene_Undulationstabellen Is Nothing Then
            _vorhandene_Undulationstabellen = New List(Of String)
            For Each sDB In IO.Directory.GetFiles(Undulationstabellenpfad, "*.db")
                Dim sName As String = IO.Path.GetFileNameWithoutExtension(sDB)
                If sName.StartsWith("Geoid_") OrElse sName.Contains("_NHN") OrElse sName.StartsWith("GCG") Then
                    _vorhandene_Undulationstabellen.Add(sDB)
                End If
            Next
        End If

        Return _vorhandene_Undulationstabellen
    End Function

    Public Shared Function vorhandene_lizenzfreie_Undulationstabellen() As List(Of String)
        If _vorhandene_lizenzfreie_Undulationstabellen Is Nothing Then
            _vorhandene_lizenzfreie_Undulationstabellen = New List(Of String)
            ' Lizenzfreie Undulationstabellen in der Reihenfolge der Priorität angeben
            Dim lizenzfreie_Undulationstabellen As New List(Of String)
            lizenzfreie_Undulationstabellen.Add("Geoid_NRW_frei.db")
            lizenzfreie_Undulationstabellen.Add("NW_NHN92.db")
            lizenzfreie_Undulationstabellen.Add("NW_NHN2007.db")
            lizenzfreie_Undulationstabellen.Add("NW_NHN2016.db")
            lizenzfreie_Undulationstabellen.Add("TH_NHN2016.db")
            ' Walks the priority list backwards and keeps only existing files, so the result holds
            ' the found files in reverse of the listed order.
            For i As Integer = lizenzfreie_Undulationstabellen.Count - 1 To 0 Step -1
                Dim sDatenbank As String = IO.Path.Combine(Undulationstabellenpfad, lizenzfreie_Undulationstabellen(i))
                If IO.File.Exists(sDatenbank) Then _vorhandene_lizenzfreie_Undulationstabellen.Add(sDatenbank)
            Next
        End If

        Return _vorhandene_lizenzfreie_Undulationstabellen
    End Function

    ''' <summary>
    ''' True when at least one of the listed license-free files exists in Undulationstabellenpfad.
    ''' </summary>
    Public Shared Function Lizenzfreie_Datenbank_vorhanden() As Boolean
        Return vorhandene_lizenzfreie_Undulationstabellen.Count > 0
    End Function

    Public Shared Function ist_Undulationstabelle_lizenzfrei(Dateiname As String) As Boolean
        ' Prüft, ob die angegebene Datenbank lizenzfrei ist
        Dateiname = IO.Path.GetFileNameWithoutExtension(Dateiname).ToLower.Trim
        ' Matching uses base names compared case-insensitively and without extension. A listed
        ' table that is not on disk therefore counts as not license-free.
        For i As Integer = 0 To vorhandene_lizenzfreie_Undulationstabellen.Count - 1
            If IO.Path.GetFileNameWithoutExtension(vorhandene_lizenzfreie_Undulationstabellen(i)).ToLower.Trim = Dateiname Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns False in these cases: no license-free table and no licence, the parameter is off
    ''' outside test mode, no table is found, the chosen table needs a licence, or opening fails. A
    ''' test table skips the parameter check and the per-table licence check.
    ''' </summary>
    Public Shared Function Geoid_DB_öffnen(Optional Testmodus_Tabelle As String = Nothing) As Boolean
        If Not Lizenzfreie_Datenbank_vorhanden() AndAlso Lizenz.Modul_Geoid = Softlock.Lizenz.eModulstatus.keine_Lizenz Then Return False

        ' Closes first, so every early return below leaves no connection open and an empty
        ' neighbour cache.
        Geoid_DB_schließen()

        If Testmodus_Tabelle Is Nothing AndAlso Not Parameter.Geoidundulation_SQLite_anbringen Then
            Return False
        End If

        Dim verfügbare_Undulationstabellen As List(Of String) = vorhandene_Undulationstabellen()
        Dim geöffnete_Datenbank As String = ""

        If Testmodus_Tabelle IsNot Nothing Then
            geöffnete_Datenbank = IO.Path.Combine(Undulationstabellenpfad, Testmodus_Tabelle)
        Else
            If verfügbare_Undulationstabellen.Count = 0 Then
                Return False
            ElseIf verfügbare_Undulationstabellen.Count = 1 Then
                geöffnete_Datenbank = verfügbare_Undulationstabellen(0)
            Else
                ' Es sind mehrere Undulationstabellen verfügbar -> feststellen, welche verwendet werden soll
                ' Ggf. ist der Parameter "Geoidundulationstabelle" gesetzt
                geöffnete_Datenbank = verfügbare_Undulationstabellen(0)
                For i As Integer = 0 To verfügbare_Undulationstabellen.Count - 1
                    If IO.Path.GetFileNameWithoutExtension(verfügbare_Undulationstabellen(i)).ToLower.Trim = Parameter.Geoidundulationstabelle.ToLower.Trim Then
                        geöffnete_Datenbank = verfügbare_Undulationstabellen(i)
                        Exit For
                    End If
                Next
            End If
        End If


        Dim Undulationstabellenname As String = IO.Path.GetFileNameWithoutExtension(geöffnete_Datenbank)

        If Testmodus_Tabelle Is Nothing AndAlso Not ist_Undulationstabelle_lizenzfrei(geöffnete_Datenbank) AndAlso Lizenz.Modul_Geoid = Softlock.Lizenz.eModulstatus.keine_Lizenz Then Return False

        Try

            ' The connection stays open after this method returns. Geoid_Höhe uses it until
            ' Geoid_DB_schließen runs.
            _SQL_Connection = New SQLiteConnection("Data Source=" & geöffnete_Datenbank & ";Version=3;")
            _SQL_Connection.Open()

            ' Gitterabstände ermitteln
            _Gitterabstand_Y = 0.01666667
            _Gitterabstand_X = 0.025

            If ist_Undulationstabelle_lizenzfrei(geöffnete_Datenbank) Then
                ' Die lizenzfreien Datenbanken beinhalten unregelmäßige Gitterpunkt-Abstände, daher wird hier ein mittlerer Gitterabstand berechnet
                _Gitterabstand_Y = 0.0
                _Gitterabstand_X = 0.0

                ' The first distinct value is stored as is and the second replaces it with the
                ' rounded difference. For example, 50.25 and 50.2666667 give 0.0166667. With no
                ' ORDER BY, these are the first two values SQLite returns. If only one distinct
                ' value exists, the spacing becomes that coordinate itself.
                Using SQL_Befehl As New SQLiteCommand("SELECT DISTINCT(Y) FROM GEOID LIMIT 2", _SQL_Connection)
                    Using sql_Antwort As SQLiteDataReader = SQL_Befehl.ExecuteReader()
                        While sql_Antwort.Read()
                            Dim Breite As Double = sql_Antwort.GetDouble(0)
                            If _Gitterabstand_Y = 0.0 Then
                                _Gitterabstand_Y = Breite
                            Else
                                _Gitterabstand_Y = NorbeTia.Basis.Funktionen.Runden(Math.Abs(_Gitterabstand_Y - Breite), 8)
                            End If
                        End While
                        sql_Antwort.Close()
                    End Using
                End Using
                Using SQL_Befehl As New SQLiteCommand("SELECT DISTINCT(X) FROM GEOID LIMIT 2", _SQL_Connection)
                    Using sql_Antwort As SQLiteDataReader = SQL_Befehl.ExecuteReader()
                        While sql_Antwort.Read()
                            Dim Länge As Double = sql_Antwort.GetDouble(0)
                            If _Gitterabstand_X = 0.0 Then
                                _Gitterabstand_X = Länge
                            Else
                                _Gitterabstand_X = NorbeTia.Basis.Funktionen.Runden(Math.Abs(_Gitterabstand_X - Länge), 8)
                            End If
                        End While
                        sql_Antwort.Close()
                    End Using
                End Using
            End If

            Return True
        Catch ex As Exception
            ' Reports the error, then releases the half-opened connection so Geoid_DB_geöffnet
            ' reads False.
            Funktionen.Fehlerdialog(ex, "Fehler beim Öffnen der Geoidhöhen-Datenbank ('" & geöffnete_Datenbank & "') - die Undulation wird nicht ausgewertet!")
            If _SQL_Connection IsNot Nothing Then Geoid_DB_schließen()
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Can be called repeatedly. Clearing the cache forces the next Geoid_Höhe call to query
    ''' afresh, and close errors are logged instead of raised.
    ''' </summary>
    Public Shared Sub Geoid_DB_schließen()
        _nächste_Punkte.Clear()
        _nächste_Punkte.TrimExcess()
        Try
            If _SQL_Connection IsNot Nothing Then
                _SQL_Connection.Close()
                _SQL_Connection.Dispose()
            End If
            _SQL_Connection = Nothing
        Catch ex As Exception
            ' Fehlermeldung in Fehlerdatei schreiben
            Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim Schließen der Geoid-DB!", False)
        End Try
    End Sub

    Public Shared ReadOnly Property Geoid_DB_geöffnet As Boolean
        Get
            Return _SQL_Connection IsNot Nothing
        End Get
    End Property

#End Region

#Region " Geoid-Höhen bestimmen "

    ' Ermittelt die Geoid-Höhe am Ort Y (Hochwert) / X (Rechtswert) durch Interpolation in mehreren Punkten
    Public Shared Function Geoid_Höhe(Y As Double, X As Double, _
                                      Optional nächste_Gitterpunkte_neu_bestimmen As Boolean = False) As Double
        ' Returns 0 when no database is open or either input coordinate is not positive.
        If _SQL_Connection Is Nothing Then Return 0.0
        If Y <= 0.0 OrElse X <= 0.0 Then Return 0.0

        Try
            ' An error while reading the parameter is swallowed only when a debugger is attached,
            ' and it is rethrown otherwise.
            If Not Parameter.Geoidundulation_SQLite_anbringen Then Return 0.0
        Catch ex As Exception
            If Not Debugger.IsAttached Then Throw
        End Try

        Dim Koordinate As Koordinatentrafo.Koordinate

        ' Ermitteln der UTM-Zone für die Mivimextion
        Dim Zone As Integer = Koordinatentrafo.UTMZoneErmittelnAusRW(Y)
        Koordinate = New Koordinatentrafo.Koordinate With {.Y = Y, .X = X}
        Koordinatentrafo.TransformUTMToGEOgraf(Zone, {Koordinate})

        Dim komplett_neu_bestimmt As Boolean = False
        ' Runs at most twice. A cached set is reused first, and if its nearest point is too far
        ' away, one fresh query follows.
        Do
            If _nächste_Punkte.Count = 0 OrElse nächste_Gitterpunkte_neu_bestimmen Then
                ' Nächste Gitterpunkte neu bestimmen / auslesen
                _nächste_Punkte.Clear()
                komplett_neu_bestimmt = True
                ' Ausgehend vom Theoretischen Punkt die nächsten Punkte aufsuchen. Immer einen mehr suchen, damit man die nächsten in jeder Richtung hat.

                Dim SQL_Befehl As New SQLiteCommand("SELECT * FROM GEOID WHERE " _
                                                          & "Y BETWEEN @Y_min AND @Y_max" _
                                                          & " AND " _
                                                          & "X BETWEEN @X_min AND @X_max" _
                                                          & " AND Z < 99.998",
                                                          _SQL_Connection)
                ' The window spans two spacings on each side, for example ±0.05° in longitude at
                ' 0.025 spacing, so up to five grid lines per axis. The Z filter leaves out
                ' placeholder heights.
                SQL_Befehl.Parameters.AddWithValue("@Y_min", Koordinate.Y - _Gitterabstand_Y * 2.0)
                SQL_Befehl.Parameters.AddWithValue("@Y_max", Koordinate.Y + _Gitterabstand_Y * 2.0)
                SQL_Befehl.Parameters.AddWithValue("@X_min", Koordinate.X - _Gitterabstand_X * 2.0)
                SQL_Befehl.Parameters.AddWithValue("@X_max", Koordinate.X + _Gitterabstand_X * 2.0)
                Using SQL_Befehl
                    Using SQL_Antwort As SQLiteDataReader = SQL_Befehl.ExecuteReader()
                        While SQL_Antwort.Read()
                            Dim neuer_Gitterpunkt As New Gitterpunkt
                            ' Columns are read by position: 1 = Y (latitude), 2 = X (longitude), 3
                            ' = Z.
                            neuer_Gitterpunkt.Breite = SQL_Antwort.GetDouble(1)
                            neuer_Gitterpunkt.Länge = SQL_Antwort.GetDouble(2)
                            neuer_Gitterpunkt.Höhe = SQL_Antwort.GetDouble(3)
                            _nächste_Punkte.Add(neuer_Gitterpunkt)
                        End While
                    End Using
                End Using
            End If

            ' Nun auswerten, welcher Punkt am nächsten liegt und sich bereits bei der Abfrage an Ort und Stelle befindet bzw. aus den 4 nächsten Punkten interpolieren
            Dim kleinste_Strecke As Double = Double.MaxValue
            For Each Punkt In _nächste_Punkte
                ' Plain Euclidean distance in degrees, with no scaling of longitude against
                ' latitude.
                Punkt.Strecke = Math.Sqrt((Punkt.Länge - Koordinate.X) ^ 2.0 + (Punkt.Breite - Koordinate.Y) ^ 2.0)
                ' An exact hit on a grid node returns that node's height directly.
                If Punkt.Strecke = 0 Then
                    Geoid_Höhe = Punkt.Höhe
                    Exit For
                End If
                If Punkt.Strecke < kleinste_Strecke Then kleinste_Strecke = Punkt.Strecke

            Next

            ' Staleness is judged against the longitude spacing only. A fresh query is never
            ' repeated, even if its nearest point is still far away.
            If Not komplett_neu_bestimmt AndAlso kleinste_Strecke > _Gitterabstand_X Then
                ' Komplett neue Bestimmung der nächsten Gitterpunkte
                nächste_Gitterpunkte_neu_bestimmen = True
            Else
                Exit Do
            End If
        Loop

        ' A value of 0 here means no exact node hit, so interpolation follows.
        If Geoid_Höhe = 0.0 Then
            If _nächste_Punkte.Count > 1 Then
                Dim obere_Grenze As Integer
                ' With more than four points, they are sorted by distance and indices 0 to 3, the
                ' nearest four, are used. With two to four points, all of them are used unsorted.
                If _nächste_Punkte.Count > 4 Then
                    ' gemäß Aufgabenstellung 24.04.2016 Punkte nach der Entfernung sortieren und den nächsten 3 Punkten ermitteln
                    ' z.B. 921 > 628  //  960 > 671
                    _nächste_Punkte.Sort(Function(p1, p2) p1.Strecke.CompareTo(p2.Strecke))
                    obere_Grenze = 3
                Else
                    obere_Grenze = _nächste_Punkte.Count - 1
                End If

                Dim kleine_Strecke As Double
                Dim W As Double
                Dim SW As Double = 0
                Dim geschafft_Kleinpunkt As Boolean = False

                ' With four or more points, the first point in each quadrant around the query is
                ' picked. On a sorted list this is the nearest point per quadrant.
                If obere_Grenze = 3 Then
                    ' Kleinpunktberechnung 2x durchführen, um sicherzustellen, dass keinesfalls eine Zeile/Spalte bevorzugt wird
                    Dim Index_SWNW As Integer = -1
                    Dim Index_SONO As Integer = -1
                    Dim Index_NWNO As Integer = -1
                    Dim Index_SWSO As Integer = -1
                    For i As Integer = 0 To _nächste_Punkte.Count - 1
                        With _nächste_Punkte(i)
                            ' A point with a latitude equal to the query falls in the northern
                            ' group, and one with an equal longitude falls in the eastern group.
                            If .Breite < Koordinate.Y Then
                                If .Länge < Koordinate.X Then
                                    If Index_SWNW = -1 Then Index_SWNW = i
                                Else
                                    If Index_SONO = -1 Then Index_SONO = i
                                End If
                            Else
                                If .Länge < Koordinate.X Then
                                    If Index_NWNO = -1 Then Index_NWNO = i
                                Else
                                    If Index_SWSO = -1 Then Index_SWSO = i
                                End If
                            End If
                            If Index_SWNW > -1 AndAlso Index_SONO > -1 AndAlso Index_NWNO > -1 AndAlso Index_SWSO > -1 Then
                                Exit For
                            End If
                        End With
                    Next

                    If Index_SWNW > -1 AndAlso Index_SONO > -1 AndAlso Index_NWNO > -1 AndAlso Index_SWSO > -1 Then
                        Try
                            Dim Kleinpunktrechnung As New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
                            Dim Kleinpunktrechnung2 As NorbeTia.Formeln.Formeln.Kleinpunktberechnung

                            ' The two western points, south then north, are converted to UTM with
                            ' their heights and form a line. The query's UTM input is set as
                            ' Altpunkt, then the line is computed again with Y reset to 0. Its
                            ' m_Werte then serve as an endpoint below.
                            With _nächste_Punkte(Index_SWNW)
                                Dim Y1 As Double, X1 As Double
                                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(.Breite, .Länge, Y1, X1, False)
                                Kleinpunktrechnung.PA = New NorbeTia.Formeln.Ortho(Y1, X1, .Höhe)
                            End With
                            With _nächste_Punkte(Index_NWNO)
                                Dim Y2 As Double, X2 As Double
                                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(.Breite, .Länge, Y2, X2, False)
                                Kleinpunktrechnung.PE = New NorbeTia.Formeln.Ortho(Y2, X2, .Höhe)
                            End With
                            Kleinpunktrechnung.Höhen = True
                            Kleinpunktrechnung.Init()
                            Kleinpunktrechnung.Rechnen()
                            Kleinpunktrechnung.Altpunkt = New NorbeTia.Formeln.Ortho(Y, X, 0.0)
                            Kleinpunktrechnung.Abstecken()
                            Kleinpunktrechnung.Y = 0.0
                            Kleinpunktrechnung.Altpunkt = Nothing
                            Kleinpunktrechnung.Init()
                            Kleinpunktrechnung.Rechnen()

                            Kleinpunktrechnung2 = New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
                            ' The same sequence runs on the two eastern points, south then north.
                            With _nächste_Punkte(Index_SONO)
                                Dim Y1 As Double, X1 As Double
                                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(.Breite, .Länge, Y1, X1, False)
                                Kleinpunktrechnung2.PA = New NorbeTia.Formeln.Ortho(Y1, X1, .Höhe)
                            End With
                            With _nächste_Punkte(Index_SWSO)
                                Dim Y2 As Double, X2 As Double
                                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(.Breite, .Länge, Y2, X2, False)
                                Kleinpunktrechnung2.PE = New NorbeTia.Formeln.Ortho(Y2, X2, .Höhe)
                            End With
                            Kleinpunktrechnung2.Höhen = True
                            Kleinpunktrechnung2.Init()
                            Kleinpunktrechnung2.Rechnen()
                            Kleinpunktrechnung2.Altpunkt = New NorbeTia.Formeln.Ortho(Y, X, 0.0)
                            Kleinpunktrechnung2.Abstecken()
                            Kleinpunktrechnung2.Y = 0.0
                            Kleinpunktrechnung2.Altpunkt = Nothing
                            Kleinpunktrechnung2.Init()
                            Kleinpunktrechnung2.Rechnen()

                            ' The two side results become the endpoints of a third line, evaluated
                            ' at the query position. Its Z, rounded to three decimals, is the
                            ' result.
                            If Kleinpunktrechnung.m_Werte IsNot Nothing AndAlso Kleinpunktrechnung2.m_Werte IsNot Nothing Then
                                Dim KlpR As New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
                                With Kleinpunktrechnung.m_Werte
                                    KlpR.PA = New NorbeTia.Formeln.Ortho(.Y, .X, .Z)
                                End With
                                With Kleinpunktrechnung2.m_Werte
                                    KlpR.PE = New NorbeTia.Formeln.Ortho(.Y, .X, .Z)
                                End With
                                KlpR.Höhen = True
                                KlpR.Init()
                                KlpR.Rechnen()
                                KlpR.Altpunkt = New NorbeTia.Formeln.Ortho(Y, X, 0.0)
                                KlpR.Abstecken()
                                KlpR.Altpunkt = Nothing
                                KlpR.Init()
                                KlpR.Rechnen()

                                Geoid_Höhe = NorbeTia.Basis.Funktionen.Runden(KlpR.m_Werte.Z, 3)
                                geschafft_Kleinpunkt = True
                            End If

                        Catch ex As Exception
                            ' A failure is only logged, and the inverse-distance weighting below
                            ' then supplies the value.
                            Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Ermittlung der Undulation! (Y: " & NorbeTia.Basis.Funktionen.Runden(Y, 3) & " / X: " & NorbeTia.Basis.Funktionen.Runden(X, 3) & ")", False)
                        End Try
                    End If
                End If

                ' Inverse-distance weighting with weight 1/d^1.5. For example, heights 40 at d = 1
                ' and 44 at d = 4 get weights 1 and 0.125, giving (40 + 5.5) / 1.125 ≈ 40.444.
                If geschafft_Kleinpunkt = False Then
                    For i As Integer = 0 To obere_Grenze
                        With _nächste_Punkte(i)
                            kleine_Strecke = 1.0 / (.Strecke * Math.Sqrt(.Strecke))
                            SW += .Höhe * kleine_Strecke
                            W += kleine_Strecke
                        End With
                    Next
                    Geoid_Höhe = NorbeTia.Basis.Funktionen.Runden(SW / W, 3)
                End If

            ElseIf _nächste_Punkte.Count = 1 Then
                ' A single point gives its own height. With no points, the result stays 0.
                Geoid_Höhe = NorbeTia.Basis.Funktionen.Runden(_nächste_Punkte(0).Höhe, 3)
            End If
        End If

    End Function


#End Region

End Class
