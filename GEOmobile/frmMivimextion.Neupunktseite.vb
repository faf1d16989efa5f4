' Runs the new-point page of the mivimextion form. A list `_Neupunkte` holds one Neupunkt per
' entry, and `Position_aktuell` selects the entry whose values the detail-view controls show. The
' navigation, add and delete handlers first write the shown fields back with
' `Angezeigten_Neupunkt_in_Liste_aktualisieren` and then load another entry with
' `Aktuellen_Neupunkt_anzeigen`, so these two calls must stay paired around every position change.
' Writing back recomputes coordinates, compares the result with the previous entry and, on a
' change, stores each point number of the entry inside a database transaction. A selection-helper
' window fills the ABM, OA, SY, GST, KST and DES fields and is recreated after each close.
Imports System.Math
Imports NorbeTia.Formeln
Imports NorbeTia.Formeln.Formeln_Trafo_Affinität2d
Imports NorbeTia.Formeln.Funktionen_Statistik_und_Ausgleichung

Partial Public Class frmMivimextion
  Inherits GeoInt_Controls.Form

#Region "Neupunktseite"

  ''' <summary>
  ''' Shows how many point numbers the "von PNR"/"bis PNR" range yields, but only in group mode
  ''' (index 1) with both ends filled. The range is expanded into a number list only when either end
  ''' differs from the cached ends; otherwise the cached count is reused.
  ''' </summary>
  Private Sub Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren()


    Try

      ' The labels are hidden first, so they stay hidden in portrait layout, for polar
      ' mivimextions, for incomplete ranges and after an error.
      itmAnzahlPunkte1.Visible = False
      itmAnzahlPunkte2.Visible = False

      If Ist_Hochformat_Bildschirm() Then Exit Sub
      If _Polarpunkt_Mivimextion Then Exit Sub

      'Mehrfachauswahl angeklickt
      If cmbEinzel_oder_Gruppe.SelectedIndex = 1 Then

        If Not String.IsNullOrEmpty(txtPNR_alt.Value) AndAlso
           Not String.IsNullOrEmpty(txtPNR_neu.Value) Then

          If Not txtPNR_alt.Value = _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_PNR_ALT OrElse
            Not txtPNR_neu.Value = _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_PNR_NEU Then

            _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_Anzahl =
              Funktionen.Nummernliste_anhand_Bereich(txtPNR_alt.Value, txtPNR_neu.Value, True, Nothing, False).Count

          End If

          ' Singular and plural are chosen from the count, e.g. 1 gives "1 Punkt" and 5 gives "5
          ' Punkte".
          itmAnzahlPunkte1.Text = _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_Anzahl &
                                  If(_Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_Anzahl = 1, " Punkt", " Punkte")

          itmAnzahlPunkte1.Visible = True
          itmAnzahlPunkte2.Visible = True

        End If

      End If

    Catch ex As Exception
      Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Ermittlung der Punkte im Mivimextions-PNR-Bereich.", False)
    End Try

  End Sub

  ''' <summary>
  ''' Copies the list entry at `Position_aktuell` into the controls. Nothing happens if the position
  ''' lies past the end of the list or the entry is Nothing.
  ''' </summary>
  Private Sub Aktuellen_Neupunkt_anzeigen()


    If _Neupunkte.Count - 1 >= Position_aktuell AndAlso
     _Neupunkte(Position_aktuell) IsNot Nothing Then

      With _Neupunkte(Position_aktuell)

        cmbEinzel_oder_Gruppe.SelectedIndex = .Einzel_oder_Gruppe_SelectedIndex
        Punktcode_in_Combobox = .Punktcode

        txtPNR_alt.Value = .PNR_alt
        txtPNR_neu.Value = .PNR_neu

        ' Empty strings become Nothing so the fields appear blank instead of holding an empty
        ' value.
        txtNeupunkt_SY.Value = If(.SY = "", Nothing, .SY)

        txtNeupunkt_ABM.Value = If(.ABM = "", Nothing, .ABM)
        txtNeupunkt_GST.Value = If(.GST = "", Nothing, .GST)
        txtNeupunkt_DES.Value = If(.DES = "", Nothing, .DES)

        txtNeupunkt_KST.Value = If(.KST = "", Nothing, .KST)
        cmbNeupunkt_OA.SelectedIndex = .OA_SelectedIndex

        ' The Tag carries the ALT-point flag, which the write-back reads again from the Tag.
        txtPNR_alt.Tag = .PNR_alt_ist_ALTPunkt

        ' Called after both range fields are set, so the count reflects the newly loaded range.
        Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren()

        _PNR_N_zuletzt_in_Vervollständigung = txtPNR_neu.Value

      End With

    End If

  End Sub

  ''' <summary>
  ''' Rebuilds the current entry from the controls, computes its coordinates and replaces the list
  ''' entry. When `Punktspeicher_updaten` is set, it stores each point number of the entry. With
  ''' `alle_Punkte_Prüfen` False, storing happens even without a change and no transaction is opened
  ''' here.
  ''' </summary>
  Private Sub Angezeigten_Neupunkt_in_Liste_aktualisieren(Optional alle_Punkte_Prüfen As Boolean = True, Optional Punktspeicher_updaten As Boolean = True)

    If _Polarpunkt_Mivimextion Then Exit Sub

    ' The wait cursor is set and later reset only if it was not already active, so a caller that
    ' set it keeps it.
    Dim _Button_verändert = Not Cursor.Current Is Cursors.WaitCursor
    If _Button_verändert Then Cursor_Waitcursor()

    Dim Neuer_Punkt As New Neupunkt

    With Neuer_Punkt

      .Einzel_oder_Gruppe_SelectedIndex = cmbEinzel_oder_Gruppe.SelectedIndex
      .Punktcode = Punktcode_in_Combobox

      .PNR_alt = txtPNR_alt.Value
      ' A missing point number becomes "0", and the storing loop skips such numbers.
      If .PNR_alt Is Nothing Then .PNR_alt = "0"
      .PNR_neu = txtPNR_neu.Value
      If .PNR_neu Is Nothing Then .PNR_neu = "0"


      .SY = txtNeupunkt_SY.Value
      .ABM = txtNeupunkt_ABM.Value

      .OA = cmbNeupunkt_OA.Value
      .OA_SelectedIndex = cmbNeupunkt_OA.SelectedIndex

      .GST = txtNeupunkt_GST.Value
      .DES = txtNeupunkt_DES.Value
      .KST = txtNeupunkt_KST.Value
      .PNR_alt_ist_ALTPunkt = txtPNR_alt.Tag
      ' The calculation-step ID of the replaced entry is carried over to the new one.
      .Berechnungsschritt_ID = _Neupunkte(Position_aktuell).Berechnungsschritt_ID

      Berechnung_Neupunkt_Koordinaten(Neuer_Punkt)

    End With

    ' The previous entry is kept so the change check can compare it with the rebuilt one.
    Dim NP = _Neupunkte(Position_aktuell)
    _Neupunkte(Position_aktuell) = Neuer_Punkt

    If Punktspeicher_updaten Then

      Dim Neupunkte_geändert = wurde_aktueller_Punkt_geändert(NP, Neuer_Punkt, False)

      If Neupunkte_geändert OrElse Not alle_Punkte_Prüfen Then

        ' The transaction is opened only when `alle_Punkte_Prüfen` is True, matching the commit
        ' after the loop.
        If alle_Punkte_Prüfen Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        Dim alle_Neupunkte_zur_Speicherung_verwendet As Boolean

        For Each PNR In Neuer_Punkt.PNR_Liste

          ' Empty numbers and the "0" placeholder are not stored.
          If PNR = "" OrElse PNR = "0" Then Continue For

          '------------------Punkt im Punktspeicher speichern-----
          If Neuer_Punkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then

            Dim KO = Neuer_Punkt.Koordinatensatz(PNR)

            ' Outside edit mode the change flag is passed through; in edit mode False is passed
            ' instead.
            Dim verwendet_in_Mittelungsberechnung = Mittelung_prüfen(PNR, Neuer_Punkt.Berechnungsschritt_ID, KO.Y, KO.X, KO.Z, If(_Bearbeiten_Modus, False, Neupunkte_geändert), False, False)

            If verwendet_in_Mittelungsberechnung Then Neuer_Punkt.Koordinatensatz(PNR) = KO

            'Der Neupunkt aus der Mivimextion wird, wenn er als ALT-Punkt in anderen Berechnungstypen verwendet wird für die anderen Berechnungstypen in der Mivimextion als neuer ALT-Punkt gehalten. Die Verbesserungen werden über das verplanen der PNR des Punktes als ALT-Punkt angewandt.
            If Not verwendet_in_Mittelungsberechnung Then

              If Neuer_Punkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then

                If Not _Bearbeiten_Modus Then

                  ' All-zero coordinates mean no result was computed, so no correction differences
                  ' are written.
                  If Not (KO.X = 0 AndAlso KO.Y = 0 AndAlso KO.Z = 0) Then

                    Dim ALT_Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)

                    If Not ALT_Punkt Is Nothing Then

                      Dim LST As Lage = Nothing, HST As Höhe = Nothing

                      Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(ALT_Punkt, LST, HST, Neuer_Punkt.LST, Neuer_Punkt.HST, False, True, True)

                      If Not LST Is Nothing OrElse Not HST Is Nothing Then

                        ' Each difference is the new coordinate minus the existing standard value,
                        ' then negated. Example: KO.X = 100.00 and LST.X = 100.03 give DX = -0.03,
                        ' which becomes +0.03. Without a position, DX and DY stay the full
                        ' coordinates; without a height, DZ stays the full Z.
                        Dim DX = KO.X
                        If Not LST Is Nothing Then DX -= LST.X
                        Dim DY = KO.Y
                        If Not LST Is Nothing Then DY -= LST.Y
                        Dim DZ = KO.Z
                        If Not HST Is Nothing Then DZ -= HST.cs

                        'Da die Differenz eine Verbesserung darstellt muss hier das Vorzeichen umgekehrt werden
                        DX *= -1
                        DY *= -1
                        DZ *= -1

                        ' The arguments are passed in the order Y, X, Z.
                        Call Funktionen.Differenzen(PNR, DY, DX, DZ, True)

                      End If

                    End If

                  End If

                End If


              End If

            End If

          End If

          If Neuer_Punkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt Then

            If Not _Bearbeiten_Modus Then

              ' Control points are checked only outside edit mode and only when the entry changed.
              If Neupunkte_geändert Then Kontrollpunkt_Differenzen_prüfen(PNR, Neuer_Punkt.LST, Neuer_Punkt.HST, Neuer_Punkt.Koordinatensatz(PNR).Y, Neuer_Punkt.Koordinatensatz(PNR).X, Neuer_Punkt.Koordinatensatz(PNR).Z, False)

            End If

          End If

          'Bei geklammerten Punkten im Hintergrund über diverse Mittelungsschritte immer nur der letzte Mittelungsschritt Einfluß auf die Vorgänger haben muß.
          If Neuer_Punkt.PNR_Liste.Count > 1 Then

            ' In a group, the calculation is saved only with the first point number, because the
            ' flag becomes True afterwards. For numbers 10, 11 and 12 it is saved with 10 only.
            Punkt_im_Punktspeicher_speichern(Neuer_Punkt, PNR, Not alle_Neupunkte_zur_Speicherung_verwendet)
            alle_Neupunkte_zur_Speicherung_verwendet = True

          Else

            ' A single point always saves its calculation.
            Punkt_im_Punktspeicher_speichern(Neuer_Punkt, PNR, True)

          End If

        Next

        If alle_Punkte_Prüfen Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()

      End If

    End If

    ' Resets the cursor only if this method set it.
    If _Button_verändert Then Cursor_Default()

  End Sub

  Private Sub cmbEinzel_oder_Gruppe_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbEinzel_oder_Gruppe.Changed

    ' Index 0 is single-point mode; any other index relabels the buttons as range ends.
    If cmbEinzel_oder_Gruppe.SelectedIndex = 0 Then

      cmdPNR_alt.Text = "PNR alt"
      cmdPNR_neu.Text = "PNR neu"

    Else

      cmdPNR_alt.Text = "von PNR"
      cmdPNR_neu.Text = "bis PNR"

    End If

  End Sub

  ''' <summary>
  ''' Pushes the control values into the detail view and restores the selected item, which the
  ''' update would otherwise change. `_Verarbeite_Tastendruck` is held True during the update when
  ''' `Events_ignorieren` is set.
  ''' </summary>
  Private Sub Aktualisiere_Detailview_Werte(Optional Events_ignorieren As Boolean = True)

    If Events_ignorieren Then _Verarbeite_Tastendruck = True

    With DetailView1

      Dim LastItem = .SelectedItem

      .UpdateControl()

      .SelectedItem = LastItem

    End With

    If Events_ignorieren Then _Verarbeite_Tastendruck = False

  End Sub

  Private Sub cmdLinksNeu_Click(sender As System.Object, e As System.EventArgs) Handles cmdLinksNeu.Click

    ' Moves back only from a position above the first. The shown entry is saved before the
    ' position changes so its edits land in the right slot.
    If Position_aktuell > 0 Then

      Angezeigten_Neupunkt_in_Liste_aktualisieren()

      Position_aktuell -= 1
      Aktuellen_Neupunkt_anzeigen()

    End If

  End Sub

  Private Sub cmdRechtsNeu_Click(sender As System.Object, e As System.EventArgs) Handles cmdRechtsNeu.Click


    ' Moves forward only when a later entry exists, saving the shown entry first.
    If Position_aktuell < _Neupunkte.Count - 1 Then

      Angezeigten_Neupunkt_in_Liste_aktualisieren()

      Position_aktuell += 1
      Aktuellen_Neupunkt_anzeigen()

    End If

  End Sub

  Private Sub cmdHinzu_Click(sender As System.Object, e As System.EventArgs) Handles cmdHinzu.Click

    ' The demo mode caps the number of entries per calculation.
    If Demomodus AndAlso
      _Neupunkte.Count >= Demomodus_Berechnungspunkte_maximal Then

      Beep()
      Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!",
                                               MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
      Exit Sub

    End If


    ' The detail view is refreshed first so the checks below read the latest edited values.
    Aktualisiere_Detailview_Werte()

    '   Damit man erst ALT-punkt und dann NEU-Punkt bearbeiten muß
    If txtPNR_neu.Value Is Nothing OrElse
        txtPNR_neu.Value.ToString.Trim = "0" OrElse
        txtPNR_neu.Value.ToString.Trim = "" OrElse
        txtPNR_alt.Value Is Nothing OrElse
        txtPNR_alt.Value.ToString.Trim = "0" OrElse
        txtPNR_alt.Value.ToString.Trim = "" Then

      Beep()

      Call Messagebox_mit_Standardbuttons_anzeigen(
                                                  "Bitte erst die Punktnummern für die aktuell angezeigte Mivimextion eingeben.",
                                                   MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

      ' Focus goes to the new number if it is missing, otherwise to the old number.
      If txtPNR_neu.Value Is Nothing OrElse
        txtPNR_neu.Value.ToString.Trim = "0" OrElse
        txtPNR_neu.Value.ToString.Trim = "" Then
        txtPNR_neu.SetFocus()
      Else
        txtPNR_alt.SetFocus()
      End If

      Exit Sub

    End If

    ' The shown entry is stored before a new one is appended or the view jumps.
    Angezeigten_Neupunkt_in_Liste_aktualisieren()

    If _Bearbeiten_Modus Then

      ' In edit mode, anything but OK shows the last entry instead of appending a new one.
      If Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?",
                                    MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then

        Position_aktuell = _Neupunkte.Count - 1

        Aktuellen_Neupunkt_anzeigen()

        cmdHinzu.Focus()


        Exit Sub

      End If

    End If

    ' A blank entry is appended and becomes the shown one.
    Dim NP As New Neupunkt
    _Neupunkte.Add(NP)

    Position_aktuell = _Neupunkte.Count - 1
    Aktuellen_Neupunkt_anzeigen()

    cmbEinzel_oder_Gruppe.SetFocus()

  End Sub

  Private Sub cmdLöschen_Click(sender As System.Object, e As System.EventArgs) Handles cmdLöschen.Click

    If Messagebox_mit_Standardbuttons_anzeigen(If(cmbEinzel_oder_Gruppe.SelectedIndex = 0, "Punkt ", "Punktgruppe ") & " wirklich löschen?" & Environment.NewLine & Environment.NewLine & "=> Meßstapel sollte ggf. unter 'Stapel bearbeiten / auswerten' neu ausgewertet werden!",
                                MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then


      ' An ID above zero marks a calculation step already in the database, which is deleted there
      ' as well.
      If _Neupunkte(Position_aktuell).Berechnungsschritt_ID > 0 Then
        Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritt(_Neupunkte(Position_aktuell).Berechnungsschritt_ID)


      End If

      _Neupunkte.RemoveAt(Position_aktuell)
      ' The view moves to the previous entry, clamped at 0. Deleting position 0 of 3 gives -1,
      ' which becomes 0, showing the former second entry.
      Position_aktuell -= 1

      If Position_aktuell < 0 Then Position_aktuell = 0

      ' An empty list gets one blank entry, so the page always has an entry to show.
      If _Neupunkte.Count = 0 Then
        Dim NP As New Neupunkt
        _Neupunkte.Add(NP)
        Position_aktuell = 0
        cmbEinzel_oder_Gruppe.SetFocus()
      End If

      Aktuellen_Neupunkt_anzeigen()

    End If

  End Sub

  ''' <summary>
  ''' Returns True at the first difference in the attributes, point code, mode, range ends, or the
  ''' X/Y/Z of any point number in the new entry. Otherwise it returns False.
  ''' </summary>
  Private Shared Function wurde_aktueller_Punkt_geändert(NP_alt As Neupunkt, NP_neu As Neupunkt, nur_Koordinatenrelevante_Daten_prüfen As Boolean) As Boolean

    If Not NP_alt.ABM = NP_neu.ABM Then Return True
    If Not NP_alt.DES = NP_neu.DES Then Return True
    If Not NP_alt.GST = NP_neu.GST Then Return True
    If Not NP_alt.HST = NP_neu.HST Then Return True
    If Not NP_alt.KST = NP_neu.KST Then Return True
    If Not NP_alt.LST = NP_neu.LST Then Return True
    If NP_alt.OA_SelectedIndex <> NP_neu.OA_SelectedIndex Then Return True
    If Not NP_alt.SY = NP_neu.SY Then Return True
    If NP_alt.Punktcode <> NP_neu.Punktcode Then Return True
    If NP_alt.Einzel_oder_Gruppe_SelectedIndex <> NP_neu.Einzel_oder_Gruppe_SelectedIndex Then Return True


    If Not NP_alt.PNR_alt = NP_neu.PNR_alt Then Return True


    If Not NP_alt.PNR_neu = NP_neu.PNR_neu Then Return True

    For Each PNR In NP_neu.PNR_Liste

      Dim KO_alt = NP_alt.Koordinatensatz(PNR)
      Dim KO_neu = NP_neu.Koordinatensatz(PNR)

      If KO_alt.X <> KO_neu.X Then Return True
      If KO_alt.Y <> KO_neu.Y Then Return True
      If KO_alt.Z <> KO_neu.Z Then Return True

    Next

    Return False

  End Function

  ''' <summary>
  ''' Saves the calculation step when asked, then stops in edit mode. Outside it, only entries with
  ''' the point code Neubestimmung are written to the global point store.
  ''' </summary>
  Private Sub Punkt_im_Punktspeicher_speichern(NP As Neupunkt, PNR As String, Optional Berechnung_speichern As Boolean = True)

    If Berechnung_speichern Then Berechnung_zu_aktuellem_Punkt_Speichern()

    If _Bearbeiten_Modus Then Exit Sub

    'Wenn der Punktcode ALT-Punkt ist, passiert nichts, der Punkt ist nur als neuer ALT-Punkt für andere Punkte denkbar, die dann als voller Punkt verbessert werden.
    'Das erfolgt über den Neupunktwerte-in-die-Punkte-Speicherung.
    Select Case NP.Punktcode

      Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung

        Dim Punkt = Neupunkt_zu_GeoIntPunkt(NP, PNR)
        ' A Nothing result, from all-zero coordinates, leaves the point store untouched.
        If Not Punkt Is Nothing Then Punkt_Global_aktualisieren(Punkt, False, False, -1)

    End Select

  End Sub

  ''' <summary>
  ''' Builds a Punkt for one point number of the entry. It returns Nothing when X, Y and Z are all
  ''' zero, and otherwise keeps existing position and height data of the stored point.
  ''' </summary>
  Private Function Neupunkt_zu_GeoIntPunkt(NP As Neupunkt, PNR As String) As Punkt

    Dim pkt As New Punkt
    pkt.Punktnummer = PNR
    pkt.Symbolcode = NP.SY
    pkt.ALKIS_Abmarkung = NP.ABM
    pkt.Lagen(0).Lagestatus = NP.LST

    pkt.Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
    pkt.Lagen(0).ALKIS_Description = NP.DES
    pkt.Lagen(0).ALKIS_Koordinatenstatus = NP.KST
    pkt.Lagen(0).X = NP.Koordinatensatz(PNR).X
    pkt.Lagen(0).Y = NP.Koordinatensatz(PNR).Y
    pkt.Lagen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID

    ' A height is added only if none exists and Z > 0, so Z = 0 with no height leaves the height
    ' list empty.
    If pkt.Höhen.Count = 0 AndAlso
      NP.Koordinatensatz(PNR).Z > 0 Then

      pkt.Höhen.Add(New Höhe)

    End If

    If pkt.Höhen.Count > 0 Then

      pkt.Höhen(0).cs = NP.Koordinatensatz(PNR).Z
      pkt.Höhen(0).Höhenstatus = NP.HST
      pkt.Höhen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID

    End If

    pkt.ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)

    If NP.Koordinatensatz(PNR).X = 0 AndAlso
      NP.Koordinatensatz(PNR).Y = 0 AndAlso
      NP.Koordinatensatz(PNR).Z = 0 Then

      Return Nothing

    End If

    '-----------Bereits vorhandene Lage- und Höhendaten behalten------------
    Call Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(Ermittle_Punkt_zu_PNR(PNR, -1), pkt, NP.LST, NP.HST)
    ' An empty or "0" accuracy level is replaced by a default derived from all non-null source and
    ' target positions.
    If pkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse
     pkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then

      Dim LST As New List(Of Lage)


      For Each LTOut In _Lagen_Ursprung

        If LTOut IsNot Nothing Then LST.Add(LTOut)

      Next

      For Each LTIn In _Lagen_Ziel

        If LTIn IsNot Nothing Then LST.Add(LTIn)

      Next

      pkt.Lagen(0).ALKIS_Genauigkeitsstufe = Ermittle_Default_GST(LST)

    End If

    Return pkt

  End Function

#End Region


  ''' <summary>
  ''' Opens the selection helper that fits the selected detail-view item. For any other item, the
  ''' shown-flag is reset and nothing opens.
  ''' </summary>
  Private Sub Auswahlhilfe_anzeigen()

    _Auswahlhilfe_angezeigt = False
    _Auswahlhilfe_Item = DetailView1.SelectedItem
    _Auswahlhilfe_angezeigt = True

    If _Auswahlhilfe_Item Is txtNeupunkt_ABM Then

      Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtNeupunkt_ABM, Me, -1, txtNeupunkt_ABM.Value,
                        "Abmarkungsart")

    ElseIf _Auswahlhilfe_Item Is cmbNeupunkt_OA Then

      Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbNeupunkt_OA, Me, -1,
                        NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbNeupunkt_OA.SelectedIndex), "Objektart")

    ElseIf _Auswahlhilfe_Item Is txtNeupunkt_SY Then

      Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtNeupunkt_SY, Me, -1, txtNeupunkt_SY.Value,
                        "Symbolcode")

    ElseIf _Auswahlhilfe_Item Is txtNeupunkt_GST Then

      Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtNeupunkt_GST, Me, -1, txtNeupunkt_GST.Value,
                        "Genauigkeit")

    ElseIf _Auswahlhilfe_Item Is txtNeupunkt_KST Then

      Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtNeupunkt_KST, Me, -1, txtNeupunkt_KST.Value,
                        "Koord.-Status")

    ElseIf _Auswahlhilfe_Item Is txtNeupunkt_DES Then

      Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtNeupunkt_DES, Me, -1, txtNeupunkt_DES.Value,
                      "Herkunft")

    Else

      _Auswahlhilfe_angezeigt = False
      Exit Sub

    End If

    Auswahlhilfe.Show()
    Auswahlhilfe.BringToFront()

  End Sub

  ''' <summary>
  ''' On OK, the chosen key goes into the remembered field; the object type is instead converted
  ''' from the chosen designation to a combobox index. The selection and focus are then restored,
  ''' and the helper is disposed and replaced by a fresh instance for the next use.
  ''' </summary>
  Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen

    If Auswahlhilfe.DialogResult = DialogResult.OK Then

      If _Auswahlhilfe_Item Is txtNeupunkt_ABM Then

        txtNeupunkt_ABM.Value = Auswahlhilfe.Gewählte_Kennung

      ElseIf _Auswahlhilfe_Item Is cmbNeupunkt_OA Then

        cmbNeupunkt_OA.SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)

      ElseIf _Auswahlhilfe_Item Is txtNeupunkt_SY Then

        txtNeupunkt_SY.Value = Auswahlhilfe.Gewählte_Kennung

      ElseIf _Auswahlhilfe_Item Is txtNeupunkt_GST Then

        txtNeupunkt_GST.Value = Auswahlhilfe.Gewählte_Kennung

      ElseIf _Auswahlhilfe_Item Is txtNeupunkt_KST Then

        txtNeupunkt_KST.Value = Auswahlhilfe.Gewählte_Kennung

      ElseIf _Auswahlhilfe_Item Is txtNeupunkt_DES Then

        txtNeupunkt_DES.Value = Auswahlhilfe.Gewählte_Kennung

      End If

    End If

    DetailView1.SelectedItem = _Auswahlhilfe_Item
    If DetailView1.SelectedItem IsNot Nothing Then DetailView1.SelectedItem.SetFocus()
    DetailView1.Focus()
    _Auswahlhilfe_angezeigt = False
    Auswahlhilfe.Dispose()
    Auswahlhilfe = Nothing
    Auswahlhilfe = New ctrlAuswahlhilfe

  End Sub

  ''' <summary>
  ''' Colours the button text red when the point number already exists in the point store, otherwise
  ''' black.
  ''' </summary>
  Private Shared Sub PNR_vorhanden_Markierung(ByRef cmd_Control As ItemLink_MideVo, PNR As String)


    If Not Ermittle_Punkt_zu_PNR(PNR, -1) Is Nothing Then

      cmd_Control.TextForeColor = Color.Red

    Else

      cmd_Control.TextForeColor = Color.Black

    End If
  End Sub

End Class
