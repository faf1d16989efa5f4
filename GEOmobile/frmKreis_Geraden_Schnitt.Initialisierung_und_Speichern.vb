' Loads a stored circle–line intersection calculation into this form, saves its input points and
' new points as calculation steps, and drives recalculation, zoom setup and point navigation.
' Initialisiere_Berechnung reads the steps from the database. The step holding the starting values
' fills the three point-number fields, and each new-point step becomes one entry of _Neupunkte.
' Saving runs the other way: Berechnung_zu_aktuellem_Punkt_Speichern first makes sure the
' calculation and its starting-values step exist, then writes the current new point.
' Position_aktuell indexes _Neupunkte and is shared by display, saving, recalculation and
' navigation.
Imports Renvaren.Controls.DetailView
Imports GEO_mobile.Punktmatrix


Partial Public Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form


#Region "Variablen / Konstanten, die auch im Designer zugewiesen werden"

    ''' <summary>
    ''' Default length of 7; the constructor raises it to 12 on a portrait screen.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7
    ''' <summary>
    ''' Slots 0 to 2 are saved as PNR1 to PNR3, together with the Tag of txtPNR_1 to txtPNR_3. A
    ''' slot that is Nothing is saved as "0", and initialisation moves focus to the field of the
    ''' first empty slot.
    ''' </summary>
    Private _Punkt As Punkt() = New Punkt(2) {}
    Private _Punkt_Lagen As Lage() = New Lage(2) {}
    Private _Punkt_Höhen As Höhe() = New Höhe(2) {}
    ''' <summary>
    ''' Initialisiere_Berechnung leaves at least one entry here, so Position_aktuell always has a
    ''' valid element to point at after loading.
    ''' </summary>
    Private _Neupunkte As New List(Of Neupunkt)
    Private _Speichern_aktiv As Boolean = True
    Private _Speichern_Status_initialisiert As Boolean = False
    Private _PNR_N_zuletzt_in_Vervollständigung As String = ""
    Private _PNR_wird_vervollständigt As Boolean = False
    Private _Auswahlhilfe_angezeigt As Boolean = False
    Private _Auswahlhilfe_Item As Item = Nothing
    Private _txtPNR_LostFocus_läuft As Boolean = False
    Private _Neupunkt_Anzeige_wird_aufgebaut As Boolean = False
    Private _Berechnung_Läuft As Boolean = False
    Private _Wechsle_zu_Neupunkt_Button_geklickt As Boolean = False
    ''' <summary>
    ''' Set by any change to the three point-number fields, and reset once the stored starting
    ''' values have been loaded, so loading does not count as an edit.
    ''' </summary>
    Private _Seite1_dirty As Boolean = False


#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Fills the object-type combobox. On a portrait screen it then rearranges the layout: headers
    ''' are centred, each point's XY item moves to its own line, and the four navigation buttons are
    ''' resized and repositioned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Combobox_Liste_OA_Füllen(cmbOA)
        If ist_Hochformat_Bildschirm() Then
            _XY_Maximale_Anzahl_Zeichen = 12
            HeaderTitel.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel2.NewLine = True
            HeaderTitel2.ItemWidth = -1
            HeaderTitel2.LabelAlignment = HorizontalAlignment.Center

            cmdPNR_1.ItemWidth = 70
            txtPNR_1.ItemWidth = -1
            Item1_XY.NewLine = True
            Item1_XY.ItemWidth = 60
            Item1_XY.Visible = True
            Header1Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Header1Pkt_Y.LabelWidth = 85
            Header1Pkt_Y.ItemWidth = 90
            Header1Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Header1Pkt_X.LabelWidth = 85
            Header1Pkt_X.ItemWidth = 90

            cmdPNR_2.ItemWidth = 70
            txtPNR_2.ItemWidth = -1
            Item2_XY.NewLine = True
            Item2_XY.ItemWidth = 60
            Item2_XY.Visible = True
            Header2Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Header2Pkt_Y.LabelWidth = 85
            Header2Pkt_Y.ItemWidth = 90
            Header2Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Header2Pkt_X.LabelWidth = 85
            Header2Pkt_X.ItemWidth = 90

            cmdPNR_3.ItemWidth = 70
            txtPNR_3.ItemWidth = -1
            Item3_XY.NewLine = True
            Item3_XY.ItemWidth = 60
            Item3_XY.Visible = True
            Header3Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Header3Pkt_Y.LabelWidth = 85
            Header3Pkt_Y.ItemWidth = 90
            Header3Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Header3Pkt_X.LabelWidth = 85
            Header3Pkt_X.ItemWidth = 90

            lbDX.NewLine = True
            lbDX.LabelWidth = lbDY.LabelWidth
            lbDX.LabelAlignment = lbDY.LabelAlignment
            lbDX.ItemWidth = -1
            lbDY.ItemWidth = -1

            HeaderNeupunkte.LabelAlignment = HorizontalAlignment.Center
            cmdNeupunktposition.NewLine = True
            cmdNeupunktposition.ItemWidth = -1
            ' The four buttons share y = 250 and measure 36×29. They sit 60 px apart, at x = 12,
            ' 72, 132 and 192.
            cmdLinksNeu.Size = New Size(36, 29)
            cmdLinksNeu.Location = New Point(12, 250)
            cmdRechtsNeu.Size = New Size(36, 29)
            cmdRechtsNeu.Location = New Point(72, 250)
            cmdHinzu.Size = New Size(36, 29)
            cmdHinzu.Location = New Point(132, 250)
            cmdLöschen.Size = New Size(36, 29)
            cmdLöschen.Location = New Point(192, 250)

            cmbNeupunktArt_Dummy.ItemWidth = -1
            cmbNeupunktArt.ItemWidth = -1
            txtPNR_N.ItemWidth = -1
            txtRadius.NewLine = True
            txtRaute1.LabelWidth = 50
            txtSY.LabelWidth = 35
            txtSY.ItemWidth = 110
            txtGST.LabelWidth = 35
            txtGST.ItemWidth = 110
            txtKST.LabelWidth = 35
            txtKST.ItemWidth = 110
            txtABM.LabelWidth = 40
            txtDES.LabelWidth = 40
            cmbOA.LabelWidth = 40
            Item5.Height += 4
            Item12.Height += 4
            Item14.Height += 4
        End If
    End Sub

#End Region

#Region "Variablen füllen"

    ''' <summary>
    ''' Switches the form to edit mode for an existing calculation. If springe_zu_PNR is given, the
    ''' new point with that number is shown first; otherwise the last one is.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, Optional springe_zu_PNR As String = "")
        Cursor_Waitcursor()
        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
        DetailView1.BackgroundImage = Image_Korrekturmodus

        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt, 1)

        '! Leerer Punkt → Variablen initialisieren und Combobox leeren
        Leeren(True, 0)
        ' Clears the list so that the loaded steps replace whatever the form held before.
        _Neupunkte.Clear()

        'Berechnungsschritte aus DB holen und durchlaufen
        Dim alle_Berechnungen As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)

        If alle_Berechnungen.Count > 0 Then
            ' Only two step types are read: the starting values and the new points. Steps of any
            ' other type are skipped.
            For i = 0 To alle_Berechnungen.Count - 1

                'Ausgangswerte holen (Altpunkt-Nummer)
                If alle_Berechnungen(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt_Ausgangswerte Then
                    txtPNR_1.Value = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    ' Tag carries the stored flag that says whether this is an old point. It is
                    ' saved back unchanged by Berechnung_Ausgangswerte_Speichern.
                    txtPNR_1.Tag = alle_Berechnungen(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
                    ' The lost-focus handler is called directly, so the same lookup runs as when a
                    ' user leaves the field. The number is then written again, so the field ends
                    ' up showing the stored value.
                    txtPNR_1.OnLostFocus(txtPNR_1, New ItemEventArgs())
                    txtPNR_1.Value = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)

                    txtPNR_2.Value = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                    txtPNR_2.Tag = alle_Berechnungen(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt)
                    txtPNR_2.OnLostFocus(txtPNR_2, New ItemEventArgs())
                    txtPNR_2.Value = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)

                    txtPNR_3.Value = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3)
                    txtPNR_3.Tag = alle_Berechnungen(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt)
                    txtPNR_3.OnLostFocus(txtPNR_3, New ItemEventArgs())
                    txtPNR_3.Value = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3)

                    ' Keeping this step makes later saves update it rather than insert a second
                    ' starting-values step.
                    _Berechnung_Ausgangswerte = alle_Berechnungen(i)
                    ' The Value assignments above raise Changed, so the flag is cleared only after
                    ' all three fields are filled.
                    _Seite1_dirty = False


                    'Neupunkt holen und in Liste aufnehmen
                ElseIf alle_Berechnungen(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt Then
                    ' For these steps, PNR1 holds the new point's own number. The step ID is kept
                    ' so that a later save writes to the same step.
                    Dim NP As New Neupunkt
                    NP.Punktcode = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)
                    NP.PNR = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    NP.ABM = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    NP.DES = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    NP.GST = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    NP.KST = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    NP.OA = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
                    NP.OA_SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(NP.OA)
                    NP.SY = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    NP.Raute1 = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute1)
                    NP.Radius = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1)
                    NP.Parallelpunkt1_PNR = alle_Berechnungen(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR)
                    NP.Berechnungsschritt_ID = alle_Berechnungen(i).ID
                    _Neupunkte.Add(NP)

                End If

            Next
        End If


        'Neupunkt anzeigen
        If _Neupunkte.Count > 0 Then
            ' Example: with three points and no jump target, the index is 2. If the second point
            ' matches springe_zu_PNR, the index becomes 1. If nothing matches, it stays 2.
            Position_aktuell = _Neupunkte.Count - 1
            If springe_zu_PNR <> "" Then
                For i = 0 To _Neupunkte.Count - 1
                    If _Neupunkte(i).PNR = springe_zu_PNR Then
                        Position_aktuell = i
                        Exit For
                    End If
                Next
            End If
        Else
            ' An empty calculation gets one blank point, so that index 0 is valid for display and
            ' saving.
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
        End If
        ' The flag stays True through display, calculation and the focus choice, and is reset only
        ' at the end.
        _txtPNR_LostFocus_läuft = True
        Aktuellen_Neupunkt_anzeigen()
        Berechnen()
        ' Focus goes to the first input field whose point is unset. Once all three are set, the
        ' form moves to page index 1 and focuses the add button.
        If _Punkt(0) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_1
        ElseIf _Punkt(1) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_2
        ElseIf _Punkt(2) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_3
        Else
            DetailView1.CurrentPageIndex = 1
            cmdHinzu.Focus()
        End If
        _txtPNR_LostFocus_läuft = False
        Cursor_Default()
    End Sub

    ''' <summary>
    ''' Alt plus a key on any of the four navigation buttons is consumed here. The key is turned
    ''' into a lowercase character and used to switch tabs.
    ''' </summary>
    Private Sub cmdOK_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdLöschen.KeyDown, cmdHinzu.KeyDown, cmdRechtsNeu.KeyDown, cmdLinksNeu.KeyDown
        If e.Alt Then
            e.Handled = True
            Dim key As String = ChrW(e.KeyValue).ToString.ToLower
            Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, key)
        End If
    End Sub

