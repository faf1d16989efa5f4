' Shows a dialog listing GPS points with reference height, measured height and each point's
' deviation from the mean height difference, and marks the pair of points whose combined deviation
' is largest. The caller must call Initialisiere_Werte before the form loads: it stores the
' values, sorts the points, chooses the visible buttons and builds the list through
' Liste_aufbauen, which then runs ermittle_größte_Abweichung. Load and Closing share _WaitCursor
' so that a wait cursor active on opening is hidden and later restored. The dialog ends with
' DialogResult OK, or Cancel after a confirmation.
Imports MideVo_Controls

Public Class frmGPS_Messung_Referenzhöhen
    ''' <summary>
    ''' Mean height difference. It is subtracted from each point's Differenz for the ΔM column and
    ''' for the largest-deviation search.
    ''' </summary>
    Private _gemittelte_Höhendifferenz As Double

    ''' <summary>
    ''' After Initialisiere_Werte this holds the caller's own list, which is sorted in place, so the
    ''' caller's list is reordered as well.
    ''' </summary>
    Private _GPS_Punkte_mit_Höhendifferenz As New List(Of frmGPS_Messung.GPS_Punkt_mit_Höhendifferenz)

    ' Nachdem das Form geöffnet wird, soll nicht der Waitcursor angezeigt werden
    Private _WaitCursor As Boolean = False

    ''' <summary>
    ''' Chooses between the OK button and the confirm/cancel pair for re-evaluation. Load reads it,
    ''' so it must be set before the form loads.
    ''' </summary>
    Private _Bearbeiten_Automatik_mit_Info_Modus As Boolean

    ''' <summary>
    ''' Row index that was selected when the list last lost focus. GotFocus restores it.
    ''' </summary>
    Private _zuletzt_selektierte_DataRow As Int32 = 0

    ''' <summary>
    ''' Restores the wait cursor that Load replaced with the default cursor.
    ''' </summary>
    Private Sub frmGPS_Messung_Referenzhöhen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _WaitCursor Then Cursor_Waitcursor()
    End Sub

    Private Sub frmGPS_Messung_Referenzhöhen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Hardware keys that Bereinige_Keycode maps to TAB become a real Tab keystroke, and Shift
        ' is kept for moving backwards. The real Tab key is excluded so that it is not sent twice.
        If (e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB) Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 confirms through whichever confirm button is visible and enabled.
            ' Initialisiere_Werte makes the two visibilities opposite, so only one of these calls
            ' fires.
            If cmdOK.Visible AndAlso cmdOK.Enabled Then cmdOK_Click(cmdOK, New System.EventArgs)
            If cmdOK_Neuauswertung.Visible AndAlso cmdOK_Neuauswertung.Enabled Then cmdOK_Neuauswertung_Click(cmdOK_Neuauswertung, New System.EventArgs)
        Else
            ' Down arrow moves focus along the chain cmdOK → list and cmdOK_Neuauswertung →
            ' cmdAbbrechen_Neuauswertung → list.
            If e.KeyCode = Keys.Down Then
                If cmdOK.Focused Then
                    e.Handled = True
                    advancedList1.Focus()

                ElseIf cmdOK_Neuauswertung.Focused Then
                    e.Handled = True
                    cmdAbbrechen_Neuauswertung.Focus()

                ElseIf cmdAbbrechen_Neuauswertung.Focused Then
                    e.Handled = True
                    advancedList1.Focus()
                End If

            End If

            ' Up arrow reverses the chain: either confirm button goes back to the list, and the
            ' cancel button goes back to its confirm button.
            If e.KeyCode = Keys.Up Then
                If cmdOK.Focused OrElse cmdOK_Neuauswertung.Focused Then
                    e.Handled = True
                    advancedList1.Focus()

                ElseIf cmdAbbrechen_Neuauswertung.Focused Then
                    e.Handled = True
                    cmdOK_Neuauswertung.Focus()

                End If
            End If

            ' End jumps to the visible confirm button on page 0. If an input field in DetailView1
            ' is selected, the method exits early and leaves the key unhandled so the field keeps
            ' it. On other pages the key is only swallowed.
            If e.KeyCode = Keys.End Then
                If DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
                Select Case DetailView1.CurrentPageIndex
                    Case 0
                        If cmdOK.Visible Then
                            cmdOK.Focus()
                        Else
                            cmdOK_Neuauswertung.Focus()
                        End If
                End Select

                e.Handled = True
            End If

            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                RTF_anzeigen("GPS_Referenzhöhen.rtf", Me, Nothing)
            End If
        End If
    End Sub

    Private Sub frmGPS_Messung_Referenzhöhen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape cancels through the confirmation when the re-evaluation buttons are shown.
        ' Otherwise it behaves like OK, because that mode has no cancel result.
        If e.KeyChar = ChrW(27) Then
            e.Handled = True
            If cmdAbbrechen_Neuauswertung.Visible Then
                cmdAbbrechen_Neuauswertung_Click(cmdAbbrechen_Neuauswertung, New System.EventArgs)
            Else
                cmdOK_Click(cmdOK, New System.EventArgs)
            End If
        End If
    End Sub

    Private Sub frmGPS_Messung_Referenzhöhen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Funktionen.Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Records whether a wait cursor was active and switches to the default cursor while the
        ' dialog is open. Closing restores it.
        If System.Windows.Forms.Cursor.Current Is Cursors.WaitCursor Then
            _WaitCursor = True
            Cursor_Default()
        Else
            _WaitCursor = False
        End If

        Me.KeyPreview = True
        ' The first row is the one selected when the list first gets focus.
        _zuletzt_selektierte_DataRow = 0

        If Not _Bearbeiten_Automatik_mit_Info_Modus Then
            cmdOK.Focus()
        Else
            cmdOK_Neuauswertung.Focus()
        End If
    End Sub

    Public Sub Initialisiere_Werte(ByVal GPS_Punkte_mit_Höhendifferenz As List(Of frmGPS_Messung.GPS_Punkt_mit_Höhendifferenz), ByVal gemittelte_Höhendifferenz As Double, ByVal Bearbeiten_Automatik_mit_Info_Modus As Boolean)
        _gemittelte_Höhendifferenz = gemittelte_Höhendifferenz
        ' Shown with three decimals. For example, 0.0126 becomes "0.013 m".
        itmGemittelte_Höhendifferenz.Text = _gemittelte_Höhendifferenz.ToString("0.000") & " m"
        HeaderTitel.Label = "GPS Höhenverschub [HST " & Parameter.HST & "]"

        _GPS_Punkte_mit_Höhendifferenz = GPS_Punkte_mit_Höhendifferenz
        ' Sorts numerically by PNR, so "9" comes before "10", unlike a string comparison.
        ' Convert.ToDecimal throws if a PNR is not numeric.
        _GPS_Punkte_mit_Höhendifferenz.Sort(Function(p1, p2) Convert.ToDecimal(p1.PNR).CompareTo(Convert.ToDecimal(p2.PNR)))

        ' Exactly one of the two button sets is visible.
        cmdOK.Visible = Not Bearbeiten_Automatik_mit_Info_Modus
        cmdOK_Neuauswertung.Visible = Bearbeiten_Automatik_mit_Info_Modus
        cmdAbbrechen_Neuauswertung.Visible = Bearbeiten_Automatik_mit_Info_Modus
        _Bearbeiten_Automatik_mit_Info_Modus = Bearbeiten_Automatik_mit_Info_Modus

        Liste_aufbauen()
    End Sub

    Sub Liste_aufbauen()
        ' Clears old rows so that a rebuild does not duplicate them.
        advancedList1.DataRows.Clear()
        Dim Hochformat_Bildschirm As Boolean = ist_Hochformat_Bildschirm()

        If _GPS_Punkte_mit_Höhendifferenz.Count > 0 Then
            For i As Int32 = 0 To _GPS_Punkte_mit_Höhendifferenz.Count - 1
                Dim list As New List(Of Object)

                If Not Hochformat_Bildschirm Then
                    list.Add("PNR " & _GPS_Punkte_mit_Höhendifferenz(i).PNR)
                Else
                    ' On portrait screens, a PNR longer than 9 characters is cut to its last six.
                    ' For example, "1234567890" is shown as "PNR ...567890".
                    If _GPS_Punkte_mit_Höhendifferenz(i).PNR.Length > 9 Then
                        list.Add("PNR ..." & _GPS_Punkte_mit_Höhendifferenz(i).PNR.Substring(_GPS_Punkte_mit_Höhendifferenz(i).PNR.Length - 6))
                    Else
                        list.Add("PNR " & _GPS_Punkte_mit_Höhendifferenz(i).PNR)
                    End If
                End If

                list.Add("Soll=" & _GPS_Punkte_mit_Höhendifferenz(i).Höhe_Referenz.ToString("0.000") & " m")
                list.Add("Ist=" & _GPS_Punkte_mit_Höhendifferenz(i).Höhe_gemessen.ToString("0.000") & " m")
                ' ΔM is the point's difference minus the mean. For example, Differenz 0.120 and
                ' mean 0.100 give "ΔM=0.020 m".
                list.Add("ΔM=" & (_GPS_Punkte_mit_Höhendifferenz(i).Differenz - _gemittelte_Höhendifferenz).ToString("0.000") & " m")
                ' The fifth cell stays empty unless ermittle_größte_Abweichung sets it to "!".
                list.Add("")
                Dim row As Renvaren.Controls.AdvancedList.Row = New Renvaren.Controls.AdvancedList.Row(0, 1, list)

                ' Appending keeps each row index equal to its point's index in the sorted list,
                ' which the marking loop in ermittle_größte_Abweichung relies on.
                advancedList1.InsertRow(row, advancedList1.DataRows.Count)
            Next
        End If

        ermittle_größte_Abweichung()

    End Sub

    Private Sub ermittle_größte_Abweichung()
        ' With two or fewer points no pair is marked, even though two points form one pair. The
        ' result labels are cleared, the separator is hidden, and cells 0 and 1 of both templates
        ' move back to x=0.
        If _GPS_Punkte_mit_Höhendifferenz.Count <= 2 Then
            itmGrößteAbweichung.Label = ""
            itmGrößteAbweichung.Text = ""
            itmTrenner_Ergebnis.Visible = False
            RowTemplate.CellTemplates(0).Bounds = New System.Drawing.Rectangle(0, RowTemplate.CellTemplates(0).Bounds.Y, RowTemplate.CellTemplates(0).Bounds.Width, RowTemplate.CellTemplates(0).Bounds.Height)
            RowTemplate.CellTemplates(1).Bounds = New System.Drawing.Rectangle(0, RowTemplate.CellTemplates(1).Bounds.Y, RowTemplate.CellTemplates(1).Bounds.Width, RowTemplate.CellTemplates(1).Bounds.Height)
            RowTemplateSelektiert.CellTemplates(0).Bounds = New System.Drawing.Rectangle(0, RowTemplateSelektiert.CellTemplates(0).Bounds.Y, RowTemplateSelektiert.CellTemplates(0).Bounds.Width, RowTemplateSelektiert.CellTemplates(0).Bounds.Height)
            RowTemplateSelektiert.CellTemplates(1).Bounds = New System.Drawing.Rectangle(0, RowTemplateSelektiert.CellTemplates(1).Bounds.Y, RowTemplateSelektiert.CellTemplates(1).Bounds.Width, RowTemplateSelektiert.CellTemplates(1).Bounds.Height)
            Exit Sub
        End If

        Dim differenz As Double = 0
        Dim differenz_a As Int32 = -1
        Dim differenz_b As Int32 = -1

        ' Checks every pair a<b and sums the two absolute deviations from the mean. Only a
        ' strictly larger sum replaces the best, so ties keep the earlier pair. Example:
        ' deviations 0.01, -0.03, 0.02 give sums 0.04, 0.03 and 0.05, so rows 1 and 2 are marked
        ' and 0.050m is shown. If every deviation is zero, the indices stay -1, no row is marked
        ' and 0.000m is shown.
        For a As Int32 = 0 To _GPS_Punkte_mit_Höhendifferenz.Count - 2
            For b As Int32 = (a + 1) To _GPS_Punkte_mit_Höhendifferenz.Count - 1
                Dim diff As Double = Math.Abs(_GPS_Punkte_mit_Höhendifferenz(a).Differenz - _gemittelte_Höhendifferenz) + _
                                     Math.Abs(_GPS_Punkte_mit_Höhendifferenz(b).Differenz - _gemittelte_Höhendifferenz)

                If diff > differenz Then
                    differenz = diff
                    differenz_a = a
                    differenz_b = b
                End If
            Next
        Next

        ' While a pair is marked, cells 0 and 1 of both templates are indented to x=15. The branch
        ' above resets them to 0.
        RowTemplate.CellTemplates(0).Bounds = New System.Drawing.Rectangle(15, RowTemplate.CellTemplates(0).Bounds.Y, RowTemplate.CellTemplates(0).Bounds.Width, RowTemplate.CellTemplates(0).Bounds.Height)
        RowTemplate.CellTemplates(1).Bounds = New System.Drawing.Rectangle(15, RowTemplate.CellTemplates(1).Bounds.Y, RowTemplate.CellTemplates(1).Bounds.Width, RowTemplate.CellTemplates(1).Bounds.Height)
        RowTemplateSelektiert.CellTemplates(0).Bounds = New System.Drawing.Rectangle(15, RowTemplateSelektiert.CellTemplates(0).Bounds.Y, RowTemplateSelektiert.CellTemplates(0).Bounds.Width, RowTemplateSelektiert.CellTemplates(0).Bounds.Height)
        RowTemplateSelektiert.CellTemplates(1).Bounds = New System.Drawing.Rectangle(15, RowTemplateSelektiert.CellTemplates(1).Bounds.Y, RowTemplateSelektiert.CellTemplates(1).Bounds.Width, RowTemplateSelektiert.CellTemplates(1).Bounds.Height)

        For a As Int32 = 0 To advancedList1.DataRows.Count - 1
            If a = differenz_a OrElse a = differenz_b Then
                ' Column 4 is the empty fifth cell added in Liste_aufbauen.
                advancedList1.DataRows(a)(4) = "!"
            End If
        Next

        itmGrößteAbweichung.Label = "! = größte Abweichung:"
        itmGrößteAbweichung.Text = differenz.ToString("0.000") & "m"
        itmTrenner_Ergebnis.Visible = True
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub advancedList1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advancedList1.GotFocus
        ' Restores the remembered selection only if that index is still within the current rows.
        If _zuletzt_selektierte_DataRow >= 0 AndAlso advancedList1.DataRows.Count - 1 >= _zuletzt_selektierte_DataRow Then
            advancedList1.DataRows(_zuletzt_selektierte_DataRow).Selected = True
        End If
    End Sub

    Private Sub advancedList1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles advancedList1.LostFocus
        If advancedList1.DataRows.Count > 0 Then
            ' Clears every selection on leaving. If several rows are selected, the last selected
            ' index is remembered.
            For i As Int32 = 0 To advancedList1.DataRows.Count - 1
                If advancedList1.DataRows(i).Selected Then
                    advancedList1.DataRows(i).Selected = False
                    _zuletzt_selektierte_DataRow = i
                End If
            Next
        End If
    End Sub

    Private Sub cmdOK_Neuauswertung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_Neuauswertung.Click
        ' Confirming a re-evaluation gives the same OK result as the plain OK button.
        cmdOK_Click(cmdOK_Neuauswertung, New System.EventArgs)
    End Sub

    Private Sub cmdAbbrechen_Neuauswertung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen_Neuauswertung.Click
        ' The second button (No) is the default. Only Yes sets Cancel; any other answer leaves the
        ' dialog open.
        If Messagebox_mit_Standardbuttons_anzeigen("Neuauswertung abbrechen?", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxDefaultButton.Button2, Windows.Forms.MessageBoxIcon.Question, CType(-1, Windows.Forms.MessageBoxDefaultButton)) = MsgBoxResult.Yes Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' On portrait screens, labels, buttons and the list are resized. cmdOK spans the button
        ' row, while the two re-evaluation buttons share it side by side.
        If Funktionen.ist_Hochformat_Bildschirm Then
            itmGrößteAbweichung.LabelWidth = 150

            itmGemittelte_Höhendifferenz.Label = "mittl. Höhenverschub:"
            itmGemittelte_Höhendifferenz.LabelWidth = 150
            itmGemittelte_Höhendifferenz.LabelFont = New Font("Tahoma", 9.0!, FontStyle.Bold)
            itmGemittelte_Höhendifferenz.TextFont = New Font("Tahoma", 9.0!, FontStyle.Regular)

            cmdOK.Size = New Size(230, 29)
            cmdOK.Location = New Point(5, 288)
            cmdAbbrechen_Neuauswertung.WordWrap = True
            cmdOK_Neuauswertung.Size = New Size(110, 29)
            cmdOK_Neuauswertung.Location = New Point(5, 288)
            cmdAbbrechen_Neuauswertung.Size = New Size(110, 29)
            cmdAbbrechen_Neuauswertung.Location = New Point(125, 288)
            advancedList1.Width = 240
            advancedList1.Height += 60
            Item1.Height += 60

            ' In portrait layout, cells 2 and 3 are stacked at x=120 on two lines, cell 3 on top
            ' and right-aligned. The selected-row template gets the same layout so a row does not
            ' shift when selected.
            RowTemplate.CellTemplates(2).Bounds = New System.Drawing.Rectangle(120, 16, -1, 16)
            RowTemplate.CellTemplates(3).Bounds = New System.Drawing.Rectangle(120, 0, -1, 16)
            DirectCast(RowTemplate.CellTemplates(3), Renvaren.Controls.AdvancedList.TextCell).Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleRight

            RowTemplateSelektiert.CellTemplates(2).Bounds = New System.Drawing.Rectangle(120, 16, -1, 16)
            RowTemplateSelektiert.CellTemplates(3).Bounds = New System.Drawing.Rectangle(120, 0, -1, 16)
            DirectCast(RowTemplateSelektiert.CellTemplates(3), Renvaren.Controls.AdvancedList.TextCell).Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleRight
        End If
    End Sub
End Class
