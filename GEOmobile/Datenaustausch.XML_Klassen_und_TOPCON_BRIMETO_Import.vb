' Defines the serializable containers used to exchange calculations, points, lines and photos with
' GEOsystem, and imports point lists from TOPCON or BRIMETO CSV export files. On the GEOsystem
' side, a Berechnung and its steps are wrapped so that each step's text, split at "|-|", becomes a
' list of strings; database lines and photos that points refer to are packed this way, photos with
' their file bytes. PL mirrors either a point or a line, and its Specified flags decide which
' members the XmlSerializer writes. For import, Import_Punkte_über_Datei checks the licence and
' the file, has Lese_TOPCON_BRIMETO_Exportdatei parse and filter the rows, then passes the list to
' Punkte_und_Linien_speichern. Shared fields carry the PNR range and the alphanumeric flag between
' those calls.
Imports GEO_mobile.Import_Daten.Ablaufdefinitionen
Imports NorbeTia.GNSS
Imports NorbeTia.Sharp
Imports GEO_mobile.Globale_Konstanten
Imports System.IO
Imports System.Xml.Serialization
Imports CC = Renvaren.Controls.CommonControls

Partial Public NotInheritable Class Datenaustausch


#Region "GEOsystem"
    Partial Public Class Geo8
        ''' <summary>
        ''' The two kinds of file a GEOsystem import can come from: a point and line file, or a
        ''' project XML.
        ''' </summary>
        Private Enum mögliche_Importdateitypen
            Pkt_Punkte_und_Linien
            XML_Projekt
        End Enum

        ' 4-teilige Daten-Struktur für den Austausch mit GEOsystem:
        '  - ein Object Berechnung mit Eigenschaften Berechnung_Typ---.Werte als List(of String) -> Berechnung_Typ_Kennzeichnung
        '    - ein oder mehrere Berechnungsschritte als List(of XML_Berechnungsschritt) ->  Berechnungsschritt ->  ·.Typ_Kennzeichnung
        '      - Berechnungsschritt_Werte als List(of String)    ------------------------------------ -> ·.Typ_Bezeichnung
        '      - ByteData() as Byte

        Class XML_Berechnungsschritt_für_Sortierung
            ''' <summary>
            ''' Wraps one step together with the keys it is sorted by; Sorter_GPS_Messungen compares
            ''' only PNR, so Datum plays no part in that order.
            ''' </summary>
            Public XML_Berechnungsschritt As XML_Berechnungsschritt = Nothing
            Public PNR As Decimal
            Public Datum As DateTime
        End Class

        '+++++++++++++++++++++++++++++++++
        '1. Berechnung
        '+++++++++++++++++++++++++++++++++
        <Serializable()>
        Class XML_Berechnung
            ''' <summary>
            ''' The calculation header; Berechnung_Typ_Kennzeichnung holds its Typ as an Integer so
            ''' the type survives serialization as a plain number.
            ''' </summary>
            Public Berechnung As Berechnung
            Public Berechnung_Typ_Kennzeichnung As Integer '-------------------------- ->  Berechnung.Typ
            Public Berechnungsschritte As New List(Of XML_Berechnungsschritt) '------- ->  .Teilberechnungen
        End Class

        ''' <summary>
        ''' One step inside an XML_Berechnung. Werte holds the step's ToString output split at
        ''' "|-|", and ByteData carries binary content such as a photo file, or Nothing.
        ''' </summary>
        <Serializable()>
        Class XML_Berechnungsschritt
            Public Typ_Bezeichnung As Berechnungsschritt.Typdefinitionen_BS '---------------- ->  ·.Typ
            Public Typ_Kennzeichnung As Integer '---------------------------------------------- ->  ·.Eigenschaften
            Public Werte As New List(Of String) '----------------------------------------------- ->  ·.Werte (Feldinhaltetrennung: |-|)
            Public ByteData() As Byte = Nothing
        End Class


