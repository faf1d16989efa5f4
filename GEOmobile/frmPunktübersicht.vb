''' <summary>
''' Lists points in a grid, one row for a point's ALT position (key prefix "A ") and one for its NEU
''' position ("N "), with Y, X and a column 3 showing LST, GST or DES, and lets the user search,
''' sort, filter, add, edit and delete. Points flow from the global Punkte through
''' Punkte_Liste_nur_mit_aktuellen_LSTs_erstellen and Punkte_Liste_zu_Grid_Liste into cached
''' GridPunkt lists, and Tabelle_füllen turns the list chosen by Filter_Modus into rows after
''' applying search and sort. Hidden column 4 holds the prefixed full PNR, the key that selection,
''' editing, deletion and photo lookup read back. Edits rebuild the cached lists, while single
''' deletions patch them in place.
''' </summary>
Public Class frmPunktübersicht
    ''' <summary>
    ''' One entry per point for the grid, built by Punkte_Liste_zu_Grid_Liste. Either Lage may be
    ''' Nothing. Tabelle_füllen makes one row for each Lage that is set, so a point with both gets
    ''' two rows that share this object. The two flags mark that more than one matching Lage of that
    ''' kind exists, and they add a "*" to the LST shown in column 3.
    ''' </summary>
    Private Class GridPunkt
        Public PunktID As Integer
        Public PNR As String
        ''' <summary>
        ''' Numeric form of the PNR. The default sort uses it, and so does the pass that puts the
        ''' ALT and NEU rows of the same point next to each other after sorting.
        ''' </summary>
        Public PNR_für_Sortierung As Decimal
        Public Lage_ALT As Lage
        Public Lage_NEU As Lage
        Public ALT_hat_mehrere_LSTs As Boolean
        Public NEU_hat_mehrere_LSTs As Boolean
    End Class

    ''' <summary>
    ''' Grid entries built from _Punkte_Liste_nur_mit_aktuellen_LSTs. They are shown whenever
    ''' Filter_Modus is False and rebuilt after every edit, add or delete.
    ''' </summary>
    Private _Punkte_für_Grid_aktuelle_LSTs As New List(Of GridPunkt)
    ''' <summary>
    ''' Grid entries built from Filter_Punkte with the last filter's LST and point-kind settings.
    ''' They are shown while Filter_Modus is True. Punktliste_filtern_nach_ALT_NEU also reads them
    ''' to decide which PNRs survive.
    ''' </summary>
    Private _Punkte_für_Grid_Filter As New List(Of GridPunkt)
    ''' <summary>
    ''' Only meaningful while _GST_bzw_DES_in_Grid_anzeigen is True. The property setter below is
    ''' the only place that sets it.
    ''' </summary>
    Private _DES_in_Grid_anzeigen As Boolean = False
    Private _GST_bzw_DES_in_Grid_anzeigen As Boolean = True   'anstatt der LSTs GST anzeigen (keine LSTs anzeigen)
    ''' <summary>
    ''' Backing field of Filter_Modus; cmdLöschen_Click reads the field directly instead of the
    ''' property.
    ''' </summary>
    Private _Filter_Modus As Boolean
    ''' <summary>
    ''' False means the search text is matched against the end of the PNR; see
    ''' PNR_Suche_passende_Punkte.
    ''' </summary>
    Private _Suchrichtung_von_links As Boolean = False
    ''' <summary>
    ''' Subset of the global Punkte that is the source of the unfiltered grid list. The edit dialog
    ''' receives it as its navigation list outside filter mode.
    ''' </summary>
    Private _Punkte_Liste_nur_mit_aktuellen_LSTs As New List(Of Punkt)
    ''' <summary>
    ''' Photo entries keyed by the bare PNR, without the "A "/"N " prefix, and filled once on Load.
    ''' Column 0 shows a camera icon for keys found here, and a click on that icon opens the photos.
    ''' A non-empty map also shortens long PNRs in landscape layout.
    ''' </summary>
    Private _vorhandene_Fotos As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Gates Fokus_PNR. It is False during closing and while the photo dialog is open, so the
    ''' LostFocus handlers do not pull the focus back at those times.
    ''' </summary>
    Private _PNR_Fokus_aktiv As Boolean

    ''' <summary>
    ''' Both icons are created on first use by Kamera_Image and Leer_Image and then reused for every
    ''' cell.
    ''' </summary>
    Private _Kamera_Image As Bitmap = Nothing
    Private _Leer_Image As Bitmap = Nothing

    ''' <summary>
    ''' Reads the column 3 mode from the INI file. On a portrait screen it rearranges the grid and
    ''' buttons for a 240-pixel-wide layout with scrolling in both directions.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Assigned through the property rather than the field, so that the column 3 header and the
        ' DES flag follow the INI setting.
        GST_bzw_DES_in_Grid_anzeigen = CBool(INI_Wert_lesen(INIWert.Punktliste_GST_bzw_DES_anzeigen))
        DetailView1.OnScreen_Tastatur_ENTER_nach_OK_senden = False

        If ist_Hochformat_Bildschirm() Then
            HeaderTitel.ItemWidth = 165
            GridPunkte.Size = New Size(240, 200)
            GridPunkte.ScrollBars = ScrollBars.Both
            Column0.MinimumWidth = 50
            Column1.MinimumWidth = 40
            Column2.MinimumWidth = 40
            Column3.MinimumWidth = 40
            Column0.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCells
            Column1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
            Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
            Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
            cmdSchließen.Size = New Size(110, 32)
            cmdSchließen.Location = New Point(125, 285)
            cmdSchließen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
            cmdFilter.Size = New Size(110, 32)
            cmdFilter.Location = New Point(5, 285)
            cmdFilter.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
            cmdHinzu.Size = New Size(110, 32)
            cmdHinzu.Location = New Point(5, 245)
            cmdLöschen.Size = New Size(110, 32)
            cmdLöschen.Location = New Point(125, 245)
        End If

        ' Column 4 carries the row key ("A 4711" or "N 4711"). A width of 1 keeps it out of sight
        ' while StringData(4) stays readable for selection, editing, deletion and photo lookup.
        Column4.MinimumWidth = 1
        GridPunkte.DoubleBuffered = False
        Style1.ImageAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Style1.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.Left
        Style_Neupunkt.ImageAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Style_Neupunkt.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.Left
    End Sub

    Private Property GST_bzw_DES_in_Grid_anzeigen As Boolean
        Get
            Return _GST_bzw_DES_in_Grid_anzeigen
        End Get
        Set(ByVal value As Boolean)
            _GST_bzw_DES_in_Grid_anzeigen = value
            ' Cleared on every assignment, so switching to LST or GST mode never keeps the DES
            ' flag from an earlier setting.
            _DES_in_Grid_anzeigen = False
            If value = False Then
                GridPunkte.Columns(3).HeaderText = "LST"
            Else
                'prüfen, ob der Spalteninhalt als DES oder als GST angezeigt werden soll.
                If INI_Wert_lesen(INIWert.Punktliste_GST_bzw_DES_anzeigen_Art).ToLower = "des" Then
                    _DES_in_Grid_anzeigen = True
                    GridPunkte.Columns(3).HeaderText = "DES"
                Else
                    GridPunkte.Columns(3).HeaderText = "GST"
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing the mode only switches which list Punkte_für_Grid returns and restyles the filter
    ''' button. Callers must call Tabelle_füllen themselves to show the other list.
    ''' </summary>
    Private Property Filter_Modus As Boolean
        Get
            Return _Filter_Modus
        End Get
        Set(ByVal value As Boolean)
            _Filter_Modus = value
            cmdFilter.ForeColor = If(value = True, Color.Red, Color.Black)
            cmdFilter.Font = New Font(cmdFilter.Font.Name, cmdFilter.Font.Size, If(value = True, FontStyle.Bold, FontStyle.Regular))
        End Set
    End Property

    ''' <summary>
    ''' Source list for search and display: the filter list in filter mode, the current-LST list
    ''' otherwise. Deletions in cmdLöschen_Click edit whichever list this returns.
    ''' </summary>
    Private ReadOnly Property Punkte_für_Grid As List(Of GridPunkt)
        Get
            If Filter_Modus = True Then
                Return _Punkte_für_Grid_Filter
            Else
                Return _Punkte_für_Grid_aktuelle_LSTs
            End If
        End Get
    End Property

    ''' <summary>
    ''' The optional index argument lets a caller change the direction without a refill, as the
    ''' Closing handler does with False. A plain assignment refills the grid when search text is
    ''' present.
    ''' </summary>
    Private Property Suchrichtung_von_links(Optional ByVal Liste_aktualisieren As Boolean = True) As Boolean
        Get
            Return _Suchrichtung_von_links
        End Get
        Set(ByVal value As Boolean)
            _Suchrichtung_von_links = value
            If value = True Then cmdSuchrichtung.Text = "PNR von links suchen:" Else cmdSuchrichtung.Text = "PNR von rechts suchen:"
            If Not txtPNR_Suche.Text Is Nothing AndAlso Not txtPNR_Suche.Text.Trim = String.Empty Then 'Punkte-Liste nur füllen, wenn bereits in die PNR-Suche was eingegeben worden ist. Sonst dauert der Formaufruf zu lange.
                If Liste_aktualisieren Then Tabelle_füllen(False) 'Liste aktualisiert anzeigen
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turns off the focus pull first, so focus changes while closing do not call Fokus_PNR. It
    ''' then resets the search direction without rebuilding the grid and jumps back to the first
    ''' cell. It also clears Letzter_Ausgeführter_Filter, which the filter and edit code check
    ''' before they use the filter.
    ''' </summary>
    Private Sub frmPunktübersicht_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        _PNR_Fokus_aktiv = False
        Suchrichtung_von_links(False) = False
        GridPunkte.EnsureVisible(0, 0)
        GridPunkte.ActivateCell(0, 0)
        Letzter_Ausgeführter_Filter = Nothing
    End Sub

    ''' <summary>
    ''' Collects every global point that has at least one Lage whose Lagestatus is the current LST
    ''' or one of the optional LSTs. Example: with LST "10" and optional "11", a point with Lagen
    ''' "5" and "11" is added once, and a point with "5" and "7" is left out.
    ''' </summary>
    Private Sub Punkte_Liste_nur_mit_aktuellen_LSTs_erstellen()
        _Punkte_Liste_nur_mit_aktuellen_LSTs.Clear()

        'passende Punkte ermitteln, die nur vorhandenen und aktuellen LSTs beinhalten. Verworfene LSTs sind nicht dabei!!!
        Dim vorhandene_LSTs As New List(Of String)
        vorhandene_LSTs.AddRange(Parameter.optionale_LSTs_als_Liste)
        vorhandene_LSTs.Add(Parameter.LST)

        For intPunkt As Integer = 0 To Punkte.Count - 1
            Dim Punkt As Punkt = Punkte(intPunkt)
            For intLage As Integer = 0 To Punkt.Lagen.Count - 1
                If vorhandene_LSTs.Contains(Punkt.Lagen(intLage).Lagestatus) Then
                    _Punkte_Liste_nur_mit_aktuellen_LSTs.Add(Punkte(intPunkt))
                    Exit For 'der Punkt ist bereits enthalten und muss nicht weitergeprüft werden, deswegen die innere Schleife verlassen. Ansonsten wird der Punkt doppelt hinzugefügt.
                End If
            Next
            Punkt = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Writes "row of total" into the second header. Position is clamped to Maximum. The label
    ''' shortens to "Pkt" above 9999 points and becomes "3 / 120" on a portrait screen. Callers pass
    ''' ActiveRowIndex + 1, so no active row (-1) shows position 0.
    ''' </summary>
    Private Sub Aktualisiere_Punktposition(ByVal Position As Integer, ByVal Maximum As Integer)
        If Position > Maximum Then Position = Maximum

        If Maximum > 9999 Then
            HeaderTitel2.Label = "Pkt " & Position & " von " & Maximum
        Else
            HeaderTitel2.Label = "Punkt " & Position & " von " & Maximum
        End If
        If ist_Hochformat_Bildschirm() Then HeaderTitel2.Label = Position & " / " & Maximum
        DetailView1.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the photos before the grid is filled, because Tabelle_füllen and CustomizeCell read
    ''' _vorhandene_Fotos. It then builds the current-LST grid list and fills the grid before
    ''' placing the focus in the PNR search field.
    ''' </summary>
    Private Sub frmPunktübersicht_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        cmdFilter.ImageDefault = My.Resources.Suchen_128
        _vorhandene_Fotos = Fotos_zu_Punkten_im_Projekt()

        ' When column 3 shows GST or DES instead of the LST, the current LST is shown in the
        ' title.
        If GST_bzw_DES_in_Grid_anzeigen = True Then
            HeaderTitel.Label = "Punktliste [LST " & Parameter.LST & "]"
        Else
            HeaderTitel.Label = "Punktliste"
        End If

        Aktualisiere_Punktposition(0, 0)

        Filter_Modus = False   'Property (s.o) nutzt, um den Filtermodus anzuzeigen.

        Punkte_Liste_nur_mit_aktuellen_LSTs_erstellen()
        Punkte_Liste_zu_Grid_Liste(_Punkte_Liste_nur_mit_aktuellen_LSTs, _Punkte_für_Grid_aktuelle_LSTs, True, Punktfilter.mögliche_PunktArten.Neu_und_Alt)

        txtPNR_Suche.Text = ""
        ' A non-empty PNR_vorwählen makes Tabelle_füllen skip reading the previous active row. The
        ' resulting key "A dummy" is looked up in column 4, and when no row carries it the first
        ' row stays active.
        Tabelle_füllen(True, "dummy", True)

        'Fokus auf PNR setzen
        _PNR_Fokus_aktiv = True
        ' _PNR_Fokus_aktiv is set before the call because Fokus_PNR does nothing while it is
        ' False.
        Fokus_PNR()
    End Sub

    ''' <summary>
    ''' Converts points into GridPunkt entries and replaces the contents of Punkte_für_Grid. For
    ''' each point the standard ALT and/or NEU Lage is chosen according to PunktArt. Points without
    ''' one are dropped when nur_aktuelle_LSTs is True; otherwise the first ALT and NEU Lage of any
    ''' status is used. Lagen marked as helper points by the INI settings are removed, and a point
    ''' left with no Lage is not added.
    ''' </summary>
    Private Shared Sub Punkte_Liste_zu_Grid_Liste(ByRef Punkte As List(Of Punkt), ByRef Punkte_für_Grid As List(Of GridPunkt), Optional ByVal nur_aktuelle_LSTs As Boolean = True, Optional ByVal PunktArt As Punktfilter.mögliche_PunktArten = Punktfilter.mögliche_PunktArten.Neu_und_Alt)
        ' The input list is sorted in place, so lists such as _Punkte_Liste_nur_mit_aktuellen_LSTs
        ' and Filter_Punkte stay sorted for later users such as the edit dialog.
        Punktliste_sortieren(Punkte, False)

        Punkte_für_Grid.Clear()

        Dim vorhandene_LSTs As New List(Of String)
        vorhandene_LSTs.AddRange(Parameter.optionale_LSTs_als_Liste)
        vorhandene_LSTs.Add(Parameter.LST)

        'Hilfspunkte ausblenden
        Dim Hilfspunkte_alle_genauigkeitsstufen_suchen As Boolean = If(INI_Wert_lesen(INIWert.Linien_Hilfspunkte_suchen) = "1", True, False)
        Dim Genauigkeitsstufe_von_Hilfspunkten As String = INI_Wert_lesen(INIWert.Linien_Hilfspunkte_GST)
        If Genauigkeitsstufe_von_Hilfspunkten = String.Empty Then Hilfspunkte_alle_genauigkeitsstufen_suchen = True

        For intPunkt As Integer = 0 To Punkte.Count - 1
            'GridPunkt
            Dim GridPunkt As New GridPunkt
            GridPunkt.PunktID = Punkte(intPunkt).ID
            GridPunkt.PNR = Punkte(intPunkt).Punktnummer
            GridPunkt.PNR_für_Sortierung = Punkte(intPunkt).Punktnummer_Decimal

            'Lage zu PNR ermitteln
            Select Case PunktArt
                Case Punktfilter.mögliche_PunktArten.Neu_und_Alt
                    ' Fills Lage_ALT and Lage_NEU of the new entry. When both are set, the point
                    ' later gets an A row and an N row.
                    Punkt_Standard_Lage_und_Höhe_ermitteln_ALT_und_NEU(Punkte(intPunkt), GridPunkt.Lage_ALT, Nothing, GridPunkt.Lage_NEU, Nothing, "", "", True, True, False)   'ggf. ist also sowohl eine alte Lage als auch eine NEU-Lage vorhanden
                Case Punktfilter.mögliche_PunktArten.nur_Neu
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkte(intPunkt), GridPunkt.Lage_NEU, Nothing, "", "", True, True, False)
                Case Punktfilter.mögliche_PunktArten.nur_Alt
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkte(intPunkt), GridPunkt.Lage_ALT, Nothing, "", "", True, True, False)
            End Select

            If GridPunkt.Lage_ALT Is Nothing AndAlso GridPunkt.Lage_NEU Is Nothing Then   'passt hier der Filter oder ist keine Lage vorhanden?
                'Spalte für die LST
                If nur_aktuelle_LSTs = False Then
                    'dann alle LSTs anzeigen, die keine Löschlagen sind
                    For intLage As Integer = 0 To Punkte(intPunkt).Lagen.Count - 1
                        ' Fallback when no standard Lage was found. The first ALT and the first
                        ' NEU Lage in list order are taken, any further Lage of the same kind only
                        ' sets the "*" flag, and PunktArt excludes the other kind. Example: Lagen
                        ' ALT, ALT, NEU with nur_Alt give Lage_ALT = first ALT,
                        ' ALT_hat_mehrere_LSTs = True and Lage_NEU = Nothing.
                        If Punkte(intPunkt).Lagen(intLage).ist_Alt_Lage = True Then
                            'Neupunkt-Filter => nur NEU-Lagen berücksichtigen => keine ALT-Lagen hier aufnehmen
                            If PunktArt <> Punktfilter.mögliche_PunktArten.nur_Neu Then
                                If GridPunkt.Lage_ALT Is Nothing Then
                                    GridPunkt.Lage_ALT = Punkte(intPunkt).Lagen(intLage)
                                Else
                                    GridPunkt.ALT_hat_mehrere_LSTs = True
                                End If
                            End If
                        Else
                            'Altpunkt-Filter => nur ALT-Lagen berücksichtigen => keine NEU-Lagen hier aufnehmen
                            If PunktArt <> Punktfilter.mögliche_PunktArten.nur_Alt Then
                                If GridPunkt.Lage_NEU Is Nothing Then
                                    GridPunkt.Lage_NEU = Punkte(intPunkt).Lagen(intLage)
                                Else
                                    GridPunkt.NEU_hat_mehrere_LSTs = True
                                End If
                            End If
                        End If
                    Next
                Else
                    Continue For    'Punkt verwerfen. Ermittlung der Lage hat mit den aktuellen LSTs für diesen Punkt NULL ergeben
                End If
            Else
                'es sind aktuelle LSTs vorhanden, jetzt noch die Anzahl der Lagen nachzählen
                Dim ALT_Lage_anzahl As Integer = 0
                Dim NEU_Lage_anzahl As Integer = 0
                For intLage As Integer = 0 To Punkte(intPunkt).Lagen.Count - 1
                    ' Only Lagen with a current or optional LST are counted, whichever one was
                    ' chosen above. Example: two ALT Lagen with current LSTs 10 and 11 set
                    ' ALT_hat_mehrere_LSTs, and column 3 then shows the chosen status followed by
                    ' "*".
                    If vorhandene_LSTs.Contains(Punkte(intPunkt).Lagen(intLage).Lagestatus) Then
                        If Punkte(intPunkt).Lagen(intLage).ist_Alt_Lage = True Then
                            ALT_Lage_anzahl += 1
                        Else
                            NEU_Lage_anzahl += 1
                        End If
                    End If
                Next
                If ALT_Lage_anzahl > 1 Then GridPunkt.ALT_hat_mehrere_LSTs = True
                If NEU_Lage_anzahl > 1 Then GridPunkt.NEU_hat_mehrere_LSTs = True
            End If

            ' Example: with the GST setting "3", an entry whose Lage_NEU has
            ' ALKIS_Genauigkeitsstufe "3" loses that Lage. If Lage_ALT is Nothing as well, the
            ' point is skipped entirely.
            If Hilfspunkte_alle_genauigkeitsstufen_suchen = False Then
                'Hilfspunkte löschen
                If Not GridPunkt.Lage_ALT Is Nothing AndAlso GridPunkt.Lage_ALT.ALKIS_Genauigkeitsstufe = Genauigkeitsstufe_von_Hilfspunkten Then GridPunkt.Lage_ALT = Nothing
                If Not GridPunkt.Lage_NEU Is Nothing AndAlso GridPunkt.Lage_NEU.ALKIS_Genauigkeitsstufe = Genauigkeitsstufe_von_Hilfspunkten Then GridPunkt.Lage_NEU = Nothing

                'Neue Prüfung nötig. evtl. hat ein Punkt Lagen aber keine Hilfspunkte
                If GridPunkt.Lage_ALT Is Nothing AndAlso GridPunkt.Lage_NEU Is Nothing Then Continue For
            End If

            'Punkt der "Für_Grid"-Liste anfügen
            Punkte_für_Grid.Add(GridPunkt)
        Next
    End Sub

    ''' <summary>
    ''' Esc closes the form. Enter opens the selected point when the grid has focus, when the search
    ''' field is selected, or when the on-screen keyboard is set for all fields. Keys typed in the
    ''' search field go to PNR_Eingabefeld_verarbeite_Tastendruck. "f" and "g" open the filter and
    ''' the graphic view whatever control has focus.
    ''' </summary>
    Private Sub frmPunktübersicht_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 27 Then Me.Close()
        If e.KeyChar = Chr(Keys.Enter) Then
            If GridPunkte.Focused OrElse DetailView1.SelectedItem Is txtPNR_Suche OrElse INI_Werte.Bildschirmtastatur_anzeigen = INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.alle_Felder Then
                Gewählten_Punkt_bearbeiten()
                e.Handled = True
            End If
        End If
        If DetailView1.Focused AndAlso DetailView1.SelectedItem Is txtPNR_Suche Then
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, txtPNR_Suche, e.Handled, True, False, False, 1)
        End If
        If Char.ToLower(e.KeyChar) = "f" Then
            e.Handled = True
            cmdFilter_Click(cmdFilter, New EventArgs)
        ElseIf Char.ToLower(e.KeyChar) = "g" Then
            e.Handled = True
            Grafik_aufrufen()
        End If

    End Sub

    ''' <summary>
    ''' Shows the point matrix for the global Punkte, not for the searched or filtered grid content.
    ''' The form is disposed before and after the modal call and created new when the reference is
    ''' Nothing.
    ''' </summary>
    Private Shared Sub Grafik_aufrufen()
        Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.ReInit(Punkte, 0, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
        myfrmPunktmatrix.ShowDialog()
        Form_Dispose_x86(myfrmPunktmatrix)
    End Sub

    ''' <summary>
    ''' Maps hardware keys to grid navigation and commands. Arrow keys move the active row whatever
    ''' control has focus, and Page keys jump by the number of visible rows. Home and End go to the
    ''' first and last row unless an input field is selected. Insert and Delete act like the add and
    ''' delete buttons.
    ''' </summary>
    Private Sub frmPunktübersicht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' A key that Tastaturbelegung maps to TAB but that is not Tab itself is swallowed and
        ' replaced by a sent Tab, with "+" added for Shift.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then e.Handled = True : Funktionen.SendKeys(If(e.Shift = True, "+", "") & "{TAB}") : Exit Sub

        ' F10 closes the form only when the close button is visible and enabled.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then    'F10 als Tastaturersatz (z.B. Esc)
                e.Handled = True
                If cmdSchließen.Visible = True AndAlso cmdSchließen.Enabled = True Then cmdSchließen_Click(cmdSchließen, New EventArgs)
                Exit Sub
            ElseIf e.KeyCode = Keys.Down Then   ' Pfeil-Down
                If GridPunkte.ActiveRowIndex < GridPunkte.Rows.Count - 1 Then GridPunkte.ActiveRowIndex += 1
                e.Handled = True
            ElseIf e.KeyCode = Keys.Up Then    ' Pfeil-Up
                If GridPunkte.ActiveRowIndex > 0 Then GridPunkte.ActiveRowIndex -= 1
                e.Handled = True
            End If
        If e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then
            If GridPunkte.Rows.Count > 0 Then
                e.Handled = True
                ' Rows per visible page. Example: height 200, header 20 and row height 18 give 180
                ' / 18 = 10 rows per jump.
                Dim Sprungweite As Integer = CInt((GridPunkte.Height - GridPunkte.ColumnHeaderHeight) / GridPunkte.RowHeight)
                If e.KeyCode = Keys.PageDown Then
                    ' Jumps past the end land on the last row, and jumps before the start land on
                    ' row 0.
                    If GridPunkte.ActiveRowIndex + Sprungweite < GridPunkte.Rows.Count - 1 Then
                        GridPunkte.ActiveRowIndex += Sprungweite
                    Else
                        GridPunkte.ActiveRowIndex = GridPunkte.Rows.Count - 1
                    End If
                Else
                    If GridPunkte.ActiveRowIndex - Sprungweite > 0 Then
                        GridPunkte.ActiveRowIndex -= Sprungweite
                    Else
                        GridPunkte.ActiveRowIndex = 0
                    End If
                End If
            End If
        End If

        If e.KeyData = Keys.Home Then
            ' Inside a selected input field, Home and End are left to the field for cursor
            ' movement.
            If DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
            If GridPunkte.Rows.Count > 0 Then
                GridPunkte.EnsureVisible(0, 0)
                GridPunkte.ActivateCell(0, 0)
                e.Handled = True
            End If
        End If
        If e.KeyData = Keys.End Then
            If DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
            If GridPunkte.Rows.Count > 0 Then
                GridPunkte.EnsureVisible(GridPunkte.Rows.Count - 1, 0)
                GridPunkte.ActivateCell(GridPunkte.Rows.Count - 1, 0)
                e.Handled = True
            End If
            ' End is marked handled even when the grid has no rows.
            e.Handled = True
        End If
        If e.KeyData = Keys.Insert Then 'neuen Punkt anlegen
            e.Handled = True
            ' Nothing is passed as sender; neither button handler reads it.
            cmdHinzu_Click(Nothing, New EventArgs)
        End If
        If e.KeyData = Keys.Delete Then 'zu löschenden Punkt aus der Liste bestimmen
            e.Handled = True
            cmdLöschen_Click(Nothing, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Selects the row whose column 4 key equals PNR, which must include the "A " or "N " prefix.
    ''' The grid is first scrolled to row 0 so that EnsureVisible scrolls down to the target. An
    ''' empty or unknown key leaves row 0 active, and errors are written to the log file, not
    ''' raised.
    ''' </summary>
    Private Sub Selektiere_PNR(ByVal PNR As String)
        Try
            If GridPunkte.Rows.Count = 0 Then Exit Sub        'nicht nötig, da die Liste eh leer ist.
            GridPunkte.EnsureVisible(0, 0)                    'Scroll-Up, um möglichem Scroll-Down beim Suchen zu verhindern.
            GridPunkte.ActivateCell(0, 0)

            If PNR <> "" Then
                For intPNR As Integer = 0 To GridPunkte.Rows.Count - 1
                    If GridPunkte.Rows(intPNR).StringData(4) = PNR Then
                        GridPunkte.EnsureVisible(intPNR, 0)                'Scroll-Down auf den zuletzt bearbeiteten Punkt
                        GridPunkte.ActivateCell(intPNR, 0)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswahl der PNR '" & PNR & "'", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows from Punkte_für_Grid after applying the PNR search and the current
    ''' sort column, then reselects a row. The row to select is PNR_vorwählen prefixed with "A " or
    ''' "N " by PNR_vorwählen_ist_Altpunkt. When PNR_vorwählen is empty, it is the key of the row
    ''' active before the refill. Example: ("4711", False) selects "N 4711".
    ''' </summary>
    Private Sub Tabelle_füllen(Optional ByVal Fokus_Setzen As Boolean = True, Optional ByVal PNR_vorwählen As String = "", Optional ByVal PNR_vorwählen_ist_Altpunkt As Boolean = True)
        Dim PNR As String = PNR_vorwählen    'spezifische Zeile wählen
        If PNR = "" Then
            If GridPunkte.ActiveRowIndex >= 0 AndAlso GridPunkte.Rows.Count > 0 Then PNR = GridPunkte.Rows(GridPunkte.ActiveRowIndex).StringData(4)
        Else
            PNR = If(PNR_vorwählen_ist_Altpunkt, "A ", "N ") & PNR
        End If

        Cursor_Waitcursor()
        ' DoEvents lets the wait cursor appear before the rebuild starts.
        Application.DoEvents()

        GridPunkte.ScrollBars = ScrollBars.None     'bei den Filter vergrößern sich die Spalten, daher ist es erforderlich, die Scrollbars zuerst auf "None" zu setzen. Sonst wechseln ScrollBars ständig zwischen Vorhanden und nicht Vorhanden.
        ' Layout and init are suspended while all rows are replaced. The grid is disabled so it
        ' takes no input until EndInit has run.
        GridPunkte.BeginInit()
        GridPunkte.SuspendLayout()
        GridPunkte.Rows.Clear()
        GridPunkte.Enabled = False

        Dim Punkte_für_Grid_Anzeige As List(Of GridPunkt) = PNR_Suche_passende_Punkte(txtPNR_Suche.Text)   'Liste einmalig durchsuchen und nur die passenden GridPunkte suchen. Nicht bei JEDEM Punkte-Hinzufügen ins Grid die passenden Punkte erneut suchen

        Dim Tabelle_zum_Sortieren As New List(Of SortRow)  'Tabelle mit jeweils 2 Zeilen für den Fall, dass ein Punkt mit ALT UND NEU Lagen vorhanden ist.
        For intPunkt As Integer = 0 To Punkte_für_Grid_Anzeige.Count - 1
            Dim Punkt As GridPunkt = Punkte_für_Grid_Anzeige(intPunkt)

            'Alt-Lage
            If Not Punkt.Lage_ALT Is Nothing Then
                Dim SortRow As New SortRow
                ' Column 0 text. Column 4 always keeps the full PNR, so truncating the display
                ' never affects selection or lookups.
                Dim PNR_im_Grid As String = "A " & Punkt.PNR

                'variable PNR-Anzeige
                If ist_Hochformat_Bildschirm() Then
                    If Punkt.PNR.Length > 6 Then PNR_im_Grid = "A .." & Punkt.PNR.Substring(Punkt.PNR.Length - 4)
                Else
                    If _vorhandene_Fotos.Count > 0 Then
                        If Punkt.PNR.Length > 14 Then PNR_im_Grid = "A .." & Punkt.PNR.Substring(Punkt.PNR.Length - 12)
                    End If
                End If

                'GST bzw. DES anzeigen
                If GST_bzw_DES_in_Grid_anzeigen = True Then
                    If _DES_in_Grid_anzeigen = False Then
                        ' Columns: 0 display PNR, 1 Y and 2 X with three decimals, 3 GST or DES of
                        ' the Lage, 4 the key.
                        SortRow.Row = New Renvaren.Controls.SmartGrid.Row(New String() {PNR_im_Grid, Punkt.Lage_ALT.Y.ToString("0.000"), Punkt.Lage_ALT.X.ToString("0.000"), Punkt.Lage_ALT.ALKIS_Genauigkeitsstufe, "A " & Punkt.PNR})
                    Else
                        SortRow.Row = New Renvaren.Controls.SmartGrid.Row(New String() {PNR_im_Grid, Punkt.Lage_ALT.Y.ToString("0.000"), Punkt.Lage_ALT.X.ToString("0.000"), Punkt.Lage_ALT.ALKIS_Description, "A " & Punkt.PNR})
                    End If
                Else
                    ' LST mode shows the Lagestatus, with "*" when more than one matching ALT Lage
                    ' exists.
                    SortRow.Row = New Renvaren.Controls.SmartGrid.Row(New String() {PNR_im_Grid, Punkt.Lage_ALT.Y.ToString("0.000"), Punkt.Lage_ALT.X.ToString("0.000"), Punkt.Lage_ALT.Lagestatus & If(Punkt.ALT_hat_mehrere_LSTs = True, "*", ""), "A " & Punkt.PNR})
                End If
                SortRow.Punkt = Punkte_für_Grid_Anzeige(intPunkt)
                SortRow.ist_Alt = True
                ' Y and X are kept as Double so that sorting by columns 1 and 2 compares numbers;
                ' comparing the formatted strings would put "100.000" before "99.000".
                SortRow.Y = Punkt.Lage_ALT.Y
                SortRow.X = Punkt.Lage_ALT.X
                Tabelle_zum_Sortieren.Add(SortRow)
            End If

            'Neu-Lage
            If Not Punkt.Lage_NEU Is Nothing Then
                Dim SortRow As New SortRow
                Dim PNR_im_Grid As String = "N " & Punkt.PNR

                'variable PNR-Anzeige
                If ist_Hochformat_Bildschirm() Then
                    If Punkt.PNR.Length > 6 Then PNR_im_Grid = "N .." & Punkt.PNR.Substring(Punkt.PNR.Length - 4)
                Else
                    If _vorhandene_Fotos.Count > 0 AndAlso Punkt.PNR.Length > 14 Then PNR_im_Grid = "N .." & Punkt.PNR.Substring(Punkt.PNR.Length - 12)
                End If

                'GST bzw. DES anzeigen
                If GST_bzw_DES_in_Grid_anzeigen = True Then
                    If _DES_in_Grid_anzeigen = False Then
                        SortRow.Row = New Renvaren.Controls.SmartGrid.Row(New String() {PNR_im_Grid, Punkt.Lage_NEU.Y.ToString("0.000"), Punkt.Lage_NEU.X.ToString("0.000"), Punkt.Lage_NEU.ALKIS_Genauigkeitsstufe, "N " & Punkt.PNR})
                    Else
                        SortRow.Row = New Renvaren.Controls.SmartGrid.Row(New String() {PNR_im_Grid, Punkt.Lage_NEU.Y.ToString("0.000"), Punkt.Lage_NEU.X.ToString("0.000"), Punkt.Lage_NEU.ALKIS_Description, "N " & Punkt.PNR})
                    End If
                Else
                    SortRow.Row = New Renvaren.Controls.SmartGrid.Row(New String() {PNR_im_Grid, Punkt.Lage_NEU.Y.ToString("0.000"), Punkt.Lage_NEU.X.ToString("0.000"), Punkt.Lage_NEU.Lagestatus & If(Punkt.NEU_hat_mehrere_LSTs = True, "*", ""), "N " & Punkt.PNR})
                End If
                ' ist_Alt stays False for NEU rows; the pass after sorting uses it to put the ALT
                ' row first.
                SortRow.Punkt = Punkte_für_Grid_Anzeige(intPunkt)
                SortRow.Y = Punkt.Lage_NEU.Y
                SortRow.X = Punkt.Lage_NEU.X
                Tabelle_zum_Sortieren.Add(SortRow)
            End If

            Punkt = Nothing
        Next
        ' PNR_Suche_passende_Punkte returns a new list, so clearing it here leaves the cached grid
        ' lists intact.
        Punkte_für_Grid_Anzeige.Clear()
        Punkte_für_Grid_Anzeige.TrimExcess()

        ' Columns 1 and 2 sort numerically by Y and X, and column 3 sorts as strings. Column 0,
        ' column 4 or any other index sorts by PNR_für_Sortierung. Descending order swaps the
        ' lambda parameter names instead of negating the comparison.
        If _Sortierung_nach_SpaltenNr < 0 Then _Sortierung_nach_SpaltenNr = 0
        Select Case _Sortierung_nach_SpaltenNr
            Case 1
                If _Sortierung_aufsteigend = True Then
                    Tabelle_zum_Sortieren.Sort(Function(f1 As SortRow, f2 As SortRow) f1.Y.CompareTo(f2.Y))
                Else
                    Tabelle_zum_Sortieren.Sort(Function(f2 As SortRow, f1 As SortRow) f1.Y.CompareTo(f2.Y))
                End If
            Case 2
                If _Sortierung_aufsteigend = True Then
                    Tabelle_zum_Sortieren.Sort(Function(f1 As SortRow, f2 As SortRow) f1.X.CompareTo(f2.X))
                Else
                    Tabelle_zum_Sortieren.Sort(Function(f2 As SortRow, f1 As SortRow) f1.X.CompareTo(f2.X))
                End If
            Case 3
                If _Sortierung_aufsteigend = True Then
                    Tabelle_zum_Sortieren.Sort(Function(f1 As SortRow, f2 As SortRow) f1.Row.StringData(_Sortierung_nach_SpaltenNr).CompareTo(f2.Row.StringData(_Sortierung_nach_SpaltenNr)))
                Else
                    Tabelle_zum_Sortieren.Sort(Function(f2 As SortRow, f1 As SortRow) f1.Row.StringData(_Sortierung_nach_SpaltenNr).CompareTo(f2.Row.StringData(_Sortierung_nach_SpaltenNr)))
                End If
            Case Else
                If _Sortierung_aufsteigend = True Then
                    Tabelle_zum_Sortieren.Sort(Function(f1 As SortRow, f2 As SortRow) f1.Punkt.PNR_für_Sortierung.CompareTo(f2.Punkt.PNR_für_Sortierung))
                Else
                    Tabelle_zum_Sortieren.Sort(Function(f2 As SortRow, f1 As SortRow) f1.Punkt.PNR_für_Sortierung.CompareTo(f2.Punkt.PNR_für_Sortierung))
                End If
        End Select
        ' List.Sort is not stable, so the A and N rows of one point may come out in either order.
        ' Example: in [N 5, A 5, A 6] an N row is followed by the same PNR, so the pair is
        ' reversed to [A 5, N 5, A 6]. Only neighbouring rows are checked, and after a Y or X sort
        ' these may not belong together.
        If Tabelle_zum_Sortieren.Count > 1 Then
            For intZeile As Integer = 0 To Tabelle_zum_Sortieren.Count - 2
                If Tabelle_zum_Sortieren(intZeile).Punkt.PNR_für_Sortierung = Tabelle_zum_Sortieren(intZeile + 1).Punkt.PNR_für_Sortierung AndAlso Tabelle_zum_Sortieren(intZeile).ist_Alt = False Then
                    Tabelle_zum_Sortieren.Reverse(intZeile, 2) 'Sortierung immer "Alt-Punkt" vor "Neu-Punkt"
                End If
            Next
        End If

        For intPunkt As Integer = 0 To Tabelle_zum_Sortieren.Count - 1
            GridPunkte.Rows.Add(Tabelle_zum_Sortieren.Item(intPunkt).Row)
        Next
        Tabelle_zum_Sortieren.Clear()
        Tabelle_zum_Sortieren.TrimExcess()

        ' Selection happens before EndInit while the grid is still disabled; focus is set only
        ' afterwards.
        Selektiere_PNR(PNR)
        GridPunkte.EndInit()
        GridPunkte.ResumeLayout()
        GridPunkte.AutoResizeColumns()
        GridPunkte.Enabled = True                   'aktivieren (das Fokus-Setzen darf NICHT vor EndInit() erfolgen)

        If Fokus_Setzen = True Then
            GridPunkte.Focus()
            If GridPunkte.SelectedCell.RowIndex >= 0 Then GridPunkte.ActivateCell(GridPunkte.SelectedCell.RowIndex, GridPunkte.SelectedCell.ColumnIndex)  'SmartGrid hebt Zellen-Fokus ohne Grid-Fokus auf
        End If

        ' Updates the row label for the new row count; with no active row this shows position 0.
        Aktualisiere_Punktposition(GridPunkte.ActiveRowIndex + 1, GridPunkte.Rows.Count)
        ' Scrollbars, switched off during the rebuild, are restored: vertical only in landscape,
        ' both directions in portrait.
        GridPunkte.ScrollBars = ScrollBars.Vertical
        If ist_Hochformat_Bildschirm() = True Then GridPunkte.ScrollBars = ScrollBars.Both        'will man auf nem 240x320-Gerät alle Spalten sehen.

        Cursor_Default()
    End Sub

    ''' <summary>
    ''' Row to be sorted: the prepared grid row, its GridPunkt, whether it is the ALT row, and its
    ''' coordinates as numbers.
    ''' </summary>
    Private Class SortRow
        Public Row As Renvaren.Controls.SmartGrid.Row
        Public Punkt As GridPunkt
        Public ist_Alt As Boolean
        Public X As Double
        Public Y As Double
    End Class

    Private Function PNR_Suche_passende_Punkte(ByVal PNR As String) As List(Of GridPunkt)  'die PNR-Liste durchsuchen und entsprechend des Suchstrings einen eingeschränkten Punktebestand zurückgeben.
        Dim Punkte_für_Grid_Anzeige As New List(Of GridPunkt)

        ' The search text is trimmed. An empty text returns a copy of the whole source list, so
        ' callers may clear the result.
        PNR = PNR.Trim
        If PNR = "" Then 'leerer Suchstring
            Punkte_für_Grid_Anzeige.AddRange(Punkte_für_Grid) 'einfach die vollständige Liste zurück geben
        Else
            ' Right-hand search matches a PNR that ends with the text. For a PNR containing ".",
            ' it also matches when the part before the first "." ends with the text, and the text
            ' "." alone matches every PNR with a dot. Example: "34" matches "1234" and "1234.5"
            ' but not "3400". Left-hand search is a plain StartsWith.
            If Not Suchrichtung_von_links Then                           'Ende suchen
                For intPunkt As Integer = 0 To Punkte_für_Grid.Count - 1
                    Dim Punkt As GridPunkt = Punkte_für_Grid(intPunkt)
                    If Punkt.PNR.EndsWith(PNR) OrElse (Punkt.PNR.Contains(".") AndAlso (PNR = "." OrElse Punkt.PNR.Substring(0, Punkt.PNR.IndexOf(".")).EndsWith(PNR))) Then
                        Punkte_für_Grid_Anzeige.Add(Punkte_für_Grid(intPunkt))
                    End If
                    Punkt = Nothing
                Next
            Else                                                          'Start suchen 
                For intPunkt As Integer = 0 To Punkte_für_Grid.Count - 1
                    If Punkte_für_Grid(intPunkt).PNR.StartsWith(PNR) Then Punkte_für_Grid_Anzeige.Add(Punkte_für_Grid(intPunkt))
                Next
            End If
        End If

        Return Punkte_für_Grid_Anzeige
    End Function

    ''' <summary>
    ''' Opens frmPunktbearbeitung either on the selected row or for a new point, then refreshes the
    ''' lists and the grid if anything changed. In filter mode the dialog gets a copy of
    ''' Filter_Punkte narrowed to the filter's point kind; otherwise it gets
    ''' _Punkte_Liste_nur_mit_aktuellen_LSTs.
    ''' </summary>
    Private Sub Init_frmPunktbearbeitung(ByVal neuen_Punkt_hinzufügen As Boolean)
        If myfrmPunktBearbeitung Is Nothing Then myfrmPunktBearbeitung = New frmPunktbearbeitung

        If GridPunkte.ActiveRowIndex >= 0 Then
            Dim PNR As String = GridPunkte.Rows(GridPunkte.ActiveRowIndex).StringData(4).Substring(1).Trim    'bei Neupunkten gibt es zu der selben PNR einen Alt- und Neupunkt => daher indiziert die reine PNR nicht eindeutig.
            myfrmPunktBearbeitung.Springe_zu_PNR = PNR
            ' Example: key "N 4711" gives Springe_zu_PNR "4711" with Springe_zu_PNR_ist_Altpunkt
            ' False.
            myfrmPunktBearbeitung.Springe_zu_PNR_ist_Altpunkt = GridPunkte.Rows(GridPunkte.ActiveRowIndex).StringData(4).Substring(0, 1) = "A"
        ElseIf Not neuen_Punkt_hinzufügen Then
            Exit Sub
        End If

        Cursor_Waitcursor()
        Application.DoEvents()

        Dim Punkteliste As List(Of Punkt) = Nothing
        If Filter_Modus = True Then 'da nur Auszüge vorliegen, muss die Filter-Punkteliste geholt werden.
            Punkteliste = New List(Of Punkt)
            ' Copied into a new list because Punktliste_filtern_nach_ALT_NEU removes entries from
            ' the list it receives, which would otherwise shorten Filter_Punkte.
            Punkteliste.AddRange(Filter_Punkte)
            If Not Letzter_Ausgeführter_Filter Is Nothing Then
                Punkteliste = Punktliste_filtern_nach_ALT_NEU(Punkteliste, Letzter_Ausgeführter_Filter.PunktArt)
            End If
        End If

        If neuen_Punkt_hinzufügen = False Then
            myfrmPunktBearbeitung.ReInit(Nothing, 0, If(Filter_Modus = True, Punkteliste, _Punkte_Liste_nur_mit_aktuellen_LSTs), False, False)
        Else
            Dim Punkt As New Punkt
            Punkt.Lagen(0).ist_Alt_Lage = True
            Punkt.Lagen(0).Lagestatus = Parameter.LST
            myfrmPunktBearbeitung.ReInit(Punkt, 0, If(Filter_Modus = True, Punkteliste, _Punkte_Liste_nur_mit_aktuellen_LSTs), True, True)    'als LST wird die aktive LST aus dem Hauptmodul vorbelegt
        End If
        Cursor_Default()

        Dim Neu_hinzugefügter_Punkt As Punkt = Nothing          'falls Neupunkt angelegt worden ist
        ' Only an OK result when adding produces a new point. That point is handed to
        ' Punkt_Global_aktualisieren before the lists are rebuilt.
        If myfrmPunktBearbeitung.ShowDialog = DialogResult.OK Then
            If neuen_Punkt_hinzufügen = True Then
                Neu_hinzugefügter_Punkt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog()
                If Not Neu_hinzugefügter_Punkt Is Nothing Then Punkt_Global_aktualisieren(Neu_hinzugefügter_Punkt, False, False, -1)
            End If
        End If

        '   Die aktuellen Punkte in die Grid-Liste aufnehmen
        If myfrmPunktBearbeitung.Punkte_wurden_bearbeitet OrElse Not Neu_hinzugefügter_Punkt Is Nothing Then
            '   PNR-Liste auffrischen
            Punkte_Liste_nur_mit_aktuellen_LSTs_erstellen()
            ' Rebuilding from the global data picks up changed LSTs, positions and new points.
            Punkte_Liste_zu_Grid_Liste(_Punkte_Liste_nur_mit_aktuellen_LSTs, _Punkte_für_Grid_aktuelle_LSTs, True, Punktfilter.mögliche_PunktArten.Neu_und_Alt)

            '   Wenn ein Filter vorhanden ist, soll der Filter NEU ausgeführt werden!
            If Filter_Modus AndAlso Not Letzter_Ausgeführter_Filter Is Nothing Then
                ' The filter is run again through the database layer, because edits can change
                ' which points match it.
                Filter_Punkte = Globale_Objekte.SQL_Datenbankzugriff.getPunkte(Letzter_Ausgeführter_Filter, Nothing)
                Punkteliste = New List(Of Punkt)
                Punkteliste.AddRange(Filter_Punkte)
                Punkteliste = Punktliste_filtern_nach_ALT_NEU(Punkteliste, Letzter_Ausgeführter_Filter.PunktArt)

                Punkte_Liste_zu_Grid_Liste(Punkteliste, _Punkte_für_Grid_Filter, Letzter_Ausgeführter_Filter.nur_aktuelle_LSTs, Letzter_Ausgeführter_Filter.PunktArt)
            End If

            ' A new point is selected as an ALT row, matching the ALT Lage it was created with.
            If Neu_hinzugefügter_Punkt Is Nothing Then
                Tabelle_füllen(True, myfrmPunktBearbeitung.zuletzt_angezeigte_PNR, myfrmPunktBearbeitung.zuletzt_angezeigte_PNR_ist_Altpunkt)
            Else
                Tabelle_füllen(True, Neu_hinzugefügter_Punkt.Punktnummer, True)
            End If
        Else 'damit der selektierte Punkt wieder den Fokus erhält, so wie er vorher war.
            Selektiere_PNR((If(myfrmPunktBearbeitung.zuletzt_angezeigte_PNR_ist_Altpunkt = True, "A ", "N ")) & myfrmPunktBearbeitung.zuletzt_angezeigte_PNR)
        End If

        ' The dialog is disposed after each use, so the next call creates a new instance.
        myfrmPunktBearbeitung.Dispose()
        myfrmPunktBearbeitung = Nothing
    End Sub

    Private Sub Gewählten_Punkt_bearbeiten()
        Init_frmPunktbearbeitung(False)
    End Sub

    ''' <summary>
    ''' For Neu_und_Alt, returns the list unchanged. Otherwise it removes, in place, each point
    ''' whose Punktnummer is not the PNR of some entry in _Punkte_für_Grid_Filter, and returns the
    ''' same list object. The result therefore depends on that grid list being built for the current
    ''' filter.
    ''' </summary>
    Private Function Punktliste_filtern_nach_ALT_NEU(ByVal Punktliste As List(Of Punkt), ByVal PunktArt As Punktfilter.mögliche_PunktArten) As List(Of Punkt)
        If PunktArt = Punktfilter.mögliche_PunktArten.Neu_und_Alt Then
            Return Punktliste
        Else
            Dim Punkteliste_nur_Neu_oder_Alt As List(Of Punkt) = Punktliste
            If Punktliste.Count > 0 Then
                For intPunkt As Integer = Punktliste.Count - 1 To 0 Step -1     'beim Löschen der Datensätze müssen die Zeilen abwärts durchsucht werden
                    Dim Punktnummer_darf_aufgenommen_werden As Boolean = False
                    For intGridPunkt As Integer = 0 To _Punkte_für_Grid_Filter.Count - 1
                        If _Punkte_für_Grid_Filter(intGridPunkt).PNR = Punktliste(intPunkt).Punktnummer Then
                            Punktnummer_darf_aufgenommen_werden = True
                            Exit For
                        End If
                    Next
                    If Punktnummer_darf_aufgenommen_werden = False Then Punktliste.RemoveAt(intPunkt)
                Next
            End If
            Return Punkteliste_nur_Neu_oder_Alt
        End If
    End Function

    ''' <summary>
    ''' Shows the filter dialog. After OK, filter mode is on when Letzter_Ausgeführter_Filter exists
    ''' and is not empty; Cancel leaves the mode as it was. In filter mode the search text is
    ''' cleared, and the filter grid list is built from Filter_Punkte with the filter's LST and
    ''' point-kind settings.
    ''' </summary>
    Private Sub cmdFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilter.Click
        Form_Dispose_x86(myfrmFilter)
        If myfrmFilter Is Nothing Then myfrmFilter = New frmFilter
        If myfrmFilter.ShowDialog = DialogResult.OK Then
            If Not Letzter_Ausgeführter_Filter Is Nothing Then
                If Letzter_Ausgeführter_Filter.istFilterLeer() Then
                    Filter_Modus = False
                Else
                    Filter_Modus = True
                End If
            Else
                Filter_Modus = False
            End If
        End If
        Form_Dispose_x86(myfrmPunktmatrix) 'die Punktmatrix löschen, um den Filter neu anzuwenden

        If Filter_Modus = True Then
            txtPNR_Suche.Text = String.Empty
            Punkte_Liste_zu_Grid_Liste(Filter_Punkte, _Punkte_für_Grid_Filter, Letzter_Ausgeführter_Filter.nur_aktuelle_LSTs, Letzter_Ausgeführter_Filter.PunktArt)
        End If

        'auch im Falle des Abbruchs neu durchführen, da die Punkte global aktualisiert sind und nun andere Punkte_IDs existieren können.
        Tabelle_füllen(True, "", True)
    End Sub

    Private Sub cmdSchließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchließen.Click
        Me.Close()
    End Sub

    Private ReadOnly Property Kamera_Image As Bitmap    'die Kamera nur 1x zeichnen. Nach dem ersten Aufruf wird das Bitmap zurückgegeben
        Get
            If _Kamera_Image Is Nothing Then
                ' The icon edge is 16 pixels times the whole part of Skalierungsfaktor_Y: a factor
                ' of 1.0 gives 16, and 2.5 gives 32.
                _Kamera_Image = New Bitmap(CInt(16 * Math.Floor(Skalierungsfaktor_Y)), CInt(16 * Math.Floor(Skalierungsfaktor_Y)))
                Using g As Graphics = Graphics.FromImage(_Kamera_Image)
                    Graphics_HighQuality_Einstellungen_setzen(g, True)
                    g.DrawImage(My.Resources.Camera, 0, 0, _Kamera_Image.Width, _Kamera_Image.Height)
                End Using
            End If
            Return _Kamera_Image
        End Get
    End Property

    Private ReadOnly Property Leer_Image As Bitmap 'das leere Bild nur 1x zeichnen. Nach dem ersten Aufruf wird das Bitmap zurückgegeben
        Get
            If _Leer_Image Is Nothing Then
                ' Same size as the camera icon; CustomizeCell gives every column-0 cell one of the
                ' two images.
                _Leer_Image = New Bitmap(CInt(16 * Math.Floor(Skalierungsfaktor_Y)), CInt(16 * Math.Floor(Skalierungsfaktor_Y)))
                Using g As Graphics = Graphics.FromImage(_Leer_Image)
                    Graphics_HighQuality_Einstellungen_setzen(g, True)
                    g.Clear(Color.Transparent)
                End Using
            End If
            Return _Leer_Image
        End Get
    End Property

    ''' <summary>
    ''' Opens the photo dialog when column 0 is clicked in the icon area, taken as
    ''' Control.MousePosition.X smaller than RowHeight. The focus pull is paused while the dialog is
    ''' open and restored in Finally, also after an error. Errors outside the dialog are only
    ''' logged.
    ''' </summary>
    Private Sub GridPunkte_CellClick(ByVal sender As Object, ByVal e As Renvaren.Controls.SmartGrid.CellEventArgs) Handles GridPunkte.CellClick
        Try
            If Not e.Cell Is Nothing AndAlso e.Cell.RowIndex >= 0 AndAlso e.Cell.ColumnIndex = 0 Then
                'Bereich der Kamera: Wenn Klick in diesem Bereich, dann Fotoanzeige triggern
                If Control.MousePosition.X < GridPunkte.RowHeight Then
                    ' The leading "A" or "N" is stripped before the lookup. CustomizeCell uses the
                    ' same key rule, so the icon shown and the click agree.
                    Dim PNR As String = e.Cell.Row.StringData(4).Substring(1).Trim
                    ' Rows without photos ignore the click.
                    If Not _vorhandene_Fotos.ContainsKey(PNR) Then Exit Sub

                    Try
                        _PNR_Fokus_aktiv = False
                        Fotodialog_anzeigen(_vorhandene_Fotos(PNR), PNR, True, False)
                    Catch ex As Exception
                        Fehlerdialog(ex, "Fehler bei der Anzeige des Foto-Dialogs!")
                    Finally
                        _PNR_Fokus_aktiv = True
                        Fokus_PNR()
                    End Try
                End If
            End If

        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Allgemeiner Fehler in 'CellClick'.", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each painted cell. Unselected N rows get Style_Neupunkt and all others Style1. In
    ''' GST or DES mode, column 3 gets its colour from Farbe_zu_GST or Farbe_zu_DES, and column 0
    ''' gets the camera icon or the empty icon.
    ''' </summary>
    Private Sub GridPunkte_CustomizeCell(ByVal sender As Object, ByVal e As Renvaren.Controls.SmartGrid.CustomizeCellEventArgs) Handles GridPunkte.CustomizeCell
        If Not e.Cell Is Nothing AndAlso e.Cell.RowIndex >= 0 Then

            'Style für NeuPunkte setzen.
            If e.Cell.Selected = False AndAlso e.Cell.Row.StringData(4).StartsWith("N") Then
                e.Cell.Style = Style_Neupunkt
            Else
                e.Cell.Style = Style1
            End If

            'Individuelle GST-Farbgebung durchführen
            If GST_bzw_DES_in_Grid_anzeigen = True AndAlso e.Cell.ColumnIndex = 3 Then
                Dim GSTFarbe As Color
                If _DES_in_Grid_anzeigen = False Then
                    GSTFarbe = Farbe_zu_GST(e.Cell.Text)
                Else
                    GSTFarbe = Farbe_zu_DES(e.Cell.Text)
                End If
                If Not GSTFarbe.IsEmpty Then
                    ' The colour goes into a copy of the style, so Style1 and Style_Neupunkt,
                    ' which all cells share, stay unchanged. An empty colour keeps the plain
                    ' style.
                    Dim CellStyle As New Renvaren.Controls.SmartGrid.Style(e.Cell.Style)
                    CellStyle.BackColor = GSTFarbe
                    CellStyle.ForeColor = Color.Black
                    e.Cell.Style = CellStyle
                End If
                '"Kamera zeichnen bei Fotos vorhanden"
            ElseIf e.Cell.ColumnIndex = 0 Then
                Dim PNR As String = e.Cell.Row.StringData(4).Substring(1).Trim
                If _vorhandene_Fotos.ContainsKey(PNR) Then e.Cell.Image = Kamera_Image Else e.Cell.Image = Leer_Image
            End If
        End If
    End Sub

    Private Sub txtPNR_Suche_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_Suche.Changed
        ' Every change of the search text refills the grid without moving the focus, so typing can
        ' continue.
        Tabelle_füllen(False)
    End Sub

    Private Sub GridPunkte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridPunkte.DoubleClick
        If GridPunkte.ActiveRowIndex >= 0 Then Gewählten_Punkt_bearbeiten()
    End Sub

    ''' <summary>
    ''' Sort state kept across refills: the column index from the last header click, and the
    ''' direction. Tabelle_füllen treats negative values as column 0.
    ''' </summary>
    Dim _Sortierung_nach_SpaltenNr As Integer = 0
    Dim _Sortierung_aufsteigend As Boolean = True

    ''' <summary>
    ''' Clicking the current sort column flips the direction, and another column starts ascending.
    ''' The row to keep is read from _Letzter_RowIndex, the active row before the latest selection
    ''' change. If that index is invalid, the Catch leaves PNR empty and Tabelle_füllen falls back
    ''' to the active row.
    ''' </summary>
    Private Sub GridPunkte_HeaderClick(ByVal sender As Object, ByVal e As Renvaren.Controls.SmartGrid.CellEventArgs) Handles GridPunkte.HeaderClick
        If e.Cell Is Nothing Then Exit Sub      'eine anklickbare Zelle sollte immer eine Cell sein

        If _Sortierung_nach_SpaltenNr <> e.Cell.ColumnIndex Then
            _Sortierung_nach_SpaltenNr = e.Cell.ColumnIndex
            _Sortierung_aufsteigend = True
        Else
            _Sortierung_aufsteigend = Not _Sortierung_aufsteigend
        End If

        'Punkt, der aktuell selektiert ist, nicht vergessen
        Dim PNR As String = ""
        Dim istAltfunkt As Boolean
        Try
            PNR = GridPunkte.Rows(_Letzter_RowIndex).StringData(4).Substring(1).Trim
            istAltfunkt = GridPunkte.Rows(_Letzter_RowIndex).StringData(4).StartsWith("A")
        Catch
        End Try
        Tabelle_füllen(True, PNR, istAltfunkt)
    End Sub

    Private Sub GridPunkte_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridPunkte.SelectionChanged
        Aktualisiere_Punktposition(GridPunkte.ActiveRowIndex + 1, GridPunkte.Rows.Count)
    End Sub

    ''' <summary>
    ''' Set by SelectionChanging before each selection change and read by HeaderClick.
    ''' </summary>
    Private _Letzter_RowIndex As Integer
    Private Sub GridPunkte_SelectionChanging(ByVal sender As Object, ByVal e As Renvaren.Controls.SmartGrid.SelectionChangingEventArgs) Handles GridPunkte.SelectionChanging
        _Letzter_RowIndex = GridPunkte.ActiveRowIndex
    End Sub

    Private Sub txtPNR_Suche_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_Suche.GotFocus
        ' Places the caret at the end of existing text so further digits are appended.
        If txtPNR_Suche.Text.Length > 0 Then txtPNR_Suche.SelectionStart = txtPNR_Suche.Text.Length     'Cursor springt auf das Textende
    End Sub

    Private Sub txtPNR_Suche_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_Suche.LostFocus
        ' When the search field loses focus, Fokus_PNR pulls it back unless that is paused.
        Fokus_PNR()
    End Sub

    Private Sub DetailView1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailView1.LostFocus
        ' The same focus pull applies when the whole detail view loses focus.
        Fokus_PNR()
    End Sub

    ''' <summary>
    ''' Puts the caret into the search field, but not while _PNR_Fokus_aktiv is False or the
    ''' on-screen keyboard is shown.
    ''' </summary>
    Private Sub Fokus_PNR() 'Fokus auf PNR setzen
        If _PNR_Fokus_aktiv = True AndAlso Bildschirmtastatur_wird_angezeigt = False Then
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_Suche
            txtPNR_Suche.SetFocus()
        End If
    End Sub

    Private Sub cmdHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzu.Click
        Init_frmPunktbearbeitung(True)
    End Sub

    ''' <summary>
    ''' Deletes the selected row's point, or in filter mode optionally all points in the grid. A
    ''' single row removes the whole point when the grid shows only one row for its PNR; otherwise
    ''' it removes just the Lagen and Höhen of that row's kind. The change goes to the stored data,
    ''' Filter_Punkte, Punkte, the cached grid list and the current-LST list. The grid row is then
    ''' removed without a refill.
    ''' </summary>
    Private Sub cmdLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLöschen.Click
        If Not GridPunkte.ActiveRowIndex >= 0 Then Exit Sub

        Dim Löschen_Bestätigung As MsgBoxResult
        Dim Aktueller_RowIndex_vor_dem_Löschen As Integer = GridPunkte.ActiveRowIndex

        Dim PNR As String = GridPunkte.Rows(GridPunkte.ActiveRowIndex).StringData(4).Substring(1).Trim
        Dim istAltfunkt As Boolean = GridPunkte.Rows(GridPunkte.ActiveRowIndex).StringData(4).Substring(0, 1) = "A"

        'Punkt ermitteln
        Dim Punkt_löschen As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
        Dim Gesamten_Punkt_löschen As Boolean = False

        ' A simple OK/Cancel question is asked outside filter mode, or when only one point or one
        ' row remains. Otherwise the user chooses between this point, all points in the filter,
        ' and cancel.
        If _Filter_Modus = False OrElse Filter_Punkte.Count = 1 OrElse GridPunkte.Rows.Count = 1 Then  'Hier nur eine Zeile löschen (Alt- ODER Neupunkt)
            Löschen_Bestätigung = Messagebox_mit_Standardbuttons_anzeigen("Punkt " & PNR & If(istAltfunkt = False, " (Neupunkt)", "") & " löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        Else 'Filter ist aktiv
            ' The loop returns to the choice only when the "all points" check is answered No. Yes
            ' confirms deleting all, while Cancel or any other choice leaves Löschen_Bestätigung
            ' not Ok.
            Do
                Select Case Messagebox_mit_Auswahlliste_anzeigen("Punkt " & PNR & If(istAltfunkt = False, " (Neupunkt)", "") & Environment.NewLine & Environment.NewLine & " ODER " & Environment.NewLine & Environment.NewLine & "alle Punkte im Filter (" & GridPunkte.Rows.Count & " Punkte) löschen?", 2, New String() {"Punkt " & PNR & If(istAltfunkt = False, " (Neupunkt)", ""), "alle Punkte im Filter", "Abbrechen"}, -1)
                    Case Is = 0        'einzelnen Punkt löschen
                        Löschen_Bestätigung = MsgBoxResult.Ok
                        Exit Do
                    Case Is = 1
                        Löschen_Bestätigung = Messagebox_mit_Standardbuttons_anzeigen("Wirklich alle Punkte im Filter (" & GridPunkte.Rows.Count & " Punkte) löschen?", MessageBoxButtons.YesNoCancel, MessageBoxDefaultButton.Button3, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))
                        If Löschen_Bestätigung = MsgBoxResult.No Then   'Auswahl erneut anzeigen
                            Continue Do
                        ElseIf Löschen_Bestätigung = MsgBoxResult.Yes Then
                            Löschen_Bestätigung = MsgBoxResult.Ok
                            Gesamten_Punkt_löschen = True
                            Exit Do
                        End If
                        Exit Do
                    Case Is = 2
                        Löschen_Bestätigung = MsgBoxResult.Cancel
                        Exit Do
                    Case Else
                        Exit Do
                End Select

            Loop
        End If

        If Löschen_Bestätigung = MsgBoxResult.Ok Then

            'einzelnen Punkt löschen. Möglich bei alten und NEU Punkten
            If Gesamten_Punkt_löschen = False Then
                ' Decided from the grid rows through Punkt_als_ALT_und_NEU_Punkt_vorhanden: two
                ' rows with this PNR mean that both an A row and an N row are shown.
                Dim ALT_und_NEU_vorhanden As Boolean = Punkt_als_ALT_und_NEU_Punkt_vorhanden(PNR)
                If ALT_und_NEU_vorhanden = False Then   'den gesamten Punkt löschen
                    Punkt_löschen.Löschen()
                Else
                    ' Löschen is called on each Lage and Höhe of the row's kind; the in-memory
                    ' lists below are trimmed separately.
                    For intLage As Integer = 0 To Punkt_löschen.Lagen.Count - 1
                        If istAltfunkt = True Then 'ALT-Lagen löschen
                            If Punkt_löschen.Lagen(intLage).ist_Alt_Lage = True Then Punkt_löschen.Lagen(intLage).Löschen()
                        Else 'NEU-Lagen löschen
                            If Punkt_löschen.Lagen(intLage).ist_Alt_Lage = False Then Punkt_löschen.Lagen(intLage).Löschen()
                        End If
                    Next
                    For intHöhe As Integer = 0 To Punkt_löschen.Höhen.Count - 1
                        If istAltfunkt = True Then 'ALT-Höhen löschen
                            If Punkt_löschen.Höhen(intHöhe).ist_Alt_Höhe = True Then Punkt_löschen.Höhen(intHöhe).Löschen()
                        Else 'NEU-Höhen löschen
                            If Punkt_löschen.Höhen(intHöhe).ist_Alt_Höhe = False Then Punkt_löschen.Höhen(intHöhe).Löschen()
                        End If
                    Next
                End If

                'gelöschten Punkt auch aus der Filter_Punkte-Liste nehmen, ansonsten ist die Punktanzahl anders
                If _Filter_Modus = True Then
                    If Filter_Punkte.Count = 0 Then Exit Sub
                    If Punkt_löschen.ID > 0 Then
                        For i As Integer = 0 To Filter_Punkte.Count - 1
                            If Filter_Punkte(i).ID = Punkt_löschen.ID Then
                                If ALT_und_NEU_vorhanden = False Then
                                    Filter_Punkte.RemoveAt(i)
                                Else    'nur die Lagen und Höhen der gewählten Art entfernen
                                    If Filter_Punkte(i).Lagen.Count > 0 Then
                                        For intLage As Integer = Filter_Punkte(i).Lagen.Count - 1 To 0 Step -1
                                            If istAltfunkt = True Then 'ALT-Lage löschen
                                                If Filter_Punkte(i).Lagen(intLage).ist_Alt_Lage = True Then Filter_Punkte(i).Lagen.RemoveAt(intLage)
                                            Else 'NEU-Lage löschen
                                                If Filter_Punkte(i).Lagen(intLage).ist_Alt_Lage = False Then Filter_Punkte(i).Lagen.RemoveAt(intLage)
                                            End If
                                        Next
                                    End If
                                    If Filter_Punkte(i).Höhen.Count > 0 Then
                                        For intHöhe As Integer = Filter_Punkte(i).Höhen.Count - 1 To 0 Step -1
                                            If istAltfunkt = True Then 'ALT-Höhe löschen
                                                If Filter_Punkte(i).Höhen(intHöhe).ist_Alt_Höhe = True Then Filter_Punkte(i).Höhen.RemoveAt(intHöhe)
                                            Else 'NEU-Höhe löschen
                                                If Filter_Punkte(i).Höhen(intHöhe).ist_Alt_Höhe = False Then Filter_Punkte(i).Höhen.RemoveAt(intHöhe)
                                            End If
                                        Next
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                End If

                If Punkte.Count = 0 Then Exit Sub
                ' Same update on the global Punkte; the ID > 0 check limits it to points with a
                ' positive ID.
                If Punkt_löschen.ID > 0 Then
                    For i As Integer = 0 To Punkte.Count - 1
                        If Punkte(i).ID = Punkt_löschen.ID Then
                            If ALT_und_NEU_vorhanden = False Then
                                Punkte.RemoveAt(i)
                            Else    'nur die Lagen und Höhen der gewählten Art entfernen
                                If Punkte(i).Lagen.Count > 0 Then
                                    For intLage As Integer = Punkte(i).Lagen.Count - 1 To 0 Step -1
                                        If istAltfunkt = True Then 'ALT-Lage löschen
                                            If Punkte(i).Lagen(intLage).ist_Alt_Lage = True Then Punkte(i).Lagen.RemoveAt(intLage)
                                        Else 'NEU-Lage löschen
                                            If Punkte(i).Lagen(intLage).ist_Alt_Lage = False Then Punkte(i).Lagen.RemoveAt(intLage)
                                        End If
                                    Next
                                End If
                                If Punkte(i).Höhen.Count > 0 Then
                                    For intHöhe As Integer = Punkte(i).Höhen.Count - 1 To 0 Step -1
                                        If istAltfunkt = True Then 'ALT-Höhe löschen
                                            If Punkte(i).Höhen(intHöhe).ist_Alt_Höhe = True Then Punkte(i).Höhen.RemoveAt(intHöhe)
                                        Else 'NEU-Höhe löschen
                                            If Punkte(i).Höhen(intHöhe).ist_Alt_Höhe = False Then Punkte(i).Höhen.RemoveAt(intHöhe)
                                        End If
                                    Next
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If

                'gelöschte Punkte aus den Grid-Listen entfernen
                For intRowIndex As Integer = 0 To Punkte_für_Grid.Count - 1
                    If Punkte_für_Grid(intRowIndex).PunktID = Punkt_löschen.ID Then
                        If ALT_und_NEU_vorhanden = True Then
                            If istAltfunkt = True Then
                                Punkte_für_Grid(intRowIndex).Lage_ALT = Nothing
                            Else
                                Punkte_für_Grid(intRowIndex).Lage_NEU = Nothing
                            End If
                        Else        'nur Alt oder nur Neupunkt vorhanden: komplette Zeile aus der Liste löschen
                            Punkte_für_Grid.RemoveAt(intRowIndex)
                        End If
                        Exit For
                    End If
                Next

                'jetzt auch die Liste mit den aktuellen LSTs aktualisieren
                For intRowIndex As Integer = 0 To _Punkte_Liste_nur_mit_aktuellen_LSTs.Count - 1
                    If _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).ID = Punkt_löschen.ID Then
                        If ALT_und_NEU_vorhanden = True Then
                            If _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Lagen.Count > 0 Then
                                For intLage As Integer = _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Lagen.Count - 1 To 0 Step -1
                                    ' ist_Alt_Lage = istAltfunkt selects exactly the Lagen, and
                                    ' below the Höhen, of the deleted row's kind.
                                    If _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Lagen(intLage).ist_Alt_Lage = istAltfunkt Then _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Lagen.RemoveAt(intLage)
                                Next
                            End If
                            If _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Höhen.Count > 0 Then
                                For intHöhe As Integer = _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Höhen.Count - 1 To 0 Step -1
                                    If _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Höhen(intHöhe).ist_Alt_Höhe = istAltfunkt Then _Punkte_Liste_nur_mit_aktuellen_LSTs(intRowIndex).Höhen.RemoveAt(intHöhe)
                                Next
                            End If
                        Else        'nur diesen Punkt löschen 
                            _Punkte_Liste_nur_mit_aktuellen_LSTs.RemoveAt(intRowIndex)
                        End If
                        Exit For
                    End If
                Next

                ' In filter mode the patch above went to the filter list, so the unfiltered grid
                ' list is rebuilt from the updated current-LST list.
                If _Filter_Modus = True Then Punkte_Liste_zu_Grid_Liste(_Punkte_Liste_nur_mit_aktuellen_LSTs, _Punkte_für_Grid_aktuelle_LSTs, True, Punktfilter.mögliche_PunktArten.Neu_und_Alt)

                ' Keeps the selection at the same index. Example: deleting the last of 6 rows
                ' (index 5) leaves 5 rows, so row 4 becomes active. Deleting the only row resets
                ' the label to 0.
                GridPunkte.Rows.RemoveAt(Aktueller_RowIndex_vor_dem_Löschen)
                If GridPunkte.Rows.Count > Aktueller_RowIndex_vor_dem_Löschen Then
                    GridPunkte.ActivateCell(Aktueller_RowIndex_vor_dem_Löschen, 0)
                ElseIf GridPunkte.Rows.Count > 0 Then
                    GridPunkte.ActivateCell(GridPunkte.Rows.Count - 1, 0)
                Else 'alle Zeilen in der Punktübersicht gelöscht
                    Aktualisiere_Punktposition(0, 0)
                End If

            Else    'alle Punkte im Filter löschen
                ' From 100 filter points on, a progress display is shown and advanced every 25
                ' deleted rows.
                Dim Viele_Punkte_im_Filter As Boolean = (Filter_Punkte.Count >= 100)              'wegen Ausgabe "Bitte Warten"
                Dim Fortschrittsanzeige As ctrlBitteWarten = Nothing
                Dim Fortschrittzähler As Integer
                If Viele_Punkte_im_Filter = True Then
                    Fortschrittsanzeige = New ctrlBitteWarten
                    Fortschrittsanzeige.Starten(Me, GridPunkte.Rows.Count, "", "lösche " & GridPunkte.Rows.Count & " Punkte", False, False)
                End If
                Cursor_Waitcursor()
                Me.Enabled = False
                Application.DoEvents()

                Dim gelöschte_Punkte As Integer = 0

                ' Each grid row is matched to a global point by Punktnummer. When that point still
                ' has both ALT and NEU Lagen, only the row's kind is deleted and removed;
                ' otherwise the whole point is deleted and removed from Punkte. Example: for rows
                ' "A 7" and "N 7", the first removes the ALT Lagen, so at the second only NEU
                ' Lagen remain and point 7 is deleted as a whole.
                For intGridPunkt As Integer = 0 To GridPunkte.Rows.Count - 1
                    For intPunkt As Integer = 0 To Punkte.Count - 1
                        If Punkte(intPunkt).Punktnummer = GridPunkte.Rows(intGridPunkt).StringData(4).Substring(1).Trim Then
                            'Sind Alt- und Neu-Lagen vorhanden, dann nur die Lagen der Zeilenart löschen.
                            Dim Punkt_als_Alt_und_NEU_Lagen_bekannt As Boolean = False
                            Dim Punkt_als_Alt_und_NEU_Lagen_im_Filter_vorhanden As Boolean = False
                            ' The first flag is set by any ALT Lage, the second by any NEU Lage.
                            For intLage As Integer = 0 To Punkte(intPunkt).Lagen.Count - 1
                                If Punkte(intPunkt).Lagen(intLage).ist_Alt_Lage = True Then
                                    Punkt_als_Alt_und_NEU_Lagen_bekannt = True
                                Else
                                    Punkt_als_Alt_und_NEU_Lagen_im_Filter_vorhanden = True
                                End If
                            Next
                            If Punkt_als_Alt_und_NEU_Lagen_bekannt = True AndAlso Punkt_als_Alt_und_NEU_Lagen_im_Filter_vorhanden Then
                                Dim istAltpunkt_Zeile As Boolean = GridPunkte.Rows(intGridPunkt).StringData(4).Substring(0, 1) = "A"

                                If Punkte(intPunkt).Lagen.Count > 0 Then
                                    For intLage As Integer = Punkte(intPunkt).Lagen.Count - 1 To 0 Step -1
                                        If istAltpunkt_Zeile = True Then 'ALT-Lage löschen
                                            If Punkte(intPunkt).Lagen(intLage).ist_Alt_Lage = True Then
                                                Punkte(intPunkt).Lagen(intLage).Löschen()
                                                Punkte(intPunkt).Lagen.RemoveAt(intLage)
                                            End If
                                        Else 'NEU-Lage löschen
                                            If Punkte(intPunkt).Lagen(intLage).ist_Alt_Lage = False Then
                                                Punkte(intPunkt).Lagen(intLage).Löschen()
                                                Punkte(intPunkt).Lagen.RemoveAt(intLage)
                                            End If
                                        End If
                                    Next
                                End If

                                If Punkte(intPunkt).Höhen.Count > 0 Then
                                    For intHöhe As Integer = Punkte(intPunkt).Höhen.Count - 1 To 0 Step -1
                                        If istAltpunkt_Zeile = True Then 'ALT-Höhe löschen
                                            If Punkte(intPunkt).Höhen(intHöhe).ist_Alt_Höhe = True Then
                                                Punkte(intPunkt).Höhen(intHöhe).Löschen()
                                                Punkte(intPunkt).Höhen.RemoveAt(intHöhe)
                                            End If
                                        Else 'NEU-Höhe löschen
                                            If Punkte(intPunkt).Höhen(intHöhe).ist_Alt_Höhe = False Then
                                                Punkte(intPunkt).Höhen(intHöhe).Löschen()
                                                Punkte(intPunkt).Höhen.RemoveAt(intHöhe)
                                            End If
                                        End If
                                    Next
                                End If
                            Else
                                Punkte(intPunkt).Löschen()
                                Punkte.RemoveAt(intPunkt)
                            End If
                            ' gelöschte_Punkte counts matched grid rows, so a point with both an A
                            ' and an N row counts twice.
                            gelöschte_Punkte += 1
                            If Viele_Punkte_im_Filter = True Then
                                Fortschrittzähler += 1
                                ' Below 25, this leaves the search loop just as the Exit For
                                ' further down would, skipping the progress update.
                                If Fortschrittzähler < 25 Then Exit For 'Fortschritt nur alle 25 Punkte anzeigen
                                Fortschrittsanzeige.PerformStep(Fortschrittzähler)
                                Fortschrittzähler = 0
                                Application.DoEvents()
                            End If
                            Exit For
                        End If
                    Next
                Next
                If Viele_Punkte_im_Filter = True Then
                    Fortschrittsanzeige.Hide()
                    Fortschrittsanzeige.Dispose()
                End If

                Messagebox_mit_Standardbuttons_anzeigen(gelöschte_Punkte & " Punkte gelöscht.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

                ' After deleting all, the filter is dropped, the unfiltered lists are rebuilt and
                ' the grid is refilled.
                Letzter_Ausgeführter_Filter = Nothing
                Filter_Modus = False

                Punkte_Liste_nur_mit_aktuellen_LSTs_erstellen()
                Punkte_Liste_zu_Grid_Liste(_Punkte_Liste_nur_mit_aktuellen_LSTs, _Punkte_für_Grid_aktuelle_LSTs, True, Punktfilter.mögliche_PunktArten.Neu_und_Alt)

                Cursor_Default()
                Me.Enabled = False
                Me.Enabled = True
                Application.DoEvents()
                Tabelle_füllen(True)
                Fokus_PNR()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts grid rows whose key, without its one-letter prefix, equals PNR, and returns True at
    ''' the second match. Example: rows "A 12" and "N 12" give True. Only rows currently in the grid
    ''' count, so the result follows the active search and filter.
    ''' </summary>
    Private Function Punkt_als_ALT_und_NEU_Punkt_vorhanden(ByVal PNR As String) As Boolean    'ist der Punkt als ALT und Neu vorhanden?
        Dim Anzahl As Integer
        For intGridPunkt As Integer = 0 To GridPunkte.Rows.Count - 1
            If GridPunkte.Rows(intGridPunkt).StringData(4).Substring(1).Trim = PNR Then
                Anzahl += 1
                If Anzahl > 1 Then Return True
            End If
        Next
        Return False
    End Function

    Private Sub cmdSuchrichtung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuchrichtung.Click
        ' Toggles the direction. The property setter updates the button text and refills only when
        ' search text is present.
        Suchrichtung_von_links = Not Suchrichtung_von_links()
    End Sub
End Class
