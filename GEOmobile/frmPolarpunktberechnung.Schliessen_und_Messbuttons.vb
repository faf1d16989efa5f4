' Handles the closing of the polar point calculation form and swaps the images of its measurement
' buttons. On closing, pending page-1 input is saved and possibly recomputed. Deletions among
' measured points are confirmed in one database transaction by rewriting every point as a new
' calculation step and then deleting the old steps. An unused last step or an empty new
' calculation is removed, settings are stored, and the form's fields are reset by hand in place of
' a constructor. Messbuttons_ALT_Funktion_anzeigen caches the six buttons' original images on
' first use so it can switch them to a special-function image and back.
Imports HilfsroutinenTachymeter
Imports Renvaren.Controls.DetailView

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Ereignisse"
    Private Sub frmPolarpunktberechnung_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The measurement timer is stopped first so no timed measurement runs while data is saved
        ' and fields are reset.
        tmr_Messung.Enabled = False
        Try
            If _Seite1_dirty Then
                Berechnung_Ausgangswerte_Speichern()
                If Not _Bearbeiten_Modus Then
                    If _Seite1_dirty_und_neu_berechnen Then
                        ' Recalculating changes the points, so the initial values are saved a
                        ' second time afterwards.
                        Punkte_neu_berechnen(True)
                        Berechnung_Ausgangswerte_Speichern()
                    End If
                End If

            End If
            ' The displayed point is written back before the list is scanned, so the checks below
            ' see its current step ID and measurement state.
            Angezeigten_Polarpunkt_in_Liste_aktualisieren(True, True, True)

            'beendete Löschungen an Messdaten bestätigen?
            If Not _Bearbeiten_Modus Then
                If _Polarpunkte.Count > 1 Then
                    Dim Löschung As Boolean = False
                    Dim BerechnungsschrittID_Liste As New List(Of Integer)
                    ' A point with step ID 0 or below that has measurement data marks a deletion
                    ' still to be confirmed. Every point with a positive ID adds its step to the
                    ' list of old steps. Example: IDs 5, -1 (with data), 7 give Löschung = True
                    ' and the list {5, 7}.
                    For bsIndex As Integer = 0 To _Polarpunkte.Count - 1
                        If _Polarpunkte(bsIndex).BerechnungsschrittID <= 0 Then
                            If _Polarpunkte(bsIndex).Messdaten_SRZ_vorhanden Then Löschung = True
                        Else
                            BerechnungsschrittID_Liste.Add(_Polarpunkte(bsIndex).BerechnungsschrittID)
                        End If
                    Next
                    If Löschung Then
                        Funktionen.Cursor_Waitcursor()
                        Dim Fehler As Boolean = False
                        Dim Ausnahme As Exception = Nothing
                        Try
                            ' All rewriting and deleting runs in one transaction, so a failure
                            ' leaves the stored steps unchanged.
                            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                            For psIndex As Integer = 0 To _Polarpunkte.Count - 1
                                ' Setting the ID to -1 and then showing and writing back the point
                                ' relies on the write-back assigning a new step ID. An ID still at
                                ' -1 afterwards counts as a failed write. _Position_aktuell is
                                ' left at the last index when the loop ends.
                                _Polarpunkte(psIndex).BerechnungsschrittID = -1
                                _Position_aktuell = psIndex
                                Aktuellen_Polarpunkt_anzeigen(False, True)
                                Angezeigten_Polarpunkt_in_Liste_aktualisieren(False, True, True)
                                If _Polarpunkte(psIndex).BerechnungsschrittID = -1 Then 'dies sollte nur geschehen, wenn das Einschreiben in die Datenbank auf ein Problem stieß
                                    Fehler = True
                                    Exit For
                                End If
                            Next
                            'die späteren Bestätigungen aufheben, Datenbankeinträge von Messdaten löschen 
                            If Not Fehler Then
                                ' Old steps are deleted only after every point has received a new
                                ' ID, so no rewritten point refers to a deleted step.
                                For BerechnungsschrittID_Liste_Index As Integer = 0 To BerechnungsschrittID_Liste.Count - 1
                                    Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritt(BerechnungsschrittID_Liste(BerechnungsschrittID_Liste_Index))
                                Next
                            End If
                        Catch ex As Exception
                            Fehler = True
                            Ausnahme = ex
                        End Try
                        ' Commit or rollback is decided after the Try, so both a failed write and
                        ' an exception roll back. Only an exception leads to the error dialog.
                        If Not Fehler Then
                            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                        Else
                            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Rollback()
                        End If
                        Funktionen.Cursor_Default()
                        If Ausnahme IsNot Nothing Then
                            Funktionen.Fehlerdialog(Ausnahme, "Fehler beim Speichern der bestätigten Löschungen!")
                        End If
                    End If
                End If
            End If

            ' With more than one point, the last point's step is deleted when it has an ID but no
            ' measurement data. The single-point case is handled below.
            If _Polarpunkte.Count > 1 Then
                If _Polarpunkte(_Polarpunkte.Count - 1).BerechnungsschrittID > -1 Then
                    If Not _Polarpunkte(_Polarpunkte.Count - 1).Messdaten_SRZ_vorhanden Then
                        'nicht verwendeten Bs löschen
                        Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritt(_Polarpunkte(_Polarpunkte.Count - 1).BerechnungsschrittID)
                    End If
                End If
            End If

            If Not _Bearbeiten_Modus Then
                If _Berechnung_zum_Bearbeiten IsNot Nothing Then
                    'gesamte Berechnung löschen, sofern neu und nur ein Ziel vorhanden. In
                    'diesem Fall wurde nur ein unvollständiger Messvorgang gestartet.
                    Dim Leer As Boolean = False
                    ' Example: one point with ID -1, one point with ID 12 but no measurement data,
                    ' or no points at all each set Leer.
                    If _Polarpunkte.Count = 1 Then
                        If _Polarpunkte(0).BerechnungsschrittID = -1 OrElse
                                Not _Polarpunkte(0).Messdaten_SRZ_vorhanden Then
                            Leer = True
                        End If
                    ElseIf _Polarpunkte.Count = 0 Then
                        Leer = True
                    End If
                    If Leer Then
                        Dim BS_Liste As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(_Berechnung_zum_Bearbeiten.ID)
                        Dim BS_Index As Integer
                        Dim Nummer As Integer = 0
                        ' This loop counts the target-capture steps stored for the calculation. A
                        ' second one means earlier measurements exist, so the calculation is kept.
                        ' BS_Index starts at 0, the default for Integer.
                        Do While BS_Index < BS_Liste.Count
                            If BS_Liste(BS_Index).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen Then
                                Nummer += 1
                                If Nummer > 1 Then
                                    Leer = False
                                    Exit Do
                                End If
                            End If
                            BS_Index += 1
                        Loop
                        If Leer Then
                            _Berechnung_zum_Bearbeiten.Löschen()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Schließen der Polarpunktberechnung!")
        End Try
        ' These settings are written after the Try, so they are stored even when saving above
        ' failed.
        Funktionen.RegWrite_MIDEVO("Polar", "mit_Hoehenberechnung", If(chkMitHöhenberechnung.Checked, "1", "0"))
        Funktionen.RegWrite_MIDEVO("Polar", "letzte_Achse", cmbAchse.Text)

        ' The axes for axis staking are stored under MeßstapelIndex before the field holding them
        ' is cleared below.
        Globale_Objekte.SQL_Datenbankzugriff.setAchsen_für_Achsabsteckung(_Achsabsteckung_Achsen, MeßstapelIndex)

        'Ersatz eines Konstruktors
        _Achsabsteckung_Achsen = Nothing

        ' Every field used by the next opening is reset here, so no state from this calculation
        ' carries over.
        _Berechnung_zum_Bearbeiten = Nothing
        _Berechnung_Ausgangswerte = Nothing
        _Bearbeiten_Modus = False
        _Bearbeiten_Automatikmodus = False
        DetailView1.BackgroundImage = Nothing
        _Fehler_mittlere_Orientierung_angezeigt = False
        Achsabsteckung_Modus = False
        _letzte_mittlere_Orientierung = 0.0
        _letzte_Paßpunkte_freie_Stationierung.Clear()
        _letzte_Paßpunkte_freie_Stationierung.TrimExcess()
        _Trafo_durchgeführt = False
        ' A scale of 1.0 and distributing residuals are the starting transformation settings for
        ' the next use.
        _Trafo_Maßstab = 1.0     'Voreinstellung
        _Trafo_Restklaffen_verteilen = True
        _Trafo_PNR_Liste_Ursprung.Clear()
        _Trafo_PNR_Liste_Ziel.Clear()
        _Trafo_PNR_Liste_Aktiv.Clear()
        _Trafo_PNR_Liste_Ursprung.TrimExcess()
        _Trafo_PNR_Liste_Ziel.TrimExcess()
        _Trafo_PNR_Liste_Aktiv.TrimExcess()
        Me.DetailView1.CurrentPageIndex = 0
        _Verarbeite_Tastendruck = False
        ' When the connection is kept open, the form is re-enabled and pending messages are
        ' processed before the driver call. The Boolean passed tells
        ' Tachymeterverbindung_ggf_schließen which of the two cases applies.
        If Funktionen.Tachymeterverbindung_offen_halten() Then
            Me.Enabled = True
            System.Windows.Forms.Application.DoEvents()
            Funktionen.Tachymeterverbindung_ggf_schließen(True)
        Else
            Funktionen.Tachymeterverbindung_ggf_schließen(False)
        End If
    End Sub