#End Region


#Region "DB-Zugriffe"


    ''' <summary>
    ''' Creates and saves a calculation only if none exists yet and MeßstapelIndex is greater than
    ''' 0. Otherwise _Berechnung_zum_Bearbeiten stays Nothing.
    ''' </summary>
    Private Sub Berechnung_Anlegen()

        'Berechnung anlegen
        If _Berechnung_zum_Bearbeiten Is Nothing AndAlso MeßstapelIndex > 0 Then
            _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Kreis_Geradenschnitt)
            _Berechnung_zum_Bearbeiten.Speichern()
        End If
    End Sub

    ''' <summary>
    ''' Reuses the loaded or previously saved starting-values step, which makes this an update. If
    ''' there is none, it builds a new one.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()

        'Berechnung anlegen
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()

        'Bei Update ID und Datum aus Berechnungsschritt aus der Liste_holen, bei Insert neuen Berechnungsschritt anlegen
        Dim BS_Ausgangswerte As Berechnungsschritt = _Berechnung_Ausgangswerte
        If _Berechnung_Ausgangswerte Is Nothing Then
            BS_Ausgangswerte = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt_Ausgangswerte)
        End If
        'Berechnungsschritt aktualisieren mit aktuellen Werten
        If _Punkt(0) IsNot Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkt(0).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, CStr(txtPNR_1.Tag))
        Else
            ' Only the number is written as "0" here. The old-point flag keeps whatever value the
            ' step already held.
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, "0")
        End If
        If _Punkt(1) IsNot Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, _Punkt(1).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, CStr(txtPNR_2.Tag))
        Else
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, "0")
        End If
        If _Punkt(2) IsNot Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3, _Punkt(2).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt, CStr(txtPNR_3.Tag))
        Else
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3, "0")
        End If

        'Berechnungsschritt speichern
        BS_Ausgangswerte.Speichern(Nothing)

        'gespeicherten Berechnungsschritt in die Liste aufnehmen (für weitere updates in der Instanz)
        _Berechnung_Ausgangswerte = BS_Ausgangswerte

    End Sub

    ''' <summary>
    ''' The order is fixed: first the calculation, then the starting-values step, then the current
    ''' new point. Each later save needs the ID of the one before it.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()

        'Berechnung anlegen
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()
        If _Berechnung_Ausgangswerte Is Nothing Then Berechnung_Ausgangswerte_Speichern()

        '*********************************************************

        'Bei Update ID und Datum aus Berechnungsschritt aus der Liste_holen, bei Insert neuen Berechnungsschritt anlegen
        Dim NP As Neupunkt = _Neupunkte(Position_aktuell)

        Dim BS As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt)
        ' A new step object is built on each call. Taking the ID from the Neupunkt ties it to that
        ' point's stored step.
        BS.ID = NP.Berechnungsschritt_ID

        'Berechnungsschritt aktualisieren mit aktuellen Werten
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Now)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, NP.Punktcode)
        ' The point's own number goes into PNR1, which is the same property
        ' Initialisiere_Berechnung reads back.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, NP.PNR)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute1, NP.Raute1)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1, NP.Radius)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, NP.ABM)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, NP.DES)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, NP.GST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, NP.KST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, NP.OA)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, NP.SY)
        ' Coordinates are stored, but Initialisiere_Berechnung does not read them back; it
        ' recomputes via Berechnen.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, NP.X)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, NP.Y)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, NP.Z)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR, NP.Parallelpunkt1_PNR)

        'Berechnungsschritt speichern
        BS.Speichern(Nothing)

        ' The ID is copied back into the list, so the next save of the same point reuses it.
        _Neupunkte(Position_aktuell).Berechnungsschritt_ID = BS.ID
        BS.Speichern(Nothing)

    End Sub



    ''' <summary>
    ''' Always saves the calculation step. The point is also pushed to the global point store, but
    ''' only outside edit mode and only when its code is Neubestimmung.
    ''' </summary>
    Private Sub Punkt_im_Punktspeicher_speichern(NP As Neupunkt)

        Berechnung_zu_aktuellem_Punkt_Speichern()
        If Not _Bearbeiten_Modus Then
            Select Case NP.Punktcode
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    'Neupunkt
                    Dim Punkt As Punkt = Neupunkt_zu_MideVoPunkt(NP)
                    Punkt_Global_aktualisieren(Punkt, False, False, -1)
            End Select
        End If

    End Sub


