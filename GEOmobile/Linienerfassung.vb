' Holds the line attributes captured for each survey point (line role, arc role, line type,
' reference points, parallel offset), stores lists of them as compact XML, and turns a sequence of
' raw point records into line objects. Linienerfassung is the data record. Its shared XML helpers
' each build one serializer, one set of writer settings and one namespace table on first use and
' then reuse them. Auswertung.Linien_aus_Rohdaten walks the raw records twice. The first pass
' recognises tangent intersections, splines and arcs and flags the records it consumed in
' Rohdatensatz.verarbeitet; the second joins the remaining unflagged points with straight segments
' and adds closing, connection and end lines. LinienSorter then orders the result by
' LinienartMitNummer and Sortierindex.
Imports System.Xml
Imports System.Xml.Serialization
Imports NorbeTia.Basis

#Region "Linienobjekte erstellen"
''' <summary>
''' Attributes of one captured point as they take part in line building, kept as public fields with
''' short XML element names so each record stays small when a list is serialized.
''' </summary>
Public NotInheritable Class Linienerfassung

    ''' <summary>
    ''' Role of a point within a line. XmlSerializer writes enum members by name, so renaming a
    ''' member changes the stored XML, and strings written earlier would then fail to deserialize.
    ''' </summary>
    Enum eLinienfunktion
        ''' <summary>
        ''' ohne keeps the point out of any line. Linienende and Linienschluss both stop the
        ''' backward search for a line's first point, and Linienschluss also closes the line back to
        ''' that point in pass 2 of the evaluation.
        ''' </summary>
        ohne = 0
        Linienpunkt = 1
        Linienende = 2
        Linienschluss = 3
    End Enum

    ''' <summary>
    ''' Role of a point within an arc or spline: Bogenanfang opens one and Bogenende ends it; points
    ''' with ohne between them act as apex or intermediate points.
    ''' </summary>
    Enum eBogenfunktion
        ohne = 0
        Bogenanfang = 1
        Bogenende = 2
    End Enum

    ''' <summary>Linienfunktion</summary>
    <XmlElement("LFkt")>
    Public Linienfunktion As eLinienfunktion = eLinienfunktion.ohne
    ''' <summary>Bogenfunktion</summary>
    <XmlElement("BFkt")>
    Public Bogenfunktion As eBogenfunktion = eBogenfunktion.ohne
    ''' <summary>Linienart</summary>
    <XmlElement("Art")>
    Public Linienart As String = String.Empty
    ''' <summary>Referenzpunkt am Anfang der Linie</summary>
    <XmlElement("PAn")>
    Public PNR_Anschluss As String = String.Empty
    ''' <summary>Referenzpunkt am Ende der Linie</summary>
    <XmlElement("PAb")>
    Public PNR_Abschluss As String = String.Empty
    ''' <summary>gibt an, ob sich diese Erfassung auf eine Parallele bezieht</summary>
    <XmlElement("Par")>
    Public Parallele As Boolean = False
    ''' <summary>Parallelmaß (in Metern)</summary>
    <XmlElement("ParD")>
    Public Parallelmaß As Double = 0.0


    ''' <summary>
    ''' Copies field by field. All fields are value types or immutable strings, so the clone shares
    ''' no mutable state with the original. A field added to the class must also be copied here.
    ''' </summary>
    Public Function Clone() As Linienerfassung
        Dim Lclone As New Linienerfassung
        Lclone.Bogenfunktion = Bogenfunktion
        Lclone.Linienart = Linienart
        Lclone.Linienfunktion = Linienfunktion
        Lclone.Parallele = Parallele
        Lclone.Parallelmaß = Parallelmaß
        Lclone.PNR_Abschluss = PNR_Abschluss
        Lclone.PNR_Anschluss = PNR_Anschluss
        Return Lclone
    End Function

    ''' <summary>Wandelt eine Linienfunktion in einen String um</summary>
    Public Shared Function Linienfunktion_to_String(ByVal LF As eLinienfunktion) As String
        ' Short codes used to fill the string list below; ohne and any undefined value give
        ' String.Empty.
        Select Case LF
            Case eLinienfunktion.Linienpunkt : Return "LP"
            Case eLinienfunktion.Linienende : Return "LE"
            Case eLinienfunktion.Linienschluss : Return "LS"
            Case Else : Return String.Empty
        End Select
    End Function
    ''' <summary>Wandelt eine Bogenfunktion in einen String um</summary>
    Public Shared Function Bogenfunktion_to_String(ByVal BF As eBogenfunktion) As String
        ' Same scheme for arcs: ohne and undefined values map to String.Empty.
        Select Case BF
            Case eBogenfunktion.Bogenanfang : Return "BA"
            Case eBogenfunktion.Bogenende : Return "BE"
            Case Else : Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Built on the first call and then returned as the same list object every time, so a caller
    ''' that modifies the list changes it for all later callers.
    ''' </summary>
    Private Shared _Linienfunktionen_StringListe As List(Of String) = Nothing
    Public Shared Function Linienfunktionen_StringListe() As List(Of String)
        If _Linienfunktionen_StringListe Is Nothing Then
            '10/2018 durch Alrinor/Disto nicht in vollem Umfang genutzt
            _Linienfunktionen_StringListe = New List(Of String)
            Dim t_Lfkt = GetType(eLinienfunktion)
            ' Enum.GetValues returns the values in ascending order 0..3, giving {"", "LP", "LE",
            ' "LS"}, so each list index equals the enum value.
            For i = 0 To System.Enum.GetValues(t_Lfkt).Length - 1
                _Linienfunktionen_StringListe.Add(Linienfunktion_to_String(System.Enum.GetValues(t_Lfkt)(i)))
            Next i
        End If
        Return _Linienfunktionen_StringListe
    End Function
    Private Shared _Bogenfunktionen_StringListe As List(Of String) = Nothing
    Public Shared Function Bogenfunktionen_StringListe() As List(Of String)
        If _Bogenfunktionen_StringListe Is Nothing Then
            '10/2018 durch Alrinor/Disto nicht in vollem Umfang genutzt
            _Bogenfunktionen_StringListe = New List(Of String)
            Dim t_Bfkt = GetType(eBogenfunktion)
            ' Same construction for arcs, yielding {"", "BA", "BE"}, with each list index equal to
            ' the enum value.
            For i = 0 To System.Enum.GetValues(t_Bfkt).Length - 1
                _Bogenfunktionen_StringListe.Add(Bogenfunktion_to_String(System.Enum.GetValues(t_Bfkt)(i)))
            Next i
        End If
        Return _Bogenfunktionen_StringListe
    End Function

    ''' <summary>
    ''' Returns the offset the evaluation should use: the stored Parallelmaß only while Parallele is
    ''' set. For example, Parallele = False with Parallelmaß = 1.5 yields 0.0, so a leftover offset
    ''' never shifts a non-parallel line.
    ''' </summary>
    Public Function Parallelmaß_für_Auswertung() As Double
        If Parallele Then
            Return Parallelmaß
        Else
            Return 0.0
        End If
    End Function

#Region "XML"

    ''' <summary>
    ''' Built once for List(Of Linienerfassung) and reused, because constructing an XmlSerializer is
    ''' costly. ToXMLString and FromXMLString both depend on this exact list type as the XML root.
    ''' </summary>
    Private Shared ReadOnly Property XMLSerializer As XmlSerializer
        Get
            If _XMLSerializer Is Nothing Then
                ' The temporary list only supplies the generic list type; its contents are never
                ' used.
                Dim list As New List(Of Linienerfassung)
                _XMLSerializer = New XmlSerializer(list.GetType)
            End If
            Return _XMLSerializer
        End Get
    End Property
    Private Shared _XMLSerializer As XmlSerializer

    Private Shared ReadOnly Property XMLSettings As XmlWriterSettings
        Get
            If _XMLSettings Is Nothing Then
                _XMLSettings = New XmlWriterSettings
                ' No XML declaration and Auto conformance, so the output starts directly with the
                ' list's root element.
                _XMLSettings.OmitXmlDeclaration = True
                _XMLSettings.ConformanceLevel = ConformanceLevel.Auto
            End If
            Return _XMLSettings
        End Get
    End Property
    Private Shared _XMLSettings As XmlWriterSettings

    Private Shared ReadOnly Property XMLNamespaces As XmlSerializerNamespaces
        Get
            If _XMLNamespaces Is Nothing Then
                _XMLNamespaces = New XmlSerializerNamespaces
                ' A single empty prefix/namespace pair keeps the serializer from writing the
                ' default xsi and xsd namespace declarations on the root element.
                _XMLNamespaces.Add(String.Empty, String.Empty)
            End If
            Return _XMLNamespaces
        End Get
    End Property
    Private Shared _XMLNamespaces As XmlSerializerNamespaces

    ''' <summary>Wandelt eine Liste von Linienerfassungen in einen String im XML-Format um</summary>
    Public Shared Function ToXMLString(ByVal Linienerfassungen As List(Of Linienerfassung)) As String
        ' Returns String.Empty for Nothing, for an empty list, or when serialization throws. In
        ' the last case the exception is only logged, so callers cannot tell a failure from an
        ' empty input.
        Dim myXMLString As String = String.Empty
        If Not Linienerfassungen Is Nothing AndAlso Linienerfassungen.Count > 0 Then
            Try
                Using sw As New System.IO.StringWriter
                    Using writer As XmlWriter = XmlWriter.Create(sw, XMLSettings)
                        ' Uses the shared settings and namespace table, so every list is written
                        ' in the same compact form.
                        XMLSerializer.Serialize(writer, Linienerfassungen, XMLNamespaces)
                        myXMLString = sw.ToString
                    End Using
                End Using
            Catch ex As Exception
                Fehler_Log_Datei_schreiben(ex, "Fehler bei der XML-Serialisierung (Linienerfassungen)", False)
            End Try
        End If
        Return myXMLString
    End Function
    ''' <summary>Erstellt aus einem String im XML-Format eine Liste von Linienerfassungen</summary>
    Public Shared Function FromXMLString(ByVal Linienerfassungen As String) As List(Of Linienerfassung)
        ' Starts from an empty list, so Nothing, an empty string or a failed deserialization
        ' (logged, not rethrown) all return an empty list rather than Nothing.
        Dim myLinienerfassungen As New List(Of Linienerfassung)
        If Not Linienerfassungen Is Nothing AndAlso Linienerfassungen <> String.Empty Then
            Try
                Using sr As New System.IO.StringReader(Linienerfassungen)
                    ' The input must have the root that ToXMLString writes for List(Of
                    ' Linienerfassung), with element names LFkt, BFkt, Art, PAn, PAb, Par and
                    ' ParD. Elements that are missing leave the field initialiser defaults in
                    ' place.
                    myLinienerfassungen = CType(XMLSerializer.Deserialize(sr), List(Of Linienerfassung))
                End Using
            Catch ex As Exception
                Fehler_Log_Datei_schreiben(ex, "Fehler bei der XML-Deserialisierung (Linienerfassungen)", False)
            End Try
        End If
        Return myLinienerfassungen
    End Function
#End Region

    ''' <summary>
    ''' Turns raw records into line objects. It keeps no state of its own apart from the verarbeitet
    ''' flags it writes into the caller's records.
    ''' </summary>
    Public Class Auswertung

        'umstrukturierung zum Aufruf bei jedem Berechnen
        Public Shared Function Linien_aus_Rohdaten(ByVal Linienerfassungen As List(Of Rohdatensatz)) As List(Of Linienerfassung_Basis.LinienObjekt)
            ' Records are expected in capture order. All index arithmetic below (i + 1, i - 1,
            ' BogenEnde + 1) relies on neighbouring list positions. verarbeitet is set here but
            ' never cleared, so records already flagged on entry are skipped by the arc detection
            ' and by the straight-segment step.
            Dim myNeueLinien As New List(Of Linienerfassung_Basis.LinienObjekt)
            ' Any exception, including an index past the end of the list, ends the evaluation
            ' early; the objects built so far are still sorted and returned.
            Try

                'In der ersten Phase sollen zunächst die Bögen und Tangentenschnitte gebildet werden,
                'bei jedem Neuzeichnen immer wieder von Neuem ausgehend von der kompletten Liste,
                'um z.B. nach Einfügen eine Punktes Bögen und Tangentenschnitte in der oberen oder unteren Hälfte
                'des geänderten Punktes auszutauschen

                ' 1.) Bögen und Tangentenschnitte
                For i2 = 1 To 2 'mehrere Durchläufe, da mit einer Reihe ein Zeichenpunkt zwischen den Spline-Eckpunkten 
                    'aufgenommen worden sein kann. Durch 2 Iterationen wird dieser auch vom Vorgänger noch zur Saeite gelegt
                    For i = 0 To Linienerfassungen.Count - 1
                        ' Pass 1 (i2 = 1) builds curved elements and flags their records. Pass 2
                        ' (i2 = 2) must follow it, because it joins only unflagged points with
                        ' straight segments and would otherwise draw chords across arcs.
                        Dim Linienerfassung As Rohdatensatz = Linienerfassungen.Item(i)
                        If i2 = 1 Then
                            If (Not Linienerfassung.verarbeitet) AndAlso (Linienerfassungen.Item(i).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt) Then
                                Select Case Linienerfassung.Liniendaten.Bogenfunktion
                                    Case eBogenfunktion.ohne
                                        ' Tangent intersection pattern: plain point, Bogenanfang,
                                        ' Bogenende, plain point, all four with role Linienpunkt.
                                        ' i < Count - 3 guarantees that i + 3 exists; for example,
                                        ' Count = 6 allows i up to 2.
                                        If i < Linienerfassungen.Count - 3 AndAlso
                                            Linienerfassungen.Item(i + 1).Liniendaten.Bogenfunktion = eBogenfunktion.Bogenanfang AndAlso Linienerfassungen.Item(i + 1).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt AndAlso
                                            Linienerfassungen.Item(i + 2).Liniendaten.Bogenfunktion = eBogenfunktion.Bogenende AndAlso Linienerfassungen.Item(i + 2).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt AndAlso
                                            Linienerfassungen.Item(i + 3).Liniendaten.Bogenfunktion = eBogenfunktion.ohne AndAlso Linienerfassungen.Item(i + 3).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt Then

                                            ' All four records are consumed, including the closing
                                            ' plain point, so pass 2 draws no segment starting
                                            ' from any of them.
                                            For i4 = i To i + 3
                                                Linienerfassungen.Item(i4).verarbeitet = True
                                            Next

                                            ' The offset comes from the first point of the current
                                            ' line, not from this record.
                                            Dim ParallelmaßAnfang As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)

                                            '4 PNR = Tangentenschnitt
                                            myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Tangentenschnitt, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, False, 0.0, True, {Linienerfassung.PNR, Linienerfassungen.Item(i + 1).PNR, Linienerfassungen.Item(i + 2).PNR, Linienerfassungen.Item(i + 3).PNR}))

                                        End If
                                    ' At an arc start, a spline is tried first, which needs at
                                    ' least two intermediate points; otherwise an arc with a
                                    ' single apex is tried.
                                    Case eBogenfunktion.Bogenanfang
                                        'Zeichenpunkte auch ohne Bogenende akzeptieren
                                        '>Spline
                                        If i < Linienerfassungen.Count - 3 Then
                                            Dim BogenEnde As Integer = -1
                                            Dim Zeichenpunktanzahl As Integer = 0
                                            ' Scans forward over records of the same Linienart
                                            ' that have a line role; other types and role-less
                                            ' records are skipped. The scan stops at another
                                            ' BerechnungID, at another Bogenanfang, at the first
                                            ' Bogenende (whose index is remembered) or at any
                                            ' record that ends or closes the line.
                                            For j = i + 1 To Linienerfassungen.Count - 1
                                                If Linienerfassungen.Item(j).Liniendaten.Linienfunktion <> eLinienfunktion.ohne AndAlso Linienerfassungen.Item(j).Liniendaten.Linienart = Linienerfassung.Liniendaten.Linienart Then
                                                    If Linienerfassungen.Item(j).BerechnungID <> Linienerfassung.BerechnungID Then
                                                        Exit For
                                                    End If
                                                    Select Case Linienerfassungen.Item(j).Liniendaten.Bogenfunktion
                                                        Case eBogenfunktion.Bogenanfang
                                                            Exit For
                                                        Case eBogenfunktion.Bogenende
                                                            BogenEnde = j
                                                            Exit For
                                                        Case eBogenfunktion.ohne
                                                            Zeichenpunktanzahl += 1
                                                    End Select
                                                    ' An intermediate point that ends or closes the line
                                                    ' stops the scan, so a spline never runs past the
                                                    ' end of its line.
                                                    If Not Linienerfassungen.Item(j).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt Then
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            ' Example: BA at 4, ohne at 5 and 6, BE at 7 gives
                                            ' Zeichenpunktanzahl = 2 and BogenEnde = 7 >= 4 + 3,
                                            ' so a spline is formed. With only one intermediate
                                            ' point, the code falls through to the arc case.
                                            If BogenEnde >= i + 3 AndAlso Zeichenpunktanzahl >= 2 Then 'mindestens 2 Zeichendpunkte
                                                ' Has one slot per index from i to BogenEnde. Only
                                                ' matching records fill it, from the front, so
                                                ' skipped records leave Nothing at the tail.
                                                Dim Punktliste As String() = New String(BogenEnde - i) {}
                                                Dim Punktanzahl As Integer = 0
                                                For j = i To BogenEnde
                                                    If Linienerfassungen.Item(j).Liniendaten.Linienfunktion <> eLinienfunktion.ohne AndAlso Linienerfassungen.Item(j).Liniendaten.Linienart = Linienerfassung.Liniendaten.Linienart Then
                                                        ' The Bogenende record stays unflagged, so it can
                                                        ' start the next element, such as the straight
                                                        ' segment that pass 2 draws from it.
                                                        If j <> BogenEnde Then
                                                            Linienerfassungen.Item(j).verarbeitet = True
                                                        End If
                                                        Punktliste(Punktanzahl) = Linienerfassungen.Item(j).PNR
                                                        Punktanzahl += 1
                                                    End If
                                                Next
                                                Dim ParallelmaßAnfang As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)

                                                ' The sixth argument is True when the Bogenende
                                                ' record ends or closes the line instead of
                                                ' continuing it; arcs below use the same expression.
                                                myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Spline, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, Not Linienerfassungen.Item(BogenEnde).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt, 0.0, True, Punktliste))
                                                ' Once a spline has been created, the arc evaluation
                                                ' for this record is skipped.
                                                Continue For
                                            End If
                                        End If
                                        '>Bogen
                                        If i < Linienerfassungen.Count - 2 Then
                                            '1. Positionen des Bogenendes und des Scheitels suchen
                                            Dim BogenEnde As Integer = -1
                                            ' Same forward scan as for splines, but Scheitel keeps
                                            ' the last intermediate point before the Bogenende.
                                            ' The enclosing i < Count - 2 requires at least two
                                            ' records after the start.
                                            Dim Scheitel As Integer = -1
                                            For j = i + 1 To Linienerfassungen.Count - 1
                                                If Linienerfassungen.Item(j).Liniendaten.Linienfunktion <> eLinienfunktion.ohne AndAlso Linienerfassungen.Item(j).Liniendaten.Linienart = Linienerfassung.Liniendaten.Linienart Then
                                                    If Linienerfassungen.Item(j).BerechnungID <> Linienerfassung.BerechnungID Then
                                                        Exit For
                                                    End If
                                                    Select Case Linienerfassungen.Item(j).Liniendaten.Bogenfunktion
                                                        Case eBogenfunktion.Bogenanfang
                                                            Exit For
                                                        Case eBogenfunktion.Bogenende
                                                            BogenEnde = j
                                                            Exit For
                                                        Case eBogenfunktion.ohne
                                                            Scheitel = j
                                                    End Select
                                                    If Not Linienerfassungen.Item(j).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt Then
                                                        Exit For
                                                    End If
                                                End If
                                            Next

                                            '2. Koordinatenpunktnummern sammeln (Tangentenschnittpunkt, Scheitel, Bogenmittelpunkt)
                                            If Scheitel > 0 AndAlso BogenEnde > 0 AndAlso BogenEnde > Scheitel Then

                                                ' Reached only when the scan found an apex before
                                                ' the end (Scheitel > 0 and BogenEnde > Scheitel).
                                                ' Only the start and the apex are flagged; the
                                                ' Bogenende stays free for a following arc or
                                                ' straight segment.
                                                Linienerfassungen.Item(i).verarbeitet = True
                                                Linienerfassungen.Item(Scheitel).verarbeitet = True
                                                Dim ParallelmaßAnfang As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                                '3 PNR = Bogen
                                                myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Bogen, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, Not Linienerfassungen.Item(BogenEnde).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt, 0.0, True, {Linienerfassung.PNR, Linienerfassungen.Item(Scheitel).PNR, Linienerfassungen.Item(BogenEnde).PNR}))

                                                ' Chained arcs: while an arc ends with a
                                                ' Linienpunkt, a further apex followed by another
                                                ' Bogenende continues the curve, with the previous
                                                ' end as the new start. Example: BA 0, apex 1, BE 2,
                                                ' apex 3, BE 4 (Linienende) gives arcs {0,1,2} and
                                                ' {2,3,4}; the loop stops because record 4 ends the
                                                ' line.
                                                Dim EndeWeitereBögen As Boolean = Linienerfassungen.Item(BogenEnde).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt
                                                Dim Startindex As Integer = BogenEnde
                                                Do While EndeWeitereBögen
                                                    EndeWeitereBögen = False
                                                    ' The pattern is checked on consecutive list
                                                    ' positions only, without looking at Linienart or
                                                    ' BerechnungID.
                                                    If Startindex < Linienerfassungen.Count - 2 AndAlso
                                                        Linienerfassungen.Item(Startindex).Liniendaten.Bogenfunktion = eBogenfunktion.Bogenende AndAlso Linienerfassungen.Item(Startindex).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt AndAlso
                                                        Linienerfassungen.Item(Startindex + 1).Liniendaten.Bogenfunktion = eBogenfunktion.ohne AndAlso Linienerfassungen.Item(Startindex + 1).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt AndAlso
                                                        Linienerfassungen.Item(Startindex + 2).Liniendaten.Bogenfunktion = eBogenfunktion.Bogenende AndAlso Not Linienerfassungen.Item(Startindex + 2).Liniendaten.Linienfunktion = eLinienfunktion.ohne Then
                                                        'ein weiterer Bogen
                                                        For j = Startindex To Startindex + 1
                                                            ' The previous end and the new apex are consumed;
                                                            ' the new end stays free for the next round.
                                                            Linienerfassungen.Item(j).verarbeitet = True
                                                        Next
                                                        myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Bogen, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, Startindex, Not Linienerfassungen.Item(Startindex + 2).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt, 0.0, True, {Linienerfassungen.Item(Startindex).PNR, Linienerfassungen.Item(Startindex + 1).PNR, Linienerfassungen.Item(Startindex + 2).PNR}))
                                                        EndeWeitereBögen = Linienerfassungen.Item(Startindex + 2).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt
                                                        ' Moves to the new Bogenende, which becomes the
                                                        ' start of any further arc.
                                                        Startindex += 2
                                                    End If
                                                Loop
                                            ElseIf BogenEnde = i + 1 AndAlso i > 0 Then
                                                'kein Koordinatenpunkt erfasst, Zeile eigentlich singulär hier: Datensatz als Tangentenschnitt verarbeiten
                                                For j = i To BogenEnde
                                                    ' An arc start directly followed by its end, with no
                                                    ' apex, is treated as a tangent intersection from
                                                    ' the point before the start to the point after the
                                                    ' end; for example, i = 5 uses records 4, 5, 6 and
                                                    ' 7. i > 0 ensures that record i - 1 exists.
                                                    Linienerfassungen.Item(j).verarbeitet = True
                                                Next
                                                Dim ParallelmaßAnfang As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                                '4PNR = Tangentenschnitt
                                                myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Tangentenschnitt, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, False, 0.0, True, {Linienerfassungen.Item(i - 1).PNR, Linienerfassung.PNR, Linienerfassungen.Item(BogenEnde).PNR, Linienerfassungen.Item(BogenEnde + 1).PNR}))
                                                'hier 3 Pnr, für bogen macht sparatode Behandlung Sinn, weil PNR nicht in Sequenz, hier macht Routine Linie_bilden eigentlich keinen Sinn
                                                ' - einzige Funktion, bei der ein Paralleles Maß eine Bedeutung hat: Rekonstruktion Parallele
                                            Else
                                                'mindestens eine Zeile dazwischen, die nicht richtig lief, daher nicht auflösbar
                                            End If
                                        Else
                                            'letzte Zeile: kein Bogen mehr auflösen
                                        End If
                                    ' Bogenende records and undefined arc roles produce nothing in
                                    ' pass 1; they are picked up as ends of the elements above or
                                    ' in pass 2.
                                    Case Else
                                        '1 Punkt von 4 als Tangentenschnitt
                                End Select
                            End If
                        ElseIf i2 = 2 Then
                            '2. Linienende auswerten
                            'nur Linienende auswerten, nicht Linienschluss, da letzterer auf andere Weise ausgewertet wird
                            If Linienerfassung.Liniendaten.Linienfunktion = eLinienfunktion.Linienschluss Then
                                ' A Linienschluss record closes the line back to its first point.
                                ' This branch runs whether or not the record was flagged in pass
                                ' 1.
                                If i = 0 Then
                                    'einzelner Linienschluss.. eigentlich nur bei einzelnen Bögen -> dürfte jedoch derzeit nicht auftreten, da jeder Bogen an irgendeiner Stelle ein Linienende braucht

                                Else
                                    'Linie als Sonderfall zu Bogen bildung mit 3 Punkten
                                    Dim IndexLinienanfang As Integer = Index_vom_Linienanfang_ermitteln(Linienerfassungen, i)

                                    'Wenn es ein noch ein vorheriger Punkt vorhanden ist -> Linie als Sonderfall zu Bogen bildung mit 3 Punkten
                                    If IndexLinienanfang <> i Then
                                        ' When IndexLinienanfang equals i, no earlier point of
                                        ' this line was found, so this block is skipped.
                                        ' linieGebildet stays True until a curved closing element
                                        ' has been added; the straight closing segment is only
                                        ' built while it is still True.
                                        Dim linieGebildet = True
                                        ' Reads the offset directly from the line's first point,
                                        ' which is the same value
                                        ' Parallelmaß_vom_Linienanfang_ermitteln would return.
                                        Dim ParallelmaßAnfang As Double = Linienerfassungen.Item(IndexLinienanfang).Liniendaten.Parallelmaß_für_Auswertung

                                        Select Case Linienerfassung.Liniendaten.Bogenfunktion
                                            Case eBogenfunktion.Bogenanfang
                                                Dim Index1 As Integer = i - 1
                                                Dim Index2 As Integer = i
                                                Dim Index3 As Integer = IndexLinienanfang
                                                Dim Index4 As Integer = IndexLinienanfang + 1
                                                ' When the closure record is itself an arc start, a
                                                ' closing tangent intersection is built from the
                                                ' previous point, the closing point, the first point
                                                ' and the second point. Index1 > Index4 requires at
                                                ' least one point between them; for example, start 2
                                                ' and closure 6 give indices 5, 6, 2, 3.
                                                If Index1 > Index4 Then
                                                    '4 PNR = Tangentenschnitt
                                                    myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Tangentenschnitt, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, False, 0.0, True, {Linienerfassungen.Item(Index1).PNR, Linienerfassungen.Item(Index2).PNR, Linienerfassungen.Item(Index3).PNR, Linienerfassungen.Item(Index4).PNR}))
                                                    linieGebildet = False
                                                End If
                                        End Select
                                        ' If the previous point opened an arc, the closure record
                                        ' acts as the apex and the arc ends at the line's first
                                        ' point.
                                        If linieGebildet AndAlso Linienerfassungen.Item(i - 1).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt AndAlso Linienerfassungen.Item(i - 1).Liniendaten.Bogenfunktion = eBogenfunktion.Bogenanfang Then
                                            myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Bogen, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, True, 0.0, True, {Linienerfassungen.Item(i - 1).PNR, Linienerfassung.PNR, Linienerfassungen.Item(IndexLinienanfang).PNR}))
                                            linieGebildet = False
                                        End If
                                        ' Default case: a straight segment from the closing point
                                        ' back to the line's first point.
                                        If linieGebildet Then
                                            'der (Zwischen-) Punkt ist als Linie anzubinden
                                            myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, True, 0.0, True, {Linienerfassung.PNR, Linienerfassungen.Item(IndexLinienanfang).PNR}))
                                        End If
                                    End If
                                End If
                            ElseIf (Not Linienerfassung.verarbeitet) AndAlso (Linienerfassung.Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt) AndAlso i <> Linienerfassungen.Count - 1 Then
                                ' Draws one straight segment from an unflagged Linienpunkt to the
                                ' next record of the same Linienart within its BerechnungID group.
                                ' The target may have any role, and the sixth argument is True
                                ' when the target does not continue the line.
                                For i3 = i + 1 To Linienerfassungen.Count - 1
                                    If Linienerfassungen.Item(i3).BerechnungID <> Linienerfassung.BerechnungID Then
                                        Exit For
                                    End If
                                    If Linienerfassungen.Item(i3).Liniendaten.Linienart = Linienerfassung.Liniendaten.Linienart Then
                                        'mindestens ein weiterer Zeilenpunkt: Linie bilden
                                        If Linienerfassung.Liniendaten.Bogenfunktion = eBogenfunktion.Bogenanfang AndAlso Linienerfassungen.Item(i3).Liniendaten.Linienfunktion = eLinienfunktion.Linienschluss Then
                                            ' An arc start followed directly by the closure is
                                            ' left to the Linienschluss branch, which builds the
                                            ' closing arc or tangent intersection.
                                            Exit For 'hier bei Bogenanfang muss der Linienschluss kommen, sonst ein Fehler --> geschit in gesonderter Routine
                                        End If
                                        Dim ParallelmaßAnfang As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                        myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, ParallelmaßAnfang, i, Not Linienerfassungen.Item(i3).Liniendaten.Linienfunktion = eLinienfunktion.Linienpunkt, 0.0, True, {Linienerfassung.PNR, Linienerfassungen.Item(i3).PNR}))
                                        Exit For 'nur eine Linie für eine neue Linienerfassung bilden
                                    End If
                                Next
                            End If

                            '3. Ab hier geht es um die An- und Abschlusslinie: (Dann bei zugeordnetem Punkt)
                            If Linienerfassung.Liniendaten.PNR_Anschluss <> String.Empty Then
                                ' Connection and end lines are added in pass 2 only, so each
                                ' appears once. They pass offset 0.0 and Integer.MaxValue where
                                ' other objects pass the record index.
                                myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, 0.0, Integer.MaxValue, False, 0.0, True, {Linienerfassung.PNR, Linienerfassung.Liniendaten.PNR_Anschluss}))
                            End If
                            '4. Abschlusslinie (ist nicht Alrinor-kompatibel; nur für Disto)
                            If Linienerfassung.Liniendaten.PNR_Abschluss <> String.Empty Then
                                myNeueLinien.Add(New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, Linienerfassung.Liniendaten.Linienart, Linienerfassung.BerechnungID, 0.0, Integer.MaxValue, False, 0.0, True, {Linienerfassung.PNR, Linienerfassung.Liniendaten.PNR_Abschluss}))
                            End If
                        End If
                    Next
                Next

            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Initialisierung der Linien (Topographie-Modus)")
            End Try

            'Sortieren der Linienliste: Linien mit derselben Nummer liegen hintereinander, sind aber nach wie vor noch zunächst nach Art/Nummer NICHT sortiert (gewünscht ist jedoch eine
            'aufsteigende Nummerierung)
            myNeueLinien.Sort(New LinienSorter)

            ' List.Sort is not stable, so objects with equal LinienartMitNummer and Sortierindex
            ' may come back in any order.
            Return myNeueLinien

        End Function

        ''' <summary>
        ''' Returns the offset of the line that contains the record at aktueller_Index, taken from
        ''' the line's first point through Parallelmaß_für_Auswertung, so every element of a line
        ''' shares one offset.
        ''' </summary>
        Private Shared Function Parallelmaß_vom_Linienanfang_ermitteln(ByVal Linienerfassungen As List(Of Rohdatensatz), ByVal aktueller_Index As Integer) As Double
            Dim IndexLinienanfang As Integer = Index_vom_Linienanfang_ermitteln(Linienerfassungen, aktueller_Index)
            Return Linienerfassungen.Item(IndexLinienanfang).Liniendaten.Parallelmaß_für_Auswertung()
        End Function

        ''' <summary>
        ''' Walks backwards from aktueller_Index within the same BerechnungID, looking only at
        ''' records of the same Linienart, and returns the earliest Linienpunkt reached before a
        ''' Linienende or Linienschluss. Example: 0 Linienende, 1 Linienpunkt, 2 Linienpunkt, 3
        ''' Linienschluss gives 1 for index 3. It returns aktueller_Index itself when no such point
        ''' exists, which includes index 0.
        ''' </summary>
        Private Shared Function Index_vom_Linienanfang_ermitteln(ByVal Linienerfassungen As List(Of Rohdatensatz), ByVal aktueller_Index As Integer) As Integer
            Dim IndexLinienanfang As Integer = aktueller_Index
            If aktueller_Index > 0 Then
                For index = aktueller_Index - 1 To 0 Step -1
                    Dim Linienerfassung As Rohdatensatz = Linienerfassungen.Item(index)
                    If Linienerfassung.BerechnungID <> Linienerfassungen.Item(aktueller_Index).BerechnungID Then
                        'Berechnungsgruppen dürfen nicht durchbrochen werden
                        Exit For
                    Else
                        If Linienerfassung.Liniendaten.Linienart = Linienerfassungen.Item(aktueller_Index).Liniendaten.Linienart Then
                            Select Case Linienerfassung.Liniendaten.Linienfunktion
                                Case eLinienfunktion.Linienpunkt
                                    'der letzte Punkt wird als Anfang der Linie zugrunde gelegt: Zugehörige Parallelmaß damit ermitteln
                                    'Bei mehereren Punkten hintereinander ist damit der Letzte ausschlaggebend
                                    IndexLinienanfang = index
                                Case eLinienfunktion.Linienende, eLinienfunktion.Linienschluss
                                    Exit For
                            End Select
                        End If
                    End If
                Next index
            End If
            Return IndexLinienanfang
        End Function

        ''' <summary>
        ''' Input record for the evaluation: one captured point with its calculation group, point
        ''' number and line attributes. Liniendaten must be set, because the evaluation reads it for
        ''' every record.
        ''' </summary>
        Public Class Rohdatensatz
            ''' <summary>
            ''' Records with different BerechnungID values never share a line; every scan stops
            ''' where this value changes.
            ''' </summary>
            Public BerechnungID As Integer = 0
            Public PNR As String = String.Empty
            Public Liniendaten As Linienerfassung = Nothing

            ''' <summary>Wird auf True gesetzt, wenn der Datensatz in die Erstellung von Linienobjekten eingeflossen ist</summary>
            Public verarbeitet As Boolean = False
        End Class

        ''' <summary>
        ''' Orders line objects by LinienartMitNummer and, within the same value, by Sortierindex.
        ''' </summary>
        Private Class LinienSorter
            Implements System.Collections.Generic.IComparer(Of Linienerfassung_Basis.LinienObjekt)

            Public Function Compare(ByVal x As Linienerfassung_Basis.LinienObjekt, ByVal y As Linienerfassung_Basis.LinienObjekt) As Integer Implements System.Collections.Generic.IComparer(Of Linienerfassung_Basis.LinienObjekt).Compare
                If x.LinienartMitNummer = y.LinienartMitNummer Then
                    Return x.Sortierindex.CompareTo(y.Sortierindex)
                Else
                    Return x.LinienartMitNummer.CompareTo(y.LinienartMitNummer)
                End If
            End Function
        End Class

    End Class

End Class
#End Region
