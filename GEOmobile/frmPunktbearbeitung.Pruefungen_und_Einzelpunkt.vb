Imports GEO_mobile.Globale_Konstante
Imports Renvaren.Controls.DetailView
Imports System.Collections.Generic

#Disable Warning BC42300 ' Für das XML-Kommentar unter "" musste ein Platzhalter gefunden werden.
#Enable Warning BC42300 ' Für das XML-Kommentar unter "" musste ein Platzhalter gefunden werden.

Partial Public Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

#Region " Variablen "

    'Zielarray

    'Bezeichnet den Form-Zustandszu, in dem sich die Form befindet

    '-> Punkttyp
    'Hinweis: Es erfolgt eine Bearbeitung von Eigenschaften der Property
    '         die in diesem Punkt gelagert sind.

    ' Welche Lagen und Höhen sind aktuell am nächsten. (Beim ersten Öffnen)

    '-> Koordinatenbezüge als Einzelkoordinaten,
    'Annahme: Es erfolgt eine pro Aufruf der Form, damit nur eine Bearbeitung
    'von jeweils einer der Property-Listen erfolgen muss.

    'Gibt an, ob der Abbruch über die Toolbar erfolgte.
    'In diesem Fall darf keine Unterscheidung (des warum auch immer aufgerufenen Dialogs ob Abbruch oder Übernahme der Dialogdaten) gemacht werden.

#End Region

