''' <summary>
''' Converts an ordered list of raw survey records, each with a point number, a symbol code and a
''' free-text remark, into drawing objects such as straight segments, circular arcs, splines,
''' tangent intersections, rectangles, circles and tree objects. Optionen supplies the symbol codes,
''' read lazily from the INI settings, and Rohdatensatz parses the values held in a remark when they
''' are first needed. Linien_aus_Rohdaten first copies each new line's remark as Linienart onto the
''' records that follow it. Pass 1 then claims the arc, spline and tangent patterns by setting
''' verarbeitet, and pass 2 connects the remaining records and handles shapes and remark links,
''' relying on the flags that pass 1 set. Every object goes through LinienObjekt_hinzufügen, which
''' skips duplicates, and the result is sorted by Sortierindex.
''' </summary>
Public NotInheritable Class Linienerfassung_Autograf
    ''' <summary>
    ''' Holds the six symbol codes that decide how a record is treated. Each property reads its
    ''' value from the INI settings on first access and keeps it in a shared field, so later reads
    ''' reuse the stored string; a read that yields Nothing leaves the field Nothing, and the next
    ''' access reads again.
    ''' </summary>
    Public Class Optionen

        ''' <summary>
        ''' Nothing means not yet read. The properties below fill these fields on demand, and the
        ''' values are shared by every caller for the life of the process.
        ''' </summary>
        Private Shared _SY_6_Einzelbaum As String = Nothing
        Private Shared _SY_31_Rechteck As String = Nothing
        Private Shared _SY_32_Kreis As String = Nothing
        Private Shared _SY_81_Linienpunkt As String = Nothing
        Private Shared _SY_82_Bogenanfang As String = Nothing
        Private Shared _SY_83_Bogenende As String = Nothing

        ''' <summary>
        ''' The tree code selects the pass 2 branch that emits trunk and crown objects.
        ''' </summary>
        Public Shared ReadOnly Property SY_6_Einzelbaum As String
            Get
                If _SY_6_Einzelbaum Is Nothing Then _SY_6_Einzelbaum = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_6)
                Return _SY_6_Einzelbaum
            End Get
        End Property

        ''' <summary>
        ''' The rectangle code pairs a record with the record directly after it in pass 2.
        ''' </summary>
        Public Shared ReadOnly Property SY_31_Rechteck As String
            Get
                If _SY_31_Rechteck Is Nothing Then _SY_31_Rechteck = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_31)
                Return _SY_31_Rechteck
            End Get
        End Property

        Public Shared ReadOnly Property SY_32_Kreis As String
            Get
                If _SY_32_Kreis Is Nothing Then _SY_32_Kreis = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_32)
                Return _SY_32_Kreis
            End Get
        End Property

        ''' <summary>
        ''' The line point code takes part in tangent intersections, splines and arcs, and is the
        ''' code that pass 2 joins with straight segments.
        ''' </summary>
        Public Shared ReadOnly Property SY_81_Linienpunkt As String
            Get
                If _SY_81_Linienpunkt Is Nothing Then _SY_81_Linienpunkt = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_81)
                Return _SY_81_Linienpunkt
            End Get
        End Property

        ''' <summary>
        ''' Arc start code; in pass 1 a record with this code is tried first as a spline start and
        ''' then as a circular arc start.
        ''' </summary>
        Public Shared ReadOnly Property SY_82_Bogenanfang As String
            Get
                If _SY_82_Bogenanfang Is Nothing Then _SY_82_Bogenanfang = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_82)
                Return _SY_82_Bogenanfang
            End Get
        End Property

        ''' <summary>
        ''' Arc end code; it closes splines and arcs, and a chain of arcs shares it as a common
        ''' point.
        ''' </summary>
        Public Shared ReadOnly Property SY_83_Bogenende As String
            Get
                If _SY_83_Bogenende Is Nothing Then _SY_83_Bogenende = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_83)
                Return _SY_83_Bogenende
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Groups the public entry point, the duplicate-filtering add helper, the offset helper and the
    ''' record type they work on.
    ''' </summary>
    Public NotInheritable Class Auswertung

        ''' <summary>
        ''' Works on the caller's list in place: it overwrites Linienart and sets verarbeitet on the
        ''' records, and nothing resets these flags, so a list passed twice starts the second call
        ''' with the flags from the first. The records must be in measurement order, because every
        ''' pattern below is found by looking at neighbouring indexes.
        ''' </summary>
        Public Shared Function Linien_aus_Rohdaten(ByVal Linienerfassungen As List(Of Rohdatensatz)) As List(Of Linienerfassung_Basis.LinienObjekt)
            Dim Ausgabe As New List(Of Linienerfassung_Basis.LinienObjekt)

            ' Any exception ends both passes at once. The objects collected so far still reach the
            ' sort and the return below.
            Try
                Dim letzte_Linienart As String = String.Empty
                ' Linienart is spread before any pattern search, because pass 2 stops its
                ' neighbour searches where Linienart changes. Example: remarks 'nl zaun', '', 'x',
                ' 'nl hecke' give Linienart 'nl zaun', 'nl zaun', 'nl zaun', 'nl hecke'. The whole
                ' remark, prefix included, becomes the Linienart, and records before the first nl
                ' record get an empty Linienart.
                For i As Integer = 0 To Linienerfassungen.Count - 1
                    With Linienerfassungen.Item(i)
                        If .NeueLinie Then
                            .Linienart = .BEM
                            letzte_Linienart = .Linienart 'Zeiger für die Linienart der weiteren Objekte merken
                        Else
                            .Linienart = letzte_Linienart
                        End If
                    End With
                Next

                ' Both passes walk the same list. Pass 1 claims the arc, spline and tangent
                ' patterns and marks their records verarbeitet. Pass 2 then joins what is left
                ' with straight segments and builds the remaining shapes.
                For Pass As Integer = 1 To 2

                    For i As Integer = 0 To Linienerfassungen.Count - 1
                        With Linienerfassungen.Item(i)

                            If Pass = 1 Then

                                'erster Durchgang
                                '================
                                'in diesem Durchgang werden die
                                '   - Spline-Bögen
                                '   - Tangentenschnitte
                                '   - kreisförmigen Bögen
                                'verarbeitet
                                If .verarbeitet = True Then Continue For


                                ' A pattern can only start at a record that carries one of the
                                ' three line codes. Records with any other code are left for pass
                                ' 2.
                                Select Case .SY
                                    Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt, _
                                        Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang, _
                                        Linienerfassung_Autograf.Optionen.SY_83_Bogenende

                                        Select Case .SY
                                            ' A tangent intersection needs the codes 81, 82, 83,
                                            ' 81 on four consecutive records, and none of the last
                                            ' three may start a new line. The test i < Count - 3
                                            ' keeps i + 3 inside the list. BerechnungID is not
                                            ' compared here.
                                            Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt
                                                '------------
                                                'Tangentenschnitt

                                                If i < Linienerfassungen.Count - 3 AndAlso _
                                                    Linienerfassungen.Item(i + 1).SY = Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang AndAlso _
                                                    Linienerfassungen.Item(i + 1).NeueLinie = False AndAlso _
                                                    Linienerfassungen.Item(i + 2).SY = Linienerfassung_Autograf.Optionen.SY_83_Bogenende AndAlso _
                                                    Linienerfassungen.Item(i + 2).NeueLinie = False AndAlso _
                                                    Linienerfassungen.Item(i + 3).SY = Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt AndAlso _
                                                    Linienerfassungen.Item(i + 3).NeueLinie = False Then

                                                    ' All four records are claimed, so later iterations
                                                    ' of pass 1 skip them and pass 2 does not join them
                                                    ' again with plain segments.
                                                    For p As Integer = i To i + 3
                                                        Linienerfassungen.Item(p).verarbeitet = True
                                                    Next

                                                    ' The helper returns 0 for every input, so the
                                                    ' object is built with an offset of 0.
                                                    Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)

                                                    ' The object takes index i and the four point
                                                    ' numbers in record order.
                                                    LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Tangentenschnitt, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, Linienerfassungen.Item(i + 1).PNR, Linienerfassungen.Item(i + 2).PNR, Linienerfassungen.Item(i + 3).PNR}))
                                                End If

                                            ' An arc start is tried first as a spline and then as
                                            ' a circular arc. The spline branch ends with Continue
                                            ' For, so a single 82 never yields both.
                                            Case Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang

                                                'Spline-Bogen suchen
                                                If i < Linienerfassungen.Count - 3 Then
                                                    ' The scan runs forward from the record after the 82
                                                    ' until a record starts a new line, the BerechnungID
                                                    ' changes, or another 82 appears. Only an 83 met
                                                    ' before any of these closes the spline. Records
                                                    ' with other codes are passed over without being
                                                    ' counted.
                                                    Dim Bogenende_Index As Integer = -1
                                                    Dim Anzahl_Linienpunkte As Integer = 0
                                                    For k As Integer = i + 1 To Linienerfassungen.Count - 1
                                                        If Linienerfassungen.Item(k).NeueLinie OrElse Linienerfassungen.Item(k).BerechnungID <> .BerechnungID Then Exit For
                                                        Select Case Linienerfassungen.Item(k).SY
                                                            Case Linienerfassung_Autograf.Optionen.SY_83_Bogenende
                                                                Bogenende_Index = k
                                                                Exit For
                                                            Case Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang
                                                                'ein neuer Bogenanfang
                                                                Exit For
                                                            ' Line points are counted even when records with
                                                            ' other codes lie between them.
                                                            Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt
                                                                Anzahl_Linienpunkte += 1
                                                        End Select
                                                    Next

                                                    ' A spline needs its 83 at least three records after
                                                    ' the 82 and at least two 81 points in between.
                                                    ' Example: codes 82, 81, 81, 83 at i to i + 3 give
                                                    ' Bogenende_Index = i + 3 and two points, so a
                                                    ' spline through four point numbers is made. The
                                                    ' codes 82, 81, 83 fail this test and fall through
                                                    ' to the circular arc search.
                                                    If Bogenende_Index >= i + 3 AndAlso Anzahl_Linienpunkte >= 2 Then

                                                        ' Sized for every record from the 82 to the 83
                                                        ' (Bogenende_Index - i + 1 entries), but only the
                                                        ' 82, the 81 points and the 83 are copied. The
                                                        ' array is then cut down to the copied entries,
                                                        ' so records with other codes between them leave
                                                        ' no empty entries.
                                                        Dim Linienpunkte(Bogenende_Index - i) As String
                                                        ' Counts the entries written so far; after the loop
                                                        ' it equals the number of copied point numbers.
                                                        Dim PNR_Index As Integer = 0
                                                        For k As Integer = i To Bogenende_Index
                                                            ' The start and end records are always copied along
                                                            ' with the 81 points. Every copied record is marked
                                                            ' verarbeitet, the 83 included, unlike in the
                                                            ' circular arc branch below.
                                                            If Linienerfassungen.Item(k).SY = Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt _
                                                                OrElse k = i OrElse k = Bogenende_Index Then
                                                                Linienerfassungen.Item(k).verarbeitet = True
                                                                Linienpunkte(PNR_Index) = Linienerfassungen.Item(k).PNR
                                                                PNR_Index += 1
                                                            End If
                                                        Next
                                                        ' PNR_Index is at least 4 here (the 82, two 81s and
                                                        ' the 83), so the new upper bound PNR_Index - 1 is
                                                        ' at least 3.
                                                        ReDim Preserve Linienpunkte(PNR_Index - 1)

                                                        Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)

                                                        LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Spline, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, Linienpunkte))
                                                        ' Skips the circular arc search for this 82, because
                                                        ' its records are now claimed.
                                                        Continue For
                                                    End If
                                                End If


                                                'kreisf. Bogen suchen
                                                If i < Linienerfassungen.Count - 2 Then

                                                    ' A circular arc needs the codes 82, 81, 83 on three
                                                    ' consecutive records, and neither the 81 nor the 83
                                                    ' may start a new line. The test i < Count - 2 keeps
                                                    ' i + 2 inside the list.
                                                    Dim Bogenanfang_Index As Integer = i
                                                    Dim LP_Bogen_Index As Integer = -1
                                                    Dim Bogenende_Index As Integer = -1

                                                    If Linienerfassungen.Item(i + 1).SY = Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt AndAlso _
                                                        Linienerfassungen.Item(i + 1).NeueLinie = False AndAlso _
                                                        Linienerfassungen.Item(i + 2).SY = Linienerfassung_Autograf.Optionen.SY_83_Bogenende AndAlso _
                                                        Linienerfassungen.Item(i + 2).NeueLinie = False Then

                                                        LP_Bogen_Index = i + 1
                                                        Bogenende_Index = i + 2
                                                    End If

                                                    ' Both indexes stay -1 unless the pattern matched,
                                                    ' and a match always sets them to i + 1 and i + 2.
                                                    ' This test therefore only asks whether the pattern
                                                    ' was found.
                                                    If LP_Bogen_Index > 0 AndAlso Bogenende_Index > 0 AndAlso _
                                                        Bogenende_Index > LP_Bogen_Index Then

                                                        ' Only the 82 and the 81 are marked. The 83 is not
                                                        ' marked, and the chain search below starts from it.
                                                        Linienerfassungen.Item(Bogenanfang_Index).verarbeitet = True
                                                        Linienerfassungen.Item(LP_Bogen_Index).verarbeitet = True


                                                        Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)

                                                        ' The points are passed as start, middle and end,
                                                        ' and the index of the 82 becomes the object's
                                                        ' index.
                                                        LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Bogen, _
                                                                                                          .Linienart, .BerechnungID, Parallelmaß, Bogenanfang_Index, False, 0, False, _
                                                                                                          {.PNR, Linienerfassungen.Item(LP_Bogen_Index).PNR, Linienerfassungen.Item(Bogenende_Index).PNR}))

                                                        'Suche nach einem zweiten Bogen, der an den ersten anschließt
                                                        Dim Suchtakt As Boolean = True
                                                        ' Each loop step tests whether the current 83 is
                                                        ' followed by an 81 and another 83. If so, that
                                                        ' triple forms a further arc that shares the
                                                        ' previous end point, and the search moves two
                                                        ' records on. Example: 82 A, 81 B, 83 C, 81 D, 83 E
                                                        ' gives arcs A-B-C and C-D-E. Only the codes are
                                                        ' compared here, and every chained arc takes its
                                                        ' Linienart, BerechnungID and offset from the first
                                                        ' arc's 82.
                                                        Dim Test_Bogenende As Integer = Bogenende_Index
                                                        Do While Suchtakt
                                                            Suchtakt = False
                                                            ' Test_Bogenende < Count - 2 keeps both look-ahead
                                                            ' indexes inside the list.
                                                            If Test_Bogenende < Linienerfassungen.Count - 2 Then
                                                                If Linienerfassungen.Item(Test_Bogenende).SY = Linienerfassung_Autograf.Optionen.SY_83_Bogenende AndAlso _
                                                                    Linienerfassungen.Item(Test_Bogenende + 1).SY = Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt AndAlso _
                                                                    Linienerfassungen.Item(Test_Bogenende + 2).SY = Linienerfassung_Autograf.Optionen.SY_83_Bogenende Then

                                                                    ' The shared 83 and the middle 81 are claimed. The
                                                                    ' closing 83 is left for the next step of the chain.
                                                                    For o As Integer = Test_Bogenende To Test_Bogenende + 1
                                                                        Linienerfassungen.Item(o).verarbeitet = True
                                                                    Next

                                                                    LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Bogen, _
                                                                                                  .Linienart, .BerechnungID, Parallelmaß, Test_Bogenende, False, 0, False, _
                                                                                                  {Linienerfassungen.Item(Test_Bogenende).PNR, Linienerfassungen.Item(Test_Bogenende + 1).PNR, Linienerfassungen.Item(Test_Bogenende + 2).PNR}))

                                                                    Suchtakt = True
                                                                    ' Moves to the closing 83, which becomes the shared
                                                                    ' start point for the next test.
                                                                    Test_Bogenende += 2
                                                                End If
                                                            End If
                                                        Loop

                                                    End If
                                                End If

                                        End Select

                                End Select

                            ElseIf Pass = 2 Then

                                'zweiter Durchgang
                                '=================
                                'In diesem Durchgang werden alle noch
                                'nicht verarbeiteten Datenpunkte verarbeited
                                If .verarbeitet = True Then
                                    'Verarbeitete Datensätze werden im zweiten Durchgang nur noch auf EP-Bemerkungen geprüft
                                    If Linienerfassungen.Item(i).SY = Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang AndAlso _
                                        i <> 0 Then

                                        'Der zweite Datensatz am Anfang eines Kreisbogens.
                                        'In diesem Programm wird das Parallelmaß nur für den Anfangspunkt eines Kreisbogens
                                        'erfasst. Dnit bei einer EP-Bemerkung von einem Anfangspunkt die Strecke bis zum Kreisbogenanfang 
                                        'ermittelt werden kann, wird hier aus dem Bogenanfang-Datensatz ein Bogenende-Datensatz erzeugt.
                                        Dim VorPNR As Integer = i - 1
                                        ' In pass 2, a processed 82 whose previous record is an 83
                                        ' of the same line, BerechnungID and Linienart gets a
                                        ' straight Linie from the 82 back to that 83. This joins
                                        ' the end of one arc to the start of the next. The earlier
                                        ' test i <> 0 keeps VorPNR at 0 or above.
                                        If Linienerfassungen.Item(i).NeueLinie = False AndAlso _
                                            Linienerfassungen.Item(VorPNR).BerechnungID = Linienerfassungen.Item(i).BerechnungID AndAlso _
                                                Linienerfassungen.Item(VorPNR).Linienart = Linienerfassungen.Item(i).Linienart AndAlso _
                                                Linienerfassungen.Item(VorPNR).SY = Linienerfassung_Autograf.Optionen.SY_83_Bogenende Then

                                            Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                            LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, Linienerfassungen.Item(VorPNR).PNR}))

                                        End If
                                    End If
                                    'die restlichen Datensätze werden im 3. Teil dieser Vorschrift auf EP-Bemerkungen geprüft
                                Else
                                    ' Unprocessed records are handled by their code. Records with
                                    ' codes outside these four produce nothing here, but they
                                    ' still reach the EP, anp and abp checks below.
                                    Select Case .SY
                                        Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt
                                            '----------------------
                                            'Alle noch nicht verarbeiteten Linienpunkte werden ausgewertet

                                            If i <> 0 Then
                                                ' Walks backwards to the nearest record with an 81,
                                                ' 82 or 83 code and joins it with a Linie, skipping
                                                ' records with other codes. The NeueLinie test reads
                                                ' the current record, so the walk ends at once when
                                                ' the current record starts a line. The walk also
                                                ' ends where BerechnungID or Linienart changes.
                                                For r As Integer = i - 1 To 0 Step -1
                                                    If .NeueLinie OrElse _
                                                        Linienerfassungen.Item(r).BerechnungID <> .BerechnungID OrElse _
                                                        Linienerfassungen.Item(r).Linienart <> .Linienart Then Exit For

                                                    Select Case Linienerfassungen.Item(r).SY
                                                        Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt, _
                                                            Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang, _
                                                            Linienerfassung_Autograf.Optionen.SY_83_Bogenende
                                                            '------------------
                                                            'Wenn unmittelbar vor dem Datensatz ein Linienpunkt steht,
                                                            'wird eine Linie dorthin gezeichnet

                                                            Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                                            LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, Linienerfassungen.Item(r).PNR}))
                                                            Exit For
                                                    End Select
                                                Next
                                            End If

                                            ' The forward walk mirrors the backward one, but it
                                            ' tests NeueLinie on the visited record, so it stops
                                            ' where the next line begins. Each point thus asks for
                                            ' a segment to both neighbours: for points A and B, A
                                            ' adds A-B and B adds B-A. LinienObjekt_hinzufügen
                                            ' drops the second of these when the compared fields
                                            ' match, because the order of point numbers does not
                                            ' matter there.
                                            If i <> Linienerfassungen.Count - 1 Then
                                                For r As Integer = i + 1 To Linienerfassungen.Count - 1
                                                    If Linienerfassungen.Item(r).NeueLinie OrElse _
                                                        Linienerfassungen.Item(r).BerechnungID <> .BerechnungID OrElse _
                                                        Linienerfassungen.Item(r).Linienart <> .Linienart Then Exit For

                                                    Select Case Linienerfassungen.Item(r).SY
                                                        Case Linienerfassung_Autograf.Optionen.SY_81_Linienpunkt, _
                                                            Linienerfassung_Autograf.Optionen.SY_82_Bogenanfang, _
                                                            Linienerfassung_Autograf.Optionen.SY_83_Bogenende
                                                            '------------------
                                                            'Wenn ein Linienpunkt folgt, wird eine Linie zu ihm gezeichnet

                                                            Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                                            LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, Linienerfassungen.Item(r).PNR}))
                                                            Exit For
                                                    End Select
                                                Next
                                            End If

                                        ' A rectangle is built from this record and the next one
                                        ' when both carry the 31 code, share the BerechnungID, and
                                        ' the next record does not start a line. The side length
                                        ' comes from this record's s= value. Rechteck_Strecke is 0
                                        ' when no s= value is found, and such a record makes
                                        ' nothing.
                                        Case Linienerfassung_Autograf.Optionen.SY_31_Rechteck
                                            '----------------------
                                            'Rechtecke werden hier gezeichnet
                                            If .Rechteck_Strecke <> 0 Then
                                                If i <> Linienerfassungen.Count - 1 Then
                                                    Dim r As Integer = i + 1
                                                    If Linienerfassungen.Item(r).NeueLinie = False AndAlso _
                                                        Linienerfassungen.Item(r).BerechnungID = .BerechnungID AndAlso _
                                                        Linienerfassungen.Item(r).SY = Linienerfassung_Autograf.Optionen.SY_31_Rechteck Then

                                                        Dim Parallelmaß As Double = 0
                                                        LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Rechteck, .Linienart, .BerechnungID, Parallelmaß, i, True, .Rechteck_Strecke, False, {.PNR, Linienerfassungen.Item(r).PNR}))

                                                        ' The partner is claimed so it does not pair again
                                                        ' with the record after it. For example, four 31
                                                        ' records in a row, with s= values on the first and
                                                        ' third, yield the rectangles 1-2 and 3-4.
                                                        Linienerfassungen.Item(r).verarbeitet = True
                                                    End If
                                                End If
                                            End If
                                        ' A circle is made around the single point when its r=
                                        ' value is positive.
                                        Case Linienerfassung_Autograf.Optionen.SY_32_Kreis
                                            If .Kreis_Radius > 0 Then
                                                LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Kreis, .Linienart, .BerechnungID, 0, i, True, .Kreis_Radius, False, {.PNR}))
                                            End If

                                        ' A tree can give two objects around the same point: the
                                        ' trunk from d= and the crown from kr=, each halved to a
                                        ' radius. Example: d=2m and kr=8m give radii 1 and 4. If
                                        ' both radii are equal, the second object matches the
                                        ' first in LinienObjekt_hinzufügen and is dropped.
                                        Case Linienerfassung_Autograf.Optionen.SY_6_Einzelbaum
                                            If .Baum_Radius_Stamm > 0 Then
                                                LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Baum, .Linienart, .BerechnungID, 0, i, True, .Baum_Radius_Stamm, False, {.PNR}))
                                            End If
                                            If .Baum_Radius_Krone > 0 Then
                                                LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Baum, .Linienart, .BerechnungID, 0, i, True, .Baum_Radius_Krone, False, {.PNR}))
                                            End If

                                    End Select

                                End If


                                'EP-Bemerkung
                                '------------
                                If .BEM.ToLower.Trim.StartsWith("ep") AndAlso i <> 0 Then
                                    ' An EP remark draws a Linie back to the start of its line.
                                    ' The search runs from i down to 0 and stops at the nearest
                                    ' NeueLinie record; an EP remark cannot itself begin with nl,
                                    ' so that record lies before i. If there is none,
                                    ' Linienanfang_Index stays i and nothing is added. This check
                                    ' runs for processed and unprocessed records alike.
                                    Dim Linienanfang_Index As Integer = i
                                    For n As Integer = i To 0 Step -1
                                        If Linienerfassungen.Item(n).NeueLinie Then
                                            Linienanfang_Index = n
                                            Exit For
                                        End If
                                    Next
                                    If Linienanfang_Index <> i Then
                                        Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                        LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, Linienerfassungen.Item(Linienanfang_Index).PNR}))
                                    End If
                                End If


                                'anpunkt
                                '-------------
                                If .Anschluss_PNR <> String.Empty Then
                                    ' An anp remark gives a Linie to the named point number. An
                                    ' abp remark is only looked at when no anp number was found,
                                    ' so a record yields at most one of these two segments.
                                    Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                    LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, .Anschluss_PNR}))

                                Else
                                    'abpunkt
                                    '-------------
                                    If .Abschluss_PNR <> String.Empty Then
                                        Dim Parallelmaß As Double = Parallelmaß_vom_Linienanfang_ermitteln(Linienerfassungen, i)
                                        LinienObjekt_hinzufügen(Ausgabe, New Linienerfassung_Basis.LinienObjekt(Linienerfassung_Basis.eObjektTyp.Linie, .Linienart, .BerechnungID, Parallelmaß, i, False, 0, False, {.PNR, .Abschluss_PNR}))
                                    End If

                                End If

                            End If

                        End With
                    Next

                Next

            Catch ex As Exception
                ' The error is shown, and execution then continues to the sort with the objects
                ' collected so far.
                Funktionen.Fehlerdialog(ex, "Fehler bei der Initialisierung der Linien (AUTOgraf)")
            End Try


            ' Objects are ordered by Sortierindex. List.Sort is not stable, so objects with an
            ' equal Sortierindex may come out in any order relative to each other.
            Ausgabe.Sort(Function(p1 As Linienerfassung_Basis.LinienObjekt, p2 As Linienerfassung_Basis.LinienObjekt) p1.Sortierindex.CompareTo(p2.Sortierindex))

            Return Ausgabe
        End Function

        ''' <summary>
        ''' Adds Linie unless an equal object is already listed. Two objects count as equal when
        ''' their type, number of point numbers, LinienartMitNummer and Strecke_bzw_Radius agree,
        ''' and every point number of the listed object occurs in the new one in any order. The
        ''' search is linear over the whole list, so building n objects costs on the order of n
        ''' squared comparisons.
        ''' </summary>
        Private Shared Sub LinienObjekt_hinzufügen(ByRef Liste As List(Of Linienerfassung_Basis.LinienObjekt), ByVal Linie As Linienerfassung_Basis.LinienObjekt)
            For i As Integer = 0 To Liste.Count - 1
                With Liste.Item(i)
                    If .Objekttyp = Linie.Objekttyp AndAlso _
                        .PNR.Count = Linie.PNR.Count AndAlso _
                        .LinienartMitNummer = Linie.LinienartMitNummer AndAlso _
                        .Strecke_bzw_Radius = Linie.Strecke_bzw_Radius Then

                        Dim Pass As Boolean = True
                        For k As Integer = 0 To .PNR.Count - 1
                            Dim Weiter As Boolean = False
                            For l As Integer = 0 To Linie.PNR.Count - 1
                                If .PNR.Item(k) = Linie.PNR.Item(l) Then Weiter = True : Exit For
                            Next
                            If Weiter = False Then Pass = False : Exit For
                        Next
                        ' Every point number was found in the listed object, so the new object is
                        ' discarded.
                        If Pass = True Then Exit Sub
                    End If
                End With
            Next
            Liste.Add(Linie)
        End Sub
        ''' <summary>
        ''' Returns 0 for every list and index, so every offset passed from Linien_aus_Rohdaten is
        ''' 0. The Parallelmaß property of Rohdatensatz is not read here.
        ''' </summary>
        Private Shared Function Parallelmaß_vom_Linienanfang_ermitteln(ByVal Liste As List(Of Rohdatensatz), ByVal aktueller_Index As Integer) As Double
            Return 0
        End Function

        ''' <summary>
        ''' One raw record: point number, symbol code and remark, plus the Linienart and verarbeitet
        ''' fields that Linien_aus_Rohdaten writes. The values held in the remark (new line, EP,
        ''' offset, anp and abp numbers, s=, r=, d=, kr=) are parsed from a lowercased, trimmed
        ''' copy, and most of them only on first read.
        ''' </summary>
        Public NotInheritable Class Rohdatensatz
            Public PNR As String = String.Empty
            Public SY As String = String.Empty
            Private _BEM As String = String.Empty
            ''' <summary>
            ''' Lowercased, trimmed copy kept in step with _BEM by the BEM setter. All remark
            ''' parsing reads this copy, so case does not matter.
            ''' </summary>
            Private _BEM_ToLower As String = String.Empty

            Public BerechnungID As Integer = 0
            Public verarbeitet As Boolean = False
            Public Linienart As String = String.Empty


            ''' <summary>
            ''' Nothing means not yet parsed. A remark that names no number is cached as an empty
            ''' string.
            ''' </summary>
            Private _Anschluss_PNR As String = Nothing
            Private _Abschluss_PNR As String = Nothing
            ''' <summary>
            ''' Double.MinValue means not yet parsed. A parsed result of 0 is stored and not parsed
            ''' again.
            ''' </summary>
            Private _Rechteck_Strecke As Double = Double.MinValue
            Private _Kreis_Radius As Double = Double.MinValue
            Private _Baum_Radius_Stamm As Double = Double.MinValue
            Private _Baum_Radius_Krone As Double = Double.MinValue

            Public Property BEM As String
                Get
                    Return _BEM
                End Get
                Set(value As String)
                    ' The value must not be Nothing, because ToLower is called on it. The cached
                    ' anp and abp numbers and sizes are not reset here, so they keep the result
                    ' from whichever remark was set when they were first read.
                    _BEM = value
                    _BEM_ToLower = value.ToLower.Trim
                End Set
            End Property

            Public ReadOnly Property NeueLinie As Boolean
                Get
                    ' True when the remark begins with nl in any case, ignoring leading spaces.
                    ' Such a record is the first record of a new line.
                    Return _BEM_ToLower.StartsWith("nl")
                End Get
            End Property

            Public ReadOnly Property EP As Boolean
                Get
                    Return _BEM_ToLower.StartsWith("ep")
                End Get
            End Property

            Public ReadOnly Property Parallelmaß As Double
                Get
                    ' Reads an offset from a new-line remark that contains ' #', taking the text
                    ' after the first #. Example: 'nl zaun #2' yields 2. The dot is swapped for a
                    ' comma before CDbl, which converts under the current culture. Non-numeric
                    ' text or a failed conversion gives 0.
                    If NeueLinie AndAlso _BEM_ToLower.Contains(" #") Then
                        Try
                            Dim Parallelmaß_String As String = _BEM.Substring(_BEM.IndexOf("#") + 1).Trim
                            If IsNumeric(Parallelmaß_String) Then
                                Return CDbl(Parallelmaß_String.Replace(".", ","))
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    Return 0
                End Get
            End Property

            Public ReadOnly Property Anschluss_PNR As String
                Get
                    ' The number is read once from the remark and cached. It is empty when the
                    ' remark names none.
                    If _Anschluss_PNR Is Nothing Then
                        _Anschluss_PNR = CStr(Anschluss_bzw_Abschluss_PNR_suchen("anp"))
                    End If
                    Return _Anschluss_PNR
                End Get
            End Property

            Public ReadOnly Property Abschluss_PNR As String
                Get
                    If _Abschluss_PNR Is Nothing Then
                        _Abschluss_PNR = CStr(Anschluss_bzw_Abschluss_PNR_suchen("abp"))
                    End If
                    Return _Abschluss_PNR
                End Get
            End Property

            Private Function Anschluss_bzw_Abschluss_PNR_suchen(ByVal Bemerkungskürzel As String) As Object
                ' Matches a three-letter code that starts the remark, or one that appears anywhere
                ' in a remark starting with nl. The text from the first occurrence of the code is
                ' split on spaces. A first piece longer than three characters yields the rest of
                ' it, so 'anp12' gives '12'. A piece of exactly three yields the next piece, so
                ' 'nl zaun anp 12' gives '12'. The result is lowercase, and a code with nothing
                ' after it gives an empty string.
                If _BEM_ToLower.StartsWith(Bemerkungskürzel) OrElse _
                    (_BEM_ToLower.StartsWith("nl") AndAlso _BEM_ToLower.Contains(Bemerkungskürzel)) Then

                    Dim Index As Integer = _BEM_ToLower.IndexOf(Bemerkungskürzel)
                    Dim ab As String() = _BEM_ToLower.Substring(Index).Split(" "c)

                    If ab(0).Length > 3 Then
                        Return ab(0).Substring(3).Trim
                    ElseIf ab(0).Length = 3 Then
                        If ab.Length > 1 Then
                            Return ab(1).Trim
                        End If
                    End If

                End If
                Return String.Empty
            End Function

            Public ReadOnly Property Rechteck_Strecke() As Double
                Get
                    ' Side length from an s= value; 0 when none is found.
                    If _Rechteck_Strecke = Double.MinValue Then
                        _Rechteck_Strecke = ermittle_Radius_in_Bemerkung("s")
                    End If
                    Return _Rechteck_Strecke
                End Get
            End Property

            Public ReadOnly Property Kreis_Radius() As Double
                Get
                    ' Radius from an r= value; 0 when none is found.
                    If _Kreis_Radius = Double.MinValue Then
                        _Kreis_Radius = ermittle_Radius_in_Bemerkung("r")
                    End If
                    Return _Kreis_Radius
                End Get
            End Property

            Public ReadOnly Property Baum_Radius_Stamm As Double
                Get
                    If _Baum_Radius_Stamm = Double.MinValue Then
                        ' d= holds a diameter, which is halved to a radius; for example d=2m gives
                        ' 1.
                        _Baum_Radius_Stamm = ermittle_Radius_in_Bemerkung("d") / 2
                    End If
                    Return _Baum_Radius_Stamm
                End Get
            End Property

            Public ReadOnly Property Baum_Radius_Krone As Double
                Get
                    If _Baum_Radius_Krone = Double.MinValue Then
                        ' kr= holds the crown diameter, which is halved; for example kr=8m gives
                        ' 4.
                        _Baum_Radius_Krone = ermittle_Radius_in_Bemerkung("kr") / 2
                    End If
                    Return _Baum_Radius_Krone
                End Get
            End Property

            ''' <summary>
            ''' Finds the first space-separated piece of the lowercased remark that contains the
            ''' name plus '='. It cuts off the name and '=', removes every m, swaps the dot for a
            ''' comma and converts with CDbl. Example: 's=5m' for the name s gives '5' and so 5. A
            ''' piece that fails to convert leaves 0 and ends the search, so later pieces are not
            ''' tried. Any = in the name is removed first, so 's=' and 's' behave the same.
            ''' </summary>
            Private Function ermittle_Radius_in_Bemerkung(ByVal RadiusName As String) As Double
                RadiusName = RadiusName.Replace("=", "")
                Dim Ausgabe As Double = 0

                If _BEM_ToLower.Contains(RadiusName & "=") Then
                    Dim BemParts As String() = _BEM_ToLower.Split(" "c)
                    For Each BemPart As String In BemParts
                        If BemPart.Contains(RadiusName & "=") Then
                            Try
                                Ausgabe = CDbl(BemPart.Trim.Substring(RadiusName.Length + 1).Replace("m", "").Replace(".", ","))
                            Catch ex As Exception
                            End Try
                            Exit For
                        End If
                    Next
                End If
                Return Ausgabe
            End Function

        End Class

    End Class

End Class
