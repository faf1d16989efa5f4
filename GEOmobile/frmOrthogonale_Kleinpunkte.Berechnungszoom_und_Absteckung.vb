' Edits a stored orthogonal detail-point calculation and handles staking out single points. The
' choice of point type decides which attribute fields can be edited and how the current point is
' recomputed. Initialisiere_Berechnung reads the stored calculation steps from the database into
' _Neupunkte and picks one entry as current through Position_aktuell. The "Berechnungszoom" hands
' the start point, end point, measures and new point numbers to a point-matrix dialog, from which
' one point can be picked. On closing, changed start values are saved and, outside edit mode, a
' calculation that has no stored points can be deleted.
Imports System.ComponentModel
Imports MideVo_Controls

Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

#Region "Berechnungszoom"
  ''' <summary>
  ''' For Absteckung the attribute fields are locked and the point-number change handler runs
  ''' instead of Berechnen(False). The existing-number check runs after either branch, so it sees
  ''' the updated state.
  ''' </summary>
  Private Sub cmbNeupunktArt_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbNeupunktArt.Changed
    Dim f As Boolean
    ' f is False only for Absteckung; every other code, Ignorieren included, keeps the fields
    ' editable.
    Select Case Punktcode_in_Combobox
      Case Berechnungsschritt.mögliche_Punktcodes.Absteckung
        f = False
      Case Else
        f = True
    End Select

    txtLinie.Enabled = f
    txtLinie_seitl.Enabled = f
    txtSY.Enabled = f
    txtABM.Enabled = f
    txtDES.Enabled = f
    txtGST.Enabled = f
    txtKST.Enabled = f
    cmbOA.Enabled = f

    ' Coordinates are hidden only for Ignorieren, so Absteckung still shows X and Y.
    Select Case Punktcode_in_Combobox
      Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
        txtX.Visible = False
        txtY.Visible = False
      Case Else
        txtX.Visible = True
        txtY.Visible = True
    End Select


    If Not f Then
      ' The handler is called directly with Nothing as its event arguments.
      txtPNR_N_Changed(txtPNR_N, Nothing)
    Else
      Berechnen(False)
    End If


    Neupunktnummer_vorhanden_prüfen()


  End Sub


  Private Sub txtXY_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtY.Clicked, txtY.LabelClicked, txtX.Clicked, txtX.LabelClicked
    ' Shows the values stored in the list entry at _Position_aktuell, not what the text boxes
    ' currently show.
    Messagebox_mit_Standardbuttons_anzeigen("X: " & _Neupunkte(_Position_aktuell).X & Environment.NewLine & "Y: " & _Neupunkte(_Position_aktuell).Y & Environment.NewLine & "Z: " & _Neupunkte(_Position_aktuell).Z, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

  End Sub
  ''' <summary>
  ''' Ausgangswerte always starts with the start and end point numbers, followed by the new point
  ''' numbers. Neupunktnummern holds only the new points, paired with their codes, so its indices
  ''' are two lower. Example: new PNRs "101", "", "0", "102" give Ausgangswerte [A, E, "101", "102"]
  ''' and two entries in Neupunktnummern.
  ''' </summary>
  Public Sub Berechnungszoom_initialisieren()
    Dim Ausgangswerte As New List(Of String)
    Dim Neupunktnummern As New List(Of PNR_und_Punktcode)

    Ausgangswerte.Add(txtPNR_A.Text)
    Ausgangswerte.Add(txtPNR_E.Text)

    For i As Integer = 0 To _Neupunkte.Count - 1
      ' Entries with no number, an empty number or "0" are left out of both lists.
      If (Not _Neupunkte(i).PNR Is Nothing) Then
        If _Neupunkte(i).PNR <> "" Then
          If _Neupunkte(i).PNR <> "0" Then
            Ausgangswerte.Add(_Neupunkte(i).PNR)
            Neupunktnummern.Add(New PNR_und_Punktcode(_Neupunkte(i).PNR, _Neupunkte(i).Punktcode))
          End If
        End If
      End If
    Next

    ' The matrix form is created only when the field holds none, so an existing instance is
    ' reused.
    If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
    myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(Ausgangswerte)

    ' The matrix receives the measures by position: A lateral, A, E lateral, E. Changing this
    ' order changes their meaning.
    Dim myAusgangsmaße As New List(Of Object)
    myAusgangsmaße.Add(txtMass_A_seitl.Value)
    myAusgangsmaße.Add(txtMass_A.Value)
    myAusgangsmaße.Add(txtMass_E_seitl.Value)
    myAusgangsmaße.Add(txtMass_E.Value)


    Dim str_Verbindungslinien As New List(Of Punktmatrix.Linie)
    ' Exactly one connecting line is passed, from the start to the end point, labelled "A" and "E"
    ' and coded as Neubestimmung.
    str_Verbindungslinien.Add(New Punktmatrix.Linie(txtPNR_A.Text, txtPNR_E.Text, "", "", "A", "E", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
    myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(str_Verbindungslinien,
                                                          Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung,
                                                          myAusgangsmaße)

    myfrmPunktmatrix.Berechungszoom_initialisiere_Punktcodes(Neupunktnummern)




  End Sub
  ''' <summary>
  ''' Opens the point matrix as a point picker and copies the chosen point number into the new point
  ''' field.
  ''' </summary>
  Private Sub cmdPNR_N_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_N.Clicked

    Form_Dispose_x86(myfrmPunktmatrix)

    If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
    ' _Verarbeite_Tastendruck is True only while the modal dialog is open.
    _Verarbeite_Tastendruck = True
    myfrmPunktmatrix.ReInit(Punkte, 1, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)

    ' The zoom data is handed over after ReInit and before the dialog is shown modally.
    Berechnungszoom_initialisieren()
    myfrmPunktmatrix.ShowDialog()
    _Verarbeite_Tastendruck = False

    Dim Gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt)

    Gewählte_Punkte = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

    ' Only a single selection is applied. With no pick or several picks the field keeps its text.
    ' The Tag stores whether the chosen point is an old point.
    If Gewählte_Punkte.Count = 1 Then
      txtPNR_N.Text = Gewählte_Punkte.Item(0).eg.Punktnummer : txtPNR_N.Tag = Gewählte_Punkte.Item(0).ist_Altpunkt
    End If

    Me.DetailView1.SelectedItem = Me.txtPNR_N
    Me.txtPNR_N.SetFocus()
  End Sub
#End Region
  ''' <summary>
  ''' Switches the form into edit mode and rebuilds _Neupunkte from the stored steps. Start values
  ''' fill page 1, and each detail-point step becomes a list entry. Staking-out steps are also
  ''' shown, computed and written back as they are read.
  ''' </summary>
  Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, Optional ByVal springe_zu_PNR As String = "")
    Dim i As Integer

    Cursor_Waitcursor()
    _Bearbeiten_Modus = True
    _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
    Me.DetailView1.BackgroundImage = Image_Korrekturmodus

    Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung, 1)
    Leeren(True, 0)

    _Neupunkte.Clear()

    ' Ausgangswerte einlesen
    Dim Berechnungsliste As List(Of Berechnungsschritt)
    ' Each step type is handled separately. Step types other than the three tested here are
    ' ignored.
    Berechnungsliste = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
    If Berechnungsliste.Count > 0 Then
      For i = 0 To Berechnungsliste.Count - 1
        If Berechnungsliste(i).Typ = Berechnungsschritt.Typdefinitionen_BS.orthogonale_Ausgangswerte Then
          txtPNR_A.Text = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
          txtPNR_A.Tag = Berechnungsliste(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
          ' After the lost-focus call, the stored number is written into the field again, so the
          ' stored value is what stays there.
          txtPNR_A.OnLostFocus(Me.txtPNR_A, New Renvaren.Controls.DetailView.ItemEventArgs)
          txtPNR_A.Text = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
          txtPNR_E.Text = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
          txtPNR_E.Tag = Berechnungsliste(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt)
          txtPNR_E.OnLostFocus(Me.txtPNR_E, New Renvaren.Controls.DetailView.ItemEventArgs)

          txtPNR_E.Text = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)


          txtMass_A.Value = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.AMass)
          txtMass_A_seitl.Value = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.AMass_seitlich)
          txtMass_E.Value = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.EMass)
          txtMass_E_seitl.Value = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.EMass_seitlich)
          _Berechnung_Ausgangswerte = Berechnungsliste(i)
          ' The flag is reset after the fields are filled, so loading alone does not count as a
          ' page-1 change that closing would save.
          _Seite1_dirty = False


        ElseIf Berechnungsliste(i).Typ = Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung Then
          Dim temp As New Neupunkt

          ' CInt and CDbl throw if the stored value is not numeric.
          temp.Punktcode = CInt(Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))
          temp.PNR = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
          temp.Absteckung_ALT_Punkt = Berechnungsliste(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
          temp.ABM = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
          temp.DES = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
          temp.GST = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
          temp.KST = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
          temp.Linie = CDbl(Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie))
          temp.OA = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
          temp.OA_SelectedIndex = Global.NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(temp.OA)
          temp.seitlich = CDbl(Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich))
          temp.SY = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
          temp.Berechnungsschritt_ID = Berechnungsliste(i).ID

          _Neupunkte.Add(temp)

        ElseIf Berechnungsliste(i).Typ = Berechnungsschritt.Typdefinitionen_BS.orthogonale_Absteckung Then
          Dim temp As New Neupunkt

          temp.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Absteckung
          temp.PNR = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
          temp.Absteckung_ALT_Punkt = Berechnungsliste(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
          temp.ABM = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
          temp.DES = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
          temp.GST = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
          temp.KST = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
          temp.Linie = CDbl(Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie))
          temp.OA = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
          temp.OA_SelectedIndex = Global.NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(temp.OA)
          temp.seitlich = CDbl(Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich))
          temp.SY = Berechnungsliste(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
          temp.Berechnungsschritt_ID = Berechnungsliste(i).ID

          _Neupunkte.Add(temp)
          ' Making the new entry current means the display, calculation and write-back below act
          ' on this point.
          Position_aktuell = _Neupunkte.Count - 1
          Aktuellen_Neupunkt_anzeigen()
          Me.txtPNR_N.OnChanged(Me.txtPNR_N, New Renvaren.Controls.DetailView.ItemEventArgs)
          Berechnen(False)
          Angezeigten_Neupunkt_in_Liste_aktualisieren(True, False)

        End If
      Next
    End If

    ' The last point becomes current unless springe_zu_PNR matches a point number, in which case
    ' the first match is used. With no match, the last point stays current.
    If _Neupunkte.Count > 0 Then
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
      ' An empty Neupunkt is added when nothing was loaded, so that a current entry always exists.
      _Neupunkte.Add(New Neupunkt)
      Position_aktuell = 0
    End If

    ' _txtPNR_LostFocus_läuft is True only while the current point is displayed and calculated
    ' here.
    _txtPNR_LostFocus_läuft = True
    Aktuellen_Neupunkt_anzeigen()

    Berechnen(False)

    ' Focus goes to the first unresolved start or end point. Only when both are known does the
    ' form switch to page 1 and focus cmdHinzu.
    If _Punkt_A Is Nothing OrElse _Punkt_E Is Nothing Then
      If _Punkt_A Is Nothing Then
        Me.DetailView1.SelectedItem = Me.txtPNR_A
      Else
        Me.DetailView1.SelectedItem = Me.txtPNR_E
      End If

    Else
      Me.DetailView1.CurrentPageIndex = 1
      cmdHinzu.Focus()
    End If
    _txtPNR_LostFocus_läuft = False
    Cursor_Default()
  End Sub

  ''' <summary>
  ''' Saves changed start values and, outside edit mode, recomputes the Neubestimmung points. It
  ''' then writes the displayed point back and resets the edit state.
  ''' </summary>
  Private Sub frmOrthogonale_Kleinpunkte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


    If _Seite1_dirty Then
      Berechnung_Ausgangswerte_Speichern()
      If Not _Bearbeiten_Modus Then
        Punkte_neu_berechnen()
      End If
    End If

    Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

    ' Initialisiere_Berechnung sets _Bearbeiten_Modus, so this deletion can only happen for a
    ' calculation that was not opened for editing.
    If Not _Bearbeiten_Modus Then
      If Not _Berechnung_zum_Bearbeiten Is Nothing Then
        Dim löschen As Boolean = False
        If (Speichern_aktiv) Then
          ' The calculation is deleted when saving is off, when there are no points, or when its
          ' single point has Berechnungsschritt_ID -1. Example: one point with ID -1 is deleted,
          ' but two points are kept whatever their IDs.
          If _Neupunkte.Count = 1 Then
            If _Neupunkte(Position_aktuell).Berechnungsschritt_ID = -1 Then
              löschen = True
            End If
          ElseIf _Neupunkte.Count = 0 Then
            löschen = True
          End If
        Else
          löschen = True
        End If
        If löschen Then
          _Berechnung_zum_Bearbeiten.Löschen()
        End If

      End If
    End If

    _Berechnung_zum_Bearbeiten = Nothing
    _Berechnung_Ausgangswerte = Nothing
    _Bearbeiten_Modus = False
    Me.DetailView1.BackgroundImage = Nothing
  End Sub
  ''' <summary>
  ''' Any change to the start or end number or to the four measures marks page 1 as changed for the
  ''' save on closing.
  ''' </summary>
  Private Sub Seite1_dirty() Handles txtPNR_A.Changed, txtPNR_E.Changed, _
            txtMass_A_seitl.Changed, txtMass_E_seitl.Changed, txtMass_E.Changed, _
            txtMass_A.Changed
    _Seite1_dirty = True
  End Sub

  ''' <summary>
  ''' Recomputes every Neubestimmung point in list order: each one is made current, displayed,
  ''' calculated and written back. Points with other codes are untouched. Position_aktuell ends on
  ''' the last Neubestimmung point, if there is one.
  ''' </summary>
  Private Sub Punkte_neu_berechnen()
    Dim p_code As Berechnungsschritt.mögliche_Punktcodes
    Dim i As Integer
    Me.DetailView1.SuspendRedraw()
    If _Neupunkte.Count > 0 Then
      Cursor_Waitcursor()
      ' The displayed point is written back first, so edits to it are not lost when other entries
      ' become current.
      Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
      For i = 0 To _Neupunkte.Count - 1
        p_code = _Neupunkte(i).Punktcode

        Select Case p_code
          Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
            Position_aktuell = i
            Aktuellen_Neupunkt_anzeigen()
            Berechnen(False)

            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)


        End Select

      Next i
      Cursor_Default()
    End If
    ' ResumeRedraw sits outside the If, so it always pairs with SuspendRedraw, even for an empty
    ' list.
    Me.DetailView1.ResumeRedraw()
  End Sub

  ''' <summary>
  ''' Alt plus a key switches the DetailView tab by the key's lowercase character. Handled keeps the
  ''' button from processing that key itself.
  ''' </summary>
  Private Sub cmdOK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdLinksNeu.KeyDown, cmdRechtsNeu.KeyDown, cmdHinzu.KeyDown, cmdLöschen.KeyDown
    If e.Alt Then
      e.Handled = True
      Dim c As String = ChrW(e.KeyValue).ToString.ToLower
      Detailview_Reiter_per_Tastendruck_wechseln(Me.DetailView1, c)
    End If
  End Sub

  Private Sub HeaderNeupunkte_LabelClicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderTitel.LabelClicked, HeaderTitel2.LabelClicked, HeaderNeupunkte.LabelClicked, HeaderAbsteckung.LabelClicked, HeaderAbsteckung2.LabelClicked
    ' Any of these header labels toggles Speichern_aktiv. When it is off, closing deletes a
    ' calculation that is not in edit mode.
    Speichern_aktiv = Not Speichern_aktiv

  End Sub

  ''' <summary>
  ''' Selects the whole number so typing replaces it. Empty or Nothing text is left alone.
  ''' </summary>
  Private Sub txtPNR_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_A.GotFocus, txtPNR_E.GotFocus, txtPNR_N.GotFocus
    Dim t As Renvaren.Controls.DetailView.ItemTextBox = CType(sender, Renvaren.Controls.DetailView.ItemTextBox)
    If Not t.Text Is Nothing AndAlso t.Text <> "" Then
      t.SelectionStart = 0
      t.SelectionLength = t.Text.Length
    End If

  End Sub

  Private Sub cmdNeupunktposition_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdNeupunktposition.Clicked
    Dim Index As Integer
    ' The detail-view values are taken over first, so the dialog lists the current edits.
    Aktualisiere_Detailview_Werte(True)
    Index = Messwerte_Punktnavigation_Dialog(Position_aktuell + 1, _Neupunkte.Count, Punkte_in_aktueller_Berechnung(), True)

    ' The dialog counts from 1. The current point is stored and replaced only when another
    ' position was chosen.
    If Index <> Position_aktuell + 1 Then
      Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
      ' -1 weil Position im Dialog ab 1 beginnt
      Position_aktuell = Index - 1
      Aktuellen_Neupunkt_anzeigen()
    End If
    Me.cmdHinzu.Focus()
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Builds the dialog's 1-based list. The current position uses the text box and combobox, because
  ''' those values may not yet be written to _Neupunkte. Codes other than the four listed leave
  ''' Punktcode unset.
  ''' </summary>
  Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
    Dim Punkteliste As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)
    For i As Integer = 0 To _Neupunkte.Count - 1
      Dim neu As New ctrlPunktnavigation.PNR_Suche_Daten

      If i = Position_aktuell Then
        neu.PNR = Me.txtPNR_N.Text
      Else
        neu.PNR = _Neupunkte(i).PNR
      End If
      neu.Index = i + 1

      Dim p_code As Berechnungsschritt.mögliche_Punktcodes
      If i = Position_aktuell Then
        p_code = Punktcode_in_Combobox
      Else
        p_code = _Neupunkte(i).Punktcode
      End If
      Select Case p_code
        Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
          neu.Punktcode = "Neubestimmung"
        Case Berechnungsschritt.mögliche_Punktcodes.Absteckung
          neu.Punktcode = "Absteckung"
        Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
          neu.Punktcode = "Ignorieren"
        Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
          neu.Punktcode = "Kontrolle"

      End Select

      Punkteliste.Add(neu)
    Next
    Return Punkteliste

  End Function

#Region "Absteckung"
  ''' <summary>
  ''' Entering page 2 clears the staking-out fields and copies the new point number into them. Only
  ''' a move from page 2 back to page 1 redisplays and recomputes the current point.
  ''' </summary>
  Private Sub DetailView1_PageChanging(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.PageChangeEventArgs) Handles DetailView1.PageChanging
    If e.NewPageIndex = 2 Then
      ' Absteckung
      Leeren(False, 3)
      Me.txtPNR_Absteckung.Text = Me.txtPNR_N.Text

    ElseIf e.NewPageIndex = 1 AndAlso e.OldPageIndex = 2 Then
      ' Neupunkte
      Aktuellen_Neupunkt_anzeigen()
      Berechnen(False)
    End If
  End Sub

  ''' <summary>
  ''' Looks up the staking-out point, unless its number is empty or "0", and fills its attributes.
  ''' The Tag chooses the old-point lookup rather than the one using the project's standard LST and
  ''' HST.
  ''' </summary>
  Private Sub txtPNR_Absteckung_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_Absteckung.LostFocus
    ' myPunkt starts as a new Punkt, so when no lookup runs the attributes below are taken from
    ' that fresh object.
    Dim myPunkt As New Punkt, myLage As New Lage, myHöhe As New Höhe
    If txtPNR_Absteckung.Text.ToString <> "0" AndAlso txtPNR_Absteckung.Text.ToString <> "" Then
      Punktnummerneingabe_prüfen_und_korrigieren(Me.txtPNR_Absteckung)
      Dim idx As Integer = -1
      myPunkt = Ermittle_Punkt_zu_PNR(txtPNR_Absteckung.Text, idx)
    End If

    If myPunkt IsNot Nothing Then
      If myPunkt.Punktnummer <> "" Then
        If Not txtPNR_Absteckung.Tag Then
          Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(myPunkt, myLage, myHöhe, Parameter.LST, Parameter.HST, True, True, True)
        Else
          Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(myPunkt, myLage, myHöhe, "", "", True, True, True)
        End If
        ' If no Lage is found, the user is warned, the point's first Lage is used if it has any,
        ' and the number is reset to "0" with focus back on the field.
        If myLage Is Nothing Then
          Messagebox_mit_Standardbuttons_anzeigen("Der Punkt '" & txtPNR_Absteckung.Text & "' hat weder eine Lage mit " & Environment.NewLine & "dem Standard-LST des Projekts, noch mit einem der optionalen LSTs!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
          If myPunkt.Lagen.Count > 0 Then myLage = myPunkt.Lagen(0) Else myLage = Nothing
          txtPNR_Absteckung.Value = "0" : Me.DetailView1.SelectedItem = Me.txtPNR_Absteckung : txtPNR_Absteckung.SetFocus()
        End If
      End If

      Me.txtABM_Absteckung.Text = myPunkt.ALKIS_Abmarkung : Me.txtSY_Absteckung.Text = myPunkt.Symbolcode
      Dim Index As Integer = Global.NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(myPunkt.ALKIS_Objektart)

      ' If the Objektart index lies outside cmbOA's items, the raw Objektart is shown instead.
      Try
        Me.txtOA_Absteckung.Text = CStr(Me.cmbOA.Items(Index))
      Catch ex As Exception
        Me.txtOA_Absteckung.Text = myPunkt.ALKIS_Objektart
      End Try
    Else
      txtABM_Absteckung.Text = "" : Me.txtSY_Absteckung.Text = "" : Me.txtOA_Absteckung.Text = ""
    End If

    If myLage IsNot Nothing Then
      Me.txtDES_Absteckung.Text = myLage.ALKIS_Description
      Me.txtGST_Absteckung.Text = myLage.ALKIS_Genauigkeitsstufe
      Me.txtKST_Absteckung.Text = myLage.ALKIS_Koordinatenstatus

      Dim gstFarbe As Color = Farbe_zu_GST(myLage.ALKIS_Genauigkeitsstufe)
      ' An empty colour from the lookup means no highlight, so the background becomes transparent.
      If gstFarbe.IsEmpty Then
        Me.txtGST_Absteckung.TextBackColor = Color.Transparent
      Else
        Me.txtGST_Absteckung.TextBackColor = gstFarbe
      End If
      Dim desFarbe As Color = Farbe_zu_DES(myLage.ALKIS_Description)
      If desFarbe.IsEmpty Then
        Me.txtDES_Absteckung.TextBackColor = Color.Transparent
      Else
        Me.txtDES_Absteckung.TextBackColor = desFarbe
      End If
      ' The X colour marks an old or new Lage, and Y always copies it.
      If myLage.ist_Alt_Lage Then
        txtX_Absteckung.TextForeColor = Farbe_Koordinaten_ALT
      Else
        txtX_Absteckung.TextForeColor = Farbe_Koordinaten_NEU
      End If
      txtY_Absteckung.TextForeColor = txtX_Absteckung.TextForeColor

    Else
      Me.txtDES_Absteckung.Text = ""
      Me.txtGST_Absteckung.Text = ""
      Me.txtGST_Absteckung.TextBackColor = Color.Transparent
      Me.txtDES_Absteckung.TextBackColor = Color.Transparent
      Me.txtKST_Absteckung.Text = ""
      txtX_Absteckung.TextForeColor = Farbe_Koordinaten_NEU
      txtY_Absteckung.TextForeColor = txtX_Absteckung.TextForeColor
    End If

    ' The line and lateral measures are reset to 0 before Berechnen(True) runs for the staking-out
    ' page.
    Me.txtLinie_Absteckung.Value = 0 : Me.txtLinie_seitl_Absteckung.Value = 0
    Berechnen(True)

    ' The "not present" marker is hidden when no number is entered. Otherwise it shows when either
    ' the point or its Lage is missing.
    If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Text.Trim = "" OrElse txtPNR_Absteckung.Text = "0" Then
      Me.ItmAbsteckung_nicht_vorhanden.Visible = False
    Else
      Me.ItmAbsteckung_nicht_vorhanden.Visible = (myPunkt Is Nothing OrElse myLage Is Nothing)
    End If
  End Sub

  Private Sub cmdAbsteckung_Abbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbsteckung_Abbrechen.Click
    ' Cancelling staking out only moves focus back to the line field on the new-point page.
    Me.txtLinie.SetFocus()
  End Sub

  Private Sub cmdAbsteckung_Übernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbsteckung_Übernehmen.Click
    ' Accepting hands the current staking-out result to
    ' Aktuelle_Absteckung_zu_Zielpunkten_übertragen.
    Aktuelle_Absteckung_zu_Zielpunkten_übertragen()
  End Sub

#End Region

End Class
