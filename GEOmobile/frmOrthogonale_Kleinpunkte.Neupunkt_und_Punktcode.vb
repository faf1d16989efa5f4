' Keeps the working data for each new point of an orthogonal small-point computation and moves the
' current stake-out entry into the target-point list `_Neupunkte`. The move step adds an empty
' entry when needed, writes the stake-out fields into the new-point fields and calls `Berechnen`.
' It then stores the result and steps the point number on. `Punktcode_in_Combobox` converts
' between point codes and combobox positions, and the layout depends on
' `Parameter.Punktcode_Kontrollpunkt_anbieten`. When the form is shown outside edit mode, input
' starts at `txtPNR_A`.
Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' One entry of `_Neupunkte`, holding the point attributes, coordinates and the two offsets
    ''' along and across the line. `ID` and `Berechnungsschritt_ID` start at -1.
    ''' </summary>
    Private Class Neupunkt
        Public Punktcode As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung 'via Combobox oder Programm festgelegt. Bei Ignorieren auch übergangsweise während der Berechnung möglich

        Public Linie As Double
        Public seitlich As Double

        Public PNR As String = ""
        Public SY As String = ""
        Public ABM As String = ""
        Public OA As String = ""
        Public OA_SelectedIndex As Integer
        Public GST As String = ""
        Public DES As String = ""
        Public KST As String = ""
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public ID As Integer = -1
        Public Berechnungsschritt_ID As Integer = -1
        ''' <summary>
        ''' Counts an entry as measured as soon as either offset is non-zero. For example, Linie 0
        ''' and seitlich 2.5 gives True. An entry with both offsets exactly 0 gives False, and then
        ''' no further entry is appended.
        ''' </summary>
        Public Function Linie_oder_seitlich_vorhanden() As Boolean
            Return Me.Linie <> 0 OrElse Me.seitlich <> 0
        End Function

        Public Absteckung_ALT_Punkt As Boolean = False 'zeigt in der Zielpunktliste an, dass dieser Punkt bereits schon mal als Absteckung durchgeführt wurde

    End Class

    ''' <summary>
    ''' Returns False without changing the list when the demo limit is reached or no point number is
    ''' entered. Otherwise it always ends by returning True.
    ''' </summary>
    Private Function Aktuelle_Absteckung_zu_Zielpunkten_übertragen() As Boolean
        'Gibt true zurück, falls der Neupunkt hinzugefügt wurde, false wenn nicht
        If Demomodus AndAlso _Neupunkte.Count >= Demomodus_Berechnungspunkte_maximal Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & CStr(Demomodus_Berechnungspunkte_maximal) & " Punkten je Berechnung in der Demoversion wurde erreicht!")

            Return False
        End If

        Aktualisiere_Detailview_Werte(True)
        ' A point number counts as missing if it is Nothing, or if it is empty or "0" after
        ' trimming.
        If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Value.ToString.Trim = "0" OrElse txtPNR_Absteckung.Value.ToString.Trim = "" Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Punkt eingeben.")
            txtPNR_Absteckung.SetFocus()
            Return False
        End If

        Cursor_Waitcursor()
        ' Lets the form process pending messages so the wait cursor can appear before the work
        ' starts.
        Application.DoEvents()
        ' If an older entry is on screen, it is written back first and the view jumps to the last
        ' entry. If the last entry is on screen, it is only updated when it already has offsets.
        If Not Position_aktuell = _Neupunkte.Count - 1 Then 'also es handelt sich bei der aktuellen Position NICHT um die neueste Absteckstrecke --> zu unterst in die Liste hängen
            'The current absteckstrecke will be set to the last position and displayed

            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

            Position_aktuell = _Neupunkte.Count - 1
            Aktuellen_Neupunkt_anzeigen()
        Else 'Die aktuelle Absteckung aktualisieren 
            If _Neupunkte(Position_aktuell).Linie_oder_seitlich_vorhanden Then 'allerdings nur, wenn der vorhergehende Punkt berechnet wurde
                Angezeigten_Neupunkt_in_Liste_aktualisieren(False, False)
            End If
        End If

        'Neuen Punkt in die Liste aufnehmen, falls der Vorgänger gemessen wurde
        If _Neupunkte(Position_aktuell).Linie_oder_seitlich_vorhanden Then Neupunkt_hinzu(True)


        ' The setter picks index 2 or 1 here, depending on whether the control-point entry is
        ' offered.
        Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Absteckung
        txtPNR_N.Value = txtPNR_Absteckung.Value

        Dim Punktnummer_alt = CStr(txtPNR_Absteckung.Value)

        txtSY.Value = txtSY_Absteckung.Value
        ' An empty ABM becomes Nothing rather than an empty string.
        txtABM.Value = If(txtABM_Absteckung.Value = "", Nothing, txtABM_Absteckung.Value)
        txtGST.Value = txtGST_Absteckung.Value
        txtDES.Value = txtDES_Absteckung.Value
        txtKST.Value = txtKST_Absteckung.Value
        Funktionen.Combobox_FindeWert(cmbOA, CStr(txtOA_Absteckung.Value))


        ' The computation runs on the copied fields first, so the list update below stores the
        ' computed values. Only after that is a fresh entry appended.
        Berechnen(False)


        Angezeigten_Neupunkt_in_Liste_aktualisieren(False, True)


        Neupunkt_hinzu(False)

        'PNR automatisch weiterschalten
        txtPNR_Absteckung.Value = txtPNR_N.Value
        Leeren(False, 3)
        Dim neue_Punktnummer = ""
        Try
            ' Adds `PN_Inkrement` as a decimal after swapping "." for ",", then swaps back. With a
            ' comma-decimal culture, "12.5" plus "0.5" gives "13.0". On any conversion error the
            ' exception is swallowed and the field is set to an empty string.
            neue_Punktnummer = (Convert.ToDecimal(Punktnummer_alt.Replace(".", ",")) + Convert.ToDecimal(Parameter.PN_Inkrement.Replace(".", ","))).ToString.Replace(",", ".")
        Catch ex As Exception

        End Try
        txtPNR_Absteckung.Text = neue_Punktnummer
        ' After appending, the shown entry is the last one, so the header reads "Punkt n von n".
        HeaderAbsteckung2.Label = "Punkt " & CStr(_Neupunkte.Count) & " von " & CStr(_Neupunkte.Count)
        Cursor_Default()
        txtPNR_Absteckung.SetFocus()
        Return True
    End Function

    ''' <summary>
    ''' With the control-point option, indices 0 to 3 mean Neubestimmung, Kontrollpunkt, Absteckung
    ''' and Ignorieren. Without it, 0 to 2 mean Neubestimmung, Absteckung and Ignorieren. Any other
    ''' index, including -1, reads as Neubestimmung.
    ''' </summary>
    Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
        Get
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Case 2
                        Return Berechnungsschritt.mögliche_Punktcodes.Absteckung
                    Case 3
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            Else
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Absteckung
                    Case 2
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If

        End Get
        Set(value As Berechnungsschritt.mögliche_Punktcodes)
            ' This is the inverse of the getter. Without the option, Kontrollpunkt and any
            ' unlisted code select index 0, so reading the property back then yields
            ' Neubestimmung.
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Absteckung
                        cmbNeupunktArt.SelectedIndex = 2
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 3
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            Else
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Absteckung
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 2
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            End If
        End Set
    End Property

#Region "Messung statt Berechnung"

    ''' <summary>
    ''' Only outside edit mode: clears `txtPNR_A`, selects it in the detail view and focuses it, so
    ''' entry begins with an empty first point number.
    ''' </summary>
    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _Bearbeiten_Modus = False Then
            txtPNR_A.Text = String.Empty
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_A
            txtPNR_A.SetFocus()
        End If
    End Sub

#End Region

End Class
