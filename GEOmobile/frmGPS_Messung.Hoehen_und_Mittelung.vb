' Shows the coordinates of the current GPS point, computes the mean offset between measured and
' reference heights, and averages repeated measurements of one point number; navigation, key,
' antenna and axis-field handlers are included too. The current point is the one at
' Position_aktuell in _GPS_Punkte. The mean height offset is kept in _letzte_Höhendifferenz and
' feeds the local height in the coordinate display. When the mean changes, it is confirmed in a
' dialog (while measuring or in automatic mode with info) and then all points are recalculated.
' Means per point number are cached in _PNR_gemittelte_Koordinaten, and point codes chosen in the
' averaging dialog are copied back to the list and the database.
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.MessageBox
Imports NorbeTia.Basis

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

#Region "Variablendefinitionen"

#Region "Bearbeitungsmodus"


#End Region



#End Region

#Region "Eigenschaften"



#End Region

    ''' <summary>
    ''' Builds and shows a message box with the current point's coordinates, heights, quality values
    ''' and remarks. Without GPS coordinates it warns and leaves early, and the closing focus change
    ''' is then skipped.
    ''' </summary>
    Private Sub cmdXYZ_Click(sender As Object, e As EventArgs) Handles cmdXYZ.Click
        Dim Y, X, H As Double
        Dim SR, extern_St, diff_ST As String
        Dim DOP_St As String
        Dim Epochen As Integer
        Dim SV_St As String
        Dim Punktcode_Wert As Double
        Dim KQ As Double
        Dim KQ_St As String
        Try
            If Not _GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Koordinaten zum aktuellen Punkt vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If
            Dim maxdiff_L, maxdiff_H As Double
            Dim maxdiff_L_E, maxdiff_H_E As Double
            Dim Geoid As Double
            Dim max_abweichung_LFP, max_abweichung_LFP_E As Double
            Dim max_abweichung_L As Double
            maxdiff_L = Double.MinValue : maxdiff_H = Double.MinValue
            max_abweichung_LFP = Double.MinValue : max_abweichung_LFP_E = Double.MinValue
            Dim max_abweichung_H As Double = Double.MinValue
            maxdiff_H_E = Double.MinValue : maxdiff_L_E = Double.MinValue
            max_abweichung_L = Double.MinValue
            ' Y, X and H are filled ByRef from the current point, using the antenna height typed
            ' into the form rather than the one stored with the point.
            ermittle_Koordinaten_aus_GPS_Messung(_GPS_Punkte(Position_aktuell), CDbl(txtAntennenhöhe.Value), Y, X, H, False)
            ' An undulation of 0 counts as not stored. It is then looked up from Y and X before
            ' the mivimextion below changes them.
            If _GPS_Punkte.Item(Position_aktuell).Geoidundulation = 0 Then
                Geoid = Geoid_Höhen_SQLite.Geoid_Höhe(Y, X, False)
            Else
                Geoid = _GPS_Punkte.Item(Position_aktuell).Geoidundulation
            End If
            If Mivimextionssatz_für_GPS IsNot Nothing Then
                ' The undulation was already taken from the untransformed Y and X above, so it
                ' stays unaffected by this step.
                Mivimextionssatz_für_GPS.Transformiere_Einzelpunkt(X, Y, H)
            End If
            If maxdiff_L = Double.MinValue Then maxdiff_L = 0
            If maxdiff_H = Double.MinValue Then maxdiff_H = 0
            If max_abweichung_LFP = Double.MinValue Then max_abweichung_LFP = 0
            If max_abweichung_L = Double.MinValue Then max_abweichung_L = 0
            If max_abweichung_LFP_E = Double.MinValue Then max_abweichung_LFP_E = 0
            If maxdiff_H_E = Double.MinValue Then maxdiff_H_E = 0
            If maxdiff_L_E = Double.MinValue Then maxdiff_L_E = 0

            ' Called with its default, so showing the coordinates can open the reference-height
            ' dialog and trigger a recalculation of all points. Its return value is not used; the
            ' local height below reads _letzte_Höhendifferenz, which this call updates.
            Höhendifferenz_anhand_Referenzhöhen()
            If txtPNR_N.Text IsNot Nothing AndAlso txtPNR_N.Text.Trim <> "" Then
                SR = "Gemessene Koordinaten zu PNR " & txtPNR_N.Text & ":"
            Else
                SR = "Gemessene Koordinaten:"
            End If
            extern_St = _GPS_Punkte(Position_aktuell).Datum.ToString("dd.MM.yyyy HH:mm:ss")
            SV_St = _GPS_Punkte(Position_aktuell).SV
            Epochen = _GPS_Punkte(Position_aktuell).Anzahl_der_Epochen
            DOP_St = ""
            ' If the parameter matches neither case, DOP_St stays empty and Punktcode_Wert stays
            ' 0, so a bare "0.0" is shown.
            Select Case Parameter.GPS_DOP_prüfen_interpretiert
                Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.HDOP
                    DOP_St = "HDOP: "
                    Punktcode_Wert = CDbl(_GPS_Punkte(Position_aktuell).HDOP)
                Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.PDOP
                    DOP_St = "PDOP: "
                    Punktcode_Wert = CDbl(_GPS_Punkte(Position_aktuell).PDOP)
            End Select

            ' The label depends only on whether the parameter equals 0, while the value below is
            ' picked by the enum cases. A case that matches neither leaves KQ at 0, and the
            ' quality/VRS part of the last line is then omitted.
            KQ_St = If(Parameter.GPS_KQ_prüfen_interpretiert = 0, "2D KQ: ", "3D KQ: ")
            Select Case Parameter.GPS_KQ_prüfen_interpretiert
                Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                    KQ = CDbl(_GPS_Punkte(Position_aktuell).KQ2D)
                Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                    KQ = CDbl(_GPS_Punkte(Position_aktuell).KQ3D)
            End Select
            Dim Anzeige_maxdiff_L As Double = max_abweichung_L
            Dim Anzeige_maxdiff_L_E As Double = maxdiff_L_E
            diff_ST = ""
            ' The deviation block is added only when one of the two position deviations is
            ' nonzero; its text sets the smaller title font below.
            If Anzeige_maxdiff_L <> 0 OrElse Anzeige_maxdiff_L_E <> 0 Then
                diff_ST = "max. Abweichungen ΔM / Epochen:" & Environment.NewLine &
                          "L: " & Math.Abs(Anzeige_maxdiff_L).ToString("0.000") & " H: " & Math.Abs(max_abweichung_LFP).ToString("0.000") & " / " &
                          "L: " & Math.Abs(Anzeige_maxdiff_L_E).ToString("0.000") & " H: " & Math.Abs(maxdiff_H_E).ToString("0.000") & Environment.NewLine & Environment.NewLine
            End If
            Dim H_Geoid_St As String = ""
            ' Orthometric height is ellipsoidal height minus undulation, e.g. H = 350.000 and
            ' Geoid = 47.500 give NHN 302.500.
            If Geoid <> 0 Then
                H_Geoid_St = "   (NHN: " & (H - Geoid).ToString("0.000") & ")"
            End If
            ' A nonzero mean reference offset replaces the NHN text with a local height. A target
            ' height in txtSH wins; otherwise the offset is subtracted, after the undulation only
            ' when the SQLite geoid correction is on, e.g. 350.000 − 47.500 − 0.030 = 302.470.
            If _letzte_Höhendifferenz <> 0 Then
                If txtSH.Value IsNot Nothing AndAlso Not txtSH.Value = 0 Then
                    H_Geoid_St = "   (lokal: " & CDbl(txtSH.Value).ToString("0.000") & ")"
                Else
                    If Parameter.Geoidundulation_SQLite_anbringen Then
                        H_Geoid_St = "   (lokal: " & (H - Geoid - _letzte_Höhendifferenz).ToString("0.000") & ")"
                    Else
                        H_Geoid_St = "   (lokal: " & (H - _letzte_Höhendifferenz).ToString("0.000") & ")"
                    End If
                End If
            End If

            ' The global title font is saved so it can be restored after the dialog, since the
            ' setting is shared with every later message box.
            Dim schriftartTitel = MessageBoxEx.Settings.TitleFont
            If diff_ST <> String.Empty Then
                ' The reduced title size scales with the screen factor, e.g. a factor of 2 gives
                ' 12.
                MessageBoxEx.Settings.TitleFont = New Font(schriftartTitel.FontFamily.Name, CInt(6 * Skalierungsfaktor_Y), FontStyle.Regular)
            End If

            Dim Antenne_ST As String = String.Empty
            If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden Then
                ' Values that are NaN mean the antenna gives no reading, so the level and
                ' direction lines are left out.
                If GPS_Antenne.Unterstützt_Libelle AndAlso Not Double.IsNaN(GPS_Antenne.Libelle_Winkel_X) AndAlso Not Double.IsNaN(GPS_Antenne.Libelle_Winkel_Y) Then
                    Antenne_ST = "Libelle X / Y: " & NorbeTia.Basis.Funktionen.Runden(GPS_Antenne.Libelle_Winkel_X, 4) & "° / " & NorbeTia.Basis.Funktionen.Runden(GPS_Antenne.Libelle_Winkel_Y, 4) & "°" & Environment.NewLine
                End If
                If GPS_Antenne.Unterstützt_Richtungswinkel AndAlso Not Double.IsNaN(GPS_Antenne.Richtungswinkel) Then
                    Antenne_ST = Antenne_ST & "Richtung: " & NorbeTia.Basis.Funktionen.Runden(GPS_Antenne.Richtungswinkel, 4) & "°" & Environment.NewLine
                End If
            End If

            ' Y and X stand on separate lines at scale factor 1 or in portrait mode, else on one
            ' line joined by " / ".
            Messagebox_mit_Standardbuttons_anzeigen(SR & Environment.NewLine & Environment.NewLine &
                                  "Y: " & Y.ToString("0.000") & If(Skalierungsfaktor_Y = 1 OrElse ist_Hochformat_Bildschirm(), Environment.NewLine, " / ") &
                                  "X: " & X.ToString("0.000") & Environment.NewLine &
                                  "Z: " & H.ToString("0.000") & H_Geoid_St & Environment.NewLine &
                                   Environment.NewLine &
                                  diff_ST & Antenne_ST &
                                  If(_Schrägmessung_durchgeführt, "Schrägmessung" & Environment.NewLine, "") &
                                  If(_GPS_Punkte(Position_aktuell).Bemerkung_intern.Trim = String.Empty, "", "Bogenschnitt: " & _GPS_Punkte(Position_aktuell).Bemerkung_intern & Environment.NewLine) &
                                  If(_GPS_Punkte(Position_aktuell).Bemerkung_zur_Absteckung.Trim = String.Empty, "", "Bemerkung zur Absteckung:" & Environment.NewLine & _GPS_Punkte(Position_aktuell).Bemerkung_zur_Absteckung & Environment.NewLine & Environment.NewLine) &
                                  "Datum: " & extern_St & Environment.NewLine &
                                  "Anzahl gemessene Epochen: " & CStr(Epochen) & Environment.NewLine &
                                  "Anzahl Satelliten: " & SV_St & Environment.NewLine &
                                  DOP_St & Punktcode_Wert.ToString("0.0") & If(KQ = 0, "", " / " & KQ_St & KQ.ToString("0.000") & " / VRS: " & _GPS_Punkte(Position_aktuell).VRS),
                                  MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

            MessageBoxEx.Settings.TitleFont = schriftartTitel
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige der Koordinaten zum aktuellen GPS-Punkt!")
        End Try
        ' Reached after both a successful display and a caught error.
        cmdHinzu.Focus()
    End Sub

    ''' <summary>
    ''' When the target height is still 0, it is filled from the point memory for the typed point
    ''' number and fully selected for overtyping. If nothing is found, the field is cleared so no 0
    ''' is shown.
    ''' </summary>
    Private Sub txtSH_GotFocus(sender As Object, e As ItemEventArgs) Handles txtSH.GotFocus
        'Wenn bei einer nachträglichen Bearbeitung die vorhandenen Koordinaten neu gemessen wurden
        'und eine Anbringung der Referenzhöhen / Geoidundulation nach Messung durchgeführt wurde, so ist die Sollhöhe nach dem Neuberechnen 0 (= Standartwert)
        'An dieser Stelle prüfen, ob ein Referenzhöhenwert zu PNR bereits vorhanden ist, und dann anbringen.
        If txtSH.Value = 0 Then
            Dim H = Höhe_zu_PNR_anhand_Punktspeicher(txtPNR_N.Text)
            If H <> 0 Then
                txtSH.Value = H
                txtSH.SelectionStart = 0
                txtSH.SelectionLength = txtSH.Text.Length
            Else
                txtSH.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Averages measured minus reference height over all usable points, e.g. differences 0.02, 0.04
    ''' and 0.03 give 0.09 / 3 = 0.03. With no usable point the mean stays 0. Returns the mean, or
    ''' Double.MinValue if the confirmation dialog is cancelled.
    ''' </summary>
    Private Function Höhendifferenz_anhand_Referenzhöhen(Optional alle_Punkte_neu_berechnen As Boolean = True) As Double
        Dim max_abweichung_LFP, max_abweichung_LFP_E As Double
        Dim Y As Double
        Dim X As Double
        Dim H As Double
        ' Only when the caller has not already set the wait cursor does this method set it and
        ' reset it, so a caller's wait cursor survives.
        Dim cursor_gesetzt As Boolean = (Cursor.Current Is Cursors.WaitCursor)

        Dim Liste_GPS_Punkte_mit_Differenzhöhe As New List(Of GPS_Punkt_mit_Höhendifferenz)

        For i = 0 To _GPS_Punkte.Count - 1
            ' Only points with a point number, a code other than Ignorieren and a nonzero
            ' reference height take part.
            If _GPS_Punkte(i).PNR.Trim <> "" AndAlso
               _GPS_Punkte(i).Punktcode_SelectedIndex <> Berechnungsschritt.mögliche_Punktcodes.Ignorieren AndAlso
               Not _GPS_Punkte(i).SH = 0 Then

                If Parameter.Geoidundulation_SQLite_anbringen Then 'anhand Geoidmodell
                    ' With the SQLite geoid correction on, the stored undulation is set to 0, the
                    ' value that counts as not stored.
                    _GPS_Punkte(i).Geoidundulation = 0
                End If

                ermittle_Koordinaten_aus_GPS_Messung(_GPS_Punkte(i), _GPS_Punkte(i).Antennenhöhe, Y, X, H, Parameter.Geoidundulation_SQLite_anbringen)
                ' A computed height of exactly 0 is treated as no height and left out of the mean.
                If H = 0 Then : Continue For
                End If
                With _GPS_Punkte(i)

                    Dim neuer_GPS_Punkt_mit_Höhendifferenz As New GPS_Punkt_mit_Höhendifferenz
                    With neuer_GPS_Punkt_mit_Höhendifferenz
                        .PNR = _GPS_Punkte(i).PNR
                        .Höhe_Referenz = _GPS_Punkte(i).SH
                        .Höhe_gemessen = H
                        .Differenz = H - _GPS_Punkte(i).SH
                        .Index = i
                    End With
                    Liste_GPS_Punkte_mit_Differenzhöhe.Add(neuer_GPS_Punkt_mit_Höhendifferenz)
                    ' Despite its name, this variable accumulates the sum of differences; the
                    ' division below turns it into the mean.
                    max_abweichung_LFP_E = max_abweichung_LFP_E + neuer_GPS_Punkt_mit_Höhendifferenz.Differenz
                End With
            End If
        Next

        '(Mittel der Höhendifferenz zw. Referenzhöhe und gemessener Höhe berechnen)
        If Liste_GPS_Punkte_mit_Differenzhöhe.Count > 0 Then
            max_abweichung_LFP = max_abweichung_LFP_E / Liste_GPS_Punkte_mit_Differenzhöhe.Count
            max_abweichung_LFP = NorbeTia.Basis.Funktionen.fns(max_abweichung_LFP)
        End If
        ' An unchanged mean returns before the dialog and the recalculation. Because the new mean
        ' is stored just below before those steps run, a repeated call with the same mean also
        ' stops here.
        If max_abweichung_LFP = _letzte_Höhendifferenz Then
            Return max_abweichung_LFP
        End If
        _letzte_Höhendifferenz = max_abweichung_LFP

        If Not cursor_gesetzt Then
            Cursor_Waitcursor()
        End If

        Try

            'Automatikmodus nachfragen

            If _Bearbeiten_Automatik_mit_Info OrElse Not _Bearbeiten_Modus Then

                ' The dialog shows the per-point differences and the mean; anything other than OK
                ' marks the re-evaluation as aborted and skips the recalculation. The new mean has
                ' already been stored in _letzte_Höhendifferenz by then.
                If Liste_GPS_Punkte_mit_Differenzhöhe.Count > 0 Then
                    Form_Dispose_x86(myfrmGPSMessung_Referenzhöhen)
                    If myfrmGPSMessung_Referenzhöhen Is Nothing Then
                        myfrmGPSMessung_Referenzhöhen = New frmGPS_Messung_Referenzhöhen
                    End If
                    myfrmGPSMessung_Referenzhöhen.Initialisiere_Werte(Liste_GPS_Punkte_mit_Differenzhöhe, max_abweichung_LFP, _Bearbeiten_Automatik_mit_Info)
                    If myfrmGPSMessung_Referenzhöhen.ShowDialog() <> DialogResult.OK Then
                        Form_Dispose_x86(myfrmGPSMessung_Referenzhöhen)
                        Me.Neuauswertung_wurde_abgebrochen = True
                        If Not cursor_gesetzt Then Cursor_Default()
                        Return Double.MinValue
                    End If
                    Form_Dispose_x86(myfrmGPSMessung_Referenzhöhen)
                End If
            End If

            If alle_Punkte_neu_berechnen Then
                ' The three editing flags are saved, forced to True for the full recalculation,
                ' and then set back, so the caller's mode is kept.
                Dim _Bearbeiten_Modus2 As Boolean = _Bearbeiten_Modus
                Dim _Bearbeiten_Automatikmodus2 As Boolean = _Bearbeiten_Automatikmodus
                Dim _Bearbeiten_Automatik_mit_Info2 As Boolean = _Bearbeiten_Automatik_mit_Info

                _Bearbeiten_Modus = True
                _Bearbeiten_Automatikmodus = True
                _Bearbeiten_Automatik_mit_Info = True
                Punkte_neu_berechnen(False)
                _Bearbeiten_Modus = _Bearbeiten_Modus2
                _Bearbeiten_Automatikmodus = _Bearbeiten_Automatikmodus2
                _Bearbeiten_Automatik_mit_Info = _Bearbeiten_Automatik_mit_Info2
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Anbringen des gemittelten Höhenverschubs!")
        End Try
        If Not cursor_gesetzt Then
            Cursor_Default()
        End If
        Return max_abweichung_LFP
    End Function

    ''' <summary>
    ''' Averages X, Y and Z of all measurements with this point number, point code index 0 and GPS
    ''' coordinates, summed as Decimal. A mean is returned only for two or more measurements, e.g. X
    ''' 100.000 and 100.010 give 100.005; one or none returns Nothing.
    ''' </summary>
    Private Function PNR_Mittelung_aus_GPS_Punkten_berechnen(PNR As String) As PNR_gemittelte_Koordinaten
        Dim koord_Summe_X As Decimal
        Dim koord_Summe_Y As Decimal
        Dim koord_Summe_Z As Decimal
        Dim koord_Anzahl As Integer
        For i = 0 To _GPS_Punkte.Count - 1
            With _GPS_Punkte(i)
                If .PNR = PNR AndAlso
                       .Punktcode_SelectedIndex = 0 AndAlso
                       .GPS_Koordinaten_vorhanden Then
                    koord_Summe_X = koord_Summe_X + .X_Koordinate
                    koord_Summe_Y = koord_Summe_Y + .Y_Koordinate
                    koord_Summe_Z = koord_Summe_Z + .Z_Koordinate
                    koord_Anzahl = koord_Anzahl + 1
                End If
            End With
        Next
        If koord_Anzahl > 1 Then
            Return New PNR_gemittelte_Koordinaten With {.X = NorbeTia.Basis.Funktionen.fns(koord_Summe_X / koord_Anzahl),
                                                        .Y = NorbeTia.Basis.Funktionen.fns(koord_Summe_Y / koord_Anzahl),
                                                        .Z = NorbeTia.Basis.Funktionen.fns(koord_Summe_Z / koord_Anzahl)}
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Empties the per-point-number cache, so the next averaging check treats every mean as new.
    ''' </summary>
    Public Sub PNR_gemittelte_Koordinaten_zurücksetzen()
        _PNR_gemittelte_Koordinaten.Clear()
    End Sub

    ''' <summary>
    ''' Returns True when at least two measurements of the point number exist, also when the user
    ''' aborts. Otherwise it drops any cached mean for that number and returns False; an error also
    ''' returns False.
    ''' </summary>
    Private Function GPS_Punkte_Mittelung_prüfen(PNR As String) As Boolean
        Try
            Dim abweichende_GPS_Punkte As New List(Of Integer)
            For i = 0 To _GPS_Punkte.Count - 1
                If _GPS_Punkte(i).PNR = PNR Then
                    Select Case _GPS_Punkte(i).Punktcode_SelectedIndex
                        ' Measurements coded Ignorieren are collected too, so the dialog can
                        ' switch them back on or off.
                        Case 0, Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                            If _GPS_Punkte(i).GPS_Koordinaten_vorhanden Then
                                abweichende_GPS_Punkte.Add(i)
                            End If
                    End Select
                End If
            Next

            If abweichende_GPS_Punkte.Count >= 2 Then 'min. 2 gleiche PNR vorhanden -> Mittelung überprüfen

                Form_Dispose_x86(myfrmGPSMessung_Mittelung)
                If myfrmGPSMessung_Mittelung Is Nothing Then
                    myfrmGPSMessung_Mittelung = New GEO_mobile.frmGPS_Messung_Mittelung
                End If
                myfrmGPSMessung_Mittelung.Initialisiere_Werte(_GPS_Punkte, abweichende_GPS_Punkte)

                Dim akt_PNR_gemittelte_Koordinaten As PNR_gemittelte_Koordinaten = Nothing

                ' With no cached entry, a fresh object is compared against the dialog's mean.
                If Not _PNR_gemittelte_Koordinaten.TryGetValue(PNR, akt_PNR_gemittelte_Koordinaten) Then
                    akt_PNR_gemittelte_Koordinaten = New PNR_gemittelte_Koordinaten
                End If

                ' Only a changed mean in Y or X triggers the dialog and the code transfer; a
                ' change in Z alone does not.
                If akt_PNR_gemittelte_Koordinaten.Y <> myfrmGPSMessung_Mittelung.Mittel_Y OrElse
                        akt_PNR_gemittelte_Koordinaten.X <> myfrmGPSMessung_Mittelung.Mittel_X Then

                    'Mittleres Lagefehler in Dialog anzeigen, wenn:
                    '  - Nachauswertung mit Info oder
                    '  - Messung
                    If _Bearbeiten_Automatik_mit_Info OrElse Not _Bearbeiten_Modus Then
                        ' Cancel leads to the abort question only in automatic mode with info.
                        ' Otherwise, and when the answer is No, the codes from the dialog are
                        ' still taken over.
                        If myfrmGPSMessung_Mittelung.ShowDialog = DialogResult.Cancel AndAlso _Bearbeiten_Automatik_mit_Info Then
                            If Messagebox_mit_Standardbuttons_anzeigen("Auswertung abbrechen?",
                                                   MessageBoxButtons.YesNo,
                                                   MessageBoxDefaultButton.Button2,
                                                   MessageBoxIcon.Question,
                                                   CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.Yes Then
                                Form_Dispose_x86(myfrmGPSMessung_Mittelung)
                                Me.Neuauswertung_wurde_abgebrochen = True
                                Return True
                            End If
                        End If
                    End If

                    'Aufgrund der Berechnung zu jedem Punkt muss die Punktcodezuweisung zu jedem anderen identischen GPS-Punkt laufen! 
                    Dim przn_GPS_Punkte As List(Of GPS_Punkt) = myfrmGPSMessung_Mittelung.GPS_Punkte_nach_Mittelungsdialog

                    ' A transaction is opened and committed here only when none is active yet, so
                    ' an outer transaction stays with its owner.
                    Dim Start_Transaction_intern_1 = Not Globale_Objekte.SQL_Datenbankzugriff.Transaction_Aktiv
                    If Start_Transaction_intern_1 Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                    For i = 0 To abweichende_GPS_Punkte.Count - 1
                        ' The dialog's list is indexed like _GPS_Punkte, so the same index picks
                        ' the matching point.
                        _GPS_Punkte(abweichende_GPS_Punkte(i)).Punktcode_SelectedIndex = przn_GPS_Punkte(abweichende_GPS_Punkte(i)).Punktcode_SelectedIndex
                        ' Only points other than the current one that already have a stored
                        ' calculation step are saved to the database; the current point is updated
                        ' only in memory.
                        If Position_aktuell <> abweichende_GPS_Punkte(i) AndAlso
                            _GPS_Punkte(abweichende_GPS_Punkte(i)).BerechnungsschrittID > 0 Then
                            Dim BS = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritt_einzeln(_GPS_Punkte(abweichende_GPS_Punkte(i)).BerechnungsschrittID)
                            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, przn_GPS_Punkte(abweichende_GPS_Punkte(i)).Punktcode_SelectedIndex)
                            BS.Speichern(Nothing)
                        End If
                    Next
                    If Start_Transaction_intern_1 Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()

                    akt_PNR_gemittelte_Koordinaten.Y = myfrmGPSMessung_Mittelung.Mittel_Y
                    akt_PNR_gemittelte_Koordinaten.X = myfrmGPSMessung_Mittelung.Mittel_X
                    akt_PNR_gemittelte_Koordinaten.Z = myfrmGPSMessung_Mittelung.Mittel_Z
                    ' The cached mean is updated after the codes are stored, so the next check
                    ' with the same mean skips the dialog.
                    _PNR_gemittelte_Koordinaten(PNR) = akt_PNR_gemittelte_Koordinaten

                End If

                Form_Dispose_x86(myfrmGPSMessung_Mittelung)
                Return True
            Else
                _PNR_gemittelte_Koordinaten.Remove(PNR)
                Return False
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Mittelungsprüfung (PNR: " & PNR & ")!")
            If myfrmGPSMessung_Mittelung IsNot Nothing Then myfrmGPSMessung_Mittelung.Close()
            Return False
        End Try
    End Function



