' Partial form logic for a two-page DetailView calculation that needs three distinct starting
' points. The point-number fields on page 1 are filled through the frmPunktmatrix selection
' dialog. Moving to page 2 checks those fields and, when page 1 has changed, stores the starting
' values and recomputes the points. _Verarbeite_Tastendruck is set while a selection dialog is
' open, and _Seite1_dirty links page 1 changes to the recomputation done on page change or on
' closing. On closing, a calculation record that was not opened for editing may be deleted,
' depending on the save state and the new points left.
Imports Renvaren.Controls.DetailView

Partial Public Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form

#Region "Eigenschaften"

    ''' <summary>
    ''' Zero-based index into _Neupunkte whose setter also updates the position button text.
    ''' </summary>
    Private Property Position_aktuell As Integer
        Get
            Return _Position_aktuell
        End Get
        Set(value As Integer)
            _Position_aktuell = value

            ' The helper gets the one-based position and the current count, so _Neupunkte must
            ' exist before this is assigned. For example, index 2 of three new points passes 3 and
            ' 3.
            cmdNeupunktposition.Text = Funktionen.Neupunktposition_Buttontext(value + 1, _Neupunkte.Count)
        End Set
    End Property

    ''' <summary>
    ''' Save toggle shown on two pairs of title-bar images: a disk image that is always set, plus a
    ''' yes or no image that follows the value.
    ''' </summary>
    Private Property Speichern_aktiv As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(value As Boolean)
            _Speichern_aktiv = value

            ItemPicture_Speichern1.Image = Globale_Objekte.Image_Speichern_Titelleiste_Disk
            ItemPicture_Speichern11.Image = Globale_Objekte.Image_Speichern_Titelleiste_Disk
            If _Speichern_aktiv Then
                ItemPicture_Speichern2.Image = Globale_Objekte.Image_Speichern_Titelleiste_Ja
                ItemPicture_Speichern12.Image = Globale_Objekte.Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Globale_Objekte.Image_Speichern_Titelleiste_Nein
                ItemPicture_Speichern12.Image = Globale_Objekte.Image_Speichern_Titelleiste_Nein
            End If

            ' The beep needs a visible form and an earlier assignment. The first assignment is
            ' therefore silent, and the flag below is set even while the form is hidden.
            If Visible Then
                If _Speichern_Status_initialisiert Then Beep()
            End If
            _Speichern_Status_initialisiert = True

            ' Redraws the view so the changed images appear.
            DetailView1.Refresh()
        End Set
    End Property

#End Region

#Region "Anzeige"
    ''' <summary>
    ''' The add, left, delete and right buttons are shown only on page 2. Entering page 2 is guarded
    ''' by the checks below.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As System.EventArgs) Handles DetailView1.PageChanged
        Dim Seite_2_aktiv As Boolean = Not DetailView1.Pages(0).IsCurrent
        cmdHinzu.Visible = Seite_2_aktiv
        cmdLinksNeu.Visible = Seite_2_aktiv
        cmdLöschen.Visible = Seite_2_aktiv
        cmdRechtsNeu.Visible = Seite_2_aktiv

        If Seite_2_aktiv = True Then txtRaute1.SetFocus()
        ' Automatic focus of the first item after a tab change stays on only for page 1, because
        ' page 2 focuses txtRaute1 itself.
        DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = Not Seite_2_aktiv

        If DetailView1.Pages(1).IsCurrent Then  'Seite 2 wird angezeigt
            ' If a starting point is missing, the first empty field in the order 1, 2, 3 is
            ' selected and nothing is computed. For example, with only point 1 set, txtPNR_2 is
            ' selected.
            If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing OrElse _Punkt(2) Is Nothing Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie erst die drei Ausgangspunkte fest.", MessageBoxButtons.OK)

                If _Punkt(0) Is Nothing Then DetailView1.SelectedItem = txtPNR_1 : Exit Sub
                If _Punkt(1) Is Nothing Then DetailView1.SelectedItem = txtPNR_2 : Exit Sub
                DetailView1.SelectedItem = txtPNR_3 : Exit Sub
            End If

            ' Pairwise comparison of all three point numbers. Any duplicate sends the user back to
            ' page 1 at field 1.
            If _Punkt(0).Punktnummer = _Punkt(1).Punktnummer OrElse _Punkt(0).Punktnummer = _Punkt(2).Punktnummer OrElse _Punkt(1).Punktnummer = _Punkt(2).Punktnummer Then
                DetailView1.Pages(0).Show()
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Punktnummer mehrfach angegeben - bitte überprüfen!", MessageBoxButtons.OK)
                DetailView1.SelectedItem = txtPNR_1
                Exit Sub
            End If

            ' The starting values are stored before the points are recomputed. Clearing the flag
            ' means that a later return to page 2 without changes skips both steps.
            If _Seite1_dirty Then
                Berechnung_Ausgangswerte_Speichern()
                Punkte_neu_berechnen()
                _Seite1_dirty = False
            End If

            _Zuletzt_Selektiertes_Control = Nothing
            DetailView1.SelectedItem = txtRaute1
        Else
            ' Showing page 1 resets the flag.
            _Seite1_dirty = False
        End If
    End Sub
