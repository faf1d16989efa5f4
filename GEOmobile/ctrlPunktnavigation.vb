' A point-picker control: it shows the points passed in a filterable grid and reports the one the
' user chooses through the public DialogResult field and Gewählter_Index. The constructor adjusts
' the layout, fills the grid by calling the search-text handler directly, and activates the
' starting row. Each change of the search text rebuilds the grid from PNR_Suche_passende_Punkte.
' Grid columns hold PNR, Punktcode, Index and a "1"/"0" photo flag in that order, and
' CustomizeCell reads the hidden ones. The host must forward KeyDown and KeyPress itself, because
' they are not event handlers.
Imports Renvaren.Controls.DetailView

Public Class ctrlPunktnavigation
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A plain field, not a form property; it stays None until a button, Esc, Enter or F10 sets it
    ''' to OK or Cancel, so the host has to check it.
    ''' </summary>
    Public DialogResult As DialogResult = Windows.Forms.DialogResult.None

    Private _Punkte_in_Berechnung As List(Of PNR_Suche_Daten)
    Private _Punktcode_wird_angezeigt As Boolean

    ''' <summary>
    ''' Holds the Index of the chosen point; the start and end buttons set it to 1 and to the list
    ''' count, so it is treated as 1-based.
    ''' </summary>
    Private _Gewählter_Index As Integer = 1

    ''' <summary>
    ''' Cached camera icon, scaled once on first use and then shared by every photo cell.
    ''' </summary>
    Private _Image_Camera As Image = Nothing

    Public ReadOnly Property Gewählter_Index As Integer
        Get
            Return _Gewählter_Index
        End Get
    End Property

    ''' <summary>
    ''' aktueller_Index is 1-based: the grid row aktueller_Index - 1 gets activated after the
    ''' initial fill.
    ''' </summary>
    Sub New(aktueller_Index As Integer, Maximum As Integer, Punkte_in_Berechnung As List(Of PNR_Suche_Daten), Optional Punktcode_anzeigen As Boolean = True)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        If ist_Hochformat_Bildschirm() Then

            ' Fixed portrait sizes in pixels, assigned before Skalieren is called.
            Me.Width = 230
            Me.Height = 240

            Label1.Width = 230
            GridPunkte.Width = 230

            Column0.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.MinimumWidth
            Column0.MinimumWidth = 75
            Column1.MinimumWidth = 75
            Column2.MinimumWidth = 45

            GridPunkte.ScrollBars = ScrollBars.Both

            cmdLinksAnfang.Size = New System.Drawing.Size(105, 29)
            cmdLinksAnfang.Location = New System.Drawing.Point(5, 168)
            cmdLinksAnfang.ImageLocation = New System.Drawing.Point(40, -1)

            cmdRechtsEnde.Size = New System.Drawing.Size(105, 29)
            cmdRechtsEnde.Location = New System.Drawing.Point(120, 168)
            cmdRechtsEnde.ImageLocation = New System.Drawing.Point(40, -1)

            cmdOK.Size = New System.Drawing.Size(105, 29)
            cmdOK.Location = New System.Drawing.Point(5, 205)

            cmdAbbrechen.Size = New System.Drawing.Size(105, 29)
            cmdAbbrechen.Location = New System.Drawing.Point(120, 205)

        End If

        Skalieren(Me, 0, 0)

        Style_Neupunkt.ForeColor = Farbe_Koordinaten_NEU

        ' The Punktcode column is hidden by zero width rather than removed, because CustomizeCell
        ' still reads StringData(1) to colour new points.
        If Not Punktcode_anzeigen Then
            GridPunkte.Columns(1).AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
            GridPunkte.Columns(1).MinimumWidth = 0
            GridPunkte.Columns(1).Width = 0
        End If
        ' Column 3 is always hidden; it only carries the photo flag for the camera icon.
        GridPunkte.Columns(3).AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        GridPunkte.Columns(3).MinimumWidth = 0
        GridPunkte.Columns(3).Width = 0

        _Punktcode_wird_angezeigt = Punktcode_anzeigen

        ' Must be assigned before the call below, since the filter iterates this list and a
        ' Nothing list would throw.
        _Punkte_in_Berechnung = Punkte_in_Berechnung

        ' Fills the grid initially; with empty search text every point is listed in its original
        ' order.
        txtPNR_Suche_Changed(txtPNR_Suche, New Renvaren.Controls.DetailView.ItemEventArgs)

        If GridPunkte.Rows.Count > 0 Then
            GridPunkte.EnsureVisible(aktueller_Index - 1, 0)
            GridPunkte.ActivateCell(aktueller_Index - 1, 0)
        End If

    End Sub

    Public Sub Setze_Fokus()
        GridPunkte.Focus()
        If Not GridPunkte.SelectedCell Is Nothing AndAlso GridPunkte.SelectedCell.RowIndex >= 0 Then
            GridPunkte.ActivateCell(GridPunkte.SelectedCell.RowIndex, GridPunkte.SelectedCell.ColumnIndex)
        End If
        Funktionen.Aktiviere_MDI_Hauptfenster_x86()
    End Sub

    Private Sub GridPunkte_CustomizeCell(sender As Object, e As Renvaren.Controls.SmartGrid.CustomizeCellEventArgs) Handles GridPunkte.CustomizeCell

        ' With the code column hidden, rows whose code is "N" get the new-point colour instead;
        ' selected cells keep Style1 so the selection colours still show.
        If Not _Punktcode_wird_angezeigt AndAlso Not e.Cell Is Nothing AndAlso e.Cell.RowIndex >= 0 Then
            If Not e.Cell.Selected AndAlso
                    e.Cell.Row.StringData(1) = "N" Then
                e.Cell.Style = Style_Neupunkt
            Else
                e.Cell.Style = Style1
            End If
        End If

        If Not e.Cell Is Nothing AndAlso e.Cell.RowIndex >= 0 AndAlso
            e.Cell.ColumnIndex = 0 Then

            If e.Cell.Row.StringData(3) = "1" Then
                If _Image_Camera Is Nothing Then
                    ' Example: with Skalierungsfaktor_Y = 1, Floor(16 * 1 * 0.9) = 14, so skal =
                    ' 14 / 128 = 0.109375; with a factor of 2 it is 28 / 128 = 0.21875.
                    Dim skal As Double = Math.Floor(16 * Globale_Objekte.Skalierungsfaktor_Y * 0.9) / 128
                    _Image_Camera = Funktionen.Skaliere_Image(My.Resources.Camera, skal, skal)
                End If
                e.Cell.Image = _Image_Camera
            Else
                e.Cell.Image = Nothing
            End If
        End If

    End Sub

#Region "Grid-Steuerung"

    ''' <summary>
    ''' Selection colours signal focus: dark blue while the grid has focus, light steel blue
    ''' otherwise.
    ''' </summary>
    Private Sub SmartGrid1_GotFocus(sender As Object, e As System.EventArgs) Handles GridPunkte.GotFocus

        GridPunkte.SelectionBackColor = Color.DarkBlue
        GridPunkte.SelectionForeColor = Color.White

    End Sub
    Private Sub SmartGrid1_LostFocus(sender As Object, e As System.EventArgs) Handles GridPunkte.LostFocus

        GridPunkte.SelectionBackColor = Color.LightSteelBlue
        GridPunkte.SelectionForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' Tab always moves to the next control. Down only moves focus when the grid is not focused, or
    ''' from the grid's last row to cmdLinksAnfang; otherwise e stays unhandled so the grid moves
    ''' down a row.
    ''' </summary>
    Public Sub KeyDown(sender As Object, ByRef e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            If Not GridPunkte.Focused OrElse e.KeyCode = Keys.Tab Then
                nächstes_Control()
                e.Handled = True
            ElseIf GridPunkte.Focused AndAlso GridPunkte.ActiveRowIndex = GridPunkte.Rows.Count - 1 Then
                cmdLinksAnfang.Focus()
                e.Handled = True
            End If
        End If
        ' Mirror of the above: Shift+Tab goes back, and Up on the grid's first row returns to the
        ' search field.
        If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            If Not GridPunkte.Focused OrElse e.KeyCode = Keys.Tab Then
                vorheriges_Control()
                e.Handled = True
            ElseIf GridPunkte.Focused AndAlso GridPunkte.ActiveRowIndex = 0 Then
                DetailView1.SelectedItem = txtPNR_Suche
                DetailView1.Focus()
                txtPNR_Suche.SetFocus()
                e.Handled = True
            End If
        End If

        ' F10 confirms like the OK button, but only while OK is enabled.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Enabled Then cmdOK_Click(cmdOK, New EventArgs)
        End If
    End Sub
    Public Sub KeyPress(sender As Object, ByRef e As System.Windows.Forms.KeyPressEventArgs)

        ' Esc (27) cancels.
        If AscW(e.KeyChar) = 27 Then
            e.Handled = True
            cmdAbbrechen_Click(Nothing, New EventArgs)
        End If
        ' Enter (13) confirms from the grid, or from the search field when a row is active;
        ' cmdOK_Click beeps if no row is selected.
        If AscW(e.KeyChar) = 13 AndAlso
                    (GridPunkte.Focused OrElse (DetailView1.Focused AndAlso DetailView1.SelectedItem Is txtPNR_Suche AndAlso GridPunkte.ActiveRowIndex >= 0)) Then
            e.Handled = True
            cmdOK_Click(Nothing, New EventArgs)
        End If

        ' Remaining keystrokes in the search field go through the shared point-number input
        ' routine, which may mark them handled.
        If DetailView1.Focused AndAlso DetailView1.SelectedItem Is txtPNR_Suche Then
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
        End If

    End Sub

    ''' <summary>
    ''' Focus cycles search field → grid → cmdLinksAnfang → cmdRechtsEnde → cmdOK → cmdAbbrechen →
    ''' search field; if none of these has focus, nothing happens.
    ''' </summary>
    Private Sub nächstes_Control()

        If DetailView1.Focused AndAlso DetailView1.SelectedItem Is txtPNR_Suche Then
            GridPunkte.Focus()
        ElseIf GridPunkte.Focused Then
            cmdLinksAnfang.Focus()
        ElseIf cmdLinksAnfang.Focused Then
            cmdRechtsEnde.Focus()
        ElseIf cmdRechtsEnde.Focused Then
            cmdOK.Focus()
        ElseIf cmdOK.Focused Then
            cmdAbbrechen.Focus()
        ElseIf cmdAbbrechen.Focused Then
            DetailView1.SelectedItem = txtPNR_Suche
            DetailView1.Focus()
            txtPNR_Suche.SetFocus()
        End If

    End Sub

    Private Sub vorheriges_Control()

        If DetailView1.Focused AndAlso DetailView1.SelectedItem Is txtPNR_Suche Then
            cmdAbbrechen.Focus()
        ElseIf GridPunkte.Focused Then
            DetailView1.SelectedItem = txtPNR_Suche
            DetailView1.Focus()
            txtPNR_Suche.SetFocus()
        ElseIf cmdLinksAnfang.Focused Then
            GridPunkte.Focus()
        ElseIf cmdRechtsEnde.Focused Then
            cmdLinksAnfang.Focus()
        ElseIf cmdOK.Focused Then
            cmdRechtsEnde.Focus()
        ElseIf cmdAbbrechen.Focused Then
            cmdOK.Focus()
        End If

    End Sub

#End Region

    Private Sub cmdLinksAnfang_Click(sender As System.Object, e As System.EventArgs) Handles cmdLinksAnfang.Click
        _Gewählter_Index = 1
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdRechtsEnde_Click(sender As System.Object, e As System.EventArgs) Handles cmdRechtsEnde.Click
        ' Returns the last point's 1-based position; an empty list gives 0.
        _Gewählter_Index = _Punkte_in_Berechnung.Count
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        If GridPunkte.Rows.Count > 0 AndAlso Not GridPunkte.SelectedCell Is Nothing AndAlso GridPunkte.SelectedCell.RowIndex >= 0 Then
            ' Takes the Index stored in column 2, not the row position, so the result stays
            ' correct after filtering. Example: if the filter leaves one row whose Index is 17,
            ' the result is 17.
            _Gewählter_Index = CInt(GridPunkte.Rows(GridPunkte.ActiveRowIndex).StringData(2))
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Beep()
        End If
    End Sub
    Private Sub cmdAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtPNR_Suche_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_Suche.Changed

        Cursor_Waitcursor()
        ' Lets pending messages, such as the wait-cursor change, be processed before the grid
        ' rebuild.
        Application.DoEvents()

        GridPunkte.SuspendLayout()
        ' The grid stays in init mode and disabled while every row is cleared and re-added, and
        ' layout resumes only after the loop.
        GridPunkte.BeginInit()
        GridPunkte.Rows.Clear()

        GridPunkte.Enabled = False

        Dim passende_Punkte As List(Of PNR_Suche_Daten) = PNR_Suche_passende_Punkte(txtPNR_Suche.Text)
        For i As Integer = 0 To passende_Punkte.Count - 1
            With passende_Punkte(i)
                GridPunkte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(New String() {.PNR, .Punktcode, CStr(.Index), If(.Fotos_vorhanden, "1", "0")}))
            End With
        Next

        GridPunkte.EndInit()
        GridPunkte.ResumeLayout()

        GridPunkte.AutoResizeColumns()
        GridPunkte.Enabled = True
        ' Activating row 0 raises SelectionChanged, which re-enables OK; with no matches OK stays
        ' disabled.
        If GridPunkte.Rows.Count > 0 Then
            GridPunkte.EnsureVisible(0, 0)
            GridPunkte.ActivateCell(0, 0)
        End If

        GridPunkte.Refresh()

        Cursor_Default()

    End Sub
    ''' <summary>
    ''' Keeps the list order. A point matches if the trimmed text is empty, if its PNR ends with the
    ''' text, or if the PNR contains a dot and the text is "." or the part before the first dot ends
    ''' with the text. Example: PNR "1005.2" matches "2", "5" (via "1005") and ".", but not "1005.".
    ''' </summary>
    Private Function PNR_Suche_passende_Punkte(PNR As String) As List(Of PNR_Suche_Daten)

        Dim Punkte As New List(Of PNR_Suche_Daten)

        PNR = PNR.Trim
        For i As Integer = 0 To _Punkte_in_Berechnung.Count - 1
            With _Punkte_in_Berechnung(i)
                ' EndsWith and "=" are case-sensitive comparisons.
                If PNR = "" OrElse
                        .PNR.EndsWith(PNR) OrElse
                        (.PNR.Contains(".") AndAlso (PNR = "." OrElse (.PNR.Substring(0, .PNR.IndexOf(".")).EndsWith(PNR)))) Then
                    Punkte.Add(_Punkte_in_Berechnung(i))
                End If
            End With
        Next

        Return Punkte

    End Function

    Private Sub GridPunkte_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles GridPunkte.SelectionChanged
        ' OK is enabled only while a real row is selected, so cmdOK_Click and the F10 and
        ' double-click paths rarely reach the Beep.
        If GridPunkte.Rows.Count > 0 AndAlso Not GridPunkte.SelectedCell Is Nothing AndAlso GridPunkte.SelectedCell.RowIndex >= 0 Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub GridPunkte_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GridPunkte.DoubleClick
        If cmdOK.Enabled Then cmdOK_Click(cmdOK, New EventArgs)
    End Sub

    ''' <summary>
    ''' One selectable point. Index is returned as Gewählter_Index when the point is confirmed, and
    ''' Fotos_vorhanden becomes the "1"/"0" flag in grid column 3.
    ''' </summary>
    Public Class PNR_Suche_Daten

        Public PNR As String = ""
        Public Index As Integer
        Public Punktcode As String = ""
        Public Fotos_vorhanden As Boolean = False

    End Class
End Class
