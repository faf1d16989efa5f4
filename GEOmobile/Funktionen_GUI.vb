' Shared helpers for the user interface, most of them small dialogs that the application shows on
' its own terms. Four routines show a timeout hint, point details, a side-by-side comparison of
' two points, and RTF text. Each puts a control on a new borderless overlay form held in a shared
' WithEvents field and then waits in a DoEvents loop. The loop ends when a key handler bound
' through Handles sets that form's cancel flag, or when the control reports that it was cancelled,
' so every call must assign a fresh form and reset the flag before showing it. The other helpers
' cache the screen size and DPI factor, scale images, find combobox entries, and add a position
' status to the project using mean values computed from the point list.
Option Explicit On
Option Infer Off

Imports System.IO

Imports NorbeTia.Basis
Imports NorbeTia.Koordinatensysteme

Imports Renvaren.Drawing
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.OutlookControls

Imports InTheHand.Net.Sockets

Imports Janus.Windows
Imports Janus.Windows.Ribbon.Office2003ColorScheme


Partial Public NotInheritable Class Funktionen
    '-----------------------------------------------------------------------------------------------



    Public Shared Sub Form_initialisiere_HardwareKeys_und_OnScreenTastatur(frm As Form)
        ' Keeps the handler object and the form in shared fields, so a later call replaces both
        ' and only the most recently initialized form stays referenced.
        _Form_HardwareKeys_Handler = New Form_Hardwarekeys_Handler(frm)
        _Form_HardwareKeys_frm = frm
    End Sub
End Class

#Region "Platformunabhängige Funktionen (für 32- und 64-Bit Umgebung)"

Partial Public NotInheritable Class Funktionen
#Region "Form-, Control-, Dialog- und Meldungs-Funktionen"
    Public Shared Sub GC_Release(Optional queryDelayInMS As Integer = 100, Optional waitingCycles As Integer = 25)
    End Sub


