' Computes the area of a polygon whose corners are picked by point number in a three-column grid
' (point number, distance, radius). It shows the area with and without projection reduction and
' stores the corner list as a calculation record. Grid rows are mirrored index by index in four
' lists of point, position, height and old-position flag. SmartGrid1_Validated fills those lists
' whenever the selection leaves a cell, and asks for point data through a dialog when a number is
' unknown. Keyboard handlers and the graphic picker feed the grid, cmdMenüBerechnen_Click cleans
' and closes the polygon before Berechnen runs, and Menü_Flächen_anzeigen switches between input
' and result mode. For editing, Initialisiere_Berechnung must fill the form before it is shown,
' and it can also recompute a stored calculation without user interaction.
Imports NorbeTia.Formeln
Public Class frmFlächenberechnung
    ''' <summary>
    ''' The four lists are parallel to SmartGrid1.Rows: every place that adds or removes a row does
    ''' the same to all four, so index i always refers to grid row i. An entry stays Nothing while
    ''' that row holds no resolved point.
    ''' </summary>
    Dim _Punkte As New List(Of Punkt)
    Dim _Lagen As New List(Of Lage)
    Dim _Höhen As New List(Of Höhe)

    ''' <summary>
    ''' True when the row's point was chosen with its old position; SmartGrid1_Validated then looks
    ''' up the old position instead of the current one, and the flag is saved with each calculation
    ''' step.
    ''' </summary>
    Dim _Lage_ist_ALT As New List(Of Boolean)


    ''' <summary>
    ''' Position and height status given to a point created in the point-entry dialog; taken from
    ''' global parameters in Load, or from the caller in Initialisiere_Berechnung.
    ''' </summary>
    Dim _Default_LST As String = ""
    Dim _Default_HST As String = ""

    ''' <summary>
    ''' While True, SmartGrid1_Validated does nothing, so cell text can be rewritten or the form
    ''' closed without resolving points or opening dialogs.
    ''' </summary>
    Dim _Verarbeite_Tastendruck As Boolean
    Dim _Bearbeiten_Modus As Boolean          'wenn Berechnung bearbeitet wird
    ''' <summary>
    ''' Calculation whose steps are loaded and, on saving, deleted and rewritten; set only by
    ''' Initialisiere_Berechnung and cleared again on closing or after an automatic run.
    ''' </summary>
    Dim _Berechnung_zum_Bearbeiten As Berechnung = Nothing

    Dim _Speichern_aktiv As Boolean = True
    ''' <summary>
    ''' Stays False until the first assignment, so the initial value set in Load gives no beep;
    ''' later toggles beep while the form is visible.
    ''' </summary>
    Dim _Speichern_Status_initialisiert As Boolean = False
    ''' <summary>
    ''' Setting it swaps the second title-bar icon between yes and no and redraws the detail view.
    ''' Berechnung_speichern writes regardless of this value; the shown code reads it only in
    ''' Closing, which deletes the session's records when it is False.
    ''' </summary>
    Private Property Speichern_aktiv() As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(ByVal value As Boolean)
            _Speichern_aktiv = value
            ItemPicture_Speichern1.Image = Globale_Objekte.Image_Speichern_Titelleiste_Disk
            If _Speichern_aktiv Then
                ItemPicture_Speichern2.Image = Globale_Objekte.Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Globale_Objekte.Image_Speichern_Titelleiste_Nein
            End If
            If Me.Visible AndAlso _Speichern_Status_initialisiert Then
                Beep()
            End If
            _Speichern_Status_initialisiert = True
            DetailView1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Set by Berechne_Flächen from the area routine's status; empty means the last calculation
    ''' succeeded, any other text is shown or reported as the reason it failed.
    ''' </summary>
    Dim _Fehlertext As String = ""


    ''' <summary>
    ''' With saving switched off, every calculation written during this session is deleted again, so
    ''' the user can compute and save freely and still leave no records. Afterwards the edit-mode
    ''' state is reset so the next use of this form instance starts as a new calculation.
    ''' </summary>
    Private Sub frmFlächenberechnung_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Speichern_aktiv = False AndAlso _Gespeicherte_Berechnungen_IDs.Count > 0 Then
            'Berechnung löschen
            For i As Integer = 0 To _Gespeicherte_Berechnungen_IDs.Count - 1
                Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnung(_Gespeicherte_Berechnungen_IDs.Item(i))
            Next
        End If
        _Gespeicherte_Berechnungen_IDs.Clear()
        _Bearbeiten_Modus = False
        _Berechnung_zum_Bearbeiten = Nothing
        DetailView1.BackgroundImage = Nothing
    End Sub
    ''' <summary>
    ''' KeyPreview lets the form's key handlers see every key before the grid does, which the
    ''' shortcut handling and input filtering below depend on.
    ''' </summary>
    Private Sub frmFlächenberechnung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Call Skalieren(Me)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        cmdMenüGrafik.ImageDefault = My.Resources.Berechnungszoom_128
        cmdMenüBerechnen.ImageDefault = My.Resources.Calculator_128

        Call TABLET_numerische_Tastatur_anzeigen()

        ' Goes through the property setter; as the first assignment it sets the icons without a
        ' beep.
        Speichern_aktiv = Globale_Objekte.Parameter.Vorwahl_BerechnungSpeichern_interpretiert

        ' In edit mode the save toggle is hidden, because edited steps are rewritten directly and
        ' never enter the list of IDs deleted on closing.
        ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus

        ' In edit mode the grid and defaults were filled by Initialisiere_Berechnung before the
        ' form loaded, so clearing here would discard them.
        If Not _Bearbeiten_Modus Then
            _Default_LST = Globale_Objekte.Parameter.LST
            _Default_HST = Globale_Objekte.Parameter.HST
            Call Leeren()
        End If

        ' The form always opens in input mode with the grid enabled and the cursor on the last
        ' row.
        Call Menü_Flächen_anzeigen(False)
    End Sub
    ''' <summary>
    ''' Clears the grid and all parallel lists together to keep them aligned. Outside edit mode one
    ''' blank row is added at once so the user can start typing, while in edit mode the caller adds
    ''' rows itself.
    ''' </summary>
    Private Sub Leeren()
        SmartGrid1.Rows.Clear()
        _Punkte.Clear()
        _Lagen.Clear()
        _Höhen.Clear()
        _Lage_ist_ALT.Clear()
        _Fehlertext = ""
        'erste Punkteingabe anbieten
        If Not _Bearbeiten_Modus Then
            Call Neue_Einzelpunkteingabe_hinzufügen()
        End If
    End Sub
    ''' <summary>
    ''' A new row holds "0" as point number (meaning no point), an empty distance and "0" as radius.
    ''' With Fokus_Setzen the last row becomes active and editable, which lets Wert_PNR(-1) address
    ''' it right away.
    ''' </summary>
    Private Sub Neue_Einzelpunkteingabe_hinzufügen(Optional ByVal Fokus_Setzen As Boolean = True)
        Dim aktRow As New Renvaren.Controls.SmartGrid.Row
        aktRow.StringData = New String() {"0", "", "0"}
        aktRow.Height = SmartGrid1.EditingTextBox.Height
        SmartGrid1.Rows.Add(aktRow)

        ' Nothing placeholders keep the lists as long as the grid; SmartGrid1_Validated replaces
        ' them once a point is resolved.
        _Punkte.Add(Nothing)
        _Lagen.Add(Nothing)
        _Höhen.Add(Nothing)
        _Lage_ist_ALT.Add(False)

        If Fokus_Setzen Then
            SmartGrid1.ActivateCell(SmartGrid1.Rows.Count - 1, 0)
            SmartGrid1.EditSelectedCell()
        End If
    End Sub

    ''' <summary>
    ''' Keys are compared after Tastaturbelegung.Bereinige_Keycode so device-specific keys map to
    ''' the same functions; each branch that acts sets e.Handled so the grid ignores the key.
    ''' </summary>
    Private Sub frmFlächenberechnung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_SCROLLLOCK Then
            'exclusiver Schalter für Bildschirmtastatur (unabhängig von Otionenkonfiguration)
            e.Handled = True
            ' The on-screen keyboard edits the point number in the first column and the radius in
            ' every other column. The cell is reactivated afterwards so editing continues there,
            ' and any exception is swallowed.
            If SmartGrid1.SelectedCell Is Nothing = False Then
                Try
                    With SmartGrid1.SelectedCell
                        If .ColumnIndex = 0 Then
                            Wert_PNR(.RowIndex) = Bildschirmtastatur_anzeigen("Punktnummer:", Wert_PNR(.RowIndex), True, 0, "{0}", True, False, False, False)
                        Else
                            Wert_Radius(.RowIndex) = Bildschirmtastatur_anzeigen("Radius:", Wert_Radius(.RowIndex), True, 3, "{0:0.###}", False, False, False, False)
                        End If
                        SmartGrid1.ActivateCell(.RowIndex, .ColumnIndex)
                    End With
                Catch ex As Exception

                End Try
            End If
        End If
        ' A device key mapped to TAB that is not the real Tab key is resent as Tab through
        ' SendKeys, with "+" prefixed when Shift is held so it acts as Shift+Tab.
        If Not (e.KeyCode = Keys.Tab) AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            'TAB als + SHIFT + TAB    ... nur für Skorpion
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "") & "{TAB}"))
        Else
            '--------------------
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
                'Telemetrietachymeter
                e.Handled = True
                Call Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
                'Auslöser des Tachymeters simulieren
                e.Handled = True
                ' F10 acts like the instrument trigger: in input mode it runs the calculation, and
                ' in result mode it runs the Ende button, which saves and closes.
                If cmdMenüBerechnen.Visible AndAlso cmdMenüBerechnen.Enabled Then
                    Call cmdMenüBerechnen_Click(Me.cmdMenüBerechnen, New System.EventArgs)
                ElseIf cmdMenüEnde.Visible AndAlso cmdMenüEnde.Enabled Then
                    Call cmdMenüEnde_Click(Me.cmdMenüEnde, New System.EventArgs)           'Auslöser wie ENDE
                End If
            Else
                '-----
                If e.KeyData = Keys.Tab Then
                    ' Plain Tab completes the point number with the selection list forced open;
                    ' the Tab itself is not marked handled and still moves focus.
                    Call PNR_Vervollständigen(True)
                End If
                ' Up and Down first finish the point number in the current row, which validates
                ' it, and only then move one row, so leaving a row always resolves its point.
                If e.KeyCode = Keys.Down AndAlso SmartGrid1.Enabled Then
                    e.Handled = True

                    Call PNR_Vervollständigen(False, False, True)
                    Call Nächstes_Control()
                End If
                If e.KeyCode = Keys.Up AndAlso SmartGrid1.Enabled Then
                    e.Handled = True

                    Call PNR_Vervollständigen(False, False, False)
                    Call Vorheriges_Control()
                End If
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso SmartGrid1.Enabled Then
                    'ListePunkte
                    e.Handled = True
                    Call Auswahlhilfe_Grafik()
                End If
                ' End jumps to the main button unless an input field in the detail view is
                ' selected, where End keeps its usual meaning in the text.
                If e.KeyCode = Keys.End Then
                    If DetailView_Eingabefeld_selektiert(DetailView1) = False Then
                        If cmdMenüBerechnen.Visible Then
                            Call cmdMenüBerechnen.Focus()
                        Else
                            Call cmdMenüEnde.Focus()
                        End If
                        e.Handled = True
                    End If
                End If
                ' F1 opens the help text for this form.
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                    'Hilfe
                    e.Handled = True
                    Call RTF_anzeigen("Flächenberechnung.rtf", Me, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While a grid cell is being edited, only digits, backspace, one decimal point and a leading
    ''' minus in the radius column reach the text box. Other characters are marked handled, but
    ''' processing continues below, so letters such as e, r, n and the plus sign still work as
    ''' shortcuts.
    ''' </summary>
    Private Sub frmFlächenberechnung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If SmartGrid1.EditingTextBox.Focused Then
            'EingabeSmartGird ermöglichen und Eingabe überwachen
            Select Case Char.ToLower(e.KeyChar)
                Case ChrW(8), _
                "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"

                ' A point is accepted only after at least one character and only once, so input
                ' like ".5" or "1.2.3" cannot be typed.
                Case "."
                    If SmartGrid1.EditingTextBox.Text Is Nothing = False Then
                        If SmartGrid1.EditingTextBox.Text.Length > 0 Then
                            If SmartGrid1.EditingTextBox.Text.IndexOf(".") < 0 Then
                                'alles bestens, doch kein Stacking
                            Else
                                e.Handled = True
                            End If
                        Else
                            e.Handled = True    '"." am Anfang ist nicht erlaubt
                        End If
                    Else
                        e.Handled = True
                    End If
                    Exit Sub
                ' A typed comma is replaced by a point sent as a key, so the grid always holds
                ' point-separated numbers that Berechne_Flächen later converts.
                Case ","
                    'beliebiger Dezimaltrenner erlaubt
                    e.Handled = True
                    Funktionen.SendKeys(".")      'Dezimalpunkt ist zentraler Trenner zum Rechnen
                    Exit Sub
                ' A minus is kept only in the radius column (index 2). There it must either come
                ' at the start of text that has no minus yet, or replace a selection covering the
                ' whole text. Anywhere else it falls through to the point-number stepping below.
                Case "-"
                    If SmartGrid1.SelectedCell Is Nothing = False Then
                        If SmartGrid1.SelectedCell.ColumnIndex = 2 Then
                            If (SmartGrid1.EditingTextBox.SelectionStart = 0 AndAlso Not (SmartGrid1.EditingTextBox.Text.Contains("-"))) OrElse SmartGrid1.EditingTextBox.SelectionLength >= SmartGrid1.EditingTextBox.Text.Trim.Length Then
                                'alles bestens
                                Exit Sub
                            Else
                                e.Handled = True
                            End If
                        Else
                            e.Handled = True
                        End If
                    Else
                        e.Handled = True
                    End If
                Case Else
                    'Sonderzeichen ausschließen
                    e.Handled = True
            End Select
        End If

        ' Escape and "e" close the form; the flag keeps SmartGrid1_Validated from resolving the
        ' current cell and opening dialogs while the form closes.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            _Verarbeite_Tastendruck = True
            Me.Close()          'Aufruf kann vom User nicht abgebrochen werden ( "KeepOpen" = True)
            _Verarbeite_Tastendruck = False
        End If

        If Char.ToLower(e.KeyChar) = "e" Then
            e.Handled = True
            _Verarbeite_Tastendruck = True
            Me.Close()          'Aufruf kann vom User nicht abgebrochen werden ( "KeepOpen" = True)
            _Verarbeite_Tastendruck = False
        End If

        ' R jumps to the radius cell of the current row, but only once the row holds a resolved
        ' point.
        If Char.ToLower(e.KeyChar) = "r" AndAlso SmartGrid1.Enabled Then
            'Radius eingeben
            e.Handled = True
            If _Punkte.Item(SmartGrid1.ActiveRowIndex) Is Nothing = False Then SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex, 2)
        End If

        ' Enter completes the current number and then decides. If a later row repeats the first
        ' row's resolved number and is the last row, or the second to last with a last row still
        ' "0", the polygon is closed and Berechnen runs at once. Example: rows 10, 11, 12, 10 with
        ' the cursor on the last 10 start the calculation; rows 10, 11, 12 with the cursor on 12
        ' instead add a new blank row.
        If e.KeyChar = Chr(Keys.Enter) AndAlso SmartGrid1.Enabled Then
            e.Handled = True

            Call PNR_Vervollständigen(False, False, True)
            Dim ign As Boolean = False
            If SmartGrid1.ActiveRowIndex <> 0 Then
                If _Punkte.Item(0) Is Nothing = False Then
                    If _Punkte.Item(0).Punktnummer.ToString.Trim = Wert_PNR(-1) Then
                        If (SmartGrid1.ActiveRowIndex = SmartGrid1.Rows.Count - 1) OrElse (SmartGrid1.ActiveRowIndex = SmartGrid1.Rows.Count - 2 AndAlso Wert_PNR(SmartGrid1.Rows.Count - 1) = "0") Then '0 war bei Eingabe eingesetzt worden
                            ign = True
                        End If
                    End If
                End If
            End If

            ' This path calls Berechnen directly, without the row-count check, cleanup and ring
            ' closing done by cmdMenüBerechnen_Click.
            If ign Then
                Call Berechnen()
            Else
                ' On the last row a new row is added only when the number is filled in, so
                ' repeated Enter on a blank row adds nothing; on other rows Enter moves down like
                ' the Down key.
                If SmartGrid1.ActiveRowIndex = SmartGrid1.Rows.Count - 1 Then
                    If Wert_PNR(-1) <> "0" AndAlso Wert_PNR(-1) <> "" Then
                        Call Neue_Einzelpunkteingabe_hinzufügen()
                    End If
                Else
                    Call Nächstes_Control()
                End If
            End If
        End If

        ' A plus or minus in the number column of any row but the first sets the number from the
        ' row above through PNR_Inkrement, whose second argument is True for minus; errors leave
        ' the cell as it was.
        If (e.KeyChar = "+" OrElse e.KeyChar = "-") AndAlso SmartGrid1.Enabled Then
            e.Handled = True

            If SmartGrid1.ActiveRowIndex <> 0 AndAlso SmartGrid1.ActiveColumnIndex = 0 Then
                Try
                    Wert_PNR(-1) = PNR_Inkrement(Wert_PNR(SmartGrid1.ActiveRowIndex - 1), e.KeyChar = "-", 0D)
                Catch ex As Exception

                End Try
            End If
        End If
        ' A point reaches this branch only outside the grid's text box, because the point case
        ' above exits. Here it is turned into a comma when the current culture uses a comma as
        ' decimal separator.
        If e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            e.Handled = True
            Funktionen.SendKeys(",")      'Dezimalpunkt ist zentraler Trenner zum Rechnen
        End If
        ' N forces a new point: the number is kept as typed without similarity lookup, then
        ' validated, and the cursor moves on.
        If Char.ToLower(e.KeyChar) = "n" Then
            e.Handled = True
            Call PNR_Vervollständigen(False, True)
        End If
    End Sub
    ''' <summary>
    ''' Acts only while the number column is being edited. Unless a new entry is forced,
    ''' Ermittle_Ähnliche_PNR replaces the typed text with a matching number and reports through
    ''' AltPunkt whether the old position was chosen, which is stored for the row. The flag
    ''' suppresses validation while the text is replaced, and SmartGrid1_Validated is then called
    ''' once explicitly.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False, Optional ByVal Neueingabe_erzwingen As Boolean = False, Optional ByVal automatisch_Weiterspringen As Boolean = True)
        If SmartGrid1.EditingTextBox.Focused AndAlso SmartGrid1.ActiveColumnIndex = 0 Then
            _Verarbeite_Tastendruck = True

            ' Blank and "0" both mean no point and are left alone.
            If Wert_PNR(-1) <> "" AndAlso Wert_PNR(-1) <> "0" Then
                If Neueingabe_erzwingen = False Then
                    Dim AltPunkt As Boolean
                    Wert_PNR(-1) = Ermittle_Ähnliche_PNR(Wert_PNR(-1), Nothing, True, Liste_erzwingen, True, "", False, AltPunkt)
                    If SmartGrid1.ActiveRowIndex >= 0 Then _Lage_ist_ALT(SmartGrid1.ActiveRowIndex) = AltPunkt
                End If
                If Wert_PNR(-1) = "" Then
                    Wert_PNR(-1) = "0"
                End If
            End If

            _Verarbeite_Tastendruck = False
            Call SmartGrid1_Validated(SmartGrid1, New System.EventArgs)
            If Neueingabe_erzwingen Then
                Call Nächstes_Control()
            End If
        End If
    End Sub



    ''' <summary>
    ''' Reads or writes one grid cell; -1 for row or column means the active one. If there is no
    ''' active cell or an index is out of range, the getter returns "" and the setter does nothing,
    ''' so callers need no bounds checks.
    ''' </summary>
    Private Property Wert_SmartGrid_Row_Column(Optional ByVal Zeile As Integer = -1, Optional ByVal Spalte As Integer = -1) As String
        Get
            If Zeile < 0 Then Zeile = SmartGrid1.ActiveRowIndex
            If Spalte < 0 Then Spalte = SmartGrid1.ActiveColumnIndex
            ' Still -1 here only when the grid has no active cell.
            If Zeile = -1 OrElse Spalte = -1 Then
                Return ""
            Else
                'zwischenspeicherung für Zugriff BeforeValidation-event bei addressierter  1)Zeile 2)Spalte  ungleich der aktuellen
                Try
                    Return SmartGrid1.Rows.Item(Zeile).StringData(Spalte).Trim
                Catch ex As Exception
                    Return ""
                End Try
            End If
        End Get
        Set(ByVal value As String)
            If Zeile < 0 Then Zeile = SmartGrid1.ActiveRowIndex
            If Spalte < 0 Then Spalte = SmartGrid1.ActiveColumnIndex
            If Not (Zeile = -1 OrElse Spalte = -1) Then
                Try
                    ' Values are stored trimmed, and only when they differ, so unchanged text does
                    ' not touch the row.
                    If SmartGrid1.Rows.Item(Zeile).StringData(Spalte) <> value.Trim Then
                        SmartGrid1.Rows.Item(Zeile).StringData(Spalte) = value.Trim
                    End If
                Catch ex As Exception

                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' With no row given, the live text of the editing box is returned while the number cell is in
    ''' edit mode, because the stored cell data lags behind typing until editing ends. That text is
    ''' not trimmed, unlike stored values, so callers trim where it matters.
    ''' </summary>
    Private Property Wert_PNR(Optional ByVal Zeile As Integer = -1) As String
        Get
            If Zeile = -1 Then
                If SmartGrid1.SelectedCell.IsInEditMode AndAlso SmartGrid1.SelectedCell.ColumnIndex = 0 Then
                    Return SmartGrid1.EditingTextBox.Text
                Else
                    Return Wert_SmartGrid_Row_Column(Zeile, 0)
                End If
            Else
                Return Wert_SmartGrid_Row_Column(Zeile, 0)
            End If
        End Get
        Set(ByVal value As String)
            ' Writing ends editing first, stores the value and reopens the editor, so the text box
            ' shows the new value instead of writing old text back when editing ends.
            Dim NeuTextbox As Boolean = SmartGrid1.SelectedCell.IsInEditMode AndAlso SmartGrid1.SelectedCell.ColumnIndex = 0
            If NeuTextbox Then SmartGrid1.EndEdit()
            Wert_SmartGrid_Row_Column(Zeile, 0) = value
            If NeuTextbox Then SmartGrid1.EditSelectedCell()
        End Set
    End Property
    ''' <summary>
    ''' Same live-text rule as Wert_PNR, for the distance column, which SmartGrid1_Validated fills
    ''' with computed side lengths.
    ''' </summary>
    Private Property Wert_Strecke(Optional ByVal Zeile As Integer = -1) As String
        Get
            If SmartGrid1.SelectedCell.IsInEditMode AndAlso SmartGrid1.SelectedCell.ColumnIndex = 1 Then
                Return SmartGrid1.EditingTextBox.Text
            Else
                Return Wert_SmartGrid_Row_Column(Zeile, 1)
            End If
        End Get
        Set(ByVal value As String)
            Dim NeuTextbox As Boolean = SmartGrid1.SelectedCell.IsInEditMode AndAlso SmartGrid1.SelectedCell.ColumnIndex = 1
            If NeuTextbox Then SmartGrid1.EndEdit()
            Wert_SmartGrid_Row_Column(Zeile, 1) = value
            If NeuTextbox Then SmartGrid1.EditSelectedCell()
        End Set
    End Property
    ''' <summary>
    ''' Same pattern for the radius column; the live text is used only when the given row is the one
    ''' being edited, so reading other rows' radii while one is edited gives their stored values.
    ''' </summary>
    Private Property Wert_Radius(Optional ByVal Zeile As Integer = -1) As String
        Get
            If SmartGrid1.SelectedCell.IsInEditMode AndAlso SmartGrid1.SelectedCell.ColumnIndex = 2 AndAlso (Zeile = -1 OrElse Zeile = SmartGrid1.SelectedCell.RowIndex) Then
                Return SmartGrid1.EditingTextBox.Text
            Else
                Return Wert_SmartGrid_Row_Column(Zeile, 2)
            End If
        End Get
        Set(ByVal value As String)
            Dim NeuTextbox As Boolean = SmartGrid1.SelectedCell.IsInEditMode AndAlso SmartGrid1.SelectedCell.ColumnIndex = 2
            If NeuTextbox Then SmartGrid1.EndEdit()
            Wert_SmartGrid_Row_Column(Zeile, 2) = value
            If NeuTextbox Then SmartGrid1.EditSelectedCell()
        End Set
    End Property

    '###################################################################################
    Private Sub Berechne_Flächen(ByRef ohne_Reduktion As Double, ByRef mit_Reduktion As Double)
        ' Builds the corner list for the area routine and converts its result. Only rows with a
        ' resolved point become corners; placeholder rows are skipped, so the routine receives
        ' exactly anz corners in grid order.
        Dim anz As Integer = 0
        For i As Integer = 0 To _Punkte.Count - 1
            If _Punkte.Item(i) Is Nothing = False Then
                anz += 1
            End If
        Next
        ' The routine is sized to the number of resolved corners, which may be fewer than the grid
        ' rows.
        Dim Obj_Flächenberechnung As New NorbeTia.Formeln.Formeln.Flächenberechnung(anz)
        If anz > 0 Then
            Dim mycount As Integer = 0
            For i As Integer = 0 To _Punkte.Count - 1
                Dim ON_Punkt As Ortho
                If _Punkte.Item(i) Is Nothing = False Then
                    Dim Obj_EckpunktFLFormeln As New NorbeTia.Formeln.Formeln.EckpunktFLFormeln
                    If _Höhen.Item(i) Is Nothing = False Then
                        ' Ortho takes Y first, then X, then the height, or 0 when the row has
                        ' none.
                        ON_Punkt = New Ortho(_Lagen.Item(i).Y, _Lagen.Item(i).X, _Höhen.Item(i).cs)
                    Else
                        ON_Punkt = New Ortho(_Lagen.Item(i).Y, _Lagen.Item(i).X, 0)
                    End If
                    Obj_EckpunktFLFormeln.Punkt = ON_Punkt

                    ' The radius text is normalised to a comma, anything empty or non-numeric
                    ' becomes 0, and the resulting text is assigned to Radius.
                    Dim tmp As String = Wert_Radius(i).Replace(".", ",")
                    If tmp = "" OrElse Not (IsNumeric(tmp)) Then
                        tmp = 0
                    End If

                    Obj_EckpunktFLFormeln.Radius = tmp


                    ' mycount advances only for resolved rows, so the corners are packed without
                    ' gaps.
                    Obj_Flächenberechnung.Eckpunkte(mycount) = Obj_EckpunktFLFormeln
                    mycount += 1
                End If
            Next

            Obj_Flächenberechnung.FlächeRechnen()
            ' Status codes not listed here leave _Fehlertext as it was.
            Select Case Obj_Flächenberechnung.Statuscode
                Case NorbeTia.Formeln.Formeln.StatusCodes.gespeichert
                    _Fehlertext = ""
                Case NorbeTia.Formeln.Formeln.StatusCodes.Fehler_falsche_Drehrichtung
                    _Fehlertext = "Linksläufig!"
                Case NorbeTia.Formeln.Formeln.StatusCodes.Fehler_Radius_nicht_ok
                    _Fehlertext = "Radius nicht ok!"
                Case NorbeTia.Formeln.Formeln.StatusCodes.Fehler_Berechnung_nicht_möglich_Reduktion
                    _Fehlertext = "Reduktion kann nicht durchgeführt werden!"
            End Select
        End If

        ' The sign of the area depends on the corner order, so its absolute value is taken. The
        ' reduced area divides by Qflaeche, so 1000 m² with a factor of 1.0002 gives 999.80 m².
        ohne_Reduktion = Math.Abs(Obj_Flächenberechnung.Fläche)
        mit_Reduktion = ohne_Reduktion / NorbeTia.Formeln.Rechenparameter.Qflaeche
    End Sub
    ''' <summary>
    ''' Scans the configured position statuses for the one equal to the global LST and returns "GK"
    ''' or "UTM" by its mapping rule, or "" otherwise. With several matches the last one wins, and
    ''' with none the result is "".
    ''' </summary>
    Private Shared Function Berechnen_Text_Reduktion() As String
        Dim txtReduktion As String = ""
        If Globale_Objekte.Parameter.Lagestati.Count > 0 Then
            For iL As Integer = 0 To Globale_Objekte.Parameter.Lagestati.Count - 1
                If Globale_Objekte.Parameter.Lagestati(iL).LST = Globale_Objekte.Parameter.LST Then
                    Select Case Globale_Objekte.Parameter.Lagestati(iL).Abbildungsvorschrift
                        Case Lagestatus.Abbildungsvorschriften.GK
                            txtReduktion = "GK"
                        Case Lagestatus.Abbildungsvorschriften.UTM
                            txtReduktion = "UTM"
                        Case Else
                            txtReduktion = ""
                    End Select
                End If
            Next
        End If
        Return txtReduktion
    End Function
    ''' <summary>
    ''' Computes both areas. Interactively it shows them and switches to result mode; with Automatik
    ''' it only reports them in an optional message box.
    ''' </summary>
    Private Sub Berechnen(Optional ByVal Automatik As Boolean = False)
        Dim Fläche_ohne_Reduktion As Double = 0
        Dim Fläche_mit_Reduktion As Double = 0
        Berechne_Flächen(Fläche_ohne_Reduktion, Fläche_mit_Reduktion)


        Dim txtReduktion As String = Berechnen_Text_Reduktion()


        If Automatik = False Then
            'Ergebnisse auf Bildschirm anzeigen
            txtFläche.Text = Fläche_ohne_Reduktion.ToString("0.00") & " m²"
            txtFläche_Reduktion.Text = Fläche_mit_Reduktion.ToString("0.00") & " m²"

            ' Any reduction other than GK is labelled "UTM Red.:", including when no mapping rule
            ' was found.
            lbReduktion.Text = If(txtReduktion = "GK", " GK Red.:", "UTM Red.:")
            Menü_Flächen_anzeigen(True)

            ' On failure the results stay visible and focus goes to the correction button so the
            ' user can fix the points.
            If _Fehlertext <> "" Then
                'Fehler Berechnung nicht ok
                Messagebox_mit_Standardbuttons_anzeigen("Berechnung nicht möglich: " & _Fehlertext, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                Me.cmdMenüKorrektur.Focus()
            End If

            ' When editing, no new area can be started from this calculation, so only correction
            ' and Ende remain.
            If _Bearbeiten_Modus Then
                cmdMenüNeueFläche.Visible = False
            End If
        Else
            ' Choosing the second button returns a non-zero index and turns further messages off;
            ' Initialisiere_Berechnung hands this flag back to its caller.
            If _Infos_ausgeben Then
                Dim Stringmeldung As String
                If _Fehlertext = "" Then
                    Stringmeldung = "Flächenberechnung " & PNR_Kleinste_ermitteln(_Punkte) & " - " & PNR_Größte_ermitteln(_Punkte) & _
                    Environment.NewLine & Environment.NewLine & "Fläche: " & Fläche_ohne_Reduktion.ToString("0.00") & " m² (ohne Red.)" & _
                    Environment.NewLine & If(txtReduktion = "", "", "Fläche: " & Fläche_mit_Reduktion.ToString("0.00") & " m² (mit " & txtReduktion & " Red.)")
                Else
                    Stringmeldung = "Flächenberechnung " & PNR_Kleinste_ermitteln(_Punkte) & " - " & PNR_Größte_ermitteln(_Punkte) & _
                    Environment.NewLine & Environment.NewLine & "Berechnung nicht möglich: " & _Fehlertext
                End If

                If Messagebox_mit_Auswahlliste_anzeigen(Stringmeldung, 0, New String() {frmMesswerte_Editieren.msgtxt_Button_OK, frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                    _Infos_ausgeben = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every row whose number is "0" or empty, one at a time from the end, with a fresh
    ''' scan after each removal, and keeps the parallel lists aligned. Each remaining row is then
    ''' activated in turn so that SmartGrid1_Validated, bound to selection changes, resolves it
    ''' against its new neighbours. The explicit call covers the last row, and the grid is hidden
    ''' meanwhile.
    ''' </summary>
    Private Sub Liste_bereinigen()
        If SmartGrid1.Rows.Count > 0 Then
            SmartGrid1.Visible = False
            While True
                Dim Doppelte_Einträge_gelöscht As Boolean = False
                For i As Integer = SmartGrid1.Rows.Count - 1 To 0 Step -1
                    If Wert_PNR(i) = "0" OrElse Wert_PNR(i) = "" Then
                        SmartGrid1.Rows.RemoveAt(i)
                        _Punkte.RemoveAt(i)
                        _Lagen.RemoveAt(i)
                        _Höhen.RemoveAt(i)
                        _Lage_ist_ALT.RemoveAt(i)
                        Doppelte_Einträge_gelöscht = True
                        Exit For
                    End If
                Next
                If Doppelte_Einträge_gelöscht = False Then
                    Exit While
                End If
            End While

            For i As Integer = 0 To SmartGrid1.Rows.Count - 1
                SmartGrid1.ActivateCell(i, 0)
            Next
            Call SmartGrid1_Validated(SmartGrid1, New System.EventArgs)
            SmartGrid1.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' IDs of calculations created during this session, deleted again in Closing when saving is
    ''' off; saves in edit mode add nothing here.
    ''' </summary>
    Dim _Gespeicherte_Berechnungen_IDs As New List(Of Integer)
    ''' <summary>
    ''' All writes run in one database transaction. A new calculation is written only when a
    ''' measurement stack index above zero is set, and its steps only when the record got an ID
    ''' above -1. Each resolved row becomes one step holding the point number, the old-position flag
    ''' and the radius text.
    ''' </summary>
    Private Sub Berechnung_speichern()
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        If _Bearbeiten_Modus = False Then
            ' Without a measurement stack index, nothing is written, but the empty transaction is
            ' still committed.
            If Globale_Objekte.MeßstapelIndex > 0 Then
                Dim B As New Berechnung(Globale_Objekte.MeßstapelIndex, Berechnung.Typdefinitionen.Flächenberechnung)
                Call B.Speichern()
                If B.ID > -1 Then
                    _Gespeicherte_Berechnungen_IDs.Add(B.ID)
                    'Berechnungsschritte speichern
                    For i As Integer = 0 To _Punkte.Count - 1
                        If _Punkte.Item(i) Is Nothing = False Then
                            Dim BS As New Berechnungsschritt(B.ID, Berechnungsschritt.Typdefinitionen_BS.Flächenberechnung)
                            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkte.Item(i).Punktnummer)
                            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, _Lage_ist_ALT.Item(i))
                            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1, Wert_Radius(i))

                            Call BS.Speichern(Nothing)
                        End If
                    Next
                Else
                    Messagebox_mit_Standardbuttons_anzeigen("Berechnungen konnten nicht gespeichert werden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                End If
            End If
        Else
            'Berechnungsschritte löschen und neu anlegen
            Call Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritte(_Berechnung_zum_Bearbeiten.ID)
            ' In edit mode the stored steps were deleted just before, so the grid's resolved rows
            ' fully replace them, in grid order.
            For i As Integer = 0 To _Punkte.Count - 1
                If _Punkte.Item(i) Is Nothing = False Then
                    Dim BS As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Flächenberechnung)
                    BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkte.Item(i).Punktnummer)
                    BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, _Lage_ist_ALT.Item(i))
                    BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1, Wert_Radius(i))
                    Call BS.Speichern(Nothing)
                End If
            Next
        End If

        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub

    ''' <summary>
    ''' Moves down only when the current row holds a number and is not the last, so the cursor never
    ''' passes a row without a number.
    ''' </summary>
    Private Sub Nächstes_Control()
        If SmartGrid1.Enabled AndAlso Wert_PNR(-1).Trim <> "0" AndAlso Wert_PNR(-1) <> "" AndAlso SmartGrid1.ActiveRowIndex < SmartGrid1.Rows.Count - 1 Then
            SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex + 1, 0)
        End If
    End Sub
    Private Sub Vorheriges_Control()
        If SmartGrid1.Enabled AndAlso SmartGrid1.ActiveRowIndex > 0 Then SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex - 1, 0)
    End Sub

    '------------------
    '# INITIALISIERUNG #
    '------------------

    Private _Infos_ausgeben As Boolean = True

    ''' <summary>
    ''' Prepares the form for an existing calculation and must run before the form is shown, since
    ''' Load then keeps the grid. Each stored area step adds a row, which becomes active, so -1
    ''' addresses it when the number, radius and flag are written. The explicit validation then
    ''' resolves the point and the distance to the previous row.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal Automatik As Boolean, ByVal Default_LST As String, ByVal Default_HST As String, ByRef Infos_Ausgeben As Boolean)
        Call Skalieren(Me)
        If Automatik = False Then Call Cursor_Waitcursor()

        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
        DetailView1.BackgroundImage = Image_Korrekturmodus
        Call Leeren()

        _Infos_ausgeben = Infos_Ausgeben
        _Default_LST = Default_LST
        _Default_HST = Default_HST

        ' Only steps of the area type are used; others are skipped.
        Dim Liste As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        If Liste.Count > 0 Then
            For Bs As Integer = 0 To Liste.Count - 1
                If Liste.Item(Bs).Typ = Berechnungsschritt.Typdefinitionen_BS.Flächenberechnung Then
                    Call Neue_Einzelpunkteingabe_hinzufügen()
                    Wert_PNR(-1) = Liste.Item(Bs).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    Wert_Radius(-1) = Liste.Item(Bs).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1)

                    _Lage_ist_ALT.Item(_Lage_ist_ALT.Count - 1) = Liste.Item(Bs).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)

                    Call SmartGrid1_Validated(SmartGrid1, New System.EventArgs)
                End If
            Next
        End If
        '-----
        If Automatik Then
            ' Automatic mode computes and reports at once, then hands back the message flag and
            ' resets the edit state itself, because Closing, which normally resets it, is not
            ' reached on this path.
            Call Berechnen(True)
            '-----
            'Rückgabe von Infos ausgeben Status
            Infos_Ausgeben = _Infos_ausgeben
            '-------
            _Gespeicherte_Berechnungen_IDs.Clear()
            _Bearbeiten_Modus = False
            _Berechnung_zum_Bearbeiten = Nothing
            DetailView1.BackgroundImage = Nothing
        End If
        If Automatik = False Then Call Cursor_Default()
    End Sub

    ''' <summary>
    ''' Runs the designer setup, then sets a fixed font for the editing box and the new-point
    ''' colour. On portrait screens the grid, panel, buttons and result fields are resized for a
    ''' 240-pixel-wide layout, with the number column filling the width when scaled up.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SmartGrid1.EditingTextBox.Font = New Font("Tahoma", 9.0!, FontStyle.Regular)
        StylePNR_Neupunkt.ForeColor = Farbe_Koordinaten_NEU


        If ist_Hochformat_Bildschirm() Then
            SmartGrid1.ScrollBars = ScrollBars.Both
            If Skalierungsfaktor_X > 1 Then
                colPNR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
            Else
                colPNR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.FitToCellsAndHeader
            End If
            colRadius.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.FitToCellsAndHeader
            colStrecke.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.FitToCellsAndHeader
            SmartGrid1.Width = 240
            SmartGrid1.Height += 50
            Panel1.Width = 240
            Panel1.Height += 30
            Panel1.Top += 50

            cmdMenüGrafik.Font = New Font("Tahoma", 8.0!, FontStyle.Regular)
            cmdMenüBerechnen.Font = New Font("Tahoma", 8.0!, FontStyle.Regular)
            cmdMenüKorrektur.Font = New Font("Tahoma", 7.0!, FontStyle.Regular)
            cmdMenüNeueFläche.Font = New Font("Tahoma", 7.0!, FontStyle.Regular)
            cmdMenüEnde.Font = New Font("Tahoma", 7.0!, FontStyle.Regular)
            cmdMenüKorrektur.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
            cmdMenüGrafik.Width = 110
            cmdMenüBerechnen.Width = 110
            cmdMenüGrafik.Height += 14
            cmdMenüBerechnen.Height += 14
            cmdMenüGrafik.Left = 5
            cmdMenüBerechnen.Left = 125
            cmdMenüGrafik.Top += 7
            cmdMenüBerechnen.Top += 7

            cmdMenüKorrektur.Width = 70
            cmdMenüNeueFläche.Width = 70
            cmdMenüEnde.Width = 70
            cmdMenüKorrektur.Left = 5
            cmdMenüNeueFläche.Left = 85
            cmdMenüEnde.Left = 165
            cmdMenüKorrektur.Top += 28      '14Pixel
            cmdMenüNeueFläche.Top += 28      '14Pixel
            cmdMenüEnde.Top += 28      '14Pixel

            txtFläche.Size = New Size(100, txtFläche.Height)
            txtFläche_Reduktion.Size = New Size(100, txtFläche_Reduktion.Height)
            txtFläche.Left = 100
            txtFläche_Reduktion.Left = 100
            txtFläche_Reduktion.Top += 25
            Item3.NewLine = True
            Item3.Height = 10
            lbReduktion.NewLine = True

            lbFläche.TextAlign = HorizontalAlignment.Right
            lbFläche.LabelWidth = 0
            lbFläche.ItemWidth = 100

            lbReduktion.TextAlign = HorizontalAlignment.Right
            lbReduktion.LabelWidth = 0
            lbReduktion.ItemWidth = 100

        End If
    End Sub


    ''' <summary>
    ''' Rows whose position is resolved and is not an old position get the new-point style; rows
    ''' without a position or with an old one get the normal style.
    ''' </summary>
    Private Sub SmartGrid1_CustomizeCell(ByVal sender As Object, ByVal e As Renvaren.Controls.SmartGrid.CustomizeCellEventArgs) Handles SmartGrid1.CustomizeCell
        If e.Cell Is Nothing = False AndAlso e.Cell.RowIndex >= 0 AndAlso e.Cell.RowIndex <= _Lagen.Count - 1 Then
            If _Lagen.Item(e.Cell.RowIndex) Is Nothing = False AndAlso _Lagen.Item(e.Cell.RowIndex).ist_Alt_Lage = False Then
                e.Cell.Style = StylePNR_Neupunkt
            Else
                e.Cell.Style = StylePNR
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every newly selected cell goes straight into edit mode, so typing lands in the text box
    ''' without an extra key.
    ''' </summary>
    Private Sub SmartGrid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SmartGrid1.SelectionChanged
        SmartGrid1.EditSelectedCell()
    End Sub
    ''' <summary>
    ''' Bound to SelectionChanging, so it acts on the cell being left, before the selection moves;
    ''' it is also called directly after programmatic changes. It does nothing while
    ''' _Verarbeite_Tastendruck is True or no row is active.
    ''' </summary>
    Private Sub SmartGrid1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles SmartGrid1.SelectionChanging
        If _Verarbeite_Tastendruck = False AndAlso SmartGrid1.ActiveRowIndex <> -1 Then

            If SmartGrid1.ActiveColumnIndex = 0 Then
                'Punktnummer aktuell

                If Wert_PNR(-1) = "" Then
                    Wert_PNR(-1) = "0"
                End If
                Dim aktPunkt As Punkt = Nothing
                Dim aktLage As Lage = Nothing
                Dim aktHöhe As Höhe = Nothing
                ' The row is reset first and the previous row's distance cleared, so a changed or
                ' removed number never keeps the old point or side length.
                _Punkte(SmartGrid1.ActiveRowIndex) = Nothing
                _Lagen(SmartGrid1.ActiveRowIndex) = Nothing
                _Höhen(SmartGrid1.ActiveRowIndex) = Nothing

                If SmartGrid1.ActiveRowIndex > 0 Then
                    Wert_Strecke(SmartGrid1.ActiveRowIndex - 1) = ""
                End If

                If Wert_PNR(-1) <> "0" Then
                    Dim itemp As Integer = -1
                    aktPunkt = Ermittle_Punkt_zu_PNR(Wert_PNR(-1), itemp)
                    If aktPunkt Is Nothing = False Then
                        'Punkt ist bekannt
                        If _Lage_ist_ALT(SmartGrid1.ActiveRowIndex) = False Then
                            ' The old-position flag decides which stored position and height of
                            ' the known point are used.
                            Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(aktPunkt, aktLage, aktHöhe, "", "", True, True, True)
                        Else
                            Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(aktPunkt, aktLage, aktHöhe, "", "", True, True, True)
                        End If

                        _Punkte.Item(SmartGrid1.ActiveRowIndex) = aktPunkt
                        _Lagen.Item(SmartGrid1.ActiveRowIndex) = aktLage
                        _Höhen.Item(SmartGrid1.ActiveRowIndex) = aktHöhe
                    End If

                    ' An unknown number leads to a question whether to enter the point now.
                    ' Declining resets the row to "0" and returns to its number cell, so this path
                    ' leaves no unresolved number in the grid.
                    If aktPunkt Is Nothing Then
                        'Optionen prüfen!
                        If Abfrage_Punktdaten_jetzt_eingeben(Wert_PNR(-1), Abfrage_Punktdaten_Art.Punkt, Nothing) = False Then

                            _Punkte(SmartGrid1.ActiveRowIndex) = Nothing
                            _Lagen(SmartGrid1.ActiveRowIndex) = Nothing
                            _Höhen(SmartGrid1.ActiveRowIndex) = Nothing
                            _Lage_ist_ALT.Item(SmartGrid1.ActiveRowIndex) = False
                            Wert_PNR(-1) = "0"
                            Me.SmartGrid1.Focus()
                            SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex, 0)
                            SmartGrid1.EditSelectedCell()
                            Exit Sub
                        Else
                            'Neupunkt mit Punkteingabe
                            Dim myPunkt As New Punkt
                            ' A new point is prefilled with the number and the default statuses
                            ' before the point dialog opens. On OK the point, its first position
                            ' and its height are stored and made known globally, and the
                            ' old-position flag follows the chosen position.
                            myPunkt.Punktnummer = Wert_PNR(-1)
                            myPunkt.Lagen.Item(0).Lagestatus = _Default_LST
                            If myPunkt.Höhen.Count > 0 Then
                                myPunkt.Höhen.Item(0).Höhenstatus = _Default_HST
                            End If
                            myfrmPunktBearbeitung.ReInit(myPunkt, 0, Nothing, False, False)
                            If myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
                                'Punkteingabe OK

                                'NeuPunkt aufbereiten und an Nächste weitergeben, sowie die Datenbank aufbereiten
                                aktPunkt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                                aktLage = aktPunkt.Lagen.Item(0)
                                If aktPunkt.Höhen.Count > 0 Then
                                    aktHöhe = aktPunkt.Höhen.Item(0)
                                Else
                                    aktHöhe = Nothing
                                End If
                                Call Punkt_Global_aktualisieren(aktPunkt, False, False, -1)

                                _Punkte.Item(SmartGrid1.ActiveRowIndex) = aktPunkt
                                _Lagen.Item(SmartGrid1.ActiveRowIndex) = aktLage
                                _Höhen.Item(SmartGrid1.ActiveRowIndex) = aktHöhe
                                _Lage_ist_ALT(SmartGrid1.ActiveRowIndex) = aktLage.ist_Alt_Lage
                            Else
                                ' Cancelling the dialog resets the row exactly like declining the
                                ' question.
                                _Punkte(SmartGrid1.ActiveRowIndex) = Nothing
                                _Lagen(SmartGrid1.ActiveRowIndex) = Nothing
                                _Höhen(SmartGrid1.ActiveRowIndex) = Nothing
                                _Lage_ist_ALT.Item(SmartGrid1.ActiveRowIndex) = False
                                Wert_PNR(-1) = "0"
                                Me.SmartGrid1.Focus()
                                SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex, 0)
                                SmartGrid1.EditSelectedCell()
                                Exit Sub
                            End If
                        End If
                    ElseIf aktLage Is Nothing Then
                        ' A known point without a usable position gets the same question. On OK
                        ' the dialog's position is added to the existing point, the point is
                        ' updated globally, and the row keeps the height found earlier.
                        If Abfrage_Punktdaten_jetzt_eingeben(Wert_PNR(-1), Abfrage_Punktdaten_Art.Lage, Nothing) = False Then
                            _Punkte(SmartGrid1.ActiveRowIndex) = Nothing
                            _Lagen(SmartGrid1.ActiveRowIndex) = Nothing
                            _Höhen(SmartGrid1.ActiveRowIndex) = Nothing
                            _Lage_ist_ALT.Item(SmartGrid1.ActiveRowIndex) = False
                            Wert_PNR(-1) = "0"
                            Me.SmartGrid1.Focus()
                            SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex, 0)
                            SmartGrid1.EditSelectedCell()
                            Exit Sub
                        Else
                            Dim myPunkt As New Punkt
                            myPunkt.Punktnummer = Wert_PNR(-1)
                            myPunkt.Lagen.Item(0).Lagestatus = _Default_LST
                            If myPunkt.Höhen.Count > 0 Then
                                myPunkt.Höhen.Item(0).Höhenstatus = _Default_HST
                            End If
                            ' ReInit gets 1 here instead of 0 as above, and the result is read
                            ' back as a single position.
                            myfrmPunktBearbeitung.ReInit(myPunkt, 1, Nothing, False, False)
                            If myfrmPunktBearbeitung.ShowDialog = Windows.Forms.DialogResult.OK Then
                                'Lageeingabe OK

                                'NeuPunkt aufbereiten und an Nächste weitergeben, sowie die Datenbank aufbereiten
                                Dim aktLagenliste As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                                aktPunkt.Lagen.Add(aktLagenliste)
                                aktLage = aktLagenliste
                                Call Punkt_Global_aktualisieren(aktPunkt, False, False, -1)

                                _Punkte.Item(SmartGrid1.ActiveRowIndex) = aktPunkt
                                _Lagen.Item(SmartGrid1.ActiveRowIndex) = aktLage
                                _Höhen.Item(SmartGrid1.ActiveRowIndex) = aktHöhe
                                _Lage_ist_ALT(SmartGrid1.ActiveRowIndex) = aktLage.ist_Alt_Lage
                            Else
                                _Punkte(SmartGrid1.ActiveRowIndex) = Nothing
                                _Lagen(SmartGrid1.ActiveRowIndex) = Nothing
                                _Höhen(SmartGrid1.ActiveRowIndex) = Nothing
                                _Lage_ist_ALT.Item(SmartGrid1.ActiveRowIndex) = False
                                Wert_PNR(-1) = "0"
                                Me.SmartGrid1.Focus()
                                SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex, 0)
                                SmartGrid1.EditSelectedCell()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' With the point resolved, side lengths to both neighbours are recomputed
                    ' where they are resolved too. The distance of row i always means the side
                    ' from row i to row i+1, so the first value goes into the previous row and the
                    ' second into this one, with three decimals.
                    If _Punkte.Item(SmartGrid1.ActiveRowIndex) Is Nothing = False Then
                        '---Strecken/Höhen ins Grid übertragen falls vorhanden---
                        If SmartGrid1.ActiveRowIndex > 0 AndAlso _Punkte(SmartGrid1.ActiveRowIndex - 1) Is Nothing = False Then
                            Dim pt1 As Ortho
                            If _Höhen.Item(SmartGrid1.ActiveRowIndex) Is Nothing = False Then
                                pt1 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex).Y, _Lagen(SmartGrid1.ActiveRowIndex).X, _Höhen(SmartGrid1.ActiveRowIndex).cs)
                            Else
                                pt1 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex).Y, _Lagen(SmartGrid1.ActiveRowIndex).X, 0)
                            End If
                            Dim pt2 As Ortho
                            If _Höhen.Item(SmartGrid1.ActiveRowIndex - 1) Is Nothing = False Then
                                pt2 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex - 1).Y, _Lagen(SmartGrid1.ActiveRowIndex - 1).X, _Höhen(SmartGrid1.ActiveRowIndex - 1).cs)
                            Else
                                pt2 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex - 1).Y, _Lagen(SmartGrid1.ActiveRowIndex - 1).X, 0)
                            End If
                            Dim Str, ri As Double
                            ' Richtungswinkel returns the distance in Str; the direction result ri
                            ' is not needed here.
                            Call Richtungswinkel(Str, ri, pt1, pt2, False)
                            Wert_Strecke(SmartGrid1.ActiveRowIndex - 1) = Str.ToString("0.000")

                        End If
                        If SmartGrid1.ActiveRowIndex < SmartGrid1.Rows.Count - 1 AndAlso _Punkte(SmartGrid1.ActiveRowIndex + 1) Is Nothing = False Then
                            Dim pt1 As Ortho
                            If _Höhen.Item(SmartGrid1.ActiveRowIndex) Is Nothing = False Then
                                pt1 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex).Y, _Lagen(SmartGrid1.ActiveRowIndex).X, _Höhen(SmartGrid1.ActiveRowIndex).cs)
                            Else
                                pt1 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex).Y, _Lagen(SmartGrid1.ActiveRowIndex).X, 0)
                            End If
                            Dim pt2 As Ortho
                            If _Höhen.Item(SmartGrid1.ActiveRowIndex + 1) Is Nothing = False Then
                                pt2 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex + 1).Y, _Lagen(SmartGrid1.ActiveRowIndex + 1).X, _Höhen(SmartGrid1.ActiveRowIndex + 1).cs)
                            Else
                                pt2 = New Ortho(_Lagen(SmartGrid1.ActiveRowIndex + 1).Y, _Lagen(SmartGrid1.ActiveRowIndex + 1).X, 0)
                            End If
                            Dim Str, ri As Double
                            Call Richtungswinkel(Str, ri, pt1, pt2, False)
                            Wert_Strecke(SmartGrid1.ActiveRowIndex) = Str.ToString("0.000")

                        End If
                    End If
                End If
            ElseIf SmartGrid1.ActiveColumnIndex = 2 Then
                'Radius aktuell
                If Not (IsNumeric(Wert_Radius(-1))) Then
                    ' A radius that is not numeric, including an empty one, becomes "0" when the
                    ' cell is left.
                    Wert_Radius(-1) = "0"
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the graphic point picker. Started from the last row it collects any number of points
    ''' to append; from another row it replaces only that row. All numbers already in the grid are
    ''' preselected.
    ''' </summary>
    Private Sub Auswahlhilfe_Grafik()
        If SmartGrid1.ActiveRowIndex < 0 Then SmartGrid1.ActiveRowIndex = SmartGrid1.Rows.Count - 1
        SmartGrid1.ActivateCell(SmartGrid1.ActiveRowIndex, 0)
        Dim ActRowindex As Integer = SmartGrid1.ActiveRowIndex


        Dim EinzelpunktMode As Boolean = False
        Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        ' Integer.MaxValue as the count lets the picker accept any number of points; in the other
        ' branch the count is 1 and the edited row is passed as a one-based index.
        If SmartGrid1.ActiveRowIndex = SmartGrid1.Rows.Count - 1 Then
            'Einzelpunkt, gestartet von letzter Zeile
            myfrmPunktmatrix.ReInit(Punkte, Integer.MaxValue, True, True, False, Nothing, 0, Berechnung.Typdefinitionen.Flächenberechnung)
            myfrmPunktmatrix.Spezialmodus_Flächenberechnung_mehrere_Punkte = True
            EinzelpunktMode = False
        Else
            myfrmPunktmatrix.ReInit(Punkte, 1, True, True, False, Nothing, 0, Berechnung.Typdefinitionen.Flächenberechnung)
            myfrmPunktmatrix.Spezialmodus_Flächenberechnung_Einzelpunkt = True
            myfrmPunktmatrix.Spezialmodus_Flächenberechnung_Einzelpunkt_Bearbeiten_Index = ActRowindex + 1
            EinzelpunktMode = True
        End If

        For i As Integer = 0 To SmartGrid1.Rows.Count - 1
            If Wert_PNR(i) <> "0" AndAlso Wert_PNR(i) <> "" Then
                Call myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(Wert_PNR(i))
            End If
        Next
        Call myfrmPunktmatrix.picGrafik.CtrlPunktmatrix1.Punktwahl_neu_zeichnen(ActRowindex + 1)
        Call Berechnungszoom_initialisieren()
        myfrmPunktmatrix.ShowDialog()

        ' The pick counts as changed when its length differs from the row count or any number
        ' differs in order; an empty pick counts only in multi-point mode, where it clears the
        ' grid.
        Dim GewählteListe As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        Dim Liste_hat_sich_geändert As Boolean = False

        If GewählteListe.Count > 0 Then
            If GewählteListe.Count <> SmartGrid1.Rows.Count Then
                Liste_hat_sich_geändert = True
            Else
                For i As Integer = 0 To GewählteListe.Count - 1
                    If Wert_PNR(i) <> GewählteListe(i).eg.Punktnummer Then
                        Liste_hat_sich_geändert = True
                        Exit For
                    End If
                Next
            End If
        Else
            If Not EinzelpunktMode Then
                Liste_hat_sich_geändert = True
            End If
        End If

        ' The form is disabled and validation suppressed while rows are refilled, since every row
        ' switch would otherwise resolve points and could open dialogs; in edit mode Leeren adds
        ' no row, so one is added when the grid is empty.
        If Liste_hat_sich_geändert Then
            'Grid neu aufbauen
            Cursor_Waitcursor()
            Me.Enabled = False
            SmartGrid1.Visible = False
            Me.SuspendLayout()
            _Verarbeite_Tastendruck = True
            ' A non-empty pick always replaces the whole grid, also in single-point mode, because
            ' the full returned list is written back row by row.
            If GewählteListe.Count > 0 Then
                Call Leeren()
                If SmartGrid1.Rows.Count = 0 Then
                    Call Neue_Einzelpunkteingabe_hinzufügen(False)
                End If
            End If
            If Not EinzelpunktMode AndAlso GewählteListe.Count = 0 Then
                Call Leeren()
                If SmartGrid1.Rows.Count = 0 Then
                    Call Neue_Einzelpunkteingabe_hinzufügen(False)
                End If
            End If

            If GewählteListe.Count = 1 Then
                Wert_PNR(0) = GewählteListe.Item(0).eg.Punktnummer
                _Lage_ist_ALT.Item(0) = GewählteListe.Item(0).ist_Altpunkt
                SmartGrid1.EditSelectedCell()
            ElseIf GewählteListe.Count > 1 Then
                Wert_PNR(0) = GewählteListe.Item(0).eg.Punktnummer
                For i As Integer = 1 To GewählteListe.Count - 1
                    Call Neue_Einzelpunkteingabe_hinzufügen(False)
                    'Punktnummer in row eintragen
                    Wert_PNR(i) = GewählteListe.Item(i).eg.Punktnummer
                    _Lage_ist_ALT.Item(i) = GewählteListe.Item(i).ist_Altpunkt
                Next
            End If
            _Verarbeite_Tastendruck = False
            ' After the flag is reset, each row is activated once so that validation resolves
            ' every point and side length; the cursor then goes to the last row, or back to the
            ' edited row in single-point mode.
            For i As Integer = 0 To SmartGrid1.Rows.Count - 1
                SmartGrid1.ActivateCell(i, 0)
            Next
            Call SmartGrid1_Validated(SmartGrid1, New System.EventArgs)
            If EinzelpunktMode = False Then
                SmartGrid1.EnsureVisible(SmartGrid1.Rows.Count - 1, 0)
                SmartGrid1.ActivateCell(SmartGrid1.Rows.Count - 1, 0)
            Else
                SmartGrid1.EnsureVisible(ActRowindex, 0)
                SmartGrid1.ActivateCell(ActRowindex, 0)
            End If
            Me.ResumeLayout()
            SmartGrid1.Refresh()
            SmartGrid1.Visible = True
            Me.Enabled = True
            Cursor_Default()
            ' With at least three rows and a closed ring, where the last number repeats the first,
            ' the calculation starts at once; picking 5, 6, 7, 5 computes the triangle 5-6-7
            ' without pressing Berechnen.
            If SmartGrid1.Rows.Count >= 3 Then
                SmartGrid1.ActivateCell(SmartGrid1.Rows.Count - 1, 0)
                Dim Eingabe_Anfang As String = Wert_PNR(0).Trim
                Dim Eingabe_Ende As String = Wert_PNR(-1).Trim
                If Eingabe_Anfang = Eingabe_Ende Then
                    Call cmdMenüBerechnen_Click(Me.cmdMenüBerechnen, New System.EventArgs)
                End If
            End If
        End If
    End Sub

    Private Sub cmdMenüGrafik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenüGrafik.Click
        'Liste der Punkte durchgehen und Punktwahlmatrix bedienen
        Call Auswahlhilfe_Grafik()
    End Sub


    ''' <summary>
    ''' Counts rows before cleanup, so placeholder rows holding "0" still count toward the minimum
    ''' of three.
    ''' </summary>
    Private Sub cmdMenüBerechnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenüBerechnen.Click
        If SmartGrid1.Rows.Count < 3 Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie mindestens drei Punkte an.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' Moving to the last row makes the cell being left validate first.
        SmartGrid1.ActivateCell(SmartGrid1.Rows.Count - 1, 0)

        Call Liste_bereinigen()

        Dim Eingabe_Anfang As String = Wert_PNR(0).Trim
        Dim Eingabe_Ende As String = Wert_PNR(-1).Trim
        ' The polygon must end where it starts. If the first and last numbers match, it is
        ' calculated as is. Otherwise the first number is written into an empty last row or
        ' appended as a new row, with the old-position flag copied so the same position is used:
        ' 10, 11, 12 becomes 10, 11, 12, 10.
        If Eingabe_Anfang = Eingabe_Ende Then
            'Berechnen starten
            Call Berechnen()
        Else
            If Eingabe_Ende = "0" OrElse Eingabe_Ende = "" Then
                Wert_PNR(SmartGrid1.Rows.Count - 1) = Eingabe_Anfang
                _Lage_ist_ALT.Item(SmartGrid1.Rows.Count - 1) = _Lage_ist_ALT.Item(0)
            Else
                Call Neue_Einzelpunkteingabe_hinzufügen()
                Wert_PNR(-1) = Eingabe_Anfang
                _Lage_ist_ALT.Item(_Lage_ist_ALT.Count - 1) = _Lage_ist_ALT.Item(0)
            End If
            Call SmartGrid1_Validated(SmartGrid1, New System.EventArgs)
            Call Berechnen()
        End If


    End Sub
    ''' <summary>
    ''' True switches to result mode: the grid is locked and greyed, only correction, new area and
    ''' Ende show, and the result fields appear. The reduced area stays hidden when Qflaeche is 1,
    ''' since it would equal the unreduced one. False returns to input mode at the last row.
    ''' </summary>
    Private Sub Menü_Flächen_anzeigen(ByVal Anzeigen As Boolean)
        SmartGrid1.Enabled = Not Anzeigen
        SmartGrid1.ForeColor = If(Anzeigen, Color.Gray, Color.Black)
        SmartGrid1.AlternatingForeColor = SmartGrid1.ForeColor

        cmdMenüBerechnen.Visible = Not Anzeigen
        cmdMenüGrafik.Visible = Not Anzeigen
        cmdMenüKorrektur.Visible = Anzeigen
        cmdMenüNeueFläche.Visible = Anzeigen
        cmdMenüEnde.Visible = Anzeigen
        lbFläche.Visible = Anzeigen
        txtFläche.Visible = Anzeigen

        If NorbeTia.Formeln.Rechenparameter.Qflaeche = 1 Then
            lbReduktion.Visible = False
            txtFläche_Reduktion.Visible = False
        Else
            lbReduktion.Visible = Anzeigen
            txtFläche_Reduktion.Visible = Anzeigen
        End If

        If Anzeigen Then
            cmdMenüNeueFläche.Focus()
        Else
            SmartGrid1.Focus()
            SmartGrid1.ActivateCell(SmartGrid1.Rows.Count - 1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns to input with all rows kept, so points can be corrected and the area computed again.
    ''' </summary>
    Private Sub cmdMenüKorrektur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenüKorrektur.Click
        Call Menü_Flächen_anzeigen(False)
        SmartGrid1.Focus()
        SmartGrid1.ActivateCell(SmartGrid1.Rows.Count - 1, 0)
    End Sub


    ''' <summary>
    ''' Saves, then starts a new empty calculation; in edit mode it closes the form instead, since
    ''' only the one calculation is being edited.
    ''' </summary>
    Private Sub cmdMenüNeueFläche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenüNeueFläche.Click
        'Berechnung speichern
        Call Berechnung_speichern()

        'Weiter
        Call Menü_Flächen_anzeigen(False)
        If _Bearbeiten_Modus = False Then
            Call Leeren()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves and closes; with saving switched off, Closing deletes what was just written.
    ''' </summary>
    Private Sub cmdMenüEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenüEnde.Click
        'Berechnung speichern
        Call Berechnung_speichern()

        'Weiter
        Call Menü_Flächen_anzeigen(False)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes all entered numbers in grid order to the picker's calculation zoom, creating the
    ''' picker if needed. With lines, consecutive numbers are joined, so n points give n-1 lines;
    ''' 10, 11, 12, 10 gives three sides.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren(Optional ByVal mit_Linien As Boolean = False)
        Dim Plist As New List(Of String)
        For i As Integer = 0 To SmartGrid1.Rows.Count - 1
            If Wert_PNR(i) <> "0" AndAlso Wert_PNR(i) <> "" Then
                Plist.Add(Wert_PNR(i))
            End If
        Next
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(Plist)

        If mit_Linien AndAlso Plist.Count >= 2 Then
            Dim Plinien As New List(Of GEO_mobile.Punktmatrix.Linie)
            For i As Integer = 0 To Plist.Count - 2
                Plinien.Add(New GEO_mobile.Punktmatrix.Linie(Plist.Item(i), Plist.Item(i + 1), "", "", "", "", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
            Next
            myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(Plinien, Berechnung.Typdefinitionen.Flächenberechnung, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Clicking the header title toggles saving; the setter updates the icons and beeps.
    ''' </summary>
    Private Sub HeaderTitel_LabelClicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderTitel.LabelClicked
        'Speichern aktivieren/deaktivieren
        Speichern_aktiv = Not (Speichern_aktiv)
    End Sub

End Class