#End Region


#Region "Zuweisung Detailview <-> Variablen"

    ''' <summary>
    ''' Returns True at the first field that differs. When the flag is True, only the geometry
    ''' inputs are compared (PNR, point code, parallel point, radius and Raute1), and attributes and
    ''' coordinates are ignored. Example: two points that differ only in DES give True with the flag
    ''' False, and False with the flag True.
    ''' </summary>
    Private Shared Function wurde_aktueller_Punkt_geändert(NP_alt As Neupunkt, NP_neu As Neupunkt, nur_Koordinatenrelevante_Daten_prüfen As Boolean) As Boolean

        If Not nur_Koordinatenrelevante_Daten_prüfen Then
            If Not NP_alt.ABM = NP_neu.ABM Then
                Return True
            ElseIf Not NP_alt.DES = NP_neu.DES Then
                Return True
            ElseIf Not NP_alt.GST = NP_neu.GST Then
                Return True
            ElseIf Not NP_alt.KST = NP_neu.KST Then
                Return True
            ElseIf Not NP_alt.OA_SelectedIndex = NP_neu.OA_SelectedIndex Then
                Return True
            ElseIf Not NP_alt.SY = NP_neu.SY Then
                Return True
            ElseIf Not NP_alt.X = NP_neu.X Then
                Return True
            ElseIf Not NP_alt.Y = NP_neu.Y Then
                Return True
            ElseIf Not NP_alt.Z = NP_neu.Z Then
                Return True
            End If
        End If
        If Not NP_alt.PNR = NP_neu.PNR Then
            Return True
        ElseIf Not NP_alt.Punktcode = NP_neu.Punktcode Then
            Return True
        ElseIf Not NP_alt.Parallelpunkt1_PNR = NP_neu.Parallelpunkt1_PNR Then
            Return True
        ElseIf Not NP_alt.Radius = NP_neu.Radius Then
            Return True
        ElseIf Not NP_alt.Raute1 = NP_neu.Raute1 Then
            Return True
        Else
            Return False
        End If


    End Function