#Region "GEO-MOBILE - Timeout-Hinweis-Dialog für Statusmeldungen"

    ''' <summary>
    ''' Closes the current timeout hint. It is called directly, from the end of the blocking wait in
    ''' Hinweis_mit_Timeout_anzeigen, and before a new hint replaces an old one.
    ''' </summary>
    Public Shared Sub Hinweis_mit_Timeout_schließen()
        'Invoke auf Hauptcontrol, um cross-thread etc. Fehler zu vermeiden...
        '(nur PocketPC_MDIRibbonform gibt es bei PPC und bei Win-x86): -> "E_CROSS_THREAD_CALL_ATTEMPTED"-Exxception bei CF!!
        If myfrmMain.InvokeRequired Then
            ' Runs the same method again on the main form's thread, and this Invoke waits until
            ' the close has finished there.
            myfrmMain.Invoke(New MethodInvoker(AddressOf Hinweis_mit_Timeout_schließen))
        Else
            ' Errors while closing or disposing are caught and only break into the debugger when
            ' one is attached, so the flag below is still set.
            If _Hinweis_mit_Timeout_OverlayForm IsNot Nothing Then
                Try
                    _Hinweis_mit_Timeout_OverlayForm.Close()
                    _Hinweis_mit_Timeout.Dispose()
                    _Hinweis_mit_Timeout_OverlayForm.Dispose()
                    ' Pumps messages so the area behind the closed overlay is repainted before the
                    ' caller continues.
                    Application.DoEvents()
                Catch ex As Exception
                    If Debugger.IsAttached Then Debugger.Break()
                End Try
            End If

            ' Hinweis_mit_Timeout_anzeigen reads this flag to decide whether an older hint must be
            ' closed first.
            _Hinweis_mit_Timeout_geschlossen = True
        End If
    End Sub


    ''' <summary>
    ''' zeigt zentriert einen Hinweis (nur Text) ohne Abbruchmöglichkeit für eine gewissen Zeit an,
    ''' braucht entsprechend gelöscht werden wenn nötig!
    ''' </summary>
    ''' <param name="Hinweis"></param>
    ''' <param name="Timeout_in_ms"></param>
    ''' <param name="Icon"></param>
    ''' <remarks></remarks>
    Public Shared Sub Hinweis_mit_Timeout_anzeigen(ByVal Hinweis As String, ByVal Timeout_in_ms As Integer,
                                                   Optional ByVal Icon As ctrlHinweis_mit_Timeout.Icon = ctrlHinweis_mit_Timeout.Icon.keins, Optional Abbruch_möglich As Boolean = True,
                                                   Optional NonBlocking As Boolean = False)
        'Invoke auf Hauptcontrol, um cross-thread etc. Fehler zu vermeiden...
        '(nur PocketPC_MDIRibbonform gibt es bei PPC und bei Win-x86): -> "E_CROSS_THREAD_CALL_ATTEMPTED"-Exxception bei CF!!
        If myfrmMain.InvokeRequired Then
            ' The lambda captures all arguments and replays the call on the main thread, and the
            ' calling thread waits for it. In blocking mode that wait lasts until the hint has
            ' closed.
            myfrmMain.Invoke(New MethodInvoker(
                             Sub()
                                 Hinweis_mit_Timeout_anzeigen(Hinweis, Timeout_in_ms, Icon, Abbruch_möglich, NonBlocking)
                             End Sub))
        Else

            ' Only one hint is shown at a time, so an open one is closed before the new control
            ' and form are built.
            If Not _Hinweis_mit_Timeout_geschlossen Then
                Hinweis_mit_Timeout_schließen()
            End If

            ' Remembers whether a wait cursor was active so it can be restored at the end, because
            ' the cursor is reset to the default while the hint is shown.
            Dim Waitcursor_set As Boolean = (Cursor.Current Is Cursors.WaitCursor)
            Cursor_Default()

            ' A new form is assigned to the WithEvents field, which binds the KeyDown and KeyPress
            ' handlers below to this form. Both flags are reset so a cancel left over from the
            ' previous hint cannot end this one at once.
            _Hinweis_mit_Timeout = New ctrlHinweis_mit_Timeout()
            _Hinweis_mit_Timeout_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
            ' KeyPreview lets the form's key handlers see keys even while the hint control has the
            ' focus.
            _Hinweis_mit_Timeout_OverlayForm.KeyPreview = True
            _Hinweis_mit_Timeout_abgebrochen = False
            _Hinweis_mit_Timeout_geschlossen = False

            _Hinweis_mit_Timeout.Location = zentrierte_Location_für_Control(_Hinweis_mit_Timeout, Nothing)
            _Hinweis_mit_Timeout.Hinweistext = Hinweis
            _Hinweis_mit_Timeout.IconIndex = Icon

            _Hinweis_mit_Timeout_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            _Hinweis_mit_Timeout_OverlayForm.Controls.Add(_Hinweis_mit_Timeout)
            _Hinweis_mit_Timeout_OverlayForm.Show()
            Beep()
            Application.DoEvents()

            ' In blocking mode the caller waits here while messages keep being pumped. Elapsed
            ' time is read before each sleep, so with a 3000 ms timeout and elapsed time at 2990
            ' ms the loop sleeps one more interval and closes slightly after 3000 ms.
            If Not NonBlocking Then
                Dim Timeout_Stoppuhr As New Stopwatch()
                Dim verstrichene_Zeit_ms As Integer = 0
                Timeout_Stoppuhr.Start()
                Do While verstrichene_Zeit_ms < Timeout_in_ms
                    verstrichene_Zeit_ms = CInt(Timeout_Stoppuhr.ElapsedMilliseconds)

                    Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                    Application.DoEvents()

                    ' Keys are swallowed by the handlers even when Abbruch_möglich is False. In
                    ' that case the loop ignores the flag and the hint stays for the full timeout.
                    If Abbruch_möglich AndAlso (_Hinweis_mit_Timeout_abgebrochen OrElse _Hinweis_mit_Timeout.Abgebrochen) Then
                        Exit Do
                    End If
                Loop

                ' In NonBlocking mode this close is skipped, and the hint stays until
                ' Hinweis_mit_Timeout_schließen is called or the next hint replaces it.
                Hinweis_mit_Timeout_schließen()
            End If

            If Waitcursor_set Then Cursor_Waitcursor()

        End If
    End Sub
    ''' <summary>
    ''' Any key pressed on the overlay counts as a cancel and is marked handled, so it does not
    ''' reach the controls underneath.
    ''' </summary>
    Private Shared Sub Hinweis_mit_Timeout_OverlayForm_KeyDown(sender As Object, e As KeyEventArgs) Handles _Hinweis_mit_Timeout_OverlayForm.KeyDown
        e.Handled = True
        _Hinweis_mit_Timeout_abgebrochen = True
    End Sub
    Private Shared Sub Hinweis_mit_Timeout_OverlayForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _Hinweis_mit_Timeout_OverlayForm.KeyPress
        e.Handled = True
        _Hinweis_mit_Timeout_abgebrochen = True
    End Sub
#End Region


