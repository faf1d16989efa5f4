''' <summary>
''' Lets the user pick which GPS-measured points feed a point shift and shows the resulting mean
''' shift for that choice. The constructor fits the layout to portrait screens and calls
''' Punkte_auflisten, which gathers each measured point number once, runs
''' Funktionen.GPS.Punktverschub over all of them and adds one grid row per single result,
''' pre-ticking the points already held in Funktionen.GPS.Punktverschub_Punktnummernliste. Every
''' tick change (click, space, checkbox edit, deselect all) calls Berechnen, which reruns
''' Punktverschub on the ticked points only and refreshes the header labels and the direction image.
''' Ticks live as the strings "True"/"False" in column 0, and OK writes them back to
''' Punktverschub_Punktnummernliste as a list joined with ", ". Key handling moves focus in a fixed
''' cycle: grid, deselect-all, OK, cancel.
''' </summary>
Public Class frmGPS_Messung_Punktverschub

    Public Sub New()



        InitializeComponent()


        ' Portrait layout: the grid is 240 wide, and the buttons move down below the taller grid.
        ' OK (5 to 115) and Cancel (125 to 235) sit side by side, ending where deselect-all (5
        ' plus 230) ends.
        If Funktionen.ist_Hochformat_Bildschirm Then

            Grid_Punkte.Width = 240
            Grid_Punkte.Height = Grid_Punkte.Height + 40

            Item1.Height = Item1.Height + 45

            StyleText.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
            StyleText_Zentriert.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
            StyleTitel.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)

            PNR.MinimumWidth = 75
            dX.MinimumWidth = 35
            dY.MinimumWidth = 35
            Richtung.MinimumWidth = 45

            HeaderdX.ItemWidth = 80
            HeaderdY.ItemWidth = 80
            HeaderRichtung.ItemWidth = 80


            picRichtung.XY_Position_auf_Detailview = New Rectangle(192, 229, 16, 16)

            cmdAlleAbwählen.Top = cmdAlleAbwählen.Top + 45

            cmdAlleAbwählen.Left = 5
            cmdAlleAbwählen.Width = 230
            cmdOK.Top = cmdOK.Top + 80
            cmdOK.Left = 5
            cmdOK.Width = 110
            cmdAbbrechen.Top = cmdAbbrechen.Top + 80
            cmdAbbrechen.Left = 125
            cmdAbbrechen.Width = 110

        End If

        ' The grid is filled here, at construction, so Punkte_vorhanden already holds a result
        ' before the form is shown.
        Punkte_auflisten()
    End Sub

    ''' <summary>
    ''' True when Punkte_auflisten produced at least one row.
    ''' </summary>
    Public ReadOnly Property Punkte_vorhanden As Boolean
        Get
            Return Me.Grid_Punkte.Rows.Count > 0
        End Get
    End Property

    Private Sub frmGPS_Messung_Punktverschub_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Funktionen.Skalieren(Me, 0, 0)

        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' KeyPreview lets the form's KeyDown and KeyPress see keys before the focused control
        ' does, which the focus navigation below depends on.
        Me.KeyPreview = True

    End Sub

    Private Sub frmGPS_Messung_Punktverschub_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' A hardware key mapped to tab, other than the real Tab key, is turned into a real Tab or
        ' Shift+Tab through SendKeys. That key comes back through this handler as Keys.Tab and
        ' reaches the navigation branch.
        If e.KeyCode <> Keys.Tab AndAlso Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "") & "{TAB}"))
        ElseIf Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            'nicht schließen
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
            ' F10 acts like pressing OK, but only while OK is enabled.
            e.Handled = True
            'F10: OK, auf Detailview entspricht das F10
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New System.EventArgs)
            End If
        Else
            ' Downward cycle is deselect-all, OK, Cancel, then grid row 0. Inside the grid, the
            ' next row is activated in the same column, and the last row hands focus to
            ' deselect-all. Any other focused control jumps to the top of the grid.
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                'Foccus ein control nach unten setzen
                If cmdAlleAbwählen.Focused Then
                    cmdOK.Focus()
                ElseIf cmdOK.Focused Then
                    cmdAbbrechen.Focus()
                ElseIf cmdAbbrechen.Focused Then
                    Me.Grid_Punkte.Focus() : Me.Grid_Punkte.ActivateCell(0, 0)
                ElseIf Me.Grid_Punkte.Focused Then
                    If Me.Grid_Punkte.ActiveRowIndex < Me.Grid_Punkte.Rows.Count - 1 Then
                        Me.Grid_Punkte.ActivateCell(Me.Grid_Punkte.ActiveRowIndex + 1, Me.Grid_Punkte.ActiveColumnIndex)
                    Else
                        Me.cmdAlleAbwählen.Focus()
                    End If
                Else
                    Me.Grid_Punkte.Focus() : Me.Grid_Punkte.ActivateCell(0, 0)
                End If

                e.Handled = True
            End If
            ' Upward mirrors the down cycle. Row 0 of the grid hands focus to Cancel, and
            ' deselect-all enters the grid at its last row.
            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then

                'Foccus ein control nach oben setzen
                If cmdAlleAbwählen.Focused Then
                    ' Grid_Punkte_GotFocus activates cell 0,0 on focus, so ActivateCell must come
                    ' after Focus to land on the last row.
                    Me.Grid_Punkte.Focus() : Me.Grid_Punkte.ActivateCell(Me.Grid_Punkte.Rows.Count - 1, 0)
                ElseIf cmdOK.Focused Then
                    Me.cmdAlleAbwählen.Focus()
                ElseIf cmdAbbrechen.Focused Then
                    Me.cmdOK.Focus()
                ElseIf Me.Grid_Punkte.Focused Then
                    If Me.Grid_Punkte.ActiveRowIndex > 0 Then
                        Me.Grid_Punkte.ActivateCell(Me.Grid_Punkte.ActiveRowIndex - 1, Me.Grid_Punkte.ActiveColumnIndex)
                    Else
                        Me.cmdAbbrechen.Focus()
                    End If
                Else
                    Me.Grid_Punkte.Focus() : Me.Grid_Punkte.ActivateCell(0, 0)
                End If

                e.Handled = True
            End If

            ' End jumps to OK unless an input field in the detail view is selected, so End still
            ' works while editing text.
            If e.KeyCode = Keys.End AndAlso Not Funktionen.DetailView_Eingabefeld_selektiert(DetailView_MideVo1) Then
                'zum Weiterbutton wechseln
                cmdOK.Focus()
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub frmGPS_Messung_Referenzhöhen_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character 27 is ESC, which acts like Cancel.
        If Asc(e.KeyChar) = 27 Then
            'Beim Drücken der ESC-Taste schließen
            e.Handled = True
            cmdAbbrechen_Click(cmdAbbrechen, New System.EventArgs)
        End If

        ' Space toggles the tick of the active row. Nothing is passed as the event arguments
        ' because the toggle reads only ActiveRowIndex.
        If e.KeyChar = " "c AndAlso Me.Grid_Punkte.Focused AndAlso Me.Grid_Punkte.ActiveRowIndex >= 0 Then
            e.Handled = True
            Grid_Punkte_CheckBoxEdit(Nothing, Nothing)
            Grid_Punkte.Refresh()
        End If

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' The selection is stored before DialogResult is set, because setting DialogResult closes
        ' the modal form.
        Funktionen.GPS.Punktverschub_Punktnummernliste = PNR_Auswahl()
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Clears every tick, then recalculates so the headers match the empty selection.
    ''' </summary>
    Private Sub cmdAlleAbwählen_Click(sender As Object, e As EventArgs) Handles cmdAlleAbwählen.Click
        For i As Integer = 0 To Me.Grid_Punkte.Rows.Count - 1
            Me.Grid_Punkte.Rows(i)(0) = "False"
        Next
        Me.Grid_Punkte.Refresh()
        Berechnen()
    End Sub

    Private Sub Grid_Punkte_Click(sender As Object, e As EventArgs) Handles Grid_Punkte.Click
        ' A click in column 0 is left to the grid's CheckBoxEdit event, so a checkbox click is not
        ' toggled twice.
        If Me.Grid_Punkte.ActiveRowIndex >= 0 AndAlso Me.Grid_Punkte.ActiveColumnIndex <> 0 Then
            Grid_Punkte_CheckBoxEdit(Nothing, Nothing)
            Me.Grid_Punkte.Refresh()

        End If
    End Sub

    Private Sub Grid_Punkte_GotFocus(sender As Object, e As EventArgs) Handles Grid_Punkte.GotFocus
        Me.Grid_Punkte.SelectionBackColor = Color.DarkBlue
        Me.Grid_Punkte.SelectionForeColor = Color.White
        Me.Grid_Punkte.ActivateCell(0, 0)
    End Sub

    Private Sub Grid_Punkte_LostFocus(sender As Object, e As EventArgs) Handles Grid_Punkte.LostFocus
        Me.Grid_Punkte.SelectionBackColor = Color.LightSteelBlue
        Me.Grid_Punkte.SelectionForeColor = Color.Black
        ' Clearing the active cell on leaving makes the ActiveRowIndex >= 0 check in KeyPress fail
        ' while the grid is unfocused.
        Me.Grid_Punkte.ActivateCell(-1, -1)
    End Sub

    Private Sub Grid_Punkte_CheckBoxEdit(sender As Object, e As Renvaren.Controls.SmartGrid.CheckBoxEditEventArgs) Handles Grid_Punkte.CheckBoxEdit
        ' Reads whether the active row is currently "True" and writes the opposite: "True" becomes
        ' "False" and anything else becomes "True". It uses ActiveRowIndex, not the event
        ' arguments.
        Dim Neuer_Wert As Boolean = Me.Grid_Punkte.Rows(Me.Grid_Punkte.ActiveRowIndex)(0) = "True"
        Me.Grid_Punkte.Rows(Me.Grid_Punkte.ActiveRowIndex)(0) = If(Neuer_Wert, "False", "True")

        Berechnen()

    End Sub

    Private Sub Grid_Punkte_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Grid_Punkte.Paint
        ' Draws an enlarged checkbox for column 0.
        Funktionen.SmartGrid_Paint_LargeCheckbox(CType(sender, Renvaren.Controls.SmartGrid.SmartGrid), 0, e)
    End Sub

    ''' <summary>
    ''' Focus reaching the detail view is passed on to the grid's first cell.
    ''' </summary>
    Private Sub DetailView_MideVo1_GotFocus(sender As Object, e As EventArgs) Handles DetailView_MideVo1.GotFocus
        Me.Grid_Punkte.Focus()
        Me.Grid_Punkte.ActivateCell(0, 0)
    End Sub

    Private Sub Punkte_auflisten()
        Funktionen.Cursor_Waitcursor()
        ' BeginInit and SuspendLayout batch the row adds, and EndInit and ResumeLayout below close
        ' them.
        Grid_Punkte.BeginInit()
        Me.Grid_Punkte.SuspendLayout()
        Grid_Punkte.Rows.Clear()

        'ermitteln, ob schon einmal ein Punktverschub durchgeführt wurde
        Dim Gemessene_Punkte As New List(Of String)
        For Each Berechnung As GEO_mobile.Berechnung In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen("")
            If Berechnung.Typ = GEO_mobile.Berechnung.Typdefinitionen.GPS_erfassen Then
                For Each Berechnungsschritt As GEO_mobile.Berechnungsschritt In Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung.ID)
                    ' Only GPS capture steps whose Punktcode_Index is "0" count. Duplicate point
                    ' numbers across steps are skipped, so each point is listed once.
                    If Berechnungsschritt.Typ = GEO_mobile.Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen AndAlso Berechnungsschritt.hole_Wert(GEO_mobile.Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index) = "0" Then
                        Dim PNR As String = Berechnungsschritt.hole_Wert(GEO_mobile.Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        If Gemessene_Punkte.Contains(PNR) = False Then
                            Gemessene_Punkte.Add(PNR)
                        End If
                    End If
                Next
            End If
        Next

        Dim Punktstring As String = NorbeTia.Basis.Funktionen.Generic_List_zu_String(Gemessene_Punkte, ", ")

        Dim dy, dX, Richtung, StAbw As Double
        Dim Punklisten_Verschub As List(Of Funktionen.GPS.Punktverschub_Einzelergebnis) = Nothing
        ' Run over every measured point to get per-point results. The overall dX, dy, StAbw and
        ' Richtung are not used here.
        Funktionen.GPS.Punktverschub(Punktstring, dX, dy, StAbw, Richtung, Punklisten_Verschub)



        ' The saved list is joined with ", ", so splitting on "," leaves leading spaces that are
        ' trimmed. For example, "12, 15" splits to "12" and " 15", which becomes "15".
        Dim Punktverschub_Liste_ausgewählt As List(Of String) = NorbeTia.Basis.Funktionen.String_zu_Generic_List(Funktionen.GPS.Punktverschub_Punktnummernliste, ",")
        For j As Integer = 0 To Punktverschub_Liste_ausgewählt.Count - 1
            Punktverschub_Liste_ausgewählt(j) = Punktverschub_Liste_ausgewählt(j).TrimStart(" "c)
        Next

        For i As Integer = 0 To Punklisten_Verschub.Count - 1
            Dim Berechnungsdetail As Funktionen.GPS.Punktverschub_Einzelergebnis = Punklisten_Verschub(i)

            Dim R As New Renvaren.Controls.SmartGrid.Row(5)

            R.Item(0) = If(Punktverschub_Liste_ausgewählt.Contains(Berechnungsdetail.PNR), "True", "False")
            R.Item(1) = Berechnungsdetail.PNR
            R.Item(2) = Berechnungsdetail.dY.ToString("0.000")
            R.Item(3) = Berechnungsdetail.dX.ToString("0.000")
            ' The direction is stored as an Integer, so CInt rounds it (12.6 becomes 13).
            ' CustomizeCell converts it back with CDbl to draw the arrow.
            R.Item(4) = CInt(Berechnungsdetail.Richtung)
            Grid_Punkte.Rows.Add(R)
        Next

        ' Set only after the rows exist, so CustomizeCell draws direction images just for filled
        ' rows.
        _Punkte_gelistet = True
        Grid_Punkte.EndInit()
        Me.Grid_Punkte.ResumeLayout()

        HeaderdY.Text = "-"
        HeaderdX.Text = "-"
        HeaderRichtung.Text = "-"
        picRichtung.Visible = False


        ' The headers stay "-" unless a saved selection exists, in which case Berechnen fills
        ' them.
        If Punktverschub_Liste_ausgewählt.Count > 0 Then Berechnen()

        Funktionen.Cursor_Default()
    End Sub

    ''' <summary>
    ''' Joins the ticked point numbers in grid order with ", ", the same format that
    ''' Punkte_auflisten splits back.
    ''' </summary>
    Private Function PNR_Auswahl() As String
        Dim PNR_liste As New List(Of String)

        For i As Integer = 0 To Me.Grid_Punkte.Rows.Count - 1
            If Me.Grid_Punkte.Rows(i)(0) = "True" Then
                PNR_liste.Add(CStr(Me.Grid_Punkte.Rows(i)(1)))
            End If
        Next
        Return NorbeTia.Basis.Funktionen.Generic_List_zu_String(PNR_liste, ", ")
    End Function

    Private Sub Berechnen()
        Dim dY, dX, Richtung, StandardAbweichung As Double
        Dim Punktverschub_Einzelergebnisse As List(Of Funktionen.GPS.Punktverschub_Einzelergebnis) = Nothing
        Funktionen.GPS.Punktverschub(PNR_Auswahl(), dX, dY, StandardAbweichung, Richtung, Punktverschub_Einzelergebnisse)

        ' Whether values are shown depends only on how many single results came back for the
        ' ticked points. The direction is shown as an image, so its header text is cleared.
        If Punktverschub_Einzelergebnisse.Count > 0 Then
            HeaderdY.Text = dY.ToString("0.000")
            HeaderdX.Text = dX.ToString("0.000")
            HeaderRichtung.Text = String.Empty
            picRichtung.Image = Funktionen.GPS.Punktverschub_Image_zu_Richtung(Richtung, 64)
            picRichtung.Visible = True
        Else
            HeaderdY.Text = "-"
            HeaderdX.Text = "-"
            HeaderRichtung.Text = "-"
            picRichtung.Visible = False
        End If

    End Sub


#Region "3. Objekte auflisten"

    Dim _Punkte_gelistet As Boolean

    Private Sub Grid_Punkte_CustomizeCell(sender As Object, e As Renvaren.Controls.SmartGrid.CustomizeCellEventArgs) Handles Grid_Punkte.CustomizeCell
        If _Punkte_gelistet Then
            If e.Cell.ColumnIndex = 4 AndAlso Not e.Cell.Header Then
                ' Each non-header cell in column 4 gets an arrow image built from its stored
                ' direction value.
                e.Cell.Image = Funktionen.GPS.Punktverschub_Image_zu_Richtung(CDbl(e.Cell.Data), 64)
            End If
        End If
    End Sub


#End Region

End Class