#Region "Punktaustausch"


        ''' <summary>
        ''' Point or line record for the point exchange. Each public bool named
        ''' &lt;member&gt;Specified follows the XmlSerializer convention: when it is False, the
        ''' matching member is left out of the XML. The flags carry XmlIgnore so that they are not
        ''' written themselves. A new PL therefore writes nothing until a constructor sets flags.
        ''' </summary>
        Class PL
            <XmlIgnore()>
            Public ABMSpecified As Boolean = False
            Public ABM As String

            <XmlIgnore()>
            Public OASpecified As Boolean = False
            Public OA As String

            <XmlIgnore()>
            Public PNRSpecified As Boolean = False
            Public PNR As String
            <XmlIgnore()>
            Public SYSpecified As Boolean = False
            Public SY As String

            <XmlIgnore()>
            Public LagenSpecified As Boolean = False
            Public Lagen As New List(Of Lage)
            <XmlIgnore()>
            Public HöhenSpecified As Boolean = False
            Public Höhen As New List(Of Höhe)

            <XmlIgnore()>
            Public L_PNR1Specified As Boolean = False
            Public L_PNR1 As String
            <XmlIgnore()>
            Public L_PNR2Specified As Boolean = False
            Public L_PNR2 As String
            <XmlIgnore()>
            Public L_ArtSpecified As Boolean = False
            Public L_Art As String
            <XmlIgnore()>
            Public L_RadSpecified As Boolean = False
            Public L_Rad As Double


            ''' <summary>
            ''' Parameterless constructor, which the XmlSerializer needs to create instances when
            ''' reading; it leaves every Specified flag False.
            ''' </summary>
            Public Sub New()

            End Sub
            ''' <summary>
            ''' Fills the record from a point if P is given, and otherwise from L; when both are
            ''' passed, L is ignored, and when neither is passed the record stays empty.
            ''' </summary>
            Public Sub New(P As Punkt, L As Linie_aus_Datenbank)
                If (IsNothing(P) = False) Then
                    Me.PNR = P.Punktnummer

                    ' Each Lage and Höhe of the point is copied into its serializable nested
                    ' counterpart, in the order the point lists them.
                    For l_i = 0 To P.Lagen.Count - 1
                        Me.Lagen.Add(New Lage(P.Lagen.Item(l_i)))
                    Next
                    For h_i = 0 To P.Höhen.Count - 1
                        Me.Höhen.Add(New Höhe(P.Höhen.Item(h_i)))
                    Next

                    ' In VB, comparing Nothing with "" yields True, so a missing ALKIS value and
                    ' an empty one both leave ABM or OA unwritten.
                    If (P.ALKIS_Abmarkung <> "") Then
                        Me.ABMSpecified = True
                        Me.ABM = P.ALKIS_Abmarkung
                    End If
                    If (P.ALKIS_Objektart <> "") Then
                        Me.OASpecified = True
                        Me.OA = P.ALKIS_Objektart
                    End If
                    If (String.IsNullOrEmpty(P.Symbolcode) = False) Then
                        Me.SYSpecified = True
                        Me.SY = P.Symbolcode
                    End If


                    ' PNR and Lagen are always marked for output for a point, even if it has no
                    ' Lagen, while Höhen is written only when at least one height exists.
                    Me.PNRSpecified = True

                    Me.LagenSpecified = True
                    If (Me.Höhen.Count > 0) Then Me.HöhenSpecified = True
                ElseIf (IsNothing(L) = False) Then
                    ' A line writes its two point numbers and its kind unconditionally.
                    Me.L_PNR1 = L.PNR1
                    Me.L_PNR2 = L.PNR2
                    Me.L_Art = L.Art
                    Me.L_PNR1Specified = True
                    Me.L_PNR2Specified = True
                    Me.L_ArtSpecified = True
                    ' A radius of 0 leaves L_Rad out of the XML, so a reader sees 0 and "no
                    ' radius" the same way.
                    If (L.Radius <> 0) Then
                        Me.L_RadSpecified = True
                        Me.L_Rad = L.Radius
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Serializable copy of one planimetric position with its status and an old-position
            ''' flag; the three ALKIS texts are written only when they are non-empty.
            ''' </summary>
            Class Lage
                Public LST As String
                Public alt As Boolean
                Public Y As Double
                Public X As Double
                <XmlIgnore()>
                Public GSTSpecified As Boolean = False
                Public GST As String
                <XmlIgnore()>
                Public KSTSpecified As Boolean = False
                Public KST As String
                <XmlIgnore()>
                Public DESSpecified As Boolean = False
                Public DES As String

                Sub New()

                End Sub
                Public Sub New(L As GEO_mobile.Lage)
                    Me.LST = L.Lagestatus
                    Me.Y = L.Y
                    Me.X = L.X
                    Me.alt = L.ist_Alt_Lage

                    ' As in PL, Nothing counts as "" here, so only real text sets GSTSpecified,
                    ' KSTSpecified or DESSpecified.
                    If (L.ALKIS_Genauigkeitsstufe <> "") Then
                        Me.GSTSpecified = True
                        Me.GST = L.ALKIS_Genauigkeitsstufe
                    End If
                    If (L.ALKIS_Koordinatenstatus <> "") Then
                        Me.KSTSpecified = True
                        Me.KST = L.ALKIS_Koordinatenstatus
                    End If
                    If (L.ALKIS_Description <> "") Then
                        Me.DESSpecified = True
                        Me.DES = L.ALKIS_Description
                    End If

                End Sub
            End Class
            ''' <summary>
            ''' Serializable copy of one height; Z is taken from the source's cs member, and all
            ''' three members are always written.
            ''' </summary>
            Class Höhe
                Public HST As String
                Public alt As Boolean
                Public Z As Double

                Sub New()

                End Sub
                Public Sub New(H As GEO_mobile.Höhe)
                    Me.HST = H.Höhenstatus
                    Me.Z = H.cs
                    Me.alt = H.ist_Alt_Höhe
                End Sub
            End Class


        End Class

