' Keeps an in-memory list of line-capture entries (Linienerfassung), one per line type shown in
' the grid, and lets the user edit it. Each entry holds a line function, an arc function,
' connection and closing point numbers, and parallel settings. The constructor fills the grid from
' the project parameter; the caller must then call Linienerfassungen_initialisieren, which ticks
' rows that already have an entry and creates unticked placeholder entries for the rest.
' Grid_Linienarten_SelectionChanged loads the selected entry into the controls while
' _Aktualisierung_unterbinden is set, and the Changed handlers write control values back through
' aktualisiere_Linienerfassung_im_RAM. After OK, the caller reads Linienerfassungen_aus_Dialog,
' which drops entries of unticked rows, and reads the computation point lists, whose parallels may
' have been edited in place through the shared overlay dialog.
Imports GEO_mobile.Funktionen
Imports System.Windows.Forms
Imports Renvaren.Controls.SmartGrid
Imports GEO_mobile.Linienerfassung

''' <summary>
''' Tab, arrow, End, Escape, Enter and function keys are all handled in the form's own key handlers,
''' which define the focus order by hand. These handlers stay inactive while the shared parallel
''' overlay control is visible.
''' </summary>
Public Class frmLinienerfassung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Computation points passed in by the caller and kept by reference. When this list is not
    ''' Nothing, every parallel lookup uses GNSS points and ignores the polar list.
    ''' </summary>
    Private _Berechnungspunkte_GNSS As List(Of GPS_Punkt)
    ''' <summary>
    ''' Polar computation points used when no GNSS list was passed. The parallel dialog may change
    ''' the line entries of these points in place.
    ''' </summary>
    Private _Berechnungspunkte_Polar As List(Of Polarpunkt)
    ''' <summary>
    ''' Row of the last click or checkbox toggle. A second click on the same row toggles its
    ''' checkbox. -1 means the next click only selects the row.
    ''' </summary>
    Private _Grid_Linienarten_Click_letzter_RowIndex As Integer = -1
    ''' <summary>
    ''' Computation step being edited, or -1. Points with an equal or later step ID are ignored when
    ''' searching for an open line start. The usage check before deleting a line type skips this
    ''' step.
    ''' </summary>
    Private _BerechnungsschrittID As Integer = -1
    ''' <summary>
    ''' Working list of entries, matched to grid rows by the exact text of column 1. It stays
    ''' Nothing until Linienerfassungen_initialisieren runs, so rows must not be added before that
    ''' call.
    ''' </summary>
    Private _Linienerfassungen As List(Of Linienerfassung)
    ''' <summary>
    ''' While True, control Changed events do not write into the selected entry. It starts True so
    ''' that nothing is written back before the first SelectionChanged has filled the controls.
    ''' </summary>
    Private _Aktualisierung_unterbinden As Boolean = True
    ''' <summary>
    ''' BerechnungsschrittIDs of points whose parallel was changed through the overlay dialog. Each
    ''' ID is stored once and exposed read-only to the caller.
    ''' </summary>
    Private _bearbeitete_Parallelen_AnfangspunktIDs As New List(Of Integer)

    Public Sub New()
        InitializeComponent()

        ' Fills the grid before the layout is adjusted. With no rows, the focus goes to the add
        ' button instead.
        Linienarten_auflisten()

        ' Portrait screens: Item1 is made 120 high and the grid shrinks by the same amount. Every
        ' control below it moves down by that growth. Example: if Item1 was 80 high, Höhenzuwachs
        ' is 40, the grid loses 40 and the buttons move 40 down.
        If ist_Hochformat_Bildschirm() Then
            Dim Höhenzuwachs As Integer = 120 - Item1.Height
            Item1.Height = 120
            cmdLinieHinzu.Left = 10
            cmdLinieHinzu.Width = 105
            cmdLinieLöschen.Left = 125
            cmdLinieLöschen.Width = 105
            Grid_Linienarten.Left = 10
            Grid_Linienarten.Width = 220
            Grid_Linienarten.Height -= Höhenzuwachs

            ' Labels, the parallel input and the side buttons all move 130 to the left so the
            ' detail area fits the narrower screen.
            Dim Breitenabzug As Integer = 130
            Item7.LabelWidth -= Breitenabzug
            txtPNRAnschluss.LabelWidth -= Breitenabzug
            txtPNRAbschluss.LabelWidth -= Breitenabzug
            chkParallel.LabelWidth -= Breitenabzug
            txtParallel.LabelWidth -= Breitenabzug
            txtParallel.ItemWidth -= Breitenabzug

            cmdAGLinienfunktion.Top += Höhenzuwachs
            cmdAGLinienfunktion.Left -= Breitenabzug
            cmdAGBogenfunktion.Top += Höhenzuwachs
            cmdAGBogenfunktion.Left -= Breitenabzug
            cmdPNRAnschluss.Top += Höhenzuwachs
            cmdPNRAnschluss.Left -= Breitenabzug
            cmdPNRAbschluss.Top += Höhenzuwachs
            cmdPNRAbschluss.Left -= Breitenabzug

            ' The bottom button row is rebuilt as three 70-wide buttons at 10, 85 and 160. This is
            ' why the cancel text is shortened.
            cmdAktiveParalleleÄndern.Left = 10
            cmdAktiveParalleleÄndern.Width = 220
            cmdAktiveParalleleÄndern.Top += Höhenzuwachs - 3
            cmdOK.Top += Höhenzuwachs - 3
            cmdAbbrechen.Top += Höhenzuwachs - 3
            cmdAlsStandard.Top += Höhenzuwachs - 3

            cmdAbbrechen.Text = "Abbr."
            cmdAlsStandard.Width = 70
            cmdOK.Width = 70
            cmdAbbrechen.Width = 70
            cmdAlsStandard.Left = 10
            cmdOK.Left = 85
            cmdAbbrechen.Left = 160
        End If
    End Sub

    ''' <summary>
    ''' Chosen only by whether a GNSS point list is present (see Berechnungspunktart). When both
    ''' lists are Nothing, this yields Polar and the polar branch finds nothing.
    ''' </summary>
    Private Enum eBerechnungspunktart
        GNSS
        Polar
    End Enum
    Private ReadOnly Property Berechnungspunktart As eBerechnungspunktart
        Get
            If _Berechnungspunkte_GNSS IsNot Nothing Then
                Return eBerechnungspunktart.GNSS
            Else
                Return eBerechnungspunktart.Polar
            End If
        End Get
    End Property
    ''' <summary>
    ''' The point where the currently open line of the selected type started, or Nothing. It is
    ''' resolved through Berechnungspunkt_für_aktuelles_Parallelmaß_Index on every access, so the
    ''' result follows the grid selection.
    ''' </summary>
    Private Property Berechnungspunkt_für_aktuelles_Parallelmaß As Object
        Get
            Dim idx As Integer = Berechnungspunkt_für_aktuelles_Parallelmaß_Index()
            If idx >= 0 Then
                If Berechnungspunktart = eBerechnungspunktart.GNSS Then
                    Return _Berechnungspunkte_GNSS(idx)
                Else
                    Return _Berechnungspunkte_Polar(idx)
                End If
            End If
            Return Nothing
        End Get
        Set(value As Object)
            ' Writing replaces the point at the found index and then refreshes the controls, so
            ' the parallel button text shows the new point.
            Dim idx As Integer = Berechnungspunkt_für_aktuelles_Parallelmaß_Index()
            If idx >= 0 Then
                If Berechnungspunktart = eBerechnungspunktart.GNSS Then
                    _Berechnungspunkte_GNSS(idx) = CType(value, GPS_Punkt)
                Else
                    _Berechnungspunkte_Polar(idx) = CType(value, Polarpunkt)
                End If
                Grid_Linienarten_SelectionChanged(Nothing, Nothing)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Walks the points from the newest to the oldest and only looks at entries of the selected
    ''' line type. Each Linienpunkt moves idx back to that point. The first Linienende or
    ''' Linienschluss met stops the search, because an earlier line is already closed. Example with
    ''' points 0 Linienpunkt, 1 Linienende, 2 Linienpunkt, 3 without this type, 4 Linienpunkt: idx
    ''' becomes 4, then 2, and point 1 returns 2. If point 4 were Linienende, the result would be
    ''' -1. If no end is met, the result is the oldest Linienpunkt.
    ''' </summary>
    Private Function Berechnungspunkt_für_aktuelles_Parallelmaß_Index() As Integer
        Dim idx As Integer = -1
        If Berechnungspunktart = eBerechnungspunktart.GNSS Then
            If _Berechnungspunkte_GNSS IsNot Nothing AndAlso _Berechnungspunkte_GNSS.Count > 0 Then
                Dim Linienerfassung As Linienerfassung = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row)
                If Linienerfassung IsNot Nothing Then
                    For i As Integer = _Berechnungspunkte_GNSS.Count - 1 To 0 Step -1
                        Dim Bp As GPS_Punkt = _Berechnungspunkte_GNSS(i)
                        ' With _BerechnungsschrittID = -1 all points count. Otherwise only points
                        ' from earlier steps count, so a re-edited step does not see itself or
                        ' later points.
                        If _BerechnungsschrittID = -1 OrElse Bp.BerechnungsschrittID < _BerechnungsschrittID Then
                            For Each benutzte_Linienerfassung As Linienerfassung In Bp.Linienerfassungen
                                If benutzte_Linienerfassung.Linienart = Linienerfassung.Linienart Then
                                    Select Case benutzte_Linienerfassung.Linienfunktion
                                        Case Linienerfassung.eLinienfunktion.Linienpunkt
                                            idx = i
                                        Case Linienerfassung.eLinienfunktion.Linienende,
                                              Linienerfassung.eLinienfunktion.Linienschluss
                                            ' An end point found before any Linienpunkt means no
                                            ' line of this type is open, so there is no start
                                            ' point whose parallel could be changed.
                                            If idx >= 0 Then
                                                Return idx
                                            Else
                                                Return -1
                                            End If
                                    End Select
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Else
            ' Polar branch, with the same backward search as the GNSS branch above.
            If _Berechnungspunkte_Polar IsNot Nothing AndAlso _Berechnungspunkte_Polar.Count > 0 Then
                Dim Linienerfassung As Linienerfassung = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row)
                If Linienerfassung IsNot Nothing Then
                    For i As Integer = _Berechnungspunkte_Polar.Count - 1 To 0 Step -1
                        Dim Bp As Polarpunkt = _Berechnungspunkte_Polar(i)
                        If _BerechnungsschrittID = -1 OrElse Bp.BerechnungsschrittID < _BerechnungsschrittID Then
                            For Each benutzte_Linienerfassung As Linienerfassung In Bp.Linienerfassungen
                                If benutzte_Linienerfassung.Linienart = Linienerfassung.Linienart Then
                                    Select Case benutzte_Linienerfassung.Linienfunktion
                                        Case Linienerfassung.eLinienfunktion.Linienpunkt
                                            idx = i
                                        Case Linienerfassung.eLinienfunktion.Linienende,
                                              Linienerfassung.eLinienfunktion.Linienschluss
                                            If idx >= 0 Then
                                                Return idx
                                            Else
                                                Return -1
                                            End If
                                    End Select
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        End If
        ' Reached when the loop ends without an end point. The result is then the oldest
        ' Linienpunkt, or -1 if there was none or no row entry was found.
        Return idx
    End Function

    ''' <summary>
    ''' Scaling and hardware-key setup come first. KeyPreview lets the form see every key before the
    ''' focused control, which the manual navigation below depends on. The final SelectionChanged
    ''' call syncs the controls with the grid and clears the write-back block.
    ''' </summary>
    Private Sub frmLinienerfassung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        KeyPreview = True
        Grid_Linienarten_SelectionChanged(Nothing, Nothing)
    End Sub

    Private Sub frmLinienerfassung_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While the shared overlay control is open, its own forwarded handlers process the keys,
        ' so this handler does nothing.
        If _ParalleleÄndern_Control Is Nothing OrElse
           _ParalleleÄndern_Control.IsDisposed OrElse
           Not _ParalleleÄndern_Control.Visible Then

            'hier wird das komplette Verhalten von Tab gesteuert. Windows macht selbst rein nichts!
            If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                ' A hardware key that maps to Tab is replaced by a real Tab keystroke, with Shift
                ' kept, so the Tab branches below handle it.
                e.Handled = True
                Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
                ' F6 opens the telemetry and tachymeter menu for this form.
                e.Handled = True
                Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
                ' F10 acts as a click on OK, but only while OK is enabled.
                e.Handled = True
                'Return-Taste als Klick auf OK interpretieren
                If cmdOK.Enabled Then cmdOK_Click(cmdOK, New System.EventArgs)

            Else
                ' F4 in either point-number field opens the point picker for that field, as its
                ' button would.
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 Then
                    If DetailView_MideVo1.SelectedItem Is txtPNRAnschluss Then
                        cmdPNRAnschluss_Click(Nothing, Nothing)
                        Exit Sub
                    ElseIf DetailView_MideVo1.SelectedItem Is txtPNRAbschluss Then
                        cmdPNRAbschluss_Click(Nothing, Nothing)
                        Exit Sub
                    End If
                End If

                ' Tab in a point-number field first completes the number with a forced suggestion
                ' list. It then returns, so the general Tab navigation below does not run as well.
                If e.KeyData = Keys.Tab AndAlso DetailView_MideVo1.Focused Then
                    If DetailView_MideVo1.SelectedItem Is txtPNRAnschluss OrElse
                       DetailView_MideVo1.SelectedItem Is txtPNRAbschluss Then
                        e.Handled = True
                        PNR_Vervollständigen(True)
                        Exit Sub
                    End If
                End If

                ' Forward navigation. The focus order is: add, delete (if enabled), grid rows,
                ' line function, arc function, detail fields, OK, cancel, and back to add.
                ' Disabled buttons are skipped.
                If (e.KeyCode = Keys.Down) OrElse
                   (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                    If DetailView_MideVo1.Focused Then
                        If e.KeyCode = Keys.Down Then
                            ' Down inside an open combobox list is left to the combobox so the
                            ' user can move through its entries.
                            If Detailview_Combobox_selektiert(DetailView_MideVo1) _
                            AndAlso CType(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                                Exit Sub
                            End If
                        End If
                        e.Handled = True
                        Nächstes_Control()
                    ElseIf cmdLinieHinzu.Focused Then
                        ' If delete is disabled, the focus goes into the first grid row. With an
                        ' empty grid it jumps straight to OK.
                        If cmdLinieLöschen.Enabled Then
                            cmdLinieLöschen.Focus()
                        ElseIf Grid_Linienarten.Rows.Count > 0 Then
                            Grid_Linienarten.Focus()
                            Grid_Linienarten.ActivateCell(0, 0)
                        Else
                            cmdOK.Focus()
                        End If
                    ElseIf cmdLinieLöschen.Focused Then
                        If Grid_Linienarten.Rows.Count > 0 Then
                            Grid_Linienarten.Focus()
                            Grid_Linienarten.ActivateCell(0, 0)
                        Else
                            cmdOK.Focus()
                        End If
                    ElseIf cmdAGLinienfunktion.Focused Then
                        If cmdAGBogenfunktion.Enabled Then
                            cmdAGBogenfunktion.Focus()
                        Else
                            DetailView_MideVo1.SelectedItem = txtPNRAnschluss
                            txtPNRAnschluss.SetFocus()
                        End If
                    ElseIf cmdAGBogenfunktion.Focused Then
                        DetailView_MideVo1.SelectedItem = txtPNRAnschluss
                        txtPNRAnschluss.SetFocus()
                    ElseIf cmdOK.Focused Then
                        cmdAbbrechen.Focus()
                    ElseIf cmdAbbrechen.Focused Then
                        cmdLinieHinzu.Focus()
                    ElseIf Grid_Linienarten.Focused Then
                        ' Inside the grid, the key moves one row down. After the last row the
                        ' focus leaves to the line-function button, or to OK when no ticked row is
                        ' selected.
                        If Grid_Linienarten.ActiveRowIndex < Grid_Linienarten.Rows.Count - 1 Then
                            Grid_Linienarten.ActivateCell(Grid_Linienarten.ActiveRowIndex + 1, Grid_Linienarten.ActiveColumnIndex)
                        Else
                            If cmdAGLinienfunktion.Enabled Then
                                cmdAGLinienfunktion.Focus()
                            Else
                                cmdOK.Focus()
                            End If
                        End If
                    Else
                        cmdLinieHinzu.Focus()
                    End If
                    e.Handled = True
                End If

                ' Backward navigation, the reverse of the forward order above. From OK it goes to
                ' the parallel field, the parallel checkbox or the last grid row, whichever is
                ' available first.
                If (e.KeyCode = Keys.Up) OrElse
                   (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                    If DetailView_MideVo1.Focused Then
                        If e.KeyCode = Keys.Up Then
                            If Detailview_Combobox_selektiert(DetailView_MideVo1) _
                            AndAlso CType(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                                Exit Sub
                            End If
                        End If
                        e.Handled = True
                        Vorheriges_Control()
                    ElseIf cmdOK.Focused Then
                        If txtParallel.Enabled Then
                            DetailView_MideVo1.SelectedItem = txtParallel
                            txtParallel.SetFocus()
                        ElseIf chkParallel.Enabled Then
                            DetailView_MideVo1.SelectedItem = chkParallel
                            chkParallel.SetFocus()
                        ElseIf Grid_Linienarten.Rows.Count > 0 Then
                            Grid_Linienarten.Focus()
                            Grid_Linienarten.ActivateCell(Grid_Linienarten.Rows.Count - 1, 0)
                        Else
                            cmdLinieHinzu.Focus()
                        End If
                    ElseIf cmdLinieLöschen.Focused Then
                        cmdLinieHinzu.Focus()
                    ElseIf cmdLinieHinzu.Focused Then
                        cmdAbbrechen.Focus()
                    ElseIf cmdAGLinienfunktion.Focused Then
                        Grid_Linienarten.Focus()
                    ElseIf cmdAGBogenfunktion.Focused Then
                        If cmdAGLinienfunktion.Enabled Then
                            cmdAGLinienfunktion.Focus()
                        Else
                            Grid_Linienarten.Focus()
                        End If
                    ElseIf cmdAbbrechen.Focused Then
                        cmdOK.Focus()
                    ElseIf Grid_Linienarten.Focused Then
                        ' In the first grid row, going up leaves the grid for delete or add.
                        If Grid_Linienarten.ActiveRowIndex > 0 Then
                            Grid_Linienarten.ActivateCell(Grid_Linienarten.ActiveRowIndex - 1, Grid_Linienarten.ActiveColumnIndex)
                        Else
                            If cmdLinieLöschen.Enabled Then
                                cmdLinieLöschen.Focus()
                            Else
                                cmdLinieHinzu.Focus()
                            End If
                        End If
                    Else
                        cmdLinieHinzu.Focus()
                    End If
                    e.Handled = True
                End If


                ' End jumps to OK unless an input field of the detail view is selected, where End
                ' must keep moving the text cursor.
                If e.KeyCode = Keys.End AndAlso Not DetailView_Eingabefeld_selektiert(DetailView_MideVo1) Then
                    cmdOK.Focus()
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Character-level handling, again inactive while the overlay control is open.
    ''' </summary>
    Private Sub frmLinienerfassung_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If _ParalleleÄndern_Control Is Nothing OrElse
           _ParalleleÄndern_Control.IsDisposed OrElse
           Not _ParalleleÄndern_Control.Visible Then

            ' Escape cancels the dialog.
            If e.KeyChar = Chr(27) Then 'esc 
                e.Handled = True
                cmdAbbrechen_Click(cmdAbbrechen, New System.EventArgs)
            End If

            ' Space on the grid toggles the active row's checkbox, like a checkbox edit.
            If e.KeyChar = " "c AndAlso Grid_Linienarten.Focused Then
                If Grid_Linienarten.ActiveRowIndex >= 0 Then
                    e.Handled = True
                    Grid_Punkte_CheckBoxEdit(Nothing, Nothing)
                    Grid_Linienarten.Refresh()
                End If

            Else
                ' Enter on a closed combobox is left to the combobox. In any other case it
                ' completes the point number in the point fields, or moves to the next control.
                If e.KeyChar = ControlChars.Cr AndAlso DetailView_MideVo1.Focused Then
                    If Detailview_Combobox_selektiert(DetailView_MideVo1) _
                    AndAlso Not CType(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                        Exit Sub
                    End If
                    e.Handled = True
                    If DetailView_MideVo1.SelectedItem Is txtPNRAnschluss OrElse
                       DetailView_MideVo1.SelectedItem Is txtPNRAbschluss Then
                        PNR_Vervollständigen()
                    Else
                        Nächstes_Control()
                    End If
                End If
                ' Every key typed into a point-number field goes to the shared point-entry
                ' handling. This happens even right after Enter has been handled above.
                If DetailView_MideVo1.SelectedItem Is txtPNRAnschluss OrElse
                   DetailView_MideVo1.SelectedItem Is txtPNRAbschluss Then
                    PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView_MideVo1.SelectedItem, e.Handled, True, False, False, 1)

                ElseIf e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                    ' On a system whose decimal separator is a comma, a typed period is swallowed
                    ' and a comma is sent instead.
                    e.Handled = True
                    Funktionen.SendKeys(",")
                End If
            End If
        End If
    End Sub


    Private Sub cmdOK_Click(sender As System.Object, e As EventArgs) Handles cmdOK.Click
        ' Saves the grid's line-type list before the result is set. The caller collects the
        ' entries separately through Linienerfassungen_aus_Dialog.
        Speichere_Linienarten_zum_Projekt()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(sender As System.Object, e As EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Writes the text of every row, ticked or not, in grid order, including the numeric prefix, as
    ''' the project's line types.
    ''' </summary>
    Private Sub Speichere_Linienarten_zum_Projekt()
        Dim Linienarten As New List(Of String)
        For i As Integer = 0 To Grid_Linienarten.Rows.Count - 1
            Linienarten.Add(CStr(Grid_Linienarten.Rows(i).Item(1)))
        Next
        Parameter.Linienerfassung_Linienarten_in_DB = Linienarten
    End Sub

    ''' <summary>
    ''' A second click on the already active row, outside the checkbox column, toggles its tick. A
    ''' first click only records the row. Clicks in column 0 go through the CheckBoxEdit event
    ''' instead.
    ''' </summary>
    Private Sub Grid_Linienarten_Click(sender As System.Object, e As EventArgs) Handles Grid_Linienarten.Click
        If Grid_Linienarten.ActiveRowIndex >= 0 AndAlso
           Grid_Linienarten.ActiveColumnIndex <> 0 AndAlso
           Grid_Linienarten.ActiveRowIndex = _Grid_Linienarten_Click_letzter_RowIndex Then
            Grid_Punkte_CheckBoxEdit(Nothing, Nothing)
            Grid_Linienarten.Refresh()
        End If
        _Grid_Linienarten_Click_letzter_RowIndex = Grid_Linienarten.ActiveRowIndex
        ' Reapplies the dark selection colours, because a click does not always raise GotFocus.
        Grid_Linienarten_GotFocus(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The tick is stored as the string "True" or "False" in column 0 and is flipped here. The
    ''' refresh afterwards enables or disables the detail controls to match.
    ''' </summary>
    Private Sub Grid_Punkte_CheckBoxEdit(sender As System.Object, e As CheckBoxEditEventArgs) Handles Grid_Linienarten.CheckBoxEdit
        Dim ist_aktiv As Boolean = (Grid_Linienarten.Rows(Grid_Linienarten.ActiveRowIndex).Item(0) = "True")
        Grid_Linienarten.Rows(Grid_Linienarten.ActiveRowIndex).Item(0) = If(ist_aktiv, "False", "True")
        Grid_Linienarten_SelectionChanged(Nothing, Nothing)
        ' Must come after the SelectionChanged call, which resets the last row to -1. Otherwise
        ' the next click on this row would not toggle again.
        _Grid_Linienarten_Click_letzter_RowIndex = Grid_Linienarten.ActiveRowIndex
    End Sub

    Private Sub Grid_Linienarten_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Grid_Linienarten.Paint
        ' Draws column 0 as enlarged checkboxes.
        SmartGrid_Paint_LargeCheckbox(sender, 0, e)
    End Sub

    ''' <summary>
    ''' Dark selection while the grid has focus and light selection without it, so the user can see
    ''' whether arrow keys move in the grid.
    ''' </summary>
    Private Sub Grid_Linienarten_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid_Linienarten.GotFocus
        Grid_Linienarten.SelectionBackColor = Color.DarkBlue
        Grid_Linienarten.SelectionForeColor = Color.White
    End Sub

    Private Sub Grid_Linienarten_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid_Linienarten.LostFocus
        Grid_Linienarten.SelectionBackColor = Color.LightSteelBlue
        Grid_Linienarten.SelectionForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the line types stored in the project parameter. Every row starts
    ''' unticked; ticks come only from Linienerfassungen_initialisieren.
    ''' </summary>
    Private Sub Linienarten_auflisten()

        Cursor_Waitcursor()

        ' Rows are added between BeginInit/SuspendLayout and EndInit/ResumeLayout so the grid does
        ' not lay out again for each row.
        Grid_Linienarten.BeginInit()
        Grid_Linienarten.SuspendLayout()
        Grid_Linienarten.Rows.Clear()

        Dim Linienarten As List(Of String) = Parameter.Linienerfassung_Linienarten_in_DB
        For Each Linienart As String In Linienarten

            Dim nrow As New Row(2)
            nrow.Item(0) = "False" 'aktiv (checkbox)
            nrow.Item(1) = Linienart 'Anzeige
            Grid_Linienarten.Rows.Add(nrow)
        Next
        Grid_Linienarten.EndInit()
        Grid_Linienarten.ResumeLayout()

        Cursor_Default()

        ' Activates column 1 of the first row and records it as clicked, so a single further click
        ' on that row toggles it.
        If Grid_Linienarten.Rows.Count > 0 Then
            Grid_Linienarten.Focus()
            Grid_Linienarten.ActivateCell(0, 1)
            _Grid_Linienarten_Click_letzter_RowIndex = 0
        Else
            Grid_Linienarten_SelectionChanged(Nothing, Nothing)
            cmdLinieHinzu.Focus()
        End If
    End Sub

    Private Sub cmdLinieHinzu_Click(sender As System.Object, e As EventArgs) Handles cmdLinieHinzu.Click

        ' Stops when Linienarten_G8L is empty, because the selection dialog would have nothing to
        ' offer.
        If Linienarten_G8L.Count = 0 Then
            Messagebox_mit_Standardbuttons_anzeigen("Keine Linienarten definiert!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        Try
            ' The selection dialog returns the bare name. The numeric prefix is added in
            ' Linienart_hinzu. Nothing or an empty string means the user cancelled.
            Dim result As String = Linienart_auswählen("Linienart hinzufügen", Nothing, Nothing)

            If result IsNot Nothing AndAlso result <> String.Empty Then
                Grid_Linienarten.Focus()
                Linienart_hinzu(result)
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler im Linienartendialog aufgetreten!")
        End Try

        ' Lets pending paint and focus messages run after the selection dialog closes.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' True only when a real data row is selected, not a header row and not a negative row index.
    ''' </summary>
    Private Function Linie_selektiert() As Boolean
        Return Grid_Linienarten.SelectedCell IsNot Nothing AndAlso
               Grid_Linienarten.SelectedCell.Row IsNot Nothing AndAlso
               Not Grid_Linienarten.SelectedCell.Row.IsHeader AndAlso
               Not Grid_Linienarten.SelectedCell.RowIndex < 0
    End Function

    ''' <summary>
    ''' Deleting is refused while another computation step still uses the line type. Otherwise,
    ''' after confirmation, the first entry with that name and the row itself are removed.
    ''' </summary>
    Private Sub cmdLinieLöschen_Click(sender As System.Object, e As EventArgs) Handles cmdLinieLöschen.Click
        If Linie_selektiert() Then
            Dim Linienart As String = Grid_Linienarten.SelectedCell.Row.Item(1).ToString
            If Not darf_Linienart_gelöscht_werden(Linienart) Then
                Messagebox_mit_Standardbuttons_anzeigen("Löschen nicht möglich, da die gewählte Linienart bereits verwendet wird!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Grid_Linienarten.Focus()
                Exit Sub
            End If
            If Messagebox_mit_Standardbuttons_anzeigen("Linienart '" & Linienart & "' wirklich entfernen?",
                                                       MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxDefaultButton.Button2,
                                                       Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = MsgBoxResult.Ok Then

                ' Only the first matching entry is removed. Exit For also ends the loop right
                ' after the list has been changed.
                For Each Linienerfassung_temp In _Linienerfassungen
                    If Linienerfassung_temp.Linienart = Linienart Then
                        _Linienerfassungen.Remove(Linienerfassung_temp)
                        Exit For
                    End If
                Next

                Grid_Linienarten.Rows.Remove(Grid_Linienarten.SelectedCell.Row)
                ' After a delete, the last row becomes active. With no rows left, the controls are
                ' cleared and the focus goes to the add button.
                If Grid_Linienarten.Rows.Count > 0 Then
                    Grid_Linienarten.Focus()
                    Grid_Linienarten.ActivateCell(Grid_Linienarten.Rows.Count - 1, 1)
                Else
                    Grid_Linienarten_SelectionChanged(Nothing, Nothing)
                    cmdLinieHinzu.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads every stored computation and looks only at types GPS_erfassen and Ziele_erfassen. Each
    ''' of their steps has its line entries parsed from XML. Any entry with exactly this line type
    ''' text blocks the deletion.
    ''' </summary>
    Private Function darf_Linienart_gelöscht_werden(Linienart As String) As Boolean
        Try
            Cursor_Waitcursor()

            'Bestehende Linienerfassungen durchsuchen (StringCompare mit Linienart)
            Dim Berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen("")
            For Each B As Berechnung In Berechnungen
                Select Case B.Typ
                    Case Berechnung.Typdefinitionen.GPS_erfassen,
                         Berechnung.Typdefinitionen.Ziele_erfassen

                        Dim BSchritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(B.ID)
                        For Each BS As Berechnungsschritt In BSchritte
                            'Den aktuellen Berechnungsschritt selber darf man löschen, da ja der ganze Dialog (mit ggf. neuen Linienerfassungen) nochmal neu geladen wird!
                            If BS.ID <> _BerechnungsschrittID Then
                                Dim Linienerfassungen As List(Of Linienerfassung) = Linienerfassung.FromXMLString(BS.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen))
                                For Each Linienerfassung As Linienerfassung In Linienerfassungen
                                    If Linienerfassung.Linienart = Linienart Then
                                        Return False
                                    End If
                                Next
                            End If
                        Next
                End Select
            Next
            Return True
        Catch ex As Exception
            ' If the check fails, the method returns False, so deletion is refused rather than
            ' allowed.
            Fehlerdialog(ex, "Fehler bei der Prüfung der Verwendungen dieser Linienart!")
            Return False
        Finally
            Cursor_Default()
        End Try
    End Function

    Private Sub Linienart_hinzu(Linienartname_ohne_Index As String)
        ' Row texts have the form "<number>-<name>". The new row gets the highest existing number
        ' plus one. Example: with "1-Name" and "3-Name", the new row is "4-<name>". With an empty
        ' grid, it is "1-<name>".
        Dim Max_Index As Integer = 0
        For i As Integer = 0 To Grid_Linienarten.Rows.Count - 1
            Dim Zeile As String = Grid_Linienarten.Rows(i).Item(1).ToString
            Dim IndexString As String = Zeile.Split("-"c)(0)
            ' A row text with no number before the first hyphen makes CInt throw. The exception
            ' reaches the Try in cmdLinieHinzu_Click.
            Dim Index As Integer = CInt(IndexString)
            If Index > Max_Index Then
                Max_Index = Index
            End If
        Next

        Dim nrow As New Row(2)
        nrow.Item(0) = "False" 'aktiv (checkbox)
        nrow.Item(1) = Max_Index + 1 & "-" & Linienartname_ohne_Index 'Anzeige
        nrow.Height = Grid_Linienarten.RowHeight

        ' Creates the matching placeholder entry before the row exists, using the same numbered
        ' text, so Linienerfassung_zu_Row finds it as soon as the row is selected.
        temporäre_Linienerfassung_hinzufügen(nrow)

        Grid_Linienarten.Rows.Add(nrow)
        Grid_Linienarten.ActivateCell(Grid_Linienarten.Rows.Count - 1, 1)
        _Grid_Linienarten_Click_letzter_RowIndex = Grid_Linienarten.Rows.Count - 1
    End Sub

    ''' <summary>
    ''' Main refresh after any selection or tick change. It sets the enabled state from the row's
    ''' tick, loads the entry's values into the controls and decides how the parallel can be edited.
    ''' </summary>
    Private Sub Grid_Linienarten_SelectionChanged(sender As Object, e As EventArgs) Handles Grid_Linienarten.SelectionChanged
        cmdLinieLöschen.Enabled = Linie_selektiert()

        ' Only a selected and ticked row makes the detail controls editable. An unticked row still
        ' shows its placeholder values.
        Dim l_Aktiv As Boolean = (cmdLinieLöschen.Enabled AndAlso Grid_Linienarten.SelectedCell.Row.Item(0) = "True")

        cmdAGLinienfunktion.Enabled = l_Aktiv
        cmdAGBogenfunktion.Enabled = l_Aktiv

        cmdPNRAnschluss.Enabled = l_Aktiv
        txtPNRAnschluss.Enabled = l_Aktiv
        cmdPNRAbschluss.Enabled = l_Aktiv
        txtPNRAbschluss.Enabled = l_Aktiv
        Item7.Enabled = l_Aktiv
        HeaderMeter.Enabled = l_Aktiv


        chkParallel.Enabled = l_Aktiv
        txtParallel.Enabled = l_Aktiv AndAlso chkParallel.Checked
        If l_Aktiv Then
            txtParallel.LabelForeColor = Color.Black
        Else
            txtParallel.LabelForeColor = DetailView_MideVo1.DisabledForeColor
        End If

        ' The controls below raise Changed events. The flag keeps those events from writing the
        ' values that are being loaded back into the entry.
        _Aktualisierung_unterbinden = True
        If Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row) IsNot Nothing Then
            With Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row)
                cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(.Linienfunktion)
                cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(.Bogenfunktion)
                txtPNRAnschluss.Value = .PNR_Anschluss
                txtPNRAbschluss.Value = .PNR_Abschluss
                chkParallel.Checked = .Parallele
                txtParallel.Value = .Parallelmaß
            End With
        Else
            cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
            cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.ohne)
            txtPNRAnschluss.Value = String.Empty
            txtPNRAbschluss.Value = String.Empty
            chkParallel.Checked = False
            txtParallel.Value = 0
        End If
        ' An arc function only makes sense when a line function other than "ohne" is set.
        cmdAGBogenfunktion.Enabled = l_Aktiv AndAlso cmdAGLinienfunktion.Text <> Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)

        cmdAktiveParalleleÄndern.Enabled = l_Aktiv
        If _Berechnungspunkte_GNSS IsNot Nothing OrElse _Berechnungspunkte_Polar IsNot Nothing Then
            'es muss bestimmt werden, ob die aktive Parallele via Eingabefeld (bei Eröffnung) oder via Berechnung nachträglich änderbar ist
            Dim AktuellerBerechnungspunkt As Object = Berechnungspunkt_für_aktuelles_Parallelmaß

            ' If an open line start exists before this step, its parallel can only be changed
            ' through the button. The checkbox and the offset field are hidden.
            chkParallel.Visible = AktuellerBerechnungspunkt Is Nothing
            txtParallel.Visible = AktuellerBerechnungspunkt Is Nothing
            cmdAktiveParalleleÄndern.Visible = AktuellerBerechnungspunkt IsNot Nothing

            If AktuellerBerechnungspunkt IsNot Nothing Then
                Dim Linienerfassung As Linienerfassung = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row)
                Dim Linienerfassungen As List(Of Linienerfassung) = If(Berechnungspunktart = eBerechnungspunktart.GNSS,
                                                                          CType(AktuellerBerechnungspunkt, GPS_Punkt).Linienerfassungen,
                                                                          CType(AktuellerBerechnungspunkt, Polarpunkt).Linienerfassungen)

                For Each L As Linienerfassung In Linienerfassungen
                    If L.Linienart = Linienerfassung.Linienart Then
                        ' The button shows the start point's value for evaluation with three
                        ' decimals in the current culture, or a fixed text when that value is 0.
                        If L.Parallelmaß_für_Auswertung() <> 0 Then
                            cmdAktiveParalleleÄndern.Text = "aktive Parallele: " & L.Parallelmaß_für_Auswertung().ToString("0.000") & "m"
                        Else
                            cmdAktiveParalleleÄndern.Text = "keine Parallele aktiv"
                        End If
                        Exit For
                    End If
                Next
            End If
        End If

        ' Clearing the last click row means the first click after a selection change only selects.
        _Grid_Linienarten_Click_letzter_RowIndex = -1
        DetailView_MideVo1.Refresh()
        Me.Refresh()
        ' From here on, control changes are written into the newly selected entry.
        _Aktualisierung_unterbinden = False
    End Sub

    ''' <summary>
    ''' The offset field is editable only while the checkbox is both enabled and checked. The new
    ''' state is then stored in the entry.
    ''' </summary>
    Private Sub chkParallel_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles chkParallel.Changed
        txtParallel.Enabled = chkParallel.Enabled AndAlso chkParallel.Checked
        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    Private Sub cmdPNRAnschluss_Click(sender As Object, e As EventArgs) Handles cmdPNRAnschluss.Click
        ' Disposes the shared point matrix form before use. It is recreated when the reference is
        ' Nothing and then reinitialised with all project points.
        Form_Dispose_x86(Globale_Objekte.myfrmPunktmatrix)
        If Globale_Objekte.myfrmPunktmatrix Is Nothing Then Globale_Objekte.myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        Globale_Objekte.myfrmPunktmatrix.ReInit(Globale_Objekte.Punkte, 1, True, True, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
        Globale_Objekte.myfrmPunktmatrix.ShowDialog()
        Dim Punktwahl_Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        ' A point number is taken only when exactly one point was chosen. Cancelling or choosing
        ' several points leaves the field unchanged.
        If Punktwahl_Gewählte_Punkte.Count = 1 Then
            txtPNRAnschluss.Value = Punktwahl_Gewählte_Punkte(0).eg.Punktnummer
        End If
        ' The focus goes back to the field so the user can keep typing or confirm.
        Me.DetailView_MideVo1.Focus()
        DetailView_MideVo1.SelectedItem = txtPNRAnschluss
        txtPNRAnschluss.SetFocus()
    End Sub

    Private Sub cmdPNRAbschluss_Click(sender As Object, e As EventArgs) Handles cmdPNRAbschluss.Click
        Form_Dispose_x86(Globale_Objekte.myfrmPunktmatrix)
        If Globale_Objekte.myfrmPunktmatrix Is Nothing Then Globale_Objekte.myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        Globale_Objekte.myfrmPunktmatrix.ReInit(Globale_Objekte.Punkte, 1, True, True, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
        Globale_Objekte.myfrmPunktmatrix.ShowDialog()
        Dim Punktwahl_Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        If Punktwahl_Gewählte_Punkte.Count = 1 Then
            txtPNRAbschluss.Value = Punktwahl_Gewählte_Punkte(0).eg.Punktnummer
        End If
        Me.DetailView_MideVo1.Focus()
        DetailView_MideVo1.SelectedItem = txtPNRAbschluss
        txtPNRAbschluss.SetFocus()
    End Sub

    ''' <summary>
    ''' Saves the selected item, pushes pending editor values into the items with UpdateControl, and
    ''' then restores the selection.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional Events_ignorieren As Boolean = True)
        Dim aktuelles_Item As Object = DetailView_MideVo1.SelectedItem

        DetailView_MideVo1.UpdateControl()
        DetailView_MideVo1.SelectedItem = aktuelles_Item
    End Sub

    Private Sub PNR_Vervollständigen(Optional Liste_erzwingen As Boolean = False, Optional Neueingabe_erzwingen As Boolean = False, Optional automatisch_Weiterspringen As Boolean = True, Optional übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
        Try
            If DetailView_MideVo1.Focused Then
                'Hintergrund: Eingabe von PNR/LST und vor Verlassen das Fenster schließen
                'Die PNR/LST konnte aber noch nicht übernommen worden sein, weil die Eingabefelder via Changed-Event übernommen werden.
                'Nach Focusverlust des Formulars wird aber der Watcher des DetailViews unterbrochen, somit wird das Verlassen des Items nicht mehr mitgekriegt!
                'Daher zumindest eine Aktualsisiserung in dem Moment, wo die Combobox gerade noch den Focus hat (Aktualisierung manuell anstoßen!)

                Call Aktualisiere_Detailview_Werte()

                Dim Item As Renvaren.Controls.DetailView.Item = DetailView_MideVo1.SelectedItem
                If Item Is txtPNRAnschluss OrElse
                   Item Is txtPNRAbschluss Then

                    ' A real input is replaced by the result of the similar-point search. If the
                    ' search leaves the field empty, it becomes "0". An empty field or "0" is not
                    ' looked up.
                    If Item.Text <> "" AndAlso Item.Text <> "0" Then
                        If Not Neueingabe_erzwingen Then
                            Item.Value = Ermittle_Ähnliche_PNR(CStr(Item.Value), Nothing, True, Liste_erzwingen, True, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, Item.Tag)
                        End If
                        If Item.Text = "" Then
                            Item.Value = "0"
                        End If
                    End If
                    ' Raising Changed and LostFocus by hand makes txt_Changed store the completed
                    ' number in the entry, even if the detail view would not notice the item being
                    ' left.
                    Dim e_item_event As New Renvaren.Controls.DetailView.ItemEventArgs
                    Item.OnChanged(Item, e_item_event)
                    Item.OnLostFocus(Item, e_item_event)


                    ' Moves on only when a real point number remains. After an empty field or "0",
                    ' the same field stays selected.
                    If automatisch_Weiterspringen Then
                        If Item.Text <> "" AndAlso Item.Text <> "0" Then
                            Nächstes_Control()
                        Else
                            DetailView_MideVo1.SelectedItem = Item
                        End If
                    Else
                        DetailView_MideVo1.SelectedItem = Item
                    End If

                End If
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
    End Sub

    ''' <summary>
    ''' Applies pending values first so the value being left reaches the entry.
    ''' </summary>
    Private Sub Nächstes_Control()

        Aktualisiere_Detailview_Werte(True)

        ' The parallel field, or the checkbox when the field is disabled, is the last stop in the
        ' detail view, so the next stop is OK.
        If DetailView_MideVo1.SelectedItem Is txtParallel Then
            cmdOK.Focus()
        ElseIf DetailView_MideVo1.SelectedItem Is chkParallel AndAlso Not txtParallel.Enabled Then
            'es gilt kein Timingproblem sondern eher ein logisches Problem:
            'der Switch passiert schneller als Application.Doevents die Activate-Methode aufrufen konnte
            cmdOK.Focus()

        Else
            Detailview_Focus_NächstesControl(DetailView_MideVo1, False, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Going back from the first point-number field leaves the detail view for the arc button, the
    ''' line button or the grid, whichever is enabled first.
    ''' </summary>
    Private Sub Vorheriges_Control()
        If DetailView_MideVo1.SelectedItem Is txtPNRAnschluss Then
            If cmdAGBogenfunktion.Enabled Then
                cmdAGBogenfunktion.Focus()
            ElseIf cmdAGLinienfunktion.Enabled Then
                cmdAGLinienfunktion.Focus()
            Else
                Grid_Linienarten.Focus()
            End If
        Else
            Detailview_Focus_NächstesControl(DetailView_MideVo1, True, True, False)
        End If

    End Sub

    ''' <summary>
    ''' Cycles the button text through the line-function names. After the last name, or if the text
    ''' is not in the list, it starts again at the first name.
    ''' </summary>
    Private Sub cmdAGLinienfunktion_Click(sender As System.Object, e As System.EventArgs) Handles cmdAGLinienfunktion.Click
        Dim idx As Integer = Linienfunktionen_StringListe().IndexOf(cmdAGLinienfunktion.Text)
        If idx < 0 OrElse idx = Linienfunktionen_StringListe().Count - 1 Then
            cmdAGLinienfunktion.Text = Linienfunktionen_StringListe(0)
        Else
            cmdAGLinienfunktion.Text = Linienfunktionen_StringListe(idx + 1)
        End If
        ' Enables the arc button again when the chosen line function is not "ohne".
        cmdAGBogenfunktion.Enabled = cmdAGLinienfunktion.Enabled AndAlso cmdAGLinienfunktion.Text <> Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)


        ' aktualisiere_Linienerfassung_im_RAM stores the index of this text in the list as the
        ' enum value, so the list order must match the enum numbering.
        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Cycles the arc-function names in the same way as the line functions.
    ''' </summary>
    Private Sub cmdAGBogenfunktion_Click(sender As System.Object, e As EventArgs) Handles cmdAGBogenfunktion.Click
        Dim idx As Integer = Bogenfunktionen_StringListe().IndexOf(cmdAGBogenfunktion.Text)
        If idx < 0 OrElse idx = Bogenfunktionen_StringListe().Count - 1 Then
            cmdAGBogenfunktion.Text = Bogenfunktionen_StringListe(0)
        Else
            cmdAGBogenfunktion.Text = Bogenfunktionen_StringListe(idx + 1)
        End If
        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Must be called after construction and before the form is shown. It stores the step ID and
    ''' the point lists by reference. It works on the Clone of each given entry, so changes here
    ''' affect the clones, not the caller's entries.
    ''' </summary>
    Public Sub Linienerfassungen_initialisieren(Linienerfassungen As List(Of Linienerfassung), BerechnungsschrittID As Integer, Berechnungspunkte_GNSS As List(Of GPS_Punkt), Berechnungspunkte_Polar As List(Of Polarpunkt))
        _BerechnungsschrittID = BerechnungsschrittID
        _Berechnungspunkte_GNSS = Berechnungspunkte_GNSS
        _Berechnungspunkte_Polar = Berechnungspunkte_Polar

        _Linienerfassungen = New List(Of Linienerfassung)
        For Each Linienerfassung As Linienerfassung In Linienerfassungen
            _Linienerfassungen.Add(Linienerfassung.Clone)
        Next

        ' Rows that match an entry are ticked and keep the entry's values. All other rows get a
        ' placeholder entry. The last ticked row becomes the active row.
        Dim Index_aktive_Zeile As Integer = -1
        For i As Integer = 0 To Grid_Linienarten.Rows.Count - 1
            If Linienerfassung_zu_Row(Grid_Linienarten.Rows(i)) IsNot Nothing Then
                Grid_Linienarten.Rows(i).Item(0) = "True"
                Index_aktive_Zeile = i
            Else
                temporäre_Linienerfassung_hinzufügen(Grid_Linienarten.Rows(i))
            End If
        Next
        If Index_aktive_Zeile >= 0 Then
            Grid_Linienarten.ActiveRowIndex = Index_aktive_Zeile
        End If
    End Sub

    ''' <summary>
    ''' Placeholder for an unticked row: named by the row text, with line function Linienpunkt and
    ''' all other fields at their defaults.
    ''' </summary>
    Private Sub temporäre_Linienerfassung_hinzufügen(Row As Row)
        Dim Linienerfassung As New Linienerfassung
        Linienerfassung.Linienart = CStr(Row.Item(1))
        Linienerfassung.Linienfunktion = eLinienfunktion.Linienpunkt
        _Linienerfassungen.Add(Linienerfassung)
    End Sub

    ''' <summary>
    ''' Finds the first entry whose line type equals the text in column 1, or returns Nothing for a
    ''' header row, a missing row or an uninitialised list.
    ''' </summary>
    Private Property Linienerfassung_zu_Row(rw As Row) As Linienerfassung
        Get
            If rw IsNot Nothing AndAlso Not rw.IsHeader AndAlso _Linienerfassungen IsNot Nothing Then
                For Each LE As Linienerfassung In _Linienerfassungen
                    If LE.Linienart = rw.Item(1) Then
                        Return LE
                    End If
                Next
            End If
            Return Nothing
        End Get
        Set(value As Linienerfassung)
            If rw IsNot Nothing AndAlso Not rw.IsHeader AndAlso _Linienerfassungen IsNot Nothing Then
                For Each LE As Linienerfassung In _Linienerfassungen
                    If LE.Linienart = rw.Item(1) Then
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Removes the entries of unticked rows from the working list and returns that same list. Rows
    ''' deleted earlier have already lost their entries.
    ''' </summary>
    Public Function Linienerfassungen_aus_Dialog() As List(Of Linienerfassung)
        For i As Integer = 0 To Grid_Linienarten.Rows.Count - 1
            If Grid_Linienarten.Rows(i).Item(0) = "False" AndAlso Linienerfassung_zu_Row(Grid_Linienarten.Rows(i)) IsNot Nothing Then
                _Linienerfassungen.Remove(Linienerfassung_zu_Row(Grid_Linienarten.Rows(i)))
            End If
        Next
        Return _Linienerfassungen
    End Function

    ''' <summary>
    ''' Writes all detail control values into the selected row's entry, unless write-back is blocked
    ''' or no entry matches the selection.
    ''' </summary>
    Private Sub aktualisiere_Linienerfassung_im_RAM()
        If Not _Aktualisierung_unterbinden AndAlso Linie_selektiert() AndAlso Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row) IsNot Nothing Then
            With Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row)
                ' Function values are stored as the position of the button text in the name lists.
                .Linienfunktion = Linienerfassung.Linienfunktionen_StringListe.IndexOf(cmdAGLinienfunktion.Text)
                .Bogenfunktion = Linienerfassung.Bogenfunktionen_StringListe.IndexOf(cmdAGBogenfunktion.Text)
                .PNR_Anschluss = CStr(txtPNRAnschluss.Value)
                .PNR_Abschluss = CStr(txtPNRAbschluss.Value)
                .Parallele = chkParallel.Checked
                ' CDbl turns the offset field's value into the stored parallel offset.
                .Parallelmaß = CDbl(txtParallel.Value)
            End With
        End If
    End Sub

    ''' <summary>
    ''' The point-number fields and the offset field write into the entry on every change.
    ''' </summary>
    Private Sub txt_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles _
                                                                                                    txtPNRAbschluss.Changed,
                                                                                                    txtPNRAnschluss.Changed,
                                                                                                    txtParallel.Changed
        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Sets the block before the selection moves. Changed events raised while the selection is
    ''' switching then cannot write old control values into the entry that is selected at that
    ''' moment. SelectionChanged clears the block after loading.
    ''' </summary>
    Private Sub Grid_Linienarten_SelectionChanging(sender As Object, e As Renvaren.Controls.SmartGrid.SelectionChangingEventArgs) Handles Grid_Linienarten.SelectionChanging
        _Aktualisierung_unterbinden = True
    End Sub

    ''' <summary>
    ''' Stores the row texts, with their numeric prefixes, as Linienerfassung_Standard_Linienarten,
    ''' then puts the focus back on OK.
    ''' </summary>
    Private Sub cmdAlsStandard_Click(sender As Object, e As EventArgs) Handles cmdAlsStandard.Click
        Try
            Dim nLinienarten_zu_Standard_Linienarten As New List(Of String)
            For i As Integer = 0 To Grid_Linienarten.Rows.Count - 1
                nLinienarten_zu_Standard_Linienarten.Add(Grid_Linienarten.Rows(i).Item(1).ToString)
            Next
            Linienerfassung_Standard_Linienarten = nLinienarten_zu_Standard_Linienarten

            Messagebox_mit_Standardbuttons_anzeigen("Die in der Liste vorhandenen Linienarten wurden als Vorbelegung für neue Projekte gespeichert.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Speichern der Linienarten als Standardwert!")
        End Try
        cmdOK.Focus()
    End Sub

    ''' <summary>
    ''' Reads the parallel settings of the selected line type from the open line start point and
    ''' edits them in the overlay dialog. On OK it writes them back into that point's entry and
    ''' records the point's step ID.
    ''' </summary>
    Private Sub cmdAktiveParalleleÄndern_Click(sender As Object, e As EventArgs) Handles cmdAktiveParalleleÄndern.Click

        Try
            'falls Parallele wirklich änderbar (nicht nur Anfangspunkt sondern auch mit vorab Parallele markierten Folgepunkten)

            If Berechnungspunkt_für_aktuelles_Parallelmaß Is Nothing Then Exit Sub

            ' Both values keep their defaults, False and 0, if the start point has no entry for
            ' this line type.
            Dim Parallele_zeichnen As Boolean
            Dim Parallelmaß As Double
            If Berechnungspunktart = eBerechnungspunktart.GNSS Then
                For Each LE As Linienerfassung In CType(Berechnungspunkt_für_aktuelles_Parallelmaß, GPS_Punkt).Linienerfassungen
                    If LE.Linienart = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row).Linienart Then
                        Parallele_zeichnen = LE.Parallele
                        Parallelmaß = LE.Parallelmaß
                        Exit For
                    End If
                Next
            Else
                For Each LE As Linienerfassung In CType(Berechnungspunkt_für_aktuelles_Parallelmaß, Polarpunkt).Linienerfassungen
                    If LE.Linienart = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row).Linienart Then
                        Parallele_zeichnen = LE.Parallele
                        Parallelmaß = LE.Parallelmaß
                        Exit For
                    End If
                Next
            End If

            ' The parameters are ByRef, so the values confirmed in the dialog arrive back in these
            ' two locals.
            If NurParalleleÄndern_Dialog(Parallele_zeichnen, Parallelmaß) Then
                Dim LE_BerechnungsschrittID As Integer
                ' The index is looked up again so the point that is changed is the same start
                ' point that the values were read from.
                Dim idx As Integer = Berechnungspunkt_für_aktuelles_Parallelmaß_Index()
                If Berechnungspunktart = eBerechnungspunktart.GNSS Then
                    For Each LE As Linienerfassung In _Berechnungspunkte_GNSS(idx).Linienerfassungen
                        If LE.Linienart = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row).Linienart Then
                            LE.Parallele = Parallele_zeichnen
                            LE.Parallelmaß = Parallelmaß
                            Exit For
                        End If
                    Next
                    LE_BerechnungsschrittID = _Berechnungspunkte_GNSS(idx).BerechnungsschrittID
                Else
                    For Each LE As Linienerfassung In _Berechnungspunkte_Polar(idx).Linienerfassungen
                        If LE.Linienart = Linienerfassung_zu_Row(Grid_Linienarten.SelectedCell.Row).Linienart Then
                            LE.Parallele = Parallele_zeichnen
                            LE.Parallelmaß = Parallelmaß
                            Exit For
                        End If
                    Next
                    LE_BerechnungsschrittID = _Berechnungspunkte_Polar(idx).BerechnungsschrittID
                End If
                ' The step ID is added only once, however often the same point's parallel is
                ' changed.
                If Not bearbeitete_Parallelen_AnfangspunktIDs.Contains(LE_BerechnungsschrittID) Then
                    bearbeitete_Parallelen_AnfangspunktIDs.Add(LE_BerechnungsschrittID)
                End If
                ' Refreshes the button text with the new parallel value.
                Grid_Linienarten_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Anpassen der Parallele!")
        End Try
    End Sub

    ''' <summary>
    ''' Step IDs of the points changed in cmdAktiveParalleleÄndern_Click, in the order they were
    ''' first changed.
    ''' </summary>
    Public ReadOnly Property bearbeitete_Parallelen_AnfangspunktIDs As List(Of Integer)
        Get
            Return _bearbeitete_Parallelen_AnfangspunktIDs
        End Get
    End Property

    ''' <summary>
    ''' The same GNSS list the caller passed in, possibly with parallels changed by this form.
    ''' </summary>
    Public ReadOnly Property Berechnungspunkte_GNSS As List(Of GPS_Punkt)
        Get
            Return _Berechnungspunkte_GNSS
        End Get
    End Property

    Public ReadOnly Property Berechnungspunkte_Polar As List(Of Polarpunkt)
        Get
            Return _Berechnungspunkte_Polar
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the form's key handlers can test whether the overlay is open, and the shared key
    ''' handlers can forward to it.
    ''' </summary>
    Private Shared WithEvents _ParalleleÄndern_Control As ctrlLinienerfassung_NurParalleleÄndern

    Private Shared WithEvents _ParalleleÄndern_Overlayform As MideVo_Controls.NorbeTia_OverlayForm
    ''' <summary>
    ''' Shows the parallel editor on a borderless overlay form and waits for its result without a
    ''' modal loop. It returns True only on OK. Cancel and any exception return False and leave the
    ''' ByRef values unchanged.
    ''' </summary>
    Public Shared Function NurParalleleÄndern_Dialog(ByRef Parallele_zeichnen As Boolean, ByRef Parallelmaß As Double) As Boolean
        _ParalleleÄndern_Control = New ctrlLinienerfassung_NurParalleleÄndern
        _ParalleleÄndern_Overlayform = New MideVo_Controls.NorbeTia_OverlayForm
        ' The control is placed at the centred location that zentrierte_Location_für_Control
        ' returns.
        _ParalleleÄndern_Control.Location = zentrierte_Location_für_Control(_ParalleleÄndern_Control, Nothing)
        _ParalleleÄndern_Overlayform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        _ParalleleÄndern_Overlayform.Controls.Add(_ParalleleÄndern_Control)
        ' KeyPreview makes the overlay form receive keys first. Its handlers pass them on to the
        ' control.
        _ParalleleÄndern_Overlayform.KeyPreview = True

        _ParalleleÄndern_Overlayform.Show()

        _ParalleleÄndern_Control.Parallele_zeichnen = Parallele_zeichnen
        _ParalleleÄndern_Control.Parallelmaß = Parallelmaß

        ' Start runs only after the starting values have been set on the control.
        _ParalleleÄndern_Control.Start()
        Try
            ' Polls every 10 ms and keeps the message loop running with DoEvents until the control
            ' sets a DialogResult other than None.
            Do
                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
            Loop Until _ParalleleÄndern_Control.DialogResult <> Windows.Forms.DialogResult.None

            If _ParalleleÄndern_Control.DialogResult = Windows.Forms.DialogResult.OK Then
                NurParalleleÄndern_Dialog = True
                Parallele_zeichnen = _ParalleleÄndern_Control.Parallele_zeichnen
                Parallelmaß = _ParalleleÄndern_Control.Parallelmaß
            Else
                NurParalleleÄndern_Dialog = False
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler im 'Parallele ändern'-Dialog!")
        End Try

        ' The control and the overlay are hidden, closed and disposed in every case, including
        ' after an exception.
        _ParalleleÄndern_Control.Hide()
        _ParalleleÄndern_Control.Dispose()

        _ParalleleÄndern_Overlayform.Close()
        _ParalleleÄndern_Overlayform.Dispose()

        ' Processes pending messages so the overlay has disappeared before the calling form
        ' continues.
        Application.DoEvents()

    End Function

    ''' <summary>
    ''' Key presses on either the overlay form or the control go to the control's own key handling.
    ''' </summary>
    Private Shared Sub _ParalleleÄndern_Overlayform_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles _ParalleleÄndern_Control.KeyDown, _ParalleleÄndern_Overlayform.KeyDown
        _ParalleleÄndern_Control.ctrl_KeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Character input from the overlay form or the control is forwarded to the control in the same
    ''' way.
    ''' </summary>
    Private Shared Sub _ParalleleÄndern_Overlayform_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _ParalleleÄndern_Control.KeyPress, _ParalleleÄndern_Overlayform.KeyPress
        _ParalleleÄndern_Control.ctrl_KeyPress(sender, e)
    End Sub

End Class