#End Region



#Region "Berechnung"

    Private Sub Seite1_dirty() Handles txtPNR_1.Changed, txtPNR_2.Changed, txtPNR_3.Changed
        _Seite1_dirty = True
    End Sub

    ''' <summary>
    ''' The displayed point is written to the list first, so edits are not lost. Each Neubestimmung
    ''' point is then made current, shown, calculated and written back. Afterwards Position_aktuell
    ''' stays on the last Neubestimmung point processed; it is unchanged if there is none.
    ''' </summary>
    Private Sub Punkte_neu_berechnen()
        ' Redraw is suspended so that switching through every point does not repaint the view each
        ' time.
        DetailView1.SuspendRedraw()
        If _Neupunkte.Count > 0 Then
            Cursor_Waitcursor()
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

            For i = 0 To _Neupunkte.Count - 1
                Select Case _Neupunkte(i).Punktcode
                    Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                        Position_aktuell = i
                        Aktuellen_Neupunkt_anzeigen()
                        Berechnen()
                        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
                End Select
            Next
            Cursor_Default()

        End If
        DetailView1.ResumeRedraw()
    End Sub

#End Region


#Region "Neupunkt"

    Private Sub cmbNeupunktArt_Changed(sender As Object, e As ItemEventArgs) Handles cmbNeupunktArt.Changed
        ' Ignored points have no computed position, so the YX and Z labels are hidden for them.
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
            lbYX.Visible = False
            lbZ.Visible = False
        Else
            lbYX.Visible = True
            lbZ.Visible = True
        End If
    End Sub

#End Region


#Region "Berechnungszoom"

    ''' <summary>
    ''' Gathers the three input numbers and every new point with a real number, then passes them to
    ''' the shared point-matrix form. The extras Raute1 and Radius are passed with the one line from
    ''' point 1 to point 2.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren()
        Dim PNR_und_Punktcodes As New List(Of PNR_und_Punktcode)
        Dim Punktnummern As New List(Of String)
        Punktnummern.Add(txtPNR_1.Text)
        Punktnummern.Add(txtPNR_2.Text)
        Punktnummern.Add(txtPNR_3.Text)
        If _Neupunkte.Count > 0 Then
            For i = 0 To _Neupunkte.Count - 1
                ' Numbers that are Nothing, empty or "0" are skipped; "0" is also what the
                ' starting-values step stores for an unset point.
                If _Neupunkte(i).PNR IsNot Nothing AndAlso _Neupunkte(i).PNR <> "" AndAlso _Neupunkte(i).PNR <> "0" Then
                    Punktnummern.Add(_Neupunkte(i).PNR)
                    PNR_und_Punktcodes.Add(New PNR_und_Punktcode(_Neupunkte(i).PNR, _Neupunkte(i).Punktcode))
                End If
            Next
        End If

        ' The shared form is created on first use and then reused by later calls.
        If Globale_Objekte.myfrmPunktmatrix Is Nothing Then
            Globale_Objekte.myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If
        Globale_Objekte.myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(Punktnummern)

        Dim Extras As New List(Of Object)
        Extras.Add(txtRaute1.Value)
        Extras.Add(txtRadius.Value)
        Dim Linien As New List(Of Linie)
        Linien.Add(New Linie(txtPNR_1.Text, txtPNR_2.Text, "", "", "A", "E", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))

        Globale_Objekte.myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(Linien, Berechnung.Typdefinitionen.Kreis_Geradenschnitt, Extras)
        Globale_Objekte.myfrmPunktmatrix.Berechungszoom_initialisiere_Punktcodes(PNR_und_Punktcodes)
    End Sub

#End Region


#Region "Symbol ein-/ausblenden"

    ''' <summary>
    ''' A click on any of the three header labels toggles Speichern_aktiv.
    ''' </summary>
    Private Sub HeaderNeupunkte_LabelClicked(sender As Object, e As ItemEventArgs) Handles HeaderTitel.LabelClicked, HeaderTitel2.LabelClicked, HeaderNeupunkte.LabelClicked
        Speichern_aktiv = Not Speichern_aktiv
    End Sub

