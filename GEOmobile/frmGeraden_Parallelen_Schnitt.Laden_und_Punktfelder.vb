' Handles loading, resetting and point-number entry for a line-intersection calculation that has
' four reference-point fields and a page for the resulting new point. Load sets up the form and,
' outside edit mode, calls Leeren(True, 0). Leeren clears the fields and the parallel slot arrays
' _Punkt, _Punkt_Lagen and _Punkt_Höhen, creates a fresh Geradenschnitt object and a one-entry
' _Neupunkte list, then calls Aktuellen_Neupunkt_anzeigen. When a point field loses focus, the
' handler maps it to a slot and runs the lookup overload, which resolves the point, offers a
' dialog when the point is unknown and fills the header labels, then Berechnen runs. The flags
' _txtPNR_LostFocus_läuft and _Verarbeite_Tastendruck keep these focus-driven calls from nesting
' or repeating. A separate selection helper writes a chosen code back into whichever attribute
' field opened it.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports InTheHand.Net.Bluetooth
Imports Renvaren
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls
Imports Microsoft.Win32

Imports NorbeTia.Sharp
Imports NorbeTia.Basis
Imports NorbeTia.Formeln

Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Basis.Globale_Objekte

Imports NorbeTia.Terminplaner

Imports SharpDX
Imports SharpDX.Direct2D1

Imports NorbeTia.Schnittstellen

