' Loads a stored calculation into the form for editing, and saves start values and each new point
' back as calculation steps. Two reference point numbers form the start-values step, and each new
' point, with its two radii, point code and attributes, becomes its own step. New points live in
' the _Neupunkte list, and Position_aktuell selects the one shown in the DetailView. Saving needs
' a fixed order: the calculation first, then the start-values step, then the current point's step.
' The same list feeds the point navigation dialog, the point-matrix zoom and full recalculation.
Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports Softlock
Imports NorbeTia.GNSS
Imports NorbeTia.Schnittstellen
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls
Imports NorbeTia.Basis.Funktionen
Imports GeoInt_Controls.Working_Unit_Mul2d
Imports WinRT_Extensions.Full2Half
Partial Public Class frmBogenschnitt
    Inherits GeoInt_Controls.Form

    ''' <summary>
    ''' Rebuilds the form from a saved calculation, reading its steps in order. A start-values step
    ''' refills both reference point fields. Each new-point step becomes a Neupunkt in the list. The
    ''' optional point number picks which new point is shown first.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, Optional springe_zu_PNR As String = "")
        Cursor_Waitcursor()
        ' Stays set for the form's lifetime, so later saves don't push points to the global point
        ' store and Me_Shown leaves the first point number as loaded.
        _Bearbeiten_Modus = True ' Flag setzen, dass es sich im Korrekturmodus handelt

        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten

        Dim tmpBerechnungsschritte As List(Of Berechnungsschritt)

        DetailView1.BackgroundImage = Image_Korrekturmodus

        Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt, 1)

        Leeren(True, 0)
        _Neupunkte.Clear() ' Initialisiert die Liste

        tmpBerechnungsschritte = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        If tmpBerechnungsschritte.Count > 0 Then
            For cnt1 As Integer = 0 To tmpBerechnungsschritte.Count - 1
                If tmpBerechnungsschritte(cnt1).Typ = Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt_Ausgangswerte Then
                    txtPNR_1.Value = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    txtPNR_1.Tag = tmpBerechnungsschritte(cnt1).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
                    ' Runs the lost-focus handling as if the user had left the field, so the
                    ' reference point is looked up from the stored number.
                    txtPNR_1.OnLostFocus(txtPNR_1, New ItemEventArgs)
                    ' Re-applies the stored number after the lost-focus handling, so the field
                    ' ends up with the saved value even if that handling changed it.
                    txtPNR_1.Value = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)

                    txtPNR_2.Value = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                    txtPNR_2.Tag = tmpBerechnungsschritte(cnt1).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt)
                    txtPNR_2.OnLostFocus(txtPNR_2, New ItemEventArgs)
                    txtPNR_2.Value = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)

                    _Berechnung_Ausgangswerte = tmpBerechnungsschritte(cnt1)
                    ' Loading the reference points fires the change events that set the dirty
                    ' flag, so it is cleared again here.
                    _Seite1_dirty = False

                ElseIf tmpBerechnungsschritte(cnt1).Typ = Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt Then
                    Dim NP As New Neupunkt
                    NP.Punktcode = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)

                    NP.PNR = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    NP.ABM = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    NP.DES = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    NP.GST = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    NP.KST = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    NP.OA = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
                    NP.OA_SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(NP.OA)
                    NP.SY = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    NP.Radius1 = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1)
                    NP.Radius2 = tmpBerechnungsschritte(cnt1).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius2)
                    ' Keeping the step ID lets a later save of this point reuse the same step.
                    NP.Berechnungsschritt_ID = tmpBerechnungsschritte(cnt1).ID

                    _Neupunkte.Add(NP)
                End If
            Next
        End If

        If _Neupunkte.Count > 0 Then
            ' Defaults to the last new point. When a point number is given, the first entry with
            ' that number wins. If none matches, the last one stays selected.
            Position_aktuell = _Neupunkte.Count - 1
            If springe_zu_PNR <> "" Then
                For cnt As Integer = 0 To _Neupunkte.Count - 1
                    If _Neupunkte(cnt).PNR = springe_zu_PNR Then
                        Position_aktuell = cnt
                        Exit For
                    End If
                Next
            End If
        Else
            ' Kein Neupunkt in der Berechnung vorhanden. Leeren Datensatz anlegen
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
        End If
        _txtPNR_LostFocus_läuft = True
        Aktuellen_Neupunkt_anzeigen()
        ' Focus goes to the first reference point still missing. When both are known, the form
        ' switches to page 1 and puts focus on the add button.
        If _Punkt(0) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_1

        ElseIf _Punkt(1) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_2

        Else
            DetailView1.CurrentPageIndex = 1
            cmdHinzu.Focus()
        End If
        _txtPNR_LostFocus_läuft = False
        Cursor_Default()
    End Sub

    ''' <summary>
    ''' Reads as a plain data holder for one new point. The defaults, number "0" and step ID -1,
    ''' mark an entry that has not been stored yet.
    ''' </summary>
    Private Class Neupunkt 'Die Klasse kapselt sämtliche UI-Eingaben von Neupunkt-Werten
        Public Punktcode As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
        Public Radius1 As Double
        Public Radius2 As Double

        Public PNR As String = "0"
        Public OA As String = ""
        Public OA_SelectedIndex As Integer
        Public SY As String = Nothing
        Public ABM As String = Nothing
        Public GST As String = Nothing
        Public DES As String = Nothing
        Public KST As String = Nothing
        Public X, Y, Z As Double
        ''' <summary>
        ''' Stays -1 until the point's step is first saved, then takes the ID the saved step
        ''' carries.
        ''' </summary>
        Public Berechnungsschritt_ID As Integer = -1
    End Class

    ''' <summary>
    ''' Maximum character count for the XY display. It rises from 7 to 12 on portrait screens.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7
    ''' <summary>
    ''' Holds two elements, index 0 and 1, for the two reference points. ReadOnly fixes only the
    ''' array, not its elements. Nothing in either slot means that reference point is not known yet.
    ''' </summary>
    Private ReadOnly _Punkt(1) As Punkt

    Private ReadOnly _Punkt_Lagen(1) As Lage
    Private ReadOnly _Punkt_Höhen(1) As Höhe
    Dim _Neupunkte As New List(Of Neupunkt)
    Dim _Speichern_aktiv As Boolean = True
    Dim _Speichern_Status_initialisiert As Boolean = False

    Private _PNR_N_zuletzt_in_Vervollständigung As String = ""
    Private _PNR_wird_vervollständigt As Boolean = False


    ''' <summary>
    ''' Fills the object-type combobox, then reflows the layout when the screen is in portrait
    ''' format.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Funktionen.Combobox_Liste_OA_Füllen(cmbOA)

        ' In portrait, coordinate headers go on their own lines and the four navigation buttons
        ' sit in one row at y = 250. They are 60 px apart from x = 12, giving x = 12, 72, 132 and
        ' 192.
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

            Item3.Height = 24
            Item10.Height = 24
            HeaderNeupunkte.LabelAlignment = HorizontalAlignment.Center

            cmdNeupunktposition.NewLine = True
            cmdNeupunktposition.ItemWidth = -1

            cmdLinksNeu.Size = New System.Drawing.Size(36, 29)
            cmdLinksNeu.Location = New System.Drawing.Point(12, 250)

            cmdRechtsNeu.Size = New System.Drawing.Size(36, 29)
            cmdRechtsNeu.Location = New System.Drawing.Point(12 + 60, 250)

            cmdHinzu.Size = New System.Drawing.Size(36, 29)
            cmdHinzu.Location = New System.Drawing.Point(12 + 2 * 60, 250)

            cmdLöschen.Size = New System.Drawing.Size(36, 29)
            cmdLöschen.Location = New System.Drawing.Point(12 + 3 * 60, 250)

            cmbNeupunktArt_Dummy.ItemWidth = -1
            cmbNeupunktArt.ItemWidth = -1
            txtPNR_N.ItemWidth = -1
            txtRadius2.NewLine = True
            txtRadius2.LabelWidth = txtRadius1.LabelWidth
            txtRadius2.LabelAlignment = txtRadius1.LabelAlignment
            txtSY.LabelWidth = 35
            txtSY.ItemWidth = 110
            txtGST.LabelWidth = 35
            txtGST.ItemWidth = 110
            txtKST.LabelWidth = 35
            txtKST.ItemWidth = 110
            txtABM.LabelWidth = 40
            txtDES.LabelWidth = 40
            cmbOA.LabelWidth = 40

            Item2.Height += 4
            Item12.Height += 4
            Item5.Height += 4
        End If

    End Sub

    ''' <summary>
    ''' Creates and saves a new calculation only when none exists yet and MeßstapelIndex is
    ''' positive. Otherwise _Berechnung_zum_Bearbeiten stays Nothing.
    ''' </summary>
    Private Sub Berechnung_Anlegen()
        If _Berechnung_zum_Bearbeiten Is Nothing Then
            If Not MeßstapelIndex <= 0 Then
                _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Bogenschnitt)
                _Berechnung_zum_Bearbeiten.Speichern()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes both reference point numbers into the start-values step. An existing step is reused,
    ''' so repeated calls work on the same object.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()
        If _Berechnung_zum_Bearbeiten Is Nothing Then
            Berechnung_Anlegen()
        End If

        ' When a step was loaded or saved earlier, it is reused; otherwise a new one is created
        ' under the current calculation's ID.
        Dim tmpBerechnungsschritt As Berechnungsschritt = _Berechnung_Ausgangswerte
        If _Berechnung_Ausgangswerte Is Nothing Then
            tmpBerechnungsschritt = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt_Ausgangswerte)
        End If

        If _Punkt(0) IsNot Nothing Then
            tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, _Punkt(0).Punktnummer)
            tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_1.Tag)
        Else
            tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, "0")
        End If

        If _Punkt(1) IsNot Nothing Then
            tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, _Punkt(1).Punktnummer)
            tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, txtPNR_2.Tag)
        Else
            tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, "0")
        End If

        tmpBerechnungsschritt.Speichern(Nothing)
        _Berechnung_Ausgangswerte = tmpBerechnungsschritt
    End Sub

    ''' <summary>
    ''' Saves the new point at Position_aktuell as its own step. The calculation and the
    ''' start-values step are created first if missing, because the step needs the calculation's ID.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()
        Dim tmpBerechnungsschritt As Berechnungsschritt

        If _Berechnung_zum_Bearbeiten Is Nothing Then
            Berechnung_Anlegen()
        End If

        If _Berechnung_Ausgangswerte Is Nothing Then
            Berechnung_Ausgangswerte_Speichern()
        End If

        Dim NP As Neupunkt = _Neupunkte(Position_aktuell)

        tmpBerechnungsschritt = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt)
        ' With the stored ID, or -1 for a point not saved before, so an already saved point is
        ' written to the same step.
        tmpBerechnungsschritt.ID = NP.Berechnungsschritt_ID

        ' Each save stamps the step with the current time.
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Now())
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, NP.Punktcode)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, NP.PNR)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1, NP.Radius1)

        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius2, NP.Radius2)

        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, NP.ABM)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, NP.DES)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, NP.GST)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, NP.KST)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, NP.OA)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, NP.SY)

        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, NP.X)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, NP.Y)
        tmpBerechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, NP.Z)

        tmpBerechnungsschritt.Speichern(Nothing)

        ' Writes the saved step's ID back to the list entry, so the next save of this point
        ' carries the same ID.
        _Neupunkte(Position_aktuell).Berechnungsschritt_ID = tmpBerechnungsschritt.ID

        tmpBerechnungsschritt.Speichern(Nothing)

    End Sub

    ''' <summary>
    ''' Always saves the current point's step. Only outside edit mode, and only for points coded
    ''' Neubestimmung, is the point also pushed to the global point store. Control and ignored
    ''' points never reach it.
    ''' </summary>
    Private Sub Punkt_im_Punktspeicher_speichern(ByVal NP As Neupunkt)

        Berechnung_zu_aktuellem_Punkt_Speichern()

        If Not _Bearbeiten_Modus Then
            Select Case NP.Punktcode
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    Dim tmpPunkt = Neupunkt_zu_MideVoPunkt(NP)

                    Funktionen.Punkt_Global_aktualisieren(tmpPunkt, False, False, -1)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Number, point code and both radii are always compared. The attributes and the X, Y, Z
    ''' coordinates count only when nur_Koordinatenrelevante_Daten_prüfen is False. For example, if
    ''' only X differs and the flag is True, the result is False. The object type is compared by its
    ''' combobox index.
    ''' </summary>
    Private Shared Function wurde_aktueller_Punkt_geändert(ByVal NP_alt As Neupunkt, ByVal NP_neu As Neupunkt, ByVal nur_Koordinatenrelevante_Daten_prüfen As Boolean) As Boolean
        If (nur_Koordinatenrelevante_Daten_prüfen = False _
                AndAlso (NP_alt.ABM <> NP_neu.ABM _
                OrElse NP_alt.DES <> NP_neu.DES _
                OrElse NP_alt.GST <> NP_neu.GST _
                OrElse NP_alt.KST <> NP_neu.KST _
                OrElse NP_alt.OA_SelectedIndex <> NP_neu.OA_SelectedIndex _
                OrElse NP_alt.SY <> NP_neu.SY _
                OrElse NP_alt.X <> NP_neu.X _
                OrElse NP_alt.Y <> NP_neu.Y _
                OrElse NP_alt.Z <> NP_neu.Z)) _
                OrElse NP_alt.PNR <> NP_neu.PNR _
                OrElse NP_alt.Punktcode <> NP_neu.Punktcode _
                OrElse NP_alt.Radius1 <> NP_neu.Radius1 _
                OrElse NP_alt.Radius2 <> NP_neu.Radius2 _
                Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Set when either reference point number changes, and cleared after loaded start values are
    ''' applied.
    ''' </summary>
    Private _Seite1_dirty As Boolean = False
    Private Sub Seite1_dirty() Handles _
             txtPNR_2.Changed, txtPNR_1.Changed
        _Seite1_dirty = True
    End Sub

    ''' <summary>
    ''' Redraw is suspended for the whole loop. The displayed point is first written back to the
    ''' list, then each Neubestimmung point is shown, computed and written back in turn. Afterwards
    ''' Position_aktuell stays on the last Neubestimmung point.
    ''' </summary>
    Private Sub Punkte_neu_berechnen()
        'Berechne alle vorhandenen Punkt neu
        DetailView1.SuspendRedraw()
        If _Neupunkte.Count > 0 Then
            Cursor_Waitcursor()

            ' Writing back first keeps unsaved edits of the displayed point, because the loop
            ' below replaces the display.
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

            For item1 As Integer = 0 To _Neupunkte.Count - 1
                Select Case _Neupunkte(item1).Punktcode
                    Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                        Position_aktuell = item1
                        Aktuellen_Neupunkt_anzeigen()
                        Berechnen()
                        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
                End Select
            Next
            Cursor_Default()
        End If
        DetailView1.ResumeRedraw()
    End Sub

    ''' <summary>
    ''' The coordinate label is hidden while the selected point code is Ignorieren.
    ''' </summary>
    Private Sub cmbNeupunktArt_Changed(sender As Object, e As ItemEventArgs) Handles cmbNeupunktArt.Changed
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
            lbYX.Visible = False
        Else
            lbYX.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Passes the point matrix every point number in the calculation: the two reference points,
    ''' then each new point with a real number. Entries that are Nothing, "" or "0" are skipped. It
    ''' also passes one line between the reference points, with both radii as values.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren()
        Dim PNRs As New List(Of String)
        Dim Punkte As New List(Of PNR_und_Punktcode)
        PNRs.Add(txtPNR_1.Text)
        PNRs.Add(txtPNR_2.Text)
        If _Neupunkte.Count > 0 Then
            For i As Integer = 0 To _Neupunkte.Count - 1
                If Not _Neupunkte(i).PNR Is Nothing AndAlso _Neupunkte(i).PNR <> "" AndAlso _Neupunkte(i).PNR <> "0" Then
                    PNRs.Add(_Neupunkte(i).PNR)
                    Punkte.Add(New PNR_und_Punktcode(_Neupunkte(i).PNR, _Neupunkte(i).Punktcode))
                End If
            Next
        End If

        ' Creates the point matrix form lazily and keeps it for later calls.
        If myfrmPunktmatrix Is Nothing Then
            myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If

        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(PNRs)

        Dim Werte As New List(Of Object)
        Werte.Add(txtRadius1.Value)
        Werte.Add(txtRadius2.Value)

        Dim Linien As New List(Of Punktmatrix.Linie)
        Linien.Add(New Punktmatrix.Linie(txtPNR_1.Text, txtPNR_2.Text, "", "", "", "", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(Linien, Berechnung.Typdefinitionen.Bogenschnitt, Werte)
        myfrmPunktmatrix.Berechungszoom_initialisiere_Punktcodes(Punkte)
    End Sub

    ''' <summary>
    ''' Clicking any of the three header labels toggles Speichern_aktiv.
    ''' </summary>
    Private Sub HeaderNeupunkte_LabelClicked(sender As Object, e As ItemEventArgs) Handles HeaderNeupunkte.LabelClicked, HeaderTitel.LabelClicked, HeaderTitel2.LabelClicked
        Speichern_aktiv = Not Speichern_aktiv
    End Sub

    ''' <summary>
    ''' Selects the whole text on entry, so typing replaces the point number instead of appending to
    ''' it.
    ''' </summary>
    Private Sub txtPNR_GotFocus(sender As Object, e As ItemEventArgs) Handles txtPNR_N.GotFocus, txtPNR_2.GotFocus, txtPNR_1.GotFocus

        Dim txt As ItemTextBox = sender

        If txt.Text IsNot Nothing AndAlso txt.Text <> "" Then
            txt.SelectionStart = 0
            txt.SelectionLength = txt.Text.Length
        End If
    End Sub

    Private _Neupunkt_Anzeige_wird_aufgebaut As Boolean = False
    ''' <summary>
    ''' With Alt held on any navigation button, the pressed key, as a lowercase character, selects a
    ''' DetailView tab.
    ''' </summary>
    Private Sub cmdOK_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdLöschen.KeyDown, cmdLinksNeu.KeyDown, cmdRechtsNeu.KeyDown, cmdHinzu.KeyDown
        If e.Alt Then
            e.Handled = True

            Dim userinput As String = ChrW(e.KeyValue).ToString.ToLower
            Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, userinput)
        End If
    End Sub

    Private _Berechnung_Läuft As Boolean = False
    Private _Wechsle_zu_Neupunkt_Button_geklickt As Boolean = False
    ''' <summary>
    ''' The dialog works with 1-based positions, so the current index is passed +1 and the result is
    ''' reduced by 1. For example, choosing entry 3 shows _Neupunkte(2).
    ''' </summary>
    Private Sub cmdNeupunktposition_Clicked(sender As Object, e As ItemEventArgs) Handles cmdNeupunktposition.Clicked
        ' Refreshes the DetailView values before the dialog reads the current point from the
        ' controls.
        Aktualisiere_Detailview_Werte(True)

        Dim NeuePos As Integer
        NeuePos = Messwerte_Punktnavigation_Dialog(Position_aktuell + 1, _Neupunkte.Count, Punkte_in_aktueller_Berechnung, True)

        ' Switches only when another point was chosen, writing the displayed point back first so
        ' its edits are kept.
        If NeuePos <> Position_aktuell + 1 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
            Position_aktuell = NeuePos - 1
            Aktuellen_Neupunkt_anzeigen()
        End If
        cmdHinzu.Focus()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds one entry per new point, with a 1-based index and a point-code label. The current
    ''' point is read from the on-screen controls, which may be newer than its list entry.
    ''' </summary>
    Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Punkte_in_aktueller_Berechnung = New List(Of ctrlPunktnavigation.PNR_Suche_Daten)

        Dim PNR_Suchdaten As ctrlPunktnavigation.PNR_Suche_Daten
        If _Neupunkte.Count > 0 Then
            For i As Integer = 0 To _Neupunkte.Count - 1
                PNR_Suchdaten = New ctrlPunktnavigation.PNR_Suche_Daten
                PNR_Suchdaten.PNR = If(i = Position_aktuell, txtPNR_N.Text, _Neupunkte(i).PNR) 'PNR ist bei aktuellem Punkt aus Detailview zu lesen. bei anderen Punkten aus _neupunkte-Liste
                PNR_Suchdaten.Index = i + 1
                Select Case If(i = Position_aktuell, Punktcode_in_Combobox(), _Neupunkte(i).Punktcode)
                    Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                        PNR_Suchdaten.Punktcode = "Neubestimmung"
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        PNR_Suchdaten.Punktcode = "Ignorieren"
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        PNR_Suchdaten.Punktcode = "Kontrolle"
                End Select

                Punkte_in_aktueller_Berechnung.Add(PNR_Suchdaten)
            Next
        End If
    End Function

    ''' <summary>
    ''' The combobox order depends on Parameter.Punktcode_Kontrollpunkt_anbieten. When it is on,
    ''' index 0 is Neubestimmung, 1 is Kontrollpunkt and 2 is Ignorieren. When it is off, index 0 is
    ''' Neubestimmung and 1 is Ignorieren. Any other index reads as Neubestimmung.
    ''' </summary>
    Private Property Punktcode_in_Combobox() As Berechnungsschritt.mögliche_Punktcodes
        Get
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Case 2
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            Else
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If


        End Get
        Set(value As Berechnungsschritt.mögliche_Punktcodes)
            ' When the control-point option is off, setting Kontrollpunkt falls to the Case Else
            ' and selects index 0, so it reads back as Neubestimmung.
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 2
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select

            Else
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select

            End If
        End Set
    End Property

    Private Sub Seite1_dirty(sender As Object, e As ItemEventArgs)

    End Sub

    ''' <summary>
    ''' For a new calculation only, the first reference point field is cleared and focused so input
    ''' starts there. In edit mode, focus is left as Initialisiere_Berechnung set it.
    ''' </summary>
    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _Bearbeiten_Modus = False Then
            txtPNR_1.Text = String.Empty
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()
        End If
    End Sub
End Class
