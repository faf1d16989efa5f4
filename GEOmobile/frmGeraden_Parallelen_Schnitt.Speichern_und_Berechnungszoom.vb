' Lets the user pick four reference points that define two straight lines, keeps a list of new
' points with their attributes, and stores all of it as a calculation with steps. In the
' Lotfußpunkt mode, point 3 is treated as a Lotpunkt instead of the start of the second line.
' Saving happens in layers that must run in order. Berechnung_Anlegen creates the calculation
' record once, and Berechnung_Ausgangswerte_Speichern writes the four reference point numbers as
' one step. Berechnung_zu_aktuellem_Punkt_Speichern then writes the new point at Position_aktuell
' as its own step and stores the step ID back on the point. The Punktcode_in_Combobox property
' translates between the point-type combobox and the point codes, and
' Berechnungszoom_initialisieren hands the points, the two lines and the point codes to the point
' matrix form.
Imports GEO_mobile.Punktmatrix
Imports MideVo_Controls.DetailView
Imports GEO_mobile.Tachymeter
Imports MideVo_Controls
Imports NorbeTia.Sharp


Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits MideVo_Controls.Form
#Region "Deklarationen"
    Partial Private Class Neupunkt
        ''' <summary>
        ''' Saved as Raute1/Raute2 of the point's step and treated as coordinate-relevant by
        ''' wurde_aktueller_Punkt_geändert.
        ''' </summary>
        Public Raute1 As Double
        Public Raute2 As Double
        ''' <summary>
        ''' Used only for change detection; the saved step takes NP.OA rather than this index.
        ''' </summary>
        Public OA_SelectedIndex As Integer
        Public SY As String 'Symbolcode
        Public ABM As String 'Abmarkungsart
        Public GST As String 'Genauigkeitsstufe
        Public DES As String 'Beschreibungstext
        Public KST As String 'Koordinatenstatus
        'Neupunktkoordinaten
        Public X As Double
        Public Y As Double
        Public Z As Double

    End Class
    ''' <summary>
    ''' Defaults to 7 and is raised to 12 by the constructor on portrait screens.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7
    ''' <summary>
    ''' Slots 0 to 3 belong to txtPNR_1 to txtPNR_4; an empty slot is saved as point number "0".
    ''' </summary>
    Private _Punkt(3) As Punkt
    Private _Punkt_Lagen(3) As Lage
    Private _Punkt_Höhen(3) As Höhe
    ''' <summary>
    ''' Indexed by Position_aktuell; every save and display of a single point works on the entry at
    ''' that index.
    ''' </summary>
    Private _Neupunkte As New List(Of Neupunkt)
    Private _Speichern_aktiv As Boolean = True
    Private _Speichern_Status_initialisiert As Boolean = False
    Private _Lotfußpunkt_Modus As Boolean = False
    Private _PNR_N_zuletzt_in_Vervollständigung As String = ""
    Private _PNR_wird_vervollständigt As Boolean = False
    ''' <summary>
    ''' Shadows hides the base form's members of the same name, so this form keeps its own
    ''' selection-help state.
    ''' </summary>
    Private Shadows _Auswahlhilfe_angezeigt As Boolean = False
    Private Shadows _Auswahlhilfe_Item As Renvaren.Controls.DetailView.Item = Nothing
    Private _txtPNR_LostFocus_läuft As Boolean = False
    Private _Neupunkt_Anzeige_wird_aufgebaut As Boolean = False
    Private _Berechnung_Läuft As Boolean = False
    Private _Wechsle_zu_Neupunkt_Button_geklickt As Boolean = False
    ''' <summary>
    ''' Raised by any edit of the four reference point boxes through the Seite1_dirty handler.
    ''' </summary>
    Private _Seite1_dirty As Boolean = False
    ''' <summary>
    ''' Created lazily by Berechnung_Anlegen and stays Nothing while MeßstapelIndex is not above
    ''' zero.
    ''' </summary>
    Private Shadows _Berechnung_zum_Bearbeiten As Berechnung
    Private Shadows _Berechnung_Ausgangswerte As Berechnungsschritt
#End Region

    ''' <summary>
    ''' Fills the object-type combobox before anything else; the rest only rearranges the layout for
    ''' portrait screens.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Combobox_Liste_OA_Füllen(cmbOA)
        ' In portrait, each reference point row keeps its button and text box together while the
        ' coordinate item moves to its own line. The Y/X headers are centred with label width 85
        ' and item width 90, and all four point blocks get identical settings.
        If ist_Hochformat_Bildschirm() Then
            _XY_Maximale_Anzahl_Zeichen = 12
            HeaderTitel.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel2.NewLine = True
            HeaderTitel2.ItemWidth = -1
            HeaderTitel2.LabelAlignment = HorizontalAlignment.Center

            cmdPNR_1.ItemWidth = 60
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

            cmdPNR_2.ItemWidth = 60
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

            cmdPNR_3.ItemWidth = 60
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

            cmdPNR_4.ItemWidth = 60
            txtPNR_4.ItemWidth = -1
            Item4_XY.NewLine = True
            Item4_XY.ItemWidth = 60
            Item4_XY.Visible = True
            Header4Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Header4Pkt_Y.LabelWidth = 85
            Header4Pkt_Y.ItemWidth = 90
            Header4Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Header4Pkt_X.LabelWidth = 85
            Header4Pkt_X.ItemWidth = 90

            ' The second intersection label is moved to its own line and copies the first one's
            ' label width and alignment so both lines align.
            lbS_3_4.NewLine = True
            lbS_3_4.LabelWidth = lbS_1_2.LabelWidth
            lbS_3_4.LabelAlignment = lbS_1_2.LabelAlignment
            lbS_1_2.ItemWidth = -1
            lbS_3_4.ItemWidth = -1

            Item5.Height -= 8
            Item10.Height -= 4
            Item1.Height = 6
            Item2.Height = 6
            Item3.Height = 6

            HeaderNeupunkte.LabelAlignment = HorizontalAlignment.Center
            cmdNeupunktposition.NewLine = True
            cmdNeupunktposition.ItemWidth = -1

            ' The four navigation buttons are placed at fixed positions 60 pixels apart (x = 12,
            ' 72, 132, 192) on row y = 250.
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

            ' txtRaute2 is moved below txtRaute1 and copies its reduced label and item width so
            ' the two fields line up.
            txtRaute1.LabelWidth = 20
            txtRaute1.ItemWidth -= 25
            txtRaute2.NewLine = True
            txtRaute2.LabelWidth = txtRaute1.LabelWidth
            txtRaute2.ItemWidth = txtRaute1.ItemWidth

            lbYXZ.LabelWidth -= 25
            lbN_1_2.LabelWidth -= 25
            lbN_3_4.LabelWidth -= 25

            txtSY.LabelWidth = 35
            txtSY.ItemWidth = 110
            txtGST.LabelWidth = 35
            txtGST.ItemWidth = 110
            txtKST.LabelWidth = 35
            txtKST.ItemWidth = 110
            txtABM.LabelWidth = 40
            txtDES.LabelWidth = 40
            cmbOA.LabelWidth = 40

            Item14.Height += 4
            Item12.Height += 6
            Item15.Height += 6
        End If
    End Sub