#End Region

#Region "Auswahlhilfe"

    Private Sub cmdPNR_N_Clicked(sender As Object, e As ItemEventArgs) Handles cmdPNR_N.Clicked
        Neupunkt_aus_Grafik_wählen()
    End Sub

    ''' <summary>
    ''' Selects the whole text on focus, so typing replaces the number instead of appending to it.
    ''' </summary>
    Private Sub txtPNR_GotFocus(sender As Object, e As ItemEventArgs) Handles txtPNR_1.GotFocus, txtPNR_2.GotFocus, txtPNR_3.GotFocus, txtPNR_N.GotFocus
        Dim Textfeld As ItemTextBox = CType(sender, ItemTextBox)
        If Textfeld.Text IsNot Nothing AndAlso Textfeld.Text <> "" Then
            Textfeld.SelectionStart = 0
            Textfeld.SelectionLength = Textfeld.Text.Length
        End If
    End Sub


#End Region

#Region "Punktliste anzeigen"

    ''' <summary>
    ''' Writes the view's values before the dialog opens. The dialog works with 1-based positions.
    ''' Example: at index 2 it shows 3; choosing 1 sets the index to 0. The displayed point is
    ''' written to the list only when the position actually changes.
    ''' </summary>
    Private Sub cmdNeupunktposition_Clicked(sender As Object, e As ItemEventArgs) Handles cmdNeupunktposition.Clicked
        Aktualisiere_Detailview_Werte(True)
        Dim neue_Position As Integer = Messwerte_Punktnavigation_Dialog(Position_aktuell + 1, _Neupunkte.Count, Punkte_in_aktueller_Berechnung, True)
        If neue_Position <> Position_aktuell + 1 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

            Position_aktuell = neue_Position - 1
            Aktuellen_Neupunkt_anzeigen()
        End If
        cmdHinzu.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds the list shown by the navigation dialog, with 1-based indices. For the current point
    ''' it uses the live field text and the combobox code, because those may not yet be written to
    ''' the list.
    ''' </summary>
    Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Dim tmp_Punkte_in_aktueller_Berechnung As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        For i = 0 To _Neupunkte.Count - 1
            Dim Item_Tmp As New ctrlPunktnavigation.PNR_Suche_Daten
            Item_Tmp.PNR = If(i = Position_aktuell, txtPNR_N.Text, _Neupunkte(i).PNR)
            Item_Tmp.Index = i + 1
            Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes = If(i = Position_aktuell, Punktcode_in_Combobox, _Neupunkte(i).Punktcode)
            ' Codes other than these three leave Punktcode unset.
            Select Case Punktcode
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung : Item_Tmp.Punktcode = "Neubestimmung"
                Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren : Item_Tmp.Punktcode = "Ignorieren"
                Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt : Item_Tmp.Punktcode = "Kontrolle"
            End Select
            tmp_Punkte_in_aktueller_Berechnung.Add(Item_Tmp)
        Next

        Return tmp_Punkte_in_aktueller_Berechnung
    End Function


#End Region


End Class