#Region "Pullrequest_Datenübernahme"

    Private Function LST_doppelt_Prüfung() As Boolean

        'Prüft bei mehreren Lagen ob diese mit doppeltem Lagestatus möglich sind.
        If Me._Bearbeiten_Modus = True AndAlso cmbLagen_LST.SelectedItem IsNot Nothing AndAlso cmbLagen_LST.SelectedItem.ToString.Trim <> "" Then
            ' This check reads _Punkt_aktuell.Lagen, while the height check reads
            ' _Höhen_aktueller_Punkt.
            With Me._Punkt_aktuell.Lagen

                Dim i_Lage As Integer

                'Gefundene doppelt LST, dann raus mit einer Fehlermeldung
                For i_Lage = 0 To .Count - 1 Step 1

                    ' The entry at Position_Lagen is the one being edited and is not compared with
                    ' itself.
                    If i_Lage <> Me.Position_Lagen Then

                        'Wenn der LST des aktuelle anzuzeigenden Punktes (alt) ungleich dem LST des durchsuchten Punktes, so wird war alles
                        'okay.
                        If .Item(i_Lage).Lagestatus.Trim <> cmbLagen_LST.SelectedItem.ToString.Trim Then Continue For

                        'Sonst, Fehlermeldung ausgeben. 
                        Dim ret As DialogResult
                        ret = Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Eine Lage mit identischem Lagestatus ist bei diesem Punkt bereits vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                        '18.09.09, war in der Form: Höhenstatus
                        cmbLagen_LST.SetFocus()
                        LST_doppelt_Prüfung = False
                        Exit Function
                    End If
                Next
            End With
        End If

        ' Also reached outside edit mode or with an empty selection, so these cases always pass.
        LST_doppelt_Prüfung = True

    End Function
    Private Function HST_doppelt_Prüfung() As Boolean
        'Prüft bei mehrere Höhen ob diese mit doppeltem Höhenstatus möglich sind.

        If Me._Bearbeiten_Modus = True AndAlso Me.cmbHöhen_HST.Text.Trim <> "" AndAlso Me._Höhen_aktueller_Punkt.Count > 0 Then


            ' Runs only with at least one Höhe present. The entry at Position_Höhen is skipped as
            ' the one being edited.
            Dim i_Lage As Integer

            'Gefundene doppelt HST, dann raus mit einer Fehlermeldung
            For i_Lage = 0 To Me._Höhen_aktueller_Punkt.Count - 1 Step 1

                'Wenn der i_Lage gerade ein Index auf den nächsten Punkt zeigt, so wird diese Doppeltprüfung nicht mehr ausgeführt.
                'Ist ansonsten zu aufwändig zu gestalten.
                If i_Lage <> Me.Position_Höhen Then

                    'Wenn der HST des aktuelle anzuzeigenden Punktes ungleich dem HST des durchsuchten Punktes, so wird war alles
                    'okay.
                    If Me._Höhen_aktueller_Punkt.Item(i_Lage).Höhenstatus.Trim <> Me.cmbHöhen_HST.Text.Trim Then Continue For

                    'Sonst, Fehlermeldung ausgeben. 
                    Dim ret As DialogResult
                    ret = Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Eine Höhe mit identischem Höhenstatus ist bei diesem Punkt bereits vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    '18.09.09, war in der Form: Höhenstatus
                    Me.cmbHöhen_HST.SetFocus()
                    ' The first clash ends the check, so only one message is shown.
                    HST_doppelt_Prüfung = False
                    Exit Function
                End If
            Next

        End If

        HST_doppelt_Prüfung = True

    End Function
    Public Function Einzelpunkt_aus_Dialog() As Punkt

        '02.02.2012: Es werden var. Daten in a_Punkt gemapped. Insbesondere die Zahleninhalte.
        With Me.Punkt_aktuell

            .Symbolcode = Me.txtSY.Text
            .ALKIS_Abmarkung = Me.txtALKIS_ABM.Text
            .ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(Me.cmbALKIS_OA.SelectedIndex)
            .Punktnummer = Me.txtPNR.Text

            'Abgleich Lagen
            With Me._Lagen_aktueller_Punkt.Item(0)

                ' Requires _Lagen_aktueller_Punkt to hold at least one Lage; only its first entry
                ' is written.
                .Lagestatus = CType(Me.cmbLST.SelectedItem, String)
                .ALKIS_Genauigkeitsstufe = Me.txtALKIS_Genauigkeit.Text
                .ALKIS_Description = Me.txtALKIS_Description.Text
                .ALKIS_Koordinatenstatus = Me.txtALKIS_Koordstatus.Text
                .X = CType(Me.txtX.Value, Double)
                .Y = CType(Me.txtY.Value, Double)
                .ist_Alt_Lage = True

            End With

            'Abgleich Höhen
            If Me._Höhen_aktueller_Punkt.Count > 0 OrElse Me.cmbHST.SelectedItem <> "" Then

                ' A point without Höhen gets an empty one, so the dialog's height can be written
                ' to index 0.
                If .Höhen.Count = 0 Then
                    .Höhen.Add(New Höhe)

                End If

                With .Höhen.Item(0)

                    .Höhenstatus = CType(Me.cmbHST.SelectedItem, String)
                    .cs = Me.txtZ.Value
                    .ist_Alt_Höhe = True

                End With

            End If


            'Bisherige Punkte bei PNR checken in den Alt/Neu überführen
            Dim loc_Punkt_vorhanden As Punkt
            Dim loc_Key As Integer = -1

            ' loc_Key is passed in as -1 and may be set by the lookup.
            loc_Punkt_vorhanden = Funktionen.Ermittle_Punkt_zu_PNR(.Punktnummer, loc_Key)

            If Not loc_Punkt_vorhanden Is Nothing Then

                For loc_index As Integer = 0 To loc_Punkt_vorhanden.Lagen.Count - 1 Step 1

                    ' If the existing point already holds any Lage with ist_Alt_Lage, the edited
                    ' point is returned without taking over its ID, Lagen or Höhen.
                    If loc_Punkt_vorhanden.Lagen(index:=loc_index).ist_Alt_Lage = True Then Return Punkt_aktuell

                Next

                'Punkt mit identischer Punktnummer können nur Alt-Bezüge sein, da es den Punkt schon gibt.
                Punkt_aktuell.ID = loc_Punkt_vorhanden.ID

                ' Existing entries are appended after the dialog's own, so index 0 of Lagen and
                ' Höhen still holds the values from the dialog.
                Punkt_aktuell.Lagen.AddRange(collection:=loc_Punkt_vorhanden.Lagen)
                Punkt_aktuell.Höhen.AddRange(collection:=loc_Punkt_vorhanden.Höhen)

            End If

            Return Me.Punkt_aktuell

        End With

    End Function
    Public Function EinzelLage_aus_Dialog() As Lage

        'Lage Steuerung
        With Me.Lage_aktuell

            .Lagestatus = CType(Me.cmbLagen_LST.SelectedItem, String)
            .ALKIS_Genauigkeitsstufe = Me.txtLagenALKIS_Genauigkeit.Text
            .ALKIS_Description = Me.txtLagenALKIS_Description.Text
            .ALKIS_Koordinatenstatus = Me.txtLagenALKIS_Koordstatus.Text
            .X = CType(Me.txtLagen_X.Value, Double)
            .Y = CType(Me.txtLagen_Y.Value, Double)
            ' Every Lage taken from the dialog is marked ist_Alt_Lage, whatever the chosen status.
            .ist_Alt_Lage = True

        End With

        Return Me.Lage_aktuell

    End Function
    Public Function EinzelHöhe_aus_Dialog() As Höhe

        'Höhen Steuerung
        With Me.Höhe_aktuell

            .Höhenstatus = CType(Me.cmbHöhen_HST.SelectedItem, String)
            .cs = Me.txtHöhen_Z.Value
            ' Every Höhe taken from the dialog is marked ist_Alt_Höhe.
            .ist_Alt_Höhe = True

        End With

        Return Me.Höhe_aktuell

    End Function

