' Handles the form's page switching, point picking and closing. The two start-point fields are
' filled from the point-matrix dialog. Switching to the second page checks them, and if page-one
' input changed, it saves the starting values and recalculates the new points. Position_aktuell
' and Speichern_aktiv keep the button text and save-status icons in step with their backing
' fields. On closing, pending page-one input is stored, the shown new point is written back, and
' an unsaved or unwanted calculation is deleted before the held references are cleared.
Imports System.ComponentModel
Imports Renvaren.Controls.DetailView

Partial Public Class frmBogenschnitt
    Inherits GeoInt_Controls.Form

#Region "Member"

    Private Property Position_aktuell As Integer
        Get
            Return _Position_aktuell
        End Get
        Set(ByVal value As Integer)
            _Position_aktuell = value
            ' The button text gets the one-based position and the list count, so index 0 of three
            ' new points passes 1 and 3.
            cmdNeupunktposition.Text = Funktionen.Neupunktposition_Buttontext(value + 1, _Neupunkte.Count)
        End Set
    End Property


    'Neuberechnungsmodus:

    Private Property Speichern_aktiv() As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(value As Boolean)
            _Speichern_aktiv = value
            'Bilder
            ItemPicture_Speichern1.Image = Globale_Objekte.Image_Speichern_Titelleiste_Disk
            ItemPicture_Speichern11.Image = Globale_Objekte.Image_Speichern_Titelleiste_Disk

            If _Speichern_aktiv Then
                ItemPicture_Speichern2.Image = Globale_Objekte.Image_Speichern_Titelleiste_Ja
                ItemPicture_Speichern12.Image = Globale_Objekte.Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Globale_Objekte.Image_Speichern_Titelleiste_Nein
                ItemPicture_Speichern12.Image = Globale_Objekte.Image_Speichern_Titelleiste_Nein
            End If
            ' The first assignment only marks the status as initialised, so initial setup makes no
            ' sound; later changes beep only while the form is visible.
            If Me.Visible AndAlso _Speichern_Status_initialisiert Then
                Beep()
            End If
            _Speichern_Status_initialisiert = True
            ' Redraws the DetailView so the swapped save icons appear.
            DetailView1.Refresh()
        End Set
    End Property


#End Region