#Region "GEO-MOBILE - Punktdetails-Anzeige"

    ''' <summary>
    ''' Zeigt zentriert die Informationen zu einem Punkt an
    ''' </summary>
    ''' <param name="P"></param>
    ''' <param name="L"></param>
    ''' <param name="H"></param>
    ''' <param name="PunktInfos_aktualisieren">gibt True zurück wenn der Punktinfotyp geändert wurde, damit die Punktinfos in den DetailView_Items neu geladen werden müssen.</param>
    Public Shared Sub Punktdetails_anzeigen(P As Punkt, L As Lage, H As Höhe, ByRef PunktInfos_aktualisieren As Boolean)
        ' The Using block disposes the details control only after the overlay form that contains
        ' it has been closed and disposed.
        Using Details As New ctrlPunktDetails
            ' The new form is bound to the Escape handler Punktdetails_OverlayForm_KeyPress
            ' through the WithEvents field.
            _Punktdetails_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
            _Punktdetails_OverlayForm.KeyPreview = True
            _Punktdetails_OverlayForm_abgebrochen = False

            ' PunktInfoTyp aus INI lesen
            If _PNR_Eingabefeld_PunktInfo_Typ = "" Then
                ' The info type is cached in a shared field, so the INI file is read only while
                ' the cache is still empty.
                _PNR_Eingabefeld_PunktInfo_Typ = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_Eingabefeld_Infotyp)
            End If

            Details.initialisiere_Punkt(P, L, H, _PNR_Eingabefeld_PunktInfo_Typ)

            Details.Location = zentrierte_Location_für_Control(Details, Nothing)

            _Punktdetails_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            _Punktdetails_OverlayForm.Controls.Add(Details)
            _Punktdetails_OverlayForm.Show()
            Beep()
            Application.DoEvents()
            Aktiviere_MDI_Hauptfenster_x86()


            ' Waits by pumping messages with no sleep between passes until Escape is pressed or
            ' the control reports that it was cancelled.
            Do
                Application.DoEvents()
            Loop Until _Punktdetails_OverlayForm_abgebrochen OrElse Details.ist_Abgebrochen

            ' If the user picked a different info type in the control, the new type is written to
            ' the INI file and to the cache, and the ByRef flag is raised. The flag is never set
            ' to False here, so the caller must initialize it.
            If _PNR_Eingabefeld_PunktInfo_Typ <> CType(Details.Punktinfotyp(), String) Then
                'Punkinfotyp in INI sichern
                MIDEVO_INI.INI_Wert_schreiben(MIDEVO_INI.INIWert.PNR_Eingabefeld_Infotyp, CType(Details.Punktinfotyp(), String))
                _PNR_Eingabefeld_PunktInfo_Typ = CType(Details.Punktinfotyp(), String)

                PunktInfos_aktualisieren = True
            End If

            _Punktdetails_OverlayForm.Close()
            _Punktdetails_OverlayForm.Dispose()
        End Using
        Application.DoEvents()
    End Sub
    Private Shared Sub Punktdetails_OverlayForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _Punktdetails_OverlayForm.KeyPress
        ' Only Escape cancels, detected by comparing the character code with Keys.Escape (27).
        ' Other keys pass through to the details control.
        If AscW(e.KeyChar) = Keys.Escape Then
            e.Handled = True
            _Punktdetails_OverlayForm_abgebrochen = True
        End If
    End Sub
#End Region

#Region "GEO-MOBILE - Punktdetails-Anzeige Punkt[1|2].Lage[1|2].KBS21"
    '** für Vergleichszwecke in Mivimextionstabellen **
    ''' <summary>
    ''' Zeigt zentriert die Punktinfos aus initialisiere_Punkte
    ''' </summary>
    ''' <param name="PNR1">PNR (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="OA1">Objektartschlüssel (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="GST1">Gebäudestatus (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="DES1">Zusatzinformation (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="Y1"></param>
    ''' <param name="X1"></param>
    ''' <param name="PNR2">PNR (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="OA2">Objektartschlüssel (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="GST2">Gebäudestatus (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="DES2">Zusatzinformation (wird in der *.cxf, *.ard, *.sum automatisch zugeordnet!</param>
    ''' <param name="Y2"></param>
    ''' <param name="X2"></param>
    ''' <param name="PNR1_ist_alt"></param>
    ''' <param name="PNR2_ist_alt"></param>
    Public Shared Sub Punktdetails_Trafo_anzeigen(PNR1 As String, OA1 As String, GST1 As String, DES1 As String, Y1 As Double, X1 As Double,
                                                  PNR2 As String, OA2 As String, GST2 As String, DES2 As String, Y2 As Double, X2 As Double,
                                                  PNR1_ist_alt As Boolean, PNR2_ist_alt As Boolean)
        ' Same overlay and wait pattern as Punktdetails_anzeigen, but it shows two points with
        ' their old/new markers side by side and does not store an info type afterwards.
        Using Details As New ctrlPunktDetails_Mivimextion
            _Punktdetails_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
            _Punktdetails_OverlayForm.KeyPreview = True
            _Punktdetails_OverlayForm_abgebrochen = False

            ' PunktInfoTyp aus INI lesen
            If _PNR_Eingabefeld_PunktInfo_Typ = "" Then
                _PNR_Eingabefeld_PunktInfo_Typ = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_Eingabefeld_Infotyp)
            End If

            Details.initialisiere_Punkte(PNR1, OA1, GST1, DES1, Y1, X1, PNR2, OA2, GST2, DES2, Y2, X2, PNR1_ist_alt, PNR2_ist_alt)

            Details.Location = zentrierte_Location_für_Control(Details, Nothing)

            _Punktdetails_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            _Punktdetails_OverlayForm.Controls.Add(Details)
            _Punktdetails_OverlayForm.Show()
            Beep()
            Application.DoEvents()


            ' Waits without sleeping between passes until Escape or the control's own cancel ends
            ' the display.
            Do
                Application.DoEvents()
            Loop Until _Punktdetails_OverlayForm_abgebrochen OrElse Details.ist_Abgebrochen

            _Punktdetails_OverlayForm.Close()
            _Punktdetails_OverlayForm.Dispose()
        End Using
        Application.DoEvents()
    End Sub

#End Region

    ''' <summary>
    ''' findet durch Iterieren das zuletzt aktive Control inklusive der ggf. fokussierten Zeile einer DetailView, d.h:
    ''' Liefert auch die zuletzt aktive Eingabezeile eines DetailviewItems zurück, und ermittelt somit das Control
    ''' im Gegensatz zu einer Auswertung aus MdiParent.ActiveControl.
    ''' </summary>
    ''' <param name="Focused_DV_Item">Deteils von einem DetailView-Eingabecontrol und aktuell fokussiertem (röteren) DetailviewItem</param>
    ''' <param name="Focused_Ctrl">Zuletzt fokussiertes Control in einem Panel (wird ByRef übergeben und enthält am Ende der Funktion 
    ''' Details vom Typ "_DetailView" und spez. DetailviewItem</param>
    ''' <remarks></remarks>
    Public Shared Sub ActiveControl_mit_DetailviewItem_Prüfung(Parent As Control, ByRef Focused_Ctrl As Control, ByRef Focused_DV_Item As Renvaren.Controls.DetailView.Item)
        ' Focused_DV_Item starts as Nothing, so callers get Nothing whenever the focused control
        ' is not inside a DetailView.
        Focused_Ctrl = ActiveControl(Parent)
        Focused_DV_Item = Nothing

        If Focused_Ctrl IsNot Nothing Then
            ' When the focused control is itself a DetailView, its selected item is the active
            ' input line.
            If TypeOf Focused_Ctrl Is DetailView_MideVo OrElse
               TypeOf Focused_Ctrl Is Renvaren.Controls.DetailView.DetailView Then
                'In DetailView (ggf. enthatlene Eingabezeilen im DetailView Items müssen noch ermittelt werden
                Focused_DV_Item = CType(Focused_Ctrl, Renvaren.Controls.DetailView.DetailView).SelectedItem
            Else
                ' Otherwise the method walks up the parent chain. For example, for a TextBox in a
                ' panel inside a DetailView it stops after two steps and takes that DetailView's
                ' SelectedItem, and at a control with no parent it stops with no item.
                Dim Focused_Ctrl_in_DV As Control = Focused_Ctrl
                Do
                    If TypeOf Focused_Ctrl_in_DV.Parent Is DetailView_MideVo OrElse
                       TypeOf Focused_Ctrl_in_DV.Parent Is Renvaren.Controls.DetailView.DetailView Then
                        'Eingabezeile aus Parent (DV) nach entfernen der Scrollbar mit .SelectedItem ermitteln
                        Focused_DV_Item = CType(Focused_Ctrl_in_DV.Parent, Renvaren.Controls.DetailView.DetailView).SelectedItem
                        Exit Do
                    ElseIf Focused_Ctrl_in_DV.Parent Is Nothing Then
                        'Dialog- bzw. Form-Controls
                        Exit Do
                    End If

                    Focused_Ctrl_in_DV = Focused_Ctrl_in_DV.Parent
                Loop
            End If
        End If
    End Sub
#End Region

#Region "GEO-MOBILE ZEICHEN-Tool - REAL-TIME-RTF-Eingabetafel"
    Public Shared Sub RTF_anzeigen(RTF_Dateiname_ohne_Pfad As String, FormCaller As Form, Optional ByVal RTF_Text As String = Nothing)
        ' Help files are looked up in HilfetextePfad. RTF_Text, when given, takes precedence over
        ' the file, and if neither exists the method does nothing.
        Dim RTF_Dateiname_incl_Pfad As String = Path.Combine(HilfetextePfad, RTF_Dateiname_ohne_Pfad)

        If File.Exists(RTF_Dateiname_incl_Pfad) OrElse RTF_Text IsNot Nothing Then
            Cursor_Waitcursor()
            Application.DoEvents()

            Dim DV_ctrl As Control = Nothing
            Dim Focused_DV_Item As Renvaren.Controls.DetailView.Item = Nothing
            ' Records the focused control and the DetailView input line before the overlay
            ' appears, so that focus can be restored there afterwards.
            ActiveControl_mit_DetailviewItem_Prüfung(FormCaller, DV_ctrl, Focused_DV_Item)

            Using RTF As New ctrlRTF_Anzeige
                If RTF_Text IsNot Nothing Then
                    RTF.Zeige_freien_Text(RTF_Text)
                Else
                    RTF.Lade_Datei(RTF_Dateiname_incl_Pfad)
                End If

                _RTF_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
                _RTF_OverlayForm.KeyPreview = True
                _RTF_OverlayForm_abgebrochen = False

                RTF.Location = zentrierte_Location_für_Control(RTF, Nothing)

                _RTF_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                _RTF_OverlayForm.Controls.Add(RTF)
                _RTF_OverlayForm.Show()


                Beep()
                Cursor_Default()
                Application.DoEvents()
                Aktiviere_MDI_Hauptfenster_x86()


                ' Unlike the point detail loops, this wait sleeps one update interval between
                ' message pumps.
                Do
                    Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                    Application.DoEvents()
                Loop Until _RTF_OverlayForm_abgebrochen OrElse RTF.ist_Abgebrochen

                _RTF_OverlayForm.Close()
                _RTF_OverlayForm.Dispose()
                ' The field is cleared after disposal, so no reference to a disposed form stays in
                ' the shared field.
                _RTF_OverlayForm = Nothing
            End Using

            If DV_ctrl IsNot Nothing Then
                ' Puts the focus back on the remembered DetailView line if there was one,
                ' otherwise on the remembered control.
                If Focused_DV_Item IsNot Nothing Then Focused_DV_Item.SetFocus() Else DV_ctrl.Focus()
            End If

            Application.DoEvents()
        End If
    End Sub
    Private Shared Sub RTF_OverlayForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _RTF_OverlayForm.KeyPress
        If AscW(e.KeyChar) = Keys.Escape Then
            e.Handled = True
            _RTF_OverlayForm_abgebrochen = True
        End If
    End Sub
#End Region

#Region "Bildschirm-Funktionen - TouchScreenBedienung"
    ''' <summary>
    ''' Cached size of the primary screen. An empty size (0 by 0) means it has not been read yet.
    ''' </summary>
    Private Shared _Bildschirm_Size As System.Drawing.Size
    Public Shared Function Bildschirm_width() As Integer
        Return Bildschirm_Size.Width
    End Function
    Public Shared Function Bildschirm_height() As Integer
        Return Bildschirm_Size.Height
    End Function
    Public Shared Function Bildschirm_Size() As System.Drawing.Size
        ' The screen is read once, so later changes to the resolution are not picked up.
        If _Bildschirm_Size.IsEmpty Then
            _Bildschirm_Size = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Size
        End If

        Return _Bildschirm_Size
    End Function

    ''' <summary>
    ''' Factor 96 / DpiX, cached on first use. At 96 dpi it gives 1, and at 192 dpi it gives 0.5.
    ''' The MDI parent form must have a handle when this is first called.
    ''' </summary>
    Public Shared Function Skalierung_DPI_Faktor() As Single
        If _Skalierung_DPI_Faktor = 0 Then
            Using g As Graphics = Graphics.FromHwnd(myMDIParentform.Handle)
                _Skalierung_DPI_Faktor = 96 / CType(g.DpiX, Single)
            End Using
        End If

        Return _Skalierung_DPI_Faktor
    End Function

    ''' <summary>
    ''' Factors of 0 fall back to Skalierungsfaktor_X / _Y. If both are 1, the same list is
    ''' returned. Otherwise a new list is built, for example 16×16 at 1.5 gives 24×24, with each
    ''' image passed through Skaliere_Image.
    ''' </summary>
    Public Shared Function Skaliere_ImageList(myImageList As ImageList, Optional ByVal Faktor_X As Double = 0, Optional ByVal Faktor_Y As Double = 0) As ImageList
        If Faktor_X = 0 Then Faktor_X = Skalierungsfaktor_X
        If Faktor_Y = 0 Then Faktor_Y = Skalierungsfaktor_Y

        If Faktor_X = 1 AndAlso
           Faktor_Y = 1 Then
            Return myImageList
        End If

        Dim skaliert As ImageList = New ImageList()
        skaliert.ImageSize = New Size(myImageList.ImageSize.Width * Faktor_X,
                                      myImageList.ImageSize.Height * Faktor_Y)

        For i As Integer = 0 To myImageList.Images.Count - 1
            skaliert.Images.Add(Funktionen.Skaliere_Image(myImageList.Images(i), Faktor_X, Faktor_Y))
        Next

        Return skaliert
    End Function
    ''' <summary>
    ''' Factors of 0 fall back to the global factors. With both equal to 1 the input is returned
    ''' unchanged, including Nothing.
    ''' </summary>
    Public Shared Function Skaliere_Image(myImage As Image, Optional ByVal Faktor_X As Double = 0, Optional ByVal Faktor_Y As Double = 0) As Image
        If Faktor_X = 0 Then Faktor_X = Skalierungsfaktor_X
        If Faktor_Y = 0 Then Faktor_Y = Skalierungsfaktor_Y

        If Faktor_X = 1 AndAlso
           Faktor_Y = 1 Then
            Return myImage
        End If

        If myImage Is Nothing Then Return Nothing

        ' Sizes go through CInt, which rounds half to even: 16 × 1.5 gives 24, and 15 × 1.5 = 22.5
        ' gives 22.
        Dim skaliert As New Bitmap(CInt(myImage.Width * Faktor_X),
                                   CInt(myImage.Height * Faktor_Y))

        Using imgGr As Graphics = Graphics.FromImage(skaliert)
            ' Draws the whole source onto the cleared transparent bitmap with the high quality
            ' settings applied.
            Funktionen.Graphics_HighQuality_Einstellungen_setzen(imgGr, True)

            imgGr.Clear(Color.Transparent)

            imgGr.DrawImage(myImage,
                            New Rectangle(0, 0, skaliert.Width, skaliert.Height),
                            New Rectangle(0, 0, myImage.Width, myImage.Height),
                            GraphicsUnit.Pixel)
        End Using

        ' Every pixel whose R, G and B are all above 250 becomes transparent, so near-white
        ' backgrounds and any near-white parts of the image disappear. GetPixel/SetPixel make the
        ' cost grow with the pixel count.
        For xi As Integer = 0 To skaliert.Width - 1
            For iy As Integer = 0 To skaliert.Height - 1
                Dim col As Color = skaliert.GetPixel(xi, iy)

                If col.R > 250 AndAlso
                   col.G > 250 AndAlso
                   col.B > 250 Then
                    skaliert.SetPixel(xi, iy, Color.Transparent)
                End If
            Next
        Next

        Return skaliert
    End Function
#End Region

    ''' <summary>
    ''' Compares trimmed, lower-cased text, with Nothing treated as an empty string. The first
    ''' matching item is selected and True is returned, and without a match the selection is left
    ''' unchanged and False is returned.
    ''' </summary>
    Public Shared Function Combobox_FindeWert(ByRef cmb As ItemCombobox_MideVo, Suchwert As String) As Boolean
        If Suchwert Is Nothing Then
            Suchwert = ""
        Else
            Suchwert = Suchwert.Trim.ToLower
        End If

        Try
            ' Items is read as an Object array. If that cast or a ToString fails, an error dialog
            ' is shown and False is returned.
            For i As Integer = 0 To CType(cmb.Items, Object()).Length - 1
                If CType(cmb.Items, Object())(i).ToString.Trim().ToLower = Suchwert Then
                    cmb.SelectedIndex = i
                    Return True
                End If
            Next
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Ermitteln eines Wertes in der Combobox '" & cmb.Name & "' (Suchwert: '" & Suchwert & "')!")
        End Try

        Return False
    End Function

    Public Shared Function LST_zum_Projekt_hinzu(LST As String,
                                                 Optional ByVal mittleren_RW_und_GH_berechnen As Boolean = True,
                                                 Optional ByVal MRW As Double = 0, Optional ByVal MGH As Double = 0) As Boolean
        Try
            ' An empty LST falls back to the local LST from the INI file, and if that is empty
            ' too, to "-00".
            If LST = "" Then LST = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Lokaler_LST)
            If LST = "" Then LST = "-00"

            'LAGESTATUS im Projekt hinzufügen (falls LST neu ist)
            Dim LST_existiert As Boolean = False
            ' The existence check compares trimmed values, so an LST that is already in the
            ' project is not added again and the method still returns True.
            If Parameter.Lagestati.Count > 0 Then
                For i As Integer = 0 To Parameter.Lagestati.Count - 1
                    If Parameter.Lagestati(i).LST.Trim = LST.Trim Then
                        LST_existiert = True
                        Exit For
                    End If
                Next
            End If

            If Not LST_existiert Then
                Dim Lagestatus As New Lagestatus
                Dim LST_Daten_aus_Parameter_entnommen As Boolean = False
                ' The definition is copied from the XML-loaded status list when an exact,
                ' untrimmed match exists. Otherwise a local status with an undefined error limit
                ' is created, whose value is the LST itself.
                If Globale_Objekte.myfrmParameter.Lagestaten_aus_XML.Count > 0 Then
                    For i As Integer = 0 To Globale_Objekte.myfrmParameter.Lagestaten_aus_XML.Count - 1
                        If Globale_Objekte.myfrmParameter.Lagestaten_aus_XML(i).LST = LST Then
                            Lagestatus.LST = Globale_Objekte.myfrmParameter.Lagestaten_aus_XML(i).LST
                            Lagestatus.Abbildungsvorschrift = Globale_Objekte.myfrmParameter.Lagestaten_aus_XML(i).Abbildungsvorschrift
                            Lagestatus.Fehlergrenze = Globale_Objekte.myfrmParameter.Lagestaten_aus_XML(i).Fehlergrenze
                            Lagestatus.Wert = Globale_Objekte.myfrmParameter.Lagestaten_aus_XML(i).Wert

                            LST_Daten_aus_Parameter_entnommen = True
                            Exit For
                        End If
                    Next
                End If

                If Not LST_Daten_aus_Parameter_entnommen Then
                    Lagestatus.LST = LST
                    Lagestatus.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal
                    Lagestatus.Fehlergrenze = Fehlergrenzen.Bezeichnung_zu_Fehlergrenze(Fehlergrenzen.mögliche_Fehlergrenzen.nicht_definiert)
                    Lagestatus.Wert = LST
                End If

                ' Mean easting and mean terrain height apply only to local or unprojected
                ' statuses. They are computed from the current point list, using the project's HST
                ' for the height.
                If mittleren_RW_und_GH_berechnen Then
                    Select Case Lagestatus.Abbildungsvorschrift
                        Case Lagestatus.Abbildungsvorschriften.lokal,
                             Lagestatus.Abbildungsvorschriften.keine

                            Lagestatus.mittlerer_Rechtswert = Mittlerer_Rechtswert_zu_LST(LST)
                            Lagestatus.mittlere_Gelände_Höhe = Mittlere_Geländehöhe_zu_HST(Parameter.HST)
                    End Select
                End If

                Select Case Lagestatus.Abbildungsvorschrift
                    Case Lagestatus.Abbildungsvorschriften.lokal,
                         Lagestatus.Abbildungsvorschriften.keine

                        ' Nonzero, finite MRW/MGH arguments override the computed means. 0 means
                        ' "not given", and infinite or NaN values are ignored.
                        If MRW <> 0 Then
                            If Not (Double.IsInfinity(MRW) OrElse Double.IsNaN(MRW)) Then
                                Lagestatus.mittlerer_Rechtswert = MRW
                            End If
                        End If
                        If MGH <> 0 Then
                            If Not (Double.IsInfinity(MGH) OrElse Double.IsNaN(MGH)) Then
                                Lagestatus.mittlere_Gelände_Höhe = MGH
                            End If
                        End If
                End Select

                Parameter.Lagestati.Add(Lagestatus)

                ' Saves and then reloads the status list so the project sees the stored state. Any
                ' exception shows a dialog and returns False.
                Parameter.Lagestati_Speichern()
                Parameter.Lagestati_Laden()
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "LST '" & LST & "' konnte nicht hinzugefügt werden!")
            Return False
        End Try

        Return True
    End Function

    Public Shared Sub Polarpunkt_Exzentren_anbringen(PP As Polarpunkt, ByRef dStrecke As Double, ByRef dRichtung As Double, ByRef dZenit As Double)
        ' Each eccentricity is applied only when it is nonzero, and it updates the ByRef distance,
        ' direction and zenith values in place. The lateral correction receives the values as left
        ' by the linear one.
        If PP.Messdaten.Exz_Lin <> 0 Then
            Global.NorbeTia.Basis.Funktionen.ExzAusLin(PP.Messdaten.Exz_Lin, dStrecke, dZenit, Parameter.LinExzArt_ist_schräg)
        End If
        If PP.Messdaten.Exz_Seit <> 0 Then
            Global.NorbeTia.Basis.Funktionen.ExzAusSeit(PP.Messdaten.Exz_Seit, dStrecke, dRichtung, dZenit)
        End If
    End Sub

    Public Shared Function Mittlerer_Rechtswert_zu_LST(LST As String,
                                                       Optional ByVal optionale_LSTs As String = "",
                                                       Optional ByRef Anzahl_passender_Lagen_gefunden As Integer = 0,
                                                       Optional ByVal Punkteliste As List(Of Punkt) = Nothing,
                                                       Optional ByRef größte_Abweichung_KM_Wert As Integer = 0) As String
        ' Falls back to the project's point list when none is passed. Y values are summed as
        ' Decimal.
        Dim Mittlerer_Rechtswert_Wert As Decimal = 0D,
            Anzahl_passende_Lagen As Integer = 0,
            _Punkteliste As List(Of Punkt) = If(Punkteliste, Punkte)

        ' The main LST plus the comma-separated optionale_LSTs passed in are searched; if parsing
        ' these fails, only the main LST is used.
        Dim alle_LSTs As New List(Of String)
        alle_LSTs.Add(LST)
        Try : alle_LSTs.AddRange(Global.NorbeTia.Basis.Funktionen.String_zu_Generic_List(optionale_LSTs, ",")) : Catch ex As Exception : End Try


        ' These sentinels are only used when at least one position was found, so their extreme
        ' start values never reach the result.
        Dim max_KM_Wert As Integer = Integer.MinValue
        Dim min_KM_Wert As Integer = Integer.MaxValue

        If _Punkteliste.Count > 0 Then
            For i As Integer = 0 To _Punkteliste.Count - 1
                For ii As Integer = 0 To alle_LSTs.Count - 1
                    ' Every match counts: a point that has current positions for two of the
                    ' searched LSTs, or an LST listed twice, adds several Y values to the mean.
                    Dim Lage As Lage = _Punkteliste(i).Lage_zu_LST_nur_aktuell(alle_LSTs(ii))
                    If Lage IsNot Nothing Then
                        Dim KM_Wert As Integer = Global.NorbeTia.Basis.Funktionen.KM_Wert_aus_Koordinate(Lage.Y)
                        If KM_Wert > max_KM_Wert Then max_KM_Wert = KM_Wert
                        If KM_Wert < min_KM_Wert Then min_KM_Wert = KM_Wert

                        Mittlerer_Rechtswert_Wert = Mittlerer_Rechtswert_Wert + Lage.Y
                        Anzahl_passende_Lagen += 1
                    End If
                Next
            Next
        End If

        Anzahl_passender_Lagen_gefunden = Anzahl_passende_Lagen
        If Anzahl_passende_Lagen > 0 Then
            Dim mRWWert As String = Global.NorbeTia.Basis.Funktionen.KM_Wert_aus_Koordinate(Mittlerer_Rechtswert_Wert / Anzahl_passende_Lagen)

            ' The spread is the maximum KM value minus the minimum one, for example 33 and 32 give
            ' 1. It stays untouched when no position matched.
            größte_Abweichung_KM_Wert = max_KM_Wert - min_KM_Wert

            Return mRWWert
        Else
            ' "0" is returned when nothing matched, and Anzahl_passender_Lagen_gefunden is 0 in
            ' that case.
            Return "0"
        End If
    End Function
    Public Shared Function Mittlere_Geländehöhe_zu_HST(HST As String,
                                                       Optional ByRef Anzahl_Höhen_gefunden As Integer = 0,
                                                       Optional ByVal Punkteliste As List(Of Punkt) = Nothing) As Double
        Dim mittlere_Geländehöhe As Decimal = Nothing,
            Anzahl_passende_Höhen As Integer = Nothing,
            _Punkteliste As List(Of Punkt) = If(Punkteliste, Punkte)

        ' Only the first height with the requested HST of each point is used (Exit For), so every
        ' point contributes at most once. For example, 100.0 and 102.0 give 101.0.
        For i As Integer = 0 To _Punkteliste.Count - 1
            For ii As Integer = 0 To _Punkteliste(i).Höhen.Count - 1
                If _Punkteliste(i).Höhen(ii).Höhenstatus = HST Then
                    mittlere_Geländehöhe = mittlere_Geländehöhe + _Punkteliste(i).Höhen(ii).cs
                    Anzahl_passende_Höhen += 1
                    Exit For
                End If
            Next
        Next

        Anzahl_Höhen_gefunden = Anzahl_passende_Höhen

        ' 0 is returned when no height matched, and only Anzahl_Höhen_gefunden tells that case
        ' apart from a real mean of 0.
        If Anzahl_passende_Höhen > 0 Then
            Return CDbl(mittlere_Geländehöhe / Anzahl_passende_Höhen)
        Else
            Return 0
        End If
    End Function
End Class

#End Region

#Region "Platformunabhängige Funktionen (für CF und x86 (32-/64-Bit))"

Partial Public NotInheritable Class Funktionen

End Class

#End Region

#Region "Klassen"
#End Region