#End Region
#Region "Methoden"
    ''' <summary>
    ''' zeigt Messbuttons alternativ zur Achsabsteckung mit Spezialfunktionen an
    ''' </summary>
    ''' <param name="anzeigen"></param>
    ''' <remarks></remarks>
    Private Sub Messbuttons_ALT_Funktion_anzeigen(ByVal anzeigen As Boolean)
        ' Hiding always proceeds, while showing requires driver support for the special menu. Only
        ' pages 1 and 2 are changed; on any other page nothing happens, not even restoring.
        If Not anzeigen OrElse Funktionen.Tachymetertreiber_unterstützt_Spezialmenü Then
            If Me.DetailView1.CurrentPageIndex = 1 OrElse Me.DetailView1.CurrentPageIndex = 2 Then
                ' The original images are cached only once, so later restores always bring back
                ' the images present at that first call. The index order is E, I, R, W,
                ' Absteckung_I, Absteckung_R in both lists.
                If _Messbutton_Images Is Nothing Then
                    _Messbutton_Images = New List(Of Bitmap)
                    _Messbutton_Images.Add(cmdMessung_E.ImageDefault)
                    _Messbutton_Images.Add(cmdMessung_I.ImageDefault)
                    _Messbutton_Images.Add(cmdMessung_R.ImageDefault)
                    _Messbutton_Images.Add(cmdMessung_W.ImageDefault)
                    _Messbutton_Images.Add(cmdAbsteckung_I.ImageDefault)
                    _Messbutton_Images.Add(cmdAbsteckung_R.ImageDefault)
                    _Messbutton_Images_VGA = New List(Of Bitmap)
                    _Messbutton_Images_VGA.Add(cmdMessung_E.ImageVgaDefault)
                    _Messbutton_Images_VGA.Add(cmdMessung_I.ImageVgaDefault)
                    _Messbutton_Images_VGA.Add(cmdMessung_R.ImageVgaDefault)
                    _Messbutton_Images_VGA.Add(cmdMessung_W.ImageVgaDefault)
                    _Messbutton_Images_VGA.Add(cmdAbsteckung_I.ImageVgaDefault)
                    _Messbutton_Images_VGA.Add(cmdAbsteckung_R.ImageVgaDefault)
                End If
                If anzeigen Then
                    ' All six buttons get the same first image of the special-function list, for
                    ' both normal and VGA display.
                    cmdMessung_E.ImageDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                    cmdMessung_E.ImageVgaDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)

                    cmdMessung_I.ImageDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                    cmdMessung_I.ImageVgaDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)

                    cmdMessung_R.ImageDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                    cmdMessung_R.ImageVgaDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)

                    cmdMessung_W.ImageDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                    cmdMessung_W.ImageVgaDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)

                    cmdAbsteckung_I.ImageDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                    cmdAbsteckung_I.ImageVgaDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)

                    cmdAbsteckung_R.ImageDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                    cmdAbsteckung_R.ImageVgaDefault = Me.ImageList_Messbutton_Spezialfunktionen.Images(0)
                Else
                    ' Each button is restored from its cached index, normal and VGA separately.
                    cmdMessung_E.ImageDefault = _Messbutton_Images(0)
                    cmdMessung_E.ImageVgaDefault = _Messbutton_Images_VGA(0)

                    cmdMessung_I.ImageDefault = _Messbutton_Images(1)
                    cmdMessung_I.ImageVgaDefault = _Messbutton_Images_VGA(1)

                    cmdMessung_R.ImageDefault = _Messbutton_Images(2)
                    cmdMessung_R.ImageVgaDefault = _Messbutton_Images_VGA(2)

                    cmdMessung_W.ImageDefault = _Messbutton_Images(3)
                    cmdMessung_W.ImageVgaDefault = _Messbutton_Images_VGA(3)

                    cmdAbsteckung_I.ImageDefault = _Messbutton_Images(4)
                    cmdAbsteckung_I.ImageVgaDefault = _Messbutton_Images_VGA(4)

                    cmdAbsteckung_R.ImageDefault = _Messbutton_Images(5)
                    cmdAbsteckung_R.ImageVgaDefault = _Messbutton_Images_VGA(5)
                End If
                ' Refresh makes each button redraw with its new image.
                cmdMessung_E.Refresh()
                cmdMessung_I.Refresh()
                cmdMessung_R.Refresh()
                cmdMessung_W.Refresh()
                cmdAbsteckung_I.Refresh()
                cmdAbsteckung_R.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' aktualisiert den Messbutton I (entweder I oder TR anzeigen)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Aktualisiere_I_Button()
        If Tachymetertreiber IsNot Nothing AndAlso Tachymetertreiber.I_Messung_im_Trackingmodus Then
            cmdMessung_I.ImageDefault = My.Resources.GIM_BTN_TR_farbig128
        Else
            cmdMessung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128
        End If
    End Sub
#End Region
End Class
