' Converts polar measurements into control point pairs for a transformation, and keeps those pairs
' usable when the user picks another LST. Initialisiere_zu_transformierende_Polarpunkte turns each
' connection-coded polar point into a temporary Punkt and pairs it with the stored point of the
' same number. For each pair it fills the parallel lists _Punkte_Ursprung, _Lagen_Ursprung,
' _Höhen_Ursprung and their target counterparts, adds one row to Grid_Paßpunkte and then
' calculates, so list index i and grid row i refer to the same pair. cmbLST_alt_LostFocus checks
' these rows and the new points against the chosen LST and resolves missing positions before
' recalculating, using _zuletzt_gewählter_LST for rollback. Transformiere_Einzelpunkt and
' Restklaffen_anbringen_Einzelpunkt apply the computed transformation to a single coordinate set.
Imports NorbeTia.Basis
Imports Renvaren.Controls.SmartGrid
Imports Renvaren.Controls.DetailView


Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form

#Region " Variablendeklaration "

#End Region


#Region " Anbindung an Polarpunktberechnung "

    ''' <summary>
    ''' Every temporary point built from a polar measurement gets this LST, and initialisation adds
    ''' it to cmbLST_alt and selects it.
    ''' </summary>
    Private Const LST_Polarpunkt_Mivimextion As String = "Polar"

#End Region

#Region " Steuerelemente deklaration "
#End Region