#Region "Tasteneingabe"

    ''' <summary>
    ''' Shared key handler for the four buttons: Alt plus a key switches the DetailView tab for that
    ''' lower-case character and marks the key as handled.
    ''' </summary>
    Private Sub cmdHinzu_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdHinzu.KeyDown,
                                                                              cmdLinksNeu.KeyDown,
                                                                              cmdLöschen.KeyDown,
                                                                              cmdRechtsNeu.KeyDown
        If e.Alt Then 'ALT+Taste -> direkter Seitenwechsel des DetailViews
            e.Handled = True
            Dim Taste As String = ChrW(e.KeyValue).ToString.ToLower
            Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, Taste)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Lets the user pick another point by its 1-based position. Current edits are buffered first,
    ''' the shown point is written back into the list before switching, and the choice is turned
    ''' back into a 0-based index.
    ''' </summary>
    Private Sub cmdNeupunktposition_Clicked(sender As Object, e As ItemEventArgs) Handles cmdNeupunktposition.Clicked
        'zu wechselnde Scroll-Position ermitteln
        Aktualisiere_Detailview_Werte(True) 'Wichtig: Daten in Puffer speichern, wenn bereits geändert wurde
        Dim neue_Position As Integer = Messwerte_Punktnavigation_Dialog(Me.Position_aktuell + 1, _GPS_Punkte.Count, Punkte_in_aktueller_Berechnung(), True)
        If neue_Position <> Me.Position_aktuell + 1 Then
            Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)
            Position_aktuell = neue_Position - 1
            Aktuellen_GPS_Punkt_anzeigen(False)
        End If
        cmdHinzu.Focus()
        ' Processes pending window messages so the new point and the focus change show at once.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds the search list for the navigation dialog with 1-based indices. For the current
    ''' point, the point number, photo state and point code come from the form controls, since edits
    ''' there may not be in the list yet. Codes not handled below leave the point code text unset.
    ''' </summary>
    Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Dim PNR_Liste As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)

        For iLoop = 0 To _GPS_Punkte.Count - 1
            Dim PNR_Suchdaten As New ctrlPunktnavigation.PNR_Suche_Daten

            PNR_Suchdaten.PNR = If(iLoop = Position_aktuell, txtPNR_N.Text, _GPS_Punkte(iLoop).PNR)
            PNR_Suchdaten.Index = iLoop + 1
            PNR_Suchdaten.Fotos_vorhanden = If(iLoop = Position_aktuell,
                                               _Foto_Dateinamen.Count > 0,
                                               _GPS_Punkte(iLoop).Foto_Dateinamen.Count > 0)

            Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes = If(iLoop = Position_aktuell, Punktcode_in_Combobox, _GPS_Punkte(iLoop).Punktcode_SelectedIndex)
            Select Case Punktcode
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    PNR_Suchdaten.Punktcode = "Neubestimmung"
                Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    PNR_Suchdaten.Punktcode = "Ignorieren"
                Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    PNR_Suchdaten.Punktcode = "Kontrolle"
                Case Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle
                    PNR_Suchdaten.Punktcode = "Abmarkungskontrolle"
                Case Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle
                    PNR_Suchdaten.Punktcode = "GNSS-Kontrolle"
            End Select

            PNR_Liste.Add(PNR_Suchdaten)
        Next

        Return PNR_Liste
    End Function

    ''' <summary>
    ''' Queries the battery only when an antenna is connected and supports it, then refreshes the
    ''' battery display. Focus goes to the page-switch button when an antenna is connected and to
    ''' the connect button otherwise.
    ''' </summary>
    Private Sub Antenne_Batteriestatus_Click(sender As Object, e As EventArgs) Handles Antenne_Batteriestatus.Click
        Try
            If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden AndAlso
                               GPS_Antenne.Unterstützt_Akkuabfrage Then
                GPS_Antenne.ParentForm = Me
                GPS_Antenne.Akkuabfrage(True)
                Antenne_prüfe_Batterieanzeige()
            End If
            If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden Then
                DetailView1.Focus()
                cmdSeiteWechseln.SetFocus()
            Else
                DetailView1.Focus()
                cmdGPS_Antenne_verbinden.SetFocus()
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Prüfung des Ladezustandes der Antennen-Batterien!")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the start or end field, with its stored point, position and height at index 0 or 1,
    ''' to the shared handler for point-number fields.
    ''' </summary>
    Private Sub txtPNR_LostFocus(sender As Object, e As ItemEventArgs) Handles txtSG_Punkt_A.LostFocus,
                                                                               txtSG_Punkt_E.LostFocus
        If sender Is txtSG_Punkt_A Then
            txtPNR_LostFocus(txtSG_Punkt_A, Nothing, Nothing, txtSG_Punkt_E, _Achsabsteckung_Punkt(0), _Achsabsteckung_Punkt_Lagen(0), _Achsabsteckung_Punkt_Höhen(0))
        ElseIf sender Is txtSG_Punkt_E Then
            txtPNR_LostFocus(txtSG_Punkt_E, Nothing, Nothing, txtSG_Punkt_E, _Achsabsteckung_Punkt(1), _Achsabsteckung_Punkt_Lagen(1), _Achsabsteckung_Punkt_Höhen(1))
        End If

        'Die Berechnung der Achse sollte bei der Osbn-Handeingabe nur bei einer PNR-Änderung stattfinden
        If Not _Achsabsteckung_Achse_wird_gewechselt Then
            Achsabsteckung_Achse_aus_Anzeige_übernehmen()
            Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
            Berechne_Achsabsteckung_Reiter()
        End If
    End Sub

End Class
