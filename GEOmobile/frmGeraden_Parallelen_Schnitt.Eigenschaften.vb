' Keeps form state and its controls in step: each property setter stores its backing field and
' updates buttons, images or labels. The page-change handler shows the list-editing buttons off
' the first page. On entering the second page, it requires all four start points and recalculates
' only when the first page is marked dirty.
Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits MideVo_Controls.Form

    Private Property Position_aktuell As Integer
        Get
            Return _Position_aktuell
        End Get
        Set(ByVal value As Integer)
            _Position_aktuell = value
            ' The zero-based position is shown 1-based, so position 0 with three new points passes
            ' 1 and 3.
            cmdNeupunktposition.Text = Neupunktposition_Buttontext(value + 1, _Neupunkte.Count)
        End Set
    End Property

    Private Property Speichern_aktiv As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(ByVal Value As Boolean)
            _Speichern_aktiv = Value
            ItemPicture_Speichern1.Image = Image_Speichern_Titelleiste_Disk
            ItemPicture_Speichern11.Image = Image_Speichern_Titelleiste_Disk
            If _Speichern_aktiv Then
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Ja
                ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Nein
                ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Nein
            End If
            ' The first assignment only marks the status initialised without beeping; later
            ' assignments beep while the form is visible, even if the value did not change.
            If Visible AndAlso _Speichern_Status_initialisiert Then
                Beep()
            End If
            _Speichern_Status_initialisiert = True
            DetailView1.Refresh()
        End Set
    End Property

    Private Property Lotfußpunkt_Modus As Boolean
        Get
            Return _Lotfußpunkt_Modus
        End Get
        Set(value As Boolean)
            'ungleich eines neuen Parameters muss umgeschaltet werden
            If _Lotfußpunkt_Modus <> value Then
                _Lotfußpunkt_Modus = value
                cmdPNR_4.Enabled = Not value
                txtPNR_4.Enabled = Not value
                'Sichtbarkeit der Labels umschalten
                If value Then txtPNR_LostFocus(txtPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs())
                lbS_3_4.Visible = Not value
                lbS_1_2.Visible = Not value
                'Platzhalter-Item ist invers zu den Labels für die Bezeichnungen, die nicht immer sichtbar sind
                ItemPlatzhalter_Lot.Visible = value
                lbSchnittgüte.Label = If(value, "N-1/2:", "Schnittgüte:")
                lbSchnittwinkel.Label = If(value, "N-Lot:", "Schnittwinkel:")
                lbN_3_4.Label = If(value, "N-Lot:", "N-3/4:")
                txtRaute2.Enabled = Not value
                ' Recalculates only after all controls reflect the new mode.
                Berechnen()
            End If
        End Set
    End Property

    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged
        'Reiter umschalten
        'Beim Übergang von Seite 1 auf Seite 2 Berechnung durchführen
        cmdHinzu.Visible = Not DetailView1.Pages(0).IsCurrent
        cmdLinksNeu.Visible = Not DetailView1.Pages(0).IsCurrent
        cmdLöschen.Visible = Not DetailView1.Pages(0).IsCurrent
        cmdRechtsNeu.Visible = Not DetailView1.Pages(0).IsCurrent
        cmdPNR_3_Rechtsklick.Visible = DetailView1.Pages(0).IsCurrent
        If Not DetailView1.Pages(0).IsCurrent Then
            txtRaute1.SetFocus()
        End If
        ' The first item is focused automatically after a tab change only on the first page.
        DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = DetailView1.Pages(0).IsCurrent
        If DetailView1.Pages(1).IsCurrent Then
            If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing OrElse _Punkt(2) Is Nothing OrElse _Punkt(3) Is Nothing Then
                'Die Koordinaten der Ausgangspunkte müssen definiert sein
                Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie erst die vier Ausgangspunkte fest.", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                ' Focus goes to the first missing point in the order 1 to 4. Leaving early keeps
                ' the dirty flag, so the next entry still recalculates.
                If _Punkt(0) Is Nothing Then
                    DetailView1.SelectedItem = txtPNR_1
                ElseIf _Punkt(1) Is Nothing Then
                    DetailView1.SelectedItem = txtPNR_2
                ElseIf _Punkt(2) Is Nothing Then
                    DetailView1.SelectedItem = txtPNR_3
                Else
                    DetailView1.SelectedItem = txtPNR_4
                End If
                Exit Sub
            Else
                If _Seite1_dirty Then
                    'nur wenn sich auf Seite 1 tatsächlich was geändert hat soll umgerechnet werden
                    Berechnung_Ausgangswerte_Speichern()
                    Punkte_neu_berechnen()
                    _Seite1_dirty = False
                End If
                DetailView1.SelectedItem = txtRaute1
            End If
        Else
            ' Switching to any page other than the second clears the flag, so only first-page
            ' edits made after that count toward the next recalculation.
            _Seite1_dirty = False
        End If
    End Sub
End Class