#Region " Polarpunktberechnung "

    Private Sub cmbLST_alt_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbLST_alt.LostFocus
        ' The handler acts only on a user-made change outside edit mode, and only when the text
        ' differs from the last accepted LST. Without the last check, every focus loss would
        ' repeat the prompts.
        If _Bearbeiten_Modus = True Then Exit Sub
        If _LST_Combobox_wird_per_Code_geändert = True Then Exit Sub
        If _zuletzt_gewählter_LST = cmbLST_alt.Text Then Exit Sub
        ' prüfen, ob für alle Neupunkte, die beim Standpunkt aufgenommen wurden,
        ' die Lage vorhanden ist
        Dim Neupunkte_ohne_Lage As New List(Of Punkt)
        Dim passpunkte_ohne_Lage As New List(Of Punkt)

        If _Neupunkte.Count > 0 Then
            For i As Integer = 0 To _Neupunkte.Count - 1
                ' Only new points whose Einzel_oder_Gruppe_SelectedIndex is 0 are checked here and
                ' again in the resolution loop further down.
                If _Neupunkte(i).Einzel_oder_Gruppe_SelectedIndex = 0 Then
                    Dim pPunkt As Punkt
                    Dim nIndex As Integer = -1
                    pPunkt = Funktionen.Ermittle_Punkt_zu_PNR(_Neupunkte(i).PNR_alt, nIndex)
                    If pPunkt Is Nothing = False Then
                        Dim pLage As Lage = Nothing
                        Dim pHöhe As Höhe = Nothing
                        ' A Nothing pLage after this lookup with the combobox text as LST is what
                        ' marks a point as lacking a position in that LST.
                        Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(pPunkt, pLage, pHöhe, cmbLST_alt.Text, "", False, True, True)
                        If pLage Is Nothing = True Then
                            Neupunkte_ohne_Lage.Add(pPunkt)
                        End If
                    End If
                End If
            Next
        End If

        If Grid_Paßpunkte.Rows.Count > 0 Then
            For i As Integer = 0 To Grid_Paßpunkte.Rows.Count - 1
                Dim pPunkt As Punkt
                Dim nIndex As Integer = -1
                ' Column 1 of each grid row holds the source point number written during
                ' initialisation. Column 2 holds the target number and column 3 the active flag.
                pPunkt = Funktionen.Ermittle_Punkt_zu_PNR(Grid_Paßpunkte.Rows(i).StringData(1), nIndex)
                If pPunkt Is Nothing = False Then
                    Dim pLage As Lage = Nothing
                    Dim pHöhe As Höhe = Nothing
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(pPunkt, pLage, pHöhe, cmbLST_alt.Text, "", False, True, True)
                    If pLage Is Nothing = True Then
                        passpunkte_ohne_Lage.Add(pPunkt)
                    End If
                End If
            Next
        End If

        ' A first pass only counts, so the user is asked once before any point is handled.
        ' Example: 2 control points and 1 new point without position give "Bei 2 Paßpunkten und
        ' einem Neupunkt". Only 3 new points give "Bei 3 Neupunkten".
        If passpunkte_ohne_Lage.Count > 0 OrElse Neupunkte_ohne_Lage.Count > 0 Then
            Dim s As String = ""
            If passpunkte_ohne_Lage.Count > 0 Then
                If passpunkte_ohne_Lage.Count = 1 Then
                    s = "Bei einem Paßpunkt"
                Else
                    s = "Bei " & passpunkte_ohne_Lage.Count & " Paßpunkten"
                End If
            End If
            If Neupunkte_ohne_Lage.Count > 0 Then
                If s = "" Then
                    s &= "Bei"
                Else
                    s &= " und"
                End If
                If Neupunkte_ohne_Lage.Count = 1 Then
                    s &= " einem Neupunkt"
                Else
                    s &= " " & Neupunkte_ohne_Lage.Count & " Neupunkten"
                End If
            End If
            ' The default button is No. Answering No restores the previous LST and leaves before
            ' any list or grid row is touched.
            If Funktionen.Messagebox_mit_Standardbuttons_anzeigen(s & Environment.NewLine & " ist keine Lage mit dem gewählten LST " _
                & cmbLST_alt.Text & " vorhanden!" & Environment.NewLine & Environment.NewLine & "Trotzdem LST wechseln?", MessageBoxButtons.YesNo, Windows.Forms.MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, Windows.Forms.MessageBoxDefaultButton)) = MsgBoxResult.No Then
                Me.cmbLST_alt.SelectedItem = _zuletzt_gewählter_LST
                Exit Sub
            End If
        End If

        ' Every grid row is resolved again, not only the ones lacking a position. Index i
        ' addresses the three parallel lists, which relies on them holding one entry per grid row,
        ' as initialisation fills them.
        If passpunkte_ohne_Lage.Count > 0 AndAlso Grid_Paßpunkte.Rows.Count > 0 Then
            For i As Integer = 0 To Grid_Paßpunkte.Rows.Count - 1
                _Punkte_Ursprung(i) = Nothing
                _Lagen_Ursprung(i) = Nothing
                _Höhen_Ursprung(i) = Nothing
                Dim s As String = Grid_Paßpunkte.Rows(i).StringData(1)
                Dim nIndex As Integer = -1
                Dim pPunkt As Punkt
                pPunkt = Funktionen.Ermittle_Punkt_zu_PNR(s, nIndex)


                If pPunkt Is Nothing = False Then
                    Dim pLage As Lage = Nothing
                    Dim pHöhe As Höhe = Nothing
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(pPunkt, pLage, pHöhe, cmbLST_alt.Text, "", False, True, True)
                    If pLage Is Nothing Then
                        ' The chosen index is compared with 0 (enter coordinates), 1 (cancel) and
                        ' 2 (remove control point).
                        Dim pAuswahlliste_Bearbeitung(2) As String
                        pAuswahlliste_Bearbeitung(0) = "Koordinaten eingeben"
                        pAuswahlliste_Bearbeitung(1) = "Abbrechen"
                        pAuswahlliste_Bearbeitung(2) = "Paßpunkt entfernen"
                        Dim vErgebnis As Object = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Paßpunkt " & s & ": LST " & cmbLST_alt.Text & " nicht vorhanden!", 0, pAuswahlliste_Bearbeitung, 1)
                        If vErgebnis = 0 Then
                            ' The temporary point only carries number, LST and height status into
                            ' the edit dialog. The position returned by the dialog is added to the
                            ' stored point, which is then updated globally and used as this row's
                            ' source.
                            Dim pPunkt_tmp As New Punkt
                            pPunkt_tmp.Punktnummer = s
                            pPunkt_tmp.Lagen(0).Lagestatus = cmbLST_alt.Text
                            If pPunkt_tmp.Höhen.Count > 0 Then pPunkt_tmp.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                            Globale_Objekte.myfrmPunktBearbeitung.ReInit(pPunkt_tmp, 1, Nothing, False, False)
                            If Globale_Objekte.myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
                                Dim p_Lage As Lage = Globale_Objekte.myfrmPunktBearbeitung.EinzelLage_aus_Dialog()
                                pPunkt.Lagen.Add(p_Lage)
                                pLage = p_Lage
                                Funktionen.Punkt_Global_aktualisieren(pPunkt, False, False, -1)
                                _Punkte_Ursprung(i) = pPunkt
                                _Lagen_Ursprung(i) = pLage
                                _Höhen_Ursprung(i) = pHöhe
                            Else
                                ' If the dialog is dismissed, the row is handled like a removal:
                                ' its source number becomes "0" and its three list entries stay
                                ' Nothing. The row itself is kept, so the indexes of later rows
                                ' still match the lists.
                                Grid_Paßpunkte.Rows(i).StringData(1) = "0"
                            End If
                        ElseIf vErgebnis = 1 Then
                            ' Cancel restores the previous LST and returns focus to the combobox
                            ' without recalculating, so _zuletzt_gewählter_LST keeps its old
                            ' value.
                            Me.cmbLST_alt.SelectedItem = _zuletzt_gewählter_LST
                            Grid_Paßpunkte.Refresh()
                            DetailView1.Focus()
                            DetailView1.SelectedItem = cmbLST_alt
                            Exit Sub
                        ElseIf vErgebnis = 2 Then
                            Grid_Paßpunkte.Rows(i).StringData(1) = "0"
                        End If
                    Else
                        _Punkte_Ursprung(i) = pPunkt
                        _Lagen_Ursprung(i) = pLage
                        _Höhen_Ursprung(i) = pHöhe
                    End If
                Else
                    ' A number with no stored point is marked with "0" the same way as a removed
                    ' control point.
                    Grid_Paßpunkte.Rows(i).StringData(1) = "0"
                End If

            Next
            Grid_Paßpunkte.Refresh()
        End If

        ' Removals are only collected here and carried out after the loop, so the indexes used by
        ' the loop stay valid.
        Dim Neupunkte_zu_löschen As New List(Of Integer)

        If Neupunkte_ohne_Lage.Count > 0 Then
            If _Neupunkte.Count > 0 Then
                For i As Integer = 0 To _Neupunkte.Count - 1
                    If _Neupunkte(i).Einzel_oder_Gruppe_SelectedIndex = 0 Then
                        Dim s As String
                        s = _Neupunkte(i).PNR_alt
                        Dim pPunkt As Punkt
                        Dim nIndex As Integer = -1
                        pPunkt = Funktionen.Ermittle_Punkt_zu_PNR(s, nIndex)
                        If pPunkt Is Nothing = False Then
                            Dim pLage As Lage = Nothing
                            Dim pHöhe As Höhe = Nothing
                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(pPunkt, pLage, pHöhe, cmbLST_alt.Text, "", False, True, True)
                            If pLage Is Nothing Then
                                Dim pAuswahlliste_Bearbeitung(2) As String
                                pAuswahlliste_Bearbeitung(0) = "Koordinaten eingeben"
                                pAuswahlliste_Bearbeitung(1) = "Abbrechen"
                                pAuswahlliste_Bearbeitung(2) = "Berechnung entfernen"
                                Dim vErgebnis As Object = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Ursprungspunkt " & s & ": LST " & cmbLST_alt.Text & " nicht vorhanden!", 0, pAuswahlliste_Bearbeitung, 1)
                                ' Unlike with control points, dismissing the coordinate dialog for
                                ' a new point aborts the whole LST change.
                                If vErgebnis = 0 Then
                                    Dim pPunkt_tmp As New Punkt
                                    pPunkt_tmp.Punktnummer = s
                                    pPunkt_tmp.Lagen(0).Lagestatus = cmbLST_alt.Text
                                    If pPunkt_tmp.Höhen.Count > 0 Then pPunkt_tmp.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                                    Globale_Objekte.myfrmPunktBearbeitung.ReInit(pPunkt_tmp, 1, Nothing, False, False)
                                    If Globale_Objekte.myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
                                        Dim p_Lage As Lage = Globale_Objekte.myfrmPunktBearbeitung.EinzelLage_aus_Dialog()
                                        pPunkt.Lagen.Add(p_Lage)
                                        pLage = p_Lage
                                        Funktionen.Punkt_Global_aktualisieren(pPunkt, False, False, -1)
                                    Else
                                        Me.cmbLST_alt.SelectedItem = _zuletzt_gewählter_LST

                                        DetailView1.Focus()
                                        DetailView1.SelectedItem = cmbLST_alt
                                        Exit Sub
                                    End If
                                ElseIf vErgebnis = 1 Then
                                    Me.cmbLST_alt.SelectedItem = _zuletzt_gewählter_LST
                                    DetailView1.Focus()
                                    DetailView1.SelectedItem = cmbLST_alt
                                    Exit Sub
                                ElseIf vErgebnis = 2 Then
                                    Neupunkte_zu_löschen.Add(i)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' Removal of new points and recalculation happen only when _Paßpunkte exists and its AnzPP
        ' is above zero. Otherwise focus just moves to cmdSeiteWechseln.
        If _Paßpunkte IsNot Nothing AndAlso _Paßpunkte.AnzPP > 0 Then
            If Neupunkte_zu_löschen.Count > 0 AndAlso _Neupunkte.Count > 0 Then
                ' Removing from the end backwards keeps the remaining collected indexes pointing
                ' at the right entries. Example: removing 1 and then 3 in forward order would hit
                ' the old index 4 instead of 3.
                For i As Integer = _Neupunkte.Count - 1 To 0 Step -1
                    If Neupunkte_zu_löschen.Contains(i) Then
                        _Neupunkte.RemoveAt(i)
                    End If
                Next
            End If
            ' When every new point was removed, an empty Neupunkt is added so the list and
            ' Position_aktuell stay usable. Otherwise the last entry becomes current.
            If _Neupunkte.Count = 0 Then
                Dim Neupunkt As New Neupunkt
                _Neupunkte.Add(Neupunkt)
                Position_aktuell = 0
            Else
                Position_aktuell = _Neupunkte.Count - 1
            End If
            Punkte_neu_berechnen()
            DetailView1.Focus()
            DetailView1.SelectedItem = cmdMivimextion
        Else
            DetailView1.Focus()
            DetailView1.SelectedItem = cmdSeiteWechseln
        End If

        ' This is reached only on paths without an early exit, so an aborted change leaves the old
        ' value for the comparison at the top.
        _zuletzt_gewählter_LST = cmbLST_alt.Text
    End Sub

    Private Sub cmbRestklaffenVerteilen_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbRestklaffenVerteilen.Changed

        ' A changed distribution choice takes effect at once through a full recalculation.
        Punkte_neu_berechnen()
    End Sub

    Public Sub Initialisiere_zu_transformierende_Polarpunkte(ByVal Polarpunkte As List(Of Polarpunkt), ByVal Restklaffen_verteilen As Boolean, ByVal Maßstab As Double, ByVal PNR_Liste_Aktiv_aus_Berechnung As List(Of String), ByVal ist_Bearbeitenmodus_Automatik As Boolean, ByVal Standpunktnummer As String, ByVal Standpunkthöhe As Double, ByVal mit_Höhenberechnung As Boolean)
        Funktionen.Skalieren(Me, 0, 0)

        ' The form is reset and the per-call lists are cleared before filling, so a repeated call
        ' does not mix in points from an earlier one.
        Me.Leeren()
        _Polarpunkt_Mivimextion = True
        _Polarpunkt_Mivimextion_Standpunktnummer = Standpunktnummer
        _ist_Bearbeitenmodus_Automatik = ist_Bearbeitenmodus_Automatik
        _Polarpunkte_Punktcodes.Clear()
        _Polarpunkte_Punktcodes.TrimExcess()
        _Polarpunkte_Höhenanschluss.Clear()
        _Polarpunkte_Höhenanschluss.TrimExcess()

        _Polarpunkte = Polarpunkte
        _Standpunkthöhe = Standpunkthöhe
        _Polar_mit_Höhenberechnung = mit_Höhenberechnung


        Me.cmbLST_alt.Add(LST_Polarpunkt_Mivimextion)
        ' Selecting the last item picks the LST entry just added.
        Me.cmbLST_alt.SelectedIndex = Me.cmbLST_alt.Items.Length - 1

        ' Index 0 means distribute and index 1 means not. The scale combobox is set only when it
        ' has more than one item: exactly 1 selects index 0, and any other value, for example
        ' 1.0002, selects index 1.
        cmbRestklaffenVerteilen.SelectedIndex = IIf(Restklaffen_verteilen = True, 0, 1)
        If Me.cmbMaßstab.Items.Length > 1 Then
            cmbMaßstab.SelectedIndex = IIf(Maßstab = 1, 0, 1)
        End If

        If Polarpunkte.Count > 0 Then
            For i As Integer = 0 To Polarpunkte.Count - 1
                ' Only the three connection codes are taken over; all other polar points are
                ' skipped.
                Select Case Polarpunkte(i).Punktcode_SelectedIndex
                    Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                        ' A height-only connection whose remark contains "HP=" in any letter case
                        ' goes to _Polarpunkte_Höhenanschluss. Such a point gets no grid row and
                        ' no list entries.
                        If Polarpunkte(i).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z Then
                            If Polarpunkte(i).Bemerkung Is Nothing = False AndAlso Polarpunkte(i).Bemerkung.ToUpper.Contains("HP=") = True Then
                                _Polarpunkte_Höhenanschluss.Add(Polarpunkte(i))
                                Continue For
                            End If
                        End If
                        Dim pPunkt As New Punkt
                        pPunkt.Punktnummer = Polarpunkte(i).PNR.Trim
                        pPunkt.Lagen(0).Lagestatus = LST_Polarpunkt_Mivimextion
                        pPunkt.Lagen(0).ist_Alt_Lage = Polarpunkte(i).Ziel_ALT_Koordinaten
                        ' Anschluss_Z gets X and Y set to 0, and Anschluss_YX gets height cs set
                        ' to 0. Anschluss_YXZ keeps all three measured values.
                        If Polarpunkte(i).Punktcode_SelectedIndex <> Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z Then
                            pPunkt.Lagen(0).X = Polarpunkte(i).X_Koordinate
                            pPunkt.Lagen(0).Y = Polarpunkte(i).Y_Koordinate
                        Else
                            pPunkt.Lagen(0).X = 0
                            pPunkt.Lagen(0).Y = 0
                        End If
                        ' At least one height is guaranteed, because Höhen(0) is used below.
                        If pPunkt.Höhen.Count = 0 Then
                            pPunkt.Höhen.Add(New Höhe)
                        End If
                        pPunkt.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                        If Polarpunkte(i).Punktcode_SelectedIndex <> Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX Then
                            pPunkt.Höhen(0).cs = Polarpunkte(i).Z_Koordinate
                        Else
                            pPunkt.Höhen(0).cs = 0
                        End If
                        Dim pPunkt_im_Gelände As Punkt
                        Dim n_index As Integer = -1
                        pPunkt_im_Gelände = Funktionen.Ermittle_Punkt_zu_PNR(Polarpunkte(i).PNR, n_index)
                        If pPunkt_im_Gelände Is Nothing = False Then
                            If Polarpunkte(i).Bemerkung Is Nothing = False AndAlso Polarpunkte(i).Bemerkung.ToUpper.Contains("HP=") Then
                                pPunkt_im_Gelände.Tag = Polarpunkte(i).Bemerkung
                            End If
                            ' The source and target Lage and Höhe lists receive the same objects
                            ' of the temporary point, while _Punkte_Ziel receives the stored
                            ' point. All of this happens only when a stored point exists.
                            _Punkte_Ursprung.Add(pPunkt)
                            _Lagen_Ursprung.Add(pPunkt.Lagen(0))
                            _Lagen_Ziel.Add(pPunkt.Lagen(0))
                            _Höhen_Ursprung.Add(pPunkt.Höhen(0))
                            _Höhen_Ziel.Add(pPunkt.Höhen(0))
                            _Punkte_Ziel.Add(pPunkt_im_Gelände)
                            _ist_Altpunkt_Ziel.Add(Polarpunkte(i).Ziel_ALT_Koordinaten)
                        End If

                        ' The same condition as above guards the grid row, which keeps grid rows
                        ' and list entries aligned by index.
                        If pPunkt_im_Gelände Is Nothing = False Then
                            Dim pRow As New Row

                            ' The columns are a 1-based running number, the source number, the
                            ' target number and the active flag. The Boolean True is stored as the
                            ' string "True".
                            Dim Arr() As String = New String() {(Grid_Paßpunkte.Rows.Count + 1).ToString, pPunkt.Punktnummer, pPunkt_im_Gelände.Punktnummer, True}
                            pRow.StringData = Arr
                            pRow.Height = Grid_Paßpunkte.EditingTextBox.Height
                            Grid_Paßpunkte.Rows.Add(pRow)
                            _Polarpunkte_Punktcodes.Add(Polarpunkte(i).Punktcode_SelectedIndex)
                        End If
                End Select
            Next

            'Welche Punkte der PB wurden aktiviert?
            If PNR_Liste_Aktiv_aus_Berechnung.Count > 0 Then
                ' Activation flags from the earlier calculation are applied by position: "1"
                ' becomes "True" and anything else "False". Rows beyond the list stay "True".
                ' Example: flags {"1","0"} on three rows give True, False, True. An empty list
                ' leaves every row at its initial True.
                For i As Integer = 0 To Grid_Paßpunkte.Rows.Count - 1
                    If i <= PNR_Liste_Aktiv_aus_Berechnung.Count - 1 Then
                        Grid_Paßpunkte.Rows(i)(3) = IIf(PNR_Liste_Aktiv_aus_Berechnung(i) = "1", "True", "False")
                    Else
                        Grid_Paßpunkte.Rows(i)(3) = "True"
                    End If
                Next
            End If

            Grid_Paßpunkte.FullRowSelect = True
            ' The point number columns become read-only, so the active flag is the only data
            ' column among these left editable.
            Grid_Paßpunkte.Columns(1).EditMode = EditMode.ReadOnly
            Grid_Paßpunkte.Columns(2).EditMode = EditMode.ReadOnly

            Grid_Paßpunkte.Refresh()

        End If

        ' Shows the result page and calculates at once. The focus goes to the first result cell,
        ' or to the mivimextion button if there are no results.
        Me.DetailView1.Pages(1).Show()
        Berechnen()
        If Me.Grid_Ergebnisse.Rows.Count > 0 Then
            Grid_Ergebnisse.Focus()
            Grid_Ergebnisse.ActivateCell(0, 0)
        Else
            Me.cmdMivimextion.SetFocus()
        End If
        ' ItemPageBreak3 is hidden after the calculation and focus setting.
        Me.ItemPageBreak3.Visible = False
    End Sub

    Public Sub Transformiere_Einzelpunkt(ByRef X As Double, ByRef Y As Double, ByRef Z As Double)
        ' At least two active control points are required. The coordinates are passed as Y, X, Z
        ' and changed in place. With fewer points, each coordinate is only passed through fns.
        If Anzahl_Passpunkte(True) >= 2 Then
            _Berechnung.TrafoNeu(Y, X, Z, _Paßpunkte.RestVert, _Paßpunkte, True)

        Else ' keine Mivimextion notwendig ( keine Pass- / Lagepunkte vorhanden) 
            Y = NorbeTia.Basis.Funktionen.fns(Y)
            X = NorbeTia.Basis.Funktionen.fns(X)
            Z = NorbeTia.Basis.Funktionen.fns(Z)

        End If

    End Sub

    Public Sub Restklaffen_anbringen_Einzelpunkt(ByRef X As Double, ByRef Y As Double, Optional ByVal nVorzeichen As Integer = 1)
        ' Residuals are applied only with distribution switched on and at least three active
        ' control points. Y and X are again passed in swapped order, with nVorzeichen forwarded
        ' unchanged.
        If Me.Restklaffen_verteilen = True AndAlso Anzahl_Passpunkte(True) >= 3 Then
            Polarpunktberechnung_MideVo.TrafoRestVert(_Paßpunkte, Y, X, nVorzeichen)
        End If
    End Sub
