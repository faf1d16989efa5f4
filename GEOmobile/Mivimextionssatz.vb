''' <summary>
''' A mivimextion set stored as an INI file with extension ".trs" in MivimextionsSätzePfad.
''' </summary>
Public NotInheritable Class Mivimextionssatz

    ''' <summary>
    ''' One control point pair: in the file, the old side is stored as PNR|Y|X|Z|Aktiv and the new
    ''' side as PNR|Y|X|Z.
    ''' </summary>
    Public NotInheritable Class Paßpunkt
        Public Aktiv As Boolean
        Public PNR_alt As String
        Public Y_alt As Double
        Public X_alt As Double
        Public Z_alt As Double
        Public PNR_neu As String
        Public Y_neu As Double
        Public X_neu As Double
        Public Z_neu As Double
    End Class

    ''' <summary>
    ''' Coefficients of Transformiere_Einzelpunkt: Y' = tp1 + tpo*X + tpa*Y and X' = tp2 + tpa*X -
    ''' tpo*Y, with Hoehenverschub added to Z.
    ''' </summary>
    Public tp1 As Double
    Public tp2 As Double
    Public tpo As Double
    Public tpa As Double
    Public Hoehenverschub As Double

    Public Erstellungsdatum As Date
    Public Erstellungsprojekt As String
    ''' <summary>
    ''' Laden reads only PP_alt_1 to PP_alt_n for n equal to this value, and Speichern writes this
    ''' field rather than Paßpunkte.Count, so callers must keep both in step; being a Byte, it caps
    ''' the count at 255.
    ''' </summary>
    Public Anzahl_Paßpunkte As Byte
    Public Verdrehung As Double
    Public Maßstab As Double
    Public Paßpunkte As New List(Of Paßpunkt)

    ''' <summary>
    ''' Empty means no file has been chosen yet, which makes Dateipfad return an empty string.
    ''' </summary>
    Private _Dateiname_ohne_Endung_und_Pfad As String = String.Empty

    Public ReadOnly Property Dateipfad As String
        Get
            If _Dateiname_ohne_Endung_und_Pfad = String.Empty Then
                Return String.Empty
            End If
            Return IO.Path.Combine(Globale_Objekte.MivimextionsSätzePfad, _Dateiname_ohne_Endung_und_Pfad & ".trs")
        End Get
    End Property

    ''' <summary>
    ''' Gemerkte Mivimextionssätze laden
    ''' </summary>
    ''' <returns>True, wenn der TRS gefunden und geladen werden konnte</returns>
    Public Function Laden(ByVal Dateiname_ohne_Endung_und_Pfad As String) As Boolean
        ' The name is stored before the existence check, so Dateipfad points at the new file even
        ' when loading fails.
        _Dateiname_ohne_Endung_und_Pfad = Dateiname_ohne_Endung_und_Pfad
        If IO.File.Exists(Dateipfad) = False Then Return False
        ' The old points are only dropped once the file is known to exist; a missing file leaves
        ' the object unchanged apart from its name.
        Paßpunkte.Clear()
        Paßpunkte.TrimExcess()
        Try
            Dim Parser_Klasse = New IniParser.FileIniDataParser()
            Parser_Klasse.Parser.Configuration.CaseInsensitive = True
            Dim IniData_Klasse = Parser_Klasse.ReadFile(Dateipfad, System.Text.Encoding.UTF8)
            For Each Sektion As IniParser.Model.SectionData In IniData_Klasse.Sections
                ' Sections are matched by lowercased, trimmed name and unknown sections are
                ' ignored; "passpunkte" relies on Anzahl_Paßpunkte already set from "info", which
                ' Speichern writes first.
                Select Case Sektion.SectionName.ToLower.Trim
                    Case "info"
                        Erstellungsdatum = CDate(Sektion.Keys("Erstellungsdatum"))
                        Erstellungsprojekt = Sektion.Keys("Erstellungsprojekt")
                        Anzahl_Paßpunkte = CByte(Sektion.Keys("Anz_PP"))
                        ' The implicit string-to-Double conversion follows the current culture, so
                        ' periods become commas to read values written with either separator where
                        ' the comma is the decimal mark.
                        Verdrehung = Sektion.Keys("Verdrehung").Replace(".", ",")
                        Maßstab = Sektion.Keys("Maßstab").Replace(".", ",")
                    Case "berechnung"
                        tp1 = Sektion.Keys("tp1").Replace(".", ",")
                        tp2 = Sektion.Keys("tp2").Replace(".", ",")
                        tpo = Sektion.Keys("tpo").Replace(".", ",")
                        tpa = Sektion.Keys("tpa").Replace(".", ",")
                        Hoehenverschub = Sektion.Keys("Hoehenverschub").Replace(".", ",")
                    Case "passpunkte"
                        For i = 0 To Anzahl_Paßpunkte - 1
                            Dim alt_Punkt = Sektion.Keys("PP_alt_" & i + 1)
                            Dim neu_Punkt = Sektion.Keys("PP_neu_" & i + 1)
                            ' VB string comparison treats Nothing as empty, so an absent or empty
                            ' key skips this pair.
                            If alt_Punkt <> "" AndAlso neu_Punkt <> "" Then
                                Dim alt_Punkt_Array() = alt_Punkt.Split("|"c)
                                Dim neu_Punkt_Array() = neu_Punkt.Split("|"c)
                                ' Pairs with the wrong field count are skipped silently, so the
                                ' list can end up shorter than Anzahl_Paßpunkte while Laden still
                                ' returns True; point numbers must therefore not contain "|".
                                If alt_Punkt_Array.Length = 5 AndAlso neu_Punkt_Array.Length = 4 Then
                                    Dim PP As New Paßpunkt
                                    PP.PNR_alt = alt_Punkt_Array(0)
                                    PP.PNR_neu = neu_Punkt_Array(0)
                                    PP.Y_alt = alt_Punkt_Array(1).Replace(".", ",")
                                    PP.Y_neu = neu_Punkt_Array(1).Replace(".", ",")
                                    PP.X_alt = alt_Punkt_Array(2).Replace(".", ",")
                                    PP.X_neu = neu_Punkt_Array(2).Replace(".", ",")
                                    PP.Z_alt = alt_Punkt_Array(3).Replace(".", ",")
                                    PP.Z_neu = neu_Punkt_Array(3).Replace(".", ",")
                                    ' Aktiv is True only when the fifth field trims to exactly
                                    ' "1".
                                    PP.Aktiv = alt_Punkt_Array(4).Trim = "1"
                                    Paßpunkte.Add(PP)
                                End If
                            End If
                        Next
                End Select
            Next
            Return True
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Lesen des Mivimextionssatzes ('" & Dateiname_ohne_Endung_und_Pfad & "')!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mivimextionssätze speichern
    ''' </summary>
    ''' <returns>True, wenn der TRS erfolgreich gespeichert werden konnte</returns>
    Public Function Speichern(ByVal Dateiname_ohne_Endung_und_Pfad As String) As Boolean
        _Dateiname_ohne_Endung_und_Pfad = Dateiname_ohne_Endung_und_Pfad
        Try
            Global.NorbeTia.Basis.Funktionen.RemoveWriteProtection(Dateipfad)
            ' An existing file is truncated to zero length before the new content is written.
            If IO.File.Exists(Dateipfad) = True Then IO.File.Create(Dateipfad).Close() 'leeren und neu anlegen
            Dim IniData_Klasse As New IniParser.Model.IniData

            IniData_Klasse.Sections.AddSection("Info")
            With IniData_Klasse.Sections.Where(Function(x) x.SectionName = "Info").FirstOrDefault
                ' The stamp is the current time and the project is the global project name; the
                ' fields Erstellungsdatum and Erstellungsprojekt are not written.
                .Keys.AddKey("Erstellungsdatum", Now.ToString("dd.MM.yyyy HH:mm:ss"))
                .Keys.AddKey("Erstellungsprojekt", Globale_Objekte.Projektname)
                .Keys.AddKey("Anz_PP", Anzahl_Paßpunkte)
                .Keys.AddKey("Verdrehung", Verdrehung)
                .Keys.AddKey("Maßstab", Maßstab)
            End With

            IniData_Klasse.Sections.AddSection("Berechnung")
            With IniData_Klasse.Sections.Where(Function(x) x.SectionName = "Berechnung").FirstOrDefault
                .Keys.AddKey("tp1", tp1)
                .Keys.AddKey("tp2", tp2)
                .Keys.AddKey("tpo", tpo)
                .Keys.AddKey("tpa", tpa)
                .Keys.AddKey("Hoehenverschub", Hoehenverschub)
            End With

            IniData_Klasse.Sections.AddSection("Passpunkte")
            With IniData_Klasse.Sections.Where(Function(x) x.SectionName = "Passpunkte").FirstOrDefault
                For i = 0 To Paßpunkte.Count - 1
                    ' Field order must match the split in Laden: five parts for the old side with
                    ' Aktiv last, four for the new side.
                    Dim alt_pp As String = Paßpunkte(i).PNR_alt & "|" & Paßpunkte(i).Y_alt & "|" & Paßpunkte(i).X_alt & "|" & Paßpunkte(i).Z_alt & "|" & If(Paßpunkte(i).Aktiv, "1", "0")
                    Dim neu_pp As String = Paßpunkte(i).PNR_neu & "|" & Paßpunkte(i).Y_neu & "|" & Paßpunkte(i).X_neu & "|" & Paßpunkte(i).Z_neu
                    ' Keys count from 1, matching the i + 1 lookup in Laden.
                    .Keys.AddKey("PP_alt_" & i + 1, alt_pp)
                    .Keys.AddKey("PP_neu_" & i + 1, neu_pp)
                Next
            End With

            Dim Parser_Klasse = New IniParser.FileIniDataParser()
            Parser_Klasse.WriteFile(Dateipfad, IniData_Klasse, System.Text.Encoding.UTF8)
            Return True
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Speichern des Mivimextionssatzes ('" & Dateiname_ohne_Endung_und_Pfad & "')!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Koordinaten kommen in "Pixeln" : Y nach Osten (500000) / X nach Norden
    ''' </summary>
    Public Sub Transformiere_Einzelpunkt(ByRef X As Double, ByRef Y As Double, ByRef Z As Double)
        ' A point exactly at 0/0 is left completely unchanged, Z included.
        If X <> 0 OrElse Y <> 0 Then 'nur, wenn der Punkt mindestens nicht im Zentrum der Konstanten liegt
            ' Example: tp1=10, tp2=20, tpo=1, tpa=0 and X=2, Y=3 give Y_neu=10+2+0=12 and
            ' X_neu=20+0-3=17.
            Dim Y_neu = tp1 + tpo * X + tpa * Y
            Dim X_neu = tp2 + tpa * X - tpo * Y

            Z = Z + Hoehenverschub

            ' Both results are computed from the original X and Y before either is overwritten;
            ' assigning directly would feed the new Y into the X formula.
            Y = Y_neu
            X = X_neu

            Y = Global.NorbeTia.Basis.Funktionen.fns(Y)
            X = Global.NorbeTia.Basis.Funktionen.fns(X)
            Z = Global.NorbeTia.Basis.Funktionen.fns(Z)
        End If
    End Sub

End Class