#End Region

#Region "xxx"

    ''' <summary>
    ''' Skipped while hidden or after a toolbar cancel, so closing the form does not pull focus back
    ''' to the point number.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR.LostFocus

        'Hintergrundprüfung ob der Punkt bereits vorhanden ist.
        If Me.Visible = True AndAlso Me._Toolbar_Abgebrochen = False Then

            If Punktnummer_doppelt_Prüfung() = False Then

                Me.DetailView1.SelectedItem = Me.txtPNR
                Me.txtPNR.SetFocus()
                Exit Sub

            End If

        End If

    End Sub

    Private Sub DetailView1_ItemChanged(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemChanged

        Dim _ReadOnly As Boolean

        ' Items of any other type leave _ReadOnly False and are never deselected.
        If TypeOf e.Item Is ItemTextBox_MideVo Then

            _ReadOnly = CType(e.Item, ItemTextBox_MideVo).ReadOnly

        ElseIf TypeOf e.Item Is ItemNumeric_MideVo Then

            _ReadOnly = CType(e.Item, ItemNumeric_MideVo).ReadOnly

        ElseIf TypeOf e.Item Is ItemLink_MideVo Then

            _ReadOnly = CType(e.Item, ItemLink_MideVo).ReadOnly

        End If

        ' Clearing the selection stops edits on read-only items without calling DoEvents.
        If _ReadOnly = True Then
            ' 13.02.2021: Veränderungen bei Items mit ReadOnly auf True sollen verhindert werden.
            '             Hält den DetailView aufgeräumt
            '             -> Ggf. Absturzverhinderung bei Android.
            '                Anmerkung: DoEvents() löst Absturz aus, speziell bei iPhone-Sz.
            Me.DetailView1.SelectedItem = Nothing

        End If


    End Sub
    Private Sub DetailView1_PageChanging(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.PageChangeEventArgs) Handles DetailView1.PageChanging

        ' Page 3 opens the point graphic as a modal dialog. The tab that was left is stored so
        ' PageChanged can return to it.
        If e.NewPageIndex = 3 Then

            'ggf. Letzterer Reiter vor Grafik merken
            _Reiter_vor_Grafik = e.OldPageIndex

            ' The shared form is disposed before it is recreated and again after it closes, so
            ' each visit starts from a new instance.
            Funktionen.Form_Dispose_x86(Globale_Objekte.myfrmPunktmatrix)
            If Globale_Objekte.myfrmPunktmatrix Is Nothing Then Globale_Objekte.myfrmPunktmatrix = New GEO_mobile.frmPunktmatrix(Nothing, 0)
            ' In filter mode the graphic shows only the filtered points.
            Globale_Objekte.myfrmPunktmatrix.ReInit(If(Filter_Modus, Globale_Objekte.Filter_Punkte, Globale_Objekte.Punkte), 0, True,
                                            False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
            Globale_Objekte.myfrmPunktmatrix.ShowDialog()
            Funktionen.Form_Dispose_x86(Globale_Objekte.myfrmPunktmatrix)

        End If

    End Sub
    Private Sub DetailView1_PageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailView1.PageChanged

        ' -1 means nothing is pending. A stored tab is restored once and then cleared.
        If Me._Reiter_vor_Grafik >= 0 Then
            DetailView1.CurrentPageIndex = Me._Reiter_vor_Grafik
            Me._Reiter_vor_Grafik = -1
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the caller's list in place. A point is split only when its Lagen carry both
    ''' ist_Alt_Lage values. All other points are carried over unchanged and keep their order.
    ''' Example: three points, the second with one flagged and one unflagged Lage, yield four
    ''' entries, and every later index shifts by one.
    ''' </summary>
    Private Shared Sub Punkte_in_ALT_und_NEU_auftrennen(ByRef Punkteliste As List(Of Punkt))

        Dim temp_Punkteliste As New List(Of Punkt)
        Dim is_Alt As Boolean
        Dim is_Neu As Boolean


        'Kopie des Arrays erzeugen.
        temp_Punkteliste.AddRange(collection:=Punkteliste)
        ' The list is emptied here, so iteration must run over the copy in temp_Punkteliste.
        Punkteliste.Clear()
        Punkteliste.TrimExcess()


        'Durchsuche alle Punkte
        For i As Integer = 0 To temp_Punkteliste.Count - 1 Step 1

            ' Reset per point. The split decision looks only at Lagen, never at Höhen.
            is_Alt = False : is_Neu = False

            'Gibt es zu einem Punkt einen Alt-Push? (bei Lage und Höhe!)
            For j_Lage As Integer = 0 To temp_Punkteliste(i).Lagen.Count - 1 Step 1

                If temp_Punkteliste(i).Lagen.Item(j_Lage).ist_Alt_Lage = True Then
                    'Ist alt vorhanden
                    is_Alt = True
                Else
                    'Ist neu vorhanden
                    is_Neu = True
                End If

            Next

            'Falls ja
            If is_Alt = True AndAlso is_Neu = True Then

                ' Two copies are made and their Lagen and Höhen lists cleared, so each copy
                ' receives only its share of the original's entries.
                Dim akt_Punkt_Neu As Punkt = temp_Punkteliste(i).Kopie

                Dim akt_Punkt_Alt As Punkt = temp_Punkteliste(i).Kopie

                akt_Punkt_Neu.Lagen.Clear() : akt_Punkt_Neu.Lagen.TrimExcess()
                akt_Punkt_Neu.Höhen.Clear() : akt_Punkt_Neu.Höhen.TrimExcess()

                akt_Punkt_Alt.Lagen.Clear() : akt_Punkt_Alt.Lagen.TrimExcess()
                akt_Punkt_Alt.Höhen.Clear() : akt_Punkt_Alt.Höhen.TrimExcess()

                ' Lagen with ist_Alt_Lage = True go to akt_Punkt_Neu, and the rest go to
                ' akt_Punkt_Alt.
                For j_Lage As Integer = 0 To temp_Punkteliste(i).Lagen.Count - 1 Step 1

                    If temp_Punkteliste(i).Lagen.Item(j_Lage).ist_Alt_Lage = True Then

                        akt_Punkt_Neu.Lagen.Add(temp_Punkteliste(i).Lagen.Item(j_Lage))

                    Else

                        akt_Punkt_Alt.Lagen.Add(temp_Punkteliste(i).Lagen.Item(j_Lage))

                    End If

                Next

                ' Höhen are divided by their own ist_Alt_Höhe flag, with the same assignment as
                ' the Lagen above.
                For j_Höhe As Integer = 0 To temp_Punkteliste(i).Höhen.Count - 1 Step 1

                    If temp_Punkteliste(i).Höhen.Item(j_Höhe).ist_Alt_Höhe = True Then

                        akt_Punkt_Neu.Höhen.Add(temp_Punkteliste(i).Höhen.Item(j_Höhe))

                    Else

                        akt_Punkt_Alt.Höhen.Add(temp_Punkteliste(i).Höhen.Item(j_Höhe))

                    End If

                Next

                ' The two halves are appended in this order, replacing the original point at its
                ' position.
                Punkteliste.Add(akt_Punkt_Neu)
                Punkteliste.Add(akt_Punkt_Alt)

            Else
                Punkteliste.Add(temp_Punkteliste(i))

            End If

        Next

    End Sub

    Private Sub cmdSpringe_zu_NeuAlt_Punkt_Clicked(sender As Object, e As ItemEventArgs) Handles cmdSpringe_zu_NeuAlt_Punkt.Clicked


        Dim i As Integer

        For i = 0 To Me.Punkte.Count - 1

            ' Picks the lowest index with the same number other than the current one. Example:
            ' with matches at 2, 5 and 7, clicking from 5 goes to 2 and from 2 goes back to 5, so
            ' 7 is not reached this way.
            If Me.Punkte.Item(index:=i).Punktnummer = Me.Punkt_aktuell.Punktnummer AndAlso i <> Position_Punkt Then
                ' Anzeige des Punktes erfolgt mit Abfrage Änderung
                Position_Punkt = i
                Punkt_anzeigen(False)
                Exit Sub

            End If
        Next
    End Sub

#End Region

End Class
