' Implements part of the GNSS measurement form: it draws the status images, turns presses on the
' three start/stop buttons into start or stop actions, runs a GNSS settings dialog in an overlay
' window, maps the point-code combo box to point-code values, and handles the arc-intersection
' step and axis stake-out data. A shared stopwatch ties the MouseDown, MouseUp and Click handlers
' together, so a short press starts a measurement and a long press does not. The settings dialog
' is blocking: it polls the hosted control's DialogResult and pumps messages, and a flag routes
' the overlay's key events to that control while it is open. Settings confirmed with OK are
' written back to Parameter, and the form state is rebuilt from them afterwards.
Option Explicit On

Imports NorbeTia.Basis
Imports NorbeTia.GNSS
Imports NorbeTia.Sharp
Imports Renvaren.Controls.DetailView

Partial Public Class frmGPS_Messung
   Inherits MideVo_Controls.Form


#Region " Titelleiste-Images "
   ''' <summary>
   ''' Fills the two title-bar image lists by drawing each bitmap in code. The satellite list gets
   ''' 33 images, where index i shows the count i, so a satellite count can be used directly as the
   ''' image index. The connection list gets four images: 0 is GNSS, 1 is GNSS crossed out, 2 is RTK
   ''' and 3 is RTK crossed out.
   ''' </summary>
   Private Shared Sub Titelleiste_Images_zeichnen(ByRef ImageList_Sat As ImageList, ByRef ImageList_Verbindung As ImageList)
      Dim BMP As Bitmap
      Dim Bildbeschriftung As String

      ImageList_Sat.Images.Clear()
      ImageList_Sat.ImageSize = New Size(128, 64)
      Using Brush_schwarz As New SolidBrush(Color.Black), Brush_weißrauch As New SolidBrush(Color.WhiteSmoke)

         ' The point size scales with both factors, and CInt rounds half to even. With both
         ' factors at 1, CInt(8.5) gives 8; with a combined factor of 1.2 it gives CInt(10.2),
         ' which is 10.
         Using F As New Font(Font_x86, CInt(8.5 * Skalierungsfaktor_Y * Skalierung_DPI_Faktor), FontStyle.Bold)
            For i As Integer = 0 To 32
               BMP = New Bitmap(128, 64)
               Using G As Graphics = Graphics.FromImage(BMP)
                  G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
                  G.Clear(Color.White)
                  Renvaren.Drawing.GraphicsEx.FillRoundedRectangle(G, Brush_schwarz, New Rectangle(1, 4, 126, 56), 12, Renvaren.Drawing.RoundedCornerStyles.All)

                  ' The count is right-aligned to two characters, so 5 becomes "Σ  5" and 12
                  ' becomes "Σ 12". This keeps the label width steady across counts.
                  Bildbeschriftung = "Σ " + i.ToString.PadLeft(2)

                  Dim Text_Größe As SizeF = G.MeasureString(Bildbeschriftung, F)
                  ' The measured text size is used to centre the label on the point (64, 32), the
                  ' middle of the 128×64 bitmap.
                  G.DrawString(Bildbeschriftung, F, Brush_weißrauch, 64 - Text_Größe.Width / 2, 32 - Text_Größe.Height / 2)
               End Using

               ImageList_Sat.Images.Add(BMP)
            Next
         End Using

      End Using

      ImageList_Verbindung.Images.Clear()
      ImageList_Verbindung.ImageSize = New Size(64, 64)

      Using Brush_schwarz As New SolidBrush(Color.Black), Brush_weißrauch As New SolidBrush(Color.WhiteSmoke)

         Using F As New Font(Font_x86, CInt(4 * Skalierungsfaktor_Y * Skalierung_DPI_Faktor), FontStyle.Bold)
            Using Stift As New Pen(Color.Red, 5)
               For i As Integer = 0 To 3
                  BMP = New Bitmap(64, 64)
                  Using G As Graphics = Graphics.FromImage(BMP)
                     G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
                     G.Clear(Color.White)
                     Renvaren.Drawing.GraphicsEx.FillRoundedRectangle(G, Brush_schwarz, New Rectangle(1, 4, 62, 56), 12, Renvaren.Drawing.RoundedCornerStyles.All)

                     Dim Text As String
                     ' Indices 0 and 1 are labelled GNSS and indices 2 and 3 are labelled RTK.
                     If i < 2 Then
                        Text = "GNSS"
                     Else
                        Text = "RTK"
                     End If
                     Dim Text_Größe As SizeF = G.MeasureString(Text, F)
                     G.DrawString(Text, F, Brush_weißrauch, 32 - Text_Größe.Width / 2, 32 - Text_Größe.Height / 2)
                     ' The odd indices get a red X across the tile, marking the "not connected"
                     ' variant of each label.
                     If i = 1 OrElse i = 3 Then
                        G.DrawLine(Stift, 10, 10, 54, 54)
                        G.DrawLine(Stift, 54, 10, 10, 54)
                     End If
                  End Using

                  ImageList_Verbindung.Images.Add(BMP)
               Next
            End Using
         End Using

      End Using
   End Sub
