' Manages the form's list of polar points: it adds a point derived from its predecessor, deletes
' the current point, and handles the point-number fields and enable states. `_Polarpunkte` and the
' index `Position_aktuell` are the shared state; adding and deleting change both and then call
' `Aktuellen_Polarpunkt_anzeigen` to show the selected point. A new point's remark is cleaned by
' the `Bemerkung_*_entfernen` helpers before it is copied. The flags `_Verarbeite_Tastendruck` and
' `_PNR_wird_vervollständigt` keep focus handlers from running again while a field value is being
' set in code.
Imports Renvaren.Controls.DetailView

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' An `Einfüge_Position` of -1 appends the point. An index inside the list replaces the point
    ''' there, or inserts before it when the insert flag is set. Values are copied from the
    ''' predecessor point.
    ''' </summary>
    Private Sub Neupunkt_hinzu(Optional Einfüge_Position As Integer = -1, Optional Fortgesetzte_Messung As Boolean = False, Optional bei_Einfügeposition_Insert_durchführen_statt_ersetzen As Boolean = False, Optional Fokus_Setzen As Boolean = True, Optional Punktcode_auf_Neubestimmung_setzen As Boolean = False)
        Try
            Dim Vorgänger As Polarpunkt = Nothing
            ' A replace index past the end becomes an append; an insert index is kept as given.
            If Einfüge_Position > _Polarpunkte.Count - 1 AndAlso Not bei_Einfügeposition_Insert_durchführen_statt_ersetzen Then
                Einfüge_Position = -1
            End If
            ' When appending, the predecessor is the last point; otherwise it is the point before
            ' the target slot. Slot 0 has no predecessor, so the new point keeps its constructor
            ' defaults and point number "0".
            If Einfüge_Position < 0 Then
                If _Polarpunkte.Count > 0 Then
                    Vorgänger = _Polarpunkte(_Polarpunkte.Count - 1)
                End If
            ElseIf Einfüge_Position <> 0 Then
                Vorgänger = _Polarpunkte(Einfüge_Position - 1)
            End If
            If Einfüge_Position = -1 Then
                ' In edit mode an append must be confirmed. On cancel the last point is shown
                ' again, focus goes back to the add button, and nothing is added.
                If _Bearbeiten_Modus AndAlso Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then
                    Position_aktuell = _Polarpunkte.Count - 1
                    Aktuellen_Polarpunkt_anzeigen(False, True)
                    cmdHinzu.Focus()
                    Exit Sub
                End If
                If _Polarpunkte.Count > 0 Then
                    ' If the last point is still unmeasured (S and R are 0, Z is 100 or 0), no
                    ' second blank point is created; the last point is selected instead. Z = 100
                    ' is the value preset for manual SRZ entry below. This check runs only when
                    ' the view is not already on the last point, or when a measurement is being
                    ' continued.
                    If Position_aktuell <> _Polarpunkte.Count - 1 OrElse Fortgesetzte_Messung Then
                        If _Polarpunkte(_Polarpunkte.Count - 1).Messdaten.S = 0 AndAlso _Polarpunkte(_Polarpunkte.Count - 1).Messdaten.R = 0 Then
                            If _Polarpunkte(_Polarpunkte.Count - 1).Messdaten.Z = 100 OrElse _Polarpunkte(_Polarpunkte.Count - 1).Messdaten.Z = 0 Then
                                Position_aktuell = _Polarpunkte.Count - 1
                                Aktuellen_Polarpunkt_anzeigen(False, True)
                                DetailView1.SelectedItem = txtPNR_N
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            Dim Neuer_Punkt As New Polarpunkt(_Default_LST, _Default_HST, 0)
            Neuer_Punkt.PNR = "0"
            If Vorgänger IsNot Nothing Then
                ' The number is always counted on from the last point in the list, even when
                ' inserting. Dots become commas before parsing and back afterwards, so the parse
                ' follows a comma-decimal culture: "1005" with increment "1" gives "1006", and
                ' "12.5" with "0.5" gives "13.0". A non-numeric last number throws; the error
                ' dialog is shown and no point is added.
                Dim letzte_PNR As String = _Polarpunkte(_Polarpunkte.Count - 1).PNR
                Neuer_Punkt.PNR = Decimal.Add(Convert.ToDecimal(letzte_PNR.Replace(".", ",")), Convert.ToDecimal(Globale_Objekte.Parameter.PN_Inkrement.Replace(".", ","))).ToString().Replace(",", ".")
            End If
            If Vorgänger IsNot Nothing Then
                Neuer_Punkt.Punktcode_SelectedIndex = Vorgänger.Punktcode_SelectedIndex
                ' A predecessor code of Ignorieren, or axis staking mode, is not carried over; the
                ' point becomes a Neubestimmung.
                If Neuer_Punkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Ignorieren OrElse Achsabsteckung_Modus Then
                    Neuer_Punkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End If
                Neuer_Punkt.Reflektorhöhe = Vorgänger.Reflektorhöhe
                Neuer_Punkt.SY = Vorgänger.SY
                ' The remark is copied without E= and HP= tokens and without AUTOGRAF codes.
                Neuer_Punkt.Bemerkung = Funktionen.Bemerkung_AUTOGRAF_Codes_entfernen(Bemerkung_HP_Info_entfernen(Bemerkung_E_Info_entfernen(Vorgänger.Bemerkung)))
                ' In topography mode (index 1) an open line is continued. Only a single capture
                ' whose function is Linienpunkt is copied, as a new capture with the same function
                ' and line type; other functions, such as a line end, are not continued.
                If cmbTopografieModus.SelectedIndex = 1 Then
                    If Vorgänger.Linienerfassungen.Count = 1 Then
                        With Vorgänger.Linienerfassungen(0)
                            Select Case .Linienfunktion
                                Case Linienerfassung.eLinienfunktion.Linienpunkt
                                    Dim Neue_Linienerfassung As New Linienerfassung()
                                    Neue_Linienerfassung.Linienfunktion = .Linienfunktion
                                    Neue_Linienerfassung.Linienart = .Linienart
                                    Neuer_Punkt.Linienerfassungen.Add(Neue_Linienerfassung)
                            End Select
                        End With
                    ElseIf Vorgänger.Linienerfassungen.Count > 1 Then
                        ' When the predecessor has several captures, the code searches backwards
                        ' from the insert or current position, clamped to the last index. It stops
                        ' at the first point with exactly one capture and copies that capture only
                        ' if it is a Linienpunkt. Start positions 0 and 1 skip the search.
                        Dim Startposition As Integer = Position_aktuell
                        If Einfüge_Position >= 0 Then
                            Startposition = Einfüge_Position
                        End If
                        If Startposition > 1 Then
                            For i As Integer = Math.Min(Startposition, _Polarpunkte.Count - 1) To 0 Step -1
                                If _Polarpunkte(i).Linienerfassungen.Count = 1 Then
                                    With _Polarpunkte(i).Linienerfassungen(0)
                                        Select Case .Linienfunktion
                                            Case Linienerfassung.eLinienfunktion.Linienpunkt
                                                Dim Neue_Linienerfassung As New Linienerfassung()
                                                Neue_Linienerfassung.Linienfunktion = .Linienfunktion
                                                Neue_Linienerfassung.Linienart = .Linienart
                                                Neuer_Punkt.Linienerfassungen.Add(Neue_Linienerfassung)
                                        End Select
                                    End With
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' This explicit request overrides whatever code was derived above.
            If Punktcode_auf_Neubestimmung_setzen Then
                Neuer_Punkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
            End If
            ' For manual SRZ entry the zenith angle starts at 100, which the empty-point check
            ' above also treats as unmeasured.
            If _SRZ_Manuelle_Eingabe Then
                Neuer_Punkt.Messdaten.Z = 100
            End If
            ' The line eccentricity is carried over only for the parameter value "LExz. schräg
            ' (x)".
            If Vorgänger IsNot Nothing AndAlso Globale_Objekte.Parameter.LinExzArt = "LExz. schräg (x)" Then
                Neuer_Punkt.Messdaten.Exz_Lin = Vorgänger.Messdaten.Exz_Lin
            End If
            ' After storing the point, `Position_aktuell` points to it so the display below shows
            ' the new point.
            If Einfüge_Position < 0 Then
                _Polarpunkte.Add(Neuer_Punkt)
                Position_aktuell = _Polarpunkte.Count - 1
            Else
                If Not bei_Einfügeposition_Insert_durchführen_statt_ersetzen Then
                    _Polarpunkte(Einfüge_Position) = Neuer_Punkt
                Else
                    _Polarpunkte.Insert(Einfüge_Position, Neuer_Punkt)
                End If
                Position_aktuell = Einfüge_Position
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Hinzufügen eines Polarpunktes!")
        End Try
        ' This refresh and the focus step run even when adding failed, so the view stays in step
        ' with the list.
        Aktuellen_Polarpunkt_anzeigen(False, True)
        If Fokus_Setzen Then
            DetailView1.SelectedItem = txtPNR_N
        End If
    End Sub

    Private Shared Function Bemerkung_E_Info_entfernen(Bemerkung As String) As String
        Return Bemerkung_Info_entfernen(Bemerkung, "E=")
    End Function

    Private Shared Function Bemerkung_HP_Info_entfernen(Bemerkung As String) As String
        Return Bemerkung_Info_entfernen(Bemerkung, "HP=")
    End Function

    ''' <summary>
    ''' Each token that begins with the marker is cut up to the next space, and the space itself
    ''' stays. The text is uppercased only for the search, so the marker must be given in uppercase,
    ''' and "e=" in the text also matches. Example: "Mauer E=0.12 HP=3" with "E=" gives "Mauer
    ''' HP=3"; then "HP=" has no following space, so the text is cut at the marker and trimmed to
    ''' "Mauer". Null or blank input gives an empty string, and on an error the original text is
    ''' returned.
    ''' </summary>
    Private Shared Function Bemerkung_Info_entfernen(Bemerkung As String, zu_entfernende_Info As String) As String
        Try
            If Bemerkung Is Nothing OrElse Bemerkung.Trim() = "" Then
                Return String.Empty
            End If
            Dim Ergebnis As String = Bemerkung
            Dim Position As Integer = Ergebnis.ToUpper().IndexOf(zu_entfernende_Info)
            Do While Position > -1
                Dim Position_Ende As Integer = Ergebnis.IndexOf(" ", Position + 1)
                If Position_Ende > -1 Then
                    Ergebnis = Ergebnis.Remove(Position, Position_Ende - Position)
                Else
                    Ergebnis = Ergebnis.Substring(0, Position)
                End If
                Position = Ergebnis.ToUpper().IndexOf(zu_entfernende_Info)
            Loop
            Return Ergebnis.Trim()
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Anpassen der Bemerkungszeile ('" & Bemerkung & "')")
            Return Bemerkung
        End Try
    End Function

    ''' <summary>
    ''' Returns False in topography mode when line end is combined with arc start. It also warns the
    ''' user and focuses the line-function button, so callers should stop on False.
    ''' </summary>
    Private Function Linienerfassung_prüfen() As Boolean
        If cmbTopografieModus.SelectedIndex = 1 AndAlso cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.Linienende) AndAlso cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.Bogenanfang) Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte Linienfunktion prüfen:" & Environment.NewLine & Environment.NewLine & "Eine Kombination aus Linienende '" & cmdAGLinienfunktion.Text & "' und Bogenanfang '" & cmdAGBogenfunktion.Text & "' ist nicht möglich.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            cmdAGLinienfunktion.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Deletion is refused with a beep while a measurement is running. A point tied to a
    ''' computation step (ID &gt; 0) is removed only after the confirmation query.
    ''' </summary>
    Private Sub cmdLöschen_Click(sender As Object, e As EventArgs) Handles cmdLöschen.Click
        Try
            If Messung_läuft Then
                Beep()
                Exit Sub
            End If
            If _Polarpunkte(Position_aktuell).BerechnungsschrittID <= 0 OrElse Funktionen.Berechnung_Punkt_löschen_Abfrage(_Polarpunkte(Position_aktuell).PNR, _Polarpunkte(Position_aktuell).BerechnungsschrittID) Then
                _Polarpunkte.RemoveAt(Position_aktuell)
                ' The previous point becomes current; deleting index 0 gives -1, which is clamped
                ' to 0. If the list becomes empty, a blank default point is added, so the list
                ' never stays empty.
                Position_aktuell -= 1
                If Position_aktuell < 0 Then
                    Position_aktuell = 0
                End If
                If _Polarpunkte.Count = 0 Then
                    _Polarpunkte.Add(New Polarpunkt(_Default_LST, _Default_HST, 0))
                    Position_aktuell = 0
                    txtPNR_N.SetFocus()
                End If
                Aktuellen_Polarpunkt_anzeigen(False, True)
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Löschen eines Polarpunktes!")
        End Try
    End Sub

    ''' <summary>
    ''' The target-point detail fields are usable only with a real point number; "0", the default
    ''' number of a new point, counts as none.
    ''' </summary>
    Private Sub txtPNR_N_Changed(sender As Object, e As ItemEventArgs) Handles txtPNR_N.Changed
        If txtPNR_N.Value Is Nothing OrElse txtPNR_N.Value = "0" OrElse txtPNR_N.Value = "" Then
            Zielpunkt_Details_enablen(False)
        Else
            Zielpunkt_Details_enablen(True)
        End If
    End Sub

    Private Sub txtPNR_Absteckung_LostFocus(sender As Object, e As ItemEventArgs) Handles txtPNR_Absteckung.LostFocus
        If Not _Verarbeite_Tastendruck Then
            _Zuletzt_Selektiertes_Control = txtPNR_Absteckung
            ' Completion runs only for a non-empty value other than "0" that differs from the last
            ' recorded number. Both flags are set during the assignment so that events it raises
            ' skip this logic.
            If Not _Verarbeite_Tastendruck AndAlso Not _PNR_wird_vervollständigt AndAlso txtPNR_Absteckung.Value IsNot Nothing AndAlso txtPNR_Absteckung.Value.ToString().Trim() <> String.Empty AndAlso txtPNR_Absteckung.Value.ToString().Trim() <> "0" AndAlso _letzte_PNR_Absteckung <> txtPNR_Absteckung.Value.ToString().Trim() Then
                _Verarbeite_Tastendruck = True
                _PNR_wird_vervollständigt = True
                txtPNR_Absteckung.Value = Funktionen.Ermittle_Ähnliche_PNR(CStr(txtPNR_Absteckung.Value), Nothing, True, False, True, "", False, txtPNR_Absteckung.Tag)
                _Verarbeite_Tastendruck = False
                _PNR_wird_vervollständigt = False
            End If
            _letzte_PNR_Absteckung = Convert.ToString(txtPNR_Absteckung.Value).Trim()
            ' Staking mode is re-initialised on every focus loss, whether or not the number was
            ' completed.
            Initialisiere_Absteckungsmodus(False)
        End If
    End Sub

    ''' <summary>
    ''' Records the current staking number; blank or "0" clears the record.
    ''' </summary>
    Private Sub txtPNR_Absteckung_Changed(sender As Object, e As ItemEventArgs) Handles txtPNR_Absteckung.Changed
        If txtPNR_Absteckung.Value IsNot Nothing AndAlso txtPNR_Absteckung.Value.ToString().Trim() <> String.Empty AndAlso txtPNR_Absteckung.Value.ToString().Trim() <> "0" Then
            _letzte_PNR_Absteckung = txtPNR_Absteckung.Value.ToString().Trim()
        Else
            _letzte_PNR_Absteckung = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' On leaving the new-point number field, its input is corrected and checked against existing
    ''' numbers. This is skipped while a keypress is being handled.
    ''' </summary>
    Private Sub txtPNR_N_LostFocus(sender As Object, e As ItemEventArgs) Handles txtPNR_N.LostFocus
        If Not _Verarbeite_Tastendruck Then
            _Zuletzt_Selektiertes_Control = txtPNR_N
            Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_N)
            Neupunktnummer_vorhanden_prüfen()
        End If
    End Sub

    Private Sub Hauptform_Buttons_enablen(enabled As Boolean)
        DetailView1.Enabled = enabled
        cmdHinzu.Enabled = enabled
        cmdLinksNeu.Enabled = enabled
        cmdLöschen.Enabled = enabled
        cmdRechtsNeu.Enabled = enabled
        cmdFoto.Enabled = enabled
        cmdPNR_N.Enabled = enabled
        ' The measurement buttons stay disabled in edit mode even when the form is enabled.
        cmdMessung_E.Enabled = enabled AndAlso Not _Bearbeiten_Modus
        cmdMessung_I.Enabled = enabled AndAlso Not _Bearbeiten_Modus
        cmdMessung_R.Enabled = enabled AndAlso Not _Bearbeiten_Modus
        cmdMessung_W.Enabled = enabled AndAlso Not _Bearbeiten_Modus
    End Sub

    Private Sub Zielpunkt_Details_enablen(enabled As Boolean)
        txtBemerkungZielpunkt.Enabled = enabled
        cmbOA.Enabled = enabled
        txtABM.Enabled = enabled
        txtDES.Enabled = enabled
        txtGST.Enabled = enabled
        txtKST.Enabled = enabled
        txtLEH.Enabled = enabled
        txtSE.Enabled = enabled
        txtSY.Enabled = enabled
        ' On portrait screens the separate portrait LEH and SE fields are used, and the standard
        ' ones stay disabled.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            txtLEH.Enabled = False
            txtSE.Enabled = False
            txtLEH_Hochformat.Enabled = enabled
            txtSE_Hochformat.Enabled = enabled
        End If
    End Sub

End Class
