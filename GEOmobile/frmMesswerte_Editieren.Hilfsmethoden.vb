' Helper routines that gather the start points of a calculation step, step in with dialogs when a
' point or a position is missing, merge a newly computed point with the stored one, and run the
' small-point calculation. Ausgangspunkte_ermitteln drives the first part: it looks up each point
' and its position, then falls back to Fehlenden_Punkt_nachtragen or Fehlende_Lage_nachtragen,
' which share the reused myfrmPunktBearbeitung dialog. Callers learn the outcome through the form
' fields _Neuauswertung_Abbruch (stop the whole re-evaluation) and _Berechnung_überspringen (skip
' only this step), both set just before an early Exit Sub. Mittelung_und_Differenzen_prüfen can
' mark earlier steps as ignored through PNR_Neuberechnung_auf_Ignorieren_setzen.
Imports System.Data.SQLite
Imports NorbeTia.Formeln
Imports NorbeTia.Basis

Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form

#Region "Hilfsmethoden"

    ''' <summary>
    ''' Fills the arrays PNR, Punkt, Punkt_Lagen and Punkt_Höhen at indices 0 to
    ''' Anzahl_Ausgangspunkte_Nullbasiert, so they must be at least that long. Example: a value of 2
    ''' means three start points, read from the step's PNR1 to PNR3. When fehlende_Daten_nachtragen
    ''' is False, no dialogs are shown and gaps simply stay Nothing. Default_GST is computed only
    ''' after the loop runs through every point; an early exit leaves it unchanged.
    ''' </summary>
    Private Sub Ausgangspunkte_ermitteln(Anzahl_Ausgangspunkte_Nullbasiert As Integer, Schritt As Berechnungsschritt, ByRef PNR() As String, ByRef Punkt() As Punkt,
                                         ByRef Punkt_Lagen() As Lage, ByRef Punkt_Höhen() As Höhe, ByRef Default_GST As String, Optional fehlende_Daten_nachtragen As Boolean = True)
        ' Four slots, so at most four start points (index 0 to 3) are supported. Each slot is
        ' handed to Ausgangspunkt_ermitteln with the matching PNRn_istAltpunkt property, and a
        ' slot those calls leave untouched stays False, which means the NEU position is preferred.
        Dim Punkt_ALT_Lage(3) As Boolean
        If Anzahl_Ausgangspunkte_Nullbasiert >= 0 Then
            Ausgangspunkt_ermitteln(PNR(0), Punkt_ALT_Lage(0), Schritt, Berechnungsschritt.mögliche_Eigenschaften.PNR1, Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
        End If
        If Anzahl_Ausgangspunkte_Nullbasiert >= 1 Then
            Ausgangspunkt_ermitteln(PNR(1), Punkt_ALT_Lage(1), Schritt, Berechnungsschritt.mögliche_Eigenschaften.PNR2, Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt)
        End If
        If Anzahl_Ausgangspunkte_Nullbasiert >= 2 Then
            Ausgangspunkt_ermitteln(PNR(2), Punkt_ALT_Lage(2), Schritt, Berechnungsschritt.mögliche_Eigenschaften.PNR3, Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt)
        End If
        If Anzahl_Ausgangspunkte_Nullbasiert >= 3 Then
            Ausgangspunkt_ermitteln(PNR(3), Punkt_ALT_Lage(3), Schritt, Berechnungsschritt.mögliche_Eigenschaften.PNR4, Berechnungsschritt.mögliche_Eigenschaften.PNR4_istAltpunkt)
        End If
        ' For each point the order is: find the point, then the preferred position (NEU or ALT),
        ' then the other kind, and as a last step ask the user to enter a position.
        For punktNr = 0 To Anzahl_Ausgangspunkte_Nullbasiert
            ' The second argument is passed as -1 here and also in
            ' Mittelung_und_Differenzen_prüfen.
            Punkt(punktNr) = Funktionen.Ermittle_Punkt_zu_PNR(PNR(punktNr), -1)
            If Punkt(punktNr) Is Nothing Then
                ' den Punkt gibt es noch nicht 
                If fehlende_Daten_nachtragen Then
                    Fehlender_Punkt_Lage_Warnung(Schritt, PNR(punktNr), punktNr)
                    Punkt(punktNr) = Fehlenden_Punkt_nachtragen(PNR(punktNr))
                End If ' ENDE //// falls fehlende Daten nachgetragen werden sollen
            End If
            ' This is reached only after the user cancelled the entry dialog, because a successful
            ' entry returns a point.
            If Punkt(punktNr) Is Nothing Then
                If fehlende_Daten_nachtragen Then
                    _Neuauswertung_Abbruch = True
                    Exit Sub
                End If ' falls fehlende Daten nachgetragen werden sollen
            End If
            ' A False flag means the NEU position is used. Height is looked up in the same call,
            ' so a found position can still come without a height, which is handled further down.
            If Punkt_ALT_Lage(punktNr) = False Then
                ' die regulär zu verwendende NEU-Lage wird bevorzugt:
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt(punktNr), Punkt_Lagen(punktNr), Punkt_Höhen(punktNr), _Default_LST, _Default_HST, True, True, True)
                If Punkt_Lagen(punktNr) Is Nothing Then
                    If fehlende_Daten_nachtragen Then
                        Dim PKt_beschreib_leer As String = ""
                        Dim Berechnungsbeschreibung_leer As String = ""
                        ' With the flag set to False, the point text becomes only its role, such
                        ' as " (Bogenanfangspunkt)", or " (Punkt n)" when the step type gives no
                        ' role.
                        Fehlender_Punkt_Bescheibung_zu_Berechnung(Schritt, punktNr, PKt_beschreib_leer, Berechnungsbeschreibung_leer, ggf_Punktindex_und_Beschreibung_ausgeben:=False)
                        'ggf. die ALT-Lage verwenden:
                        Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt(punktNr), Punkt_Lagen(punktNr), Punkt_Höhen(punktNr), _Default_LST, _Default_HST, True, True, True)
                        ' An ALT position was found, so the user chooses among using it from now
                        ' on (0), skipping this step (1) or cancelling the re-evaluation (2). The
                        ' returned index follows the order of the option list.
                        If Not Punkt_Lagen(punktNr) Is Nothing Then
                            ' es konnte keine NEU-LAge gefunden werden, aber dafür eine ALT-Lage
                            Dim res As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen(If(Berechnungsbeschreibung_leer = "", "", Berechnungsbeschreibung_leer & Environment.NewLine & Environment.NewLine) & "Keine NEU-Lage zu PNR " & Punkt(punktNr).Punktnummer & PKt_beschreib_leer & " gefunden!" & Environment.NewLine & Environment.NewLine & "Zukünftig den ALT-Punkt verwenden?", 1, {"Altpunkt verwenden", "Berechnung überspringen", "Neuauswertung abbrechen"}, 2)
                            If res = 2 Then
                                _Neuauswertung_Abbruch = True
                                Exit Sub
                            ElseIf res = 0 Then
                                ' zukünftig den Altpunkt verwenden
                                Select Case punktNr
                                    ' punktNr 0 to 3 maps to PNR1 to PNR4. Setting the flag and
                                    ' saving the step means later evaluations go straight to the
                                    ' ALT branch for this point.
                                    Case 0
                                        Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, True)
                                    Case 1
                                        Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, True)
                                    Case 2
                                        Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt, True)
                                    Case 3
                                        Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4_istAltpunkt, True)
                                    Case Else
                                End Select
                                ' The step is saved straight away, so the choice stays even if the
                                ' evaluation is cancelled later.
                                Schritt.Speichern(Nothing)
                            Else
                                ' Berechnung überspringen
                                _Berechnung_überspringen = True
                                Exit Sub
                            End If
                        Else
                            ' es konnte KEINE ALt-Lage und KEINE NEU-Lage gefunden werden, sodass die gesamte Berechnung verworfen wird
                            Dim res As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen(If(Berechnungsbeschreibung_leer = "", "", Berechnungsbeschreibung_leer & Environment.NewLine & Environment.NewLine) & "Keine NEU-Lage zu PNR " & Punkt(punktNr).Punktnummer & PKt_beschreib_leer & " gefunden!" & Environment.NewLine & Environment.NewLine, 0, {"Berechnung überspringen", "Neuauswertung abbrechen"}, 1)
                            If res = 1 Then
                                ' NEUauswertung abbrechen
                                _Neuauswertung_Abbruch = True
                                Exit Sub
                            Else
                                ' BERECHNUNG überspringen
                                _Berechnung_überspringen = True
                                Exit Sub
                            End If
                        End If ' ENDE ///// falls ALT-Lage verwendet werden kann
                    End If ' ENDE //// falls Fehlende Daten nachgetragen werden sollen...
                End If ' ENDE /// falls keine regulär zu verwendende NEU-Lage ermittelt werden konnte
                ' Only a height is looked up here (Nothing for the position and False for the
                ' second flag). A NEU position can therefore be paired with an ALT height.
                If Punkt_Höhen(punktNr) Is Nothing Then
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt(punktNr), Nothing, Punkt_Höhen(punktNr), _Default_LST, _Default_HST, True, False, True)
                End If
            Else
                ' es soll die ALT-Lage verwendet werden auch wenn eine neue Lage vorhanden ist
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt(punktNr), Punkt_Lagen(punktNr), Punkt_Höhen(punktNr), _Default_LST, _Default_HST, True, True, True)
                ' The ALT position is preferred but missing. A NEU position is looked up only so
                ' the user can be offered a choice. If none exists, the code falls through to the
                ' entry dialog below.
                If Punkt_Lagen(punktNr) Is Nothing Then
                    ' versuchen eine NEU-Lage ZUR KONTROLLE zu finden:
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt(punktNr), Punkt_Lagen(punktNr), Punkt_Höhen(punktNr), _Default_LST, _Default_HST, True, True, True)
                    If Not Punkt_Lagen(punktNr) Is Nothing Then
                        ' es konnte keine ALT-Lage gefunden werden, aber dafür eine NEU-Lage
                        ' Dialog mit Frage ob die Berechnung unterbrochen werden oder die gewünschte ALT-Lage zuvor noch nachgetragen werden soll:
                        Dim PKt_beschreib_leer As String = ""
                        Dim Berechnungsbeschreibung_leer As String = ""
                        Fehlender_Punkt_Bescheibung_zu_Berechnung(Schritt, punktNr, PKt_beschreib_leer, Berechnungsbeschreibung_leer, ggf_Punktindex_und_Beschreibung_ausgeben:=False)

                        ' The options are: use NEU from now on (0), enter the ALT position (1),
                        ' skip this step (2) and cancel the re-evaluation (3). For 1 the NEU
                        ' position just found is thrown away, which sends the point to the entry
                        ' dialog below.
                        Dim res As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen(If(Berechnungsbeschreibung_leer = "", "", Berechnungsbeschreibung_leer & Environment.NewLine & Environment.NewLine) & "Keine ALT-Lage zu PNR " & Punkt(punktNr).Punktnummer & PKt_beschreib_leer & " gefunden!" & Environment.NewLine & Environment.NewLine & "Zukünftig den NEU-Punkt verwenden?", 2, {"Neupunkt verwenden", "Altpunkt nachtragen", "Berechnung überspringen", "Neuauswertung abbrechen"}, 3)
                        If res = 3 Then
                            ' Neuauswertung abbbrechen:
                            _Neuauswertung_Abbruch = True
                            Exit Sub
                        ElseIf res = 0 Then
                            ' zukünftig den Neupunkt verwenden
                            Select Case punktNr
                                Case 0
                                    Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, False)
                                Case 1
                                    Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, False)
                                Case 2
                                    Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt, False)
                                Case 3
                                    Schritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4_istAltpunkt, False)
                                Case Else
                            End Select
                            ' The found NEU position stays in Punkt_Lagen and is used for this
                            ' run.
                            Schritt.Speichern(Nothing)
                            ' Neupunkt verwenden:
                        ElseIf res = 1 Then
                            ' ALT-Lage nachtragen wählen: von allem oben NICHTS verwenden:
                            Punkt_Lagen(punktNr) = Nothing
                        Else
                            ' Berechnung überspringen
                            _Berechnung_überspringen = True
                            Exit Sub
                        End If
                    End If ' falls NEU-Lage gefunden werden konnte
                End If
            End If

            ' zuletzt den Versuch aufgeben und eine Lage nachtragen, falls fehlende Daten nachgetragen werden dürfen:
            If Punkt_Lagen(punktNr) Is Nothing Then
                ' Passing Lage_fehlt as True picks the "no position" wording, and the ALT flag
                ' decides whether the message names an ALT position.
                If fehlende_Daten_nachtragen Then
                    Fehlender_Punkt_Lage_Warnung(Schritt, PNR(punktNr), punktNr, True, Punkt_ALT_Lage(punktNr))
                    Punkt_Lagen(punktNr) = Fehlende_Lage_nachtragen(Punkt(punktNr))
                End If ' ENDE //// falls fehlende Daten nachgetragen werden sollen
            End If
            ' Nothing here means the user cancelled the position dialog, so the whole
            ' re-evaluation stops. Without dialogs the point is left without a position and the
            ' loop goes on.
            If Punkt_Lagen(punktNr) Is Nothing Then
                If fehlende_Daten_nachtragen Then
                    _Neuauswertung_Abbruch = True
                    Exit Sub
                End If ' falls fehlende Daten nachgetragen werden sollen
            End If
        Next
        ' Only positions that were found count, so Ermittle_Default_GST also gets a shorter list
        ' (or an empty one) when positions are missing and no dialogs were allowed.
        Dim ausgangslagen As New List(Of Lage)
        For i As Integer = 0 To Anzahl_Ausgangspunkte_Nullbasiert
            If Punkt_Lagen(i) IsNot Nothing Then
                ausgangslagen.Add(Punkt_Lagen(i))
            End If
        Next
        Default_GST = Funktionen.Ermittle_Default_GST(ausgangslagen)
    End Sub

    ''' <summary>
    ''' Shows a single OK warning before an entry dialog. Three wordings are possible: point missing
    ''' (Lage_fehlt False), position with the status missing (Lage_fehlt True) and ALT position
    ''' missing (both True). A PunktIndex of -1 leaves out the start-point text.
    ''' </summary>
    Private Shared Sub Fehlender_Punkt_Lage_Warnung(Schritt As Berechnungsschritt, Punktnummer As String, Optional PunktIndex As Integer = -1, Optional Lage_fehlt As Boolean = False, Optional ALT_Lage_fehlt_explizit As Boolean = False)
        Dim Punktbeschreibung As String = ""
        Dim Berechnungsbeschreibung As String = ""
        ' Called with True, so Punktbeschreibung gets the numbered form, for example "Punkt 2
        ' (Kreisbogenmittelpunkt)".
        Fehlender_Punkt_Bescheibung_zu_Berechnung(Schritt, PunktIndex, Punktbeschreibung, Berechnungsbeschreibung, True)
        Dim Meldung As String
        If Lage_fehlt = False Then
            Meldung = If(PunktIndex = -1, "", "Ausgangspunkt " & Punktbeschreibung & " / ") & "PNR " & Punktnummer & " nicht vorhanden!" & Environment.NewLine & Environment.NewLine & "Bitte tragen Sie diesen nun nach, um die Berechnung fortzusetzen."
        ElseIf ALT_Lage_fehlt_explizit = False Then
            Meldung = If(PunktIndex = -1, "Keine Lage mit benötigtem LST zu ", "Keine Lage mit gewähltem LST zu Ausgangspunkt " & Punktbeschreibung & " / ") & "PNR " & Punktnummer & " vorhanden!" & Environment.NewLine & Environment.NewLine & "Bitte tragen Sie diese nun nach, um die Berechnung fortzusetzen."
        Else
            Meldung = If(PunktIndex = -1, "Keine ALT-Lage mit benötigtem LST zu ", "Keine ALT-Lage mit gewähltem LST zu Ausgangspunkt " & Punktbeschreibung & " / ") & "PNR " & Punktnummer & " vorhanden!" & Environment.NewLine & Environment.NewLine & "Bitte tragen Sie diese nun nach, um die Berechnung fortzusetzen."
        End If
        ' Turns the wait cursor off for the duration of the message box and turns it back on
        ' afterwards, so a cursor that was off before stays off.
        Dim Wait_schon_an As Boolean = Cursor.Current Is Cursors.WaitCursor
        If Wait_schon_an Then Funktionen.Cursor_Default()
        ' Meldung entweder mit Berechnungsbeschreibung (einzel) anzeigen oder ausführliche Berechnungsbeschreibung vorweg:
        Funktionen.Messagebox_mit_Standardbuttons_anzeigen(If(Berechnungsbeschreibung = "", "", Berechnungsbeschreibung & Environment.NewLine & Environment.NewLine) & Meldung, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation)
        If Wait_schon_an Then Funktionen.Cursor_Waitcursor()
        ' Lets pending window messages run, so the form repaints after the dialog closes before
        ' calculation goes on.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds two texts from the step type and the point index: a name for the calculation and a
    ''' role suffix for the point. Both are reset to empty first, so a type that is not listed, or
    ''' Ziele_erfassen, gives an empty calculation name.
    ''' </summary>
    Private Shared Sub Fehlender_Punkt_Bescheibung_zu_Berechnung(Schritt As Berechnungsschritt, PunktIndex As Integer, ByRef Punktbeschreibung As String, ByRef Berechnungsbeschreibung As String, ggf_Punktindex_und_Beschreibung_ausgeben As String)
        Punktbeschreibung = ""
        Berechnungsbeschreibung = ""
        ' Only the *_Ausgangswerte types are matched. For every other type both texts stay empty
        ' before the point number is added.
        Select Case CType(Schritt.Typ, Integer)
            Case Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt_Ausgangswerte
                Berechnungsbeschreibung = "Bogenschnitt"
            Case Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt_Ausgangswerte
                Berechnungsbeschreibung = "Geraden/Parallelenschnitt"
            Case Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt_Ausgangswerte
                Berechnungsbeschreibung = "Kreis/Geradenschnitt"
                Select Case PunktIndex
                    Case 2
                        Punktbeschreibung = " (Kreismittelpunkt)"
                End Select
            Case Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte
                Berechnungsbeschreibung = "Kreisbogenberechnung"
                Select Case PunktIndex
                    Case 0
                        Punktbeschreibung = " (Bogenanfangspunkt)"
                    Case 1
                        Punktbeschreibung = " (Kreisbogenmittelpunkt)"
                    Case 2
                        Punktbeschreibung = " (Bogenendpunkt)"
                End Select
            Case Berechnungsschritt.Typdefinitionen_BS.orthogonale_Ausgangswerte
                Berechnungsbeschreibung = "orthogonale Kleinpunktberechnung"
                Select Case PunktIndex
                    Case 0
                        Punktbeschreibung = " (Linienanfangspunkt)"
                    Case 1
                        Punktbeschreibung = " (Linienendpunkt)"
                End Select
            Case Berechnungsschritt.Typdefinitionen_BS.Mivimextion_Ausgangswerte
                Berechnungsbeschreibung = "Helmertmivimextion"
            Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte
                ' vorerst keine Beschreibung
            Case Else
        End Select
        ' Example with a Kreisbogenberechnung step at index 1: True gives "Punkt 2
        ' (Kreisbogenmittelpunkt)". False keeps " (Kreisbogenmittelpunkt)" and adds the " (Punkt
        ' 2)" text only when no role was found.
        If ggf_Punktindex_und_Beschreibung_ausgeben = True Then
            Punktbeschreibung = "Punkt " & (PunktIndex + 1) & Punktbeschreibung
        Else
            ' Der Punktindex wird nicht ausgegeben, sondern nur die allgemeine Beschreibung des fehlenden Punkts, 
            ' sofern keine weitere Beschreibung zu diesem Punkt gefunden werden kann
            If Punktbeschreibung = "" Then Punktbeschreibung = " (Punkt " & (PunktIndex + 1) & ")"
        End If
    End Sub

    ''' <summary>
    ''' Opens the point dialog in mode 0 on a template point that carries the given PNR and status.
    ''' On OK the point is saved and published to the global point data. The return value is Nothing
    ''' on cancel, which the caller treats as a stop.
    ''' </summary>
    Private Function Fehlenden_Punkt_nachtragen(PNR As String, Optional LST As String = "") As Punkt
        ' Fehlenden Punkt nachtragen:
        Dim Wait_schon_an As Boolean = Cursor.Current Is Cursors.WaitCursor
        If Wait_schon_an Then Funktionen.Cursor_Default()
        ' Relies on a new Punkt already holding a first position. Heights are checked with Count
        ' because a new point may have none.
        Dim N_Punkt As New Punkt
        N_Punkt.Punktnummer = PNR
        ' An empty LST falls back to the form's _Default_LST.
        N_Punkt.Lagen.Item(0).Lagestatus = If(LST = "", _Default_LST, LST)
        N_Punkt.Lagen.Item(0).ist_Alt_Lage = True  ' falls der Nutzer die ALT-Lage mit gleichem LstAlt zufällig wählt
        If N_Punkt.Höhen.Count > 0 Then
            N_Punkt.Höhen.Item(0).Höhenstatus = _Default_HST
        End If
        ' The dialog instance is created only once and then reused by both entry routines through
        ' ReInit.
        If myfrmPunktBearbeitung Is Nothing Then
            myfrmPunktBearbeitung = New frmPunktbearbeitung
        End If
        ' keine Lagedifferenzprüfungen - der Nutzer möchte den Punkt vielleicht ergänzen:
        myfrmPunktBearbeitung.ReInit(N_Punkt, 0, Nothing, False, False)
        ' Only the point returned by the dialog is kept. The template N_Punkt is replaced, so a
        ' field the user changes in the dialog wins over the default.
        If myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' fehlenden Punkt nachtragen inklusive verbleibendem Default_LST, 
            ' ABER OHNE Gültigkeitsbereich für weiterführende Berechnungen:
            N_Punkt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog()
            ' The point is saved before the global update, so other parts of the program see the
            ' stored version.
            N_Punkt.Speichern(True, True, Nothing, True, True)
            Funktionen.Punkt_Global_aktualisieren(N_Punkt, True, False, -1)
            Funktionen.Form_Dispose_x86(myfrmPunktBearbeitung)

            If Wait_schon_an Then Funktionen.Cursor_Waitcursor()
            Application.DoEvents()
            Return N_Punkt
        Else
            ' DIalog ABBRECHEN:
            Funktionen.Form_Dispose_x86(myfrmPunktBearbeitung)
            ' The wait cursor is turned back on in both the OK and cancel paths, matching what was
            ' turned off on entry.
            If Wait_schon_an Then Funktionen.Cursor_Waitcursor()
            Application.DoEvents()
            ' Dialog abbrechen
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Works like Fehlenden_Punkt_nachtragen, but uses dialog mode 1 and keeps the existing point.
    ''' Only the entered position is taken and added to zu_Punkt.Lagen, so the caller's Punkt object
    ''' is changed in place. Unlike the point routine, it does not dispose the dialog.
    ''' </summary>
    Private Function Fehlende_Lage_nachtragen(ByRef zu_Punkt As Punkt, Optional LST As String = "") As Lage
        ' Fehlenden Punkt es wurden noch keine Ausgangswerte eingegeben, die gleichem LST entsprechen
        ' Fehlende Lage vollständig neu ermsitteln und mit Default_LST nahtragen:
        Dim Wait_schon_an As Boolean = Cursor.Current Is Cursors.WaitCursor
        If Wait_schon_an Then Funktionen.Cursor_Default()
        Dim N_Punkt As New Punkt
        N_Punkt.Punktnummer = zu_Punkt.Punktnummer
        ' Sets a status on the template so that the position entered in the dialog matches the
        ' status the calculation asked for.
        N_Punkt.Lagen.Item(0).Lagestatus = If(LST = "", _Default_LST, LST)
        If N_Punkt.Höhen.Count > 0 Then
            N_Punkt.Höhen.Item(0).Höhenstatus = _Default_HST
        End If

        If myfrmPunktBearbeitung Is Nothing Then
            myfrmPunktBearbeitung = New frmPunktbearbeitung
        End If
        myfrmPunktBearbeitung.ReInit(N_Punkt, 1, Nothing, False, False)
        If myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' fehlende Lage nachtragen:
            Dim L As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog()
            ' The position is added to the point's list before the global update, and the update
            ' is passed False where the point routine passes True.
            zu_Punkt.Lagen.Add(L)
            Funktionen.Punkt_Global_aktualisieren(zu_Punkt, False, False, -1)
            If Wait_schon_an Then Funktionen.Cursor_Waitcursor()
            Application.DoEvents()
            Return L
        Else
            ' DIalog ABBRECHEN:
            If Wait_schon_an Then Funktionen.Cursor_Waitcursor()
            Application.DoEvents()
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Prepares a newly computed point for storage. It returns Nothing for a control point when the
    ''' check box is ticked, and otherwise the same Neupunkt object. If a point with this PNR
    ''' already exists, that object takes over its ID and its matching positions and heights, so
    ''' later difference checks can compare them.
    ''' </summary>
    Private Function Mittelung_und_Differenzen_prüfen(Neupunkt As Punkt, aktueller_Berechnungsschritt As Berechnungsschritt) As Punkt
        ' With output turned on, a step coded as Kontrollpunkt is only checked against the stored
        ' values and not averaged in. Returning Nothing tells the caller there is no point to take
        ' over.
        If chkAusgabe.Checked = True Then
            ' Sonderfunktion: Prüfdifferenz bereits vorhandener Meßwerte in Kontrollmessungen ausgeben:
            With aktueller_Berechnungsschritt
                Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes = .hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)
                Select Case Punktcode
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt, Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt, Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        ' keine Mittelung, SOFERN Das Kontrollkästchen angehakt ist
                        Dim PKt_hst = String.Empty
                        Dim PKt_cs As Double = 0
                        If Neupunkt.Höhen.Count > 0 Then
                            PKt_hst = Neupunkt.Höhen.Item(0).Höhenstatus
                            PKt_cs = Neupunkt.Höhen.Item(0).cs
                        End If
                        With Neupunkt.Lagen.Item(0)
                            Funktionen.Kontrollpunkt_Differenzen_prüfen(Neupunkt.Punktnummer, .Lagestatus, PKt_hst, .Y, .X, PKt_cs, chkAusgabe.Checked)
                        End With
                        Return Nothing
                End Select
            End With
        End If

        Dim Vorgeschlagener_Neupunkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Neupunkt.Punktnummer, -1)
        ' A symbol code that starts with "-" means no height is wanted. The heights are removed
        ' and the dash is cut off, so "-ABC" becomes "ABC" and "-" alone becomes empty.
        If Not Neupunkt.Symbolcode Is Nothing AndAlso Neupunkt.Symbolcode.StartsWith("-") Then
            Neupunkt.Höhen.Clear()
            If Neupunkt.Symbolcode.Length > 1 Then
                Neupunkt.Symbolcode = Neupunkt.Symbolcode.Substring(1)
            Else
                Neupunkt.Symbolcode = String.Empty
            End If
        End If

        ' Neupunkt-Vorschlag den bestehenden Mitteln hinzufügen, falls er existierte
        If Not Vorgeschlagener_Neupunkt Is Nothing Then
            ' ursprüngliche ID zuweisen (auch bei Kontroll/Fest/Ruhe- Punkten):
            Neupunkt.ID = Vorgeschlagener_Neupunkt.ID
            ' Es Existiert ein ALT-Punkt zur PNR
            Dim Lage_Nx As Lage = Nothing
            Dim Höhe_Nx As Höhe = Nothing
            ' Die bestehenden Lagen und Höhen dem Neupunkt hinzufügen, sodass die Differenzprüfung ggf. anschlägt:
            For Each bestLage As Lage In Vorgeschlagener_Neupunkt.Lagen
                ' A stored position with a different status is always added. One with the same
                ' status is added only if it is an ALT position, and the last such position is
                ' kept in Lage_Nx for the difference display.
                If bestLage.Lagestatus <> Neupunkt.Lagen(0).Lagestatus Then
                    Neupunkt.Lagen.Add(bestLage)
                ElseIf bestLage.ist_Alt_Lage = True Then
                    Lage_Nx = bestLage
                    Neupunkt.Lagen.Add(bestLage)
                End If
            Next
            ' Heights follow the same rule. If the new point has no height left, only stored ALT
            ' heights are added.
            For Each bestHöhe As Höhe In Vorgeschlagener_Neupunkt.Höhen
                If Neupunkt.Höhen.Count > 0 Then
                    If bestHöhe.Höhenstatus <> Neupunkt.Höhen(0).Höhenstatus Then
                        Neupunkt.Höhen.Add(bestHöhe)
                    ElseIf bestHöhe.ist_Alt_Höhe = True Then
                        Höhe_Nx = bestHöhe
                        Neupunkt.Höhen.Add(bestHöhe)
                    End If
                Else
                    If bestHöhe.ist_Alt_Höhe = True Then
                        Höhe_Nx = bestHöhe
                        Neupunkt.Höhen.Add(bestHöhe)
                    End If
                End If
            Next

            ' aktuell zu übernehmende Höhe ist NUR dann <> 0, falls es sich um eine Kontroll/Fest/Ruhe-Punkt-Kontrollmessung handelt:
            Dim aktuell_zu_übernehmende_Höhe As Double = 0
            ' The height passed on stays 0 unless the first height of the new point has an ID of 0
            ' or less.
            If Neupunkt.Höhen.Count > 0 Then
                ' Kontrollpunkte definieren sich durch eine definierte ID größer Null:
                If Neupunkt.Höhen(0).ID <= 0 Then aktuell_zu_übernehmende_Höhe = Neupunkt.Höhen(0).cs
            End If

            ' alle für Neupunkt relevanten Punktcodes (Festpunkte, Kontrollpunkte, geometrische Differenzprüfung, (nicht aktiv) sonstige, (nicht aktiv) Mittelung):
            Dim Punktcode_fängt_mit_K_an As Boolean
            Dim Punktcode_fängt_mit_B_an As Boolean
            ' Besides the return value, the two Punktcode flags are filled through this call and
            ' decide further down which steps get marked.
            Dim werteunterscheiden_sich As Boolean = Funktionen.Mittelung_prüfen(Neupunkt.Punktnummer, aktueller_Berechnungsschritt.ID, Neupunkt.Lagen(0).Y, Neupunkt.Lagen(0).X, aktuell_zu_übernehmende_Höhe, chkAusgabe.Checked, Punktcode_fängt_mit_K_an, Punktcode_fängt_mit_B_an)
            ' When the call reports a difference, the height passed in is written back into the
            ' first height, but only for a height with an ID of 0 or less.
            If werteunterscheiden_sich Then
                ' mittlere Höhe zuweisen, sofern Kontroll.../Fest-/Ruhepunktdifferenzprüfung hier stattgefunden hat:
                If Neupunkt.Höhen.Count > 0 AndAlso Neupunkt.Höhen(0).ID <= 0 Then Neupunkt.Höhen(0).cs = aktuell_zu_übernehmende_Höhe
                ' abgleich bereits bestehender Punkte sofern gewünscht (für alle Punktcodes BEI denen Mittelung möglich ist):
                If Me.chkMittelung_Punktcodes.Checked Then
                    ' A "K" code marks earlier steps with this PNR as ignored, and a "B" code
                    ' marks only the current step. Both happen only when the averaging box is
                    ' ticked.
                    If Punktcode_fängt_mit_K_an = True Then
                        PNR_Neuberechnung_auf_Ignorieren_setzen(Neupunkt.Punktnummer, aktueller_Berechnungsschritt, True)
                    ElseIf Punktcode_fängt_mit_B_an = True Then
                        PNR_Neuberechnung_auf_Ignorieren_setzen(Neupunkt.Punktnummer, aktueller_Berechnungsschritt, False)
                    End If
                End If
            End If
            ' When no difference was reported and output is on, the new values are shown against
            ' the kept ALT position and height. The message appears only if at least one of them
            ' exists.
            If werteunterscheiden_sich = False AndAlso chkAusgabe.Checked Then
                ' Differenzprüfungen während der Mittelung erwünscht:
                If Not Lage_Nx Is Nothing OrElse Not Höhe_Nx Is Nothing Then
                    ' also es existieren bereits Punkt-Mittelungen der aktuellen Berechnung
                    Dim dY_Kontrollpunkt As Double = Neupunkt.Lagen(0).X
                    If Not Lage_Nx Is Nothing Then dY_Kontrollpunkt = dY_Kontrollpunkt - Lage_Nx.X
                    Dim dX_Kontrollpunkt As Double = Neupunkt.Lagen(0).Y
                    If Not Lage_Nx Is Nothing Then dX_Kontrollpunkt = dX_Kontrollpunkt - Lage_Nx.Y
                    Dim dZ_Kontrollpunkt As Double = 0
                    If Neupunkt.Höhen.Count > 0 AndAlso Neupunkt.Höhen(0).ID <= 0 Then dZ_Kontrollpunkt = Neupunkt.Höhen(0).cs
                    If Not Höhe_Nx Is Nothing Then dZ_Kontrollpunkt = dZ_Kontrollpunkt - Höhe_Nx.cs
                    ' After negation each value is stored minus new. Example: new Y 100.010 and X
                    ' 200.000, stored Y 100.000 and X 200.004, gives ΔY -0.010 and ΔX 0.004.
                    dX_Kontrollpunkt = dX_Kontrollpunkt * -1
                    dY_Kontrollpunkt = dY_Kontrollpunkt * -1
                    dZ_Kontrollpunkt = dZ_Kontrollpunkt * -1
                    ' Zero is replaced by a tiny value, so the term in the distance is never
                    ' exactly zero.
                    Dim dX3 As Double = dY_Kontrollpunkt
                    If dX3 = 0 Then dX3 = 1.0E-17

                    ' The plane distance comes from both coordinate differences and is divided by
                    ' the library's Rechenparameter.QStr.
                    Dim dS_Kontrollpunkt As Double = Math.Sqrt((dX_Kontrollpunkt * dX_Kontrollpunkt) + (dX3 * dX3)) / NorbeTia.Formeln.Rechenparameter.QStr
                    Dim antw As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Differenzen zu PNR " & Neupunkt.Punktnummer & Environment.NewLine & Environment.NewLine & "ΔY: " & NorbeTia.Basis.Funktionen.fns(dX_Kontrollpunkt).ToString("0.000") & Environment.NewLine & "ΔX: " & NorbeTia.Basis.Funktionen.fns(dY_Kontrollpunkt).ToString("0.000") & Environment.NewLine & "ΔZ: " & NorbeTia.Basis.Funktionen.fns(dZ_Kontrollpunkt).ToString("0.000") & Environment.NewLine & Environment.NewLine & " S: " & NorbeTia.Basis.Funktionen.fns(dS_Kontrollpunkt).ToString("0.000"), 0, {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1)
                    ' Choosing the second button turns output off, so later points in this run no
                    ' longer show this prompt.
                    If antw <> 0 Then
                        chkAusgabe.Checked = False
                    End If
                End If
            End If
        End If
        Return Neupunkt
    End Function

    ''' <summary>
    ''' Marks steps as ignored by setting Punktcode_Index to 2 and saving right away. With False
    ''' only the current step is marked. With True the current step is left as it is, and the most
    ''' recent earlier step with the same PNR1 and Punktcode_Index "0" is marked instead.
    ''' </summary>
    Public Shared Sub PNR_Neuberechnung_auf_Ignorieren_setzen(PNR As String, aktueller_Berechnungsschritt As Berechnungsschritt, vorherige_Berechnung_auf_Ignorieren_setzen As Boolean)
        If vorherige_Berechnung_auf_Ignorieren_setzen = False Then
            aktueller_Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, 2)
            aktueller_Berechnungsschritt.Speichern(Nothing)
        Else
            ' vorherige Berechungen und Schritte auf Ignorieren setzen:
            Dim Alle_Berechnungen = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen("")
            ' Calculations are walked from the last to the first. Once the current step's
            ' calculation is reached, it and every calculation before it in the list are searched.
            If Alle_Berechnungen.Count > 0 Then
                ' die komplette Berechnung von hinten nach vorne durchgehen:
                Dim BerechnungsSchritte_gefunden As Boolean
                Dim aktuelle_Berechnung_gefunden As Boolean
                For BerechnungsIndex = Alle_Berechnungen.Count - 1 To 0 Step -1
                    If Alle_Berechnungen.Item(BerechnungsIndex).ID = aktueller_Berechnungsschritt.gehört_zu_Berechnung_ID Then
                        aktuelle_Berechnung_gefunden = True
                    End If
                    If aktuelle_Berechnung_gefunden = True Then
                        ' die Berechnungsschritte vor dem aktuellen Schritt:
                        Dim alle_SChritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Alle_Berechnungen.Item(BerechnungsIndex).ID)
                        If alle_SChritte.Count > 0 Then
                            ' Within one calculation, steps are walked backwards, so the step
                            ' nearest before the current one is found first.
                            For S_Index = alle_SChritte.Count - 1 To 0 Step -1
                                ' Only orthogonal small-point, intersection, circle, Mivimextion
                                ' and Ziele_erfassen steps are looked at. Continue For skips every
                                ' other type.
                                Select Case alle_SChritte.Item(S_Index).Typ
                                    Case Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung
                                    Case Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt, Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung
                                    Case Berechnungsschritt.Typdefinitionen_BS.Mivimextion
                                    Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen
                                    Case Else
                                        Continue For
                                End Select
                                ' In the current calculation, only steps with a lower ID than the
                                ' current step are considered.
                                If Alle_Berechnungen.Item(BerechnungsIndex).ID = aktueller_Berechnungsschritt.gehört_zu_Berechnung_ID AndAlso alle_SChritte.Item(S_Index).ID >= aktueller_Berechnungsschritt.ID Then Continue For   ' nur vorherige Berechnungsschritte auf ignorieren setzen
                                If alle_SChritte.Item(S_Index).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1) = PNR AndAlso alle_SChritte.Item(S_Index).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index) = "0" Then
                                    alle_SChritte.Item(S_Index).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, 2)
                                    alle_SChritte.Item(S_Index).Speichern(Nothing)
                                    BerechnungsSchritte_gefunden = True
                                    ' For a step of any type other than GPS_erfassen, the search
                                    ' in this calculation ends after the first match.
                                    If alle_SChritte.Item(S_Index).Typ <> Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen Then
                                        ' z.B. durch Geometrie und Mivimextion, über Kontrollmessungen landen können und trotzdem nur die letzte GPS-Erfassung geeignet ist 
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        ' After a calculation that had a match, older calculations are not
                        ' searched.
                        If BerechnungsSchritte_gefunden Then Exit For
                    End If
                Next
            End If
        End If
    End Sub

