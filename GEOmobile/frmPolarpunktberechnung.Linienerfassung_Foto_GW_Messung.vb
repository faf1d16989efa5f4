' Switches the topography input page between a full attribute layout and a line-capture layout,
' and lets the user cycle line type, line function and arc function with buttons. The chosen
' values are written into the first entry of the in-memory line-capture list, and the buttons are
' then redrawn from that list. The file also opens the line management dialog and writes edited
' parallel lines back to the points and the database. It drives the camera button for detail pages
' 1 and 2, and it runs the straight-line/angle panel, where three radio buttons choose which slot
' of _GW_Messdaten (HP1, HP2, P) the next measurement fills before Messung_auslösen is triggered.
Option Explicit On
Option Strict On

Imports System.threading
Imports NorbeTia.Tachymeter

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Variablen"

#End Region

#Region "Steuerelemente"
#End Region

#Region "zentrale Tachymeterfunktionen"
    Private Sub cmdAchsabsteckung_IOT_Click(sender As Object, e As EventArgs) Handles cmdAchsabsteckung_T.Click, cmdAchsabsteckung_I.Click, cmdAchsabsteckung_O.Click
        If sender Is cmdAchsabsteckung_O Then
            Me.Messmodus = Parameter.Messmodus.Achsabsteckung_O
        Else
            Me.Messmodus = Parameter.Messmodus.Achsabsteckung_I
        End If

        Me.cmdAchsabsteckung_Meßwerte_neu_Messen_Click(sender, New EventArgs)
    End Sub
#End Region

