Imports MideVo_Controls
Imports ItemCombobox_MideVo

Partial Public Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

#Region "Eventhandler"

    ''' <summary>
    ''' Validates and saves the entry on the current page. Every failed check exits before
    ''' Bearbeiten_Buttons_Anzeigen(False), so edit mode stays active for correction.
    ''' </summary>
    Private Sub Toolbar_ok()

        If DetailView1.Pages(0).IsCurrent = True Then
            'Auflistung der einzelnen Punkte

            'Fokus an Container weitergeben, damit Daten im Eingabeobjekt zugewiesen werden
            DetailView1.Focus()

            'Prüfung auf korrekte Eingabe im Formular 
            If txtPNR.Text.Trim = "" Then
                '"Bitte geben Sie eine Punktnummer ein."
                Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie eine Punktnummer ein.")
                txtPNR.SetFocus()
                Exit Sub
            End If

            'Prüfung auf korrekte Eingabe im Formular 
            If cmbLST.Text = "" AndAlso cmbLST.SelectedIndex = 0 Then
                '"Bitte wählen Sie einen LST aus."
                Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie einen Lagestatus aus.")
                cmbLST.SetFocus()
                Exit Sub
            End If

            'Prüfung auf korrekte Eingabe im Formular
            '  Feld HST ist leer und Feld Z ist leer.                  Mind. ein Feld muss Inhalt aufweisen
            If (cmbHST.Text Is Nothing OrElse cmbHST.Text.Trim = "") AndAlso (txtZ.Value IsNot Nothing AndAlso Not txtZ.Value = 0) Then
                '"Bitte wählen Sie entweder einen HST aus oder leeren das Feld 'Z'.")
                Dim R%
                ' The third option is offered only when a default status exists and the list holds
                ' at least one entry after index 0.
                If Parameter.HST = "" OrElse cmbHST.Items.Length < 2 Then
                    R = Messagebox_mit_Auswahlliste_anzeigen("Bitte wählen Sie entweder einen Höhenstatus aus oder leeren das Feld 'Z'.", 0, New String() {"Korrektur", "Höhe verwerfen"}, 1)
                Else
                    R = Messagebox_mit_Auswahlliste_anzeigen("Bitte wählen Sie entweder einen Höhenstatus aus oder leeren das Feld 'Z'.", 0, New String() {"Korrektur", "Höhe verwerfen", "HST '" & Parameter.HST & "' eintragen"}, 1)
                End If
                Select Case R
                    Case 0 'Korrektur
                        cmbHST.SetFocus()
                        Exit Sub
                    ' Z is cleared here. Aktuellen_Punkt_speichern writes a height only if the
                    ' point already has one or a status is chosen, so for a point without heights
                    ' the Z value is dropped.
                    Case 1 ' Höhe verwerfen
                        txtZ.Value = 0
                    Case 2 'Parameter.HST eintragen
                        ' If the default status is not in the list, the first entry after index 0
                        ' is used instead.
                        If Not Combobox_FindeWert(cmbHST, Parameter.HST) Then
                            cmbHST.SelectedIndex = 1
                        End If
                End Select
            End If

            '                       Das ist wenichtig, da sich ansonsten die Punktialste nicht wieder herstellen kann, sollte es mal abbrechen.
            Me._Toolbar_Abgebrochen = True
            'Punktnummer doppelt prüfen
            If Not Punktnummer_doppelt_Prüfung() Then
                Me._Toolbar_Abgebrochen = False
                Exit Sub
            End If
            Me._Toolbar_Abgebrochen = False

            'Speichern des aktuellen Punktes und anzeigen, wenn nicht der Einzelpunktmodus aktiviert ist.
            If _Einzelpunktmodus = False Then
                Aktuellen_Punkt_speichern()
                Punkt_anzeigen()
            Else
                'Punkt an aufrufende Routine übergeben
                If Demomodus AndAlso Globale_Objekte.Punkte.Count >= Demomodus_Punkte_maximal Then
                    Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Punkte_maximal & " Punkten in der Demoversion wurde erreicht!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        ElseIf DetailView1.Pages(1).IsCurrent = True Then
            'Auflistung der einzelnen Lagen

            'Fokus an Container weitergeben, damit Daten im Eingabeobjekt zugewiesen werden
            DetailView1.Focus()

            'Prüfung auf korrekte Eingabe im Formular 
            If cmbLagen_LST.Text = "" AndAlso cmbLagen_LST.SelectedIndex = 0 Then
                '"Bitte wählen Sie einen LST aus."
                Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie einen Lagestatus aus.")
                cmbLagen_LST.SetFocus()
                Exit Sub
            End If

            'Lagestatus doppelt prüfen
            If Not LST_doppelt_Prüfung() Then
                Exit Sub
            End If

            'Speichern der aktuellen Lage und anzeigen, wenn nicht der Einzelpunktmodus aktiviert ist.
            If _Einzelpunktmodus = False Then
                Aktuelle_Lage_Speichern()
                Lage_anzeigen()
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        ElseIf DetailView1.Pages(2).IsCurrent = True Then
            'Auflistung der einzelnen Höhen

            'Fokus an Container weitergeben, damit Daten im Eingabeobjekt zugewiesen werden
            DetailView1.Focus()

            'Prüfung auf korrekte Eingabe im Formular 
            If cmbHöhen_HST.SelectedIndex = 0 Then
                '"Bitte wählen Sie einen HST aus."
                Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie einen Höhenstatus aus.")
                cmbHöhen_HST.SetFocus()
                Exit Sub
            End If

            'Höhenstatus doppelt prüfen
            If Not HST_doppelt_Prüfung() Then
                Exit Sub
            End If

            'Speichern der aktuellen Höhe und anzeigen, wenn nicht der Einzelpunktmodus aktiviert ist.
            If _Einzelpunktmodus = False Then
                Aktuelle_Höhe_Speichern()
                Höhe_anzeigen()
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        End If

        Bearbeiten_Buttons_Anzeigen(False)

    End Sub

    ''' <summary>
    ''' Discards the edit on the current page. A new entry is recognised only as the last list entry
    ''' with a negative ID, and only that one is removed.
    ''' </summary>
    Private Sub Toolbar_abbrechen()

        ' Bearbeiten_Buttons_Anzeigen clears this flag again at its end.
        Me._Toolbar_Abgebrochen = True

        If DetailView1.Pages(0).IsCurrent = True Then
            'Auflistung der einzelnen Punkte
            If _Einzelpunktmodus = False Then
                'Aktuelle Position (Punkt) ist der letzte Punkt und hat eine negative ID, also ein Neupunkt
                If Position_Punkt = Punkte.Count - 1 AndAlso Punkt_aktuell.ID < 0 AndAlso Punkte.Count >= 1 Then
                    Punkte.RemoveAt(Position_Punkt)
                    Position_Punkt = _Position_vor_Neuanlage
                End If
                'Aktuellen Punkt anzeigen
                Punkt_anzeigen()
            Else
                'Bei Abbruch Punkt "verwerfen", da beim Anlegen eines neuen Punktes im Einzelpunktmodus
                'eine leerer Punkt im Array liegt.
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                ' The form closes here, so the toolbar reset below is skipped.
                Me.Close()
                Exit Sub
            End If

        ElseIf DetailView1.Pages(1).IsCurrent = True Then
            'Auflistung der einzelnen Lagen
            If _Einzelpunktmodus = False Then
                'Aktuelle Position (Lage) ist die letzte Lage und hat eine negative ID, also eine Neulage
                If Position_Lagen = _Lagen_aktueller_Punkt.Count - 1 AndAlso Lage_aktuell.ID < 0 AndAlso _Lagen_aktueller_Punkt.Count >= 1 Then
                    _Lagen_aktueller_Punkt.RemoveAt(Position_Lagen)
                    Position_Lagen = _Position_vor_Neuanlage
                End If
                'aktuelle Lage anzeigen
                Lage_anzeigen()
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If

        ElseIf DetailView1.Pages(2).IsCurrent = True Then
            'Auflistung der einzelnen Höhen
            If _Einzelpunktmodus = False Then
                'Aktuelle Position (Höhe) ist die letzte Höhe und hat eine negative ID, also eine Neuhöhe
                If Position_Höhen = _Höhen_aktueller_Punkt.Count - 1 AndAlso Höhe_aktuell.ID < 0 AndAlso _Höhen_aktueller_Punkt.Count >= 1 Then
                    _Höhen_aktueller_Punkt.RemoveAt(Position_Höhen)
                    Position_Höhen = _Position_vor_Neuanlage
                End If
                'aktuelle Höhe anzeigen
                Höhe_anzeigen()
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
        End If

        Bearbeiten_Buttons_Anzeigen(False)

    End Sub
