Partial Public Class frmMain
    Inherits MideVo_Controls.Form

#Region "Hauptmenü"

    ''' <summary>
    ''' Opens the screen of the chosen main-menu item. The two pages are filled in frmMain_Load:
    ''' page 0 "Berechnung", page 1 "Verwaltung"; Index is the item's place in that list.
    ''' </summary>
    Private Sub CtrlMenü1_Menüpunkt_gewählt() Handles CtrlMenü1.Menüpunkt_gewählt
        Dim Menüpunkt As ctrlMenü.MenüPunkt = CtrlMenü1.Gewählter_Menüpunkt()
        If Menüpunkt Is Nothing Then Exit Sub

        Geo8_Austausch_Überprüfungen_aktivieren(False)
        Try
            If Menüpunkt.Index_Obermenüpunkt = 0 Then
                Select Case Menüpunkt.Index
                    Case 0 'Punktverwaltung
                        Form_Dispose_x86(myfrmPunktÜbersicht)
                        myfrmPunktÜbersicht = New frmPunktübersicht
                        myfrmPunktÜbersicht.ShowDialog()
                    Case 1 'orthogonale Punkte rechnen
                        Form_Dispose_x86(myfrmOrthogonaleKleinpunkte)
                        myfrmOrthogonaleKleinpunkte = New frmOrthogonale_Kleinpunkte
                        myfrmOrthogonaleKleinpunkte.ShowDialog()
                    Case 2 'polare Punkte messen / abstecken
                        Form_Dispose_x86(myfrmPolarPunktBerechnung)
                        myfrmPolarPunktBerechnung = New frmPolarpunktberechnung
                        myfrmPolarPunktBerechnung.ShowDialog()
                    Case 3 'GNSS Punkte messen / abstecken
                        Form_Dispose_x86(myfrmGPSMessung)
                        myfrmGPSMessung = New frmGPS_Messung
                        myfrmGPSMessung.ShowDialog()
                    Case 4 'Flächenberechnung
                        Form_Dispose_x86(myfrmFlächenberechnung)
                        myfrmFlächenberechnung = New frmFlächenberechnung
                        myfrmFlächenberechnung.ShowDialog()
                    Case 5 'Schnitt, Geraden / Lotfußpunkt
                        Form_Dispose_x86(myfrmGeradenParallelenSchnitt)
                        myfrmGeradenParallelenSchnitt = New frmGeraden_Parallelen_Schnitt
                        myfrmGeradenParallelenSchnitt.ShowDialog()
                    Case 6 'Schnitt, Gerade-Kreis
                        Form_Dispose_x86(myfrmKreisParallelenschnitt)
                        myfrmKreisParallelenschnitt = New frmKreis_Geraden_Schnitt
                        myfrmKreisParallelenschnitt.ShowDialog()
                    Case 7 'Schnitt, Kreis-Kreis
                        Form_Dispose_x86(myfrmBogenschnitt)
                        myfrmBogenschnitt = New frmBogenschnitt
                        myfrmBogenschnitt.ShowDialog()
                    Case 8 'Kreisbogenberechnung
                        Form_Dispose_x86(myfrmBogenberechnung)
                        myfrmBogenberechnung = New frmBogenberechnung
                        myfrmBogenberechnung.ShowDialog()
                    Case 9 'Helmertmivimextion
                        Form_Dispose_x86(myfrmMivimextion)
                        myfrmMivimextion = New frmMivimextion
                        myfrmMivimextion.ShowDialog()
                    Case 10 'Richtungswinkel und Entfernung
                        Form_Dispose_x86(myfrmStreckenberechnung)
                        myfrmStreckenberechnung = New frmStreckenberechnung
                        myfrmStreckenberechnung.ShowDialog()
                    Case 11 'Dreiecksberechnungen
                        Form_Dispose_x86(myfrmDreiecksberechnung)
                        myfrmDreiecksberechnung = New frmDreiecksberechnung
                        myfrmDreiecksberechnung.ShowDialog()
                    Case 12 'Taschenrechner
                        If myfrmTaschenrechner Is Nothing OrElse myfrmTaschenrechner.IsDisposed Then myfrmTaschenrechner = New frmTaschenrechner
                        myfrmTaschenrechner.ShowDialog()
                End Select
            Else
                Select Case Menüpunkt.Index
                    Case 0 'Projekte verwalten: the current project stays preselected
                        Auftragsnummern_Dialog(False, Projektname)
                        Exit Sub
                    Case 1 'Stapel verwalten
                        Form_Dispose_x86(myfrmMeßstapel)
                        myfrmMeßstapel = New frmMeßstapel()
                        myfrmMeßstapel.Init(True)
                        myfrmMeßstapel.ShowDialog()
                    Case 2 'Stapel bearbeiten / auswerten
                        Cursor_Waitcursor()
                        myfrmMesswerteEditieren = New frmMesswerte_Editieren()
                        Cursor_Default()
                        myfrmMesswerteEditieren.ShowDialog()
                        myfrmMesswerteEditieren.Dispose()
                        myfrmMesswerteEditieren = Nothing
                    Case 3 'Projekt- & Systemeinstellungen
                        If myfrmParameter Is Nothing Then myfrmParameter = New frmParameter(True)
                        myfrmParameter.ReInit(True)
                        myfrmParameter.ShowDialog()
                    Case 4, 5 'Projekt importieren / exportieren
                        Form_Dispose_x86(myfrmDatenaustausch)
                        myfrmDatenaustausch = New frmDatenaustausch
                        myfrmDatenaustausch.InitModus(Menüpunkt.Index = 5)
                        myfrmDatenaustausch.ShowDialog()
                    Case 6 'Programminfo
                        Programminfo_anzeigen()
                    Case 7 'Grafik
                        Grafik_aufrufen()
                    Case 8 'Projektfotos aufnehmen
                        Fotos_zum_Projekt = Fotodialog_anzeigen(Fotos_zum_Projekt, String.Empty)
                    Case 9 'Beenden
                        Me.Close()
                        Exit Sub
                    Case 10 'Beenden & Änderungen verwerfen
                        Beenden_Änderungen_Verwerfen = True
                        Me.Close()
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Aufruf von '" & Menüpunkt.Bezeichnung & "'!")
        End Try

        Aktualisiere_Projektinfo()
        Geo8_Austausch_Überprüfungen_aktivieren(True)
        Me.Activate()
        CtrlMenü1.Focus()
    End Sub

    ''' <summary>
    ''' Shows the program info in an overlay until it is closed (OK, help or Escape); its help button
    ''' then opens the help browser.
    ''' </summary>
    Private Sub Programminfo_anzeigen()
        Cursor_Waitcursor() : Application.DoEvents()
        _ProgrammInfo = New ctrlProgrammInfo
        _Programminfo_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm : _Programminfo_OverlayForm.KeyPreview = True : _Programminfo_OverlayForm_abgebrochen = False
        _ProgrammInfo.Location = zentrierte_Location_für_Control(_ProgrammInfo, _Programminfo_OverlayForm)
        _Programminfo_OverlayForm.FormBorderStyle = FormBorderStyle.None : _Programminfo_OverlayForm.Controls.Add(_ProgrammInfo)
        Try
            _ProgrammInfo.Show()
            _Programminfo_OverlayForm.Show()
            Cursor_Default()
            _ProgrammInfo.Focus()
            Application.DoEvents()
            Do Until _Programminfo_OverlayForm_abgebrochen OrElse _ProgrammInfo.ist_Abgebrochen
                System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                Application.DoEvents()
            Loop
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige der Programminfo!")
        End Try
        Try : _Programminfo_OverlayForm.Close() : Catch : End Try
        _Programminfo_OverlayForm.Dispose()
        _Programminfo_OverlayForm = Nothing
        If _ProgrammInfo.Hilfe_anzeigen Then
            Using Hilfe As New frmOnlinehilfe
                Hilfe.ShowDialog()
            End Using
        End If
        _ProgrammInfo.Dispose()
        _ProgrammInfo = Nothing
    End Sub

    Private Sub _Programminfo_OverlayForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _Programminfo_OverlayForm.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            _Programminfo_OverlayForm_abgebrochen = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the open project, its batch (".Mnn"), its point count and the current position and
    ''' height systems in the main window's header.
    ''' </summary>
    Private Sub Aktualisiere_Projektinfo()
        ItemProjektname.Text = Projektname & " (.M" & MeßstapelIndex.ToString().PadLeft(2, "0"c) & ")"
        ItemPunktanzahl.Text = Punkte.Count.ToString()
        ItemLST.Text = Parameter.LST
        ItemHST.Text = Parameter.HST
        ItemHST_Hochformat.Text = Parameter.HST
    End Sub

#End Region

End Class
