' Shows the result of a polar-point orientation: the station header, orientation, scale, station
' height, the largest height deviation and a list of target points with their transverse, distance
' and height deviations and allowed limits. The caller passes the targets to Initialisiere_Werte,
' which sorts them into _Zielpunkte and calls Liste_aufbauen to fill advancedList1. CustomizeCell
' then reads _Zielpunkte again to colour each cell, red where a deviation exceeds its limit. The
' form-level key handlers map device keys to Tab, focus moves, OK, Cancel and help, and OK and
' Cancel only set DialogResult.
Imports Renvaren.Controls.AdvancedList

Public Class frmPolarpunktberechnung_Orientierung

    ''' <summary>
    ''' Replaced by the caller's list in Initialisiere_Werte, and read back by CustomizeCell when
    ''' cells are drawn. Liste_aufbauen adds one list row for each entry whose Polarpunkt_Objekt is
    ''' set, in list order.
    ''' </summary>
    Private _Zielpunkte As List(Of frmPolarpunktberechnung.Zielpunkt_Berechnung) = New List(Of frmPolarpunktberechnung.Zielpunkt_Berechnung)
    ''' <summary>
    ''' Only set by the GST_bzw_DES_in_Grid_anzeigen setter, and only read when that flag is True.
    ''' </summary>
    Private _DES_in_Grid_anzeigen As Boolean = False
    Private _GST_bzw_DES_in_Grid_anzeigen As Boolean = True
    ''' <summary>
    ''' The setter first resets the DES flag, so turning the column off also clears DES. When turned
    ''' on, DES is chosen only if the INI kind reads "des" in any letter case, otherwise GST is
    ''' shown.
    ''' </summary>
    Private Property GST_bzw_DES_in_Grid_anzeigen() As Boolean
        Get
            Return _GST_bzw_DES_in_Grid_anzeigen
        End Get
        Set(ByVal value As Boolean)
            _GST_bzw_DES_in_Grid_anzeigen = value
            _DES_in_Grid_anzeigen = False
            If value Then
                If INI_Wert_lesen(INIWert.Punktliste_GST_bzw_DES_anzeigen_Art).ToLower = "des" Then
                    _DES_in_Grid_anzeigen = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' True when a wait cursor was active as the form loaded; Closing restores it so the caller's
    ''' busy state continues.
    ''' </summary>
    Private _WaitCursor As Boolean = False
    Private Sub frmPolarpunktberechnung_Orientierung_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _WaitCursor Then
            Cursor_Waitcursor()
        End If
    End Sub

    Private Sub frmPolarpunktberechnung_Orientierung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' A physical Tab is left to normal focus handling. Only other keys that Bereinige_Keycode
        ' maps to Tab are turned into a sent Tab, with Shift kept for reverse order.
        If Not e.KeyCode = Keys.Tab Then
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then 'ersetzt Funktionen.Set_Focus_nächsten_Eingabefeld (Ausnahme: Tab)
                e.Handled = True
                Funktionen.SendKeys((If(e.Shift, "+", "") & "{TAB}"))
                Exit Sub
            End If
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Enabled Then cmdOK_Click(cmdOK, New System.EventArgs)
        Else
            ' Down/Right steps the focus cmdGrafik → cmdOK → cmdAbbrechen → list. Up/Left steps it
            ' cmdAbbrechen → cmdOK → cmdGrafik → list.
            If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Right Then
                If cmdAbbrechen.Focused Then
                    e.Handled = True
                    Me.advancedList1.Focus()
                ElseIf cmdOK.Focused Then
                    e.Handled = True
                    cmdAbbrechen.Focus()
                ElseIf cmdGrafik.Focused Then
                    e.Handled = True
                    cmdOK.Focus()
                End If
            End If

            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Left Then
                If cmdAbbrechen.Focused Then
                    e.Handled = True
                    cmdOK.Focus()
                ElseIf cmdOK.Focused Then
                    e.Handled = True
                    cmdGrafik.Focus()
                ElseIf cmdGrafik.Focused Then
                    e.Handled = True
                    Me.advancedList1.Focus()
                End If
            End If

            ' While an input field in DetailView1 is selected, End is left to that field.
            ' Otherwise it is consumed and, on the first page only, moves focus to OK.
            If e.KeyCode = Keys.End Then
                If DetailView_Eingabefeld_selektiert(DetailView1) Then
                    Exit Sub
                Else
                    Dim seite As Integer = DetailView1.CurrentPageIndex
                    If seite = 0 Then
                        cmdOK.Focus()
                    End If
                    e.Handled = True
                End If
            End If

            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                RTF_anzeigen("Polarpunktberechnung_Orientierung.rtf", Me, Nothing)
            End If
        End If
    End Sub

    Private Sub frmPolarpunktberechnung_Orientierung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape takes the same path as the Cancel button.
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            cmdAbbrechen_Click(cmdAbbrechen, New System.EventArgs)
        End If
    End Sub
    Private Sub frmPolarpunktberechnung_Orientierung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' A wait cursor still showing from the caller is swapped for the default so the user can
        ' work in the dialog; _WaitCursor remembers to put it back on Closing.
        If System.Windows.Forms.Cursor.Current Is Cursors.WaitCursor Then
            _WaitCursor = True
            Cursor_Default()
        Else
            _WaitCursor = False
        End If
        ' Needed so the KeyDown and KeyPress handlers see keys before the focused control does.
        Me.KeyPreview = True

        ' The first time the list gets focus, GotFocus then selects row 0.
        _zuletzt_selektierte_DataRow = 0

        cmdOK.Focus()
    End Sub
    ''' <summary>
    ''' Must run before the dialog is shown, because the list is only built here. Orientation is
    ''' shown with four decimals in gon and scale with six.
    ''' </summary>
    Public Sub Initialisiere_Werte(ByVal Zielpunkte As List(Of frmPolarpunktberechnung.Zielpunkt_Berechnung), ByVal Standpunktnummer As String, ByVal Orientierung As Double, ByVal Maßstab As Double, ByVal Standpunkthöhe As Double)
        HeaderTitel.Text = "StandPkt " & Standpunktnummer
        itmOrientierung.Text = Orientierung.ToString("0.0000") & " Gon"
        itmMaßstab.Text = Maßstab.ToString("0.000000")
        ' A NaN or infinite height means none is available, so a dash is shown instead.
        If Double.IsNaN(Standpunkthöhe) OrElse Double.IsInfinity(Standpunkthöhe) Then
            itmStandpunkthöhe.Text = "-"
        Else
            itmStandpunkthöhe.Text = Standpunkthöhe.ToString("0.000") & " m"
        End If

        'Max. dZ bestimmen
        Dim maxdZ As Double = 0
        Dim FestpunktZiel_vorhanden As Boolean = False
        ' Only Anschluss_YXZ and Anschluss_Z targets count. The deviation largest in absolute
        ' value wins but keeps its sign: for dZ values 0.012 and -0.030 the label shows "(max. ΔZ:
        ' -0.030 m)". With no such target the label stays hidden.
        For i As Integer = 0 To Zielpunkte.Count - 1
            Select Case Zielpunkte(i).Polarpunkt_Objekt.Punktcode_SelectedIndex
                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                    FestpunktZiel_vorhanden = True
                    If Math.Abs(Zielpunkte(i).dZx_Höhenabweichung) > Math.Abs(maxdZ) Then
                        maxdZ = Zielpunkte(i).dZx_Höhenabweichung
                    End If
            End Select
        Next
        itmMaxdZ.Text = "(max. ΔZ: " & maxdZ.ToString("0.000") & " m)"
        itmMaxdZ.Visible = FestpunktZiel_vorhanden

        ' The caller's list object is stored and sorted in place, so the caller sees the new
        ' order. PNR is compared as Decimal, so "9" sorts before "10", and a PNR that
        ' Convert.ToDecimal cannot convert throws here before the list is built.
        _Zielpunkte = Zielpunkte
        _Zielpunkte.Sort(Function(p1, p2)
                             Dim PNR1 As Decimal = System.Convert.ToDecimal(p1.PNR)
                             Dim PNR2 As Decimal = System.Convert.ToDecimal(p2.PNR)
                             Return PNR1.CompareTo(PNR2)
                         End Function)
        Liste_aufbauen()
    End Sub
    ''' <summary>
    ''' Index of the row that was selected when the list last lost focus; GotFocus reselects it.
    ''' </summary>
    Private _zuletzt_selektierte_DataRow As Integer = 0

    ''' <summary>
    ''' Clears and rebuilds every row from _Zielpunkte. Each row holds seven values: label with PNR,
    ''' GST/DES text, ΔQ, ΔS, ΔZ, allowed ΔQ and allowed ΔS. The label gets " [N]" when
    ''' Ziel_ALT_Koordinaten is False. Any other point code still inserts a row, with no values.
    ''' </summary>
    Public Sub Liste_aufbauen()
        '*** Liste leeren
        Me.advancedList1.DataRows.Clear()
        If _Zielpunkte.Count > 0 Then   'Sicherheitsabfrage
            For i As Integer = 0 To _Zielpunkte.Count - 1
                If _Zielpunkte(i).Polarpunkt_Objekt IsNot Nothing Then
                    '*** DataRow zusammensetzen
                    Dim tmpDataRow As List(Of Object) = New List(Of Object)
                    Select Case _Zielpunkte(i).Polarpunkt_Objekt.Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                            tmpDataRow.Add("Y/X Ziel: " & _Zielpunkte(i).PNR & If(_Zielpunkte(i).Polarpunkt_Objekt.Ziel_ALT_Koordinaten, "", " [N]"))
                            tmpDataRow.Add(GST_für_Anzeige(_Zielpunkte(i).Polarpunkt_Objekt))
                            ' When both direction and distance from coordinates are 0, the
                            ' deviations are shown as "?" and the limits are left blank;
                            ' CustomizeCell skips cells containing "?".
                            If _Zielpunkte(i).Richtungswinkel_aus_Koordinaten <> 0 OrElse _Zielpunkte(i).Strecke_aus_Koordinaten <> 0 Then
                                tmpDataRow.Add("ΔQ=" & _Zielpunkte(i).dQx_Querabweichung.ToString("0.000"))
                                tmpDataRow.Add("ΔS=" & _Zielpunkte(i).dSx_Streckenabweichung.ToString("0.000"))
                                tmpDataRow.Add("")
                                tmpDataRow.Add("erl.=" & _Zielpunkte(i).dQx_erlaubt.ToString("0.000"))
                                tmpDataRow.Add("erl.=" & _Zielpunkte(i).dSx_erlaubt.ToString("0.000"))
                            Else
                                tmpDataRow.Add("ΔQ=?")
                                tmpDataRow.Add("ΔS=?")
                                tmpDataRow.Add("")
                                tmpDataRow.Add("")
                                tmpDataRow.Add("")
                            End If
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                            tmpDataRow.Add("Y/X/Z Ziel: " & _Zielpunkte(i).PNR & If(_Zielpunkte(i).Polarpunkt_Objekt.Ziel_ALT_Koordinaten, "", " [N]"))
                            tmpDataRow.Add(GST_für_Anzeige(_Zielpunkte(i).Polarpunkt_Objekt))
                            If _Zielpunkte(i).Richtungswinkel_aus_Koordinaten <> 0 OrElse _Zielpunkte(i).Strecke_aus_Koordinaten <> 0 Then
                                tmpDataRow.Add("ΔQ=" & _Zielpunkte(i).dQx_Querabweichung.ToString("0.000"))
                                tmpDataRow.Add("ΔS=" & _Zielpunkte(i).dSx_Streckenabweichung.ToString("0.000"))
                                tmpDataRow.Add("ΔZ=" & _Zielpunkte(i).dZx_Höhenabweichung.ToString("0.000"))
                                tmpDataRow.Add("erl.=" & _Zielpunkte(i).dQx_erlaubt.ToString("0.000"))
                                tmpDataRow.Add("erl.=" & _Zielpunkte(i).dSx_erlaubt.ToString("0.000"))
                            Else
                                tmpDataRow.Add("ΔQ=?")
                                tmpDataRow.Add("ΔS=?")
                                ' The height deviation does not depend on the coordinate
                                ' comparison, so it is shown even when ΔQ and ΔS are unknown.
                                tmpDataRow.Add("ΔZ=" & _Zielpunkte(i).dZx_Höhenabweichung.ToString("0.000"))
                                tmpDataRow.Add("")
                                tmpDataRow.Add("")
                            End If
                        ' A height-only target leaves the horizontal and limit cells empty and
                        ' fills only ΔZ.
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                            tmpDataRow.Add("Z Ziel: " & _Zielpunkte(i).PNR & If(_Zielpunkte(i).Polarpunkt_Objekt.Ziel_ALT_Koordinaten, "", " [N]"))
                            tmpDataRow.Add(GST_für_Anzeige(_Zielpunkte(i).Polarpunkt_Objekt))
                            tmpDataRow.Add("")
                            tmpDataRow.Add("")
                            tmpDataRow.Add("ΔZ=" & _Zielpunkte(i).dZx_Höhenabweichung.ToString("0.000"))
                            tmpDataRow.Add("")
                            tmpDataRow.Add("")
                    End Select
                    '*** Add row
                    Me.advancedList1.InsertRow(New Row(0, 1, tmpDataRow), Me.advancedList1.DataRows.Count)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the DES or GST text, prefixed with "DES: " or "GST: " only on landscape screens.
    ''' Returns an empty string when the column is off or the chosen value is Nothing or blank.
    ''' CustomizeCell strips that prefix again before looking up a colour.
    ''' </summary>
    Private Function GST_für_Anzeige(ByVal PP As Polarpunkt) As String
        If GST_bzw_DES_in_Grid_anzeigen Then
            If _DES_in_Grid_anzeigen Then
                If PP.DES IsNot Nothing AndAlso PP.DES.Trim <> String.Empty Then
                    Return If(Not ist_Hochformat_Bildschirm(), "DES: ", String.Empty) & PP.DES
                End If
            Else
                If PP.GST IsNot Nothing AndAlso PP.GST.Trim <> String.Empty Then
                    Return If(Not ist_Hochformat_Bildschirm(), "GST: ", String.Empty) & PP.GST
                End If
            End If
        End If
        Return String.Empty
    End Function

    Private Sub cmdGrafik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrafik.Click
        Try
            ' Any existing matrix form is passed to Form_Dispose_x86 first, and a new one is
            ' created only if the reference is then Nothing.
            Form_Dispose_x86(myfrmPunktmatrix)
            If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
            myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
            ' Calculation zoom is set up on the polar-point form and its button checked before the
            ' modal matrix opens, so the graphic starts in that view.
            myfrmPolarPunktBerechnung.Berechnungszoom_initialisieren(True)
            myfrmPunktmatrix.cmdBerechnungszoom.Checked = True

            myfrmPunktmatrix.ShowDialog()
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Anzeigen der Grafik!")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub advancedList1_CustomizeCell(ByVal sender As Object, ByVal e As Renvaren.Controls.AdvancedList.CustomizeCellEventArgs) Handles advancedList1.CustomizeCell
        Try
            ' Empty cells and "?" placeholders have nothing to check and keep their default look.
            If e.Data Is Nothing OrElse e.Data.ToString.Trim = "" OrElse e.Data.ToString.Contains("?") Then Exit Sub
            '******** Grenzwerte überprüfen *********
            Dim index_aktuelle_Datenzeile_in_Zielpunkteliste As Integer
            ' Counts only targets with a Polarpunkt_Objekt, the same ones Liste_aufbauen turned
            ' into rows, and stops when the count reaches the row index.
            For i As Integer = 0 To _Zielpunkte.Count - 1
                If _Zielpunkte(i).Polarpunkt_Objekt IsNot Nothing Then
                    If index_aktuelle_Datenzeile_in_Zielpunkteliste = e.DataRow.Index Then Exit For
                    index_aktuelle_Datenzeile_in_Zielpunkteliste += 1
                End If
            Next
            ' Guards the counter against the list bounds before it is used as an index.
            If index_aktuelle_Datenzeile_in_Zielpunkteliste > _Zielpunkte.Count - 1 Then Exit Sub
            Dim grenzwert As Double
            Dim abweichung As Double
            ' Any cell text containing "S" is tested against the distance limit and deviation, and
            ' any other text against the transverse ones. Example: "ΔS=0.025" with dSx_erlaubt
            ' 0.020 gives |0.025| > 0.020, so the text turns red.
            If e.Data.ToString.Contains("S") Then
                grenzwert = _Zielpunkte(index_aktuelle_Datenzeile_in_Zielpunkteliste).dSx_erlaubt
                abweichung = _Zielpunkte(index_aktuelle_Datenzeile_in_Zielpunkteliste).dSx_Streckenabweichung
            Else
                grenzwert = _Zielpunkte(index_aktuelle_Datenzeile_in_Zielpunkteliste).dQx_erlaubt
                abweichung = _Zielpunkte(index_aktuelle_Datenzeile_in_Zielpunkteliste).dQx_Querabweichung
            End If
            If Math.Abs(abweichung) > grenzwert Then e.Cell.ForeColor = Color.Red
            ' A target without old coordinates, shown with " [N]", is also marked red in the cell
            ' of that name.
            If e.Cell.Name = "Y/X/Z Ziel" AndAlso Not _Zielpunkte(index_aktuelle_Datenzeile_in_Zielpunkteliste).Polarpunkt_Objekt.Ziel_ALT_Koordinaten Then
                e.Cell.ForeColor = Color.Red
            End If

            ' The GST/DES cell gets a background colour from its value and black text, which
            ' overrides any red set above. In landscape, Substring(4) removes "GST:" or "DES:" and
            ' Trim removes the space, so "GST: 12" becomes "12". An empty colour gives a
            ' transparent background.
            If GST_bzw_DES_in_Grid_anzeigen AndAlso e.Cell.Name = "GST" Then 'Summary-Bereich automatisch in Farbe anzeigen!
                Dim Zeilenanzeige As String
                If ist_Hochformat_Bildschirm() Then
                    Zeilenanzeige = e.Data.ToString.Trim
                Else
                    Zeilenanzeige = e.Data.ToString.Substring(4).Trim
                End If
                If Zeilenanzeige.Length > 0 Then
                    Dim Farbe As Color
                    If Not _DES_in_Grid_anzeigen Then
                        Farbe = Farbe_zu_GST(Zeilenanzeige)
                    Else
                        Farbe = Farbe_zu_DES(Zeilenanzeige)
                    End If
                    If Farbe.IsEmpty Then
                        e.Cell.BackColor = Color.Transparent
                    Else
                        e.Cell.BackColor = Farbe
                    End If
                    e.Cell.ForeColor = Color.Black
                End If
            End If
        Catch ex As Exception
            ' A failure while colouring leaves the cell unchanged, breaking into the debugger only
            ' when one is attached.
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
        End Try
    End Sub
    Private Sub advancedList1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advancedList1.GotFocus
        ' Reselects the remembered row only if it still exists after the list was rebuilt.
        If _zuletzt_selektierte_DataRow >= 0 AndAlso Me.advancedList1.DataRows.Count - 1 >= _zuletzt_selektierte_DataRow Then
            Me.advancedList1.DataRows.Item(_zuletzt_selektierte_DataRow).Selected = True
        End If
    End Sub
    Private Sub advancedList1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advancedList1.LostFocus
        If Me.advancedList1.DataRows.Count > 0 Then
            ' Clears every selection so the row is not highlighted while another control has
            ' focus. If several rows were selected, the highest index is the one remembered.
            For i As Integer = 0 To Me.advancedList1.DataRows.Count - 1
                If Me.advancedList1.DataRows.Item(i).Selected = True Then
                    Me.advancedList1.DataRows.Item(i).Selected = False
                    _zuletzt_selektierte_DataRow = i
                End If
            Next
        End If
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Assigned through the property so its setter also decides between GST and DES.
        GST_bzw_DES_in_Grid_anzeigen = CBool(INI_Wert_lesen(INIWert.Punktliste_GST_bzw_DES_anzeigen))

        ' On portrait screens the header is centred, the list is placed under it at 240 × 180, and
        ' the buttons are moved to the bottom.
        If ist_Hochformat_Bildschirm() Then
            HeaderTitel.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
            HeaderTitel.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel.TextAlign = HorizontalAlignment.Center

            Me.advancedList1.Top = HeaderTitel.Height + HeaderTitel.LabelHeight
            Me.advancedList1.Width = 240
            Me.advancedList1.Height = 180

            ' Makes room for itmMaxdZ, which moves to its own line with the same label width as
            ' the station height.
            Me.Item2.Height += 3 * 19     '3 Zeilen

            Me.itmMaxdZ.LabelWidth = Me.itmStandpunkthöhe.LabelWidth
            Me.itmMaxdZ.NewLine = True

            Me.cmdOK.Size = New Size(110, 29)
            Me.cmdOK.Location = New Point(5, 288)
            Me.cmdAbbrechen.Size = New Size(110, 29)
            Me.cmdAbbrechen.Location = New Point(125, 288)

            ' The GST/DES cell gets a 7-point font and is placed at x 205 with width 35, ending at
            ' the 240-pixel list edge. The other cells are laid out in 80-pixel columns at 80 and
            ' 160.
            CType(Me.RowTemplate.CellTemplates(1), Renvaren.Controls.AdvancedList.TextCell).TextFont = New Font(CType(Me.RowTemplate.CellTemplates(1), Renvaren.Controls.AdvancedList.TextCell).TextFont.Name, 7, CType(Me.RowTemplate.CellTemplates(1), Renvaren.Controls.AdvancedList.TextCell).TextFont.Style)
            Me.RowTemplate.CellTemplates(1).Bounds = New Rectangle(205, Me.RowTemplate.CellTemplates(1).Bounds.Y, 35, Me.RowTemplate.CellTemplates(1).Bounds.Height)
            Me.RowTemplate.CellTemplates(2).Bounds = New Rectangle(Me.RowTemplate.CellTemplates(2).Bounds.X, Me.RowTemplate.CellTemplates(2).Bounds.Y, 80, Me.RowTemplate.CellTemplates(2).Bounds.Height)
            Me.RowTemplate.CellTemplates(3).Bounds = New Rectangle(80, Me.RowTemplate.CellTemplates(3).Bounds.Y, 80, Me.RowTemplate.CellTemplates(3).Bounds.Height)
            Me.RowTemplate.CellTemplates(4).Bounds = New Rectangle(160, Me.RowTemplate.CellTemplates(4).Bounds.Y, -1, Me.RowTemplate.CellTemplates(4).Bounds.Height)
            Me.RowTemplate.CellTemplates(5).Bounds = New Rectangle(Me.RowTemplate.CellTemplates(5).Bounds.X, Me.RowTemplate.CellTemplates(5).Bounds.Y, 80, Me.RowTemplate.CellTemplates(5).Bounds.Height)
            Me.RowTemplate.CellTemplates(6).Bounds = New Rectangle(80, Me.RowTemplate.CellTemplates(6).Bounds.Y, 80, Me.RowTemplate.CellTemplates(6).Bounds.Height)

            ' The selected-row template gets the same changes so a row keeps its layout when
            ' selected.
            CType(Me.RowTemplateSelektiert.CellTemplates(1), Renvaren.Controls.AdvancedList.TextCell).TextFont = New Font(CType(Me.RowTemplateSelektiert.CellTemplates(1), Renvaren.Controls.AdvancedList.TextCell).TextFont.Name, 7, CType(Me.RowTemplateSelektiert.CellTemplates(1), Renvaren.Controls.AdvancedList.TextCell).TextFont.Style)
            Me.RowTemplateSelektiert.CellTemplates(1).Bounds = New Rectangle(205, Me.RowTemplateSelektiert.CellTemplates(1).Bounds.Y, 35, Me.RowTemplateSelektiert.CellTemplates(1).Bounds.Height)
            Me.RowTemplateSelektiert.CellTemplates(2).Bounds = New Rectangle(Me.RowTemplateSelektiert.CellTemplates(2).Bounds.X, Me.RowTemplateSelektiert.CellTemplates(2).Bounds.Y, 80, Me.RowTemplateSelektiert.CellTemplates(2).Bounds.Height)
            Me.RowTemplateSelektiert.CellTemplates(3).Bounds = New Rectangle(80, Me.RowTemplateSelektiert.CellTemplates(3).Bounds.Y, 80, Me.RowTemplateSelektiert.CellTemplates(3).Bounds.Height)
            Me.RowTemplateSelektiert.CellTemplates(4).Bounds = New Rectangle(160, Me.RowTemplateSelektiert.CellTemplates(4).Bounds.Y, -1, Me.RowTemplateSelektiert.CellTemplates(4).Bounds.Height)
            Me.RowTemplateSelektiert.CellTemplates(5).Bounds = New Rectangle(Me.RowTemplateSelektiert.CellTemplates(5).Bounds.X, Me.RowTemplateSelektiert.CellTemplates(5).Bounds.Y, 80, Me.RowTemplateSelektiert.CellTemplates(5).Bounds.Height)
            Me.RowTemplateSelektiert.CellTemplates(6).Bounds = New Rectangle(80, Me.RowTemplateSelektiert.CellTemplates(6).Bounds.Y, 80, Me.RowTemplateSelektiert.CellTemplates(6).Bounds.Height)
        End If
    End Sub
End Class