#End Region

#Region "Berechnung ausführen"

    ''' <summary>
    ''' Computes orthogonal small points from the start point A and end point E of a line together
    ''' with the measured distances. The result is kept in _KP_Berechnung for the rest of the form.
    ''' </summary>
    Private Sub Rechnen_Kleinpunktberechnung(Punkt_A As Punkt, Punkt_E As Punkt, Punkt_A_Lage As Lage, Punkt_A_Höhe As Höhe, Punkt_E_Lage As Lage, Punkt_E_Höhe As Höhe,
                                             Mass_A_seitl As Double, Mass_A As Double, Mass_E_seitl As Double, Mass_E As Double, Linie As Double, Linie_seitl As Double)
        ' A new instance is made on every call, so when input is missing the field holds an empty,
        ' uncalculated object instead of the previous result.
        _KP_Berechnung = New NorbeTia.Formeln.Formeln.Kleinpunktberechnung
        ' All four of the points and positions must be present. A missing height is replaced by 0.
        If Not Punkt_A Is Nothing AndAlso Not Punkt_E Is Nothing AndAlso Not Punkt_A_Lage Is Nothing AndAlso Not Punkt_E_Lage Is Nothing Then
            ' Test auf vollständige Punktdaten bereits stattgefunden!
            If Punkt_A_Höhe Is Nothing Then
                _KP_Berechnung.PA = New NorbeTia.Formeln.Ortho(Punkt_A_Lage.Y, Punkt_A_Lage.X, 0)
            Else
                _KP_Berechnung.PA = New NorbeTia.Formeln.Ortho(Punkt_A_Lage.Y, Punkt_A_Lage.X, Punkt_A_Höhe.cs)
            End If
            If Punkt_E_Höhe Is Nothing Then
                _KP_Berechnung.PE = New NorbeTia.Formeln.Ortho(Punkt_E_Lage.Y, Punkt_E_Lage.X, 0)
            Else
                _KP_Berechnung.PE = New NorbeTia.Formeln.Ortho(Punkt_E_Lage.Y, Punkt_E_Lage.X, Punkt_E_Höhe.cs)
            End If

            ' The measured values map to the calculation like this: A and E along the line to PAX
            ' and PEX, A and E to the side to PAY and PEY, and the line values to X (Linie) and Y
            ' (Linie_seitl).
            _KP_Berechnung.PAY = Mass_A_seitl
            _KP_Berechnung.PAX = Mass_A
            _KP_Berechnung.PEY = Mass_E_seitl
            _KP_Berechnung.PEX = Mass_E
            _KP_Berechnung.Y = Linie_seitl
            _KP_Berechnung.X = Linie
            ' Init runs after every input has been set and before Rechnen.
            _KP_Berechnung.Init()
            _KP_Berechnung.Rechnen()
        End If
    End Sub

#End Region

End Class
