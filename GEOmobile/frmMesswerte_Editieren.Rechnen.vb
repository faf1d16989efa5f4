' Computes survey geometry for the measurement-editing form. Each Rechnen_ method checks that the
' points and locations it needs are present and wraps each location in an Ortho, adding the height
' only when one exists. It then fills a NorbeTia.Formeln calculation object held in a form field
' and runs it, and the results stay in that field. The two Rechnen_Helmertmivimextion steps share
' _Mivimextion and _Mivimextion_Paßpunkte: step 1 builds them from paired points, and step 2
' applies them to one point at a time. A missing point or location leads to a dialog, and
' depending on the answer the code clears chkAusgabe, asks the user to add the data, or sets
' _Neuauswertung_Abbruch. The constructor adapts the layout to portrait screens, and the handlers
' toggle checkboxes, show the error log and open the selected calculation.
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.CommonControls
Imports NorbeTia.Formeln
Imports NorbeTia.Schnittstellen

Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form


    ''' <summary>
    ''' Holds the calculations handled by this form.
    ''' </summary>
    Dim _Berechnungen As New List(Of Berechnung)


    Dim _ctrlBitteWarten As New ctrlBitteWarten

    ''' <summary>
    ''' A single log form instance is created with the form and reused by every call to
    ''' Log_anzeigen, which passes it _Fehler_Log each time.
    ''' </summary>
    Dim _myfrmLog As New frmMesswerte_Editieren_Fehlerlog

    Dim _Aktueller_Meßstapelname As String = ""

    ''' <summary>
    ''' These two texts are the shared dialog buttons in Rechnen_orthogonale_Absteckung; choosing
    ''' the second one clears chkAusgabe.
    ''' </summary>
    Public msgtxt_Button_OK As String = "OK"
    Public msgtxt_Button_OK_ohne_weitere_Abfragen As String = "OK, keine weiteren Abfragen"

    ''' <summary>
    ''' Error entries collected for the log form; Log_anzeigen hands this same list to
    ''' _myfrmLog.init.
    ''' </summary>
    Dim _Fehler_Log As New List(Of Messwerte_Log_Eintrag)

    Dim _Stopwatch_Zeit_seit_letztem_ButtonKlick As New Stopwatch


    Dim _zuletzt_selektierte_DataRow As Integer = 0
    Dim Checkbox_per_Code_gesetzt As Boolean = False
    Dim _chkAusgabe_automatisch_gesetzt As Boolean = True

    Dim _Update_immer_aktualisieren As Boolean = False




    ''' <summary>
    ''' Runs the orthogonal calculation for PNR and stakes out against the stored location of PNR.
    ''' Returns True when staking out ran, and also when Punkt_A or Punkt_E is missing. Returns
    ''' False when a required location is missing or PNR or its location is not found, after showing
    ''' a dialog in the latter cases.
    ''' </summary>
    Private Function Rechnen_orthogonale_Absteckung(Punkt_A As Punkt, Punkt_E As Punkt,
                                          Punkt_A_Lage As Lage, Punkt_A_Höhe As Höhe, Punkt_E_Lage As Lage, Punkt_E_Höhe As Höhe,
                                          Mass_A_seitl As Double, Mass_A As Double, Mass_E_seitl As Double, Mass_E As Double, PNR As String, Absteckpunkt_ist_Altpunkt As Boolean, myBerechnungsschritt As Berechnungsschritt) As Boolean
        ' A new calculation object is created on every call, including the recursive call, so
        ' nothing carries over from an earlier run.
        _KP_Berechnung = New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
        If Punkt_A Is Nothing OrElse Punkt_E Is Nothing Then Return True

        ' The points exist but have no location, so no calculation is run and the step fails
        ' without a dialog.
        If Punkt_A_Lage Is Nothing OrElse Punkt_E_Lage Is Nothing Then Return False

        ' Height is optional: without a Höhe the two-argument Ortho is used, otherwise cs is
        ' passed as the third value; every Rechnen_ method here follows this pattern.
        If Punkt_A_Höhe Is Nothing Then
            _KP_Berechnung.PA = New NorbeTia.Formeln.Ortho(Punkt_A_Lage.Y, Punkt_A_Lage.X)
        Else
            _KP_Berechnung.PA = New NorbeTia.Formeln.Ortho(Punkt_A_Lage.Y, Punkt_A_Lage.X, Punkt_A_Höhe.cs)
        End If
        If Punkt_E_Höhe Is Nothing Then
            _KP_Berechnung.PE = New NorbeTia.Formeln.Ortho(Punkt_E_Lage.Y, Punkt_E_Lage.X)
        Else
            _KP_Berechnung.PE = New NorbeTia.Formeln.Ortho(Punkt_E_Lage.Y, Punkt_E_Lage.X, Punkt_E_Höhe.cs)
        End If
        ' The four measures are copied unchanged; Y and X are set to 0 before Init and Rechnen are
        ' called, in that order.
        _KP_Berechnung.PAY = Mass_A_seitl
        _KP_Berechnung.PAX = Mass_A
        _KP_Berechnung.PEY = Mass_E_seitl
        _KP_Berechnung.PEX = Mass_E
        _KP_Berechnung.Y = 0
        _KP_Berechnung.X = 0
        _KP_Berechnung.Init()
        _KP_Berechnung.Rechnen()

        'Absteckpunkt ermitteln und abstecken
        Dim Absteckpunkt As Punkt
        Dim Absteckpunkt_Lage As Lage = Nothing
        Dim Absteckpunkt_Höhe As Höhe = Nothing

        'Absteckpunkt ermitteln
        Absteckpunkt = Funktionen.Ermittle_Punkt_zu_PNR(PNR, -1)

        ' Location lookup only happens when the point exists; in every failure branch Y and X on
        ' the calculation are set back to 0.
        If Absteckpunkt IsNot Nothing Then
            'aktuelle Standardlage ermitteln und abstecken
            If Absteckpunkt_ist_Altpunkt = False Then
                ' The flag decides whether only the NEU or only the ALT location is searched, both
                ' with the form's default LST and HST.
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Absteckpunkt, Absteckpunkt_Lage, Absteckpunkt_Höhe, _Default_LST, _Default_HST, True, True, True)
            Else
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Absteckpunkt, Absteckpunkt_Lage, Absteckpunkt_Höhe, _Default_LST, _Default_HST, True, True, True)
            End If

            ' Abstecken is called only after Altpunkt has been set from the found location.
            If Absteckpunkt_Lage IsNot Nothing Then
                _KP_Berechnung.Altpunkt = New NorbeTia.Formeln.Ortho(Absteckpunkt_Lage.Y, Absteckpunkt_Lage.X)
                _KP_Berechnung.Abstecken()
            Else
                _KP_Berechnung.Y = 0
                _KP_Berechnung.X = 0
            End If
        Else
            _KP_Berechnung.Y = 0
            _KP_Berechnung.X = 0
        End If

        ' The dialogs come after the calculation, so the Y and X reset above has already happened
        ' when False is returned.
        If Absteckpunkt Is Nothing Then
            'Absteckpunkt nicht in DB vorhanden --> Warnung
            Dim intret As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Absteckpunkt " & PNR & " nicht vorhanden!", 0, {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1)
            ' Any result other than 0, such as choosing the second button, clears chkAusgabe; the
            ' step fails either way.
            If intret <> 0 Then
                chkAusgabe.Checked = False
            End If
            Return False
        Else
            'Absteckpunkt vorhanden, aber Standardlage mit akt. LST nicht in DB vorhanden
            If Absteckpunkt_Lage Is Nothing Then
                'ev. Standardlage aller LSTs des Absteckpunktes ermitteln
                If Absteckpunkt_ist_Altpunkt = True Then
                    ' Searches the opposite set from the first lookup: ALT was tried first, so NEU
                    ' now, and the reverse, to find out whether offering the switch makes sense.
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Absteckpunkt, Absteckpunkt_Lage, Absteckpunkt_Höhe, _Default_LST, _Default_HST, True, True, True)
                Else
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Absteckpunkt, Absteckpunkt_Lage, Absteckpunkt_Höhe, _Default_LST, _Default_HST, True, True, True)
                End If

                ' A location exists only in the other set, so the dialog gets a third button at
                ' index 0 that offers the switch.
                If Absteckpunkt_Lage IsNot Nothing Then
                    'ev. Standardlage jeder LST für den Absteckpunkt vorhanden
                    Dim intret As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Keine " & If(Absteckpunkt_ist_Altpunkt = True, "ALT-", "NEU-") & "Lage mit aktuellem LST zu Absteckpunkt " & PNR & " gefunden!", 1, {If(Absteckpunkt_ist_Altpunkt = True, "zukünftig Neupunkt verwenden", "zukünftig Altpunkt verwenden"), msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1)
                    ' Choosing the switch stores the inverted flag in the calculation step and
                    ' saves it. The method then calls itself with that flag and returns its
                    ' result. Example: the flag was True, so the step now holds "False" as text
                    ' and the new call searches NEU first. Each further switch depends on the user
                    ' picking that button again.
                    If intret = 0 Then
                        'zukünftig geändertes Istsein(Altpunktverw.) als Default verwenden und erneut auswerten
                        myBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, CStr(Not (Absteckpunkt_ist_Altpunkt)))
                        myBerechnungsschritt.Speichern(Nothing)
                        Absteckpunkt_ist_Altpunkt = Not (Absteckpunkt_ist_Altpunkt)
                        Return Rechnen_orthogonale_Absteckung(Punkt_A, Punkt_E,
                                                          Punkt_A_Lage, Punkt_A_Höhe, Punkt_E_Lage, Punkt_E_Höhe,
                                                          Mass_A_seitl, Mass_A, Mass_E_seitl, Mass_E, PNR, Absteckpunkt_ist_Altpunkt, myBerechnungsschritt)
                    ElseIf intret = 2 Then
                        ' Index 2 is "OK, keine weiteren Abfragen", which clears chkAusgabe; index
                        ' 1 only ends the step with False.
                        chkAusgabe.Checked = False
                    End If
                    Return False
                Else
                    Dim intret As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Keine " & If(Absteckpunkt_ist_Altpunkt = True, "ALT-", "NEU-") & "Lage mit aktuellem LST zu Absteckpunkt " & PNR & " gefunden!", 0, {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1)
                    If intret <> 0 Then
                        chkAusgabe.Checked = False
                    End If
                    Return False
                End If

            End If
        End If
        ' Reached only when the stake point and its location were found and Abstecken ran.
        Return True
    End Function
    ''' <summary>
    ''' Needs Punkt and Punkt_Lagen entries 0 to 2 and at least three Punkt_Höhen entries. If a
    ''' point or location is missing, the sub exits early without reassigning _Bogenberechnung, so
    ''' any earlier instance stays in place.
    ''' </summary>
    Private Sub Rechnen_Bogenberechnung(Punkt() As Punkt, Punkt_Lagen() As Lage, Punkt_Höhen() As Höhe, Anzahl_Bogenpunkte As Integer)
        If Punkt(0) Is Nothing _
            OrElse Punkt(1) Is Nothing _
            OrElse Punkt(2) Is Nothing OrElse Punkt_Lagen(0) Is Nothing OrElse Punkt_Lagen(1) Is Nothing OrElse Punkt_Lagen(2) Is Nothing Then Exit Sub

        _Bogenberechnung = New NorbeTia.Formeln.Formeln.ZwischenPunktberechnung

        If Punkt_Höhen(0) Is Nothing Then
            _Bogenberechnung.BA = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X)
        Else
            _Bogenberechnung.BA = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X, Punkt_Höhen(0).cs)
        End If
        If Punkt_Höhen(1) Is Nothing Then
            _Bogenberechnung.BM = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X)
        Else
            _Bogenberechnung.BM = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X, Punkt_Höhen(1).cs)
        End If
        If Punkt_Höhen(2) Is Nothing Then
            _Bogenberechnung.BE = New NorbeTia.Formeln.Ortho(Punkt_Lagen(2).Y, Punkt_Lagen(2).X)
        Else
            _Bogenberechnung.BE = New NorbeTia.Formeln.Ortho(Punkt_Lagen(2).Y, Punkt_Lagen(2).X, Punkt_Höhen(2).cs)
        End If
        ' Typ Bogen and the requested number of intermediate points are set before Init, then
        ' Berechnen runs.
        _Bogenberechnung.Typ = NorbeTia.Formeln.Formeln.ZwischenPunktberechnung.Typen.Bogen
        _Bogenberechnung.Zwischenpunktanzahl = Anzahl_Bogenpunkte
        _Bogenberechnung.Init()
        _Bogenberechnung.Berechnen()


    End Sub
    ''' <summary>
    ''' Needs entries 0 and 1; the two radii are passed unchanged, and an early exit leaves the
    ''' previous _Bogenschnitt in place.
    ''' </summary>
    Private Sub Rechnen_Bogenschnitt(Punkt() As Punkt, Punkt_Lagen() As Lage, Punkt_Höhen() As Höhe, Radius1 As Double, Radius2 As Double)
        If Punkt(0) Is Nothing _
            OrElse Punkt(1) Is Nothing OrElse Punkt_Lagen(0) Is Nothing OrElse Punkt_Lagen(1) Is Nothing Then Exit Sub

        _Bogenschnitt = New NorbeTia.Formeln.Formeln.KreisBogenschnitt

        If Punkt_Höhen(0) Is Nothing Then
            _Bogenschnitt.MP1 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X)
        Else
            _Bogenschnitt.MP1 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X, Punkt_Höhen(0).cs)
        End If
        If Punkt_Höhen(1) Is Nothing Then
            _Bogenschnitt.MP2 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X)
        Else
            _Bogenschnitt.MP2 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X, Punkt_Höhen(1).cs)
        End If
        _Bogenschnitt.R1 = Radius1
        _Bogenschnitt.R2 = Radius2
        _Bogenschnitt.Init()
        _Bogenschnitt.Rechnen()


    End Sub
    ''' <summary>
    ''' Needs entries 0 to 3 of Punkt and Punkt_Lagen; entries 0 and 1 and entries 2 and 3 fill the
    ''' two input pairs.
    ''' </summary>
    Private Sub Rechnen_Geraden_Parallelenschnitt _
            (Punkt() As Punkt, Punkt_Lagen() As Lage, Punkt_Höhen() As Höhe,
             Raute1 As Double, Raute2 As Double, Parallelpunkt1_PNR As String, Parallelpunkt2_PNR As String, Parallelpunkt1_PNR_ist_Altpunkt As Boolean, Parallelpunkt2_PNR_ist_Altpunkt As Boolean)
        If Punkt(0) Is Nothing _
            OrElse Punkt(1) Is Nothing OrElse Punkt(2) Is Nothing OrElse Punkt(3) Is Nothing _
            OrElse Punkt_Lagen(0) Is Nothing OrElse Punkt_Lagen(1) Is Nothing OrElse Punkt_Lagen(2) Is Nothing OrElse Punkt_Lagen(3) Is Nothing Then Exit Sub

        _Geraden_Parallelenschnitt = New NorbeTia.Formeln.Formeln.Geradenschnitt

        If Punkt_Höhen(0) Is Nothing Then
            _Geraden_Parallelenschnitt.PA1 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X)
        Else
            _Geraden_Parallelenschnitt.PA1 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X, Punkt_Höhen(0).cs)
        End If
        If Punkt_Höhen(1) Is Nothing Then
            _Geraden_Parallelenschnitt.PE1 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X)
        Else
            _Geraden_Parallelenschnitt.PE1 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X, Punkt_Höhen(1).cs)
        End If
        If Punkt_Höhen(2) Is Nothing Then
            _Geraden_Parallelenschnitt.PA2 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(2).Y, Punkt_Lagen(2).X)
        Else
            _Geraden_Parallelenschnitt.PA2 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(2).Y, Punkt_Lagen(2).X, Punkt_Höhen(2).cs)
        End If
        If Punkt_Höhen(3) Is Nothing Then
            _Geraden_Parallelenschnitt.PE2 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(3).Y, Punkt_Lagen(3).X)
        Else
            _Geraden_Parallelenschnitt.PE2 = New NorbeTia.Formeln.Ortho(Punkt_Lagen(3).Y, Punkt_Lagen(3).X, Punkt_Höhen(3).cs)
        End If
        _Geraden_Parallelenschnitt.a1 = Raute1
        _Geraden_Parallelenschnitt.a2 = Raute2
        ' Each parallel point is optional: an empty or whitespace-only PNR leaves it Nothing, and
        ' Nothing is then assigned. Otherwise Funktionen.Parallelpunkt_initialisieren resolves it
        ' with the default LST and HST and its own Altpunkt flag.
        Dim Parallelpunkt1 As NorbeTia.Formeln.Ortho = Nothing
        Dim Parallelpunkt2 As NorbeTia.Formeln.Ortho = Nothing
        If Parallelpunkt1_PNR.Trim <> "" Then Parallelpunkt1 = Funktionen.Parallelpunkt_initialisieren(Parallelpunkt1_PNR, _Default_LST, _Default_HST, Parallelpunkt1_PNR_ist_Altpunkt)
        If Parallelpunkt2_PNR.Trim <> "" Then Parallelpunkt2 = Funktionen.Parallelpunkt_initialisieren(Parallelpunkt2_PNR, _Default_LST, _Default_HST, Parallelpunkt2_PNR_ist_Altpunkt)
        _Geraden_Parallelenschnitt.PP1 = Parallelpunkt1
        _Geraden_Parallelenschnitt.PP2 = Parallelpunkt2
        _Geraden_Parallelenschnitt.Init()
        _Geraden_Parallelenschnitt.Rechnen()


    End Sub
    ''' <summary>
    ''' Needs entries 0 to 2. If a parallel point is given, the Raute1 passed in is replaced by a
    ''' value derived from that point; the change stays local to this call.
    ''' </summary>
    Private Sub Rechnen_Kreis_Geradenschnitt(Punkt() As Punkt, Punkt_Lagen() As Lage, Punkt_Höhen() As Höhe, Raute1 As Double, Radius As Double, Parallelpunkt1_PNR As String)
        If Punkt(0) Is Nothing _
            OrElse Punkt(1) Is Nothing OrElse Punkt(2) Is Nothing _
            OrElse Punkt_Lagen(0) Is Nothing OrElse Punkt_Lagen(1) Is Nothing OrElse Punkt_Lagen(2) Is Nothing Then Exit Sub

        _Kreis_Geradenschnitt = New NorbeTia.Formeln.Formeln.KreisGeradenschnitt

        If Punkt_Höhen(0) Is Nothing Then
            _Kreis_Geradenschnitt.PA = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X)
        Else
            _Kreis_Geradenschnitt.PA = New NorbeTia.Formeln.Ortho(Punkt_Lagen(0).Y, Punkt_Lagen(0).X, Punkt_Höhen(0).cs)
        End If
        If Punkt_Höhen(1) Is Nothing Then
            _Kreis_Geradenschnitt.PE = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X)
        Else
            _Kreis_Geradenschnitt.PE = New NorbeTia.Formeln.Ortho(Punkt_Lagen(1).Y, Punkt_Lagen(1).X, Punkt_Höhen(1).cs)
        End If
        If Punkt_Höhen(2) Is Nothing Then
            _Kreis_Geradenschnitt.PM = New NorbeTia.Formeln.Ortho(Punkt_Lagen(2).Y, Punkt_Lagen(2).X)
        Else
            _Kreis_Geradenschnitt.PM = New NorbeTia.Formeln.Ortho(Punkt_Lagen(2).Y, Punkt_Lagen(2).X, Punkt_Höhen(2).cs)
        End If

        Dim Parallelpunkt1 As NorbeTia.Formeln.Ortho = Nothing
        ' Unlike the line-intersection method, this lookup always passes False as the Altpunkt
        ' flag.
        If Parallelpunkt1_PNR.Trim <> "" Then Parallelpunkt1 = Funktionen.Parallelpunkt_initialisieren(Parallelpunkt1_PNR, _Default_LST, _Default_HST, False)
        _Kreis_Geradenschnitt.PP = Parallelpunkt1
        If _Kreis_Geradenschnitt.PP IsNot Nothing Then
            Dim Raute_neu As Double
            Dim Hilfswert As Double
            ' Funktionen.PktLinie receives the Ortho built from Punkt_Lagen(0), 0 and the parallel
            ' point, and fills Raute_neu; Hilfswert is not used afterwards.
            Funktionen.PktLinie(_Kreis_Geradenschnitt.PA, 0, _Kreis_Geradenschnitt.PP, Raute_neu, Hilfswert)
            ' Formatting and parsing both use the current culture, so this rounds to three
            ' decimals, for example 12.34567 becomes 12.346.
            Raute1 = CDbl(Raute_neu.ToString("0.000"))
        End If


        _Kreis_Geradenschnitt.a1 = Raute1
        _Kreis_Geradenschnitt.Radius = Radius
        _Kreis_Geradenschnitt.Rechnen()


    End Sub
    ''' <summary>
    ''' Must run before Rechnen_Helmertmivimextion_Schritt2. It creates _Mivimextion and the
    ''' control-point set that step 2 uses.
    ''' </summary>
    Private Sub Rechnen_Helmertmivimextion_Schritt1(Punkte_Ursprung As List(Of Punkt), Punkte_Ziel As List(Of Punkt), LST_Ursprung As String, Maßstab As Double)
        ' mySoll_X stays 0 here and is passed only to TrafoRech.
        Dim mySoll_X As Double = 0
        Dim mySoll_Y As Double = 0
        _Mivimextion = New Polarpunktberechnung_MideVo
        _Mivimextion_Paßpunkte = New Polarpunktberechnung_MideVo.TrafoVar

        ' A scale of exactly 1 is stored as 0 and any other value unchanged; for example, 1.0002
        ' is stored as 1.0002 and 1 as 0.
        If Maßstab <> 1 Then
            _Mivimextion_Paßpunkte.Mass = Maßstab
        Else
            _Mivimextion_Paßpunkte.Mass = 0
        End If
        ' The source system comes from the argument and the target system from Parameter.LST; both
        ' point conversions below use Parameter.HST.
        _Mivimextion_Paßpunkte.LST_Quellsystem = LST_Ursprung
        _Mivimextion_Paßpunkte.LST_Zielsystem = Parameter.LST

        ' Punkte_Ziel is indexed with the same i, so it must have at least as many entries as
        ' Punkte_Ursprung. A pair with a Nothing side is skipped but keeps its slot: with four
        ' pairs and a Nothing target at index 2, slots 0, 1 and 3 are filled and AnzPP ends at 3.
        For i As Integer = 0 To Punkte_Ursprung.Count - 1

            If Punkte_Ursprung(i) Is Nothing OrElse Punkte_Ziel(i) Is Nothing Then
            Else


                _Mivimextion_Paßpunkte.ASys(i) = Polarpunktberechnung_MideVo.Punkt_zu_PktVar(Punkte_Ursprung(i), LST_Ursprung, Parameter.HST, False, False, False, False)
                _Mivimextion_Paßpunkte.NSys(i) = Polarpunktberechnung_MideVo.Punkt_zu_PktVar(Punkte_Ziel(i), Parameter.LST, Parameter.HST, False, False, False, False)
                ' Only filled slots are marked active, and AnzPP counts just those complete pairs.
                _Mivimextion_Paßpunkte.PPAktiv(i) = True
                _Mivimextion_Paßpunkte.AnzPP += 1

            End If
        Next

        ' The parameters are computed only with at least one complete control-point pair.
        ' Otherwise _Mivimextion is left without a computed mivimextion.
        If _Mivimextion_Paßpunkte.AnzPP > 0 Then
            _Mivimextion.TrafoRech(_Mivimextion_Paßpunkte, mySoll_X)
        End If


    End Sub
    ''' <summary>
    ''' Looks up PNR and its location in LST_Ursprung and returns the location through X, Y and Z,
    ''' with Z set to 0 when there is no height. It then passes these values to TrafoNeu and returns
    ''' True. False means the point or its location was not available; it is combined with
    ''' _Neuauswertung_Abbruch = True only when the user declined to add the missing data.
    ''' </summary>
    Private Function Rechnen_Helmertmivimextion_Schritt2(PNR As String, LST_Ursprung As String, Restklaffen_verteilen As Boolean, ist_Einzelpunkt As Boolean, Berechnungsschritt As Berechnungsschritt, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, PNR_alt_ist_Altpunkt As Boolean) As Boolean
        Dim Mivimextionspunkt As Punkt
        Dim Mivimextionspunkt_Lage As Lage = Nothing
        Dim Mivimextionspunkt_Höhe As Höhe = Nothing


        Mivimextionspunkt = Funktionen.Ermittle_Punkt_zu_PNR(PNR, -1)

        If Mivimextionspunkt Is Nothing Then
            ' Only a single point gets the warning and the chance to add the point; for other
            ' calls a missing point simply ends in False below.
            If ist_Einzelpunkt = True Then
                Me.Fehlender_Punkt_Lage_Warnung(Berechnungsschritt, PNR, -1, False, False)
                Mivimextionspunkt = Fehlenden_Punkt_nachtragen(PNR, LST_Ursprung)
                If Mivimextionspunkt Is Nothing Then
                    ' The user did not add the point, so the flag tells the caller to stop the
                    ' re-evaluation.
                    Me._Neuauswertung_Abbruch = True
                    Return False
                End If
            End If
        End If

        If Mivimextionspunkt IsNot Nothing Then
            'Standardlage des Mivimextionspunktes mit akt. Ursprungs-LST laut Berechnungsschritt ermitteln
            If PNR_alt_ist_Altpunkt = False Then
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Mivimextionspunkt, Mivimextionspunkt_Lage, Mivimextionspunkt_Höhe, LST_Ursprung, Parameter.HST, False, True, True)
            Else
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Mivimextionspunkt, Mivimextionspunkt_Lage, Mivimextionspunkt_Höhe, LST_Ursprung, Parameter.HST, False, True, True)
            End If

            If Mivimextionspunkt_Lage Is Nothing Then
                ' Same pattern as for the point: a single point gets a warning and the chance to
                ' enter the location, and giving up sets the abort flag.
                If ist_Einzelpunkt = True Then
                    Me.Fehlender_Punkt_Lage_Warnung(Berechnungsschritt, Mivimextionspunkt.Punktnummer, -1, True, PNR_alt_ist_Altpunkt)
                    Mivimextionspunkt_Lage = Fehlende_Lage_nachtragen(Mivimextionspunkt, LST_Ursprung)
                    If Mivimextionspunkt_Lage Is Nothing Then
                        Me._Neuauswertung_Abbruch = True
                        Return False
                    End If
                End If
            End If


            If Mivimextionspunkt_Lage IsNot Nothing Then
                X = Mivimextionspunkt_Lage.X
                Y = Mivimextionspunkt_Lage.Y
                If Mivimextionspunkt_Höhe IsNot Nothing Then
                    Z = Mivimextionspunkt_Höhe.cs
                Else
                    Z = 0
                End If
                ' Y is passed before X here. The control-point set from step 1 goes along with the
                ' distribution flag.
                _Mivimextion.TrafoNeu(Y, X, Z, Restklaffen_verteilen, _Mivimextion_Paßpunkte, True)
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' ShowDialog blocks until the log form closes, so the table is rebuilt with
    ''' Tabelle_aufbauen(-1) only after the user has finished with the log.
    ''' </summary>
    Private Sub Log_anzeigen()
        _myfrmLog.init(_Fehler_Log, _Default_LST, _Default_HST, _Default_optionale_LSTs)
        _myfrmLog.ShowDialog()
        Me.Tabelle_aufbauen(-1)
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        DetailView1.BackColor = Detailview_Hintergrundfarbe
        ' Both views get the same background colour as the detail view.
        chkAktiv.BackColor = Detailview_Hintergrundfarbe
        ' Every size and position change in this block applies only to portrait screens; the
        ' drop-down style below applies to every screen.
        If Funktionen.ist_Hochformat_Bildschirm = True Then
            'Control-Größen und -Positionen von VGA-Bildschirmen an Hochformat anpassen
            HeaderMeßstapel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle

            HeaderMeßstapel.Height = 26
            Item1.NewLine = True
            Item1.ItemWidth = 50
            With lbErgebnisseAusgeben
                .LabelHeight += 8
            End With
            ' Keeps the right edge of the combo box at 235 pixels: with Left at 90 the width
            ' becomes 145.
            cmbMessstapel.Width = 235 - cmbMessstapel.Left
            chkMittelung_Punktcodes.NewLine = True

            Item3.Visible = True

            With advancedList1
                .Top += 45
                .Width = 240
                .Height += 35
            End With

            ' Every list template gets 42-pixel rows, and cells 0, 1 and 4 to 7 are moved into a
            ' two-line layout. Cells 6 and 7 are cast to TextCell so their alignment can be set,
            ' so those positions must hold text cells.
            For i As Integer = 0 To advancedList1.Templates.Count - 1

                'Höhe der Einträge von advancedList:
                advancedList1.Templates.Item(i).Height = 42

                'Spalte 0 - ButtonCell:
                advancedList1.Templates.Item(i).Item(0).Bounds = New Rectangle(0, 0, 40, 42)
                CType(advancedList1.Templates.Item(i).Item(0), Renvaren.Controls.AdvancedList.ButtonCell).ImagePosition = New Point(11, 20)

                'Spalte 1 - ImageCell-Bildbreite 
                advancedList1.Templates.Item(i).Item(1).Bounds = New Rectangle(8, 2, 22, 18)

                'Spalte 4 - Bounds
                advancedList1.Templates.Item(i).Item(4).Bounds = New Rectangle(40, 13, 75, 16)

                'Spalte 5 - Weite und Position
                advancedList1.Templates.Item(i).Item(5).Bounds = New Rectangle(85, 13, -1, 16)

                'Spalte 6 - Bounds
                advancedList1.Templates.Item(i).Item(6).Bounds = New Rectangle(40, 27, 75, 16)
                CType(advancedList1.Templates.Item(i).Item(6), Renvaren.Controls.AdvancedList.TextCell).Alignment = Renvaren.Controls.AdvancedList.Alignment.LeftCenter

                'Spalte 7 - Weite und Position
                advancedList1.Templates.Item(i).Item(7).Bounds = New Rectangle(85, 27, -1, 16)
                CType(advancedList1.Templates.Item(i).Item(7), Renvaren.Controls.AdvancedList.TextCell).Alignment = Renvaren.Controls.AdvancedList.Alignment.LeftCenter

            Next

            ' The three buttons move down by 80 pixels to make room for the taller list, and cmdOK
            ' also moves 80 pixels left.
            With cmdGrafik
                .Top += 80
            End With
            With cmdBearbeiten
                .Top += 80
            End With
            With cmdOK
                .Top += 80
            End With

            With cmdOK
                .Left -= 80
            End With

        End If

        ' DropDownList lets the user pick a measurement stack only from the list, not type one.
        cmbMessstapel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

    End Sub

    ''' <summary>
    ''' Clicking the label toggles the checkbox, so the label acts as part of it.
    ''' </summary>
    Private Sub lbErgebnisseAusgeben_LabelClicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles lbErgebnisseAusgeben.LabelClicked
        chkAusgabe.Checked = Not (chkAusgabe.Checked)
    End Sub

    ''' <summary>
    ''' Same label-to-checkbox toggle for the point-code averaging option.
    ''' </summary>
    Private Sub lbMittelungPunktcodes_LabelClicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles lbMittelungPunktcodes.LabelClicked
        chkMittelung_Punktcodes.Checked = Not (chkMittelung_Punktcodes.Checked)
    End Sub

    ''' <summary>
    ''' Selektierte_Berechnung is called twice, once for the check and once for the argument. If
    ''' nothing is selected, the click only beeps.
    ''' </summary>
    Private Sub cmdGrafik_Click(sender As Object, e As EventArgs) Handles cmdGrafik.Click

        If Selektierte_Berechnung() IsNot Nothing Then
            Berechnung_Bearbeiten(Selektierte_Berechnung(), False, True)
        Else
            Beep()
        End If
    End Sub
End Class