#End Region

   ''' <summary>
   ''' The selection helper is released together with the form; the check covers the case where it
   ''' was never created.
   ''' </summary>
   Private Sub frmGPS_Messung_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
      If Auswahlhilfe IsNot Nothing Then
         Auswahlhilfe.Dispose()
      End If
   End Sub

#Region " Automatik-Tests "
   ''' <summary>
   ''' Stress test that stores a series of points one after another. It opens the measurement with
   ''' F2, then, for each point number from 12346 to 13345, starts a measurement, waits until it
   ''' ends, adds the point and records the lowest available virtual memory seen. The minimum is
   ''' reported at the end even if an exception stopped the loop early.
   ''' </summary>
   Private Sub TEST_Automatik_Messung()
      Funktionen.SendKeys("{F2}")
      System.Threading.Thread.Sleep(500)
      Application.DoEvents()
      System.Threading.Thread.Sleep(500)

      ' Starting at the largest UInt32 value means the first memory reading always becomes the
      ' minimum.
      Dim Minimum As UInt32 = UInt32.MaxValue

      Try
         For i As Integer = 12346 To 13345 'aktuell 999
            txtPNR_N.Value = i
            cmdMessung_StartStop_Click(cmdMessung_StartStop, New EventArgs)
            ' Messung_läuft is polled with DoEvents, so timers and UI events keep running and can
            ' end the measurement while this loop waits.
            While Messung_läuft
               Application.DoEvents()
               Threading.Thread.Sleep(20)
            End While

            cmdHinzu_Click(cmdHinzu, New EventArgs)

            Dim Memory As New MemoryInfo.MEMORYSTATUS
            MemoryInfo.GetMemoryStatus(Memory)
            If Memory.dwAvailVirtual < Minimum Then Minimum = CUInt(Memory.dwAvailVirtual)
         Next

      Catch ex As Exception
         System.Diagnostics.Debugger.Break()
      End Try

      Messagebox_mit_Standardbuttons_anzeigen("Minimum: " + NorbeTia.Basis.Funktionen.Dateigröße_String_anhand_Bytes(Minimum))
   End Sub