#End Region

        ''' <summary>
        ''' Builds one Linienaustausch calculation from every line the database returns for
        ''' SQL.getLinien(Nothing, True). Each line becomes one step holding PNR1, PNR2 and Art
        ''' (stored as Bemerkung). Only the step's text, split at "|-|", goes into the XML step; the
        ''' Berechnungsschritt object itself is not kept.
        ''' </summary>
        Private Shared Function Linien_zu_XML_Berechnung(SQL As SQL_Datenbankzugriff) As XML_Berechnung
            Dim Lin_XML_Berechnung As New XML_Berechnung
            ' The calculation gets an empty name; its ID is passed to each step so that the steps
            ' belong to it.
            Dim Lin_Berechnung As New Berechnung(String.Empty, Berechnung.Typdefinitionen.Linienaustausch)
            Lin_XML_Berechnung.Berechnung = Lin_Berechnung
            Lin_XML_Berechnung.Berechnung_Typ_Kennzeichnung = CType(Lin_Berechnung.Typ, Integer)

            Dim DB_Linien_Liste = SQL.getLinien(Nothing, True)

            For dbl_i = 0 To DB_Linien_Liste.Count - 1
                Dim DB_Linie = DB_Linien_Liste.Item(dbl_i)
                Dim Lin_Berechnungsschritt As New Berechnungsschritt(Lin_Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Linienaustausch)
                Lin_Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, DB_Linie.PNR1)
                Lin_Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, DB_Linie.PNR2)
                Lin_Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung, DB_Linie.Art)

                Dim XML_Linie As New XML_Berechnungsschritt
                XML_Linie.Typ_Bezeichnung = Berechnungsschritt.Typdefinitionen_BS.Linienaustausch
                ' Fixed type code for line steps; photo steps use 106 instead.
                XML_Linie.Typ_Kennzeichnung = 105
                Dim Linie_Werte = Split(Lin_Berechnungsschritt.ToString, "|-|")

                For lw_i = 0 To Linie_Werte.Length - 1
                    XML_Linie.Werte.Add(Linie_Werte(lw_i))
                Next

                Lin_XML_Berechnung.Berechnungsschritte.Add(XML_Linie)

                'Referenzlösung aufräumen
                DB_Linie = Nothing
            Next
            ' The database list is emptied and shrunk once all steps have been built, freeing it
            ' before the result is serialized.
            DB_Linien_Liste.Clear()
            DB_Linien_Liste.TrimExcess()

            Return Lin_XML_Berechnung
        End Function

        ''' <summary>
        ''' Packs the photos from the project's folder under Globale_Objekte.FotoPfad that are
        ''' referenced by points, each with its full file content. It returns Nothing when the
        ''' folder is missing, holds no files, or yields no referenced image, so callers must handle
        ''' Nothing rather than an empty calculation.
        ''' </summary>
        Private Shared Function Fotos_zu_XML_Berechnung(Projektname As String, verwendete_Fotodateinamen As List(Of String)) As XML_Berechnung
            Dim Fotopfad As String = System.IO.Path.Combine(Globale_Objekte.FotoPfad, Projektname)

            If Not System.IO.Directory.Exists(Fotopfad) _
            OrElse IO.Directory.GetFiles(Fotopfad).Count = 0 Then
                Return Nothing
            End If

            Dim Foto_XML_Berechnung As New XML_Berechnung
            Dim Foto_Berechnung As New Berechnung(String.Empty, Berechnung.Typdefinitionen.Fotoaustausch)
            Foto_XML_Berechnung.Berechnung = Foto_Berechnung
            Foto_XML_Berechnung.Berechnung_Typ_Kennzeichnung = CType(Foto_Berechnung.Typ, Integer)


            ' The extension is lower-cased and stripped of its dot, so "IMG_01.JPG" gives "jpg";
            ' files other than jpg, jpeg, png and bmp are skipped.
            For Each Fotofile As String In System.IO.Directory.GetFiles(Fotopfad)
                Dim Dateitype = Path.GetExtension(Fotofile).ToLower().Replace(".", "")

                If (Dateitype = "jpg" OrElse Dateitype = "jpeg" OrElse Dateitype = "png" OrElse Dateitype = "bmp") Then
                    Dim P_Foto_Datei_hat_Punktbezug As Boolean = False
                    ' Names are compared lower-cased and trimmed, so "IMG_01.JPG" in the folder
                    ' matches "img_01.jpg " in the list. A linear search is run for every file.
                    For vf_i = 0 To verwendete_Fotodateinamen.Count - 1
                        If (verwendete_Fotodateinamen(vf_i).ToLower.Trim = System.IO.Path.GetFileName(Fotofile).ToLower.Trim) Then
                            P_Foto_Datei_hat_Punktbezug = True
                            Exit For
                        End If
                    Next

                    If (P_Foto_Datei_hat_Punktbezug) Then
                        Dim Foto_BS As New Berechnungsschritt(Foto_Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Fotoaustausch)
                        ' Only the bare file name is stored in the step values; the folder path is
                        ' not carried over.
                        Foto_BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Foto_Dateiname, System.IO.Path.GetFileName(Fotofile))

                        Dim XML_Foto As New XML_Berechnungsschritt
                        XML_Foto.Typ_Bezeichnung = Berechnungsschritt.Typdefinitionen_BS.Fotoaustausch
                        XML_Foto.Typ_Kennzeichnung = 106
                        Dim XML_Foto_Werte = Split(Foto_BS.ToString, "|-|")
                        For ml_i = 0 To XML_Foto_Werte.Length - 1
                            XML_Foto.Werte.Add(XML_Foto_Werte(ml_i))
                        Next
                        ' The whole image is read into memory and travels inside the XML step, so
                        ' large photo sets make the result correspondingly large.
                        XML_Foto.ByteData = System.IO.File.ReadAllBytes(Fotofile)
                        Foto_XML_Berechnung.Berechnungsschritte.Add(XML_Foto)
                    End If
                End If
            Next
            ' A folder with images that no point refers to also yields Nothing.
            If (Foto_XML_Berechnung.Berechnungsschritte.Count = 0) Then
                Return Nothing
            End If

            Return Foto_XML_Berechnung
        End Function

        ''' <summary>
        ''' sortiert die Berechnungsschritte aufsteigend nach Punktnummer
        ''' </summary>
        Class Sorter_GPS_Messungen
            Implements IComparer(Of XML_Berechnungsschritt_für_Sortierung)
            ''' <summary>
            ''' Ascending by the decimal PNR, so 2 sorts before 10. Entries with equal PNR compare
            ''' as 0, and a List.Sort does not keep them in a guaranteed order.
            ''' </summary>
            Function Compare(ByVal x As XML_Berechnungsschritt_für_Sortierung, ByVal y As XML_Berechnungsschritt_für_Sortierung) As Integer _
                Implements IComparer(Of XML_Berechnungsschritt_für_Sortierung).Compare

                Compare = x.PNR.CompareTo(y.PNR)

            End Function
        End Class

        ''' <summary>
        ''' Complete project for transfer: the point data as one serialized byte block, plus one
        ''' byte block per measurement stack.
        ''' </summary>
        <Serializable()> Class Projekt_vollständig_XML
            Public Punktdaten_XML As Byte()
            Public Meßstapel As New List(Of Byte())

        End Class

    End Class
#End Region

#Region "TOPCON und BRIMETO"
    Partial Public Class TOPCON_und_BRIMETO
        ''' <summary>
        ''' Bounds of the PNR range, filled by Initialisiere_von_bis_PNR at the start of each read
        ''' and compared against each row's numeric PNR.
        ''' </summary>
        Private Shared _von_PNR_Dec As Decimal
        Private Shared _bis_PNR_Dec As Decimal
        ''' <summary>
        ''' These fields are Shared. Lese_TOPCON_BRIMETO_Exportdatei sets them, and
        ''' Import_Punkte_über_Datei reads the flag after the read, so the values always belong
        ''' to the most recent call.
        ''' </summary>
        Private Shared _alphanumerische_Punktnummern_vorhanden As Boolean

        ''' <summary>
        ''' Allgemeine Punktliste aus einer TOPCON- oder BRIMETO-Exportdatei übernehmen
        ''' </summary>
        ''' <param name="Dateiname"></param>
        ''' <param name="Zeilen_mit_unerwarteter_Wertanzahl"></param>
        ''' <param name="ctrlProgress"></param>
        ''' <param name="von_PNR"></param>
        ''' <param name="bis_PNR"></param>
        ''' <returns></returns>
        Public Shared Function Lese_TOPCON_BRIMETO_Exportdatei(Dateiname As String, Optional ByRef Zeilen_mit_unerwarteter_Wertanzahl As Integer = 0, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing, Optional ByVal von_PNR As String = "", Optional ByVal bis_PNR As String = "") As List(Of Datenaustausch.Import_Daten)
            ' Parses a comma-separated export file into import records. The field order comes from
            ' CSV_Feldindizes_ermitteln. A row is kept only if it has at least three fields, a
            ' positive PNR inside the range and non-empty Y and X. Rows with too few fields are
            ' counted into Zeilen_mit_unerwarteter_Wertanzahl, which the caller uses to ask before
            ' continuing.
            Dim Punktliste As New List(Of Datenaustausch.Import_Daten)

            Dim Z As Integer = 0
            Dim CSV_Trennzeichen As String = ","
            ' Reset on every call, so the flag reports only alphanumeric numbers found in the file
            ' just read.
            _alphanumerische_Punktnummern_vorhanden = False

            Datenaustausch.Initialisiere_von_bis_PNR(von_PNR, bis_PNR, _von_PNR_Dec, _bis_PNR_Dec)

            If Not IsNothing(ctrlProgress) Then
                ctrlProgress.itmInfotext.Label = "lese Datei"
                Application.DoEvents()
            End If

            Dim Anzahl_Zeilen As Integer
            ' First pass only counts lines to size the progress bar. A byte order mark, if
            ' present, overrides the default encoding, and the second pass opens the file the same
            ' way.
            Using sr As New StreamReader(Dateiname, System.Text.Encoding.Default, True)
                While Not sr.EndOfStream
                    sr.ReadLine()
                    Anzahl_Zeilen += 1
                End While
            End Using

            If Not IsNothing(ctrlProgress) Then
                ctrlProgress.ProgressBar1.Maximum = Anzahl_Zeilen
            End If
            ' The bar is advanced in chunks of about a tenth of the lines; for example, 25 lines
            ' give CInt(2.5) = 2 (banker's rounding). Under 5 lines the value is 0, so every
            ' accepted point triggers a step.
            Dim Progressbar_refresh_nach_Zeilen = CInt(Anzahl_Zeilen / 10)
            Dim Index_Progress As Integer


            ' Without the pnr, y and x positions no row can be read, so the user is told and an
            ' empty list is returned; the caller then also reports that no points were found.
            Dim CSV_Felddefinitionen As Dictionary(Of String, Integer) = Datenaustausch.TOPCON_und_BRIMETO.CSV_Feldindizes_ermitteln()

            If Not CSV_Felddefinitionen.ContainsKey("pnr") OrElse Not CSV_Felddefinitionen.ContainsKey("y") OrElse Not CSV_Felddefinitionen.ContainsKey("x") Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte die CSV-Formatdefinition in der GEOINT.INI prüfen:" & Environment.NewLine & Environment.NewLine & "Die Felder PNR, Y und X müssen in jedem Fall angegeben werden!")
                Return Punktliste
            End If

            Using sr_TOPCON_BRIMETO As New StreamReader(Dateiname, System.Text.Encoding.Default, True)

                While Not sr_TOPCON_BRIMETO.EndOfStream
                    ' Each line is trimmed and filtered before being split at the fixed comma
                    ' separator, so quoted fields containing commas are split as well.
                    Dim csv_values() As String = Split(Datenaustausch.Importdaten_unzulässige_Zeichen_filtern(sr_TOPCON_BRIMETO.ReadLine().Trim), CSV_Trennzeichen)
                    If csv_values.Length >= 3 Then
                        Dim L_Importdaten_Punkt_hinzufügen = True
                        Dim Importdaten_Datensatz As New Datenaustausch.Import_Daten

                        Dim PNR = csv_values(CSV_Felddefinitionen("pnr")).Trim
                        Dim PNR_Dec As Decimal
                        ' Non-numeric numbers are reduced to their digits and dots, so "P12A.3"
                        ' becomes "12.3" and "A-17" becomes "17". A number with no digits becomes
                        ' "", and its row is dropped.
                        If Not IsNumeric(PNR) Then
                            'vorhandene alphanumerische Punktnummern auf den numerischen Teil reduzieren
                            Dim tmp_numeric_PNR As String = ""
                            For pnr_i As Integer = 0 To PNR.Length - 1
                                If IsNumeric(PNR.Substring(pnr_i, 1)) OrElse PNR.Substring(pnr_i, 1) = "." Then
                                    tmp_numeric_PNR &= PNR.Substring(pnr_i, 1)
                                End If
                            Next
                            PNR = tmp_numeric_PNR
                            _alphanumerische_Punktnummern_vorhanden = True
                        End If
                        If IsNumeric(PNR) Then
                            ' Dots are turned into commas before Convert.ToDecimal, so the parse
                            ' relies on a comma decimal separator. Zero or negative numbers blank
                            ' the PNR, which excludes the row later.
                            PNR_Dec = Convert.ToDecimal(PNR.Replace(".", ","))
                            If PNR_Dec <= 0 Then PNR = ""
                        End If
                        Importdaten_Datensatz.PNR = PNR
                        If Importdaten_Datensatz.PNR.Trim <> "" Then
                            ' Rows outside [_von_PNR_Dec, _bis_PNR_Dec] and rows whose PNR is not
                            ' numeric are marked for exclusion but still parsed to the end.
                            If von_PNR IsNot Nothing OrElse bis_PNR IsNot Nothing Then
                                If IsNumeric(Importdaten_Datensatz.PNR) Then
                                    'Nur im angegebenen Nummernbereich gefundene Punkte werden importiert
                                    If PNR_Dec < _von_PNR_Dec OrElse PNR_Dec > _bis_PNR_Dec Then
                                        L_Importdaten_Punkt_hinzufügen = False
                                    End If
                                Else
                                    L_Importdaten_Punkt_hinzufügen = False
                                End If
                            End If
                        End If
                        ' An empty Y or X is marked with Double.MaxValue, and the acceptance test
                        ' below rejects such rows. A non-numeric value makes CDbl throw, and the
                        ' exception ends the whole read.
                        If csv_values(CSV_Felddefinitionen("y")).Trim <> "" Then
                            Importdaten_Datensatz.Y = CDbl(csv_values(CSV_Felddefinitionen("y")).Trim.Replace(".", ","))
                        Else
                            Importdaten_Datensatz.Y = Double.MaxValue
                        End If
                        If csv_values(CSV_Felddefinitionen("x")).Trim <> "" Then
                            Importdaten_Datensatz.X = CDbl(csv_values(CSV_Felddefinitionen("x")).Trim.Replace(".", ","))
                        Else
                            Importdaten_Datensatz.X = Double.MaxValue
                        End If
                        ' Optional fields are read only when they are configured and present in
                        ' the row. Missing LST and HST fall back to the global parameters, while
                        ' missing Z, SY and GST stay at their defaults.
                        If CSV_Felddefinitionen.ContainsKey("z") AndAlso (csv_values.Length - 1 >= CSV_Felddefinitionen("z")) AndAlso (csv_values(CSV_Felddefinitionen("z")).Trim <> "") Then
                            Importdaten_Datensatz.Z = CDbl(csv_values(CSV_Felddefinitionen("z")).Trim.Replace(".", ","))
                        End If
                        If CSV_Felddefinitionen.ContainsKey("sy") AndAlso (csv_values.Length - 1 >= CSV_Felddefinitionen("sy")) Then
                            Importdaten_Datensatz.SY = csv_values(CSV_Felddefinitionen("sy")).Trim
                        End If
                        If CSV_Felddefinitionen.ContainsKey("lst") AndAlso (csv_values.Length - 1 >= CSV_Felddefinitionen("lst")) Then
                            Importdaten_Datensatz.LST = csv_values(CSV_Felddefinitionen("lst")).Trim
                        Else
                            Importdaten_Datensatz.LST = Globale_Objekte.Parameter.LST
                        End If
                        If CSV_Felddefinitionen.ContainsKey("hst") AndAlso (csv_values.Length - 1 >= CSV_Felddefinitionen("hst")) Then
                            Importdaten_Datensatz.HST = csv_values(CSV_Felddefinitionen("hst")).Trim
                        Else
                            Importdaten_Datensatz.HST = Globale_Objekte.Parameter.HST
                        End If
                        If CSV_Felddefinitionen.ContainsKey("gst") AndAlso (csv_values.Length - 1 >= CSV_Felddefinitionen("gst")) Then
                            Importdaten_Datensatz.GST = csv_values(CSV_Felddefinitionen("gst")).Trim
                        End If

                        ' Accepted rows advance the progress counter.
                        If Importdaten_Datensatz.PNR.Trim <> "" AndAlso L_Importdaten_Punkt_hinzufügen AndAlso Importdaten_Datensatz.X <> Double.MaxValue AndAlso Importdaten_Datensatz.Y <> Double.MaxValue Then
                            If Importdaten_Datensatz.X = Double.MaxValue Then Importdaten_Datensatz.X = 0
                            If Importdaten_Datensatz.Y = Double.MaxValue Then Importdaten_Datensatz.Y = 0

                            Punktliste.Add(Importdaten_Datensatz)

                            If Not IsNothing(ctrlProgress) Then
                                Index_Progress += 1
                                If Index_Progress >= Progressbar_refresh_nach_Zeilen Then
                                    ctrlProgress.PerformStep(Index_Progress)
                                    Index_Progress = 0
                                End If
                            End If
                        Else
                            ' Each rejected or malformed row lowers the bar's maximum by one, so
                            ' the bar can still reach its end, since it steps only for accepted
                            ' points.
                            If Not IsNothing(ctrlProgress) Then ctrlProgress.ProgressBar1.Maximum -= 1
                        End If
                    Else
                        Zeilen_mit_unerwarteter_Wertanzahl += 1
                        If Not IsNothing(ctrlProgress) Then ctrlProgress.ProgressBar1.Maximum -= 1

                    End If
                    Z += 1
                End While
            End Using

            Return Punktliste
        End Function


        ''' <summary>
        ''' Imports a TOPCON or BRIMETO point file into the project and returns True only after
        ''' Punkte_und_Linien_speichern succeeds. The licence check comes first, then the file
        ''' checks and the read; if any rows were malformed, the user must confirm (the default
        ''' answer is No). Every exception from reading or saving is shown in an error dialog and
        ''' yields False.
        ''' </summary>
        Public Shared Function Import_Punkte_über_Datei(Dateiname As String, Datei_nach_Import_löschen As Boolean, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing, Optional ByVal von_PNR As String = "", Optional ByVal bis_PNR As String = "", Optional ByVal Undulation_anbringen As Boolean = False) As Boolean

            ' The licence check runs outside the Try, so no dialog or file access happens without
            ' a licence.
            If Globale_Objekte.Lizenz.Modul_GPS_Punktaustausch = Softlock.Lizenz.eModulstatus.keine_Lizenz Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Datenaustausch' liegt keine Lizenz vor!" & Environment.NewLine & Environment.NewLine & "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.")
                Return False
            End If

            Dim Zeilen_mit_unerwarteter_Wertanzahl As Integer = 0

            Try

                If Dateiname Is Nothing OrElse Dateiname = "" Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte eine Importdatei angeben!")
                    Return False
                End If
                If Not File.Exists(Dateiname) Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Importdatei '" & Dateiname & "' wurde nicht gefunden!")
                    Return False
                End If

                Dim Importdaten_Punktliste As List(Of Datenaustausch.Import_Daten) = Datenaustausch.TOPCON_und_BRIMETO.Lese_TOPCON_BRIMETO_Exportdatei(Dateiname, Zeilen_mit_unerwarteter_Wertanzahl, ctrlProgress, von_PNR, bis_PNR)

                ' The question is asked only when points were also found; if every row failed, the
                ' "no points" message below is shown instead.
                If Zeilen_mit_unerwarteter_Wertanzahl > 0 AndAlso Importdaten_Punktliste.Count > 0 Then
                    If Funktionen.Messagebox_mit_Standardbuttons_anzeigen(If(Zeilen_mit_unerwarteter_Wertanzahl = 1, "Eine Zeile", Zeilen_mit_unerwarteter_Wertanzahl & " Zeilen") & " der Importdatei wurden nicht verarbeitet, " & Environment.NewLine & "da diese nicht dem erwarteten Format " & If(Zeilen_mit_unerwarteter_Wertanzahl = 1, "entspricht.", "entsprechen.") & Environment.NewLine & Environment.NewLine & "Import der Datei (gefundene Punkte: " & Importdaten_Punktliste.Count & ") trotzdem fortsetzen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question) <> MsgBoxResult.Yes Then
                        Return False
                    End If
                End If
                If Importdaten_Punktliste.Count = 0 Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Import gefunden!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie den gewählten Punktnummernbereich bzw. ob die Datei im korrekten Format vorliegt.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                    Return False
                End If

                ' The undulation flag is passed straight to the save step; nothing is written
                ' before this call.
                If Datenaustausch.Punkte_und_Linien_speichern(Importdaten_Punktliste, ctrlProgress, Undulation_anbringen) Then

                    ' The shared flag is still the one set by the read just above, because this
                    ' check follows that call directly.
                    If _alphanumerische_Punktnummern_vorhanden Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Hinweis: Bei den in der Importdatei vorkommenden alphanumerischen Punktnummern wurde nur der numerische Teil übernommen.")
                    End If

                    If Datei_nach_Import_löschen Then
                        ' A failed deletion is reported, but the import still counts as successful
                        ' and returns True.
                        Try
                            File.Delete(Dateiname)
                        Catch ex As Exception
                            Funktionen.Fehlerdialog(ex, "Die Importdatei '" & Dateiname & "' konnte nicht automatisiert gelöscht werden!")
                        End Try

                    End If

                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                ' Any exception from reading, such as a non-numeric coordinate, lands here, and
                ' the method falls through to return False.
                Funktionen.Fehlerdialog(ex, "Datenaustausch (TOPCON/BRIMETO IM)")
            End Try

            Return False
        End Function

    End Class
#End Region

End Class