#End Region

#Region "Tasteneingaben"
    ''' <summary>
    ''' The dialog's selection fills the fields in order. No choice reselects field 1, one or two
    ''' choices fill those fields and select the next field, and three choices fill all fields,
    ''' select the page button and call Berechnen. Any further choices are ignored.
    ''' </summary>
    Private Sub cmdPNR_1_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_1.Clicked
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        ' After the helper call, a new dialog is created if the reference is empty, so the calls
        ' below have an instance.
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing)

        ' The flag stays set for exactly as long as the modal dialog is open.
        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 3, True, False, True, {"A", "E", "KM"})
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        If gewählte_Punkte.Count = 0 Then
            DetailView1.SelectedItem = txtPNR_1
            Exit Sub
        End If

        If gewählte_Punkte.Count >= 1 Then
            txtPNR_1.Value = gewählte_Punkte(0).eg.Punktnummer
            ' Tag keeps whether the chosen point is an existing point. OnLostFocus is called
            ' directly to run the field's lost-focus handling as if the user had left it.
            txtPNR_1.Tag = gewählte_Punkte(0).ist_Altpunkt
            txtPNR_1.OnLostFocus(txtPNR_1, New ItemEventArgs)

            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_2
        End If
        If gewählte_Punkte.Count >= 2 Then
            txtPNR_2.Value = gewählte_Punkte(1).eg.Punktnummer
            txtPNR_2.Tag = gewählte_Punkte(1).ist_Altpunkt
            txtPNR_2.OnLostFocus(txtPNR_2, New ItemEventArgs)

            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_3
        End If
        If gewählte_Punkte.Count >= 3 Then
            txtPNR_3.Value = gewählte_Punkte(2).eg.Punktnummer
            txtPNR_3.Tag = gewählte_Punkte(2).ist_Altpunkt
            txtPNR_3.OnLostFocus(txtPNR_3, New ItemEventArgs)

            DetailView1.Focus()
            DetailView1.SelectedItem = cmdSeiteWechseln

            Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for fields 2 and 3 that picks one point for the clicked field.
    ''' </summary>
    Private Sub cmdPNR_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_2.Clicked, cmdPNR_3.Clicked
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing)

        _Verarbeite_Tastendruck = True

        Dim pnr_1 As String = txtPNR_1.Value
        Dim pnr_2 As String = txtPNR_2.Value
        Dim pnr_3 As String = txtPNR_3.Value

        ' A field counts as set only when it is not Nothing, not "0" and not empty.
        Dim pnr_1_ist_belegt As Boolean = pnr_1 IsNot Nothing AndAlso pnr_1 <> "0" AndAlso pnr_1 <> String.Empty
        Dim pnr_2_ist_belegt As Boolean = pnr_2 IsNot Nothing AndAlso pnr_2 <> "0" AndAlso pnr_2 <> String.Empty
        Dim pnr_3_ist_belegt As Boolean = pnr_3 IsNot Nothing AndAlso pnr_3 <> "0" AndAlso pnr_3 <> String.Empty

        Dim zu_füllender_Punkt As Integer = 0
        Dim Konflikt_Vorgänger_frei As Boolean = False
        ' The order is enforced: field 2 needs field 1, and field 3 needs fields 1 and 2.
        If sender Is cmdPNR_2 Then
            zu_füllender_Punkt = 1
            If pnr_1_ist_belegt = False Then Konflikt_Vorgänger_frei = True
        ElseIf sender Is cmdPNR_3 Then
            zu_füllender_Punkt = 2
            If pnr_1_ist_belegt = False OrElse pnr_2_ist_belegt = False Then Konflikt_Vorgänger_frei = True
        End If

        If Konflikt_Vorgänger_frei = True Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie die Punkte entsprechend der Reihenfolge fest.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
            _Verarbeite_Tastendruck = False
            Exit Sub
        End If

        ' The dialog receives the index to fill, and the numbers already set are added in field
        ' order. The result is read at index zu_füllender_Punkt, for example index 2 for field 3,
        ' which relies on the earlier fields taking the positions before it.
        myfrmPunktmatrix.ReInit(Punkte, 1, True, False, False, {"A", "E", "KM"}, zu_füllender_Punkt)

        If pnr_1_ist_belegt = True Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(pnr_1)
        If pnr_2_ist_belegt = True Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(pnr_2)
        If pnr_3_ist_belegt = True Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(pnr_3)

        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte


        Dim txtPNR As ItemTextBox_MideVo
        If sender Is cmdPNR_2 Then txtPNR = txtPNR_2 Else txtPNR = txtPNR_3

        If gewählte_Punkte.Count > 0 Then
            txtPNR.Value = gewählte_Punkte(zu_füllender_Punkt).eg.Punktnummer
            txtPNR.Tag = gewählte_Punkte(zu_füllender_Punkt).ist_Altpunkt
            txtPNR.OnLostFocus(txtPNR, New ItemEventArgs)

            DetailView1.Focus()
            ' After field 2, selection moves to field 3. After field 3, it moves to the page
            ' button.
            If txtPNR Is txtPNR_2 Then DetailView1.SelectedItem = txtPNR_3 Else DetailView1.SelectedItem = cmdSeiteWechseln
        Else
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR
        End If
    End Sub

    ''' <summary>
    ''' Picks a single new point. The zoom is initialised before the dialog opens. Only a selection
    ''' of exactly one point is written to txtPNR_N, and that field is selected in every case.
    ''' </summary>
    Private Sub Neupunkt_aus_Grafik_wählen()
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing)

        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 1, True)

        Berechnungszoom_initialisieren()
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        If gewählte_Punkte.Count = 1 Then
            txtPNR_N.Value = gewählte_Punkte(0).eg.Punktnummer
            txtPNR_N.Tag = gewählte_Punkte(0).ist_Altpunkt
        End If
        DetailView1.SelectedItem = txtPNR_N
    End Sub

    Private Sub frmKreis_Geraden_Schnitt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Pending page 1 changes are stored on closing, but recomputation runs only outside edit
        ' mode. The displayed new point is then written back before the deletion check.
        If _Seite1_dirty Then
            Berechnung_Ausgangswerte_Speichern()
            If _Bearbeiten_Modus = False Then Punkte_neu_berechnen()
        End If
        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

        ' Outside edit mode, the record is deleted when saving is off. With saving on, it is
        ' deleted when there are no new points, or exactly one whose Berechnungsschritt_ID is -1.
        ' Two or more new points keep it.
        If _Bearbeiten_Modus = False AndAlso _Berechnung_zum_Bearbeiten IsNot Nothing Then
            Dim löschen As Boolean = False
            If Speichern_aktiv Then
                If _Neupunkte.Count = 1 Then
                    If _Neupunkte(Position_aktuell).Berechnungsschritt_ID = -1 Then löschen = True
                ElseIf _Neupunkte.Count = 0 Then
                    löschen = True
                End If
            Else
                löschen = True
            End If
            If löschen = True Then _Berechnung_zum_Bearbeiten.Löschen()
        End If

        ' These fields are reset whatever the deletion outcome.
        _Berechnung_zum_Bearbeiten = Nothing
        _Berechnung_Ausgangswerte = Nothing
        _Bearbeiten_Modus = False
        DetailView1.BackgroundImage = Nothing
    End Sub
#End Region

End Class
