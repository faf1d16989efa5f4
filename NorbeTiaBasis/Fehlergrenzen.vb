''' <summary>
''' Returns Fehlergrenzen (limit values) for a named rule set and a formula code. A caller passes a
''' value S, a mögliche_Formelkennungen code and a label as produced by Bezeichnung_zu_Fehlergrenze.
''' ermittle_Fehlergrenze maps the label back to a rule set, falling back to NRW_96. It then returns
''' either a fixed number or a value from Berechnung_Typ_2 for that set and code. Labels thus serve
''' as display text and as lookup keys, and the enum's gap-free numbering lets the lookup walk it by
''' index.
''' </summary>
Public NotInheritable Class Fehlergrenzen

'Nachfolgend sind die Fehlergrenzen für die Steuerung der Berechnungen und Auswertungen zusammengestellt.

    Public Enum mögliche_Fehlergrenzen
        ''' <summary>
        ''' Only this member has an explicit value, so the rest are numbered 1 to 14 in order.
        ''' ermittle_Fehlergrenze casts loop indexes to this type and relies on that gap-free
        ''' numbering. A new member must keep the numbering and needs its own label and its own
        ''' Case; without a Case it falls to Case Else and yields 0.0.
        ''' </summary>
        nicht_definiert = 0
        NorbeTia
        Brandenburg
        Hessen_AAA_1 'Hessen-AdV-Projekt 2011 bis 2017
        Hessen_GST_1200
        Hessen_GST_2000
        Hessen_GST_2100
        Hessen_GST_2200
        MV1996
        NRW_74
        NRW_96
        RPF_GST_2000
        RPF_GST_2100
        SH_AAA
        Thueringen
    End Enum

    ''' <summary>
    ''' These codes are explicit and not consecutive. A value not listed here matches no inner Case
    ''' in ermittle_Fehlergrenze and yields 0.0.
    ''' </summary>
    Public Enum mögliche_Formelkennungen
        Streckenvergleich = 10
        Mittelungsschranke = 16
        Streckenvergleich_Abriß = 27
        Querabweichung_Abriß = 28
        max_lineare_Restklaffenabweichung_M1 = 40
        max_lineare_Restklaffenabweichung_Mq = 42
    End Enum

    ''' <summary>
    ''' nicht_definiert and any value outside the enum give String.Empty. ermittle_Fehlergrenze
    ''' matches caller text against these labels. Renaming a label therefore changes which input
    ''' selects that set, and labels must stay distinct after trimming and lowercasing.
    ''' </summary>
    Public Shared Function Bezeichnung_zu_Fehlergrenze(Fehlergrenze As mögliche_Fehlergrenzen) As String
        Dim _returnBT As String
        Select Case Fehlergrenze
            Case mögliche_Fehlergrenzen.NorbeTia : _returnBT = "NorbeTia - Standardformel"
            Case mögliche_Fehlergrenzen.Brandenburg : _returnBT = "Brandenburg"
            Case mögliche_Fehlergrenzen.Hessen_AAA_1 : _returnBT = "Hessen AAA 1"
            Case mögliche_Fehlergrenzen.Hessen_GST_1200 : _returnBT = "Hessen GST 1200"
            Case mögliche_Fehlergrenzen.Hessen_GST_2000 : _returnBT = "Hessen GST 2000"
            Case mögliche_Fehlergrenzen.Hessen_GST_2100 : _returnBT = "Hessen GST 2100"
            Case mögliche_Fehlergrenzen.Hessen_GST_2200 : _returnBT = "Hessen GST 2200"
            Case mögliche_Fehlergrenzen.MV1996 : _returnBT = "Meckl. Vorp. ab 1996"
            Case mögliche_Fehlergrenzen.NRW_74 : _returnBT = "NRW ab 1974"
            Case mögliche_Fehlergrenzen.NRW_96 : _returnBT = "NRW ab 1996"
            Case mögliche_Fehlergrenzen.RPF_GST_2000 : _returnBT = "RPF GST 2000"
            Case mögliche_Fehlergrenzen.RPF_GST_2100 : _returnBT = "RPF GST 2100"
            Case mögliche_Fehlergrenzen.SH_AAA : _returnBT = "SH ALKIS"
            Case mögliche_Fehlergrenzen.Thueringen : _returnBT = "Thüringen"
            Case Else : _returnBT = String.Empty
        End Select
        Return _returnBT
    End Function

    ''' <summary>
    ''' S is used only by the entries computed through Berechnung_Typ_2, and the fixed entries
    ''' ignore it. A label that matches nothing silently uses the NRW_96 values, not an error.
    ''' </summary>
    Public Shared Function ermittle_Fehlergrenze(S As Double, _
                                                Formelkennung As mögliche_Formelkennungen,
                                                Fehlergrenzenbezeichnung As String) As Double
        Dim _return_Fehlergrenze As Double
        ' Kept when the label is Nothing or empty, or when it matches no label.
        Dim _vorgabe_Fehlergrenze As mögliche_Fehlergrenzen = _
            mögliche_Fehlergrenzen.NRW_96
        'Fehlergrenzen übergeben
        If Not String.IsNullOrEmpty(Fehlergrenzenbezeichnung) Then
            ' GetValues has 15 members here, so _i runs from 0 to 14. Each index is a valid member
            ' only because the values are consecutive from 0.
            For _i As Integer = 0 To [Enum].GetValues(GetType(mögliche_Fehlergrenzen)).Length - 1
                Dim _bezeichnung As String = _
                              Bezeichnung_zu_Fehlergrenze(CType(_i, mögliche_Fehlergrenzen))
                ' Surrounding blanks and case are ignored, so " nrw ab 1996 " selects NRW_96. The
                ' empty check matters: input of blanks alone trims to "" and would otherwise match
                ' the empty label of nicht_definiert.
                If Not String.IsNullOrEmpty(_bezeichnung) AndAlso _
                    _bezeichnung.Trim.ToLower = Fehlergrenzenbezeichnung.Trim.ToLower Then
                    _vorgabe_Fehlergrenze = CType(_i, mögliche_Fehlergrenzen)
                    Exit For
                End If
            Next
        End If
        ' The inner Selects have no Case Else, so a code a set does not list leaves the result at
        ' the Double default of 0.0.
        Select Case _vorgabe_Fehlergrenze
            ' Only Streckenvergleich_Abriß depends on S here. At S = 100 it gives 1.5 × (0.05 +
            ' 0.0003·100 + 0.008·√100) = 1.5 × 0.16 = 0.24.
            Case mögliche_Fehlergrenzen.NorbeTia
                '===========================
                '=== NorbeTia         ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = 0.002
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.002
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.025
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        ' A 0.0 entry returns the same value as an unlisted code, so callers
                        ' cannot tell the two apart by the result.
                        _return_Fehlergrenze = 0.0
                End Select
            ' Uses the same Streckenvergleich_Abriß formula as NorbeTia, giving 0.24 at S = 100.
            ' Brandenburg and Thueringen are the only sets with a non-zero Mq value.
            Case mögliche_Fehlergrenzen.Brandenburg
                '===========================
                '=== Brandenburg         ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.08
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.025
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.04
                End Select
            ' Three entries depend on S. Streckenvergleich adds a square-root term: at S = 100 it
            ' gives 0.03 + 0.005 + 0.3 = 0.335. Both Abriß entries have c = 0 and give 0.035.
            Case mögliche_Fehlergrenzen.Hessen_AAA_1
                '===========================
                '=== Hessen AAA 1        ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.03, 1.0)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.02
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0, 1.0)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0, 1.0)
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' The four Hessen GST sets share a, b and c and differ only in fz and the fixed
            ' Mittelungsschranke. Here fz = 0.5, so at S = 100 Streckenvergleich gives 0.5 × 0.06
            ' = 0.03 and both Abriß entries give 0.5 × 0.035 = 0.0175.
            Case mögliche_Fehlergrenzen.Hessen_GST_1200
                '===========================
                '=== Hessen GST 1200     ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.02, 0.0004, 0.00, 0.5)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.02
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 0.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 0.5)
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.0
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' fz is 1.0 throughout, so at S = 100 Streckenvergleich gives 0.06 and both Abriß
            ' entries give 0.035.
            Case mögliche_Fehlergrenzen.Hessen_GST_2000
                '===========================
                '=== Hessen GST 2000     ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.02, 0.0004, 0.00, 1.0)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 1.0)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 1.0)
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.0
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' Streckenvergleich keeps fz 1.0 and gives 0.06 at S = 100. Both Abriß entries use 1.5
            ' and give 0.0525.
            Case mögliche_Fehlergrenzen.Hessen_GST_2100
                '===========================
                '=== Hessen GST 2100     ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.02, 0.0004, 0.00, 1.0)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 1.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 1.5)
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.0
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' The largest factors of the Hessen GST sets: at S = 100, Streckenvergleich gives 1.5
            ' × 0.06 = 0.09 and both Abriß entries give 3.0 × 0.035 = 0.105.
            Case mögliche_Fehlergrenzen.Hessen_GST_2200
                '===========================
                '=== Hessen GST 2200     ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.02, 0.0004, 0.00, 1.5)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.12
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 3.0)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 3.0)
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.0
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' Matches NorbeTia except for the fixed Streckenvergleich and Mittelungsschranke
            ' values. Streckenvergleich_Abriß also gives 0.24 at S = 100.
            Case mögliche_Fehlergrenzen.MV1996
                '===========================
                '=== Mecklenburg-Vorpommern       ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = 0.1
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.05
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.025
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' Both distance comparisons share a, b and c and differ only in fz, 1.0 against 1.5.
            ' That gives 0.16 and 0.24 at S = 100.
            Case mögliche_Fehlergrenzen.NRW_74
                '===========================
                '=== Nordrhein-Westfalen ab 1974      ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.0)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.05
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.025
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' This is the fallback set for empty or unmatched labels. Streckenvergleich is fixed
            ' here, while Streckenvergleich_Abriß gives 0.16 at S = 100.
            Case mögliche_Fehlergrenzen.NRW_96
                '===========================
                '=== Nordrhein-Westfalen ab 1996      ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.08
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.0)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.03
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' No entry depends on S, so S is ignored for this set.
            Case mögliche_Fehlergrenzen.RPF_GST_2000
                '===========================
                '=== Rheinland-Pfalz   ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = 0.05
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' Also all fixed. Streckenvergleich_Abriß and Mq have the same values as RPF_GST_2000,
            ' and every other entry is larger.
            Case mögliche_Fehlergrenzen.RPF_GST_2100
                '===========================
                '=== Rheinland-Pfalz   ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = 0.07
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = 0.04
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.06
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' Mixes two parameter sets. The distance comparisons use a = 0.05, b = 0.0003, c =
            ' 0.008 with fz 1.0, giving 0.16 at S = 100. Querabweichung_Abriß uses the Hessen
            ' values with fz 3.0, giving 0.105.
            Case mögliche_Fehlergrenzen.SH_AAA
                '===========================
                '=== Schleswig-Holstein ALKIS ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.0)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.05
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.0)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.03, 0.00005, 0.00, 3.0)
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.0
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.0
                End Select
            ' At S = 100, Streckenvergleich gives 0.16 and Streckenvergleich_Abriß gives 0.24. M1
            ' and Mq share one fixed value.
            Case mögliche_Fehlergrenzen.Thueringen
                '===========================
                '=== Thueringen  ===
                '===========================
                Select Case Formelkennung
                    Case mögliche_Formelkennungen.Streckenvergleich
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.0)
                    Case mögliche_Formelkennungen.Mittelungsschranke
                        _return_Fehlergrenze = 0.03
                    Case mögliche_Formelkennungen.Streckenvergleich_Abriß
                        _return_Fehlergrenze = Berechnung_Typ_2(S, _
                            0.05, 0.0003, 0.008, 1.5)
                    Case mögliche_Formelkennungen.Querabweichung_Abriß
                        _return_Fehlergrenze = 0.025
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_M1
                        _return_Fehlergrenze = 0.025
                    Case mögliche_Formelkennungen.max_lineare_Restklaffenabweichung_Mq
                        _return_Fehlergrenze = 0.025
                End Select
            Case Else
                _return_Fehlergrenze = 0.0
        End Select
        Return _return_Fehlergrenze
    End Function

    ''' <summary>
    ''' Computes fz × (a + b·S + c·√S), a constant, a linear and a square-root term scaled by fz. S
    ''' = 0 gives fz × a. A negative S makes Math.Sqrt return NaN, and the result is NaN even when c
    ''' is 0, because 0 × NaN is NaN.
    ''' </summary>
    Private Shared Function Berechnung_Typ_2(S As Double, _
                                             a As Double, _
                                             b As Double, _
                                             c As Double, _
                                             fz As Double) As Double
        Berechnung_Typ_2 = fz * (a + (b * S) + (c * Math.Sqrt(S)))
    End Function

End Class