#Region "Berechnung"
    ''' <summary>
    ''' Creates the calculation only once and only when MeßstapelIndex is above zero. It is saved at
    ''' once so that its ID exists before any step refers to it.
    ''' </summary>
    Private Sub Berechnung_Anlegen()
        If _Berechnung_zum_Bearbeiten Is Nothing AndAlso MeßstapelIndex > 0 Then
            _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Geraden_Parallelenschnitt)
            _Berechnung_zum_Bearbeiten.Speichern()
        End If
    End Sub

    ''' <summary>
    ''' Writes the four reference point numbers into a single step, reusing the cached step so that
    ''' repeated saves update it instead of adding new ones.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()

        Dim BS_Ausgangswerte As Berechnungsschritt = _Berechnung_Ausgangswerte
        ' A new step is built only on the first call; later calls overwrite the values of the same
        ' object.
        If _Berechnung_Ausgangswerte Is Nothing Then BS_Ausgangswerte = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt_Ausgangswerte)

        ' Each filled slot stores its point number and the Tag of its text box as the istAltpunkt
        ' flag. An empty slot stores "0" and leaves its flag unwritten; for example, with only
        ' points 1 and 2 set, PNR3 and PNR4 become "0".
        If Not _Punkt(0) Is Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkt(0).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_1.Tag)
        Else
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, "0")
        End If
        If Not _Punkt(1) Is Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, _Punkt(1).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, txtPNR_2.Tag)
        Else
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, "0")
        End If
        If Not _Punkt(2) Is Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3, _Punkt(2).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt, txtPNR_3.Tag)
        Else
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3, "0")
        End If
        If Not _Punkt(3) Is Nothing Then
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4, _Punkt(3).Punktnummer)
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4_istAltpunkt, txtPNR_4.Tag)
        Else
            BS_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4, "0")
        End If

        BS_Ausgangswerte.Speichern(Nothing)
        ' Cached after saving so that Berechnung_zu_aktuellem_Punkt_Speichern does not create the
        ' start-value step a second time.
        _Berechnung_Ausgangswerte = BS_Ausgangswerte
    End Sub

    ''' <summary>
    ''' Ensures the order calculation, then start values, then point step, because each step is
    ''' created with the calculation's ID.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()
        If _Berechnung_zum_Bearbeiten Is Nothing Then Berechnung_Anlegen()
        If _Berechnung_Ausgangswerte Is Nothing Then Berechnung_Ausgangswerte_Speichern()

        Dim NP As Neupunkt = _Neupunkte(Position_aktuell)
        Dim BS As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt)

        ' Taking the ID already stored on the point makes the save address that point's existing
        ' step rather than a fresh one.
        BS.ID = NP.Berechnungsschritt_ID
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Now()) '- aktualisieren
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, NP.Punktcode)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, NP.PNR)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute1, NP.Raute1)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute2, NP.Raute2)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, NP.ABM)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, NP.DES)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, NP.GST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, NP.KST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, NP.OA)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, NP.SY)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, NP.X)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, NP.Y)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, NP.Z)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR, NP.Parallelpunkt1_PNR)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt2_PNR, NP.Parallelpunkt2_PNR)

        ' After the save, the step's ID is copied into the list entry so later saves of this point
        ' reach the same step.
        BS.Speichern(Nothing)
        _Neupunkte(Position_aktuell).Berechnungsschritt_ID = BS.ID
        BS.Speichern(Nothing)
    End Sub

    ''' <summary>
    ''' Always writes the calculation step. Only outside edit mode, and only for Neubestimmung
    ''' points, is the point also pushed to the global point store; Kontrollpunkt and Ignorieren
    ''' points stay in the calculation only.
    ''' </summary>
    Private Sub Punkt_im_Punktspeicher_speichern(ByVal NP As Neupunkt)
        Berechnung_zu_aktuellem_Punkt_Speichern()

        If _Bearbeiten_Modus = True Then Exit Sub

        Select Case NP.Punktcode
            Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                Punkt_Global_aktualisieren(Neupunkt_zu_GeoIntPunkt(NP), False, False, -1)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True at the first differing field. With nur_Koordinatenrelevante_Daten_prüfen set,
    ''' only the point number, the point code, the two parallel-point numbers and the two Raute
    ''' values count. Two points that differ only in DES give False with the flag set and True
    ''' without it.
    ''' </summary>
    Private Shared Function wurde_aktueller_Punkt_geändert(ByVal NP_alt As Neupunkt, ByVal NP_neu As Neupunkt, ByVal nur_Koordinatenrelevante_Daten_prüfen As Boolean) As Boolean
        If nur_Koordinatenrelevante_Daten_prüfen = False Then
            If NP_alt.ABM <> NP_neu.ABM Then Return True
            If NP_alt.DES <> NP_neu.DES Then Return True
            If NP_alt.GST <> NP_neu.GST Then Return True
            If NP_alt.KST <> NP_neu.KST Then Return True
            If NP_alt.OA_SelectedIndex <> NP_neu.OA_SelectedIndex Then Return True
            If NP_alt.SY <> NP_neu.SY Then Return True
            If NP_alt.X <> NP_neu.X Then Return True
            If NP_alt.Y <> NP_neu.Y Then Return True
            If NP_alt.Z <> NP_neu.Z Then Return True
        End If

        ' These fields are compared in both modes because they decide the computed position.
        If NP_alt.PNR <> NP_neu.PNR Then Return True
        If NP_alt.Punktcode <> NP_neu.Punktcode Then Return True
        If NP_alt.Parallelpunkt1_PNR <> NP_neu.Parallelpunkt1_PNR Then Return True
        If NP_alt.Parallelpunkt2_PNR <> NP_neu.Parallelpunkt2_PNR Then Return True
        If NP_alt.Raute1 <> NP_neu.Raute1 Then Return True
        If NP_alt.Raute2 <> NP_neu.Raute2 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Only records that a reference point number changed; nothing is recalculated here.
    ''' </summary>
    Private Sub Seite1_dirty() Handles txtPNR_1.Changed, txtPNR_2.Changed, txtPNR_3.Changed, txtPNR_4.Changed
        _Seite1_dirty = True
    End Sub

    ''' <summary>
    ''' Redraw is suspended for the whole loop. The on-screen edits are first written into the list
    ''' so they are not lost when the display switches. Each Neubestimmung point is then shown,
    ''' recalculated and written back, while points with other codes are left as they are.
    ''' Afterwards Position_aktuell stays on the last Neubestimmung point processed; an empty list
    ''' only suspends and resumes redraw.
    ''' </summary>
    Private Sub Punkte_neu_berechnen()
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

    Private Sub cmbNeupunktArt_Changed(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbNeupunktArt.Changed
        ' Ignored points have no result, so the coordinate and intersection labels are hidden.
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
            lbYXZ.Visible = False
            lbN_1_2.Visible = False
            lbN_3_4.Visible = False
        Else
            lbYXZ.Visible = True
            lbN_1_2.Visible = True
            lbN_3_4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Always passes the four reference box texts, even empty ones, as points. It adds every new
    ''' point whose number is not Nothing, empty or "0", and those also go into the point-code list.
    ''' The matrix form is created on first use.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren()
        Dim lstPNR As New List(Of String)
        Dim alle_Punkte_mit_Punktcode As New List(Of PNR_und_Punktcode)

        'Punktmatrixpunkte hinzufügen
        lstPNR.Add(txtPNR_1.Text)
        lstPNR.Add(txtPNR_2.Text)
        lstPNR.Add(txtPNR_3.Text)
        lstPNR.Add(txtPNR_4.Text)

        If _Neupunkte.Count > 0 Then
            For i = 0 To _Neupunkte.Count - 1
                If Not _Neupunkte(i).PNR Is Nothing AndAlso _Neupunkte(i).PNR <> "" AndAlso _Neupunkte(i).PNR <> "0" Then
                    lstPNR.Add(_Neupunkte(i).PNR)
                    alle_Punkte_mit_Punktcode.Add(New PNR_und_Punktcode(_Neupunkte(i).PNR, _Neupunkte(i).Punktcode))
                End If
            Next
        End If

        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(lstPNR)

        Dim lstLinien As New List(Of Punktmatrix.Linie)
        lstLinien.Add(New Punktmatrix.Linie(txtPNR_1.Text, txtPNR_2.Text, "", "", "A1", "E1", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
        ' The first line always runs from point 1 to point 2 labelled A1/E1. In Lotfußpunkt mode
        ' the second pair is labelled "L" with an empty second label instead of A2/E2.
        If Lotfußpunkt_Modus = False Then
            lstLinien.Add(New Punktmatrix.Linie(txtPNR_3.Text, txtPNR_4.Text, "", "", "A2", "E2", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
        Else
            lstLinien.Add(New Punktmatrix.Linie(txtPNR_3.Text, txtPNR_4.Text, "", "", "L", "", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
        End If
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(lstLinien, Berechnung.Typdefinitionen.Geraden_Parallelenschnitt, Nothing)
        myfrmPunktmatrix.Berechungszoom_initialisiere_Punktcodes(alle_Punkte_mit_Punktcode)
    End Sub

    Private Sub HeaderNeupunkte_LabelClicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderTitel.LabelClicked, HeaderTitel2.LabelClicked, HeaderNeupunkte.LabelClicked
        ' Clicking any of the three headers toggles whether saving is active.
        Speichern_aktiv = Not Speichern_aktiv
    End Sub

    Private Sub cmdPNR_N_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_N.Clicked
        Neupunkt_aus_Grafik_wählen()
    End Sub


    ''' <summary>
    ''' Selecting the whole text on focus lets a typed number replace the old one directly.
    ''' </summary>
    Private Sub txtPNR_GotFocus(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.GotFocus, txtPNR_2.GotFocus, txtPNR_3.GotFocus, txtPNR_4.GotFocus, txtPNR_N.GotFocus
        Dim txt As Renvaren.Controls.DetailView.ItemTextBox = sender
        If Not txt.Text Is Nothing AndAlso txt.Text <> "" Then
            txt.SelectionStart = 0
            txt.SelectionLength = txt.Text.Length
        End If
    End Sub

    Private Sub cmdNeupunktposition_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdNeupunktposition.Clicked
        ' Writes pending detail view edits before the dialog reads the point list.
        Aktualisiere_Detailview_Werte(True)

        ' The dialog works 1-based. With Position_aktuell 2 it opens at 3; if the user picks 5,
        ' the shown point is written back and Position_aktuell becomes 4. Keeping the same
        ' position changes nothing.
        Dim neue_Position As Integer = Messwerte_Punktnavigation_Dialog(Position_aktuell + 1, _Neupunkte.Count, Punkte_in_aktueller_Berechnung(), True)
        If neue_Position <> Position_aktuell + 1 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

            Position_aktuell = neue_Position - 1
            Aktuellen_Neupunkt_anzeigen()
        End If
        ' Focus moves to cmdHinzu and DoEvents lets the dialog close and repaint before the
        ' handler returns.
        cmdHinzu.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' For the current position it uses the unsaved text box and combobox values, for all others
    ''' the stored list values; Index is 1-based. Codes other than the three handled leave Punktcode
    ''' unset.
    ''' </summary>
    Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Dim ergebnis As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)

        For i As Integer = 0 To _Neupunkte.Count - 1
            Dim item As New ctrlPunktnavigation.PNR_Suche_Daten
            item.PNR = If(i = Position_aktuell, txtPNR_N.Text, _Neupunkte(i).PNR)
            item.Index = i + 1
            Dim PK As Berechnungsschritt.mögliche_Punktcodes = If(i = Position_aktuell, Punktcode_in_Combobox, _Neupunkte(i).Punktcode)
            Select Case PK
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    item.Punktcode = "Neubestimmung"
                Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    item.Punktcode = "Ignorieren"
                Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    item.Punktcode = "Kontrolle"
            End Select
            ergebnis.Add(item)
        Next

        Return ergebnis
    End Function

    Private Sub Seite1_dirty(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs)

    End Sub

    ''' <summary>
    ''' The index mapping depends on Parameter.Punktcode_Kontrollpunkt_anbieten. With it, 0 means
    ''' Neubestimmung, 1 Kontrollpunkt and 2 Ignorieren; without it, 0 means Neubestimmung and 1
    ''' Ignorieren. Any other index reads as Neubestimmung.
    ''' </summary>
    Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
        Get
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Case 2 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            Else
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If
        End Get
        Set(ByVal PK As Berechnungsschritt.mögliche_Punktcodes)
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case PK
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 2
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            Else
                ' Without the Kontrollpunkt option, a Kontrollpunkt code is shown as index 0, the
                ' same as Neubestimmung.
                Select Case PK
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            End If
        End Set
    End Property
#End Region

    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' In edit mode the loaded values are kept; otherwise point 1 is cleared and focused for
        ' new input.
        If _Bearbeiten_Modus = True Then Exit Sub
        txtPNR_1.Text = String.Empty : DetailView1.Focus() : DetailView1.SelectedItem = txtPNR_1 : txtPNR_1.SetFocus()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Polls until cmdPNR_3 has laid out its text area, then runs once and stops the timer.
        If cmdPNR_3.ItemTextAreaBounds.IsEmpty = True Then Exit Sub
        Timer1.Enabled = False
        ' An image button is laid over cmdPNR_3's text area, widened by 1 scaled pixel on the
        ' left, 2 in width and 1 in height, and the original is disabled. This lets the overlay
        ' take both left and right clicks.
        cmdPNR_3_Rechtsklick.Bounds = cmdPNR_3.ItemTextAreaBounds
        cmdPNR_3_Rechtsklick.Left -= 1 * Skalierungsfaktor_X
        cmdPNR_3_Rechtsklick.Width += 2 * Skalierungsfaktor_X
        cmdPNR_3_Rechtsklick.Height += 1 * Skalierungsfaktor_Y
        cmdPNR_3_Rechtsklick.Visible = True
        cmdPNR_3.Enabled = False
        cmdPNR_3_Rechtsklick.Font = cmdPNR_3.TextFont
        cmdPNR_3_Rechtsklick.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Classic
        cmdPNR_3_Rechtsklick.BorderSize = 1
    End Sub

    Private Sub cmdPNR_3_Rechtsklick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPNR_3_Rechtsklick.Click
        ' A left click is forwarded to cmdPNR_3's normal Clicked handling, so the overlay behaves
        ' like the original button.
        cmdPNR_3.OnClicked(cmdPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs())
    End Sub

    Private Sub cmdPNR_3_Rechtsklick_Rechtsklick(ByVal sender As MideVo_Controls.ImageButton_MideVo) Handles cmdPNR_3_Rechtsklick.Rechtsklick
        ' The right click offers two roles for point 3; choosing the second one ("Lotpunkt", index
        ' 1) turns Lotfußpunkt mode on, any other result turns it off.
        Lotfußpunkt_Modus = Messagebox_mit_Auswahlliste_anzeigen("Punkt 3 verwenden als...", 0, {"Anfangspunkt Gerade 2", "Lotpunkt"}, 0) = 1
    End Sub
End Class