#Region "Topomodus, Linienerfassung, AutoGewinn_Pnr, Foto, Gerade-Winkel-Messung"

    ''' <summary>
    ''' Index 1 is the line-capture layout: attribute fields are hidden, their widths collapse to
    ''' zero and the three line-type items appear. Any other index restores the attribute layout.
    ''' Example with Skalierungsfaktor_X = 1.5: txtSY is 135 wide in line-capture mode and 180
    ''' otherwise.
    ''' </summary>
    Private Sub cmbTopografieModus_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbTopografieModus.Changed
        If Me.cmbTopografieModus.SelectedIndex = 1 Then
            Me.txtABM.Visible = False
            Me.txtGST.Visible = False
            Me.txtGST.NewLine = False
            Me.txtDES.Visible = False
            Me.cmbOA.Visible = False
            Me.txtKST.Visible = False
            Me.txtKST.NewLine = False
            Me.Item46.Visible = False
            Me.Item46.NewLine = False

            ' Hidden items also get width zero and NewLine False, so they neither take space nor
            ' force a line break in the detail view.
            Me.txtSY.ItemWidth = CInt(90 * Skalierungsfaktor_X)
            Me.txtABM.ItemWidth = 0
            Me.txtGST.ItemWidth = 0
            Me.txtDES.ItemWidth = 0
            Me.Item46.ItemWidth = 0
            Me.ItemAGLinienartOben.Visible = True
            Me.ItemAGLinienartUnten.Visible = True
            Me.ItmAGLinienart.Visible = True
        Else
            Me.txtABM.Visible = True
            Me.txtGST.Visible = True
            Me.txtGST.NewLine = True
            Me.txtDES.Visible = True
            Me.cmbOA.Visible = True
            Me.txtKST.Visible = True
            Me.txtKST.NewLine = True
            Me.Item46.Visible = True
            Me.Item46.NewLine = True

            Me.txtSY.ItemWidth = CInt(120 * Skalierungsfaktor_X)
            Me.txtABM.ItemWidth = CInt(100 * Skalierungsfaktor_X)
            Me.txtGST.ItemWidth = CInt(120 * Skalierungsfaktor_X)
            Me.txtDES.ItemWidth = CInt(100 * Skalierungsfaktor_X)
            Me.Item46.ItemWidth = -1
            Me.ItemAGLinienartOben.Visible = False
            Me.ItemAGLinienartUnten.Visible = False
            Me.ItmAGLinienart.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The line-type row item does not keep focus itself. It hands focus on to the function button
    ''' when that is usable, otherwise to the dialog button.
    ''' </summary>
    Private Sub itmAGLinienart_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles ItmAGLinienart.GotFocus
        If Me.cmdAGLinienfunktion.Enabled Then
            Me.cmdAGLinienfunktion.Focus()
        Else
            Me.cmdAGDialog.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cycles the line-type button through the line types stored in the database, wrapping from the
    ''' last back to the first. Example: list "1-1", "1-2", "2-1" with text "2-1" gives "1-1". If
    ''' the current text is not in the list, it stays as it is.
    ''' </summary>
    Private Sub cmdAGLinienarten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAGLinienarten.Click
        Try
            ' With no stored line types there is nothing to cycle, so the line management dialog
            ' opens instead.
            If Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB.Count = 0 Then
                Me.Linienverwaltung_aufrufen()
            Else
                Dim aktueller_Text As String = Me.cmdAGLinienarten.Text
                If aktueller_Text = String.Empty Then
                    Me.cmdAGLinienarten.Text = Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB.Item(0)
                Else
                    For i = 0 To Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB.Count - 1
                        ' The loop compares against the saved aktueller_Text, not the button text
                        ' it just changed, so it advances only one step per click.
                        If Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB.Item(i) = aktueller_Text Then
                            If i = Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB.Count - 1 Then
                                Me.cmdAGLinienarten.Text = Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB(0)
                            Else
                                Me.cmdAGLinienarten.Text = Globale_Objekte.Parameter.Linienerfassung_Linienarten_in_DB(i + 1)
                            End If
                        End If
                    Next
                End If
                ' Runs only on the cycling path; the dialog path redraws the buttons itself
                ' through Linienerfassungen_darstellen.
                aktualisiere_Linienerfassung_im_RAM()
            End If
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Wechseln der Linienart!", False)
        End Try
    End Sub

    ''' <summary>
    ''' Guarantees at least one entry, then copies the three button texts into entry 0 only. The
    ''' function and arc enums are taken as positions in their string lists, so those lists must be
    ''' in the same order as the enum values.
    ''' </summary>
    Private Sub aktualisiere_Linienerfassung_im_RAM()
        If Me._Linienerfassungen.Count = 0 Then
            Dim NeueLinienerfassung As New Linienerfassung
            Me._Linienerfassungen.Add(NeueLinienerfassung)
        End If
        ' Only entry 0 is written. This matches the enable rules in Linienerfassungen_darstellen,
        ' which disable the buttons as soon as more than one entry exists.
        Me._Linienerfassungen(0).Linienart = Me.cmdAGLinienarten.Text
        Me._Linienerfassungen(0).Linienfunktion = CType(Linienerfassung.Linienfunktionen_StringListe.IndexOf(Me.cmdAGLinienfunktion.Text), Linienerfassung.eLinienfunktion)
        Me._Linienerfassungen(0).Bogenfunktion = CType(Linienerfassung.Bogenfunktionen_StringListe.IndexOf(Me.cmdAGBogenfunktion.Text), Linienerfassung.eBogenfunktion)
        Linienerfassungen_darstellen()
    End Sub

    ''' <summary>
    ''' Redraws the three line buttons from _Linienerfassungen. No entries gives an empty type and
    ''' "ohne" for both functions. One entry shows that entry. Several entries show their sorted
    ''' numeric line IDs, with both functions shown as "ohne".
    ''' </summary>
    Private Sub Linienerfassungen_darstellen()
        Dim Linienerfassung_Text As String

        ' Function editing is possible only with zero or one entry; several lines can be edited
        ' only in the dialog.
        Me.cmdAGLinienfunktion.Enabled = Me._Linienerfassungen.Count <= 1

        If Me._Linienerfassungen.Count > 0 Then
            If Me._Linienerfassungen.Count = 1 Then
                With Me._Linienerfassungen(0)
                    Me.cmdAGLinienarten.Text = .Linienart
                    Me.cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(.Linienfunktion)
                    Me.cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(.Bogenfunktion)
                End With
            Else
                Dim Linien_IDs As New List(Of Integer)
                For Each einzelne_Linienerfassung In Me._Linienerfassungen
                    ' Each Linienart must begin with an integer before the first hyphen, or CInt
                    ' throws.
                    Linien_IDs.Add(CInt(einzelne_Linienerfassung.Linienart.Split(CChar("-"))(0))) 'Bsp: "1-2" --> "1"
                Next
                ' Example: entries "3-1" and "1-2" give IDs 3 and 1, sorted to 1, 3, and the
                ' button shows "1, 3".
                Linien_IDs.Sort()

                Linienerfassung_Text = String.Empty
                For Each Linien_ID In Linien_IDs
                    If Linienerfassung_Text <> String.Empty Then
                        Linienerfassung_Text &= ", "
                    End If
                    Linienerfassung_Text &= CStr(Linien_ID)
                Next

                Me.cmdAGLinienarten.Text = Linienerfassung_Text
                Me.cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
                Me.cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.ohne)
            End If
        Else
            Me.cmdAGLinienarten.Text = String.Empty
            Me.cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
            Me.cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.ohne)
        End If

        ' The arc and line-type buttons are usable only when the function button is enabled and
        ' its function is not "ohne". Example: one entry with function "ohne" disables both.
        Me.cmdAGBogenfunktion.Enabled = Me.cmdAGLinienfunktion.Enabled AndAlso Me.cmdAGLinienfunktion.Text <> Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
        Me.cmdAGLinienarten.Enabled = Me.cmdAGBogenfunktion.Enabled
    End Sub

    ''' <summary>
    ''' Steps to the next line function, wrapping to the first. An unknown text (IndexOf = -1) also
    ''' restarts at the first item.
    ''' </summary>
    Private Sub cmdAGLinienfunktion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAGLinienfunktion.Click
        Dim Linienfunktion_akt_Index As Integer = Linienerfassung.Linienfunktionen_StringListe.IndexOf(Me.cmdAGLinienfunktion.Text)

        If Linienfunktion_akt_Index < 0 OrElse Linienfunktion_akt_Index = Linienerfassung.Linienfunktionen_StringListe.Count - 1 Then
            Me.cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktionen_StringListe.Item(0)
        Else
            Me.cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktionen_StringListe.Item(Linienfunktion_akt_Index + 1)
        End If

        ' The enable states are recomputed right away from the new text, so a switch to "ohne"
        ' locks the arc and type buttons at once.
        Me.cmdAGBogenfunktion.Enabled = Me.cmdAGLinienfunktion.Enabled AndAlso Me.cmdAGLinienfunktion.Text <> Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
        Me.cmdAGLinienarten.Enabled = Me.cmdAGBogenfunktion.Enabled

        ' If no line type is chosen yet, the type handler picks the first stored type or opens the
        ' dialog when none exist. This must happen before the write below so the entry gets a
        ' type.
        If Me.cmdAGLinienarten.Text = String.Empty Then Me.cmdAGLinienarten_Click(Nothing, Nothing)
        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Same cycling as for the line function, applied to the arc function list, followed by the RAM
    ''' update.
    ''' </summary>
    Private Sub cmdAGBogenfunktion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAGBogenfunktion.Click
        Dim Bogenfunktion_Index As Integer = Linienerfassung.Bogenfunktionen_StringListe.IndexOf(Me.cmdAGBogenfunktion.Text)

        If Bogenfunktion_Index < 0 OrElse Bogenfunktion_Index = Linienerfassung.Bogenfunktionen_StringListe.Count - 1 Then
            Me.cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktionen_StringListe.Item(0)
        Else
            Me.cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktionen_StringListe.Item(Bogenfunktion_Index + 1)
        End If
        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Opens the line management dialog with the current line list, the current point's step ID and
    ''' all polar points. It returns OK only when the dialog was confirmed; it returns Cancel
    ''' otherwise and also on any exception.
    ''' </summary>
    Private Function Linienverwaltung_aufrufen() As DialogResult
        Dim Ergebnis As DialogResult = DialogResult.Cancel

        Try
            Using frmLinienerfassung As New frmLinienerfassung
                ' Fails with an exception if Position_aktuell is not a valid index into
                ' _Polarpunkte; the Catch then reports it.
                frmLinienerfassung.Linienerfassungen_initialisieren(Me._Linienerfassungen, Me._Polarpunkte(Me.Position_aktuell).BerechnungsschrittID, Nothing, Me._Polarpunkte)

                If frmLinienerfassung.ShowDialog = DialogResult.OK Then
                    'Die Punkte werden per "ByRef" übergeben und sind somit in der Liste der Polarpunkte bereits aktualisiert.
                    Me._Linienerfassungen = frmLinienerfassung.Linienerfassungen_aus_Dialog
                    Ergebnis = DialogResult.OK
                End If


                ' Runs whether the dialog ended with OK or not. Parallel lines edited in the
                ' dialog are handed back either way.
                If frmLinienerfassung.bearbeitete_Parallelen_AnfangspunktIDs.Count > 0 Then
                    'Linienerfassung (alle Linien) an Parallelpunkte weitergeben:
                    For i = 0 To Me._Polarpunkte.Count - 1
                        ' For each point whose step ID was edited as a parallel start point, the
                        ' matching point is looked up in the dialog's point list by step ID.
                        If frmLinienerfassung.bearbeitete_Parallelen_AnfangspunktIDs.Contains(Me._Polarpunkte(i).BerechnungsschrittID) Then
                            Dim Anfangspunkt_der_Linie As Polarpunkt = Nothing
                            For Each Parallelen_Punkt In frmLinienerfassung.Berechnungspunkte_Polar
                                If Parallelen_Punkt.BerechnungsschrittID = Me._Polarpunkte(i).BerechnungsschrittID Then
                                    Anfangspunkt_der_Linie = Parallelen_Punkt
                                    Exit For
                                End If
                            Next
                            ' Points with no match in the dialog's list are left unchanged and
                            ' nothing is saved for them.
                            If Not Anfangspunkt_der_Linie Is Nothing Then
                                Me._Polarpunkte(i).Linienerfassungen = Anfangspunkt_der_Linie.Linienerfassungen
                                'und in die Datenbank übertragen:
                                Dim aktueller_Berechnungsschritt = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritt_einzeln(Me._Polarpunkte(i).BerechnungsschrittID)
                                ' The step is loaded from the database by ID, its line captures
                                ' are stored as an XML string, and it is saved at once, so the
                                ' database matches the in-memory point.
                                aktueller_Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen, Linienerfassung.ToXMLString(Me._Polarpunkte(i).Linienerfassungen))
                                aktueller_Berechnungsschritt.Speichern(Nothing)
                            End If
                        End If
                    Next
                End If


                ' Redraws the buttons after every dialog use, because the line list may have been
                ' replaced.
                Linienerfassungen_darstellen()
            End Using
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler in der Linienverwaltung!")
        End Try

        Return Ergebnis
    End Function

    ''' <summary>
    ''' Focus moves to the add button only after a confirmed dialog; on Cancel it stays where it
    ''' was.
    ''' </summary>
    Private Sub cmdAGDialog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAGDialog.Click
        If Me.Linienverwaltung_aufrufen = DialogResult.OK Then
            Me.cmdHinzu.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the photo dialog for the point on the active page. The optional flag is passed through
    ''' to start the camera app directly. While a measurement runs, it only beeps and returns, and
    ''' then the camera icon is not refreshed either.
    ''' </summary>
    Private Sub Kamera_Button_Klick(Optional ByVal Kamera_App_direkt_starten As Boolean = False)
        Try
            If Messung_läuft Then
                Beep()
                Exit Sub
            End If
            ' Page 1 needs only a point number. Page 2 also needs a completed measurement, checked
            ' by a non-empty _zuletzt_gemessene_PNR_Absteckung. Other pages do nothing.
            If Me.DetailView1.CurrentPageIndex = 1 Then
                If Me.txtPNR_N.Text Is Nothing OrElse Me.txtPNR_N.Text.Trim = String.Empty Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst eine PNR eintragen.")
                Else
                    ' The dialog gets the current file-name list and returns the updated list,
                    ' which replaces the stored one.
                    Me._Foto_Dateinamen = Fotodialog_anzeigen(Me._Foto_Dateinamen, Me.txtPNR_N.Text, False, Kamera_App_direkt_starten)
                End If
            ElseIf Me.DetailView1.CurrentPageIndex = 2 Then
                If Me.txtPNR_Absteckung.Text Is Nothing OrElse Me.txtPNR_Absteckung.Text.Trim = String.Empty Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst eine PNR eintragen.")
                ElseIf Me._zuletzt_gemessene_PNR_Absteckung = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst die Messung durchführen.")
                Else
                    Me._Foto_Dateinamen_Absteckung = Fotodialog_anzeigen(Me._Foto_Dateinamen_Absteckung, Me.txtPNR_Absteckung.Text, False, Kamera_App_direkt_starten)
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige des Foto-Dialogs!")
        End Try
        ' Outside the Try, so the icon is refreshed even after a dialog error.
        Me.Kamera_Button_anpassen()
    End Sub

    Private Sub cmdFoto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFoto.Click
        Me.Kamera_Button_Klick()
    End Sub

    ''' <summary>
    ''' A right-click goes the same way as a click but asks for the camera app to start directly.
    ''' </summary>
    Private Sub cmdFoto_Rechtsklick(ByVal sender As MideVo_Controls.ImageButton_MideVo) Handles cmdFoto.Rechtsklick
        Me.Kamera_Button_Klick(True)
    End Sub

    ''' <summary>
    ''' Shows the camera icon with a check mark when the active page has photos. Pages other than 1
    ''' and 2 count as having none. The cache means images are only reassigned when the state
    ''' actually changes.
    ''' </summary>
    Private Sub Kamera_Button_anpassen()
        Dim neuer_Status As Boolean = False

        If Me.DetailView1.CurrentPageIndex = 1 Then
            neuer_Status = Me._Foto_Dateinamen.Count > 0
        ElseIf Me.DetailView1.CurrentPageIndex = 2 Then
            neuer_Status = Me._Foto_Dateinamen_Absteckung.Count > 0
        End If

        If neuer_Status <> Me._Fotos_vorhanden_Cache Then
            If neuer_Status = True Then
                Me.cmdFoto.ImageDefault = My.Resources.Resources.Camera_OK
                Me.cmdFoto.ImageVgaDefault = My.Resources.Resources.Camera_OK
            Else
                Me.cmdFoto.ImageDefault = My.Resources.Resources.Camera
                Me.cmdFoto.ImageVgaDefault = My.Resources.Resources.Camera
            End If
        End If

        Me._Fotos_vorhanden_Cache = neuer_Status
    End Sub

    Private Sub cmdMessung_GW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMessung_GW.Click
        Me.Panel_GeradeWinkelMessung_anzeigen(True)
    End Sub

    ''' <summary>
    ''' Shows or hides the straight-line/angle panel. While it is visible, the main buttons and
    ''' DetailView1 are disabled. Showing it clears the P slot and keeps HP1 and HP2, so the base
    ''' points survive between openings. Hiding it clears the running-measurement flag and returns
    ''' focus to the point number.
    ''' </summary>
    Private Sub Panel_GeradeWinkelMessung_anzeigen(ByVal Anzeigen As Boolean)
        If Anzeigen Then
            ' Size and position are set only on the first display. Example with scale 1 and a
            ' 480×640 form: the panel is 240×230 at (120, 205).
            If Me._Panel_GeradeWinkelMessung_Größe_initialisiert = False Then
                Me.pnlGeradeWinkelMessung.Size = New Size(CInt(240 * Skalierungsfaktor_X), CInt(230 * Skalierungsfaktor_Y))
                Me.pnlGeradeWinkelMessung.Location = New Point(CInt(Me.Width / 2 - pnlGeradeWinkelMessung.Width / 2), CInt(Me.Height / 2 - pnlGeradeWinkelMessung.Height / 2))
                Me._Panel_GeradeWinkelMessung_Größe_initialisiert = True
            End If
        End If
        Me.pnlGeradeWinkelMessung.Visible = Anzeigen
        If Anzeigen Then Me.pnlGeradeWinkelMessung.BringToFront()
        Me.Hauptform_Buttons_enablen(Not Anzeigen)
        Me.DetailView1.Enabled = Not Anzeigen

        ' OK is disabled on every show and hide, so a result must come from a fresh evaluation
        ' after the panel opens.
        Me.cmdGW_OK.Enabled = False
        If Anzeigen Then
            Me._GW_Messdaten(2) = Nothing
            Me.txtAbstand_P_HP1HP2.Value = 0

            Me.GW_Werte_aktualisieren()

            ' If either base point is still missing, HP1 is preselected so the user measures the
            ' base first; otherwise P is selected at once.
            If Me._GW_Messdaten(0) Is Nothing OrElse Me._GW_Messdaten(1) Is Nothing Then
                Me.TouchRadioButton_HP1.Checked = True
                Me.TouchRadioButton_HP2.Checked = False
                Me.TouchRadioButton_P.Checked = False

                Me.TouchRadioButton_HP1.Focus()
            Else
                Me.TouchRadioButton_HP1.Checked = False
                Me.TouchRadioButton_HP2.Checked = False
                Me.TouchRadioButton_P.Checked = True

                Me.TouchRadioButton_P.Focus()
            End If
        Else
            If Me.Messung_läuft Then Me.Messung_läuft = False

            Me.DetailView1.SelectedItem = Me.txtPNR_N
            Me.txtPNR_N.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the evaluated S, R and Z into the main form before the panel closes, because closing
    ''' moves focus to the point number field.
    ''' </summary>
    Private Sub cmdGW_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGW_OK.Click
        Me.txtS.Value = Me._GW_Ergebnis.S
        Me.txtR.Value = Me._GW_Ergebnis.R
        Me.txtZ.Value = Me._GW_Ergebnis.Z

        Me.SRZ_Visible(Me.SRZ_Werte_vorhanden)

        Me.Panel_GeradeWinkelMessung_anzeigen(False)

        Me.cmdHinzu.Focus()
    End Sub

    Private Sub cmdGW_Abbrechen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGW_Abbrechen.Click
        Me.Panel_GeradeWinkelMessung_anzeigen(False)
    End Sub

    Private Sub cmdGW_Messung_I_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGW_Messung_I.Click
        Me.Messmodus = Parameter.Messmodus.Achsabsteckung_I
        Me.GW_Messung()
    End Sub

    Private Sub cmdGW_Messung_O_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGW_Messung_O.Click
        Me.Messmodus = Parameter.Messmodus.Achsabsteckung_O
        Me.GW_Messung()
    End Sub

    Private Sub cmdGW_Messung_W_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGW_Messung_W.Click
        Me.Messmodus = Parameter.Messmodus.Winkelmessung
        Me.GW_Messung()
    End Sub

    Private Sub TouchRadioButton_HP1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TouchRadioButton_HP1.CheckedChanged
        If TouchRadioButton_HP1.Checked Then
            Me.TouchRadioButton_HP2.Checked = False
            Me.TouchRadioButton_P.Checked = False

            Me.cmdGW_Messung_I.Enabled = True
            Me.cmdGW_Messung_O.Enabled = True
            Me.cmdGW_Messung_W.Enabled = False
        End If
    End Sub
    Private Sub TouchRadioButton_HP2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TouchRadioButton_HP2.CheckedChanged
        If TouchRadioButton_HP2.Checked Then
            Me.TouchRadioButton_HP1.Checked = False
            Me.TouchRadioButton_P.Checked = False

            Me.cmdGW_Messung_I.Enabled = True
            Me.cmdGW_Messung_O.Enabled = True
            Me.cmdGW_Messung_W.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' P allows only the W measurement, and only on page 0 of DetailView3.
    ''' </summary>
    Private Sub TouchRadioButton_P_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TouchRadioButton_P.CheckedChanged
        If TouchRadioButton_P.Checked Then
            Me.TouchRadioButton_HP1.Checked = False
            Me.TouchRadioButton_HP2.Checked = False

            Me.cmdGW_Messung_I.Enabled = False
            Me.cmdGW_Messung_O.Enabled = False
            Me.cmdGW_Messung_W.Enabled = (Me.DetailView3.CurrentPageIndex = 0)
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the handler of the checked radio button so the W button follows the new page. The P
    ''' button is labeled "P:" on page 0 and "A:" on page 1.
    ''' </summary>
    Private Sub DetailView3_PageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DetailView3.PageChanged
        If Me.TouchRadioButton_HP1.Checked Then
            Me.TouchRadioButton_HP1_CheckedChanged(Nothing, Nothing)    'Button-Status aktualisieren
        ElseIf Me.TouchRadioButton_HP2.Checked Then
            Me.TouchRadioButton_HP2_CheckedChanged(Nothing, Nothing)    'Button-Status aktualisieren
        ElseIf Me.TouchRadioButton_P.Checked Then
            Me.TouchRadioButton_P_CheckedChanged(Nothing, Nothing)      'Button-Status aktualisieren
        End If

        If Me.DetailView3.CurrentPageIndex = 0 Then
            Me.TouchRadioButton_P.Text = "P:"
        Else
            Me.TouchRadioButton_P.Text = "A:"
        End If

        Me.GW_Werte_aktualisieren()
    End Sub

    Private Sub cmbAbstand_P_HP1HP2_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbAbstand_P_HP1HP2.Changed
        Me.GW_Werte_aktualisieren()
    End Sub

    Private Sub txtAbstand_P_HP1HP2_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbstand_P_HP1HP2.Changed
        Me.GW_Werte_aktualisieren()
    End Sub

    ''' <summary>
    ''' Returns the header item that shows the values of the active slot. HP1 and HP2 have one
    ''' header per DetailView3 page, P has a single header, and it returns Nothing when no radio
    ''' button is checked.
    ''' </summary>
    Private ReadOnly Property GW_aktuelles_SRZ_Item() As Renvaren.Controls.DetailView.Item
        Get
            If Me.TouchRadioButton_HP1.Checked Then
                If Me.DetailView3.CurrentPageIndex = 0 Then
                    Return Me.Header_HP1_Messwerte
                Else
                    Return Me.Header_HP1_Messwerte2
                End If
            ElseIf Me.TouchRadioButton_HP2.Checked Then
                If Me.DetailView3.CurrentPageIndex = 0 Then
                    Return Me.Header_HP2_Messwerte
                Else
                    Return Me.Header_HP2_Messwerte2
                End If
            ElseIf Me.TouchRadioButton_P.Checked Then
                Return Me.Header_P_Messwerte
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Maps the checked radio button to _GW_Messdaten index 0 (HP1), 1 (HP2) or 2 (P). With none
    ''' checked, the getter returns Nothing and the setter discards the value.
    ''' </summary>
    Private Property GW_aktuelle_Messdaten() As Polarpunkt.clsMessdaten
        Get
            If Me.TouchRadioButton_HP1.Checked Then
                Return Me._GW_Messdaten(0)
            ElseIf Me.TouchRadioButton_HP2.Checked Then
                Return Me._GW_Messdaten(1)
            ElseIf Me.TouchRadioButton_P.Checked Then
                Return Me._GW_Messdaten(2)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Polarpunkt.clsMessdaten)
            If Me.TouchRadioButton_HP1.Checked Then
                Me._GW_Messdaten(0) = value
            ElseIf Me.TouchRadioButton_HP2.Checked Then
                Me._GW_Messdaten(1) = value
            ElseIf Me.TouchRadioButton_P.Checked Then
                Me._GW_Messdaten(2) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Locks the panel before a measurement: radio buttons, page tabs and measurement buttons are
    ''' disabled, and Cancel gets focus. A radio button must be checked, or the header lookup
    ''' returns Nothing and setting its text throws.
    ''' </summary>
    Private Sub GW_Messung()
        Me.GW_aktuelles_SRZ_Item.Text = "Messung läuft..."
        Me.cmdGW_OK.Enabled = False

        Me.TouchRadioButton_HP1.Enabled = False
        Me.TouchRadioButton_HP2.Enabled = False
        Me.TouchRadioButton_P.Enabled = False

        Me.DetailView3.Pages(0).PagingItem.Enabled = False
        Me.DetailView3.Pages(1).PagingItem.Enabled = False

        Me.cmdGW_Messung_I.Enabled = False
        Me.cmdGW_Messung_O.Enabled = False
        Me.cmdGW_Messung_W.Enabled = False
        Me.cmdGW_Abbrechen.Focus()
        ' Lets the "Messung läuft..." text and the disabled controls paint before the measurement
        ' is triggered.
        Application.DoEvents()

        Me.Messung_auslösen()
    End Sub
#End Region

End Class
