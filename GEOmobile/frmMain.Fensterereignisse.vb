' Handles the main window's life cycle and keyboard input, and opens a project database. On load
' it shows a splash screen with progress steps, builds the two top-level menus, preloads images
' and dialogs, fades the splash out, sets focus and may open a start project by name. Closing asks
' for confirmation unless a flag skips it, then writes the temporary database back or deletes it.
' Closed then releases the total-station interface and the GPS antenna and closes the MDI parent.
' KeyDown and KeyPress map normalized hardware keys and letters to grid navigation and
' project-management buttons. Datenbank_Öffnen works on a temporary copy of the project file,
' checks its version and loads four kinds of data in parallel.
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports MideVo_Controls
Imports MideVo_Controls.DiverseDialoge
Imports Renvaren.Controls.AdvancedList
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Funktionen
Imports System.Reflection
Imports System.Data.SQLite
Imports NorbeTia.Sharp

Partial Public Class frmMain
    Inherits MideVo_Controls.Form

#Region "Mehrfach verwendete Variablen"
#End Region

#Region "Steuerelemente"
#End Region

#Region "Ereignisse des Hauptfensters"
    ''' <summary>
    ''' Runs only after Closing has let the close go ahead. Each device shutdown sits in its own
    ''' Try, so a failure in one does not stop the others or the closing of the MDI parent. The
    ''' outer Catch reports any remaining error in a dialog.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' ****************************************************************************
        ' Fenster "Hauptschirm" wurde geschlossen
        ' ****************************************************************************
        Try

            CtrlMenü1.Enabled = False
            Cursor_Waitcursor()
            ' Pumps messages so the disabled menu and the wait cursor are painted before the
            ' blocking shutdown calls.
            System.Windows.Forms.Application.DoEvents()

            If Not (Tachymetertreiber Is Nothing) Then
                Try
                    Cursor_Waitcursor()
                    System.Windows.Forms.Application.DoEvents()
                    ' Errors from closing the interface are swallowed, and the reference is
                    ' cleared in every case.
                    Tachymetertreiber.SchnittstellenManager_schließen()
                Catch ex As Exception
                End Try
                Tachymetertreiber = Nothing
            End If

            If Not (GPS_Antenne Is Nothing) Then
                Try
                    GPS_Antenne.ParentForm = Me
                    ' Disconnects only a connected antenna. Dispose below runs either way, even
                    ' after a failed disconnect.
                    If GPS_Antenne.Antenne_verbunden Then
                        Cursor_Waitcursor()
                        System.Windows.Forms.Application.DoEvents()
                        GPS_Antenne.Antenne_trennen(False)
                    End If
                Catch ex As Exception
                End Try
                GPS_Antenne.Dispose()
                GPS_Antenne = Nothing
            End If
            Projektverwaltung_anzeigen(False)
            Cursor_Default()

            ' The MDI parent is closed last, after both devices have been released.
            myMDIParentform.Schließen()

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Schließen!")
        End Try


    End Sub

    ''' <summary>
    ''' Asks for confirmation, and may cancel the close. When the user cancels, both exit flags are
    ''' reset, so the next close attempt asks again and keeps changes.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' ****************************************************************************
        ' Fenster "Hauptschirm" wird geschlossen
        ' ****************************************************************************

        CtrlMenü1.AdvancedList1.TouchScrolling = False
        ' Touch scrolling is switched off and messages are pumped before the confirmation dialog
        ' appears.
        System.Windows.Forms.Application.DoEvents()

        'Sicherheitsabfrage
        Dim res As MsgBoxResult
        If Not Beenden_ohne_Nachfrage Then
            ' Button2 of an OK/Cancel box is Cancel, so confirming with the default button does
            ' not quit.
            res = Messagebox_mit_Standardbuttons_anzeigen("NorbeTia beenden?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        Else
            res = MsgBoxResult.Ok
        End If
        If res <> MsgBoxResult.Ok Then
            Beenden_ohne_Nachfrage = False
            Beenden_Änderungen_Verwerfen = False
            e.Cancel = True
            Exit Sub
        End If

        ' Exchange checks are switched off before the database files are touched, and they are not
        ' switched back on because the window is closing.
        Geo8_Austausch_Überprüfungen_aktivieren(False)

        If Not Globale_Objekte.SQL_Datenbank Is Nothing Then
            ' When changes are kept, the temporary file is deleted only if writing it back reports
            ' success, so a failed write-back leaves the temporary copy in place. When changes are
            ' discarded, it is deleted without being written back.
            If Not Beenden_Änderungen_Verwerfen Then
                'Temporärdatei zurückspielen und zu Datei machen
                If Globale_Objekte.SQL_Datenbank.Temporärdatei_zurückspielen Then
                    Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                End If
            Else
                'Hier die Temporäre Datenbank löschen
                Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Translates device keys into main-menu and project-grid actions. Comparisons go through
    ''' Bereinige_Keycode, so hardware keys that normalize to the same code behave like the standard
    ''' key.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' *********************************************************************
        ' Tasten für Hauptmenü verwalten
        ' *********************************************************************

        If e.KeyCode <> Keys.Tab Then
            ' A key other than the real Tab that normalizes to Tab is swallowed and sent again as
            ' a real Tab, or as Shift+Tab with the "+" prefix. The real Tab key is left to normal
            ' focus handling.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
                Exit Sub
            End If
        End If

        ' F4 and F6 act only while the project-management panel is hidden. F8 and F9 switch menus
        ' only while the menu control is visible and focused.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 Then
            If Not pnlProjektverwaltung.Visible Then
                e.Handled = True
                Grafik_aufrufen()
            End If
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            If Not pnlProjektverwaltung.Visible Then
                e.Handled = True
                Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
                Exit Sub
            End If
        ElseIf CtrlMenü1.Visible AndAlso CtrlMenü1.Focused Then
            '*** Unterfunktionen ***
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
                e.Handled = True
                CtrlMenü1.Menü_wechseln(False)
                Exit Sub
            ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
                e.Handled = True
                CtrlMenü1.Menü_wechseln(True)
                Exit Sub
            End If
        End If

        ' F10 acts as the confirm key, tried in priority order: save, then open project, then the
        ' chosen menu item, each only if that control is usable.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdSpeichern.Visible AndAlso cmdSpeichern.Enabled Then
                cmdSpeichern_Click(cmdSpeichern, New EventArgs)
            ElseIf cmdProjekt_öffnen.Visible AndAlso cmdProjekt_öffnen.Enabled Then
                cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)
            ElseIf CtrlMenü1.Visible Then
                CtrlMenü1_Menüpunkt_gewählt()
            End If
            Exit Sub
        ElseIf e.KeyCode = Keys.Delete Then
            e.Handled = True
            If cmdProjekt_löschen.Visible Then cmdProjekt_löschen_Click(cmdProjekt_löschen, New EventArgs)
        ElseIf e.KeyCode = Keys.Insert Then
            e.Handled = True
            If cmdProjekt_neu.Visible Then cmdProjekt_neu_Click(cmdProjekt_neu, New EventArgs)
        End If

        ' Grid navigation runs only when the grid has focus and has at least one row, so the index
        ' arithmetic below never addresses an empty grid.
        If GridProjekte.Focused Then
            If GridProjekte.Rows.Count > 0 Then
                If e.KeyCode = Keys.Home Then
                    e.Handled = True
                    GridProjekte.EnsureVisible(0, 0)
                    GridProjekte.ActivateCell(0, 0)
                    Exit Sub
                ElseIf e.KeyCode = Keys.End Then
                    e.Handled = True
                    GridProjekte.EnsureVisible(GridProjekte.Rows.Count - 1, 0)
                    GridProjekte.ActivateCell(GridProjekte.Rows.Count - 1, 0)
                    Exit Sub
                ElseIf e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up Then
                    e.Handled = True
                    If e.KeyCode = Keys.Down Then
                        ' The arrow keys clamp at the first and last row instead of wrapping
                        ' around.
                        If GridProjekte.ActiveRowIndex + 1 <= GridProjekte.Rows.Count - 1 Then GridProjekte.ActiveRowIndex += 1
                    Else
                        If GridProjekte.ActiveRowIndex - 1 >= 0 Then GridProjekte.ActiveRowIndex -= 1
                    End If
                ElseIf e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then
                    e.Handled = True
                    ' One page is the number of visible rows. For example, height 300, header 30
                    ' and row height 27 give 270/27 = 10, and CInt rounds 10.0 to 10.
                    Dim ZeilenAnzahl As Integer = CInt((GridProjekte.Height - GridProjekte.ColumnHeaderHeight) / GridProjekte.RowHeight)
                    If e.KeyCode = Keys.PageDown Then
                        ' Example with 30 rows and a page of 10: from row 5 PageDown goes to 15
                        ' because 15 < 29; from row 25 it stops at 29, the last row.
                        If GridProjekte.ActiveRowIndex + ZeilenAnzahl < GridProjekte.Rows.Count - 1 Then
                            GridProjekte.ActiveRowIndex += ZeilenAnzahl
                        Else
                            GridProjekte.ActiveRowIndex = GridProjekte.Rows.Count - 1
                        End If
                    Else
                        ' PageUp lands on row 0 whenever the step would reach or pass the top.
                        If GridProjekte.ActiveRowIndex - ZeilenAnzahl > 0 Then
                            GridProjekte.ActiveRowIndex -= ZeilenAnzahl
                        Else
                            GridProjekte.ActiveRowIndex = 0
                        End If
                    End If
                ElseIf e.KeyCode = Keys.Space Then
                    e.Handled = True
                    ' Space toggles the check column 0, which is stored as text. Any value other
                    ' than "false" (ignoring case), including an empty cell, becomes "False". The
                    ' row comes from the selected cell, while the guard checks the active row
                    ' index.
                    If GridProjekte.SelectedCell IsNot Nothing AndAlso GridProjekte.ActiveRowIndex >= 0 Then
                        With GridProjekte.Rows(GridProjekte.SelectedCell.RowIndex)
                            If .StringData(0).ToLower = "false" Then
                                .StringData(0) = "True"
                            Else
                                .StringData(0) = "False"
                            End If
                        End With
                        ' Repaints the grid so the changed check state becomes visible.
                        GridProjekte.Refresh()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the graphics view as a modal dialog. Exchange checks are paused while it is open and
    ''' switched back on after ShowDialog returns.
    ''' </summary>
    Private Sub Grafik_aufrufen(Optional ByVal aktuelle_GPS_Position_anzeigen As Boolean = False)
        ' *************************************************************************************
        ' Grafik aufrufen
        ' *************************************************************************************
        Geo8_Austausch_Überprüfungen_aktivieren(False)

        Form_Dispose_x86(myfrmPunktmatrix)
        ' A new form is created only if the reference is Nothing after Form_Dispose_x86; otherwise
        ' the existing instance is reused. In both cases it is reinitialized with the current
        ' points.
        If myfrmPunktmatrix Is Nothing Then
            myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If
        myfrmPunktmatrix.ReInit(Punkte, 0, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
        ' Used by callers that want the view to open with the current-position button already
        ' checked.
        If aktuelle_GPS_Position_anzeigen Then myfrmPunktmatrix.cmdPositionAktuell.Checked = True
        myfrmPunktmatrix.ShowDialog()

        Geo8_Austausch_Überprüfungen_aktivieren(True)
        ' Gives focus back to the menu so that key handling continues there.
        CtrlMenü1.Focus()
    End Sub

    ''' <summary>
    ''' Handles Escape, Enter and letter shortcuts. Letters are compared in lower case, so Shift
    ''' does not matter.
    ''' </summary>
    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' *********************************************************************
        ' Tasten für Hauptmenü verwalten
        ' *********************************************************************
        If e.KeyChar = Chr(27) Then
            ' Escape wurde gedrückt
            e.Handled = True
            'Projektverwaltung: abbrechen
            If pnlProjektverwaltung.Visible Then
                ' In work-file mode, the first Escape moves focus to the file-name box, and a
                ' second Escape while that box is focused cancels. Otherwise Escape cancels at
                ' once.
                If _Arbeitsdateimodus AndAlso Not cmbAuftragsnr_Dateiname.Focused Then
                    cmbAuftragsnr_Dateiname.Focus()
                Else
                    cmdAuftragsnr_Abbrechen_Click(cmdAuftragsnr_Abbrechen, Nothing)
                End If
            End If
        End If

        ' "g" opens the graphics view only outside project management. The letters n, o/ö, i, l
        ' and u act only inside it, and only when their button is both enabled and visible.
        If Char.ToLower(e.KeyChar) = "g" Then
            If Not pnlProjektverwaltung.Visible Then
                e.Handled = True
                Grafik_aufrufen()
            End If
        ElseIf Char.ToLower(e.KeyChar) = "n" Then
            If pnlProjektverwaltung.Visible AndAlso cmdProjekt_neu.Enabled Then
                e.Handled = True
                'Neues Projekt erstellen
                If cmdProjekt_neu.Visible Then cmdProjekt_neu_Click(cmdProjekt_neu, New EventArgs)
            End If
        ElseIf Char.ToLower(e.KeyChar) = "o" OrElse Char.ToLower(e.KeyChar) = "ö" Then
            If pnlProjektverwaltung.Visible AndAlso cmdProjekt_öffnen.Enabled Then
                e.Handled = True
                'Projekt öffnen
                If cmdProjekt_öffnen.Visible Then cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)
            End If
        ElseIf Char.ToLower(e.KeyChar) = "i" Then
            If pnlProjektverwaltung.Visible AndAlso cmdProjekt_Info.Enabled Then
                e.Handled = True
                'Projekt - Info anzeigen
                If cmdProjekt_Info.Visible Then cmdProjekt_Info_Click(cmdProjekt_Info, New EventArgs)
            End If
        ElseIf Char.ToLower(e.KeyChar) = "l" Then
            If pnlProjektverwaltung.Visible AndAlso cmdProjekt_löschen.Enabled Then
                e.Handled = True
                'Projekt - Löschen
                If cmdProjekt_löschen.Visible Then cmdProjekt_löschen_Click(cmdProjekt_löschen, New EventArgs)
            End If
        ElseIf Char.ToLower(e.KeyChar) = "u" Then
            If pnlProjektverwaltung.Visible AndAlso cmdProjekt_umbenennen.Enabled Then
                e.Handled = True
                'Projekt - Umbenennen
                If cmdProjekt_umbenennen.Visible Then cmdProjekt_umbenennen_Click(cmdProjekt_umbenennen, New EventArgs)
            End If
        ElseIf e.KeyChar = ControlChars.Cr Then
            ' Unlike the letter shortcuts, Enter on the focused grid calls the open handler
            ' without checking whether the button is enabled or visible.
            If GridProjekte.Focused Then
                ' Enter wurde gedrückt
                cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Startup sequence. The splash progress values are fixed steps from 0 to 100, and some steps
    ''' do no other work.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        '*** Splashscreen anzeigen ***
        _mySplash = New frmSplashscreen
        ' The splash starts just below full opacity; the fade loop further down lowers it from
        ' this value.
        _mySplash.Opacity = 0.999
        _mySplash.Show()
        _mySplash.PerformStep("wird gestartet...", 0, True)


        'Sonderfunktionen für Hardwaretasten auf Geräten ohne Tastatur
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        'Hauptmenü anpassen
        If ist_Hochformat_Bildschirm() Then
            ' On a portrait screen the shorter labels are used, and a developer entry is added
            ' only while a debugger is attached; otherwise that slot is an empty string. The demo
            ' suffix is applied only in the landscape branch.
            CtrlMenü1.Neuer_Menüpunkt("NorbeTia - Berechnung", New String() {"Punktverwaltung", "orthogonale Punkte rechnen", "polare Punkte messen / abstecken", "GNSS Punkte messen / abstecken", "Flächenberechnung", "Schnitt, Geraden / Lotfußpunkt", "Schnitt, Gerade-Kreis", "Schnitt, Kreis-Kreis", "Kreisbogenberechnung", "Helmertmivimextion", "Richtungswinkel und Entfernung", "Dreiecksberechnungen", "Taschenrechner"})
            CtrlMenü1.Neuer_Menüpunkt("NorbeTia - Verwaltung", New String() {"Projekte verwalten", "Stapel verwalten", "Stapel bearbeiten / auswerten", "Projekt- & Systemeinstellungen", "Projekt importieren", "Projekt exportieren", "Programminfo", "Grafik", "Projektfotos aufnehmen", "Beenden", "Beenden & Änderungen verwerfen", If(Debugger.IsAttached, "[Entwicklertest]", "")})
        Else
            CtrlMenü1.Neuer_Menüpunkt(If(Not Demomodus, "NorbeTia - Berechnung", "NorbeTia - Berechnung [DEMO]"), New String() {"Punktverwaltung (Eingabe, Ausgabe)", "orthogonale Punkte rechnen / abstecken", "polare Punkte messen / abstecken", "GNSS Punkte messen / abstecken", "Flächenberechnung", "Schnitt, Geraden / Lotfußpunkt", "Schnitt, Gerade-Kreis", "Schnitt, Kreis-Kreis", "Kreisbogenberechnung", "Helmertmivimextion", "Richtungswinkel und Entfernung", "Dreiecksberechnungen", "Taschenrechner"})
            CtrlMenü1.Neuer_Menüpunkt(If(Not Demomodus, "NorbeTia - Verwaltung", "NorbeTia - Verwaltung [DEMO]"), New String() {"Projekte verwalten", "Stapel verwalten", "Stapel bearbeiten / auswerten", "Projekt- & Systemeinstellungen", "Projekt importieren", "Projekt exportieren", "Programminfo", "Grafik", "Projektfotos aufnehmen", "Beenden", "Beenden & Änderungen verwerfen"})
        End If
        CtrlMenü1.Zeichne_Hauptmenüpunkt()

        '*** Bilder vorab laden ****
        Image_Korrekturmodus = My.Resources.Korrekturmodus
        Image_Speichern_Titelleiste_Disk = My.Resources.Disk_64
        Image_Speichern_Titelleiste_Ja = My.Resources.check_green64
        Image_Speichern_Titelleiste_Nein = My.Resources.cross_red64

        _mySplash.PerformStep("wird gestartet...", 10, False)

        _mySplash.PerformStep("wird gestartet...", 20, True)
        ' The selection-help and parameter dialogs are created during startup, while the splash
        ' screen is showing.
        myfrmAuswahlhilfe = New frmAuswahlhilfe()

        _mySplash.PerformStep("wird gestartet...", 30, True)

        _mySplash.PerformStep("wird gestartet...", 40, True)

        _mySplash.PerformStep("wird gestartet...", 50, True)
        myfrmParameter = New frmParameter(True)

        _mySplash.PerformStep("wird gestartet...", 60, True)

        _mySplash.PerformStep("wird gestartet...", 70, True)

        _mySplash.PerformStep("wird gestartet...", 80, True)

        _mySplash.PerformStep("wird gestartet...", 90, True)

        Me.BringToFront()
        ' The flag is set before the order-number dialog is shown, which marks that form loading
        ' is finished.
        Forms_laden_abgeschlossen = True
        Auftragsnummern_Dialog(True, "")

        'Demomodus: Hinweis anzeigen
        If Demomodus Then
            ' In demo mode the reminder timer is configured from settings before the limit notice
            ' is shown.
            tmrDemo.Interval = Demomodus_Hinweis_Timer_Häufigkeit_ms
            tmrDemo.Enabled = Demomodus_Hinweis_Timer_aktiv
            Messagebox_mit_Standardbuttons_anzeigen("Demoversion!" & Environment.NewLine & Environment.NewLine & "Beschränkt auf maximal " & Demomodus_Punkte_maximal & " Punkte.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If

        Me.BringToFront()
        System.Windows.Forms.Application.DoEvents()

        _mySplash.PerformStep(String.Empty, 100, False)
        ' The splash fades by 0.015 every 10 ms until it reaches 0.01 or below: from 0.999 that
        ' takes about 66 steps, roughly two-thirds of a second plus paint time.
        While _mySplash.Opacity > 0.01
            _mySplash.Opacity -= 0.015
            Thread.Sleep(10)
        End While

        Me.Activate()
        System.Windows.Forms.Application.DoEvents()

        ' Initial focus goes to the file-name box in work-file mode, to the grid if it has
        ' projects, and otherwise to the new-project button.
        If _Arbeitsdateimodus Then
            cmbAuftragsnr_Dateiname.Focus()
        Else
            If GridProjekte.Rows.Count > 0 Then
                GridProjekte.Focus()
            Else
                cmdProjekt_neu.Focus()
            End If
        End If

        ' The splash is hidden, closed and disposed only after the fade and the focus setup.
        _mySplash.Hide()
        _mySplash.Close()
        _mySplash.Dispose()

        Me.Activate()

        ' The one-second timer and the exchange checks start only after the splash screen is gone.
        tmrSekündlich.Enabled = True

        Geo8_Austausch_Überprüfungen_aktivieren(True)

        'Projekt öffnen
        If Not _Arbeitsdateimodus AndAlso Startprojektname <> String.Empty Then
            ' Looks for the start project by name in grid column 1, ignoring case and surrounding
            ' spaces. The name is cleared before it is used, so it is applied only once. If no row
            ' matches, the new-project handler is called instead.
            For i = 0 To GridProjekte.Rows.Count - 1
                If GridProjekte.Rows(i).Item(1).ToString.ToLower.Trim = Startprojektname.ToLower.Trim Then
                    Startprojektname = String.Empty
                    GridProjekte.ActiveRowIndex = i
                    Projekt_ausgewählt()
                    Exit Sub
                End If
            Next
            cmdProjekt_neu_Click(Nothing, Nothing)
            Startprojektname = String.Empty
        End If

    End Sub
#End Region

#Region "Datenbank"
    ''' <summary>
    ''' Returns True on success. The wait indicator is set to four steps. Any exception sets the
    ''' result to False, deletes the temporary copy and forces a new order-number choice. The
    ''' "Version" message marks an abort that was already explained to the user, so no error dialog
    ''' is shown for it.
    ''' </summary>
    Public Function Datenbank_Öffnen() As Boolean
        ' *************************************************************************************
        ' Projektdatenbank öffnen
        ' *************************************************************************************
        Dim Erfolg As Boolean = True

        Using BitteWarten As New ctrlBitteWarten()
            Try
                Dim Projektversion As String
                Dim fi As FileInfo

                BitteWarten.Starten(Me, 4, "Bitte warten", "öffne Projekt...", False, False)
                Cursor_Waitcursor()

                Datenbank_Projekt_Pfad = _Dateiname
                ' Example: "Proj.db" gives "Proj_tmp.db". A name without a dot makes Substring
                ' fail, and the Catch then handles it.
                TempDateiname = _Dateiname.Substring(0, _Dateiname.LastIndexOf(".")) & "_tmp.db"
                ' An existing project file loses its write protection and is copied over the
                ' temporary path. A missing file is not copied here; it is created from the
                ' temporary copy after a successful load.
                If File.Exists(_Dateiname) Then
                    NorbeTia.Basis.Funktionen.RemoveWriteProtection(_Dateiname)
                    File.Copy(_Dateiname, Datenbank_Temporär_Pfad, True)
                End If

                BitteWarten.itmInfotext.Text = "initialisiere Datenbank..."
                BitteWarten.PerformStep(1)
                Globale_Objekte.SQL_Datenbank.Init_Datenbank(Datenbank_Temporär_Pfad, BitteWarten, Nothing, True)

                'Datenbanken von DortaNor nicht öffnen
                If Not String.IsNullOrEmpty(Globale_Objekte.SQL_Datenbankzugriff.getParameter("DortaNor", "")) Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bei dem Projekt handelt es sich um eine DortaNor-Datenbank:" & Environment.NewLine & Environment.NewLine & "Diese kann mit NorbeTia nicht geöffnet werden.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Throw New NotSupportedException("Version")
                End If

                'Projektversion prüfen
                Projektversion = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Version_MIDEVO", "")
                ' An empty version skips every check. A malformed version string makes the Version
                ' constructor throw, which reaches the generic error dialog.
                If Projektversion.Trim <> "" Then
                    Dim VersionProjekt As New Version(Projektversion)
                    If Debugger.IsAttached AndAlso Not (VersionProjekt = Assembly.GetExecutingAssembly().GetName().Version) Then
                        Hinweis_mit_Timeout_anzeigen("DEBUG-INFO: " & Environment.NewLine & "Projekt zuletzt verwendet mit Version " & Projektversion, 4000, ctrlHinweis_mit_Timeout.Icon.Info, True, False)
                    End If
                    If VersionProjekt > Assembly.GetExecutingAssembly().GetName().Version Then
                        If Messagebox_mit_Standardbuttons_anzeigen("Das Projekt wurde bereits mit einer aktuelleren NorbeTia-Version bearbeitet!" & Environment.NewLine & Environment.NewLine & "Projektversion: " & Projektversion & Environment.NewLine & "Programmversion: " & Assembly.GetExecutingAssembly().GetName().Version.ToString() & Environment.NewLine & Environment.NewLine & "Es wird dringend empfohlen, zunächst ein Update durchzuführen." & Environment.NewLine & Environment.NewLine & "Trotzdem öffnen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.No Then
                            Throw New NotSupportedException("Version")
                        End If
                    ElseIf VersionProjekt < New Version(13, 1, 1, 1) Then
                        If Messagebox_mit_Standardbuttons_anzeigen("Das Projekt wurde zuletzt mit einer sehr alten NorbeTia-Version verwendet!" & Environment.NewLine & Environment.NewLine & "Projektversion: " & Projektversion & Environment.NewLine & "Programmversion: " & Assembly.GetExecutingAssembly().GetName().Version.ToString() & Environment.NewLine & Environment.NewLine & "Unter Umständen können unerwartete Probleme auftreten." & Environment.NewLine & Environment.NewLine & "Trotzdem öffnen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.No Then
                            Throw New NotSupportedException("Version")
                        End If
                    End If
                End If
                ' The program version is written into the database after the checks pass, so it
                ' reflects the latest opening.
                Globale_Objekte.SQL_Datenbankzugriff.setParameter("Version_MIDEVO", Assembly.GetExecutingAssembly().GetName().Version.ToString())

                BitteWarten.itmInfotext.Text = "lade Punkte..."
                BitteWarten.PerformStep(1)

                ' Name drops the directory, so "Proj_tmp.db" gives the project name "Proj".
                fi = New FileInfo(TempDateiname)
                TempDateiname = fi.Name
                Projektname = fi.Name.Substring(0, fi.Name.Length - "_tmp.db".Length)

                'Punkte, Linien, Beschriftungen und Flächen parallel laden
                Parallel.For(0, 4, Sub(Index As Integer)
                                       Select Case Index
                                           Case 0
                                               Using Verbindung As SQLiteConnection = Globale_Objekte.SQL_Datenbank.SQL_Connection_aufbauen()
                                                   Punkte = Globale_Objekte.SQL_Datenbankzugriff.getPunkte(Nothing, Verbindung)
                                               End Using
                                           Case 1
                                               Using Verbindung As SQLiteConnection = Globale_Objekte.SQL_Datenbank.SQL_Connection_aufbauen()
                                                   Linien_aus_DB = Globale_Objekte.SQL_Datenbankzugriff.getLinien(Verbindung, False)
                                               End Using
                                           Case 2
                                               Using Verbindung As SQLiteConnection = Globale_Objekte.SQL_Datenbank.SQL_Connection_aufbauen()
                                                   Beschriftungen_aus_DB = Globale_Objekte.SQL_Datenbankzugriff.getBeschriftungen(Verbindung)
                                               End Using
                                           Case 3
                                               Using Verbindung As SQLiteConnection = Globale_Objekte.SQL_Datenbank.SQL_Connection_aufbauen()
                                                   Flächen_aus_DB = Globale_Objekte.SQL_Datenbankzugriff.getFlächen(Verbindung)
                                               End Using
                                               Grafik_Flächen_initialisieren()
                                       End Select
                                   End Sub)

                ' Exclusive locking is set only after the parallel loads, which each used their
                ' own connection.
                Globale_Objekte.SQL_Datenbank.PRAGMA_locking_mode(SQL_Datenbank.Option_locking_mode.EXCLUSIVE)

                ' Parameters are reset and the parameter form is released, so they are read again
                ' for the new project.
                Globale_Objekte.Parameter.Reset()
                Form_Dispose_x86(myfrmParameter)

                ' The project info is refreshed before the project-changed event is raised, so
                ' handlers see the new project.
                Aktualisiere_Projektinfo()
                Projekt_gewechselt_Event_auslösen()

                If Not File.Exists(_Dateiname) Then
                    File.Copy(Datenbank_Temporär_Pfad, _Dateiname, True)
                End If

            Catch ex As Exception
                If ex.Message <> "Version" Then
                    Fehlerdialog(ex, "Fehler beim Öffnen der Datenbank '" & _Dateiname & "'!")
                End If
                Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                Erfolg = False
                _Auftragsnummern_Wahl_Zwingen = True
            End Try

            ' The final progress step is shown only on success. Stoppen runs in both cases before
            ' the Using block disposes the indicator.
            If Erfolg Then
                BitteWarten.PerformStep(1)
            End If
            BitteWarten.Stoppen()
        End Using

        ' Memory release and cursor reset run after the Using block, whether the load succeeded or
        ' failed.
        GC_Release(100, 25)
        Cursor_Default()

        Return Erfolg
    End Function
#End Region

End Class
