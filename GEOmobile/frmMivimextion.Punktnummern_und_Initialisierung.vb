' Handles the point-number fields and the stored calculation record for the Mivimextion form.
' Typing in the old or new point field refreshes an existing-point marker, and leaving the field
' validates the number or lets the user enter missing point data. The pass-point grid and the
' current new point are written as Berechnungsschritt records under one Berechnung, and
' Initialisiere_Berechnung reads them back into the grid and the _Neupunkte list. Flags shared
' between handlers (_Bearbeiten_Modus, _Verarbeite_Tastendruck, _txtPNR_alt_Prüfung_läuft,
' _Seite1_dirty) decide whether checks run while dialogs or code-driven changes move the focus.
Imports SharpDX.Direct2D1
Imports NorbeTia.Basis.Funktionen
Imports System.Drawing
Imports NorbeTia.Punkte.Funktionen
Imports MideVo_Controls
Imports Renvaren.Controls.DetailView

Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form


#Region "Private Konstante und Variablen"



    ' Änderung der Daten?

#End Region


#Region "Event-Handler"

#Region "PNR_alt"

    ''' <summary>
    ''' Every keystroke refreshes the marker and sets _txt_PNR_alt_geändert, which LostFocus reads
    ''' to decide whether the new number should follow the old one.
    ''' </summary>
    Private Sub txtPNR_alt_Changed(sender As Object, e As ItemEventArgs) _
        Handles txtPNR_alt.Changed          ' Taste gedrückt --> Markierung aktualisieren
        PNR_vorhanden_Markierung(cmdPNR_alt, txtPNR_alt.Value)
        _txt_PNR_alt_geändert = True
    End Sub
    Private Sub txtPNR_alt_LostFocus(sender As Object, e As ItemEventArgs) _
        Handles txtPNR_alt.LostFocus
        ' Index 0 of cmbEinzel_oder_Gruppe is the single-point case, the only case that validates
        ' the number; any other index only recounts the matching points on the new-point page.
        If cmbEinzel_oder_Gruppe.SelectedIndex = 0 Then
            PNR_vorhanden_Markierung(cmdPNR_alt, txtPNR_alt.Value)
            txtPNR_alt_Prüfe_PNR()     ' Eingabe prüfen --> evtl. Fehlermeldung und Rücksprung
            ' The marker is refreshed again because the check may have reset the field to "0" or
            ' created the point through a dialog.
            PNR_vorhanden_Markierung(cmdPNR_alt, txtPNR_alt.Value)
            ' Example: the user types 100 and leaves the field, so txtPNR_neu also becomes 100;
            ' tabbing through without typing leaves txtPNR_neu as it was.
            If _txt_PNR_alt_geändert Then
                ' nur wenn die PNR_alt wirklich geändert wurde
                txtPNR_neu.Value = txtPNR_alt.Value
            End If
        Else
            Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren()
        End If
        ' Reset on every exit so the next focus loss copies only after fresh typing.
        _txt_PNR_alt_geändert = False
    End Sub

    ''' <summary>
    ''' Checks an old point number. It looks the point up, and if it or its position in the chosen
    ''' LST is absent, it asks whether to enter the data now. On refusal or cancel it puts "0" back
    ''' and refocuses the field.
    ''' </summary>
    Private Sub txtPNR_alt_Prüfe_PNR()
        ' Eingabe prüfen --> evtl. Fehlermeldung und Rücksprung

        If _txtPNR_alt_Prüfung_läuft Then Exit Sub
        ' The dialogs and SetFocus calls below can move the focus and raise LostFocus again; the
        ' flag blocks that nested run, and each exit path clears it.
        _txtPNR_alt_Prüfung_läuft = True

        ' Outside edit mode the check is skipped while cmdPNR_Clicked has its selection dialog
        ' open or while the form is hidden. Initialisiere_Berechnung sets edit mode, so these
        ' skips never apply there.
        If Not _Bearbeiten_Modus Then
            If _Verarbeite_Tastendruck Then
                _txtPNR_alt_Prüfung_läuft = False
                Exit Sub
            End If

            If Not Visible Then
                _txtPNR_alt_Prüfung_läuft = False
                Exit Sub
            End If
        End If
        Try
            ' Trims surrounding blanks from the stored value; an exception from the control is
            ' swallowed so the check goes on with the text as it stands.
            txtPNR_alt.Value = txtPNR_alt.Text.Trim
        Catch ex As Exception

        End Try
        ' An empty field is treated as "0", which means no point was chosen, and the check ends
        ' without a lookup.
        If txtPNR_alt.Text = "" Then txtPNR_alt.Value = "0"

        If txtPNR_alt.Text.Trim = "0" Then
            _txtPNR_alt_Prüfung_läuft = False
            Exit Sub
        End If

        Dim PNR As String = txtPNR_alt.Text
        Dim index As Integer = -1
        Dim Punkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, index)
        Dim eg As Lage = Nothing
        Dim eh As Höhe = Nothing

        ' Einzelpunkt bearbeiten --> aktualisieren
        If Punkt IsNot Nothing AndAlso Not txtPNR_alt.Tag Then
            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt, eg, eh, cmbLST_alt.Text, "", False, True, True)

        ElseIf Punkt IsNot Nothing Then
            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, eg, eh, cmbLST_alt.Text, "", False, True, True)

        End If

        ' Unknown number: offer to create the whole point.
        If Punkt Is Nothing Then

            ' Abfrage, ob Objektdaten jetzt eingegeben werden sollen
            ' Bei "Nein" und "Abbrechen" wird die Änderung des Punktnamens
            ' im Textfeld zurückgenommen.
            '
            ' Grund: Der Anwender kann die Namen mit dem Knopf für die PNR_alt
            ' aussuchen, wenn ihm gar keiner einfällt.
            ' Wenn aber im Eingabedialog irgendein Name stehen bleibt, wenn "Abbrechen"
            ' gedrückt wird, dann ist er gezwungen, in der Eingabemaske einen
            ' wirklichen Namen einzufügen --> Folgewirkungen:
            '
            ' - der User bemerkt später die noch ausgefüllte Pseudopnr nicht
            '   und setzt ihr wirkliche Daten nach
            ' - Fehleingabe:    er kann nicht aussteigen und muss irgendetwas
            '                   eintragen, obwohl gar kein Punkt gewählt werden soll
            '
            Dim Result As Boolean
            ' Result is Boolean, so False covers both No and Cancel as the comment above
            ' describes.
            Result = Abfrage_Punktdaten_jetzt_eingeben(txtPNR_alt.Text, Abfrage_Punktdaten_Art.Punkt, Nothing)
            If Result = False Then
                ' Nein oder Abbruch
                txtPNR_alt.Value = "0"
                Me.DetailView1.SelectedItem = Me.txtPNR_alt
                txtPNR_alt.SetFocus()
                _txtPNR_alt_Prüfung_läuft = False
                Exit Sub
            ElseIf Result = True Then
                ' A blank point is prefilled with the typed number, the selected LST and, if it
                ' has a height entry, the parameter HST, so the dialog opens with these values.
                Dim p As New Punkt
                p.Punktnummer = txtPNR_alt.Text
                p.Lagen(0).Lagestatus = Me.cmbLST_alt.Text
                If p.Höhen.Count > 0 Then p.Höhen(0).Höhenstatus = Parameter.HST
                ' Mode 0 edits a whole point; the result is read back as a complete Punkt via
                ' Einzelpunkt_aus_Dialog.
                myfrmPunktBearbeitung.ReInit(p, 0, Nothing, False, False)
                Select Case myfrmPunktBearbeitung.ShowDialog()
                    Case DialogResult.OK
                        Punkt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                        eg = Punkt.Lagen(0)
                        If Punkt.Höhen.Count > 0 Then
                            eh = Punkt.Höhen(0)
                        Else
                            eh = Nothing
                        End If
                        ' The new point is published globally so later lookups by number find it.
                        Punkt_Global_aktualisieren(Punkt, False, False, -1)
                    Case Else
                        ' A cancelled dialog resets the field just like a No answer, so no made-up
                        ' number is left standing.
                        txtPNR_alt.Value = "0"
                        Me.DetailView1.SelectedItem = Me.txtPNR_alt
                        txtPNR_alt.SetFocus()
                End Select
            End If

        ElseIf eg Is Nothing Then
            Dim Result As Boolean
            ' Abfrage, ob Objektdaten jetzt eingegeben werden sollen
            Result = Abfrage_Punktdaten_jetzt_eingeben(txtPNR_alt.Text, Abfrage_Punktdaten_Art.Lage, cmbLST_alt.Text)

            If Result = False Then
                ' Nein oder Abbruch
                txtPNR_alt.Value = "0"
                Me.DetailView1.SelectedItem = Me.txtPNR_alt
                txtPNR_alt.SetFocus()
                _txtPNR_alt_Prüfung_läuft = False
                Exit Sub
            ElseIf Result = True Then

                Dim p As New Punkt
                p.Punktnummer = txtPNR_alt.Text
                p.Lagen(0).Lagestatus = Me.cmbLST_alt.Text
                If p.Höhen.Count > 0 Then p.Höhen(0).Höhenstatus = Parameter.HST
                ' Mode 1 asks for a single position, read back via EinzelLage_aus_Dialog and
                ' appended to the existing point's Lagen.
                myfrmPunktBearbeitung.ReInit(p, 1, Nothing, False, False)
                Select Case myfrmPunktBearbeitung.ShowDialog()
                    Case DialogResult.OK

                        eg = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                        Punkt.Lagen.Add(eg)
                        Punkt_Global_aktualisieren(Punkt, False, False, -1)

                    Case Else
                        txtPNR_alt.Value = "0"
                        Me.DetailView1.SelectedItem = Me.txtPNR_alt
                        txtPNR_alt.SetFocus()
                        _txtPNR_alt_Prüfung_läuft = False
                        Exit Sub
                End Select
            End If
        End If

        ' Normal end: point found with a position, or created through the whole-point dialog.
        _txtPNR_alt_Prüfung_läuft = False
    End Sub

#End Region
#Region "PNR_neu"

    ''' <summary>
    ''' Only refreshes the marker; the number is checked and corrected when the field loses focus.
    ''' </summary>
    Private Sub txtPNR_neu_Changed(sender As Object, e As ItemEventArgs) _
        Handles txtPNR_neu.Changed  ' Taste gedrückt --> Markierung aktualisieren
        PNR_vorhanden_Markierung(cmdPNR_neu, txtPNR_neu.Value)
    End Sub
    Private Sub txtPNR_neu_LostFocus(sender As Object, e As ItemEventArgs) _
        Handles txtPNR_neu.LostFocus
        ' Corrects the entry first, so the marker and the count of found points both use the
        ' corrected number.
        Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_neu)
        PNR_vorhanden_Markierung(cmdPNR_neu, txtPNR_neu.Value)
        Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren()
    End Sub

