' Handles entry of the three given point numbers for the circular arc calculation, plus keyboard
' navigation and pick-list help in the DetailView. Typed numbers are completed in
' PNR_Vervollständigen and then resolved in txtPNR_LostFocus, which stores point, position and
' height by reference into the _Punkt, _Punkt_Lagen and _Punkt_Höhen slots, fills the X/Y header
' labels and is followed by Berechnen. The flags _Verarbeite_Tastendruck,
' _PNR_wird_vervollständigt and _txtPNR_LostFocus_läuft are shared by these methods so that
' programmatic selection changes and re-entrant focus events skip the lookup. Leeren resets one
' page or the whole form, and Auswahlhilfe_anzeigen and Auswahlhilfe_geschlossen form a
' show/return pair around the selection helper.
Imports NorbeTia.Formeln.Formeln
Imports NorbeTia.Basis.Funktionen
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls

Imports GEO_mobile.Globale_Objekte

Partial Public Class frmBogenberechnung
    Inherits MideVo_Controls.Form

#Region " Declarations "
    ''' <summary>Slots of the three given points in _Punkt, _Punkt_Lagen and _Punkt_Höhen.</summary>
    Private Enum Pkt_Index As Integer
        Pkt1 = 0
        Pkt2 = 1
        Pkt3 = 2
    End Enum

#End Region

#Region " Private Functions "
    ''' <summary>
    ''' Acts only while the DetailView has focus and one of the three point-number fields is
    ''' selected. Neueingabe_erzwingen skips the completion via Ermittle_Ähnliche_PNR,
    ''' Liste_erzwingen is passed on to it, and automatisch_Weiterspringen moves the selection in
    ''' the order txtPNR_1, txtPNR_2, txtPNR_3, cmdSeiteWechseln.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional Liste_erzwingen As Boolean = False,
                                     Optional Neueingabe_erzwingen As Boolean = False,
                                     Optional automatisch_Weiterspringen As Boolean = True)
        ' While this flag is set, txtPNR_LostFocus returns at once, so setting the value here does
        ' not start a lookup. It is cleared again at the end even after an exception, because the
        ' catch does not rethrow.
        _PNR_wird_vervollständigt = True
        Try
            If DetailView1.Focused Then

                'Alle Daten von Detailview entgegennehmen
                Aktualisiere_Detailview_Werte()

                Dim ausgewähltes_control = DetailView1.SelectedItem

                If ausgewähltes_control Is txtPNR_1 OrElse
             ausgewähltes_control Is txtPNR_2 OrElse
             ausgewähltes_control Is txtPNR_3 Then

                    _Verarbeite_Tastendruck = True
                    ' Both "" and "0" mean no point, so no completion is attempted for them.
                    If ausgewähltes_control.Text <> "" AndAlso ausgewähltes_control.Text <> "0" Then
                        If Neueingabe_erzwingen = False Then

                            ausgewähltes_control.Value = Ermittle_Ähnliche_PNR(ausgewähltes_control.Value,
                                                                               Nothing,
                                                                               True,
                                                                               Liste_erzwingen,
                                                                               True,
                                                                               "",
                                                                               False,
                                                                               ausgewähltes_control.Tag)
                        End If


                        ' If completion left the field empty, "0" is stored so the field holds the
                        ' same no-point marker that txtPNR_LostFocus and Nächstes_Control check
                        ' for.
                        If ausgewähltes_control.Text = "" Then
                            ausgewähltes_control.Value = "0"
                        End If
                    End If

                    _Verarbeite_Tastendruck = False


                    ' Cleared before OnChanged and OnLostFocus are called, so a txtPNR_LostFocus
                    ' reached through them is not stopped by the completion check.
                    _PNR_wird_vervollständigt = False
                    Dim e As New Renvaren.Controls.DetailView.ItemEventArgs

                    'Afhängige Variablen in Detailview aktualisieren
                    ausgewähltes_control.OnChanged(ausgewähltes_control, e)
                    ausgewähltes_control.OnLostFocus(ausgewähltes_control, e)

                    'Automatisch weiterspringen wenn zutreffend
                    If automatisch_Weiterspringen = True Then

                        ' Example: txtPNR_2 holding "1005" moves the selection to txtPNR_3, while
                        ' "0" or "" keeps txtPNR_2 selected so the user must enter a point first.
                        If ausgewähltes_control.Text <> "" AndAlso ausgewähltes_control.Text <> "0" Then
                            ' Raised around the selection change so that, outside edit mode, the
                            ' LostFocus of the field being left returns early instead of resolving
                            ' the number a second time.
                            _Verarbeite_Tastendruck = True
                            If ausgewähltes_control Is txtPNR_1 Then
                                DetailView1.SelectedItem = txtPNR_2
                            ElseIf ausgewähltes_control Is txtPNR_2 Then
                                DetailView1.SelectedItem = txtPNR_3
                            ElseIf ausgewähltes_control Is txtPNR_3 Then
                                DetailView1.SelectedItem = cmdSeiteWechseln
                            End If
                            _Verarbeite_Tastendruck = False
                        Else
                            DetailView1.SelectedItem = ausgewähltes_control
                        End If
                    Else
                        DetailView1.SelectedItem = ausgewähltes_control
                    End If


                End If
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
        _PNR_wird_vervollständigt = False

    End Sub

    ''' <summary>
    ''' UpdateControl is wrapped by saving and reassigning the selected item, so the selection is
    ''' the same afterwards. With Events_ignorieren the keystroke flag is raised, which makes
    ''' txtPNR_LostFocus return early outside edit mode. The flag is set to False at the end
    ''' regardless of its earlier value.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional Events_ignorieren As Boolean = True)


        If Events_ignorieren Then _Verarbeite_Tastendruck = True

        Dim ausgewähltes_Control As Object = DetailView1.SelectedItem

        DetailView1.UpdateControl()

        DetailView1.SelectedItem = ausgewähltes_Control

        If Events_ignorieren Then _Verarbeite_Tastendruck = False

    End Sub

    ''' <summary>
    ''' Forward navigation. Leaving a point-number field is refused while it holds "" or "0", and
    ''' txtPNR_1 is also held when it was the last field left. From txtKST, the last data field,
    ''' focus goes to the OK button instead of the next item.
    ''' </summary>
    Private Sub Nächstes_Control()

        'Alle Daten von Detailview entgegennehmen
        Aktualisiere_Detailview_Werte()


        'Nicht weiterspringen, wenn PNR1 ausgewählt oder zuletzt selektiert und leer ist
        If (DetailView1.SelectedItem Is txtPNR_1 OrElse _Zuletzt_Selektiertes_Control Is txtPNR_1) AndAlso (txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "") Then Exit Sub
        'Nicht weiterspringen, wenn PNR2 ausgewählt und leer ist
        If DetailView1.SelectedItem Is txtPNR_2 AndAlso (txtPNR_2.Text.Trim = "0" OrElse txtPNR_2.Text.Trim = "") Then Exit Sub
        'Nicht weiterspringen, wenn PNR3 ausgewählt und leer ist
        If DetailView1.SelectedItem Is txtPNR_3 AndAlso (txtPNR_3.Text.Trim = "0" OrElse txtPNR_3.Text.Trim = "") Then Exit Sub


        'Nicht weiterspringen, wenn PNRN ausgewählt und leer ist
        If DetailView1.SelectedItem Is txtPNR_N AndAlso (txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "") Then Exit Sub

        If DetailView1.SelectedItem Is txtKST Then
            cmdOK.Focus()
            Exit Sub
        End If

        'Nächstes Control mit Focus
        Detailview_Focus_NächstesControl(DetailView1, False, True, False)

        'Zurück zum zuletzt selektierten Control, wenn dessen PNR leer ist
        If _Zuletzt_Selektiertes_Control Is txtPNR_1 Then
            If txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "" Then DetailView1.SelectedItem = txtPNR_1 : Exit Sub
        End If
        If _Zuletzt_Selektiertes_Control Is txtPNR_2 Then
            If txtPNR_2.Text.Trim = "0" OrElse txtPNR_2.Text.Trim = "" Then DetailView1.SelectedItem = txtPNR_2 : Exit Sub
        End If
        If _Zuletzt_Selektiertes_Control Is txtPNR_3 Then
            If txtPNR_3.Text.Trim = "0" OrElse txtPNR_3.Text.Trim = "" Then DetailView1.SelectedItem = txtPNR_3 : Exit Sub
        End If

        If _Zuletzt_Selektiertes_Control Is txtPNR_N Then
            If txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "" Then DetailView1.SelectedItem = txtPNR_N : Exit Sub
        End If

        ' Reached only when no jump back was needed, so the next forward move starts without a
        ' pending field.
        _Zuletzt_Selektiertes_Control = Nothing
    End Sub

    ''' <summary>
    ''' Backward navigation is never blocked. Clearing the last-left field stops the next forward
    ''' move from jumping back to it.
    ''' </summary>
    Private Sub Vorheriges_Control()


        'Letztes Control mit Focus
        Detailview_Focus_NächstesControl(DetailView1, True, True, False)

        _Zuletzt_Selektiertes_Control = Nothing

    End Sub
    ''' <summary>
    ''' Disposes any earlier point-matrix form, creates a new one and shows it modally with Punkte.
    ''' Exactly one picked point writes its number into txtPNR_N and its ist_Altpunkt flag into the
    ''' Tag. No pick or several picks leave the field unchanged. txtPNR_N is selected in every case.
    ''' </summary>
    Private Sub Neupunkt_aus_Grafik_wählen()


        Form_Dispose_x86(myfrmPunktmatrix) 'Später wird eh neu instanziert...

        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)

        ' Held up while the modal dialog is open, so focus loss outside edit mode does not start a
        ' point-number lookup.
        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 1, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)

        Berechnungszoom_initialisieren()

        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim gew_Punkt = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        If gew_Punkt.Count = 1 Then
            txtPNR_N.Value = gew_Punkt.Item(0).eg.Punktnummer
            txtPNR_N.Tag = gew_Punkt.Item(0).ist_Altpunkt

        End If

        DetailView1.SelectedItem = txtPNR_N
    End Sub

    ''' <summary>
    ''' Remembers the selected item so the close handler knows where to write the result. The helper
    ''' is set up for only six fields, each with its current value and a caption. For cmbOA the
    ''' combo index is converted first. Any other item leaves the flag False, and nothing is shown.
    ''' </summary>
    Private Sub Auswahlhilfe_anzeigen()
        _Auswahlhilfe_angezeigt = False
        _Auswahlhilfe_Item = DetailView1.SelectedItem

        _Auswahlhilfe_angezeigt = True

        If _Auswahlhilfe_Item Is txtABM Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, txtABM.Value, "Abmarkungsart")

        ElseIf _Auswahlhilfe_Item Is cmbOA Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")

        ElseIf _Auswahlhilfe_Item Is txtSY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, -1, txtSY.Value, "Symbolcode")

        ElseIf _Auswahlhilfe_Item Is txtGST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, txtGST.Value, "Genauigkeit")

        ElseIf _Auswahlhilfe_Item Is txtKST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, txtKST.Value, "Koord.-Status")

        ElseIf _Auswahlhilfe_Item Is txtDES Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, txtDES.Value, "Herkunft")

        Else
            _Auswahlhilfe_angezeigt = False

        End If

        If _Auswahlhilfe_angezeigt Then
            Auswahlhilfe.Show()
            Auswahlhilfe.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' The result is copied back only when the helper closed with OK, and for cmbOA the chosen
    ''' description is turned back into a combo index. Selection and focus are restored in every
    ''' case.
    ''' </summary>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen

        If Auswahlhilfe.DialogResult = DialogResult.OK Then

            If _Auswahlhilfe_Item Is txtABM Then
                txtABM.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is cmbOA Then
                cmbOA.SelectedIndex = Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)
            ElseIf _Auswahlhilfe_Item Is txtSY Then
                txtSY.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtGST Then
                txtGST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtKST Then
                txtKST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtDES Then
                txtDES.Value = Auswahlhilfe.Gewählte_Kennung
            End If

        End If

        DetailView1.SelectedItem = _Auswahlhilfe_Item
        If DetailView1.SelectedItem IsNot Nothing Then DetailView1.SelectedItem.SetFocus()
        DetailView1.Focus()

        _Auswahlhilfe_angezeigt = False
        ' The helper is disposed and replaced after each close, so each later
        ' Auswahlhilfe_anzeigen starts from a fresh control. Assigning to the WithEvents field
        ' reconnects this Handles clause to the new instance.
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub

#End Region

#Region " Event Handlers "

    '''<summary>
    ''' Behandelt das Load Event der Form
    ''' </summary>
    ''' <param name="sender">Control welches den Event ausgelöst hat.</param>
    ''' <param name="e">Eventargumente</param> 
    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'KeyPreview
        Me.KeyPreview = True

        'Schriftgröße skalieren
        Skalieren(Me, 0, 0)

        ' Default for saving the calculation, taken from the global parameters on each load.
        Speichern_aktiv = Parameter.Vorwahl_BerechnungSpeichern_interpretiert

        ' The save icons are shown only for a new calculation, not when an existing one is being
        ' edited.
        ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern11.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern12.Visible = Not _Bearbeiten_Modus
        'Header der Datenfelder
        If Not _Bearbeiten_Modus Then
            ' The title is indented by one space per unit of the rounded X scaling factor plus
            ' seven fixed spaces. Example: a factor of 1.5 rounds away from zero to 2, giving nine
            ' leading spaces. On portrait screens the indent is trimmed off again below.
            HeaderTitel.Label = String_anhand_Zeichen_und_Anzahl(" ", CInt(RoundAwayFromZero(Skalierungsfaktor_X, 0))) & "       Kreisbogenberechnung"
        Else
            HeaderTitel.Label = "Kreisbogenberechnung"

        End If
        If ist_Hochformat_Bildschirm() Then
            HeaderTitel.Label = HeaderTitel.Label.Trim
        End If
        HeaderNeupunkte.Label = HeaderTitel.Label

        ' Default statuses are read and the form cleared only for a new calculation, so values
        ' loaded in edit mode are kept.
        If Not _Bearbeiten_Modus Then
            _Default_HST = Parameter.HST 'Höhenstatus wird als Standard übernommen Parameter.HST
            _Default_LST = Parameter.LST 'Lagestatus wird als Standard übernommen Parameter.LST
            Leeren()
        End If

        'Die numerische Tastatur wird sofort angezeigt 
        TABLET_numerische_Tastatur_anzeigen()

        'Combobox mit Punktcodes füllen
        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung, 1)

        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
    End Sub

    ''' <summary>
    ''' Nur_Seite_n picks what to clear: 1 the given-point page, 2 the new-point page, 0 both.
    ''' Because Reset is True by default and forces both blocks, the page choice only matters with
    ''' Reset False. Example: Leeren(False, 2) clears only the new-point fields and keeps the three
    ''' given points. A reset also creates a new ZwischenPunktberechnung and returns to page 0 on
    ''' txtPNR_1.
    ''' </summary>
    Private Sub Leeren(Optional Reset As Boolean = True,
                       Optional Nur_Seite_n As Integer = 0)

        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 1 OrElse Reset Then

            _Zuletzt_Selektiertes_Control = Nothing

            Header1Pkt_X.Label = ""
            Header1Pkt_Y.Label = ""
            Header2Pkt_X.Label = ""
            Header2Pkt_Y.Label = ""
            Header3Pkt_X.Label = ""
            Header3Pkt_Y.Label = ""
            Header1Pkt_X.LabelBackColor = Color.Transparent
            Header2Pkt_X.LabelBackColor = Color.Transparent
            Header3Pkt_X.LabelBackColor = Color.Transparent
            Header1Pkt_Y.LabelBackColor = Color.Transparent
            Header2Pkt_Y.LabelBackColor = Color.Transparent
            Header3Pkt_Y.LabelBackColor = Color.Transparent

            lbR1.Text = ""
            lbR2.Text = ""
            lbBogenlänge.Text = ""

            txtPNR_1.Text = ""
            txtPNR_2.Text = ""
            txtPNR_3.Text = ""

            ' A False Tag makes txtPNR_LostFocus take the current position and height, not the ALT
            ' ones.
            txtPNR_1.Tag = False
            txtPNR_2.Tag = False
            txtPNR_3.Tag = False

            _Punkt(0) = Nothing
            _Punkt(1) = Nothing
            _Punkt(2) = Nothing

            _Punkt_Höhen(0) = Nothing
            _Punkt_Höhen(1) = Nothing
            _Punkt_Höhen(2) = Nothing

            _Punkt_Lagen(0) = Nothing
            _Punkt_Lagen(1) = Nothing
            _Punkt_Lagen(2) = Nothing

        End If
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 2 OrElse Reset Then

            _Zuletzt_Selektiertes_Control = Nothing
            txtPNR_N.Value = Nothing
            txtAnzahlBogenpunkte.Value = Nothing
            txtBogenlänge.Value = Nothing
            txtSY.Value = Nothing
            txtABM.Value = Nothing
            txtDES.Value = Nothing
            txtGST.Value = Nothing
            txtKST.Value = Nothing

            ' Both combo boxes go back to their first entry as the neutral default.
            cmbOA.SelectedIndex = 0
            cmbNeupunktArt.SelectedIndex = 0

            lbYXZ.Text = ""
            txtPNR_N.LabelForeColor = Color.Black

        End If

        If Reset Then


            _Zuletzt_Selektiertes_Control = Nothing
            _Berechnung = New ZwischenPunktberechnung
            DetailView1.CurrentPageIndex = 0
            DetailView1.SelectedItem = txtPNR_1

            txtPNR_1.SetFocus()

        End If


    End Sub

#Region " PNR/XY Handling "


#Region " PNR Event Handlers "
    ''' <summary>
    ''' Resolves one point number into the point, position and height slots passed by reference. An
    ''' unknown point can be created in the point dialog (mode 0), and a point without position can
    ''' get one added (mode 1). Declining or cancelling sets the field to "0", reselects it and
    ''' leaves the slots empty.
    ''' </summary>
    Private Sub txtPNR_LostFocus(txtPNR_Control As Renvaren.Controls.DetailView.Item,
                                 Header_X As Renvaren.Controls.DetailView.Item,
                                 Header_Y As Renvaren.Controls.DetailView.Item,
                                 txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item,
                                 ByRef Punkt_Objekt As Punkt,
                                 ByRef Punkt_Objekt_Lage As Lage,
                                 ByRef Punkt_Objekt_Höhe As Höhe)

        ' Guards against re-entry, since the SetFocus and selection changes below can raise
        ' LostFocus again while this run is still active.
        If _txtPNR_LostFocus_läuft Then Exit Sub
        _txtPNR_LostFocus_läuft = True

        ' Outside edit mode, programmatic selection changes and LostFocus on the hidden form are
        ' ignored. In edit mode only the completion check below applies.
        If Not _Bearbeiten_Modus Then
            If _Verarbeite_Tastendruck Then _txtPNR_LostFocus_läuft = False : Exit Sub
            If Not Me.Visible Then _txtPNR_LostFocus_läuft = False : Exit Sub
        End If

        If _PNR_wird_vervollständigt Then _txtPNR_LostFocus_läuft = False : Exit Sub

        Header_X.Label = ""
        Header_Y.Label = ""
        Header_X.LabelBackColor = Color.Transparent
        Header_Y.LabelBackColor = Color.Transparent

        Try
            txtPNR_Control.Value = txtPNR_Control.Text.Trim
        Catch ex As Exception

        End Try

        ' An empty field becomes "0", the no-point marker, which ends the lookup below.
        If txtPNR_Control.Text = "" Then txtPNR_Control.Value = "0"

        ' The slots are cleared before the lookup, so a field set to "0" or an aborted entry
        ' leaves the slot empty rather than keeping the previous point.
        Punkt_Objekt = Nothing
        Punkt_Objekt_Lage = Nothing
        Punkt_Objekt_Höhe = Nothing

        If txtPNR_Control.Text.Trim = "0" Then _txtPNR_LostFocus_läuft = False : Exit Sub

        Dim Suchpunkt_erg As Punkt = Ermittle_Punkt_zu_PNR(txtPNR_Control.Value, -1)

        If Suchpunkt_erg IsNot Nothing Then
            Punkt_Objekt = Suchpunkt_erg
            ' The Tag, set by the completion or the graphic pick, chooses between the current and
            ' the ALT position and height of the found point.
            If Not txtPNR_Control.Tag Then
                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            Else
                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            End If
        End If

        If Punkt_Objekt Is Nothing Then

            If Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Punkt, Nothing) = False Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

            Dim neuer_Punkt As New Punkt

            neuer_Punkt.Punktnummer = txtPNR_Control.Text

            neuer_Punkt.Lagen(0).Lagestatus = _Default_LST

            ' The height status is set only when the new point has a height entry, because Höhen
            ' may be empty.
            If neuer_Punkt.Höhen.Count > 0 Then
                neuer_Punkt.Höhen(0).Höhenstatus = _Default_HST
            End If

            myfrmPunktBearbeitung.ReInit(neuer_Punkt, 0, Nothing, False, False)

            If myfrmPunktBearbeitung.ShowDialog = DialogResult.OK Then
                Punkt_Objekt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                If Punkt_Objekt.Höhen.Count > 0 Then
                    Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0)
                Else
                    Punkt_Objekt_Höhe = Nothing
                End If

                ' After a successful entry the point is published and the selection moves to the
                ' next field. The keystroke flag keeps that move from being processed as a user
                ' leave.
                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                _Verarbeite_Tastendruck = True
                DetailView1.SelectedItem = txtPNR_Control_nach_OK
                _Verarbeite_Tastendruck = False
                txtPNR_Control_nach_OK.SetFocus()
            Else
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
            End If
        ElseIf Punkt_Objekt_Lage Is Nothing Then 'Punkt ist vorhanden, aber es fehlen Lagekoordinaten
            ' The point exists but has no position, so only a position is asked for and entered.
            If Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Lage, Nothing) = False Then

                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

            Dim neuer_Punkt As New Punkt

            neuer_Punkt.Punktnummer = txtPNR_Control.Text

            neuer_Punkt.Lagen(0).Lagestatus = _Default_LST

            If neuer_Punkt.Höhen.Count > 0 Then
                neuer_Punkt.Höhen(0).Höhenstatus = _Default_HST
            End If

            myfrmPunktBearbeitung.ReInit(neuer_Punkt, 1, Nothing, False, False)

            If myfrmPunktBearbeitung.ShowDialog = DialogResult.OK Then

                Dim Lage_Objekt As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                ' The new position is appended to the existing point's list, and its other
                ' positions and heights are left as they are.
                Punkt_Objekt.Lagen.Add(Lage_Objekt)
                Punkt_Objekt_Lage = Lage_Objekt

                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
            Else
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

        End If

        ' A non-empty slot here means the lookup or a dialog succeeded. The field text is
        ' normalised to the stored number, and the headers show the Y and X of the chosen
        ' position.
        If Punkt_Objekt IsNot Nothing Then

            txtPNR_Control.Value = Punkt_Objekt.Punktnummer

            PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
            PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)

        End If


        _txtPNR_LostFocus_läuft = False
    End Sub


    ''' <summary>
    ''' Maps the sender to its header pair, the field that follows it after OK, and its slot. Any
    ''' sender other than the first two is treated as txtPNR_3. Berechnen runs after every leave,
    ''' even when the slot stayed empty. The sender is recorded for the jump-back in
    ''' Nächstes_Control.
    ''' </summary>
    Private Sub txtPNR_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.LostFocus, txtPNR_2.LostFocus, txtPNR_3.LostFocus

        If sender Is txtPNR_1 Then
            txtPNR_LostFocus(txtPNR_1, Header1Pkt_X, Header1Pkt_Y, txtPNR_2, _Punkt(0), _Punkt_Lagen(0), _Punkt_Höhen(0))
        ElseIf sender Is txtPNR_2 Then
            txtPNR_LostFocus(txtPNR_2, Header2Pkt_X, Header2Pkt_Y, txtPNR_3, _Punkt(1), _Punkt_Lagen(1), _Punkt_Höhen(1))

        Else
            txtPNR_LostFocus(txtPNR_3, Header3Pkt_X, Header3Pkt_Y, cmdSeiteWechseln, _Punkt(2), _Punkt_Lagen(2), _Punkt_Höhen(2))

        End If

        Berechnen()

        _Zuletzt_Selektiertes_Control = sender

    End Sub

#End Region

#Region "  XY_Haeder Event Handlers "
    ''' <summary>
    ''' Any click on an X or Y header of a given point opens that point's details, but only when
    ''' both point and position are known. After a flagged transfer all three header pairs are
    ''' redrawn from the stored positions, and the matching number field is reselected.
    ''' </summary>
    Private Sub HeaderPkt_XY_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Header3Pkt_X.Clicked, Header3Pkt_Y.Clicked, Header3Pkt_X.LabelClicked, Header3Pkt_Y.LabelClicked, Header2Pkt_X.LabelClicked, Header2Pkt_Y.LabelClicked, Header2Pkt_X.Clicked, Header2Pkt_Y.Clicked, Header1Pkt_X.LabelClicked, Header1Pkt_Y.LabelClicked, Header1Pkt_X.Clicked, Header1Pkt_Y.Clicked

        Dim _Punkt_Objekt As Punkt
        Dim _Punkt_Lage_Objekt As Lage
        Dim _Punkt_Höhen_Objekt As Höhe
        Dim txtPNR_Item As ItemTextBox_MideVo


        If sender Is Header1Pkt_X OrElse sender Is Header1Pkt_Y Then
            _Punkt_Objekt = _Punkt(Pkt_Index.Pkt1)
            _Punkt_Lage_Objekt = _Punkt_Lagen(Pkt_Index.Pkt1)
            _Punkt_Höhen_Objekt = _Punkt_Höhen(Pkt_Index.Pkt1)

            txtPNR_Item = txtPNR_1

        ElseIf sender Is Header2Pkt_X OrElse sender Is Header2Pkt_Y Then

            _Punkt_Objekt = _Punkt(Pkt_Index.Pkt2)
            _Punkt_Lage_Objekt = _Punkt_Lagen(Pkt_Index.Pkt2)
            _Punkt_Höhen_Objekt = _Punkt_Höhen(Pkt_Index.Pkt2)

            txtPNR_Item = txtPNR_2

        Else

            _Punkt_Objekt = _Punkt(Pkt_Index.Pkt3)
            _Punkt_Lage_Objekt = _Punkt_Lagen(Pkt_Index.Pkt3)
            _Punkt_Höhen_Objekt = _Punkt_Höhen(Pkt_Index.Pkt3)
            txtPNR_Item = txtPNR_3

        End If

        ' Starts as False and is tested after Punktdetails_anzeigen to decide whether the header
        ' labels are redrawn.
        Dim übernahme_Flag As Boolean

        If _Punkt_Objekt IsNot Nothing Then

            If _Punkt_Lage_Objekt IsNot Nothing Then
                Punktdetails_anzeigen(_Punkt_Objekt, _Punkt_Lage_Objekt, _Punkt_Höhen_Objekt, übernahme_Flag)
                If übernahme_Flag Then

                    PNR_Eingabefeld_PunktInfo(Header1Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                    PNR_Eingabefeld_PunktInfo(Header1Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))

                    PNR_Eingabefeld_PunktInfo(Header2Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
                    PNR_Eingabefeld_PunktInfo(Header2Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))

                    PNR_Eingabefeld_PunktInfo(Header3Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(2))
                    PNR_Eingabefeld_PunktInfo(Header3Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(2))
                End If

                DetailView1.Focus()
                DetailView1.SelectedItem = txtPNR_Item
                txtPNR_Item.SetFocus()

            End If

        End If

    End Sub

#End Region


#End Region

#End Region

End Class