#Region "Ereignisse"
    Private Sub DetailView1_PageChanged(sender As Object, e As System.EventArgs) Handles DetailView1.PageChanged
        ' The action buttons show on every page except the first.
        Dim button_sichtbar = Not DetailView1.Pages(0).IsCurrent
        cmdHinzu.Visible = button_sichtbar
        cmdLinksNeu.Visible = button_sichtbar
        cmdLöschen.Visible = button_sichtbar
        cmdRechtsNeu.Visible = button_sichtbar

        If button_sichtbar Then
            txtRadius1.SetFocus()
        End If

        ' Automatic focusing of the first item is kept only on page one, because the other pages
        ' set focus to txtRadius1 explicitly.
        DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = Not button_sichtbar

        'Sicherstellen, dass beide Ausgangspunkte gewählt sind
        If DetailView1.Pages(1).IsCurrent Then
            ' If either start point is missing, the message names the problem and the first
            ' missing field is selected; the page itself is not switched back here.
            If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie erst die beiden Ausgangspunkte fest.")
                If _Punkt(0) Is Nothing Then
                    DetailView1.SelectedItem = txtPNR_1
                Else
                    DetailView1.SelectedItem = txtPNR_2
                End If
            ElseIf _Punkt(0).Punktnummer = _Punkt(1).Punktnummer Then
                DetailView1.Pages(0).Show()
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Punktnummer mehrfach angegeben - bitte überprüfen!")
                DetailView1.SelectedItem = txtPNR_1
            Else
                ' Recalculation runs only when page-one input changed; clearing the flag stops a
                ' repeated visit from recomputing.
                If _Seite1_dirty Then
                    Berechnung_Ausgangswerte_Speichern()
                    Punkte_neu_berechnen()
                    _Seite1_dirty = False
                End If
                _Zuletzt_Selektiertes_Control = Nothing     'nur Seite 1 speichern, nicht die letzte Position der Neupunkttabelle
                DetailView1.SelectedItem = txtRadius1
            End If
        Else
            ' Any page other than the second clears the dirty flag.
            _Seite1_dirty = False
        End If
    End Sub

    Private Sub cmdPNR_1_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdPNR_1.Clicked
        Dim myPunktmatrix As List(Of frmPunktmatrix.Gewählter_Punkt)
        ' The flag is held true only while the modal dialog is open and reset as soon as it
        ' returns.
        _Verarbeite_Tastendruck = True

		' The previous dialog goes through Form_Dispose_x86, and a new one is created only if the
		' reference is then Nothing.
		Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)

        myfrmPunktmatrix.ReInit(Punkte, 2, True, False, True, {"M1", "M2"}, 0, Berechnung.Typdefinitionen.Dateibeginn)
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False
        myPunktmatrix = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        If myPunktmatrix.Count = 0 Then
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_1
        ElseIf myPunktmatrix.Count >= 1 Then
            txtPNR_1.Value = myPunktmatrix(0).eg.Punktnummer
            txtPNR_1.Tag = myPunktmatrix(0).ist_Altpunkt
            txtPNR_1.OnLostFocus(txtPNR_1, New ItemEventArgs)
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_2
            If myPunktmatrix.Count >= 2 Then
                txtPNR_2.Value = myPunktmatrix(1).eg.Punktnummer
                txtPNR_2.Tag = myPunktmatrix(1).ist_Altpunkt
                txtPNR_2.OnLostFocus(txtPNR_2, New ItemEventArgs)
                DetailView1.Focus()
                DetailView1.SelectedItem = cmdSeiteWechseln
                Berechnen()
            End If
        End If

    End Sub

    Private Sub cmdPNR_2_Clicked(sender As Object, e As ItemEventArgs) Handles cmdPNR_2.Clicked
        Dim myPunktmatrix As List(Of frmPunktmatrix.Gewählter_Punkt)

		Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)

        _Verarbeite_Tastendruck = True

        'Punktmatrix starten
        Dim vorheriger_Wert1, vorheriger_Wert2 As String
        Dim vorheriger_Wert_vorhanden As Boolean

        vorheriger_Wert1 = CStr(txtPNR_1.Value)
        vorheriger_Wert2 = CStr(txtPNR_2.Value)
        ' A previous value counts only if it is not Nothing, "0" or empty. The dialog then starts
        ' at index 1 with the old points preselected and redrawn, so only the second point is
        ' picked.
        vorheriger_Wert_vorhanden = Not vorheriger_Wert1 Is Nothing AndAlso vorheriger_Wert1 <> "0" AndAlso vorheriger_Wert1 <> String.Empty
        myfrmPunktmatrix.ReInit(Punkte, 2, True, True, True, {"M1", "M2"}, If(vorheriger_Wert_vorhanden, 1, 0), Berechnung.Typdefinitionen.Dateibeginn)
        If vorheriger_Wert_vorhanden Then
            myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(vorheriger_Wert1)
            If Not vorheriger_Wert2 Is Nothing AndAlso vorheriger_Wert2 <> "0" AndAlso vorheriger_Wert2 <> String.Empty Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(vorheriger_Wert2)
            myfrmPunktmatrix.picGrafik.CtrlPunktmatrix1.Punktwahl_neu_zeichnen(1)
        End If

        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False
        myPunktmatrix = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        ' Only the second selection is taken over; txtPNR_1 keeps its value even if the first pick
        ' changed.
        If myPunktmatrix.Count > 1 Then
            txtPNR_2.Value = myPunktmatrix(1).eg.Punktnummer
            txtPNR_2.Tag = myPunktmatrix(1).ist_Altpunkt
            txtPNR_2.OnLostFocus(txtPNR_2, New ItemEventArgs)
        End If

        DetailView1.Focus()
        DetailView1.SelectedItem = cmdSeiteWechseln
    End Sub

    Private Sub cmdPNR_N_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdPNR_N.Clicked
        Neupunkt_aus_Grafik_wählen()
    End Sub

    Private Sub frmBogenschnitt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        'Falls ungespeicherte Werte vorliegen, diese automatisch übernehmen und Neuberechnung durchführen
        If _Seite1_dirty Then
            Berechnung_Ausgangswerte_Speichern()
            ' In edit mode the starting values are saved, but the new points are not recalculated.
            If Not _Bearbeiten_Modus Then Punkte_neu_berechnen()
        End If

        'Angezeigten Wert in die Neupunktliste sichern (falls nicht durch if-Bedingung ausgeschlossen)
        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

        'Falls kein Änderungsmodus aktiv ist und in Liste gesetzte Berechnung => im Nein-Fall löschen (z.B. in Liste gesetzt, aber nicht gespeichert)
        If Not _Bearbeiten_Modus AndAlso Not _Berechnung_zum_Bearbeiten Is Nothing Then
            ' A calculation is deleted when saving is off, when no steps remain, or when the
            ' single remaining step still has ID -1, meaning it was never stored.
            Dim Berechnung_löschen As Boolean = False
            If Speichern_aktiv Then
                If _Neupunkte.Count = 1 Then
                    If _Neupunkte(Position_aktuell).Berechnungsschritt_ID = -1 Then Berechnung_löschen = True 'genau ein Schritt, der nicht gespeichert wurde
                ElseIf _Neupunkte.Count = 0 Then
                    Berechnung_löschen = True    'keine Schritte sind übrig, erstelle eine neue Berechnung => nicht speichern!
                End If
            Else
                Berechnung_löschen = True     'kein Speichern: Berechnung löschen
            End If
            If Berechnung_löschen Then _Berechnung_zum_Bearbeiten.Löschen()
        End If

        'Ungültige Objekte löschen
        _Berechnung_zum_Bearbeiten = Nothing
        ' Clearing these and the edit mode means no calculation or edit state is carried past this
        ' close.
        _Berechnung_Ausgangswerte = Nothing
        _Bearbeiten_Modus = False
        DetailView1.BackgroundImage = Nothing
    End Sub

#End Region

End Class