#End Region

#Region "private Ereignisse"

    ''' <summary>
    ''' Returns True as soon as a second entry with the number is found. A third entry makes no
    ''' difference.
    ''' </summary>
    Private Function Punkt_als_ALT_und_NEU_Punkt_vorhanden(PNR As String) As Boolean
        Dim Anzahl% = 0
        For I = 0 To Punkte.Count - 1
            If Punkte(I).Punktnummer = PNR Then
                Anzahl = Anzahl + 1
                If Anzahl = 2 Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' 'Wenn beim aktuellen Punkt eine "alt" und eine "neu" Punkt vorhanden sind, dann muss die Lage und Höhe des anderen Punktes
    ''' dem Punkt P zugewiesen werden
    ''' Hintergrund: Das Punktobjekt enthält Punktdetails, Lagen und Höhen. Wird ein Punkt als alt und neu eingegeben
    ''' dann wird ein Punktobjekt direkt beim Eintragen der Punktnummer erzeugt.
    ''' Dieses Objekt wird nun in Punktobjekt P() zugewiesen. Welche Punkt nun alt und welcher neu werden kann mittels der
    ''' Property ist_Alt_Lage bzw. ist_Alt_Höhe ermittelt werden.
    ''' </summary>
    Private Sub Speichern_Lagen_und_Höhen_von_ALT_bzw_NEU_Punkt_ergänzen(ByRef P As Punkt, Aktuelle_Position As Integer)
        For I = 0 To Punkte.Count - 1
            If I <> Aktuelle_Position Then
                If Punkte(I).Punktnummer = P.Punktnummer Then
                    'gleicher Punkt vorhanden
                    If Punkte(I).Lagen IsNot Nothing AndAlso Punkte(I).Lagen.Count > 0 Then
                        For Each La As Lage In Punkte(I).Lagen
                            If Not P.Lagen.Contains(La) Then P.Lagen.Add(La)
                        Next
                    End If
                    If Punkte(I).Höhen IsNot Nothing AndAlso Punkte(I).Höhen.Count > 0 Then
                        For Each Ho As Höhe In Punkte(I).Höhen
                            If Not P.Höhen.Contains(Ho) Then P.Höhen.Add(Ho)
                        Next
                    End If
                    ' If P already has a database ID, only the first other entry with the same
                    ' number is merged. Otherwise P takes over that entry's ID, so the new alt/neu
                    ' twin is stored under the existing point.
                    If P.ID >= 0 Then Exit For
                    P.ID = Punkte(I).ID
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the fields of the point page into the current point, its first Lage and its first
    ''' Höhe, saves them, then updates the filter and global lists.
    ''' </summary>
    Private Sub Aktuellen_Punkt_speichern()
        'Speichern des Punkters

        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        Dim P As Punkt = Punkt_aktuell
        ' The number is compared here, before P.Punktnummer is overwritten further down. Compared
        ' afterwards, it would always look unchanged.
        Dim punktnummer_geaendert As Boolean = Not P.Punktnummer.ToString.Trim = txtPNR.Text.Trim

        If punktnummer_geaendert Then Cursor_Waitcursor()

        'Punktdetails
        P.ALKIS_Abmarkung = txtALKIS_ABM.Text
        P.ALKIS_Objektart = Global.NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbALKIS_OA.SelectedIndex)
        P.Symbolcode = txtSY.Value
        P.Punktnummer = txtPNR.Text.Trim

        'Erste Lage
        Dim L As Lage = _Lagen_aktueller_Punkt(0)
        L.Lagestatus = cmbLST.SelectedItem
        L.ALKIS_Genauigkeitsstufe = txtALKIS_Genauigkeit.Text
        L.ALKIS_Description = txtALKIS_Description.Text
        L.ALKIS_Koordinatenstatus = txtALKIS_Koordstatus.Text
        L.X = txtX.Value
        L.Y = txtY.Value
        ' An ID of 0 or below counts as not yet stored and is marked as alt position. Stored Lagen
        ' keep their flag.
        L.ist_Alt_Lage = If(_Lagen_aktueller_Punkt(0).ID > 0, _Lagen_aktueller_Punkt(0).ist_Alt_Lage, True)
        ' For a point without database ID the Lage is not saved on its own here. The point save
        ' below runs afterwards.
        If Punkt_aktuell.ID > -1 Then L.Speichern(Punkt_aktuell.ID, , True)

        ' Only entry 0 is edited on this page, so the Lage page needs refreshing only while it
        ' shows that entry.
        If Position_Lagen = 0 Then Lage_anzeigen()

        'Erste Höhe
        If _Höhen_aktueller_Punkt.Count > 0 OrElse cmbHST.SelectedItem <> "" Then
            If _Höhen_aktueller_Punkt.Count = 0 Then
                Punkt_aktuell.Höhen.Add(New Höhe)
                _Höhen_aktueller_Punkt.AddRange(Punkt_aktuell.Höhen)
            End If

            Dim H As Höhe = _Höhen_aktueller_Punkt(0)
            H.Höhenstatus = cmbHST.SelectedItem
            H.cs = txtZ.Value
            H.ist_Alt_Höhe = If(_Höhen_aktueller_Punkt(0).ID > 0, _Höhen_aktueller_Punkt(0).ist_Alt_Höhe, True)
            If Punkt_aktuell.ID > -1 Then H.Speichern(Punkt_aktuell.ID, , True)

        End If
        If Position_Höhen = 0 Then Höhe_anzeigen()

        ' This must run before P.Speichern, so that the merged Lagen/Höhen and any adopted ID are
        ' included in the save below.
        Speichern_Lagen_und_Höhen_von_ALT_bzw_NEU_Punkt_ergänzen(P, Position_Punkt)

        If Punkt_aktuell.ID > -1 Then
            P.Speichern(False, False, Nothing, True, True)
        Else
            P.Speichern(True, True, Nothing, True, True)
        End If

        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()

        'In ggf. in Filterliste kopieren
        If Filter_Modus = True Then
            For I = 0 To Filter_Punkte.Count - 1
                If Filter_Punkte(I).ID = P.ID Then
                    Filter_Punkte(I) = P
                    Exit For
                End If
            Next
        End If

        'Globale Punktliste aktuallisieren.
        Punkt_Global_aktualisieren(P)

        If punktnummer_geaendert Then
            ' P.Lagen(0) requires at least one Lage. Punkte_Sortieren returns the new index of the
            ' point in the re-sorted list.
            Dim Pos0 = Punkte_Sortieren(P.Punktnummer, P.Lagen(0).ist_Alt_Lage)

            'Aktuelle Position neu belegen, damit alle Geometrieobjekte aktuallisiert werden.
            Position_Punkt = Pos0
            Punkt_anzeigen()
        End If

        'Merker setzten, dass Punkte geändert wurden.
        _Punkte_wurden_bearbeitet = True

        ' Always resets the cursor, although the wait cursor is set only when the number changed.
        Cursor_Default()
    End Sub

    Private Sub Aktuelle_Lage_Speichern()
        'Lage speichern
        Dim L As Lage = Lage_aktuell
        If L Is Nothing Then L = New Lage()

        L.ALKIS_Description = txtLagenALKIS_Description.Text
        L.ALKIS_Genauigkeitsstufe = txtLagenALKIS_Genauigkeit.Text
        L.ALKIS_Koordinatenstatus = txtLagenALKIS_Koordstatus.Text
        L.Lagestatus = cmbLagen_LST.SelectedItem
        L.X = txtLagen_X.Value
        L.Y = txtLagen_Y.Value
        If Lage_aktuell Is Nothing Then L.ist_Alt_Lage = True Else L.ist_Alt_Lage = Lage_aktuell.ist_Alt_Lage
        Dim Neue_Lage As Boolean = False
        ' This is captured before Speichern, so the flag reflects the state before saving.
        If L.ID = -1 Then Neue_Lage = True
        L.Speichern(Punkt_aktuell.ID, , True)
        _Lagen_aktueller_Punkt(Position_Lagen) = L

        If Filter_Modus = True AndAlso Filter_Punkte.Count > 0 Then
            For I = 0 To Filter_Punkte.Count - 1
                'gleicher Punkt
                If Filter_Punkte(I).ID = Punkt_aktuell.ID Then
                    ' A new Lage is appended to the matching point. An existing one replaces the
                    ' entry with the same ID. The loop stops at the first point with a matching
                    ' ID.
                    If Neue_Lage Then
                        Filter_Punkte(I).Lagen.Add(L)
                        Exit For
                    End If
                    ' gleiche Lage
                    For n = 0 To Filter_Punkte(I).Lagen.Count - 1
                        If Filter_Punkte(I).Lagen(n).ID = L.ID Then
                            Filter_Punkte(I).Lagen(n) = L
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        End If


        ' The global list gets the same update as the filter list, independent of filter mode.
        For I = 0 To Globale_Objekte.Punkte.Count - 1
            'gleicher Punkt
            If Globale_Objekte.Punkte(I).ID = Punkt_aktuell.ID Then
                If Neue_Lage Then
                    Globale_Objekte.Punkte(I).Lagen.Add(L)
                    Exit For
                End If

                ' gleiche Lage
                For n = 0 To Globale_Objekte.Punkte(I).Lagen.Count - 1
                    If Globale_Objekte.Punkte(I).Lagen(n).ID = L.ID Then
                        Globale_Objekte.Punkte(I).Lagen(n) = L
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next

        'Merker setzten, dass Punkte geändert wurden.
        _Punkte_wurden_bearbeitet = True

        Punkt_anzeigen()
    End Sub

    Private Sub Aktuelle_Höhe_Speichern()
        'Höhe speichern
        Dim H As Höhe = Höhe_aktuell
        If H Is Nothing Then H = New Höhe()

        H.Höhenstatus = cmbHöhen_HST.SelectedItem
        H.cs = txtHöhen_Z.Value
        If Höhe_aktuell Is Nothing Then H.ist_Alt_Höhe = True Else H.ist_Alt_Höhe = Höhe_aktuell.ist_Alt_Höhe
        Dim Neue_Höhe As Boolean = False
        ' This is captured before Speichern, so the flag reflects the state before saving.
        If H.ID = -1 Then Neue_Höhe = True
        H.Speichern(Punkt_aktuell.ID, , True)
        _Höhen_aktueller_Punkt(Position_Höhen) = H

        If Filter_Modus = True AndAlso Filter_Punkte.Count > 0 Then
            For I = 0 To Filter_Punkte.Count - 1
                'gleicher Punkt
                If Filter_Punkte(I).ID = Punkt_aktuell.ID Then
                    ' A new Höhe is appended. An existing one replaces the entry with the same ID.
                    If Neue_Höhe Then
                        Filter_Punkte(I).Höhen.Add(H)
                        Exit For
                    End If

                    ' gleiche Höhe
                    For n = 0 To Filter_Punkte(I).Höhen.Count - 1
                        If Filter_Punkte(I).Höhen(n).ID = H.ID Then
                            Filter_Punkte(I).Höhen(n) = H
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        End If

        For I = 0 To Globale_Objekte.Punkte.Count - 1
            'gleicher Punkt
            If Globale_Objekte.Punkte(I).ID = Punkt_aktuell.ID Then
                If Neue_Höhe Then
                    Globale_Objekte.Punkte(I).Höhen.Add(H)
                    Exit For
                End If

                ' gleiche Höhe
                For n = 0 To Globale_Objekte.Punkte(I).Höhen.Count - 1
                    If Globale_Objekte.Punkte(I).Höhen(n).ID = H.ID Then
                        Globale_Objekte.Punkte(I).Höhen(n) = H
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next

        'Merker setzten, dass Punkte geändert wurden.
        _Punkte_wurden_bearbeitet = True

        Punkt_anzeigen()
    End Sub

    Private Sub Bearbeiten_Buttons_Anzeigen(Anzeigen As Boolean)
        'Steuert die Sichtbarkeit der Buttons Ok und Abbrechen sowie die Möglichkeit in eine andere Eingabeseite zu wechseln bzw. einzuscrollen

        Dim hz As Size

        If Anzeigen Then
            'Controls sichtbar machen
            Detailview_ReadOnly(DetailView1, False)
            ' While editing, the tabs of the other pages are hidden, so the page cannot change
            ' mid-edit.
            If Not DetailView1.Pages(0).IsCurrent Then DetailView1.Pages(0).PagingItem.Visible = False
            If Not DetailView1.Pages(1).IsCurrent Then DetailView1.Pages(1).PagingItem.Visible = False
            If Not DetailView1.Pages(2).IsCurrent Then DetailView1.Pages(2).PagingItem.Visible = False
            cmdSpringe_zu_NeuAlt_Punkt.Visible = False
        Else
            'Beim Blättern oder Verlassen des Bearbeitungsmodus, Controls sichtbar machen
            DetailView1.Pages(0).PagingItem.Visible = True
            DetailView1.Pages(1).PagingItem.Visible = True
            DetailView1.Pages(2).PagingItem.Visible = True
        End If

        Eingabefelder_Sperren(Not Anzeigen)
        _Bearbeiten_Modus = Anzeigen
        Lagestati_Comboboxen_füllen(Not Anzeigen)
        ' The list page is available only outside edit mode and only when points exist.
        DetailView1.Pages(3).PagingItem.Visible = Not Anzeigen AndAlso Punkte.Count > 0
        If Anzeigen Then txtPNR.SetFocus()

        '  Den letzten Separator sichtbar machen, sodass die Buttons OK bzw. Abbrechen nicht am Displayrand stehen 1=100%
        hz = New Size(0, CInt(ToolbarControl1.Height - 88 * Skalierungsfaktor_Y))
        ToolbarControl1.Items(12).CustomSize = hz

        '  Buttons sichtbar machen
        For I = 12 To 15
            ToolbarControl1.Items(I).Visible = Anzeigen
        Next

        For I = 0 To 9
            ToolbarControl1.Items(I).Visible = Not Anzeigen
        Next
        _Toolbar_Abgebrochen = False
    End Sub


    Private Sub Eingabefelder_Sperren(Optional Sperren As Boolean = True)
        'Mittels Eingabesperre werden alle Eingabefelder auf Readonly gesetzt,
        'so kann nur ein Punkt nach dem anderen angesehen aber nicht bearbeitet werden.

        If _Einzelpunktmodus = True Then Sperren = False

        ' In single-point mode Sperren is forced to False above, so the fields are never locked
        ' there.
        cmbALKIS_OA.Enabled = Not Sperren
        cmbHöhen_HST.Enabled = Not Sperren
        cmbLagen_LST.Enabled = Not Sperren
        txtALKIS_ABM.Enabled = Not Sperren
        txtLagenALKIS_Description.Enabled = Not Sperren
        txtLagenALKIS_Genauigkeit.Enabled = Not Sperren
        txtLagenALKIS_Koordstatus.Enabled = Not Sperren
        txtPNR.Enabled = Not Sperren
        txtSY.Enabled = Not Sperren
        txtLagen_X.ReadOnly = Sperren
        txtLagen_Y.ReadOnly = Sperren
        txtHöhen_Z.ReadOnly = Sperren
        cmbHST.Enabled = Not Sperren
        cmbLST.Enabled = Not Sperren
        txtALKIS_Genauigkeit.Enabled = Not Sperren
        txtALKIS_Description.Enabled = Not Sperren
        txtALKIS_Koordstatus.Enabled = Not Sperren
        txtX.ReadOnly = Sperren
        txtY.ReadOnly = Sperren
        txtZ.ReadOnly = Sperren

        'Toolbar 0 den Focus geben, damit alle noch offenen Eingabefelder ihren Wert zugewiesen bekommen.
        ToolbarControl1.Focus()
    End Sub

    Private Sub Punkt_anzeigen(Optional Neu_Hinweis As Boolean = False)
        'Aktuellen Punkt in den Eingabefeldern anzeigen
        Dim P As Punkt

        ' With an empty list all fields are cleared, and the list page stays hidden.
        If Punkte.Count > 0 Then
            If _Einzelpunktmodus Then
                Detailview_ReadOnly(DetailView1, False)
            Else
                Detailview_ReadOnly(DetailView1, True)
            End If

            P = Punkt_aktuell

            'Sprung zum Alt- bzw. Neupunkt ermöglichen
            If Punkt_als_ALT_und_NEU_Punkt_vorhanden(P.Punktnummer) Then
                If P.Lagen(0).ist_Alt_Lage Then
                    cmdSpringe_zu_NeuAlt_Punkt.Text = "zu Neupu&nkt"
                Else
                    cmdSpringe_zu_NeuAlt_Punkt.Text = "zu Altpu&nkt"
                End If
                cmdSpringe_zu_NeuAlt_Punkt.Visible = True
            Else
                cmdSpringe_zu_NeuAlt_Punkt.Visible = False
            End If

            'Punktdetails
            txtPNR.Text = P.Punktnummer
            txtSY.Value = P.Symbolcode
            txtALKIS_ABM.Text = P.ALKIS_Abmarkung
            cmbALKIS_OA.SelectedIndex = Global.NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(P.ALKIS_Objektart)

            'Erste Höhe
            If _Höhen_aktueller_Punkt.Count > 0 Then
                With _Höhen_aktueller_Punkt(0)
                    cmbHST.SelectedItem = .Höhenstatus
                    txtZ.Value = .cs
                    txtZ.TextForeColor = If(.ist_Alt_Höhe, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
                End With
            Else
                cmbHST.SelectedItem = ""
                txtZ.Value = 0
                txtZ.TextForeColor = Farbe_Koordinaten_ALT
            End If

            'Erste Lage
            If _Lagen_aktueller_Punkt.Count > 0 Then
                With _Lagen_aktueller_Punkt(0)
                    cmbLST.SelectedItem = .Lagestatus
                    txtALKIS_Genauigkeit.Text = .ALKIS_Genauigkeitsstufe
                    txtALKIS_Description.Text = .ALKIS_Description
                    txtALKIS_Koordstatus.Text = .ALKIS_Koordinatenstatus
                    txtX.Value = .X
                    txtY.Value = .Y
                    txtX.TextForeColor = If(.ist_Alt_Lage, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
                    txtY.TextForeColor = txtX.TextForeColor
                End With
            Else
                cmbLST.SelectedItem = ""
                txtALKIS_Genauigkeit.Text = ""
                txtALKIS_Description.Text = ""
                txtALKIS_Koordstatus.Text = ""
                txtX.Value = 0
                txtY.Value = 0
                txtX.TextForeColor = Farbe_Koordinaten_ALT
                txtY.TextForeColor = txtX.TextForeColor
            End If

            ' Position_Punkt is zero-based, and + binds tighter than &. For example, index 4 of
            ' 120 in filter mode with Neu_Hinweis gives "Punkt 5 von 120 (N)[F]".
            HeaderPunktePosition.Label = "Punkt " & Position_Punkt + 1 & " von " & Punkte.Count & " " & If(Neu_Hinweis, "(N)", "") & If(Filter_Modus, "[F]", "")
            HeaderLagenAnzahl.Label = If(_Lagen_aktueller_Punkt.Count = 1, "1 Lage", _Lagen_aktueller_Punkt.Count & " Lagen")
            HeaderHöhenAnzahl.Label = If(_Höhen_aktueller_Punkt.Count = 1, "1 Höhe", _Höhen_aktueller_Punkt.Count & " Höhen")

            'Im Hochformat bei vielen Punkten verkürzte Anzeige
            If ist_Hochformat_Bildschirm() AndAlso Punkte.Count >= 1000 Then
                HeaderPunktePosition.Label = "Pkt " & Position_Punkt + 1 & " von " & Punkte.Count & " " & If(Neu_Hinweis, "(N)", "") & If(Filter_Modus, "[F]", "")
            End If

            DetailView1.Pages(3).PagingItem.Visible = Not _Bearbeiten_Modus
        Else
            'Keine Punkte vorhanden, Felder leeren
            cmdSpringe_zu_NeuAlt_Punkt.Visible = False
            txtPNR.Text = ""
            txtSY.Value = ""
            txtALKIS_ABM.Text = ""
            cmbALKIS_OA.SelectedItem = ""
            cmbHST.SelectedItem = ""
            cmbLST.SelectedItem = ""
            txtALKIS_Genauigkeit.Text = ""
            txtALKIS_Description.Text = ""
            txtALKIS_Koordstatus.Text = ""
            txtX.Value = 0
            txtY.Value = 0
            txtX.TextForeColor = Farbe_Koordinaten_ALT
            txtY.TextForeColor = txtX.TextForeColor
            txtZ.Value = 0
            txtZ.TextForeColor = Farbe_Koordinaten_ALT
            HeaderPunktePosition.Label = "Punkt 0 von 0"
            HeaderLagenAnzahl.Label = "0 Lagen"
            HeaderHöhenAnzahl.Label = "0 Höhen"
            Detailview_ReadOnly(DetailView1, True)
            DetailView1.Pages(3).PagingItem.Visible = False
        End If

        Lage_anzeigen()
        Höhe_anzeigen()
        ' Every display ends with the fields locked. In single-point mode they stay editable.
        Eingabefelder_Sperren(True)
    End Sub


#End Region

End Class
