' Partial-class properties of the polar point form whose setters store a backing field and then
' bring the screen into line with it. Achsabsteckung_Modus swaps which of two buttons can be used,
' and Position_aktuell keeps the position button text in step with the _Polarpunkte list.
' Messung_läuft is the central switch: setting it to False cancels prism search, measurement and
' tracking on Tachymetertreiber and ends the measurement thread. It then locks or unlocks the
' pages and buttons, also checking _Bearbeiten_Modus. Messmodus and Messung_läuft both call
' Aktuellen_Messmodus_darstellen to recolour the mode buttons.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports NorbeTia.Tachymeter
Imports Renvaren.Controls.OutlookControls

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form


    Private Property Achsabsteckung_Modus As Boolean
        Get
            Return _Achsabsteckung_Modus
        End Get
        Set(ByVal value As Boolean)
            _Achsabsteckung_Modus = value

            ' When on, the ItemPageBreak3 caption is underlined. The size is taken from
            ' ItemPageBreak4, so both captions end up the same size.
            If _Achsabsteckung_Modus = True Then
                ItemPageBreak3.TextFont = New Font(ItemPageBreak3.TextFont.Name, ItemPageBreak4.TextFont.Size, FontStyle.Underline)
            Else
                ItemPageBreak3.TextFont = New Font(ItemPageBreak3.TextFont.Name, ItemPageBreak4.TextFont.Size, FontStyle.Regular)
            End If

            ' These two buttons are always in opposite states, so exactly one of them is usable.
            cmdSG_OK.Enabled = (_Achsabsteckung_Modus = False)
            cmdSG_Abbrechen.Enabled = (_Achsabsteckung_Modus = True)

        End Set
    End Property


    Public Property Neuauswertung_wurde_abgebrochen As Boolean ' wenn der User vor dem Ende einer Neuberechnung bzw. Update der SRZ (in Einstellungen) einen abgebrochen hat, wird dieser Wert auf True gesetzt. Damit wird danach flächendeckend verhindert, dass (z.B. in cmdPolarpunkt_Click) eine neue Messung oder Berechnung erfolgt.

    ''' <summary>
    ''' Stored 0-based but shown 1-based. For example, position 0 with 3 points calls
    ''' Neupunktposition_Buttontext(1, 3). The count is read at the moment of setting, so set the
    ''' position after changing the list.
    ''' </summary>
    Private Property Position_aktuell As Integer
        Get
            Return _Position_aktuell
        End Get
        Set(ByVal value As Integer)
            _Position_aktuell = value
            cmdNeupunktePosition.Text = Neupunktposition_Buttontext(value + 1, _Polarpunkte.Count)
        End Set
    End Property

    ''' <summary>
    ''' Afterwards the list holds exactly one default point. The position is set after the Add, so
    ''' the button reads Neupunktposition_Buttontext(1, 1).
    ''' </summary>
    Public Sub Polarpunkte_zurücksetzen()
        _Polarpunkte.Clear()
        _Polarpunkte.TrimExcess()
        _Polarpunkte.Add(New Polarpunkt(_Default_LST, _Default_HST, 0))
        Position_aktuell = 0
    End Sub

    Private Property Messung_läuft As Boolean
        Get
            Return _Messung_läuft
        End Get
        Set(ByVal value As Boolean)
            _Messung_läuft = value

            ' This block runs only when a measurement is being stopped.
            If value = False AndAlso Tachymetertreiber IsNot Nothing Then
                'Messwertermittlung abbrechen
                If Tachymetertreiber.Prismensuche_läuft Then
                    Tachymetertreiber.Prismensuche_abbrechen()
                End If
                ' Polls every 50 ms for at most 5000 ms, pumping messages with DoEvents so the UI
                ' stays responsive. After the timeout the code carries on even if the search is
                ' still running.
                Dim Stoppuhr_Prismensuche_abbrechen As Stopwatch = New Stopwatch
                Stoppuhr_Prismensuche_abbrechen.Start()
                Do While Tachymetertreiber.Prismensuche_läuft
                    Application.DoEvents()
                    Thread.Sleep(50)
                    If Stoppuhr_Prismensuche_abbrechen.ElapsedMilliseconds > 5000 Then Exit Do  'Notlösung.
                Loop
                Stoppuhr_Prismensuche_abbrechen.Stop()
                ' Set on every stop, whether or not tracking was active.
                _Trackingmodus_abbrechen = True
            End If


            ' Any existing measurement thread is ended here. The driver cancel calls just below
            ' run only when stopping.
            If _Thread_Messwerte_ermitteln IsNot Nothing Then
                'Messwertermittlung abbrechen
                If _Messung_läuft = False AndAlso Tachymetertreiber IsNot Nothing Then
                    If Tachymetertreiber.Trackingmodus_aktiv Then
                        'Hier nicht nochmal den Stop-Befehl senden, sonst würde es zu einem Schnittstellenmanager-Fehler führen.
                        _Trackingmodus_abbrechen = True
                    Else
                        ' Exceptions from the cancel call are swallowed, so ending the thread
                        ' still goes ahead.
                        Try
                            Tachymetertreiber.Messung_abbrechen()  'Damit in der Totmannpause des Bluetooth-Thread nicht noch ein Messwert angefordert wird.  Trackingmessung hier sicher nicht aktiv.
                        Catch ex As Exception
                            'Fehlermeldungen hier ignorieren.
                        End Try

                    End If
                End If

                Try

                    Dim Schnittstellen_wurden_geschlossen As Boolean = False

                    ' Over Bluetooth without the Brimeto TPSDK driver, closing the interface
                    ' manager is how the thread is ended.
                    If Tachymeter_Basis.Verbindungsart() = Parameter.Verbindung.eVerbindungsart.Bluetooth AndAlso Tachymetertreiber.SchnittstellenManager_Verbindung_wurde_initialisiert() AndAlso Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = False Then
                        Try
                            If _Thread_Messwerte_ermitteln.IsAlive Then
                                Tachymetertreiber.SchnittstellenManager_schließen()
                                ' Join waits at most 2500 ms. The flag is set even if the thread
                                ' is still alive after that, so Abort is then skipped.
                                _Thread_Messwerte_ermitteln.Join(2500)
                                Schnittstellen_wurden_geschlossen = True
                            End If
                        Catch ex As Exception
                            If Debugger.IsAttached Then Debugger.Break() 'Nur im Debug-Status.
                        End Try
                    End If


                    ' Used for every other connection type, or when closing the interface manager
                    ' was not done or threw.
                    If Schnittstellen_wurden_geschlossen = False Then
                        _Thread_Messwerte_ermitteln.Abort()
                    End If

                Catch ex As Exception
                    Fehlerdialog(ex, "Fehler beim Versuch, die Messung abzubrechen:")
                End Try
            End If


            ' While measuring, only the tab of the current page (pages 0 to 3) stays enabled, so
            ' the user cannot switch pages.
            If _Messung_läuft Then
                DetailView1.Pages(0).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 0)
                DetailView1.Pages(1).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 1)
                DetailView1.Pages(2).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 2)
                DetailView1.Pages(3).PagingItem.Enabled = (DetailView1.CurrentPageIndex = 3)
            Else
                DetailView1.Pages(0).PagingItem.Enabled = True  'Absteckdaten übertragen muss verfügbar bleiben.
                DetailView1.Pages(1).PagingItem.Enabled = True  'Absteckdaten übertragen muss verfügbar bleiben.
                ' When not measuring, pages 2 and 3 stay locked as long as edit mode is on.
                DetailView1.Pages(2).PagingItem.Enabled = (_Bearbeiten_Modus = False)
                DetailView1.Pages(3).PagingItem.Enabled = (_Bearbeiten_Modus = False)
            End If


            txtPNR_N.Enabled = (value = False)
            cmdPNR_N.Enabled = (value = False)
            ' The measure buttons need both no running measurement and no edit mode.
            cmdMessung_E.Enabled = (value = False AndAlso _Bearbeiten_Modus = False)
            cmdMessung_I.Enabled = (value = False AndAlso _Bearbeiten_Modus = False)
            cmdMessung_R.Enabled = (value = False AndAlso _Bearbeiten_Modus = False)
            cmdMessung_W.Enabled = (value = False AndAlso _Bearbeiten_Modus = False)
            cmdMessung_GW.Enabled = (value = False AndAlso _Bearbeiten_Modus = False)
            cmdNeupunktePosition.Enabled = (value = False)
            If value = False Then Aktuellen_Messmodus_darstellen()

            If value = False Then tmr_Messung.Enabled = False

            ' Both headers are shown only while a measurement runs.
            HeaderMessung.Visible = value

            HeaderMessungAbsteckmodus.Visible = value

            Try
                ' Stopped, disposed and cleared, so a later stop skips this block. Failures are
                ' only written to the error log file.
                If value = False AndAlso _Messung_ctrlPrismaSuchen IsNot Nothing Then
                    _Messung_ctrlPrismaSuchen.Stoppen()
                    _Messung_ctrlPrismaSuchen.Dispose()
                    _Messung_ctrlPrismaSuchen = Nothing
                End If
            Catch ex As Exception
                Call Fehler_Log_Datei_schreiben(ex, "Fehler beim Schließen des 'Prisma suchen'-Fensters.", False)
            End Try

            If value = False Then Cursor_Default()

            ' Repaints the view once, after all enabled and visible changes are made.
            DetailView1.Refresh()


        End Set
    End Property

    Public Property Messmodus As Parameter.Messmodus
        Get
            Return _Messmodus
        End Get
        Set(ByVal value As Parameter.Messmodus)
            ' The field is stored first, because Aktuellen_Messmodus_darstellen reads the mode
            ' back through the getter.
            _Messmodus = value
            Aktuellen_Messmodus_darstellen()

        End Set
    End Property

    ''' <summary>
    ''' Gives the button matching the current mode the focused gradient end colour and the rest the
    ''' normal one. Only cmdMessung_E's style is checked, but the result is applied to all four
    ''' buttons. cmdMessung_GW is not coloured here.
    ''' </summary>
    Private Sub Aktuellen_Messmodus_darstellen()


        'Neue Einstellungen anwenden
        Dim Color_Focused As Color = Button_GradientStandard_Focused.EndColor
        Dim Color_NotFocused As Color = Button_GradientStandard_Normal.EndColor


        ' Vista-style buttons draw from GradientColors, all other styles from BackColor.
        If cmdMessung_E.ButtonStyle = ImageButton.ButtonType.Vista Then
            cmdMessung_E.GradientColors.EndColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_Seitenverhältnis, Color_Focused, Color_NotFocused)
            cmdMessung_I.GradientColors.EndColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_IRED_Schrägdistanz, Color_Focused, Color_NotFocused)
            cmdMessung_R.GradientColors.EndColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_Reflektordistanz, Color_Focused, Color_NotFocused)
            cmdMessung_W.GradientColors.EndColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_Headstation_Winkelmessung, Color_Focused, Color_NotFocused)
        Else
            cmdMessung_E.BackColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_Seitenverhältnis, Color_Focused, Color_NotFocused)
            cmdMessung_I.BackColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_IRED_Schrägdistanz, Color_Focused, Color_NotFocused)
            cmdMessung_R.BackColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_Reflektordistanz, Color_Focused, Color_NotFocused)
            cmdMessung_W.BackColor = If(Messmodus = Parameter.Messmodus.Einzelmessung_Headstation_Winkelmessung, Color_Focused, Color_NotFocused)
        End If
        cmdMessung_E.Refresh()
        cmdMessung_I.Refresh()
        cmdMessung_R.Refresh()
        cmdMessung_W.Refresh()
        ' The two stake-out buttons are only repainted, not recoloured.
        Me.cmdAbsteckung_R.Refresh()
        Me.cmdAbsteckung_I.Refresh()


    End Sub

End Class