#End Region

#End Region

#Region "Diverse Subs und Funktionen"

    ''' <summary>
    ''' Creates and saves the Berechnung only when none is loaded and MeßstapelIndex is above 0.
    ''' Saving it at once gives it the ID that every Berechnungsschritt constructor below needs.
    ''' </summary>
    Private Sub Berechnung_Anlegen()

        ' prüfen, ob Berechnungsrogramm leer --> neues Berechnungsrogramm anlegen

        If _Berechnung_zum_Bearbeiten Is Nothing AndAlso MeßstapelIndex > 0 Then
            _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Mivimextion)
            _Berechnung_zum_Bearbeiten.Speichern()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the three parallel lists from grid columns 1 (origin number), 2 (target number) and
    ''' 3 (active flag). Entry n of each list belongs to the same grid row.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Punktlisten_initialisieren()

        ' übertrage die Paßpunkte aus dem Grid in die PNR_Listen
        _PNR_Liste_Ursprung.Clear()
        _PNR_Liste_Ziel.Clear()
        _PNR_Liste_Aktiv.Clear()

        If Grid_Paßpunkte.Rows.Count > 0 Then

            Dim r As Integer = Grid_Paßpunkte.ActiveRowIndex
            Dim c As Integer = Grid_Paßpunkte.ActiveColumnIndex

            ' Jumps to cell 0,0 and back to the saved row and column, then refreshes before the
            ' rows are read; the user's active cell is put back where it was.
            Grid_Paßpunkte.ActivateCell(0, 0)
            Grid_Paßpunkte.ActivateCell(r, c)
            Grid_Paßpunkte.Refresh()

            For i As Integer = 0 To Grid_Paßpunkte.Rows.Count - 1
                ' leere Zeilen überspringen
                If (Grid_Paßpunkte.Rows(i)(1) <> "" AndAlso Grid_Paßpunkte.Rows(i)(1) <> "0") OrElse
                    (Grid_Paßpunkte.Rows(i)(2) <> "" AndAlso Grid_Paßpunkte.Rows(i)(2) <> "0") Then
                    _PNR_Liste_Ursprung.Add(Grid_Paßpunkte.Rows(i)(1))
                    _PNR_Liste_Ziel.Add(Grid_Paßpunkte.Rows(i)(2))
                    _PNR_Liste_Aktiv.Add(If(Grid_Paßpunkte.Rows(i)(3) = "True", "1", "0"))
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Writes the pass-point setup into one Mivimextion_Ausgangswerte step; nothing is stored in
    ''' Polarpunkt mode.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()

        If _Polarpunkt_Mivimextion Then Exit Sub

        If _Berechnung_zum_Bearbeiten Is Nothing Then
            Berechnung_Anlegen()
        End If

        ' An existing step object is reused so that saving updates the same record instead of
        ' adding a second setup step.
        Dim BS As Berechnungsschritt = _Berechnung_Ausgangswerte
        If _Berechnung_Ausgangswerte Is Nothing Then
            BS = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID,
                                        Berechnungsschritt.Typdefinitionen_BS.Mivimextion_Ausgangswerte)
        End If

        Berechnung_Ausgangswerte_Punktlisten_initialisieren()
        ' Lists are joined with ", "; Initialisiere_Berechnung splits them on "," into lists in
        ' the same order.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste, Generic_List_zu_String(_PNR_Liste_Ursprung, ", "))
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_Liste, Generic_List_zu_String(_PNR_Liste_Ziel, ", "))
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_aktiv_Liste, Generic_List_zu_String(_PNR_Liste_Aktiv, ", "))

        Dim Sl_Alt_Ursprung As New List(Of String)
        ' The old-state flags are stored as "1" or "0" per entry, and Initialisiere_Berechnung
        ' turns them back into Booleans by comparing with "1".
        For i As Integer = 0 To _ist_Altpunkt_Ursprung.Count - 1
            Sl_Alt_Ursprung.Add(If(_ist_Altpunkt_Ursprung(i), "1", "0"))
        Next
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_ist_Altpunkt_Liste, Generic_List_zu_String(Sl_Alt_Ursprung, ", "))

        Dim Sl_Alt_Ziel As New List(Of String)
        For i As Integer = 0 To _ist_Altpunkt_Ziel.Count - 1
            Sl_Alt_Ziel.Add(If(_ist_Altpunkt_Ziel(i), "1", "0"))
        Next
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_ist_Altpunkt_Liste, Generic_List_zu_String(Sl_Alt_Ziel, ", "))

        ' The source LST comes from the combobox and the target LST from Parameter.LST; the
        ' residual-distribution choice is stored as an index and the scale as text.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus, cmbLST_alt.Text)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus_Ziel, Parameter.LST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Restklaffen_verteilen, cmbRestklaffenVerteilen.SelectedIndex)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Maßstab, cmbMaßstab.Text)

        BS.Speichern(Nothing)

        ' Keeps the saved step so that later calls and Berechnung_zu_aktuellem_Punkt_Speichern
        ' find it and do not create another one.
        _Berechnung_Ausgangswerte = BS

    End Sub
    ''' <summary>
    ''' Saves the point at Position_aktuell as its own Mivimextion step. The Berechnung and the
    ''' Ausgangswerte step are created first if missing, so the setup step always exists before any
    ''' point step.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()

        If _Polarpunkt_Mivimextion Then Exit Sub


        If _Berechnung_zum_Bearbeiten Is Nothing Then
            Berechnung_Anlegen()
        End If

        If _Berechnung_Ausgangswerte Is Nothing Then
            Berechnung_Ausgangswerte_Speichern()
        End If

        ' aktuellen Punkt holen

        Dim k As Neupunkt = _Neupunkte(Position_aktuell)
        Dim BS As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Mivimextion)
        ' Taking the ID stored on the Neupunkt lets Speichern address that point's existing step
        ' rather than a fresh one.
        BS.ID = k.Berechnungsschritt_ID
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Now())
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Einzelpunkt_oder_Punktgruppe, k.Einzel_oder_Gruppe_SelectedIndex)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, k.Punktcode)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, k.PNR_alt)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, k.PNR_neu)
        ' Unlike the other values, the old-state flag comes from the txtPNR_alt field's Tag and
        ' not from the Neupunkt.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_alt.Tag)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, k.ABM)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, k.DES)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, k.GST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, k.KST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, k.OA)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, k.SY)

        BS.Speichern(Nothing)

        ' The ID that BS holds after saving is written back to the list entry, so the next save of
        ' this point reuses it.
        _Neupunkte.Item(Position_aktuell).Berechnungsschritt_ID = BS.ID

        BS.Speichern(Nothing)

    End Sub
    ''' <summary>
    ''' Loads a saved Berechnung for editing: it resets the form, rebuilds the pass-point grid and
    ''' the new-point list from the stored steps, computes, and then shows either the results page
    ''' only or the current new point.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(Berechnung_zum_Bearbeiten As Berechnung, Optional Automatikmodus_nur_Ergebnisse_anzeigen As Boolean = False)

        Cursor_Waitcursor()
        ' Edit mode makes txtPNR_alt_Prüfe_PNR run its checks even while the form is hidden or a
        ' key-processing flag is set.
        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
        DetailView1.BackgroundImage = Image_Korrekturmodus

        ' optionale Punktcodes in die Combobox füllen
        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunkt_Art, Berechnungsschritt.Typdefinitionen_BS.Mivimextion, 1)

        ' alles auf Anfang zurücksetzen
        Leeren()
        DetailView1.Pages(0).Show()
        _Neupunkte.Clear()
        _Neupunkte.TrimExcess()

        ' gewähltes LST füllen
        LST_Combobox_füllen()

        ' Ausgangshöhe des Füllers auf Seite2 ermitteln
        If Skalierungsfaktor_Y = 1 AndAlso _itmFüller_Seite_2_Ausgangshöhe = -1 Then
            _itmFüller_Seite_2_Ausgangshöhe = itmFüller_Seite2.Height
            _GridPaßpunkte_Start_Location_Y = Grid_Paßpunkte.Location.Y
        End If

        ' Gespeicherte Schritte in Berechnung_zum_Bearbeiten holen
        Dim BSs As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)

        If BSs.Count > 0 Then

            ' alle Berechnungsschritte durchlaufen
            ' spezielle Behandlung, wenn der Berechnungsschritt vom Typ "Mivimextion_Ausgangswerte" ist,
            ' dort stehen die Daten der Paßpunkte und das angewandte LST_Ursprung
            ' (auf älteren Punktstand bezogen!!)
            ' alle anderen Berechnungsschritte vom Typ=Mivimextion sind zu einem Neupunkt (oder Einzelpunkt aufbereitet)
            For i = 0 To BSs.Count - 1
                ' Steps are handled in the order returned; a setup step restores the grid, and
                ' each point step adds one Neupunkt.
                If BSs.Item(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion_Ausgangswerte Then
                    _Berechnung_Ausgangswerte = BSs.Item(i)

                    Dim Sl_Ursprung As List(Of String) = String_zu_Generic_List(BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste), ",")
                    Dim Sl_Ziel As List(Of String) = String_zu_Generic_List(BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_Liste), ",")
                    Dim Sl_startaktiv As List(Of String) = String_zu_Generic_List(BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_aktiv_Liste), ",")
                    Dim Sl_Alt_Ursprung As List(Of String) = String_zu_Generic_List(BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_ist_Altpunkt_Liste), ",")
                    Dim Sl_Alt_Ziel As List(Of String) = String_zu_Generic_List(BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_ist_Altpunkt_Liste), ",")
                    ' Marks the LST change as code-driven for the combobox's own handlers; if the
                    ' saved LST is not among the items, the first item is chosen.
                    _LST_Combobox_wird_per_Code_geändert = True
                    Dim bChanged As Boolean = Combobox_FindeWert(cmbLST_alt, BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus))
                    If bChanged = False AndAlso cmbLST_alt.Items.Length > 0 Then cmbLST_alt.SelectedIndex = 0 ' default .selectedindex = 0
                    _LST_Combobox_wird_per_Code_geändert = False

                    If Sl_Ursprung.Count > 0 Then
                        ' Example: origins "5, 7", targets "105, 107" and active "1, 0" give two
                        ' rows, with the second one inactive. Sl_Ziel and Sl_startaktiv are
                        ' indexed by j, so they must have at least as many entries as Sl_Ursprung.
                        For j = 0 To Sl_Ursprung.Count - 1

                            Me.Neue_Paßpunkteingabe_hinzufügen()
                            ' Rows.Count - 1 is the row just added; its saved flag is taken only
                            ' if the saved list reaches that far. The first = assigns, and the
                            ' second compares with "1".
                            If Sl_Alt_Ursprung.Count > Grid_Paßpunkte.Rows.Count - 1 Then
                                _ist_Altpunkt_Ursprung(Grid_Paßpunkte.Rows.Count - 1) = Sl_Alt_Ursprung(Grid_Paßpunkte.Rows.Count - 1) = "1"
                            End If
                            If Sl_Alt_Ziel.Count > Grid_Paßpunkte.Rows.Count - 1 Then
                                _ist_Altpunkt_Ziel(Grid_Paßpunkte.Rows.Count - 1) = Sl_Alt_Ziel(Grid_Paßpunkte.Rows.Count - 1) = "1"
                            End If
                            ' Each cell is activated, set in the row data and in the editing box,
                            ' and then the SelectionChanging handler is called directly, as when a
                            ' user types and leaves the cell.
                            Me.Grid_Paßpunkte.ActivateCell(Me.Grid_Paßpunkte.Rows.Count - 1, 0)
                            Me.Grid_Paßpunkte.Rows(Me.Grid_Paßpunkte.ActiveRowIndex).StringData(1) = Sl_Ursprung(j)
                            Me.Grid_Paßpunkte.ActivateCell(Me.Grid_Paßpunkte.Rows.Count - 1, 1)
                            Me.Grid_Paßpunkte.Rows(Me.Grid_Paßpunkte.ActiveRowIndex).StringData(1) = Sl_Ursprung(j)
                            Me.Grid_Paßpunkte.EditingTextBox.Text = Sl_Ursprung(j)
                            Me.Grid_Paßpunkte.EditingTextBox.SelectionStart = Me.Grid_Paßpunkte.EditingTextBox.TextLength
                            Grid_Paßpunkte_SelectionChanging(Grid_Paßpunkte, New EventArgs())

                            Me.Grid_Paßpunkte.Rows(Me.Grid_Paßpunkte.ActiveRowIndex).StringData(2) = Sl_Ziel(j)
                            Me.Grid_Paßpunkte.ActivateCell(Me.Grid_Paßpunkte.Rows.Count - 1, 2)
                            Me.Grid_Paßpunkte.Rows(Me.Grid_Paßpunkte.ActiveRowIndex).StringData(2) = Sl_Ziel(j)
                            Me.Grid_Paßpunkte.EditingTextBox.Text = Sl_Ziel(j)
                            Me.Grid_Paßpunkte.EditingTextBox.SelectionStart = Me.Grid_Paßpunkte.EditingTextBox.TextLength
                            Grid_Paßpunkte_SelectionChanging(Grid_Paßpunkte, New EventArgs())

                            Me.Grid_Paßpunkte.Rows(Me.Grid_Paßpunkte.ActiveRowIndex).StringData(3) = If(Sl_startaktiv(j) = "0", "False", "True")

                        Next
                    End If

                    ' After all rows are filled, the last row's target cell is activated and put
                    ' into edit mode.
                    Me.Grid_Paßpunkte.ActivateCell(Me.Grid_Paßpunkte.Rows.Count - 1, 1)
                    Me.Grid_Paßpunkte.ActivateCell(Me.Grid_Paßpunkte.Rows.Count - 1, 2)

                    Me.Grid_Paßpunkte.EditSelectedCell()

                    Me.Grid_Paßpunkte.Refresh()
                    cmbRestklaffenVerteilen.SelectedIndex = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Restklaffen_verteilen)

                    ' Se1ite1_dirty damit nicht aus Versehen nach Anwählen von Seite2 alternative Ausg.punkte neu angelegt werden
                    _Seite1_dirty = False


                ElseIf BSs.Item(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion Then
                    ' Each point step becomes one Neupunkt; keeping its ID lets later saves update
                    ' this same step.
                    Dim NP As New Neupunkt
                    NP.Punktcode = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index) ' selectedindex
                    NP.PNR_alt = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    NP.PNR_neu = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                    NP.ABM = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    NP.DES = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    NP.GST = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    NP.HST = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.HST_Höhenstatus)
                    NP.KST = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    NP.LST = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus)
                    NP.OA = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
                    NP.OA_SelectedIndex = Objektart_ComboboxIndex_zu_OA(NP.OA)
                    NP.SY = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    NP.Einzel_oder_Gruppe_SelectedIndex = BSs.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Einzelpunkt_oder_Punktgruppe)
                    NP.Berechnungsschritt_ID = BSs.Item(i).ID
                    _Neupunkte.Add(NP)

                End If

            Next i

        End If

        ' The last loaded point becomes current; with no saved points an empty one is added at 0,
        ' so a current point always exists.
        If _Neupunkte.Count > 0 Then
            Position_aktuell = _Neupunkte.Count - 1

        Else
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0

        End If

        Me.DetailView1.Focus()
        ' Se1ite1_dirty der Initialisierung
        _Seite1_dirty = False
        ' The dirty flag is cleared first, so loading does not itself count as a change on page 1.
        Berechnen()
        If Automatikmodus_nur_Ergebnisse_anzeigen Then
            Trafo_nur_Ergebnisse_anzeigen(True)
            DetailView1.Pages(1).Show()
            cmdMivimextion.SetFocus()
        Else
            Aktuellen_Neupunkt_anzeigen()
            DetailView1.Pages(2).Show()
            cmdHinzu.Focus()
        End If
        Cursor_Default()

    End Sub
    ''' <summary>
    ''' True hides the paging entries of pages 0 and 2 and locks scale and residual distribution,
    ''' leaving only the results reachable; False undoes all four.
    ''' </summary>
    Private Sub Trafo_nur_Ergebnisse_anzeigen(nur_Ergebnisse As Boolean)
        _Trafo_nur_Ergebnisse_anzeigen = nur_Ergebnisse

        DetailView1.Pages(0).PagingItem.Visible = Not nur_Ergebnisse
        DetailView1.Pages(2).PagingItem.Visible = Not nur_Ergebnisse
        cmbMaßstab.Enabled = Not nur_Ergebnisse
        cmbRestklaffenVerteilen.Enabled = Not nur_Ergebnisse

    End Sub

    ''' <summary>
    ''' Stores the displayed point first so its edits are included, recalculates, then recomputes
    ''' each Neubestimmung point by making it current, displaying it and writing it back. Other
    ''' point codes are left as they are.
    ''' </summary>
    Private Sub Punkte_neu_berechnen()

        If _Polarpunkt_Mivimextion Then Exit Sub

        If _Neupunkte.Count <= 0 Then Exit Sub

        Cursor_Waitcursor()
        ' aktuellen wieder speichern
        ' alle refreshen

        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
        Berechnen()

        For i As Integer = 0 To _Neupunkte.Count - 1
            Dim ptk As Berechnungsschritt.mögliche_Punktcodes
            ptk = _Neupunkte.Item(i).Punktcode
            Select Case ptk
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung

                    ' Afterwards Position_aktuell stays on the last Neubestimmung point that was
                    ' processed.
                    Position_aktuell = i
                    Aktuellen_Neupunkt_anzeigen()

                    Dim ep_temp As Neupunkt = Nothing
                    Berechnung_Neupunkt_Koordinaten(ep_temp)
                    Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

                Case Else
            End Select
        Next i

        Cursor_Default()

    End Sub
    ''' <summary>
    ''' Shared by both number buttons; sender picks the field that receives the choice.
    ''' </summary>
    Private Sub cmdPNR_Clicked(sender As Object, e As ItemEventArgs) Handles cmdPNR_alt.Clicked, cmdPNR_neu.Clicked

        Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        ' Set while the dialog is open so focus changes outside edit mode do not run the
        ' old-number check.
        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 1, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim l_Punktwahl_Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        Dim PNR As ItemTextBox_MideVo
        If sender Is cmdPNR_alt Then
            PNR = txtPNR_alt
        Else
            PNR = txtPNR_neu
        End If

        ' Only a single choice is taken; it also stores ist_Altpunkt in Tag, which decides between
        ' current and older-state data in the check. The LostFocus handler is then called directly
        ' to run it.
        If l_Punktwahl_Gewählte_Punkte.Count = 1 Then
            PNR.Value = l_Punktwahl_Gewählte_Punkte.Item(0).eg.Punktnummer
            PNR.Tag = l_Punktwahl_Gewählte_Punkte.Item(0).ist_Altpunkt
            PNR.OnLostFocus(PNR, New ItemEventArgs())
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = PNR
            Nächstes_Control()
        Else
            ' With none or several chosen, the field is only refocused and keeps its value.
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = PNR
        End If

    End Sub


#End Region

#Region "Funktionen, um Daten auszugeben"

    ''' <summary>
    ''' Records the LST text the box had when it got focus, kept in _zuletzt_gewählter_LST.
    ''' </summary>
    Private Sub cmbLST_alt_GotFocus(sender As Object, e As ItemEventArgs) _
        Handles cmbLST_alt.GotFocus
        _zuletzt_gewählter_LST = cmbLST_alt.Text
    End Sub


#End Region

End Class