#End Region

    Private Sub cmdHinzu_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdHinzu.KeyDown, cmdLinksNeu.KeyDown, cmdRechtsNeu.KeyDown, cmdLöschen.KeyDown
        ' With Alt held, the key value is turned into a lower-case character that selects a
        ' DetailView tab. Handled is set so the button does not also process the key.
        If e.Alt = True Then
            e.Handled = True
            Dim s As String = ChrW(e.KeyValue).ToString.ToLower
            Funktionen.Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, s)
        End If
    End Sub

#Region " Validierung Ist/Soll "

    Private Sub SmartGrid_EndEdit(ByRef Grid As SmartGrid)
        Dim aktive_Zeile As Integer = Grid.ActiveRowIndex
        ' _Validierung_läuft is true only for the duration of EndEdit, so handlers run by EndEdit
        ' can tell they were triggered from here. Afterwards the row index read beforehand is set
        ' back.
        _Validierung_läuft = True
        Grid.EndEdit()
        _Validierung_läuft = False

        Grid.ActiveRowIndex = aktive_Zeile
    End Sub
#End Region

    Private Sub Seite1_dirty(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbLST_alt.Changed

    End Sub

    Private Sub HeaderTitel_LabelClicked(ByVal sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderTitel.LabelClicked, HeaderTitel2.LabelClicked, HeaderTitel3.LabelClicked, HeaderTitelB.LabelClicked, HeaderTitel2B.LabelClicked
        ' Clicking any of the five header labels toggles Speichern_aktiv.
        Speichern_aktiv = Not Speichern_aktiv
    End Sub

    Private Sub txtPNR_GotFocus(ByVal sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_neu.GotFocus, txtPNR_alt.GotFocus
        Dim txt As Renvaren.Controls.DetailView.ItemTextBox
        txt = CType(sender, Renvaren.Controls.DetailView.ItemTextBox)

        ' The whole text is selected on focus, so typing replaces the number. The change flag is
        ' reset only for the old point number box.
        If txt.Text Is Nothing = False AndAlso txt.Text <> "" Then
            txt.SelectionStart = 0
            txt.SelectionLength = txt.Text.Length
        End If
        If sender Is txtPNR_alt Then
            _txt_PNR_alt_geändert = False
        End If
    End Sub

    Private Sub cmdTitel3B_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTitel3B.Clicked
        ' The current DetailView values are stored first, then the navigation dialog is shown. The
        ' dialog counts positions from 1 while Position_aktuell counts from 0. Example:
        ' Position_aktuell 2 is shown as 3, and a returned 5 sets Position_aktuell to 4 after the
        ' displayed point is written back.
        Me.Aktualisiere_Detailview_Werte(True)
        Dim nPos As Integer = Funktionen.Messwerte_Punktnavigation_Dialog(Position_aktuell + 1, _Neupunkte.Count, Me.Punkte_in_aktueller_Berechnung(), True)
        If nPos <> Position_aktuell + 1 Then
            Me.Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
            Position_aktuell = nPos - 1
            Me.Aktuellen_Neupunkt_anzeigen()
        End If
        Me.cmdHinzu.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' One search entry is built for every point number of every new point, with a 1-based Index.
    ''' For the current position the code is read from the combobox, because its edits may not be
    ''' stored yet. Codes other than the three listed leave Punktcode unset.
    ''' </summary>
    Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Dim Punkte As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        For j As Integer = 0 To _Neupunkte.Count - 1
            Dim Punktnummern As List(Of String) = _Neupunkte(j).PNR_Liste()
            For Each Punktnr As String In Punktnummern
                Dim NeuerPunkt As New ctrlPunktnavigation.PNR_Suche_Daten
                NeuerPunkt.PNR = Punktnr
                NeuerPunkt.Index = j + 1
                Dim pPunktart As Berechnungsschritt.mögliche_Punktcodes
                If j = Position_aktuell Then pPunktart = Me.Punktcode_in_Combobox Else pPunktart = _Neupunkte(j).Punktcode
                Select Case pPunktart
                    Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                        NeuerPunkt.Punktcode = "Neubestimmung"
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        NeuerPunkt.Punktcode = "Ignorieren"
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        NeuerPunkt.Punktcode = "Kontrolle"
                End Select
                Punkte.Add(NeuerPunkt)
            Next
        Next
        Return Punkte
    End Function

    Private Sub Grid_Paßpunkte_TextBoxEdit(sender As Object, e As TextBoxEditEventArgs) Handles Grid_Paßpunkte.TextBoxEdit
        Me.Grid_Paßpunkte.EditingTextBox.SelectionStart = 0
        Me.Grid_Paßpunkte.EditingTextBox.SelectionLength = Me.Grid_Paßpunkte.EditingTextBox.TextLength
    End Sub

    ''' <summary>
    ''' Maps combobox indexes to point codes in two layouts. With the control point option, 0, 1 and
    ''' 2 mean Neubestimmung, Kontrollpunkt and Ignorieren; without it, 0 and 1 mean Neubestimmung
    ''' and Ignorieren. Any other index reads as Neubestimmung. The setter is the inverse, and
    ''' Kontrollpunkt without the option falls back to index 0.
    ''' </summary>
    Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
        Get
            If Globale_Objekte.Parameter.Punktcode_Kontrollpunkt_anbieten = True Then
                Select Case Me.cmbNeupunkt_Art.SelectedIndex
                    Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Case 2 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            Else
                Select Case Me.cmbNeupunkt_Art.SelectedIndex
                    Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If
        End Get
        Set(value As Berechnungsschritt.mögliche_Punktcodes)
            If Globale_Objekte.Parameter.Punktcode_Kontrollpunkt_anbieten = True Then
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren : Me.cmbNeupunkt_Art.SelectedIndex = 2
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt : Me.cmbNeupunkt_Art.SelectedIndex = 1
                    Case Else : Me.cmbNeupunkt_Art.SelectedIndex = 0
                End Select
            Else
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren : Me.cmbNeupunkt_Art.SelectedIndex = 1
                    Case Else : Me.cmbNeupunkt_Art.SelectedIndex = 0
                End Select
            End If
        End Set
    End Property

    Private Sub Grid_Ergebnisse_MouseDown(sender As Object, e As MouseEventArgs) Handles Grid_Ergebnisse.MouseDown
        ' The press time on the result grid is kept as Environment.TickCount in milliseconds.
        _Grid_Ergebnisse_MouseDown_Start = System.Environment.TickCount
    End Sub
End Class
