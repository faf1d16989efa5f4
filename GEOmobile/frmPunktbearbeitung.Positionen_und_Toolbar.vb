' Holds the point-editing form's working point list and its navigation cursors, and routes toolbar
' clicks to browsing and adding points, positions and heights. Initialisiere_Punktliste fills the
' form-local list Punkte from a global list, and Filter_Modus rebuilds that list whenever the
' filter is switched. The Position_Punkt setter then selects a point and resets the position and
' height cursors, whose setters pick the current position and height. The toolbar handler chooses
' an action from the selected item index, and each action checks which DetailView page is current
' to decide whether it works on points, positions or heights.
Imports MideVo_Controls

Partial Public Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

#Region "GUI-Definitionen"
#End Region

#Region "Member für Formularlogik"

    ''' <summary>
    ''' Builds a new list rather than keeping the caller's list, so later adds and removals on
    ''' Punkte never touch the global collections passed in; a Nothing or empty argument leaves
    ''' Punkte empty.
    ''' </summary>
    Private Sub Initialisiere_Punktliste(ByVal Punktliste As List(Of Punkt))
        ' Die übergebenen Punkt-Liste in die interne Liste übertragen.
        Punkte = New List(Of Punkt)
        If (Punktliste IsNot Nothing) AndAlso (Punktliste.Count > 0) Then
            For i As Integer = 0 To Punktliste.Count - 1
                Punkte.Add(Punktliste(i).Kopie)
            Next
        End If

        ' 2023-07-27: Lagen gesuchter Linienhilfspunkte (LHP genau) sind aus der Punktliste zu entfernen.
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        If INI_Wert_lesen(INIWert.Linien_Hilfspunkte_suchen) = "1" Then Exit Sub
        ' Positions whose ALKIS accuracy level equals this configured value are stripped from
        ' every point; an empty setting or an empty list ends the method with the list as copied.
        Dim ExportlageLHP As String = INI_Wert_lesen(INIWert.Linien_Hilfspunkte_GST)
        If ExportlageLHP = String.Empty Then Exit Sub
        If Punkte.Count = 0 Then Exit Sub
        ' Both loops run backwards so RemoveAt does not shift the indices still to be visited.
        For i As Integer = Punkte.Count - 1 To 0 Step -1
            If Punkte(i).Lagen.Count > 0 Then
                For k As Integer = Punkte(i).Lagen.Count - 1 To 0 Step -1
                    If Punkte(i).Lagen(k).ALKIS_Genauigkeitsstufe = ExportlageLHP Then Punkte(i).Lagen.RemoveAt(k)
                Next
            End If
            ' A point left with no positions is dropped entirely, and this also drops points that
            ' had no positions to begin with, so every point that survives this block has at least
            ' one position.
            If Punkte(i).Lagen.Count = 0 Then
                Punkte.RemoveAt(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Changing the mode swaps the data source between Filter_Punkte and Punkte, keeps the same
    ''' point on screen where possible, and always returns to the first detail page.
    ''' </summary>
    Private Property Filter_Modus As Boolean
        Get
            Return _Filter_Modus
        End Get
        Set
            _Filter_Modus = Value

            ' Text des Headers anpassen.
            HeaderPunkteVerwalten1.Label = "Punkte verwalten"
            If Value = True Then
                ' Upps, Punkte filtern ist eingeschaltet.
                HeaderPunkteVerwalten1.Label += " [Filter aktiv]"
            End If

            ' Punkte an die gefilterten Punkte anpassen.
            Dim ID_des_angezeigten_Punktes As Integer
            Dim angezeigter_Punkt_ist_Altpunkt As Boolean
            ' Remembers the shown point's ID and old/new flag before Punkte is replaced; with an
            ' empty list the ID stays 0 and the flag False. This reads Lagen(0), so the current
            ' point must have at least one position.
            If Punkte.Count > 0 Then
                ID_des_angezeigten_Punktes = Punkte(Me.Position_Punkt).ID
                angezeigter_Punkt_ist_Altpunkt = Punkte(Me.Position_Punkt).Lagen(0).ist_Alt_Lage
            End If

            ' Je nach Filtermodus die benötigte Punktliste zugreifbar machen.
            If Value = True Then
                Initialisiere_Punktliste(Globale_Objekte.Filter_Punkte)
            Else
                Initialisiere_Punktliste(Globale_Objekte.Punkte)
            End If
            ' Liste sortieren. Dies ist bei importierten Listen zwingend erforderlich, ansonsten jedoch sinnlos.
            Punkte_in_ALT_und_NEU_auftrennen(Punkte)

            ' Prefers an entry whose ID and old/new flag both match, but takes any entry with the
            ' right ID. For example, if ID 7 sits at index 2 as an old point and at 5 as a new one
            ' and the new one was shown, the position is first set to 2, then to 5, where the loop
            ' stops.
            Dim PLNR_gefunden As Boolean
            For i As Integer = 0 To Punkte.Count - 1
                If Punkte(i).ID = ID_des_angezeigten_Punktes Then
                    Position_Punkt = i
                    PLNR_gefunden = True
                    If Punkte(i).Lagen(0).ist_Alt_Lage = angezeigter_Punkt_ist_Altpunkt Then
                        Exit For
                    End If
                End If
            Next

            ' Falls back to the first point when the previous one is not in the new list; on an
            ' empty list the setter ignores 0 and the old index stays.
            If Not PLNR_gefunden Then
                Position_Punkt = 0
            End If

            Punkt_anzeigen(False)

            Me.DetailView1.CurrentPage = Me.DetailView1.Pages(0)
        End Set
    End Property

#Region "Punktkoordinaten"
    ''' <summary>
    ''' Never returns Nothing: with no point selected a fresh Punkt is returned, so the IsNot
    ''' Nothing checks in the cursor setters always pass.
    ''' </summary>
    Private Property Punkt_aktuell() As Punkt
        Get
            If _Punkt_aktuell IsNot Nothing Then
                Return _Punkt_aktuell
            Else
                Return New Punkt
            End If
        End Get
        Set(ByVal value As Punkt)
            _Punkt_aktuell = value
        End Set
    End Property


#End Region


#Region "Positionierungseigenschaften"
    ''' <summary>
    ''' Values outside 0 to Count - 1 are silently ignored, which is what lets the left and right
    ''' toolbar buttons stop at the ends of the list instead of failing.
    ''' </summary>
    Private Property Position_Punkt() As Integer
        '===================================================================

        Get
            Return _Position_Punkt
        End Get
        Set(ByVal value As Integer)
            '-------------------------------------------------------------------------------------------------
            ' Die Positionierung in der ListBox ist immer auf den DV über, eine Abweichung würde zu einer 
            ' endlosen Schleife führen.
            If (value >= 0) AndAlso (value <= Punkte.Count - 1) Then
                _Position_Punkt = value

                Punkt_aktuell = Punkte.Item(value)

                ' Da sich der Punkt ändert, müssen die Positionierungseigenschaften für die Lagen
                ' und Höhen zurückgesetzt werden.
                _Lagen_aktueller_Punkt = New List(Of Lage)
                _Lagen_aktueller_Punkt.AddRange(Punkt_aktuell.Lagen)
                _Höhen_aktueller_Punkt = New List(Of Höhe)
                _Höhen_aktueller_Punkt.AddRange(Punkt_aktuell.Höhen)
                ' Resetting both cursors selects the first position and height. A point without
                ' heights gets -1 and no current height through the Position_Höhen setter.
                Position_Lagen = 0
                Position_Höhen = 0


                ' Die zuletzt angezeigte PNR zwischen speichern.
                _zuletzt_angezeigte_PNR = Punkt_aktuell.Punktnummer
                _zuletzt_angezeigte_PNR_ist_Altpunkt = Punkt_aktuell.Lagen(0).ist_Alt_Lage

            End If
        End Set
    End Property

    Private Property Position_Lagen() As Integer
        '===================================================================
        Get
            Return _Position_Lagen
        End Get
        Set(ByVal value As Integer)
            '----------------------------------------------------------------------------------------
            If Punkt_aktuell IsNot Nothing Then
                ' Out-of-range values are ignored, so the position cursor never leaves the list
                ' and never becomes -1.
                If (value >= 0) AndAlso (value <= _Lagen_aktueller_Punkt.Count - 1) Then
                    _Position_Lagen = value
                    Lage_aktuell = _Lagen_aktueller_Punkt.Item(value)
                End If
            End If
        End Set
    End Property

    Private Property Position_Höhen() As Integer
        '===================================================================
        Get
            Return _Position_Höhen
        End Get
        Set(ByVal value As Integer)
            '--------------------------------------------------------------
            If Punkt_aktuell IsNot Nothing Then
                ' Unlike the position cursor, any negative value deselects the height: with three
                ' heights at index 0, going left gives -1 and no current height, and going right
                ' from there reselects index 0. Values above the last index are ignored.
                If _Höhen_aktueller_Punkt.Count > 0 Then
                    If (value <= _Höhen_aktueller_Punkt.Count - 1) Then
                        If value >= 0 Then
                            _Position_Höhen = value
                            Höhe_aktuell = _Höhen_aktueller_Punkt.Item(value)
                        Else
                            _Position_Höhen = -1
                            Höhe_aktuell = Nothing
                        End If
                    End If
                Else
                    _Position_Höhen = -1
                    Höhe_aktuell = Nothing
                End If
            End If
        End Set
    End Property

    ' Zum Verwalten von Anforderungen in Massnahmen
    Public Property Springe_zu_PNR As String
        Get
            ' Plain storage with no checks; nothing in this part reads these values.
            Return _Springe_zu_PNR
        End Get
        Set(ByVal value As String)
            _Springe_zu_PNR = value
        End Set
    End Property

    Public Property Springe_zu_PNR_ist_Altpunkt As Boolean
        Get
            Return _Springe_zu_PNR_ist_Altpunkt
        End Get
        Set(ByVal value As Boolean)
            _Springe_zu_PNR_ist_Altpunkt = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by the Position_Punkt setter, so it reflects the last point the cursor was moved
    ''' to.
    ''' </summary>
    Public ReadOnly Property zuletzt_angezeigte_PNR As String
        ' Eigenschaft: zuletzt_angezeigte_PNR
        '
        ' Liefert die Punktnummer, die zuletzt im Detailfenster angezeigt wurde.
        '----------------------------------------------------------------------

        Get
            Return _zuletzt_angezeigte_PNR
        End Get
    End Property

    Public ReadOnly Property zuletzt_angezeigte_PNR_ist_Altpunkt As Boolean
        ' Eigenschaft: zuletzt_angezeigte_PNR_ist_Altpunkt
        '
        ' Liefert, ob die Punktnummer, die zuletzt im Detailfenster angezeigt wurde, ein ALTpunkt ist.
        '----------------------------------------------------------------------

        Get
            Return _zuletzt_angezeigte_PNR_ist_Altpunkt
        End Get
    End Property


    Public ReadOnly Property Punkte_wurden_bearbeitet As Boolean
        Get
            Return _Punkte_wurden_bearbeitet
        End Get
    End Property

#End Region

#End Region


#Region "Toolbar"
    ''' <summary>
    ''' Only the odd item indices 1 to 15 trigger an action; any other selected index does nothing.
    ''' </summary>
    Private Sub ToolbarControl1_ItemEntered(sender As Object, e As EventArgs) Handles ToolbarControl1.ItemEntered

        Select Case ToolbarControl1.SelectedIndex
            Case 1
                Toolbar_links()
            Case 3
                Toolbar_rechts()
            Case 5
                Toolbar_hinzu()
            Case 7
                Toolbar_löschen()
            Case 9
                Toolbar_bearbeiten()
            Case 11
                Toolbar_suchen()
            Case 13
                Toolbar_ok()
            Case 15
                Toolbar_abbrechen()
        End Select
    End Sub
    Private Sub Toolbar_links()

        ' Only one of the three pages is served per click, and the page order fixed here is
        ' points, positions, heights.
        If Me.DetailView1.Pages(0).IsCurrent Then
            ' Punktdaten
            Position_Punkt -= 1
            Punkt_anzeigen(False)

        ElseIf Me.DetailView1.Pages(1).IsCurrent Then
            ' Lagedaten
            Position_Lagen -= 1
            Lage_anzeigen(False)

        ElseIf Me.DetailView1.Pages(2).IsCurrent Then
            ' Höhendaten
            Position_Höhen -= 1
            Höhe_anzeigen(False)

        End If

    End Sub
    ''' <summary>
    ''' Mirror of the left step: past the last point or position the setter ignores the value. For
    ''' heights, a step right from -1 returns to the first height.
    ''' </summary>
    Private Sub Toolbar_rechts()

        If Me.DetailView1.Pages(0).IsCurrent Then
            ' Punktdaten
            Position_Punkt += 1
            Punkt_anzeigen(False)

        ElseIf Me.DetailView1.Pages(1).IsCurrent Then
            ' Lagedaten
            Position_Lagen += 1
            Lage_anzeigen(False)

        ElseIf Me.DetailView1.Pages(2).IsCurrent Then
            ' Höhendaten
            Position_Höhen += 1
            Höhe_anzeigen(False)

        End If

    End Sub
    ''' <summary>
    ''' Adds a new point, position or height depending on the current page, selects it, shows it in
    ''' edit mode and moves focus to its first input field.
    ''' </summary>
    Private Sub Toolbar_hinzu()

        ' Neuen Punkt hinzufügen.
        '--------------------------------------------------
        If Me.DetailView1.Pages(0).IsCurrent = True Then
            ' Upps, falls die Anzahl der Punkte in der Demoversion überschritten wurde, neue Punkte unterbinden.
            If (Globale_Objekte.Demomodus AndAlso _
                (Punkte.Count > Globale_Objekte.Demomodus_Punkte_maximal)) Then
                Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & _
                                                        Globale_Objekte.Demomodus_Punkte_maximal & _
                                                         " Punkten in der Demoversion wurde erreicht!", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxDefaultButton.Button1, _
                                                        MessageBoxIcon.None, _
                                                        CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If


            ' Einen neuen Punkt in der Liste erzeugen.
            _Position_vor_Neuanlage = Position_Punkt
            Punkte.Add(New Punkt)
            ' Writes into Lagen(0) right after creating the point, which requires a new Punkt to
            ' come with one position already present.
            Punkte(Me.Punkte.Count - 1).Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
            Punkte(Me.Punkte.Count - 1).Lagen(0).ist_Alt_Lage = True
            If Punkte(Me.Punkte.Count - 1).Höhen.Count > 0 Then
                ' Dem neuen Punkt wurde bereits durch die Klasse Punkt eine Höhe angefügt
                Punkte(Me.Punkte.Count - 1).Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                Punkte(Me.Punkte.Count - 1).Höhen(0).ist_Alt_Höhe = True
            End If

            ' The new point is always appended, so its index is Count - 1; selecting it also
            ' rebuilds the working position and height lists from it.
            Position_Punkt = Punkte.Count - 1
            Punkt_anzeigen(True)

            ' Bearbeiten-Buttons einblenden.
            Bearbeiten_Buttons_Anzeigen(True)
            Me.txtPNR.SetFocus()

        ElseIf Me.DetailView1.Pages(1).IsCurrent Then
            ' Neue Lage kann nur hinzugefügt werden, wenn bereits ein Punkt existiert.
            If Punkte.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte erst einen zugehörigen Punkt anlegen!", _
                                                        MessageBoxButtons.OK, _
                                                        CType(MessageBoxIcon.Error, MessageBoxDefaultButton), _
                                                        MessageBoxIcon.None, _
                                                        CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If

            ' Abbruch, wenn alle Lagestati bereits zugewiesen wurden.
            If Me._Lagen_aktueller_Punkt.Count = Globale_Objekte.Parameter.Lagestati.Count Then
                ' Alle Lagestati sind bereits Referenziert.
                Messagebox_mit_Standardbuttons_anzeigen("Alle in diesem Projekt verfügbaren Lagestati wurden bereits zu diesem Punkt eingetragen!", _
                                                        MessageBoxButtons.OK, _
                                                        CType(MessageBoxIcon.Error, MessageBoxDefaultButton), _
                                                        MessageBoxIcon.None, _
                                                        CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If

            ' Einen LST für die neue Lage bestimmen. Wenn möglich, den parametrierten LST verwenden.
            _Position_vor_Neuanlage = Position_Lagen
            Dim LST As String
            LST = Globale_Objekte.Parameter.LST
            ' Selection order is the parametrised status, then the first unused optional status,
            ' then the first unused regular status. If neither search finds a free status, LST
            ' keeps the parametrised value.
            If Lagestatus_am_Punkt_vorhanden(Punkt_aktuell, LST) Then
                ' Alle Lagen am Punkt sind bereits dem parametrierten Lagestatus hinzugefügt worden. 
                ' --> Suche nach einem regulären LST, der erlaubt ist.

                ' bislang unterdrückt LSTs aufzählen und die Suche nach nicht unterdrückten abschliessen
                Dim _LST_gefunden As Boolean = False
                If Globale_Objekte.Parameter.optionale_LSTs_als_Liste.Count > 0 Then
                    For i As Integer = 0 To Globale_Objekte.Parameter.optionale_LSTs_als_Liste.Count - 1
                        If Lagestatus_am_Punkt_vorhanden(Punkt_aktuell, Globale_Objekte.Parameter.optionale_LSTs_als_Liste(i)) = False Then
                            LST = Globale_Objekte.Parameter.optionale_LSTs_als_Liste(i)
                            _LST_gefunden = True
                            Exit For
                        End If
                    Next
                End If

                ' bislang nicht-unterdrückte LSTs aufzählen
                If (_LST_gefunden = False) AndAlso (Globale_Objekte.Parameter.Lagestati.Count > 0) Then
                    For i As Integer = 0 To Globale_Objekte.Parameter.Lagestati.Count - 1
                        If Lagestatus_am_Punkt_vorhanden(Punkt_aktuell, Globale_Objekte.Parameter.Lagestati(i).LST) = False Then
                            LST = Globale_Objekte.Parameter.Lagestati(i).LST
                            Exit For
                        End If
                    Next
                End If

            End If

            ' The new position goes only into the working list; selecting its last index shows it
            ' immediately.
            _Lagen_aktueller_Punkt.Add(New Lage)
            _Lagen_aktueller_Punkt.Item(_Lagen_aktueller_Punkt.Count - 1).Lagestatus = LST
            _Lagen_aktueller_Punkt.Item(_Lagen_aktueller_Punkt.Count - 1).ist_Alt_Lage = True

            Position_Lagen = _Lagen_aktueller_Punkt.Count - 1
            Lage_anzeigen(True)

            ' Bearbeiten-Buttons einblenden.
            Bearbeiten_Buttons_Anzeigen(True)

            Me.cmbLagen_LST.SetFocus()


        ElseIf Me.DetailView1.Pages(2).IsCurrent Then
            ' Neue Höhe kann nur hinzugefügt werden, wenn bereits ein Punkt existiert.
            If Punkte.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte erst einen zugehörigen Punkt anlegen!", _
                                                        MessageBoxButtons.OK, _
                                                        CType(MessageBoxIcon.Error, MessageBoxDefaultButton), _
                                                        MessageBoxIcon.None, _
                                                        CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If

            ' Checked before the all-assigned test because with no statuses and no heights both
            ' counts are 0, which would otherwise give the "all statuses assigned" message.
            If Globale_Objekte.Parameter.Höhenstati.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Dem aktuellen Projekt sind keine Höhenstati zugeordnet!" & _
                                                        System.Environment.NewLine & _
                                                        "Bitte prüfen Sie die Projekteinstellungen.", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxDefaultButton.Button1, _
                                                        MessageBoxIcon.Information, _
                                                        CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If

            ' Abbruch, wenn alle Höhestati bereits zugewiesen wurden.
            If _Höhen_aktueller_Punkt.Count = Globale_Objekte.Parameter.Höhenstati.Count Then
                ' Alle Höhenstati sind bereits Referenziert.
                Messagebox_mit_Standardbuttons_anzeigen("Alle in diesem Projekt verfügbaren Höhenstati wurden bereits zu diesem Punkt eingetragen!", _
                                                        MessageBoxButtons.OK, _
                                                        CType(MessageBoxIcon.Error, MessageBoxDefaultButton), _
                                                        MessageBoxIcon.None, _
                                                        CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If


            ' Einen HST für die neue Höhe bestimmen. Wenn möglich, den parametrierten HST verwenden.
            _Position_vor_Neuanlage = Position_Höhen
            Dim HST As String
            HST = Globale_Objekte.Parameter.HST
            ' Same fallback as for positions but with a single search: the first height status not
            ' yet used on the point, else the parametrised value stays.
            If Höhenstatus_am_Punkt_vorhanden(Punkt_aktuell, HST) Then
                ' Alle Höhen am Punkt sind bereits dem parametrierten Höhenstatus hinzugefügt worden. 
                ' --> Suche nach einem validen HST.
                If Globale_Objekte.Parameter.Höhenstati.Count > 0 Then
                    For i As Integer = 0 To Globale_Objekte.Parameter.Höhenstati.Count - 1
                        If Höhenstatus_am_Punkt_vorhanden(Punkt_aktuell, Globale_Objekte.Parameter.Höhenstati(i).HST) = False Then
                            HST = Globale_Objekte.Parameter.Höhenstati(i).HST
                            Exit For
                        End If
                    Next

                End If
            End If

            ' As with positions, the new height is appended to the working list only, and the
            ' cursor moves to its index so Höhe_aktuell is set before it is shown.
            _Höhen_aktueller_Punkt.Add(New Höhe)
            _Höhen_aktueller_Punkt.Item(_Höhen_aktueller_Punkt.Count - 1).Höhenstatus = HST
            _Höhen_aktueller_Punkt.Item(_Höhen_aktueller_Punkt.Count - 1).ist_Alt_Höhe = True
            Position_Höhen = _Höhen_aktueller_Punkt.Count - 1
            Höhe_anzeigen(True)

            ' Bearbeiten-Buttons einblenden.
            Bearbeiten_Buttons_Anzeigen(True)
            Me.cmbHöhen_HST.SetFocus()

        End If

    End Sub
#End Region
End Class