Imports NorbeTia.Schnittstellen.DXF
Imports NorbeTia.Schnittstellen.DXF.Datatypes
Imports NorbeTia.FileExplorer


Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Opens the selection helper for the currently selected DetailView item. The item is kept in
    ''' _Auswahlhilfe_Item so Auswahlhilfe_geschlossen later knows which control to fill. Items with
    ''' no matching branch get no helper.
    ''' </summary>
    Private Sub Auswahlhilfe_anzeigen()

        _Auswahlhilfe_angezeigt = False

        _Auswahlhilfe_Item = DetailView1.SelectedItem

        '________________________________________________________________

        ' Auswahlhilfe soll angezeigt werden
        _Auswahlhilfe_angezeigt = True
        ' Each branch passes the helper type, the control itself, the form, -1, the control's
        ' current value and a caption. The object-type combobox is the only one that passes a
        ' converted SelectedIndex instead of a text value.
        If _Auswahlhilfe_Item Is txtABM Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, txtABM.Value, "Abmarkungsart")
        ElseIf _Auswahlhilfe_Item Is cmbOA Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")
        ElseIf _Auswahlhilfe_Item Is txtSY Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, -1, txtSY.Value, "Symbolcode")
        ElseIf _Auswahlhilfe_Item Is txtGST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, txtGST.Value, "Genauigkeit")
        ElseIf _Auswahlhilfe_Item Is txtKST Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, txtKST.Value, "Koord.-Status")
        ElseIf _Auswahlhilfe_Item Is txtDES Then
            Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, txtDES.Value, "Herkunft")
        Else
            ' Any other selected item has no helper, so the flag goes back to False and Show is
            ' skipped.
            _Auswahlhilfe_angezeigt = False
        End If


        ' Auswahlliste anzeigen
        If _Auswahlhilfe_angezeigt Then
            ' BringToFront after Show makes the helper lie over the DetailView.
            Auswahlhilfe.Show()
            Auswahlhilfe.BringToFront()
        End If

    End Sub


    ''' <summary>
    ''' With an OK result, the chosen code (Gewählte_Kennung) goes into the text field that opened
    ''' the helper. For cmbOA, the chosen description is mapped back to a combobox index. Any other
    ''' result leaves all values as they were. In every case, selection and focus are then restored
    ''' and the helper is replaced.
    ''' </summary>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen

        If Auswahlhilfe.DialogResult = Windows.Forms.DialogResult.OK Then
            If _Auswahlhilfe_Item Is txtABM Then
                ' Abmarkungsart aus Auswahlhilfecombobox
                txtABM.Value = Auswahlhilfe.Gewählte_Kennung()

            ElseIf _Auswahlhilfe_Item Is cmbOA Then
                ' Objektart aus Auswahlhilfecombobox
                cmbOA.SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung())

            ElseIf _Auswahlhilfe_Item Is txtSY Then
                ' Symbolcode aus Auswahlhilfecombobox
                txtSY.Value = Auswahlhilfe.Gewählte_Kennung()

            ElseIf _Auswahlhilfe_Item Is txtGST Then
                ' Genauigkeitsstufe aus Auswahlhilfecombobox
                txtGST.Value = Auswahlhilfe.Gewählte_Kennung()

            ElseIf _Auswahlhilfe_Item Is txtKST Then
                ' Koordinatenstatus aus Auswahlhilfecombobox
                txtKST.Value = Auswahlhilfe.Gewählte_Kennung()

            ElseIf _Auswahlhilfe_Item Is txtDES Then
                ' Herkunftskennung aus Auswahlhilfecombobox
                txtDES.Value = Auswahlhilfe.Gewählte_Kennung()

            End If

        End If

        ' Puts the selection back on the item that opened the helper, so input continues there.
        DetailView1.SelectedItem = _Auswahlhilfe_Item

        ' _Auswahlhilfe_Item is Nothing when no DetailView item was selected at opening, so
        ' SetFocus is guarded.
        If DetailView1.SelectedItem IsNot Nothing Then
            DetailView1.SelectedItem.SetFocus()
        End If

        DetailView1.Focus()

        _Auswahlhilfe_angezeigt = False

        ' Auswahlhilfe is a WithEvents field, since it appears in a Handles clause. Assigning a
        ' new ctrlAuswahlhilfe therefore re-attaches Fenster_geschlossen to the fresh instance,
        ' and each opening starts from a new helper.
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        Auswahlhilfe = New ctrlAuswahlhilfe()

    End Sub


    ''' <summary>
    ''' Set-up order: KeyPreview lets the form see key presses before its controls. Then come
    ''' scaling, hardware keys and the on-screen keyboard, the optional point codes for this
    ''' calculation type, and the numeric keyboard.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.KeyPreview = True


        ' zum initialisierten Fenster gehörende Parameter ermitteln
        ' - skalieren

        ' Schriftgröße
        Skalieren(Me, 0, 0)

        ' HardwareKeys
        ' OnScreen-Tastatur, wenn TABLET
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Neupunktart
        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt, 1)

        TABLET_numerische_Tastatur_anzeigen()

        'Berechnungsergebnis(se) speichern
        Speichern_aktiv = Parameter.Vorwahl_BerechnungSpeichern_interpretiert

        ' The four save pictures are shown only when a new calculation is being entered, not when
        ' an existing one is edited.
        ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern11.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern12.Visible = Not _Bearbeiten_Modus

        ' Feldbreiten in Überschriften (Statuszeile und Linienanfang/-ende) anpassen:
        If _Bearbeiten_Modus Then
            HeaderTitel.Label = "Schnitt, Geraden"
        Else
            ' In entry mode the title is padded with as many spaces as Skalierungsfaktor_X rounded
            ' away from zero, plus seven literal spaces. For example, a factor of 1.5 gives 2 + 7
            ' spaces before the text.
            HeaderTitel.Label = NorbeTia.Basis.Funktionen.String_anhand_Zeichen_und_Anzahl(" ", CInt(NorbeTia.Basis.Funktionen.RoundAwayFromZero(Skalierungsfaktor_X, 0))) + "       Schnitt, Geraden"
        End If

        ' On a portrait screen the padding is trimmed away. The new-point page header then copies
        ' the same title.
        If ist_Hochformat_Bildschirm() Then
            HeaderTitel.Label = HeaderTitel.Label.Trim
        End If
        HeaderNeupunkte.Label = HeaderTitel.Label


        ' In edit mode Leeren is not called, so values already placed in the fields are kept. New
        ' entry starts on page 0 with a full reset.
        If _Bearbeiten_Modus = False Then
            DetailView1.CurrentPageIndex = 0
            Leeren(True, 0)
        End If

        ' The timer is started only after all other set-up is done.
        Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Variablen leeren bzw. auf Ausgangswert setzen.
    ''' </summary>
    ''' <param name="Reset">True= Berechnungsschritt zurücksetzen, d.h. Eingabeobjekte leeren, erster Punkt der Liste ist der aktuelle
    '''                       False= es wird ein neuer Punkt begonnen, d.h. _Neupunkte erhält neuen Eintrag und dieser wird zum aktuellen.</param>
    ''' <param name="Nur_Seite_n">0= Alles auf dieser Form leeren 
    '''                           1= Nur die Detailview-Seite 1 leeren 
    '''                           2= Nur die Detailview-Seite 2 leeren</param>
    Private Sub Leeren(Optional Reset As Boolean = True,
                       Optional Nur_Seite_n As Integer = 0)

        ' This flag is also set True and False inside Aktuellen_Neupunkt_anzeigen. That method's
        ' early exits leave it True, which is why it is cleared again at the end of Leeren.
        _Neupunkt_Anzeige_wird_aufgebaut = True

        ' Page 1 part: clears the four point numbers, their coordinate headers, the result labels
        ' and all three slot arrays, so later lookups and Berechnen start with no points.
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 1 Then
            ' ohne Neupunkt
            _Zuletzt_Selektiertes_Control = Nothing

            Header1Pkt_X.Label = ""
            Header1Pkt_Y.Label = ""
            Header2Pkt_X.Label = ""
            Header2Pkt_Y.Label = ""
            Header3Pkt_X.Label = ""
            Header3Pkt_Y.Label = ""
            Header4Pkt_X.Label = ""
            Header4Pkt_Y.Label = ""

            Header1Pkt_X.LabelBackColor = Color.Transparent
            Header1Pkt_Y.LabelBackColor = Color.Transparent
            Header2Pkt_X.LabelBackColor = Color.Transparent
            Header2Pkt_Y.LabelBackColor = Color.Transparent
            Header3Pkt_X.LabelBackColor = Color.Transparent
            Header3Pkt_Y.LabelBackColor = Color.Transparent
            Header4Pkt_X.LabelBackColor = Color.Transparent
            Header4Pkt_Y.LabelBackColor = Color.Transparent

            lbS_1_2.Text = ""
            lbS_3_4.Text = ""
            lbSchnittgüte.Text = ""
            lbSchnittwinkel.Text = ""
            txtPNR_1.Value = ""
            txtPNR_2.Value = ""
            txtPNR_3.Value = ""
            txtPNR_4.Value = ""
            ' The Tag of each point field selects, in the lookup overload, between the current
            ' position/height (False) and the ALT variants (True). Clearing resets every field to
            ' the current variant.
            txtPNR_1.Tag = False
            txtPNR_2.Tag = False
            txtPNR_3.Tag = False
            txtPNR_4.Tag = False

            _Punkt(0) = Nothing
            _Punkt(1) = Nothing
            _Punkt(2) = Nothing
            _Punkt(3) = Nothing

            _Punkt_Höhen(0) = Nothing
            _Punkt_Höhen(1) = Nothing
            _Punkt_Höhen(2) = Nothing
            _Punkt_Höhen(3) = Nothing

            _Punkt_Lagen(0) = Nothing
            _Punkt_Lagen(1) = Nothing
            _Punkt_Lagen(2) = Nothing
            _Punkt_Lagen(3) = Nothing

        End If


        ' Page 2 part: clears the new-point number and its attributes. The object-type combobox
        ' returns to its first entry.
        If Nur_Seite_n = 0 OrElse Nur_Seite_n = 2 Then
            ' nur Neupunkt 
            _Zuletzt_Selektiertes_Control = Nothing

            txtPNR_N.Value = Nothing
            txtRaute1.Value = Nothing
            txtRaute2.Value = Nothing
            txtSY.Value = Nothing
            txtABM.Value = Nothing
            txtDES.Value = Nothing
            txtGST.Value = Nothing
            txtKST.Value = Nothing
            cmbOA.SelectedIndex = 0

            lbYXZ.Text = ""
            lbN_1_2.Text = ""
            lbN_3_4.Text = ""

            txtPNR_N.LabelForeColor = Color.Black

        End If

        ' Only a reset replaces the calculation object and shrinks _Neupunkte to a single empty
        ' Neupunkt at Position_aktuell 0. Without a reset, the list and the position stay as they
        ' were.
        If Reset Then
            ' auch die Berechnungsdefinitionen rücksetzen
            ' - zuletzt selektiertes Control verwerfen
            ' - Berechnungsobjekt neu erzeugen

            _Zuletzt_Selektiertes_Control = Nothing

            _Berechnung = New NorbeTia.Formeln.Formeln.Geradenschnitt

            ' DetailView rücksetzen
            DetailView1.CurrentPageIndex = 0

            ' Liste mit Berechnungsdefinitionen leeren und erstes Element initialisieren
            _Neupunkte.Clear()
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0

            ' Fokus setzen
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()

        End If

        ' The foot-point mode is switched off on every call, whatever the arguments.
        Lotfußpunkt_Modus = False

        ' Reloads page 2 from _Neupunkte(Position_aktuell). After Leeren(False, 2), the fields
        ' just cleared are therefore refilled from that entry's stored values.
        Aktuellen_Neupunkt_anzeigen()

        _Neupunkt_Anzeige_wird_aufgebaut = False

    End Sub


    ''' <summary>
    ''' Punktnummer + Zugehörigen Punkt und Details ermitteln
    ''' </summary>
    ''' <param name="txtPNR_Control">Objekt mit eingegebener Punktnummer</param>
    ''' <param name="Header_X">Objekt zur Anzeige des Rechtswerts inkl. Punktcode- und Geländeunkr.-Kennung</param>
    ''' <param name="Header_Y">Objekt zur Anzeige des Hochwerts inkl. Visurkennung</param>
    ''' <param name="Punkt_Objekt">Punkt mit Objektdetails</param>
    ''' <param name="Punkt_Objekt_Lage">Lage des Punkts mit Objektdetails</param>
    ''' <param name="Punkt_Objekt_Höhe">Höhe des Punkts mit Objektdetails</param>
    Private Sub txtPNR_LostFocus(txtPNR_Control As Renvaren.Controls.DetailView.Item,
                                 Header_X As Renvaren.Controls.DetailView.Item,
                                 Header_Y As Renvaren.Controls.DetailView.Item,
                                 txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item,
                                 ByRef Punkt_Objekt As Punkt,
                                 ByRef Punkt_Objekt_Lage As Lage,
                                 ByRef Punkt_Objekt_Höhe As Höhe)


        ' Re-entrancy guard. Every exit path below sets it back to False. It is needed because
        ' this method moves focus and shows modal dialogs, and both can raise LostFocus again on
        ' the same fields.
        If _txtPNR_LostFocus_läuft Then Exit Sub
        _txtPNR_LostFocus_läuft = True

        ' In entry mode only, the lookup is skipped in three cases: while a selection change is
        ' being processed, while the form is hidden, or when Neue_Berechnung_beginnen_Abfrage has
        ' just started a new calculation. In that last case it has already re-resolved all four
        ' fields itself.
        If _Bearbeiten_Modus = False Then
            If _Verarbeite_Tastendruck Then
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

            If Me.Visible = False Then
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

            ' neue Berechnung beginnen?
            If Neue_Berechnung_beginnen_Abfrage() Then
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If
        End If

        If _PNR_wird_vervollständigt Then
            ' Punktdetails existieren bereits
            _txtPNR_LostFocus_läuft = False
            Exit Sub
        End If

        ' Headers are cleared before the lookup, so any early exit leaves them blank rather than
        ' showing the previous point.
        Header_X.Label = ""
        Header_Y.Label = ""

        Header_X.LabelBackColor = Color.Transparent
        Header_Y.LabelBackColor = Color.Transparent

        ' Writes the trimmed text back to the value. An exception from the setter is ignored. An
        ' empty field becomes "0", which means "no point".
        Try
            txtPNR_Control.Value = txtPNR_Control.Text.Trim
        Catch ex As Exception
        End Try
        If txtPNR_Control.Text = "" Then
            txtPNR_Control.Value = "0"
        End If

        ' The ByRef outputs are the caller's slot array elements. Clearing them first means every
        ' exit below leaves that slot empty unless a point is found or entered.
        Punkt_Objekt = Nothing
        Punkt_Objekt_Lage = Nothing
        Punkt_Objekt_Höhe = Nothing

        If txtPNR_Control.Text.Trim = "0" Then
            _txtPNR_LostFocus_läuft = False
            Exit Sub
        End If

        ' Hier Aktionen die nur beim Eingabebetrieb, also nicht beim Ändern gestarteter Berechnungen, durchzuführen sind
        ' bzw. beim Ändern gestarteter Berechnungen nur bei Veränderung der Punktnummer = so nicht verwendete Punktnummer

        Dim PNR_neu As String = txtPNR_Control.Value
        Dim IndexNeu As Integer = -1
        Punkt_Objekt = Funktionen.Ermittle_Punkt_zu_PNR(PNR_neu, IndexNeu)

        If Punkt_Objekt IsNot Nothing Then
            ' Tag False uses the point's current position and height; any other Tag uses the ALT
            ' ones. Either call fills Punkt_Objekt_Lage and Punkt_Objekt_Höhe through ByRef.
            If txtPNR_Control.Tag = False Then
                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            Else
                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            End If
        End If

        ' Three outcomes follow. An unknown number offers entry of a whole point; a known point
        ' without a position offers entry of a position; otherwise the code goes straight to the
        ' header update.
        If Punkt_Objekt Is Nothing Then
            '-----------------------------------------------------------------------------------------------------------------
            ' Punkt existiert nicht in der Datenbank und nicht in den Berechnungs- oder Mivimextionspunktlisten
            ' -> Objekt und Lage und ggf. Höhe anbieten
            If Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Punkt, Nothing) = False Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

            ' Template point for the dialog. Its first position and, if present, first height get
            ' the default status values from Parameter. Mode 0 asks for the whole point.
            Dim myPunkt As New Punkt
            myPunkt.Punktnummer = txtPNR_Control.Text
            myPunkt.Lagen(0).Lagestatus = Parameter.LST
            If myPunkt.Höhen.Count > 0 Then
                myPunkt.Höhen(0).Höhenstatus = Parameter.HST
            End If

            myfrmPunktBearbeitung.ReInit(myPunkt, 0, Nothing, False, False)
            If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Punkt_Objekt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                If Punkt_Objekt.Höhen.Count > 0 Then
                    Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0)
                Else
                    Punkt_Objekt_Höhe = Nothing
                End If
                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                ' The flag is held True while the selection moves to the next field. Any LostFocus
                ' raised by that move then exits at the check at the top, and the dispatching
                ' handler skips Berechnen for it.
                _Verarbeite_Tastendruck = True
                DetailView1.SelectedItem = txtPNR_Control_nach_OK
                _Verarbeite_Tastendruck = False
                txtPNR_Control_nach_OK.SetFocus()

            Else
                ' On cancel the field falls back to "0" and keeps focus. The slot stays empty, so
                ' the header update below is skipped.
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()

            End If

        ElseIf Punkt_Objekt_Lage Is Nothing Then
            '-----------------------------------------------------------------------------------------------------------------
            ' Punkt existiert in Datenbank ohne Lage
            ' -> Lage anbieten
            If Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Lage, Nothing) = False Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

            Dim myPunkt As New Punkt
            myPunkt.Punktnummer = txtPNR_Control.Text
            myPunkt.Lagen(0).Lagestatus = Parameter.LST
            If myPunkt.Höhen.Count > 0 Then
                myPunkt.Höhen(0).Höhenstatus = Parameter.HST
            End If

            ' Mode 1 asks only for a position. The entered Lage is appended to the existing
            ' point's Lagen and becomes the slot's position.
            myfrmPunktBearbeitung.ReInit(myPunkt, 1, Nothing, False, False)
            If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim myLage As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                Punkt_Objekt.Lagen.Add(myLage)
                Punkt_Objekt_Lage = myLage
                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
            Else
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control
                txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False
                Exit Sub
            End If

        End If

        ' Header-Controls aktualisieren
        If Punkt_Objekt IsNot Nothing Then
            ' A point whose ID is 0 or less, such as one just created in the dialog, is passed
            ' again with the second argument True.
            If Punkt_Objekt.ID <= 0 Then
                ' Einrichten und den Punkt als neuen Punkt abspeichern
                Punkt_Global_aktualisieren(Punkt_Objekt, True, False, -1)
            End If

            ' The field is normalised to the stored point number. Both headers then show that
            ' position, Y first, then X.
            txtPNR_Control.Value = Punkt_Objekt.Punktnummer
            ' Header-Controls aktualisieren
            PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
            PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
        End If

        _txtPNR_LostFocus_läuft = False


    End Sub


    ''' <summary>
    ''' Wird bei Verlassen der Punktnummer (an irgendeiner Stelle) ausgelöst
    ''' </summary>
    Private Function Neue_Berechnung_beginnen_Abfrage() As Boolean

        ' Returns True only when the user chose to append a new calculation, in which case the
        ' caller stops its own lookup. It returns False in edit mode and while _Neupunkte has at
        ' most one entry.
        If _Bearbeiten_Modus Then
            Neue_Berechnung_beginnen_Abfrage = False
            Exit Function
        End If

        If _Neupunkte.Count <= 1 Then
            ' nur bei der ersten Berechnung
            Neue_Berechnung_beginnen_Abfrage = False
            Exit Function
        End If


        ' Wenn Nummern schon existieren, dann neue Berechnung anbieten
        ' Soll der Schnitt einer neuen Geraden bestimmt werden oder einer der bisherigen Geraden verändert werden?

        Dim Ist_neue_Punktnummer_1 As Boolean = True
        Dim Ist_neue_Punktnummer_2 As Boolean = True
        Dim Ist_neue_Punktnummer_3 As Boolean = True
        Dim Ist_neue_Punktnummer_4 As Boolean = True

        ' A field counts as unchanged when its slot holds a point with the same number. For
        ' example, with slot 2 holding point 100 and field 3 now reading 101,
        ' Ist_neue_Punktnummer_3 becomes True and the user is asked.
        If _Punkt(0) IsNot Nothing AndAlso _Punkt(0).Punktnummer = txtPNR_1.Text Then
            Ist_neue_Punktnummer_1 = False
        End If
        If _Punkt(1) IsNot Nothing AndAlso _Punkt(1).Punktnummer = txtPNR_2.Text Then
            Ist_neue_Punktnummer_2 = False
        End If
        If _Punkt(2) IsNot Nothing AndAlso _Punkt(2).Punktnummer = txtPNR_3.Text Then
            Ist_neue_Punktnummer_3 = False
        End If
        If _Punkt(3) IsNot Nothing AndAlso _Punkt(3).Punktnummer = txtPNR_4.Text Then
            Ist_neue_Punktnummer_4 = False
        End If

        If Ist_neue_Punktnummer_1 = False AndAlso
           Ist_neue_Punktnummer_2 = False AndAlso
           Ist_neue_Punktnummer_3 = False AndAlso
           Ist_neue_Punktnummer_4 = False Then

            Neue_Berechnung_beginnen_Abfrage = False
        Else
            ' Option 0 appends a new calculation. The trailing argument 1 presumably pre-selects
            ' "Nein", though that is not confirmed by the code.
            Select Case Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie einen neuen Schnitt definieren?", 1, {"Ja, neue Berechnung anhängen", "Nein, aktuellen Schnitt ändern"}, 1)
                Case 0
                    ' aktuellen Punkt in Liste sichern
                    Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

                    ' Berechnungsaufgabe rücksetzen - aber Eingabewerte übernehmen
                    _Berechnung_zum_Bearbeiten = Nothing
                    _Berechnung_Ausgangswerte = Nothing

                    ' The four numbers and their Tag flags are saved here because Leeren(True)
                    ' clears them. They are then written back so the new calculation starts from
                    ' the same point numbers.
                    Dim PNR_1 = txtPNR_1.Text
                    Dim PNR_1_Punkt_geändert = CBool(txtPNR_1.Tag)
                    Dim PNR_2 = txtPNR_2.Text
                    Dim PNR_2_Punkt_geändert = CBool(txtPNR_2.Tag)
                    Dim PNR_3 = txtPNR_3.Text
                    Dim PNR_3_Punkt_geändert = CBool(txtPNR_3.Tag)
                    Dim PNR_4 = txtPNR_4.Text
                    Dim PNR_4_Punkt_geändert = CBool(txtPNR_4.Tag)
                    Leeren(True)
                    txtPNR_1.Text = PNR_1
                    txtPNR_1.Tag = PNR_1_Punkt_geändert
                    txtPNR_2.Text = PNR_2
                    txtPNR_2.Tag = PNR_2_Punkt_geändert
                    txtPNR_3.Text = PNR_3
                    txtPNR_3.Tag = PNR_3_Punkt_geändert
                    txtPNR_4.Text = PNR_4
                    txtPNR_4.Tag = PNR_4_Punkt_geändert

                    Aktualisiere_Detailview_Werte(True)

                    ' The outer lookup call that led here still holds the guard True. Without this
                    ' reset, each of the four calls below would exit at once instead of resolving
                    ' its field.
                    _txtPNR_LostFocus_läuft = False
                    txtPNR_LostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs())
                    txtPNR_LostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs())
                    txtPNR_LostFocus(txtPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs())
                    txtPNR_LostFocus(txtPNR_4, New Renvaren.Controls.DetailView.ItemEventArgs())

                    Neue_Berechnung_beginnen_Abfrage = True
                Case Else
                    ' Punkt der aktuellen Berechnung verändern
                    Neue_Berechnung_beginnen_Abfrage = False
            End Select
        End If

    End Function


    ''' <summary>
    ''' Wenn ein Punkt von der Punktliste gewählt wurde, dann wird das Eingabefeld verlassen
    ''' </summary>
    Private Sub txtPNR_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles _
        txtPNR_1.LostFocus,
        txtPNR_2.LostFocus,
        txtPNR_3.LostFocus,
        txtPNR_4.LostFocus


        ' Field n maps to header pair n, slot n−1 and field n+1 as the next focus target. Field 4
        ' moves on to cmdSeiteWechseln. The final Else also catches any sender other than fields 1
        ' to 3.
        If sender Is txtPNR_1 Then
            txtPNR_LostFocus(txtPNR_1, Header1Pkt_X, Header1Pkt_Y, txtPNR_2, _Punkt(0), _Punkt_Lagen(0), _Punkt_Höhen(0))

        ElseIf sender Is txtPNR_2 Then
            txtPNR_LostFocus(txtPNR_2, Header2Pkt_X, Header2Pkt_Y, txtPNR_3, _Punkt(1), _Punkt_Lagen(1), _Punkt_Höhen(1))

        ElseIf sender Is txtPNR_3 Then
            txtPNR_LostFocus(txtPNR_3, Header3Pkt_X, Header3Pkt_Y, txtPNR_4, _Punkt(2), _Punkt_Lagen(2), _Punkt_Höhen(2))

            ' In foot-point mode, field 4 takes field 3's number and is resolved into slot 3
            ' straight away, so both last slots refer to the same point.
            If Lotfußpunkt_Modus Then
                ' PNR4 = PNR3
                txtPNR_4.Text = txtPNR_3.Text
                txtPNR_LostFocus(txtPNR_4, Header4Pkt_X, Header4Pkt_Y, cmdSeiteWechseln, _Punkt(3), _Punkt_Lagen(3), _Punkt_Höhen(3))
            End If

        Else
            txtPNR_LostFocus(txtPNR_4, Header4Pkt_X, Header4Pkt_Y, cmdSeiteWechseln, _Punkt(3), _Punkt_Lagen(3), _Punkt_Höhen(3))

        End If

        ' Recalculates after every lookup, except for LostFocus events raised while a selection
        ' change is being processed.
        If _Verarbeite_Tastendruck = False Then
            Berechnen()
        End If

    End Sub


    ''' <summary>
    ''' Punktdetails zum Header-Pkt X oder Y anzeigen
    ''' </summary>
    Private Sub HeaderPkt_XY_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles _
        Header1Pkt_X.Clicked,
        Header1Pkt_X.LabelClicked,
        Header1Pkt_Y.Clicked,
        Header1Pkt_Y.LabelClicked,
        Header2Pkt_X.Clicked,
        Header2Pkt_X.LabelClicked,
        Header2Pkt_Y.Clicked,
        Header2Pkt_Y.LabelClicked,
        Header3Pkt_X.Clicked,
        Header3Pkt_X.LabelClicked,
        Header3Pkt_Y.Clicked,
        Header3Pkt_Y.LabelClicked,
        Header4Pkt_X.Clicked,
        Header4Pkt_X.LabelClicked,
        Header4Pkt_Y.Clicked,
        Header4Pkt_Y.LabelClicked

        ' The X and Y headers of the same point map to the same slot and point-number field.
        Dim myPunkt As Punkt
        Dim myPunkt_Lage As Lage
        Dim myPunkt_Höhe As Höhe
        Dim Punkt_geändert As Boolean = False
        Dim PNR_Control As ItemTextBox_MideVo

        If sender Is Header1Pkt_X OrElse sender Is Header1Pkt_Y Then
            myPunkt = _Punkt(0)
            myPunkt_Lage = _Punkt_Lagen(0)
            myPunkt_Höhe = _Punkt_Höhen(0)
            PNR_Control = txtPNR_1
        ElseIf sender Is Header2Pkt_X OrElse sender Is Header2Pkt_Y Then
            myPunkt = _Punkt(1)
            myPunkt_Lage = _Punkt_Lagen(1)
            myPunkt_Höhe = _Punkt_Höhen(1)
            PNR_Control = txtPNR_2
        ElseIf sender Is Header3Pkt_X OrElse sender Is Header3Pkt_Y Then
            myPunkt = _Punkt(2)
            myPunkt_Lage = _Punkt_Lagen(2)
            myPunkt_Höhe = _Punkt_Höhen(2)
            PNR_Control = txtPNR_3
        Else
            myPunkt = _Punkt(3)
            myPunkt_Lage = _Punkt_Lagen(3)
            myPunkt_Höhe = _Punkt_Höhen(3)
            PNR_Control = txtPNR_4
        End If

        ' Without a point or a position there is nothing to show, and focus is left as it is.
        If myPunkt Is Nothing OrElse myPunkt_Lage Is Nothing Then
            Exit Sub
        End If

        Funktionen.Punktdetails_anzeigen(myPunkt, myPunkt_Lage, myPunkt_Höhe, Punkt_geändert)

        ' The details dialog reports through Punkt_geändert whether it changed the point. If so,
        ' every header is rebuilt from the slot positions, not only the clicked one. Slot 3 is
        ' refreshed only when it has a position.
        If Punkt_geändert Then
            ' Header-Controls aktualisieren

            PNR_Eingabefeld_PunktInfo(Header1Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
            PNR_Eingabefeld_PunktInfo(Header1Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))

            PNR_Eingabefeld_PunktInfo(Header2Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
            PNR_Eingabefeld_PunktInfo(Header2Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))

            PNR_Eingabefeld_PunktInfo(Header3Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(2))
            PNR_Eingabefeld_PunktInfo(Header3Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(2))

            If _Punkt_Lagen(3) IsNot Nothing Then
                PNR_Eingabefeld_PunktInfo(Header4Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(3))
                PNR_Eingabefeld_PunktInfo(Header4Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(3))
            End If

        End If

        ' Eingabecursor auf dieses Element setzen
        DetailView1.Focus()
        ' After the dialog, input returns to the point-number field belonging to the clicked
        ' header.
        DetailView1.SelectedItem = PNR_Control
        PNR_Control.SetFocus()

    End Sub


    ''' <summary>
    ''' Aktuellen Neupunkt in der DetailView1 anzeigen
    ''' </summary>
    Private Sub Aktuellen_Neupunkt_anzeigen()

        ' Exits without touching the display when Position_aktuell lies past the end of the list.
        ' For example, with Count 1 and Position_aktuell 1, 0 < 1 holds. The flag is not set on
        ' this path.
        If _Neupunkte.Count - 1 < Position_aktuell Then
            ' Insert mit Aktualisieren statt Neu
            Exit Sub
        End If

        If _Neupunkte(Position_aktuell) Is Nothing Then
            Exit Sub
        End If


        ' Held True while the fields are refilled and cleared again at the end. The early exits
        ' above never set it.
        _Neupunkt_Anzeige_wird_aufgebaut = True

        ' ##############################################################################################
        ' Neupunktdaten und ggf. Berechnungsergebnis anzeigen (DetailView Seite 2)
        ' ##############################################################################################


        ' Anzeige immer nach Initialisierung Neupunktart, PNRN, Raute, SY, ABM, GST, DES!

        Punktcode_in_Combobox = _Neupunkte(Position_aktuell).Punktcode
        ' The point-code combobox is usable when editing, when an earlier entry than the last is
        ' shown, when the entry has a stored step ID above 0, or when the parameter allows
        ' offering a control point. Otherwise a dummy control is shown in its place.
        cmbNeupunktArt.Enabled = _Bearbeiten_Modus OrElse
                                 Position_aktuell < _Neupunkte.Count - 1 OrElse
                                 _Neupunkte(Position_aktuell).Berechnungsschritt_ID > 0 OrElse
                                 Parameter.Punktcode_Kontrollpunkt_anbieten

        cmbNeupunktArt.Visible = cmbNeupunktArt.Enabled
        cmbNeupunktArt_Dummy.Visible = Not cmbNeupunktArt.Visible

        txtRaute1.Value = _Neupunkte(Position_aktuell).Raute1
        txtRaute2.Value = _Neupunkte(Position_aktuell).Raute2

        ' Empty stored strings are passed as Nothing, the same value Leeren uses to clear these
        ' fields.
        txtSY.Value = If(_Neupunkte(Position_aktuell).SY = "", Nothing, _Neupunkte(Position_aktuell).SY)
        txtABM.Value = If(_Neupunkte(Position_aktuell).ABM = "", Nothing, _Neupunkte(Position_aktuell).ABM)
        txtGST.Value = If(_Neupunkte(Position_aktuell).GST = "", Nothing, _Neupunkte(Position_aktuell).GST)
        txtDES.Value = If(_Neupunkte(Position_aktuell).DES = "", Nothing, _Neupunkte(Position_aktuell).DES)
        txtKST.Value = If(_Neupunkte(Position_aktuell).KST = "", Nothing, _Neupunkte(Position_aktuell).KST)
        cmbOA.SelectedIndex = _Neupunkte(Position_aktuell).OA_SelectedIndex

        If _Neupunkte(Position_aktuell).PNR Is Nothing Then
            txtPNR_N.Value = ""
        Else
            txtPNR_N.Value = _Neupunkte(Position_aktuell).PNR
        End If

        ' Ggf. Header
        Neupunktnummer_vorhanden_prüfen()

        ' Only entries whose point code is Kontrollpunkt trigger an immediate recalculation on
        ' display.
        Select Case _Neupunkte(Position_aktuell).Punktcode

            Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                Berechnen()

            Case Else
                ' nichts

        End Select

        ' Taken after Neupunktnummer_vorhanden_prüfen and Berechnen, so it records whatever number
        ' is left in txtPNR_N after both have run.
        _PNR_N_zuletzt_in_Vervollständigung = txtPNR_N.Value

        _Neupunkt_Anzeige_wird_aufgebaut = False

    End Sub

End Class