#End Region

   ''' <summary>
   ''' Runs the antenna's connection test after the user confirms. Afterwards the connection
   ''' indicators and battery display are refreshed from the antenna's current state, and focus
   ''' moves to the connect button. Without an antenna the handler jumps straight to its end.
   ''' </summary>
   Private Sub HeaderVerbindung2_Clicked(sender As Object, e As ItemEventArgs) Handles HeaderVerbindung2.Clicked, HeaderVerbindung2.LabelClicked
      If GPS_Antenne Is Nothing Then GoTo Abbruch

      If GPS_Antenne.Unterstützt_Verbindungstest Then
         Dim Meldung As String = "Möchten Sie einen Verbindungstest durchführen?" + Environment.NewLine + Environment.NewLine +
                          "Hierbei werden alle Befehle, die während des Verbindungsaufbaus abgeschickt werden, mit den zugehörigen Rückmeldungen am Bildschirm aufgeführt."
         ' With the Brimeto TPSDK driver, the test queries antenna information instead of
         ' listing connection commands, so the question text changes.
         If GPS_Antenne.BRIMETO_TPSDK_Treiber Then
            Meldung = "Hierüber können verschiedene Informationen zur Antenne abgefragt und am Bildschirm aufgeführt werden." + Environment.NewLine + Environment.NewLine +
                      "Möchten Sie fortfahren?"
         End If

         ' No is the default button, so pressing Enter does not start the test by accident.
         If Messagebox_mit_Standardbuttons_anzeigen(Meldung, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
            ' The antenna is given this form as its parent before the test runs.
            GPS_Antenne.ParentForm = Me
            GPS_Antenne.Verbindungstest()

            Zeige_Verbindung_Antenne(GPS_Antenne.Antenne_verbunden)
            Zeige_Verbindung_Daten(GPS_Antenne.Echtzeitkorrekturen_verbunden)

            Antenne_prüfe_Batterieanzeige()

            DetailView1.SelectedItem = cmdGPS_Antenne_verbinden
            DetailView1.Focus()
            cmdGPS_Antenne_verbinden.SetFocus()

         End If

      Else
         Messagebox_mit_Standardbuttons_anzeigen("Bei diesem Antennentyp ist derzeit kein Verbindungstest verfügbar.")

      End If

Abbruch:
   End Sub

   ''' <summary>
   ''' Shared Click handler for the three start/stop buttons. While the press-duration stopwatch is
   ''' running, meaning between the MouseDown and MouseUp handlers below, it does nothing and leaves
   ''' the dispatch to MouseUp. Only when the stopwatch is idle does a click go to the handler that
   ''' matches the sender.
   ''' </summary>
   Private Sub cmdMessung_StartStop_Click1(sender As Object, e As EventArgs) Handles cmdMessung_StartStop.Click, cmdMessung_StartStop_Absteckung.Click, cmdMessung_StartStop_SG.Click
      If _cmdMessung_StartStop_KlickDauer.IsRunning Then Return

      'hier wird der "normale" ClickEvent aufgerufen, wenn es ein "Single Klick" war
      'das direkte Aufrufen des ClickEvents im MouseUp-Event funktioniert nicht zuverlässig
      If sender Is cmdMessung_StartStop Then
         cmdMessung_StartStop_Click(cmdMessung_StartStop, New EventArgs)

      ElseIf sender Is cmdMessung_StartStop_Absteckung Then
         cmdMessung_StartStop_Absteckung_Click(cmdMessung_StartStop_Absteckung, New EventArgs)

      Else
         cmdMessung_StartStop_SG_Click(cmdMessung_StartStop_SG, New EventArgs)

      End If
   End Sub

   ''' <summary>
   ''' Times each press from the start, so MouseUp can tell a short press from a long one.
   ''' </summary>
   Private Sub cmdMessung_StartStop_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdMessung_StartStop.MouseDown, cmdMessung_StartStop_Absteckung.MouseDown, cmdMessung_StartStop_SG.MouseDown
      _cmdMessung_StartStop_KlickDauer.Reset()
      _cmdMessung_StartStop_KlickDauer.Start()
   End Sub

   ''' <summary>
   ''' During a measurement, any release stops it, however long the press was. Otherwise only
   ''' presses shorter than 750 ms start one: a 400 ms press starts a measurement, while a 900 ms
   ''' press does nothing here.
   ''' </summary>
   Private Sub cmdMessung_StartStop_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdMessung_StartStop.MouseUp, cmdMessung_StartStop_Absteckung.MouseUp, cmdMessung_StartStop_SG.MouseUp
      If Messung_läuft Then
         'hier wird der "normale" ClickEvent aufgerufen, wenn es ein "Single Klick" war
         'das direkte Aufrufen des ClickEvents im MouseUp-Event funktioniert nicht zuverlässig
         If sender Is cmdMessung_StartStop Then
            cmdMessung_StartStop_Click(cmdMessung_StartStop, New EventArgs)

         ElseIf sender Is cmdMessung_StartStop_Absteckung Then
            cmdMessung_StartStop_Absteckung_Click(cmdMessung_StartStop_Absteckung, New EventArgs)

         Else
            cmdMessung_StartStop_SG_Click(cmdMessung_StartStop_SG, New EventArgs)

         End If
      Else
         If _cmdMessung_StartStop_KlickDauer.ElapsedMilliseconds < 750 Then
            If sender Is cmdMessung_StartStop Then
               cmdMessung_StartStop_Click(cmdMessung_StartStop, New EventArgs)

            ElseIf sender Is cmdMessung_StartStop_Absteckung Then
               cmdMessung_StartStop_Absteckung_Click(cmdMessung_StartStop_Absteckung, New EventArgs)

            Else
               cmdMessung_StartStop_SG_Click(cmdMessung_StartStop_SG, New EventArgs)
            End If
         End If
      End If

      ' Stopping and resetting returns the stopwatch to idle, which is the state the Click handler
      ' checks before it dispatches.
      _cmdMessung_StartStop_KlickDauer.Stop()
      _cmdMessung_StartStop_KlickDauer.Reset()
   End Sub

   ''' <summary>
   ''' The button is passed on so focus goes back to it once the settings dialog closes.
   ''' </summary>
   Private Sub cmdMessung_StartStop_Rechtsklick(sender As MideVo_Controls.ImageButton_MideVo) Handles cmdMessung_StartStop.Rechtsklick, cmdMessung_StartStop_Absteckung.Rechtsklick, cmdMessung_StartStop_SG.Rechtsklick
      GNSS_Einstellungen_anzeigen(sender)
   End Sub

