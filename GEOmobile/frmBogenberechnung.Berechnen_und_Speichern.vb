' Computes a circular arc through three picked points and stores its intermediate points as new or
' updated survey points. Berechnen runs a two-pass arc calculation from the three positions, using
' heights where present. It shows the arc length and both radii, then reconciles the two linked
' inputs, point count and arc length. The Changed handlers of those two fields call Berechnen,
' which writes both fields back, so a flag keeps those calls from recursing. cmdOK_Click validates
' the input, reruns Berechnen and, inside one database transaction, records calculation steps and
' writes each intermediate point under consecutive numbers from the start number.
' Neupunktnummer_vorhanden_prüfen marks the start-number label red when the planned number range
' hits existing points.
Imports NorbeTia

Partial Public Class frmBogenberechnung
    Inherits MideVo_Controls.Form
#Region "Attribute"
#End Region

#Region "Controls"
#End Region

#Region "Prozeduren"
    ''' <summary>
    ''' Runs the arc calculation twice. The first pass ignores the user's count and length and only
    ''' fills the length and radius labels. The second pass uses whichever of count or length the
    ''' user changed and writes both values back into the input fields.
    ''' </summary>
    Private Sub Berechnen()
        ' Reentrancy guard: writing txtAnzahlBogenpunkte and txtBogenlänge below raises their
        ' Changed events, which call this method again. Every exit path must reset the flag, or
        ' later edits are ignored.
        If _Berechnung_läuft Then Exit Sub
        _Berechnung_läuft = True
        ' Without all three points the result labels are cleared, so stale values from an earlier
        ' set of points do not stay visible.
        If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing OrElse _Punkt(2) Is Nothing Then
            lbR1.Text = ""
            lbR2.Text = ""
            lbBogenlänge.Text = ""
            _Berechnung_läuft = False
            Exit Sub
        End If
        ' Missing positions end the run quietly, and the labels keep their previous contents.
        If _Punkt_Lagen(0) Is Nothing OrElse _Punkt_Lagen(1) Is Nothing OrElse _Punkt_Lagen(2) Is Nothing Then
            _Berechnung_läuft = False
            Exit Sub
        End If

        ' A fresh calculation object is built on every run. cmdOK_Click later reads its
        ' Zwischenpunkte, so that object always reflects the last call here.
        _Berechnung = New Formeln.Formeln.ZwischenPunktberechnung

        If _Punkt_Höhen(0) Is Nothing Then
            ' Ortho takes Y before X. A point with no height is given as a 2D point, and its
            ' height is then left to the calculation.
            _Berechnung.BA = New Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X)
        Else
            _Berechnung.BA = New Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, _Punkt_Höhen(0).cs)
        End If

        If _Punkt_Höhen(1) Is Nothing Then
            _Berechnung.BM = New Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X)
        Else
            _Berechnung.BM = New Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, _Punkt_Höhen(1).cs)
        End If

        If _Punkt_Höhen(2) Is Nothing Then
            _Berechnung.BE = New Formeln.Ortho(_Punkt_Lagen(2).Y, _Punkt_Lagen(2).X)
        Else
            _Berechnung.BE = New Formeln.Ortho(_Punkt_Lagen(2).Y, _Punkt_Lagen(2).X, _Punkt_Höhen(2).cs)
        End If
        ' The first pass needs neither a count nor a length. It only yields the geometric arc
        ' length and the radii measured from the start and end points.
        _Berechnung.Typ = Formeln.Formeln.ZwischenPunktberechnung.Typen.Bogenlänge_und_Zwischenpunktanzahl_ist_egal
        _Berechnung.Init()
        _Berechnung.Berechnen()
        ' All three values are formatted to three decimals, e.g. a length of 12.34567 shows as
        ' 12.346.
        lbBogenlänge.Value = _Berechnung.Bogenlänge.ToString("0.000")
        lbR1.Value = _Berechnung.RadiusGerechnetBA.ToString("0.000")
        lbR2.Value = _Berechnung.RadiusgerechnetBE.ToString("0.000")

        '                                               Berechnungstypen                    Berechnungstypen
        'eingegebener Wert         Zu berechnen                  1                                           2
        '              Anzahl              Bogenlänge          Bogenlänge wird berechnet      Bogenlänge bleibt gleich
        'Bogenlänge            Anzahl                                Anzahl bleibt gleich           Anzahl wird berechnet

        If Not (txtAnzahlBogenpunkte.Value = _Letzte_Anzahl) OrElse (txtBogenlänge.Value = _Letzte_Bogenlänge) Then
            ' die Anzahl wurde angepaßt, denn wenn sich eine Zahl ändert, wird ja immer auch die andere versucht anzupassen. 
            ' Ist die Anzahl 2 (beide Enden) oder 4 (Start- + Endpunkt + Radienden) dann könnte sich die Bogenlänge nicht ernsthaft 
            ' ändern und die Eingabe der Anzahl wird ignoriert
            _Berechnung.Typ = Formeln.Formeln.ZwischenPunktberechnung.Typen.Bogenlänge_und_Zwischenpunktanzahl_ist_egal
            ' This branch runs when the count differs from the remembered count, or when the
            ' length still equals the remembered one. The calculation then derives the length from
            ' the count.
            _Berechnung.Zwischenpunktanzahl = txtAnzahlBogenpunkte.Value
        Else
            ' Reached only when the count is unchanged and the length differs. The calculation
            ' then keeps the count and works from the given length.
            _Berechnung.Typ = Formeln.Formeln.ZwischenPunktberechnung.Typen.Zwischenpunktlänge
            ' Zwischenpunktanzahl bleibt gleich, Bogenlänge wurde angepaßt
            _Berechnung.Bogenlänge = txtBogenlänge.Value
        End If
        ' Init must run again because Typ and the chosen input changed after the first pass.
        _Berechnung.Init()
        _Berechnung.Berechnen()
        ' These assignments raise the fields' Changed events, which return at once because the
        ' flag is still set.
        txtAnzahlBogenpunkte.Value = _Berechnung.Zwischenpunktanzahl
        txtBogenlänge.Value = _Berechnung.Bogenlänge.ToString("0.000")

        ' The results are remembered so that the next call can tell which of the two fields the
        ' user changed. The length is remembered as the field shows it, rounded to 3 places.
        _Letzte_Anzahl = _Berechnung.Zwischenpunktanzahl
        ' The field value is read back after the ToString("0.000") assignment, so the next
        ' comparison sees the rounded text the user sees. An unrounded value would register as a
        ' change.
        _Letzte_Bogenlänge = txtBogenlänge.Value
        ' The flag is reset only after both fields and the remembered values are final, so the
        ' events raised above cannot start a nested calculation.
        _Berechnung_läuft = False
    End Sub

    ''' <summary>
    ''' überprüft ob ein Nummern-Bereich von der Startpunktnummer bis zum Radiusende vorhanden ist (Anzahl = Bogenanzahl)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Neupunktnummer_vorhanden_prüfen()
        ' prüfen, ob es sich um eine fortlaufebden Punktbereich handelt, oder ob eine/mehrere Neupunktnummern belegt sind, die aber außerhalb sind -> lesen ausserhalb der Startpunktnummer
        Dim Frage_Überschreiben As Boolean = False
        ' Checks the numbers from the start number through start plus count, both inclusive. Start
        ' 100 with count 5 tests 100 to 105, six numbers, and stops at the first one already in
        ' use.
        Dim Anzahl_Radiuszwischenpunkte As Integer
        ' With no start number there is nothing to test, the flag stays False and the label turns
        ' black.
        If txtPNR_N.Value Is Nothing = False Then
            Anzahl_Radiuszwischenpunkte = txtAnzahlBogenpunkte.Value
            Dim Startnummer As Integer = txtPNR_N.Value
            For i As Integer = Startnummer To Startnummer + Anzahl_Radiuszwischenpunkte
                If Funktionen.ist_PNR_vorhanden(i) Then
                    Frage_Überschreiben = True
                    Exit For
                End If
            Next
        End If
        ' The red label only warns. It does not block cmdOK_Click, which uses an existing point
        ' for a taken number.
        If Frage_Überschreiben Then
            txtPNR_N.LabelForeColor = Drawing.Color.Red
        Else
            txtPNR_N.LabelForeColor = Drawing.Color.Black
        End If
    End Sub

#End Region

#Region "Ereignisse - Events"
    Private Sub cmdAbbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbbrechen.Click
        ' Cancelling saves nothing. The transaction in cmdOK_Click is only opened after
        ' validation, so nothing is left open here.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' The three points are checked in order, and the first missing one gets the message, the
        ' selection and the focus.
        If _Punkt(0) Is Nothing Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte den 1. Punkt eingeben bzw. überprüfen.")
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()
            Exit Sub
        ElseIf _Punkt(1) Is Nothing Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte den 2. Punkt eingeben bzw. überprüfen.")
            DetailView1.SelectedItem = txtPNR_2
            txtPNR_2.SetFocus()
            Exit Sub
        ElseIf _Punkt(2) Is Nothing Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte den 3. Punkt eingeben bzw. überprüfen.")
            DetailView1.SelectedItem = txtPNR_3
            txtPNR_3.SetFocus()
            Exit Sub
        End If

        ' The start number is checked as trimmed text, so blanks or a plain 0 are refused before
        ' any database work begins.
        If txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte eine Startpunktnummer für den 'ab PNR'-Bereich eingeben.")
            DetailView1.SelectedItem = txtPNR_N
            txtPNR_N.SetFocus()
            Exit Sub
        End If

        ' The form is disabled and the wait cursor shown for the whole save. Both are restored
        ' after the commit.
        Enabled = False
        Funktionen.Cursor_Waitcursor()

        ' Everything from here to the commit, including calculation steps, differences and point
        ' updates, runs in one transaction.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        ' Cleared so that the per-point loop creates a new step on its first saved point instead
        ' of reusing one from an earlier run.
        _Berechnungschritt_Neupunkte = Nothing

        ' Points whose ID is negative are passed to Punkt_Global_aktualisieren before they are
        ' referenced by number in the saved steps.
        If _Punkt(0).ID < 0 Then
            Funktionen.Punkt_Global_aktualisieren(_Punkt(0))
        End If
        If _Punkt(1).ID < 0 Then
            Funktionen.Punkt_Global_aktualisieren(_Punkt(1))
        End If
        If _Punkt(2).ID < 0 Then
            Funktionen.Punkt_Global_aktualisieren(_Punkt(2))
        End If

        ' Berechnen runs again so that _Berechnung matches the current field values before its
        ' Zwischenpunkte are stored.
        Berechnen()

        ' The progress control gets one step less than the array length. PerformStep is called
        ' only for array entries that are not Nothing.
        With _myctrlBitteWarten
            .Starten(Me,
                                  _Berechnung.Zwischenpunkte.Length - 1,
                                  "",
                                  "Speichern...")
        End With

        ' An accuracy level is set only when none was entered. It is derived from the positions of
        ' the three input points.
        If txtGST.Value Is Nothing OrElse txtGST.Value = "0" Then
            'wenn die Gst noch nicht ermittelt wurden durch neue Punkte, dann 
            'jetzt:
            Dim AllePunkte_eingegeben As New List(Of Lage)
            If _Punkt_Lagen(0) IsNot Nothing Then AllePunkte_eingegeben.Add(_Punkt_Lagen(0))
            If _Punkt_Lagen(1) IsNot Nothing Then AllePunkte_eingegeben.Add(_Punkt_Lagen(1))
            If _Punkt_Lagen(2) IsNot Nothing Then AllePunkte_eingegeben.Add(_Punkt_Lagen(2))
            txtGST.Value = Funktionen.Ermittle_Default_GST(AllePunkte_eingegeben)
        End If

        ' Base for numbering: the i-th stored point gets the base plus anz, where anz counts only
        ' the points actually written.
        Dim Punktnummer_Basis As String = txtPNR_N.Value
        Dim anz As Integer = 0
  
        ' With no intermediate points, the transaction is committed without any changes.
        If _Berechnung.Zwischenpunkte.Length > 0 Then

            Dim Datenbank_Berechnung As Berechnung = Nothing
            ' A new database calculation is created only when the form was opened with a
            ' measurement-stack index above zero. Otherwise Datenbank_Berechnung stays Nothing and
            ' no steps are saved, but the points themselves still are.
            If Not _Bearbeiten_Modus Then
                If MeßstapelIndex > 0 Then
                    ' Messen über Meßstapel hinzugefügt.
                    Datenbank_Berechnung = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Kreisbogenberechnung)
                    Datenbank_Berechnung.Speichern()
                    ' An ID of -1 or below means saving failed. The calculation is then dropped,
                    ' so no steps are attached to it, but the points are still processed.
                    If Datenbank_Berechnung.ID <= -1 Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Berechnungen konnten nicht gespeichert werden!", , MessageBoxIcon.Warning)
                        Datenbank_Berechnung = Nothing
                    Else
                        _Gespeicherte_Berechnungen_IDs.Add(Datenbank_Berechnung.ID)
                    End If
                End If
            Else
                ' In edit mode the existing calculation is reused and its old steps are deleted
                ' first, so the steps written below replace them rather than adding to them.
                Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritte(_Berechnung_zum_Bearbeiten.ID)
                Datenbank_Berechnung = _Berechnung_zum_Bearbeiten
            End If


            ' The input step records the three point numbers, each with the Tag of its text field
            ' as the flag for an old point.
            If Datenbank_Berechnung IsNot Nothing Then
                Dim BSS_A As New Berechnungsschritt(Datenbank_Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte)
                BSS_A.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkt(0).Punktnummer)
                BSS_A.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_1.Tag)
                BSS_A.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, _Punkt(1).Punktnummer)
                BSS_A.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, txtPNR_2.Tag)
                BSS_A.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3, _Punkt(2).Punktnummer)
                BSS_A.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt, txtPNR_3.Tag)
                BSS_A.Speichern()
            End If

            ' Makes sure only one new-point step is written per save, at the first point that is
            ' not Nothing.
            Dim RadiusbogenNeupunktSchritt_gespeichert As Boolean = False ' wird auf True gesetzt nachdem der erste Punkt gespeichert ist 

            For i As Integer = 0 To _Berechnung.Zwischenpunkte.Length - 1
                If _Berechnung.Zwischenpunkte(i) Is Nothing = False Then

                    Dim Punktnummer As String
                    ' Dots are turned into commas before Convert.ToDecimal, which uses the current
                    ' culture, and back into dots afterwards. Under a culture whose decimal
                    ' separator is a comma, base "12.5" with anz 1 gives "13.5", and base "1000"
                    ' with anz 3 gives "1003".
                    Punktnummer = (Convert.ToDecimal(Punktnummer_Basis.Replace(".", ",")) + anz).ToString.Replace(",", ".")
                    Dim Lage_gleiche_Lagedefinition, Lage_unterschiedliche_Lagedefinition As Lage
                    Dim Höhe_gleiche_HöhenDefinition, Höhe_unterschiedliche_HöhenDefinition As Höhe
                    Lage_gleiche_Lagedefinition = Nothing
                    Lage_unterschiedliche_Lagedefinition = Nothing
                    Höhe_gleiche_HöhenDefinition = Nothing
                    Höhe_unterschiedliche_HöhenDefinition = Nothing

                    ' A number found in the database is updated in place, otherwise a new point is
                    ' built. Either way the number keeps a single point.
                    Dim Punkt_vorhanden As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Punktnummer) ' hier wird kein ID mitgegeben, denn die Punktnummer wird standardmässig nur 1x vergeben

                    'es werden gefundenen Punkten die Lagen/Höhen zugewiesen 
                    If Punkt_vorhanden Is Nothing Then
                        ' The code relies on a new Punkt already holding a Lage at index 0, which
                        ' is taken as the position to fill.
                        Punkt_vorhanden = New Punkt
                        Lage_gleiche_Lagedefinition = Punkt_vorhanden.Lagen(0)
                        ' A computed height of exactly 0 counts as "no height", so no height
                        ' record is created or changed for that point.
                        If _Berechnung.Zwischenpunkte(i).Z <> 0 Then
                            Höhe_gleiche_HöhenDefinition = New Höhe
                            Punkt_vorhanden.Höhen.Add(Höhe_gleiche_HöhenDefinition)
                        End If
                    Else
                        'gibt es Lagen in der Datenbank, dann prüfen, ob für den gewünschten Lagestatus schon Lagedefintionsdaten eingetragen sind
                        If Punkt_vorhanden.Lagen.Count > 0 Then
                            ' Among the positions with the default position status, an old
                            ' position goes to the "different" slot and any other to the "same"
                            ' slot. The search ends once both are found.
                            For m As Integer = 0 To Punkt_vorhanden.Lagen.Count - 1
                                If Punkt_vorhanden.Lagen(m).Lagestatus = _Default_LST Then
                                    If Punkt_vorhanden.Lagen(m).ist_Alt_Lage = True Then
                                        Lage_unterschiedliche_Lagedefinition = Punkt_vorhanden.Lagen(m)
                                    Else
                                        Lage_gleiche_Lagedefinition = Punkt_vorhanden.Lagen(m)
                                    End If
                                    If Lage_unterschiedliche_Lagedefinition Is Nothing = False AndAlso Lage_gleiche_Lagedefinition Is Nothing = False Then
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        'wenn noch nicht vorhanden, dann hier anlegen 
                        If Lage_gleiche_Lagedefinition Is Nothing Then
                            ' If the point has no current position with the default status, one is
                            ' added, so later assignments always have a target.
                            Lage_gleiche_Lagedefinition = New Lage
                            Punkt_vorhanden.Lagen.Add(Lage_gleiche_Lagedefinition)
                        End If

                        ' Same search for heights with the default height status, again only when
                        ' a nonzero height was computed.
                        If _Berechnung.Zwischenpunkte(i).Z <> 0 Then
                            If Punkt_vorhanden.Höhen.Count > 0 Then
                                For m As Integer = 0 To Punkt_vorhanden.Höhen.Count - 1
                                    If Punkt_vorhanden.Höhen(m).Höhenstatus = _Default_HST Then
                                        If Punkt_vorhanden.Höhen(m).ist_Alt_Höhe = True Then
                                            Höhe_unterschiedliche_HöhenDefinition = Punkt_vorhanden.Höhen(m)
                                        Else
                                            Höhe_gleiche_HöhenDefinition = Punkt_vorhanden.Höhen(m)
                                        End If
                                        If Höhe_unterschiedliche_HöhenDefinition Is Nothing = False AndAlso Höhe_gleiche_HöhenDefinition Is Nothing = False Then
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                            ' wenn noch nicht vorhanden, dann hier anlegen
                            If Höhe_gleiche_HöhenDefinition Is Nothing Then
                                Höhe_gleiche_HöhenDefinition = New Höhe
                                Punkt_vorhanden.Höhen.Add(Höhe_gleiche_HöhenDefinition)
                            End If
                        End If
                    End If

                    ' For a new determination, the system first tries to average with existing
                    ' values for this number. The step ID is 0 while no new-point step exists yet,
                    ' which is the case for the first point.
                    If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                        Dim Mittelung_erfolgt As Boolean
                        If _Berechnungschritt_Neupunkte IsNot Nothing Then
                            Mittelung_erfolgt = Funktionen.Mittelung_prüfen(Punktnummer, _Berechnungschritt_Neupunkte.ID, _Berechnung.Zwischenpunkte(i).Y, _Berechnung.Zwischenpunkte(i).X, _Berechnung.Zwischenpunkte(i).Z, Not _Bearbeiten_Modus)
                        Else
                            Mittelung_erfolgt = Funktionen.Mittelung_prüfen(Punktnummer, 0, _Berechnung.Zwischenpunkte(i).Y, _Berechnung.Zwischenpunkte(i).X, _Berechnung.Zwischenpunkte(i).Z, Not _Bearbeiten_Modus)
                        End If
                        ' Differences are recorded only when no averaging happened, the number is
                        ' usable and the form is not in edit mode.
                        If Mittelung_erfolgt = False AndAlso Punktnummer <> "" AndAlso Punktnummer <> "0" AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso Not _Bearbeiten_Modus Then
                            'Wenn der Punkt neu ist, machen Differenzen keinen Sinn
                            If _Berechnung.Zwischenpunkte(i).X <> 0 OrElse _Berechnung.Zwischenpunkte(i).Y <> 0 OrElse _Berechnung.Zwischenpunkte(i).Z <> 0 Then
                                'wenn ein Altpunkt dabei ist: dann Differenzen berechnen aber keine Dublette anlegen.
                                If Lage_unterschiedliche_Lagedefinition IsNot Nothing OrElse Höhe_unterschiedliche_HöhenDefinition IsNot Nothing Then
                                    ' The differences are old minus new: each computed value has
                                    ' the old one subtracted and is then negated. New X 100.02 and
                                    ' old X 100.00 give dx = -0.02.
                                    Dim dx As Double = _Berechnung.Zwischenpunkte(i).X
                                    If Lage_unterschiedliche_Lagedefinition IsNot Nothing Then dx -= Lage_unterschiedliche_Lagedefinition.X
                                    Dim dy As Double = _Berechnung.Zwischenpunkte(i).Y
                                    If Lage_unterschiedliche_Lagedefinition IsNot Nothing Then dy -= Lage_unterschiedliche_Lagedefinition.Y
                                    Dim dz As Double = _Berechnung.Zwischenpunkte(i).Z
                                    If Höhe_unterschiedliche_HöhenDefinition IsNot Nothing Then dz -= Höhe_unterschiedliche_HöhenDefinition.cs
                                    ' The sign flip turns new minus old into old minus new before
                                    ' the values are passed on.
                                    dx *= -1
                                    dy *= -1
                                    dz *= -1

                                    ' alle Differenzen NEU/ALT eintragen. Wenn bereits Neu/Neu Differenzen vorhanden sind, würden sich die Differenzen addieren.
                                    Funktionen.Differenzen(Punktnummer, dy, dx, dz, True)
                                End If
                            End If
                        End If
                    End If
                    ' For control points, the computed coordinates are passed with the default
                    ' position and height status to Kontrollpunkt_Differenzen_prüfen, outside edit
                    ' mode.
                    If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt AndAlso Not _Bearbeiten_Modus Then
                        Dim Ki_Neu_entfernt As Boolean = False
                        Funktionen.Kontrollpunkt_Differenzen_prüfen(Punktnummer, _Default_LST, _Default_HST, _Berechnung.Zwischenpunkte(i).Y, _Berechnung.Zwischenpunkte(i).X, _Berechnung.Zwischenpunkte(i).Z, Ki_Neu_entfernt)
                    End If

                    ' The step holds the number and coordinates of the first stored point plus the
                    ' shared attributes. Its ID then serves as the origin for every later point
                    ' and for the averaging calls.
                    If Datenbank_Berechnung IsNot Nothing AndAlso Datenbank_Berechnung.ID > -1 AndAlso RadiusbogenNeupunktSchritt_gespeichert = False Then
                        ' für erste Eingabe durch die Meßstapelverwaltung einen neuen Berechnungsschritt anlegen.Die nächsten Punkte
                        ' haben dann immer diese Berechnungsschritt_ID
                        _Berechnungschritt_Neupunkte = New Berechnungsschritt(Datenbank_Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung)
                        ' The saved count and length are the field values that Berechnen wrote
                        ' back above.
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Now)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, Punktcode_in_Combobox)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, Punktnummer)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Anzahl_Bogenpunkte, txtAnzahlBogenpunkte.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bogenlänge, txtBogenlänge.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, txtABM.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex))
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, txtSY.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, txtDES.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, txtGST.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, txtKST.Value)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus, _Default_LST)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, _Berechnung.Zwischenpunkte(i).X)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, _Berechnung.Zwischenpunkte(i).Y)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.HST_Höhenstatus, _Default_HST)
                        _Berechnungschritt_Neupunkte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, _Berechnung.Zwischenpunkte(i).Z)
                        _Berechnungschritt_Neupunkte.Speichern()
                        RadiusbogenNeupunktSchritt_gespeichert = True
                    End If

                    ' In edit mode only the calculation steps are rewritten. Point records and
                    ' their positions stay untouched.
                    If _Bearbeiten_Modus = False Then

                        Punkt_vorhanden.Punktnummer = Punktnummer
                        Punkt_vorhanden.Symbolcode = txtSY.Value
                        Punkt_vorhanden.ALKIS_Abmarkung = txtABM.Value
                        Punkt_vorhanden.ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex)

                        Lage_gleiche_Lagedefinition.Lagestatus = _Default_LST
                        Lage_gleiche_Lagedefinition.ALKIS_Genauigkeitsstufe = txtGST.Value
                        Lage_gleiche_Lagedefinition.ALKIS_Description = txtDES.Value
                        Lage_gleiche_Lagedefinition.ALKIS_Koordinatenstatus = txtKST.Value
                        Lage_gleiche_Lagedefinition.X = _Berechnung.Zwischenpunkte(i).X
                        Lage_gleiche_Lagedefinition.Y = _Berechnung.Zwischenpunkte(i).Y
                        ' Before a step exists, or when none is created, the origin ID stays 0.
                        If _Berechnungschritt_Neupunkte IsNot Nothing Then
                            Lage_gleiche_Lagedefinition.entstanden_bei_BerechnungsschrittID = _Berechnungschritt_Neupunkte.ID
                        Else
                            Lage_gleiche_Lagedefinition.entstanden_bei_BerechnungsschrittID = 0
                        End If
                        ' The height is set only when one was found or created above, that is,
                        ' only for nonzero computed heights.
                        If Höhe_gleiche_HöhenDefinition Is Nothing = False Then
                            Höhe_gleiche_HöhenDefinition.Höhenstatus = _Default_HST
                            Höhe_gleiche_HöhenDefinition.cs = _Berechnung.Zwischenpunkte(i).Z
                            If _Berechnungschritt_Neupunkte IsNot Nothing Then
                                Höhe_gleiche_HöhenDefinition.entstanden_bei_BerechnungsschrittID = _Berechnungschritt_Neupunkte.ID
                            Else
                                Höhe_gleiche_HöhenDefinition.entstanden_bei_BerechnungsschrittID = 0
                            End If
                        End If

                        ' Only new determinations are written back with
                        ' Punkt_Global_aktualisieren. The second argument is True for points whose
                        ' ID is 0 or below.
                        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                            Funktionen.Punkt_Global_aktualisieren(Punkt_vorhanden, (Punkt_vorhanden.ID <= 0))
                        End If
                    End If
                    ' Incremented only for points that are not Nothing, so the numbers stay
                    ' consecutive even when some array entries are empty.
                    anz += 1
                    _myctrlBitteWarten.PerformStep()
                End If
            Next
        End If

        ' The commit comes after every point is processed, so steps, differences and point updates
        ' are committed together.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
        _myctrlBitteWarten.Stoppen()
        Funktionen.Cursor_Default()
        ' The form is enabled again before the result is set, so it responds if it stays visible.
        Enabled = True
        'dialogresult=OK auch bei Neuaufruf, falls kein  Neuaufruf, wird dialog wieder sichtbar
        If Visible Then DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdSeiteWechseln_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdSeiteWechseln.Clicked
        ' The flag is set before the selection changes, so it is already set when the resulting
        ' event handlers run.
        _Wechsle_zu_Neupunkt_Button_geklickt = True
        ' um die Hinter-Prozedur txtPNR_N_LostFocus auszulösen
        DetailView1.SelectedItem = txtAnzahlBogenpunkte
    End Sub

    Private Sub txtPNR_N_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.Changed
        ' Each change of the start number re-checks the planned range against existing numbers.
        Neupunktnummer_vorhanden_prüfen()
    End Sub

    Private Sub txtRaute1_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAnzahlBogenpunkte.Changed, txtBogenlänge.Changed
        ' Both linked fields share this handler. The reentrancy flag in Berechnen stops the
        ' write-back from looping.
        Berechnen()
    End Sub

    Private Sub txtPNR_N_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus
        ' While a key press is being processed, focus loss is ignored and the last selected
        ' control is not changed.
        If _Verarbeite_Tastendruck Then Exit Sub
        ' The control is remembered before the range check runs.
        _Zuletzt_Selektiertes_Control = txtPNR_N

        Neupunktnummer_vorhanden_prüfen()
    End Sub

#End Region

End Class