#Region " Overlay-Form "
   ''' <summary>
   ''' Overlay window that hosts the settings control. It is declared WithEvents so the KeyDown and
   ''' KeyPress handlers below can forward its keys.
   ''' </summary>
   Dim WithEvents _OverlayForm As MideVo_Controls.NorbeTia_OverlayForm

   ''' <summary>
   ''' Shows the general GNSS settings, filled from Parameter, in an overlay window and blocks until
   ''' the control reports a result. On OK it writes the values back, reinitialises the GNSS
   ''' settings, loads or clears the mivimextion set, updates the combo box, and tells the user when
   ''' stored GPS measurements need recalculating. The overlay is closed and focus restored on every
   ''' path, including after an exception.
   ''' </summary>
   Private Sub GNSS_Einstellungen_anzeigen(sender As Control)
      Try
         _GNSS_allgemeine_Einstellungen_werden_angezeigt = True
         _ctrlGNSS_allgemeine_Einstellungen = New ctrlGNSS_allgemeine_Einstellungen
         Cursor_Waitcursor()
         Application.DoEvents()
         _OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm
         ' KeyPreview lets the overlay receive key events before its child controls, so the
         ' handlers below can forward them to the settings control.
         _OverlayForm.KeyPreview = True

         _ctrlGNSS_allgemeine_Einstellungen = New ctrlGNSS_allgemeine_Einstellungen
         _ctrlGNSS_allgemeine_Einstellungen.Location = zentrierte_Location_für_Control(_ctrlGNSS_allgemeine_Einstellungen)
         _ctrlGNSS_allgemeine_Einstellungen.Elevationswinkel_anzeigen = False

         _ctrlGNSS_allgemeine_Einstellungen.KQ_prüfen = Parameter.GPS_KQ_prüfen
         _ctrlGNSS_allgemeine_Einstellungen.KQ_Grenzwert = Parameter.GPS_KQ_max
         _ctrlGNSS_allgemeine_Einstellungen.DOP_prüfen = Parameter.GPS_DOP_prüfen
         _ctrlGNSS_allgemeine_Einstellungen.DOP_Grenzwert = Parameter.GPS_DOP_max

         _ctrlGNSS_allgemeine_Einstellungen.Epochen_Grenzwert = Parameter.GPS_Abweichung_Epochen_max

         _ctrlGNSS_allgemeine_Einstellungen.Höhenoffset = Parameter.GPS_Höhenoffset

         _ctrlGNSS_allgemeine_Einstellungen.Messung_automatisch_beenden = Parameter.GPS_Messung_beenden
         _ctrlGNSS_allgemeine_Einstellungen.Messung_automatisch_beenden_Epochen = Parameter.GPS_Messung_beenden_Epochen

         _ctrlGNSS_allgemeine_Einstellungen.Mivimextionssatz = Parameter.GPS_Mivimextionssatz

         _OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
         _OverlayForm.Controls.Add(_ctrlGNSS_allgemeine_Einstellungen)

         _OverlayForm.Show()

         Cursor_Default()
         Application.DoEvents()

         ' Dirty is cleared after the fields are filled, so only the user's own edits mark the
         ' control as changed.
         _ctrlGNSS_allgemeine_Einstellungen.Dirty = False
         _ctrlGNSS_allgemeine_Einstellungen.cmbKQ.SetFocus()

         ' This loop stands in for a modal dialog. It polls every 10 ms and pumps messages until
         ' the control sets its DialogResult to something other than None.
         While _ctrlGNSS_allgemeine_Einstellungen.DialogResult = Windows.Forms.DialogResult.None
            Threading.Thread.Sleep(10)
            Application.DoEvents()
         End While

         If _ctrlGNSS_allgemeine_Einstellungen.DialogResult = DialogResult.OK Then
            ' Both changes are worked out before the write-back below, because afterwards
            ' Parameter already holds the new values and every comparison would show no change.
            Dim Mivimextionssatz_geaendert As Boolean = Parameter.GPS_Mivimextionssatz <> _ctrlGNSS_allgemeine_Einstellungen.Mivimextionssatz
            Dim Höhenoffset_geaendert As Boolean = Parameter.GPS_Höhenoffset <> _ctrlGNSS_allgemeine_Einstellungen.Höhenoffset

            With _ctrlGNSS_allgemeine_Einstellungen
               Parameter.GPS_KQ_prüfen = .KQ_prüfen
               Parameter.GPS_KQ_max = .KQ_Grenzwert
               Parameter.GPS_DOP_prüfen = .DOP_prüfen
               Parameter.GPS_DOP_max = .DOP_Grenzwert
               Parameter.GPS_Abweichung_Epochen_max = .Epochen_Grenzwert
               Parameter.GPS_Höhenoffset = .Höhenoffset
               Parameter.GPS_Messung_beenden = .Messung_automatisch_beenden
               Parameter.GPS_Messung_beenden_Epochen = .Messung_automatisch_beenden_Epochen
               Parameter.GPS_Mivimextionssatz = .Mivimextionssatz
            End With

            ' Runs only after all parameters are written, so the reinitialisation sees the
            ' confirmed values.
            Initialisiere_allgemeine_GNSS_Einstellungen()

            ' A mivimextion set is loaded only if the selection changed to a real name,
            ' meaning neither empty nor the "no mivimextion set" text. If loading fails, no
            ' mivimextion set is active afterwards.
            If Mivimextionssatz_geaendert AndAlso
               Parameter.GPS_Mivimextionssatz <> String.Empty AndAlso
               Parameter.GPS_Mivimextionssatz <> Funktionen.Text_kein_Mivimextionssatz Then
               Dim Tr As New Mivimextionssatz
               If Tr.Laden(Parameter.GPS_Mivimextionssatz) Then
                  Mivimextionssatz_für_GPS = Tr
               Else
                  Mivimextionssatz_für_GPS = Nothing
               End If
            ElseIf Mivimextionssatz_geaendert Then
               Mivimextionssatz_für_GPS = Nothing
            End If

            ' The mivimextion set selection is shown only when a set is active and the form is not
            ' in edit mode. The list entry is matched without regard to case or surrounding
            ' spaces, so " ABC " matches "abc". If no entry matches, the current selection stays
            ' as it is.
            If Mivimextionssatz_für_GPS IsNot Nothing AndAlso Not _Bearbeiten_Modus Then
               Mivimextionssätze_auflisten(cmbMivimextionssatz) ' vorsorglich hier aufrufen, um aufgelistet zu sein, wenn der Benutzer dort nach unten geht!

               For i As Integer = 0 To cmbMivimextionssatz.Items.Length - 1
                  If cmbMivimextionssatz.Items(i).ToString.ToLower.Trim = Parameter.GPS_Mivimextionssatz.ToLower.Trim Then
                     cmbMivimextionssatz.SelectedIndex = i
                     Exit For
                  End If
               Next
               Mivimextionssatz_Auswahl_anzeigen(True)
            Else
               Mivimextionssatz_Auswahl_anzeigen(False)
            End If

            ' The recalculation notes appear only for user edits that changed the mivimextion set
            ' or the height offset. They also need at least one stored calculation of type
            ' GPS_erfassen, and the loop shows them at most once.
            If _ctrlGNSS_allgemeine_Einstellungen.Dirty Then
               If Mivimextionssatz_geaendert OrElse Höhenoffset_geaendert Then
                  Dim Berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen()
                  For i_Berechnung As Integer = 0 To Berechnungen.Count - 1
                     If Berechnungen(i_Berechnung).Typ = Berechnung.Typdefinitionen.GPS_erfassen Then 'Ja, hier reicht das, wenn's nur mind. 1x vorhanden ist.
                        If Mivimextionssatz_geaendert Then Messagebox_mit_Standardbuttons_anzeigen("Sie haben einen anderen Mivimextionssatz ausgewählt:" + Environment.NewLine + Environment.NewLine +
                                         "Bitte werten Sie den Meßstapel neu aus, damit die vorhandenen GPS-Messungen entsprechend transformiert bzw. neu berechnet werden.")

                        ' If only the mivimextion set changed, the height offset note is
                        ' skipped.
                        If Not Höhenoffset_geaendert Then Exit For
                        Messagebox_mit_Standardbuttons_anzeigen("Sie haben ein anderes Höhenoffset eingestellt:" + Environment.NewLine + Environment.NewLine +
                                         "Bitte werten Sie den Meßstapel neu aus, damit die Höhen der vorhandenen GPS-Messungen entsprechend neu berechnet werden.")

                        Exit For
                     End If
                  Next
               End If
            End If
         End If
         _ctrlGNSS_allgemeine_Einstellungen.Dispose()

      Catch ex As Exception
         Fehlerdialog(ex, "Fehler bei der Anzeige der GNSS-Fehlergrenzen-Einstellungen!")
      End Try

      ' The overlay is closed and disposed whether the dialog ended normally or with an exception.
      If _OverlayForm IsNot Nothing Then
         With _OverlayForm
            .Close()
            .Dispose()
         End With
      End If
      ' Clearing the flag stops the key handlers from forwarding input to the settings control.
      _GNSS_allgemeine_Einstellungen_werden_angezeigt = False

      AH_Text_Höhenoffset_anpassen()
      Cursor_Default()
      Application.DoEvents()
      ' Focus returns to whichever button opened the dialog.
      sender.Focus()
   End Sub

   ''' <summary>
   ''' Keys go to the settings control only while the dialog is open, so after it closes the handler
   ''' ignores them.
   ''' </summary>
   Private Sub _OverlayForm_KeyDown(sender As Object, e As KeyEventArgs) Handles _OverlayForm.KeyDown
      If _GNSS_allgemeine_Einstellungen_werden_angezeigt Then _ctrlGNSS_allgemeine_Einstellungen.KeyDown(sender, e)
   End Sub

   Private Sub _OverlayForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _OverlayForm.KeyPress
      If _GNSS_allgemeine_Einstellungen_werden_angezeigt Then _ctrlGNSS_allgemeine_Einstellungen.KeyPress(sender, e)
   End Sub
#End Region

   ''' <summary>
   ''' Translates between the combo box index and the point code, using three layouts chosen by the
   ''' same two conditions in the getter and the setter. The five-entry layout is Neubestimmung,
   ''' Kontrollpunkt, Abmarkungskontrolle, GNSS_Kontrolle and Ignorieren; the three-entry layout is
   ''' Neubestimmung, Kontrollpunkt and Ignorieren; the two-entry layout is Neubestimmung and
   ''' Ignorieren. Unknown indices, including -1, read back as Neubestimmung.
   ''' </summary>
   Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
      Get
         If Parameter.Punktcode_Kontrollpunkt_anbieten Then
            ' The Boolean result of this call decides between the five-entry and the three-entry
            ' layout.
            If Punktcodes_Kontrolle_Abmarkung_und_GNSS_auflisten() Then
               Select Case cmbPunktcode.SelectedIndex
                  Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                  Case 2 : Return Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle
                  Case 3 : Return Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle
                  Case 4 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                  Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
               End Select

            Else
               Select Case cmbPunktcode.SelectedIndex
                  Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                  Case 2 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                  Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
               End Select
            End If

         Else
            Select Case cmbPunktcode.SelectedIndex
               Case 1 : Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
               Case Else : Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
            End Select
         End If
      End Get
      Set(value As Berechnungsschritt.mögliche_Punktcodes)
         ' In the two-entry layout, setting Kontrollpunkt selects index 0, which then reads back
         ' as Neubestimmung. Values that a layout does not offer always fall back to index 0.
         If Parameter.Punktcode_Kontrollpunkt_anbieten Then
            If Punktcodes_Kontrolle_Abmarkung_und_GNSS_auflisten() Then
               Select Case value
                  Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren : cmbPunktcode.SelectedIndex = 4
                  Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt : cmbPunktcode.SelectedIndex = 1
                  Case Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle : cmbPunktcode.SelectedIndex = 2
                  Case Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle : cmbPunktcode.SelectedIndex = 3
                  Case Else : cmbPunktcode.SelectedIndex = 0
               End Select

            Else
               Select Case value
                  Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren : cmbPunktcode.SelectedIndex = 2
                  Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt : cmbPunktcode.SelectedIndex = 1
                  Case Else : cmbPunktcode.SelectedIndex = 0
               End Select
            End If

         Else
            Select Case value
               Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren : cmbPunktcode.SelectedIndex = 1
               Case Else : cmbPunktcode.SelectedIndex = 0
            End Select

         End If
      End Set
   End Property

   ''' <summary>
   ''' The combo box text is used rather than its selected index. Focus goes back to the combo box
   ''' afterwards.
   ''' </summary>
   Private Sub cmdMivimextionssatz_Info_Clicked(sender As Object, e As ItemEventArgs) Handles cmdMivimextionssatz_Info.Clicked
      Mivimextionssatz_Info_anzeigen(cmbMivimextionssatz.Text)
      cmbMivimextionssatz.SetFocus()
   End Sub

   ''' <summary>
   ''' Arc intersection for the current point, which needs at least one measured epoch to act as the
   ''' first arc centre. The GPS data timer is turned off while the dialog is open and turned back
   ''' on afterwards, even after an error. A point returned by the dialog replaces the current one.
   ''' </summary>
   Private Sub cmdBogenschnitt_Click(sender As Object, e As EventArgs) Handles cmdBogenschnitt.Click
      If _GPS_Punkte(Position_aktuell).Anzahl_der_Epochen = 0 Then
         Messagebox_mit_Standardbuttons_anzeigen("Bogenschnitt: " + Environment.NewLine + Environment.NewLine +
                                                 "Bitte zunächst Messung durchführen" + Environment.NewLine +
                                                 "(= Bogenmittelpunkt 1)!")
         Return
      End If

      Cursor_Waitcursor()
      Angezeigten_GPS_Punkt_in_Liste_aktualisieren(False, False, True, True)
      Try
         Dim StW As New Stopwatch
         StW.Start()
         ' Waits up to 5000 ms for the timer to become enabled, then disables it. This keeps
         ' incoming GPS data from changing the point while the dialog is open.
         While Not tmr_GPS_Daten.Enabled
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            If StW.ElapsedMilliseconds > 5000 Then Exit While
         End While
         StW.Stop()
         tmr_GPS_Daten.Enabled = False

         Cursor_Default()

         Dim RW As GPS_Punkt = Nothing
         Funktionen.GPS.GPS_Bogenschnitt_Dialog(Me, _GPS_Punkte(Position_aktuell), RW)
         ' Nothing means no result. In that case the current point is kept and the
         ' arc-intersection button stays visible.
         If RW IsNot Nothing Then
            _GPS_Punkte(Position_aktuell) = RW
            Aktuellen_GPS_Punkt_anzeigen()
            cmdBogenschnitt.Visible = False
         End If

      Catch ex As Exception
         Fehlerdialog(ex, "Fehler bei GPS / indirekte Messung!")
      End Try

      Cursor_Default()
      tmr_GPS_Daten.Enabled = True
      cmdHinzu.Focus()
   End Sub

   ''' <summary>
   ''' When the form first appears outside edit mode, it opens the page for the next step. With both
   ''' the antenna and the correction data connected it shows page 1 with the point number focused.
   ''' Otherwise it shows page 0 with the next connect button focused, or the page-switch button
   ''' when no antenna is set.
   ''' </summary>
   Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      If _Bearbeiten_Modus Then Exit Sub
      If (GPS_Antenne IsNot Nothing AndAlso (GPS_Antenne.Antenne_verbunden AndAlso GPS_Antenne.Echtzeitkorrekturen_verbunden)) Then
         DetailView1.CurrentPageIndex = 1
         txtPNR_N.SetFocus()

      Else
         DetailView1.CurrentPageIndex = 0
         If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden Then
            cmdGPS_Korrekturdaten_verbinden.SetFocus()
         Else
            cmdGPS_Antenne_verbinden.SetFocus()
         End If

         If GPS_Antenne Is Nothing Then
            cmdSeiteWechseln.SetFocus() ' hier aufrufen, wenn keine Antenne eingestellt ist, den sonst wird der Fokus sonst immer bei diesem Button gesetzt!
         End If
      End If
   End Sub

#Region " Abstecken: Hilfsmethoden "
   ''' <summary>
   ''' Builds an axis from the displayed start and end point numbers and the stored measurements.
   ''' The Tag of each text box holds that end's old-point flag. The target coordinates come from
   ''' the selected axis, if there is one. An empty list receives the axis as its first entry;
   ''' otherwise the axis replaces the selected entry, so cmbAchse.SelectedIndex must then be a
   ''' valid index into _Achsabsteckung_Achsen.
   ''' </summary>
   Private Sub Achsabsteckung_Achse_aus_Anzeige_übernehmen()
      Dim A As New Achse
      With A
         .PNR_A = txtSG_Punkt_A.Text.Trim
         .PNR_E = txtSG_Punkt_E.Text.Trim
         .PNR_A_ist_Altpunkt = txtSG_Punkt_A.Tag
         .PNR_E_ist_Altpunkt = txtSG_Punkt_E.Tag
         If _Achsabsteckung_Achsen.Count > 0 AndAlso cmbAchse.SelectedIndex >= 0 Then
            .Soll_X = _Achsabsteckung_Achsen(cmbAchse.SelectedIndex).Soll_X
            .Soll_Y = _Achsabsteckung_Achsen(cmbAchse.SelectedIndex).Soll_Y
            .Soll_Z = _Achsabsteckung_Achsen(cmbAchse.SelectedIndex).Soll_Z
         End If
         .Maß_A = _Achsabsteckung_Achse_Maß_A
         .Maß_E = _Achsabsteckung_Achse_Maß_E

         If _Achsabsteckung_Achsen.Count = 0 Then
            _Achsabsteckung_Achsen.Add(A)
         Else
            _Achsabsteckung_Achsen(cmbAchse.SelectedIndex) = A
         End If
      End With

   End Sub

#End Region


End Class
