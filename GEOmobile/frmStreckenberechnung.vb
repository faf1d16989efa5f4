' Calculates the distance and direction angle between two points entered by point number, and
' compares the result with an optionally measured distance against a tolerance. It also shows the
' height difference between the two points and saves the pair as a calculation record with one
' step. Each point field resolves its point when it loses focus, through txtPNR_LostFocus. That
' handler fills the paired _Punkt/_Punkt_Lagen/_Punkt_Höhen slots and the coordinate headers, and
' then calls Berechnen. OK saves through Berechnung_Speichern, clears the form and carries the
' second point number over as the next first point. The flags _Verarbeite_Tastendruck,
' _PNR_wird_vervollständigt and _txtPNR_LostFocus_läuft stop point lookups while the code itself
' moves the selection. Initialisiere_Berechnung switches the form into edit mode, which changes
' how it saves, closes and loads.
Imports GEO_mobile.Globale_Objekte
Imports NorbeTia.Basis.Funktionen
Imports System.Math
Imports System.Globalization
Imports Renvaren.Controls.DetailView
Imports GEO_mobile.Punktmatrix
Imports NorbeTia.Basis

Partial Public Class frmStreckenberechnung
    ''' <summary>
    ''' Maximum characters passed to PNR_Eingabefeld_PunktInfo for the coordinate header labels; the
    ''' constructor raises it to 12 on portrait screens.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7
    ''' <summary>
    ''' Index 0 belongs to txtPNR_1 and the Header1 items, index 1 to txtPNR_2 and the Header2
    ''' items; the three arrays are written together by txtPNR_LostFocus and cleared together by
    ''' Leeren.
    ''' </summary>
    Private _Punkt(1) As Punkt
    Private _Punkt_Lagen(1) As Lage
    Private _Punkt_Höhen(1) As Höhe
    ''' <summary>
    ''' While True, txtPNR_LostFocus returns at once, so moving the selection in code or opening a
    ''' dialog does not start a point lookup or a "create point" prompt.
    ''' </summary>
    Private _Verarbeite_Tastendruck As Boolean
    ''' <summary>
    ''' Set to the point field that just lost focus; Nächstes_Control uses it to send the user back
    ''' to a point field left empty or "0".
    ''' </summary>
    Private _Zuletzt_Selektiertes_Control As Object
    ''' <summary>
    ''' Second point number of the last calculation confirmed with OK; it becomes the next first
    ''' point and is the fallback when the first field is left empty.
    ''' </summary>
    Private _Letzte_PNR_E As String = ""
    ''' <summary>
    ''' Set only by Initialisiere_Berechnung: saving then replaces the steps of
    ''' _Berechnung_zum_Bearbeiten, while OK and Esc close the form, and Load skips Leeren;
    ''' Fenster_geschlossen resets it.
    ''' </summary>
    Private _Bearbeiten_Modus As Boolean
    Private _Berechnung_zum_Bearbeiten As Berechnung
    Private _Speichern_aktiv As Boolean = True
    ''' <summary>
    ''' Keeps the first assignment (in Load) from beeping; every later toggle beeps while the form
    ''' is visible.
    ''' </summary>
    Private _Speichern_Status_initialisiert As Boolean = False
    Private _PNR_wird_vervollständigt As Boolean = False
    ''' <summary>
    ''' Point numbers of the last pair Berechnen fully computed; Leeren resets both to 0.
    ''' </summary>
    Private _Letzte_PNR_1 As Decimal
    Private _Letzte_PNR_2 As Decimal
    ''' <summary>
    ''' IDs of calculation records created in this window session; if saving is switched off when
    ''' the window closes, each is deleted again.
    ''' </summary>
    Private _Gespeicherte_Berechnungen_IDs As New List(Of Integer)
    ''' <summary>
    ''' Re-entry guard for txtPNR_LostFocus; every exit path of that routine must clear it, or later
    ''' lookups would be skipped.
    ''' </summary>
    Private _txtPNR_LostFocus_läuft As Boolean = False
    ''' <summary>
    ''' Controls whether Berechnen(True) shows its summary message; it is handed in and out by
    ''' reference through Initialisiere_Berechnung, so one "no further prompts" answer carries over
    ''' to later automatic runs.
    ''' </summary>
    Private _Infos_ausgeben As Boolean = True

    ''' <summary>
    ''' Besides storing the flag, the setter swaps the title-bar yes/no icon and refreshes
    ''' DetailView1. Example: Load assigns it first, so no beep and the initialised flag becomes
    ''' True; a later header tap toggles it and beeps.
    ''' </summary>
    Private Property Speichern_aktiv As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(value As Boolean)
            _Speichern_aktiv = value
            ItemPicture_Speichern1.Image = Image_Speichern_Titelleiste_Disk
            If _Speichern_aktiv Then
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Nein
            End If
            If Me.Visible AndAlso _Speichern_Status_initialisiert Then
                Beep()
            End If
            _Speichern_Status_initialisiert = True
            DetailView1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Both a normal close and a direct call from outside run the same cleanup.
    ''' </summary>
    Private Sub frmStreckenberechnung_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Fenster_geschlossen()
    End Sub

    ''' <summary>
    ''' Runs the close-time bookkeeping: it either undoes this session's saved calculations or saves
    ''' the pair still on screen, and then drops the edit-mode state so the next opening starts as a
    ''' new calculation.
    ''' </summary>
    Public Sub Fenster_geschlossen()
        Try
            ' Errors while closing the Disto connection are swallowed so the save/delete logic
            ' below still runs.
            If Not Disto Is Nothing Then Disto.SchließeVerbindung()
        Catch ex As Exception 'keine Fehlerbehandlung
        End Try

        ' With saving off, every calculation stored by OK in this session is deleted by ID;
        ' switching saving off before closing therefore undoes all of them.
        If Not Speichern_aktiv Then
            'alle in der Fenstersitzung gespeicherten Berechnungen post löschen
            If _Gespeicherte_Berechnungen_IDs.Count > 0 Then
                For idx = 0 To _Gespeicherte_Berechnungen_IDs.Count - 1
                    Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnung(_Gespeicherte_Berechnungen_IDs(idx))
                Next
            End If
        Else
            ' With saving on, a resolved pair is saved even without pressing OK; in edit mode this
            ' rewrites the steps of the edited calculation.
            If (Not _Punkt(0) Is Nothing AndAlso Not _Punkt(1) Is Nothing) Then Berechnung_Speichern()
        End If

        _Gespeicherte_Berechnungen_IDs.Clear()
        _Bearbeiten_Modus = False
        _Berechnung_zum_Bearbeiten = Nothing
        DetailView1.BackgroundImage = Nothing
    End Sub


    ''' <summary>
    ''' If DetailView1 already handled the key, its Key_handled flag is consumed once and the form
    ''' ignores the key.
    ''' </summary>
    Private Sub frmStreckenberechnung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
        Else
            ' A hardware key mapped to TAB that is not the real Tab key is swallowed and re-sent
            ' as {TAB} ("+" prefix for Shift), so it comes back through the Tab branches below.
            If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
                e.Handled = True
                Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
                e.Handled = True
                ' F10 acts as OK only while the OK item is enabled.
                If cmdOK.Enabled Then cmdOK_Clicked(cmdOK, New ItemEventArgs)
            Else
                'Tab
                If e.KeyData = Keys.Tab AndAlso DetailView1.Focused Then
                    If DetailView1.SelectedItem Is txtPNR_1 OrElse _
                       DetailView1.SelectedItem Is txtPNR_2 Then
                        e.Handled = True : PNR_Vervollständigen(True) : Exit Sub
                    End If
                End If

                'Cursor-down
                If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                    If DetailView1.Focused Then
                        e.Handled = True
                        If DetailView1.SelectedItem Is txtPNR_1 OrElse _
                           DetailView1.SelectedItem Is txtPNR_2 Then
                            PNR_Vervollständigen()
                        Else
                            Nächstes_Control()
                        End If
                        Exit Sub
                    End If
                End If

                'Cursor-up
                If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                    If DetailView1.Focused Then
                        e.Handled = True
                        If DetailView1.SelectedItem Is txtPNR_1 OrElse _
                           DetailView1.SelectedItem Is txtPNR_2 Then
                            PNR_Vervollständigen(, , False)
                            Vorheriges_Control()
                        Else
                            Vorheriges_Control()
                        End If
                        Exit Sub
                    End If
                End If

                'F4
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
                    If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 Then
                        If DetailView1.SelectedItem Is txtPNR_1 Then
                            cmdPNR_1.OnClicked(cmdPNR_1, New ItemEventArgs)
                        Else
                            cmdPNR_2.OnClicked(cmdPNR_2, New ItemEventArgs)
                        End If
                    End If
                End If

                'End
                If e.KeyCode = Keys.End Then
                    If Not Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) Then
                        Select Case DetailView1.CurrentPageIndex
                            Case 0
                                cmdOK.SetFocus()
                        End Select
                        e.Handled = True
                    Else
                        Exit Sub
                    End If
                End If

                ' F1 opens the help text only on page 0.
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                    e.Handled = True
                    If DetailView1.CurrentPageIndex = 0 Then Funktionen.RTF_anzeigen("Streckenberechnung.rtf", Me, Nothing)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Key_handled handshake as KeyDown, so a key the DetailView already processed is
    ''' not handled twice.
    ''' </summary>
    Private Sub frmStreckenberechnung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
        Else
            'ESC
            If e.KeyChar = ChrW(Keys.Escape) Then
                If _Bearbeiten_Modus Then
                    Me.Close() : Exit Sub
                Else
                    If INI_Werte.Bildschirmtastatur_anzeigen Then
                        Me.Close() : Exit Sub
                    Else
                        If DetailView1.Focused Then
                            'wenn Focus nicht auf txtPNR_1, dann auf txtPNR_1 setzen
                            If DetailView1.SelectedItem Is txtPNR_1 OrElse
                            (INI_Werte.Bildschirmtastatur_anzeigen AndAlso DetailView1.SelectedItem Is Nothing) Then
                                Me.Close() : Exit Sub
                            Else
                                _Verarbeite_Tastendruck = True
                                DetailView1.SelectedItem = txtPNR_1
                                _Verarbeite_Tastendruck = False
                            End If
                        End If
                    End If
                End If
            End If

            'Enter
            If e.KeyChar = ChrW(Keys.Enter) AndAlso DetailView1.Focused Then
                If DetailView1.SelectedItem Is cmdOK Then
                    cmdOK.OnClicked(cmdOK, New ItemEventArgs) : Exit Sub
                Else
                    If DetailView1.SelectedItem Is txtPNR_1 OrElse _
                       DetailView1.SelectedItem Is txtPNR_2 Then
                        e.Handled = True : PNR_Vervollständigen()
                    Else
                        e.Handled = True : Nächstes_Control()
                    End If
                End If
            End If

            'n
            If Char.ToLower(e.KeyChar) = "n" Then
                e.Handled = True
                PNR_Vervollständigen(, True)
            End If

            'Auto-Increment
            If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
                If DetailView1.SelectedItem Is txtPNR_2 Then
                    Try : txtPNR_2.Text = Funktionen.PNR_Inkrement(txtPNR_1.Text, e.KeyChar = "-", 1D) : txtPNR_2.SelectionStart = 0 : txtPNR_2.SelectionLength = 255 : Catch ex As Exception : End Try
                    e.Handled = True
                End If
            End If

            'PNR_Eingabefeld_verarbeite_Tastendruck
            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 Then
                Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
            Else
                'Dezimaltrennzeichen: Punkt in Komma wandeln
                If e.KeyChar = "." AndAlso NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                    e.Handled = True : Funktionen.SendKeys(",")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes the point number in the selected point field and optionally advances: first field
    ''' → second field → measured distance. _PNR_wird_vervollständigt blocks the lookup while
    ''' UpdateControl and the similarity search move focus. It is cleared before the explicit
    ''' OnLostFocus below, so that call does run the lookup.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False, Optional ByVal Neueingabe_erzwingen As Boolean = False, Optional ByVal automatisch_Weiterspringen As Boolean = True)
        _PNR_wird_vervollständigt = True
        Try
            If DetailView1.Focused Then
                Aktualisiere_Detailview_Werte()    'stellt das aktuelle Control auf dem Screen dar (appobj() wird bei Focus Change entleert
                Dim Eingabefeld As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
                If Eingabefeld Is txtPNR_1 OrElse Eingabefeld Is txtPNR_2 Then
                    _Verarbeite_Tastendruck = True
                    ' Only non-empty, non-"0" input is searched. The field's Tag (old-point flag)
                    ' is passed on, and if the search returns nothing the field becomes "0".
                    If Not Eingabefeld.Text = "" AndAlso Not Eingabefeld.Text = "0" Then
                        If Not Neueingabe_erzwingen Then _
                            Eingabefeld.Value = Funktionen.Ermittle_Ähnliche_PNR(Eingabefeld.Value, Nothing, True, Liste_erzwingen, True, "", False, Eingabefeld.Tag)
                        If Eingabefeld.Text = "" Then Eingabefeld.Value = "0"
                    End If

                    ' Both flags are reset here so the synthetic OnChanged/OnLostFocus run
                    ' normally: OnLostFocus reaches txtPNR_LostFocus, which resolves the point and
                    ' calls Berechnen.
                    _Verarbeite_Tastendruck = False
                    _PNR_wird_vervollständigt = False
                    Dim e As New Renvaren.Controls.DetailView.ItemEventArgs
                    Eingabefeld.OnChanged(Eingabefeld, e)
                    Eingabefeld.OnLostFocus(Eingabefeld, e)
                    If automatisch_Weiterspringen Then
                        ' Advancing needs a real number; an empty or "0" field keeps the selection
                        ' so the user must enter one.
                        If Eingabefeld.Text <> "" AndAlso Eingabefeld.Text <> "0" Then
                            _Verarbeite_Tastendruck = True
                            If Eingabefeld Is txtPNR_1 Then
                                DetailView1.Focus() : DetailView1.SelectedItem = txtPNR_2 : txtPNR_2.SetFocus()
                            ElseIf Eingabefeld Is txtPNR_2 Then
                                DetailView1.Focus() : DetailView1.SelectedItem = txtStreckeGemessen : txtStreckeGemessen.SetFocus()
                            End If
                            _Verarbeite_Tastendruck = False
                        Else
                            'wenn nichts eingegeben zum Eingabefeld zurück
                            DetailView1.SelectedItem = Eingabefeld
                        End If
                    Else
                        DetailView1.SelectedItem = Eingabefeld
                    End If
                End If
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
        ' Also cleared after an exception, when the reset inside the Try was not reached.
        _PNR_wird_vervollständigt = False
    End Sub


    ''' <summary>
    ''' UpdateControl can clear the selection, so the selected item is saved and restored; by
    ''' default, lookups are suppressed around it.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)   'stellt das aktuelle Control auf dem Screen dar (appobj() wird bei Focus Change entleert
        If Events_ignorieren Then _Verarbeite_Tastendruck = True
        Dim appobj As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl()
        DetailView1.SelectedItem = appobj
        If Events_ignorieren Then _Verarbeite_Tastendruck = False
    End Sub

    ''' <summary>
    ''' Moves forward with two point-field rules. An empty first field is refilled from
    ''' _Letzte_PNR_E; with no previous number, the user stays put. An empty second field blocks the
    ''' move. Example: after OK with 105 as second point, clearing the first field and pressing
    ''' Enter puts "105" back.
    ''' </summary>
    Private Sub Nächstes_Control()
        Aktualisiere_Detailview_Werte()    'stellt das aktuelle Control auf dem Screen dar (appobj() wird bei Focus Change entleert
        If DetailView1.SelectedItem Is txtPNR_1 OrElse _Zuletzt_Selektiertes_Control Is txtPNR_1 Then
            If txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "" Then
                If _Letzte_PNR_E = "" Then Exit Sub
                txtPNR_1.Value = _Letzte_PNR_E
            End If
        End If
        ' After moving, if the point field just left is still empty or "0", the selection goes
        ' back to it; only a successful move clears the memory.
        If Not DetailView1.SelectedItem Is txtPNR_2 OrElse (txtPNR_2.Text.Trim <> "0" AndAlso txtPNR_2.Text.Trim <> "") Then
            Funktionen.Detailview_Focus_NächstesControl(DetailView1, False, True, False)
            If _Zuletzt_Selektiertes_Control Is txtPNR_1 Then
                If txtPNR_1.Text.Trim = "0" OrElse txtPNR_1.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtPNR_1 : Exit Sub
                End If
            End If
            If _Zuletzt_Selektiertes_Control Is txtPNR_2 Then
                If txtPNR_2.Text.Trim = "0" OrElse txtPNR_2.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtPNR_2 : Exit Sub
                End If
            End If
            _Zuletzt_Selektiertes_Control = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same focus helper as Nächstes_Control with the reverse flag set; going back never enforces
    ''' point entry.
    ''' </summary>
    Private Sub Vorheriges_Control()
        Funktionen.Detailview_Focus_NächstesControl(DetailView1, True, True, False)
        _Zuletzt_Selektiertes_Control = Nothing
    End Sub

    Private Sub frmStreckenberechnung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form needs the keys before DetailView1 so that KeyDown/KeyPress above can intercept
        ' them.
        Me.KeyPreview = True    'um KeyDown und KeyPress empfangen zu können


        Funktionen.Skalieren(Me, 0.0, 0.0)

        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        Funktionen.TABLET_numerische_Tastatur_anzeigen()

        ' The first assignment only sets the icons; _Speichern_Status_initialisiert is still
        ' False, so no beep.
        Speichern_aktiv = Parameter.Vorwahl_BerechnungSpeichern_interpretiert
        ItemPicture_Speichern1.Visible = Not _Bearbeiten_Modus
        ItemPicture_Speichern2.Visible = Not _Bearbeiten_Modus
        _Letzte_PNR_E = ""

        ' In edit mode the fields were already filled by Initialisiere_Berechnung; Leeren would
        ' wipe them.
        If Not _Bearbeiten_Modus Then
            Leeren()
        End If

    End Sub

    ''' <summary>
    ''' Resets every point slot, header and result and puts the cursor in the first field. A Tag of
    ''' False marks a point as not an old point, and a measured distance of 0 counts as "not
    ''' entered" in Berechnen.
    ''' </summary>
    Private Sub Leeren()
        _Punkt(0) = Nothing : _Punkt(1) = Nothing
        _Punkt_Lagen(0) = Nothing : _Punkt_Lagen(1) = Nothing
        _Punkt_Höhen(0) = Nothing : _Punkt_Höhen(1) = Nothing

        _Letzte_PNR_1 = 0.0
        _Letzte_PNR_2 = 0.0

        txtPNR_1.Value = "" : txtPNR_2.Value = ""
        txtPNR_1.Tag = False : txtPNR_2.Tag = False
        Header1Pkt_X.Label = "" : Header1Pkt_Y.Label = "" : Header2Pkt_X.Label = "" : Header2Pkt_Y.Label = ""
        Header1Pkt_X.LabelBackColor = Color.Transparent : Header1Pkt_Y.LabelBackColor = Color.Transparent : Header2Pkt_X.LabelBackColor = Color.Transparent : Header2Pkt_Y.LabelBackColor = Color.Transparent
        txtStreckeGemessen.Value = 0
        lbStrecke.Value = "" : lbRichtung.Value = "" : lbdSErl.Value = "" : HeaderdSIst.Value = ""
        HeaderdSIst.TextForeColor = Color.Black : lbdH21.Value = ""

        DetailView1.Focus()
        DetailView1.SelectedItem = txtPNR_1 : txtPNR_1.SetFocus()
    End Sub

    ''' <summary>
    ''' Opens the details of the first or second point, depending on which header was clicked, then
    ''' returns focus to the matching point field. It does nothing until both the point and its
    ''' location are resolved.
    ''' </summary>
    Private Sub HeaderPkt_XY_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Header1Pkt_X.LabelClicked, Header1Pkt_X.Clicked, _
                                                                                                                         Header1Pkt_Y.LabelClicked, Header1Pkt_Y.Clicked, _
                                                                                                                         Header2Pkt_X.LabelClicked, Header2Pkt_X.Clicked, _
                                                                                                                         Header2Pkt_Y.LabelClicked, Header2Pkt_Y.Clicked
        Dim Punkt As Punkt, Punkt_Lage As Lage, Punkt_Höhe As Höhe, txtPNR_1or2 As ItemTextBox_MideVo

        If sender Is Header1Pkt_X OrElse sender Is Header1Pkt_Y Then
            Punkt = _Punkt(0) : Punkt_Lage = _Punkt_Lagen(0) : Punkt_Höhe = _Punkt_Höhen(0) : txtPNR_1or2 = Me.txtPNR_1
        Else
            Punkt = Me._Punkt(1) : Punkt_Lage = Me._Punkt_Lagen(1) : Punkt_Höhe = Me._Punkt_Höhen(1) : txtPNR_1or2 = txtPNR_2
        End If

        Dim Änderung As Boolean
        If Not Punkt Is Nothing AndAlso Not Punkt_Lage Is Nothing Then
            Funktionen.Punktdetails_anzeigen(Punkt, Punkt_Lage, Punkt_Höhe, Änderung)
            ' After a change in the details dialog, all four headers are redrawn from both stored
            ' locations.
            If Änderung Then
                Funktionen.PNR_Eingabefeld_PunktInfo(Header1Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header1Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header2Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header2Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
            End If
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_1or2 : txtPNR_1or2.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Needs both points and both locations; otherwise nothing is displayed or changed. Results go
    ''' into lbStrecke (3 decimals), lbRichtung (4 decimals), lbdSErl, HeaderdSIst and lbdH21. With
    ''' Automatik, a summary message follows.
    ''' </summary>
    Private Sub Berechnen(ByVal Optional Automatik As Boolean = False)
        If Not _Punkt(0) Is Nothing AndAlso Not _Punkt(1) Is Nothing Then
            If _Punkt_Lagen(0) Is Nothing OrElse _Punkt_Lagen(1) Is Nothing Then Exit Sub   'wird nur über Programmcode gestartet, wenn nachträgliches Ergänzen nicht zugelassen

            ' Ortho takes Y before X here; the height component is fixed at 0, so the distance is
            ' computed in the plane only.
            Dim Punkt0 As New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, 0.0)
            Dim Punkt1 As New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, 0.0)

            Dim Strecke As Double = 0.0, Richtungswinkel As Double = 0.0
            Funktionen.Richtungswinkel(Strecke, Richtungswinkel, Punkt0, Punkt1, False)
            lbStrecke.Value = Strecke.ToString("0.000")
            lbRichtung.Value = Bogenmaß_zu_Gradmaß(Richtungswinkel).ToString("0.0000")

            ' The tolerance depends on the computed distance, the distance-comparison formula and
            ' the tolerance setting of the current position status.
            Dim Fehlergrenze As Double = Fehlergrenzen.ermittle_Fehlergrenze(Strecke, Fehlergrenzen.mögliche_Formelkennungen.Streckenvergleich, Parameter.Lagestatus_aktuell.Fehlergrenze)
            lbdSErl.Value = Fehlergrenze.ToString("0.000")
            HeaderdSIst.TextForeColor = Color.Black
            ' A measured value of 0 means "not measured". Example: computed 25.432, measured
            ' 25.410 gives 0.022, shown in red if the tolerance were 0.020.
            If Not txtStreckeGemessen.Value = 0 Then
                Dim Differenz As Double = Math.Abs(Strecke - CDbl(txtStreckeGemessen.Value))
                HeaderdSIst.Value = Differenz.ToString("0.000")
                If Differenz > Fehlergrenze Then HeaderdSIst.TextForeColor = Color.Red
            Else
                HeaderdSIst.Value = String.Empty
            End If
            ' Second height minus first, where a missing height counts as 0. Example: first height
            ' missing, second present gives the second height's cs value as the difference.
            Dim Höhendifferenz As Double = 0.0
            If Not _Punkt_Höhen(1) Is Nothing Then Höhendifferenz = _Punkt_Höhen(1).cs
            If Not _Punkt_Höhen(0) Is Nothing Then Höhendifferenz -= _Punkt_Höhen(0).cs
            lbdH21.Value = Höhendifferenz.ToString("0.000")

            _Letzte_PNR_1 = _Punkt(0).Punktnummer
            _Letzte_PNR_2 = _Punkt(1).Punktnummer
        End If
        ' The summary adds the measured and ΔSIst lines only when a measured distance exists. Any
        ' answer other than button 0 (the "OK without further prompts" choice) turns off messages
        ' for later automatic runs.
        If Automatik AndAlso _Infos_ausgeben AndAlso Not _Punkt(0) Is Nothing AndAlso Not _Punkt(1) Is Nothing _
           AndAlso Not _Punkt_Lagen(0) Is Nothing AndAlso Not _Punkt_Lagen(1) Is Nothing Then
            If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Streckenberechnung " & txtPNR_1.Text & " - " & txtPNR_2.Text & Environment.NewLine & _
                                                               Environment.NewLine & "Strecke: " & lbStrecke.Value & Environment.NewLine & If(Not txtStreckeGemessen.Value = 0, "Gemessen: " & txtStreckeGemessen.Text & Environment.NewLine & Environment.NewLine, String.Empty) & _
                                                               "Richtung: " & lbRichtung.Value & Environment.NewLine & Environment.NewLine & "ΔSErl: " & lbdSErl.Value & Environment.NewLine & If(Not txtStreckeGemessen.Value = 0, "ΔSIst: " & HeaderdSIst.Value & Environment.NewLine, String.Empty) & "ΔH2-1: " & lbdH21.Value, 0, {frmMesswerte_Editieren.msgtxt_Button_OK, frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                _Infos_ausgeben = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one calculation step holding both point numbers, both old-point flags (field Tags)
    ''' and the measured-distance text; an unresolved point is stored as "". New mode creates a
    ''' calculation record first, edit mode reuses the edited one.
    ''' </summary>
    Private Sub Berechnung_Speichern()
        Dim PNR1 As String = "", PNR2 As String = ""
        If Not _Punkt(0) Is Nothing Then PNR1 = _Punkt(0).Punktnummer
        If Not _Punkt(1) Is Nothing Then PNR2 = _Punkt(1).Punktnummer

        If Not _Bearbeiten_Modus Then
            ' Nothing is saved while MeßstapelIndex is 0 or less.
            If MeßstapelIndex > 0 Then
                Dim Berechnung As New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung)
                Berechnung.Speichern()
                ' An ID of -1 means the record was not stored. Only successful IDs are remembered
                ' for deletion at close, and a step is written only for a stored record.
                If Berechnung.ID > -1 Then
                    _Gespeicherte_Berechnungen_IDs.Add(Berechnung.ID)
                    Dim Berechnungsschritt As New Berechnungsschritt(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Richtungswinkel_und_Entfernung)
                    Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, PNR1)
                    Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_1.Tag)
                    Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, PNR2)
                    Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, txtPNR_2.Tag)
                    Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Strecke, txtStreckeGemessen.Text)
                    Berechnungsschritt.Speichern(Nothing)
                Else
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Berechnungen konnten nicht gespeichert werden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, -1)
                End If
            End If
        Else
            ' Edit mode deletes and rewrites inside one transaction, so the old step and its
            ' replacement are committed together. The calculation record itself and its ID stay
            ' unchanged, and it is not added to _Gespeicherte_Berechnungen_IDs.
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
            'vorhandene Berechnungsschritte dieser Berechnung löschen
            Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritte(_Berechnung_zum_Bearbeiten.ID)

            Dim Berechnungsschritt As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Richtungswinkel_und_Entfernung)
            Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, PNR1)
            Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_1.Tag)
            Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2, PNR2)
            Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt, txtPNR_2.Tag)
            Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Strecke, txtStreckeGemessen.Text)
            Berechnungsschritt.Speichern(Nothing)
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
        End If
    End Sub

    ''' <summary>
    ''' Checks that both points are resolved. In new mode it rejects the same point number twice
    ''' unless exactly one of them is marked as an old point. In edit mode it saves and closes; in
    ''' new mode it saves and chains on.
    ''' </summary>
    Private Sub cmdOK_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdOK.Clicked
        If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie beide Punkte an!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, -1)
            If _Punkt(0) Is Nothing Then
                DetailView1.SelectedItem = txtPNR_1
            Else
                DetailView1.SelectedItem = txtPNR_2
            End If
            Exit Sub
        End If

        If Not _Bearbeiten_Modus AndAlso _Punkt(0).Punktnummer = _Punkt(1).Punktnummer AndAlso txtPNR_1.Tag = txtPNR_2.Tag Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie unterschiedliche Punktnummern ein!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, -1)
            DetailView1.SelectedItem = txtPNR_1 : Exit Sub
        End If

        If _Bearbeiten_Modus Then
            Berechnung_Speichern() : Me.Close() : Exit Sub
        Else
            If Not _Bearbeiten_Modus Then
                Berechnung_Speichern()
            End If
        End If

        ' Chains the next calculation: the form is cleared and the second number is entered and
        ' selected as the new first point. Example: after 100→105, the first field shows "105"
        ' selected; it is resolved only when the field loses focus.
        _Letzte_PNR_E = txtPNR_2.Text : Leeren()
        txtPNR_1.Value = _Letzte_PNR_E
        txtPNR_1.SelectionStart = 0 : txtPNR_1.SelectionLength = _Letzte_PNR_E.Length
    End Sub

    ''' <summary>
    ''' Dispatches to the worker with the matching headers, slot elements and follow-up item (second
    ''' field after the first, OK after the second). The array elements are passed ByRef, so the
    ''' worker writes the slots directly; the result is then recomputed.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.LostFocus, txtPNR_2.LostFocus
        If sender Is txtPNR_1 Then txtPNR_LostFocus(txtPNR_1, Header1Pkt_X, Header1Pkt_Y, txtPNR_2, _Punkt(0), _Punkt_Lagen(0), _Punkt_Höhen(0)) _
        Else txtPNR_LostFocus(txtPNR_2, Header2Pkt_X, Header2Pkt_Y, cmdOK, _Punkt(1), _Punkt_Lagen(1), _Punkt_Höhen(1))
        Berechnen()
        _Zuletzt_Selektiertes_Control = sender
    End Sub

    ''' <summary>
    ''' Turns the typed number into a point, location and height. Slots are cleared first, so "0", a
    ''' cancelled prompt or a failed lookup leaves them Nothing and Berechnen shows nothing new.
    ''' Unknown points or points without a location can be created on the spot through the point
    ''' dialog.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal txtPNR_Control As Renvaren.Controls.DetailView.Item, ByVal Header_X As Renvaren.Controls.DetailView.Item, ByVal Header_Y As Renvaren.Controls.DetailView.Item, _
                                 ByVal txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item, _
                                 ByRef Punkt_Objekt As Punkt, ByRef Punkt_Objekt_Lage As Lage, ByRef Punkt_Objekt_Höhe As Höhe)
        ' The flag is set before the other guards, and each early exit clears it again.
        If _txtPNR_LostFocus_läuft Then Exit Sub    'verhindert erneuten Aufruf, wenn über Messagebox Auswahlliste verlassen
        _txtPNR_LostFocus_läuft = True
        If _Verarbeite_Tastendruck Then _txtPNR_LostFocus_läuft = False : Exit Sub
        ' In new mode, focus changes while the form is hidden are ignored; in edit mode, fields
        ' filled by Initialisiere_Berechnung are resolved even before the form shows.
        If Not _Bearbeiten_Modus AndAlso Not Me.Visible Then
            _txtPNR_LostFocus_läuft = False : Exit Sub
        End If
        If _PNR_wird_vervollständigt Then _txtPNR_LostFocus_läuft = False : Exit Sub
        Header_X.Label = "" : Header_Y.Label = "" : Header_X.LabelBackColor = Color.Transparent : Header_Y.LabelBackColor = Color.Transparent
        Try : txtPNR_Control.Value = txtPNR_Control.Text.Trim : Catch ex As Exception : End Try
        ' An empty field is normalised to "0", which the following lines treat as "no point".
        If txtPNR_Control.Text = "" Then txtPNR_Control.Value = "0"
        Punkt_Objekt = Nothing : Punkt_Objekt_Lage = Nothing : Punkt_Objekt_Höhe = Nothing
        If txtPNR_Control.Text.Trim = "0" Then _txtPNR_LostFocus_läuft = False : Exit Sub


        Dim PNR As String = txtPNR_Control.Value
        Dim Punkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(PNR, -1)
        If Not Punkt Is Nothing Then
            Punkt_Objekt = Punkt
            ' The Tag chooses between the current and the old location and height of the point.
            If Not txtPNR_Control.Tag Then
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            Else
                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
            End If
        End If
        ' Unknown point: the user is asked whether to enter it now. Declining resets the field to
        ' "0" and keeps the selection there.
        If Punkt_Objekt Is Nothing Then    'neuer Punkt
            If Not Funktionen.Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Funktionen.Abfrage_Punktdaten_Art.Punkt, Nothing) Then
                txtPNR_Control.Value = "0"
                DetailView1.SelectedItem = txtPNR_Control : txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False : Exit Sub
            Else
                Dim Neupunkt As New Punkt
                Neupunkt.Punktnummer = txtPNR_Control.Text
                Neupunkt.Lagen(0).Lagestatus = Parameter.LST
                If Neupunkt.Höhen.Count > 0 Then Neupunkt.Höhen(0).Höhenstatus = Parameter.HST

                myfrmPunktBearbeitung.ReInit(Neupunkt, 0, Nothing, False, False)
                If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Punkt_Objekt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog()
                    Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                    If Punkt_Objekt.Höhen.Count > 0 Then Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0) Else Punkt_Objekt_Höhe = Nothing
                    ' The new point is saved and pushed to the global point data before it is used
                    ' here; focus then moves on, with lookups suppressed during the move.
                    Punkt_Objekt.Speichern(True, True, Nothing, True, True)
                    Funktionen.Punkt_Global_aktualisieren(Punkt_Objekt, True, False, -1)
                    _Verarbeite_Tastendruck = True : DetailView1.Focus() : DetailView1.SelectedItem = txtPNR_Control_nach_OK : _Verarbeite_Tastendruck = False
                    txtPNR_Control_nach_OK.SetFocus()
                Else
                    txtPNR_Control.Value = "0" : DetailView1.Focus() : DetailView1.SelectedItem = txtPNR_Control : txtPNR_Control.SetFocus()
                End If
            End If
        ElseIf Punkt_Objekt_Lage Is Nothing Then    'bekannter Punkt ohne Lage
            If Not Funktionen.Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Funktionen.Abfrage_Punktdaten_Art.Lage, Nothing) Then
                txtPNR_Control.Value = "0" : DetailView1.SelectedItem = txtPNR_Control : txtPNR_Control.SetFocus()
                _txtPNR_LostFocus_läuft = False : Exit Sub
            Else
                Dim Neupunkt As New Punkt
                Neupunkt.Punktnummer = txtPNR_Control.Text
                Neupunkt.Lagen(0).Lagestatus = Parameter.LST
                If Neupunkt.Höhen.Count > 0 Then Neupunkt.Höhen(0).Höhenstatus = Parameter.HST
                myfrmPunktBearbeitung.ReInit(Neupunkt, 1, Nothing, False, False)
                If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim Punkt_Lage As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog()
                    Punkt_Objekt.Lagen.Add(Punkt_Lage)
                    Punkt_Objekt_Lage = Punkt_Lage
                    Funktionen.Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                Else
                    txtPNR_Control.Value = "0" : DetailView1.Focus() : DetailView1.SelectedItem = txtPNR_Control : txtPNR_Control.SetFocus()
                    _txtPNR_LostFocus_läuft = False : Exit Sub
                End If
            End If
        End If
        ' The field is rewritten with the stored point number, and the headers show its
        ' coordinates with at most _XY_Maximale_Anzahl_Zeichen characters.
        If Not Punkt_Objekt Is Nothing Then
            txtPNR_Control.Value = Punkt_Objekt.Punktnummer
            Funktionen.PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
            Funktionen.PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
        End If
        _txtPNR_LostFocus_läuft = False

    End Sub

    ''' <summary>
    ''' Picks points from the point matrix with start/end labels "A"/"E". The first pick fills the
    ''' first field and a second pick fills the second; each is resolved via OnLostFocus. Lookups
    ''' are suppressed while the dialog holds focus, and a cancelled dialog returns to the first
    ''' field.
    ''' </summary>
    Private Sub cmdPNR_1_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_1.Clicked
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ReInit(Punkte, 2, True, True, True, New String() {"A", "E"}, 0, Berechnung.Typdefinitionen.Dateibeginn) : myfrmPunktmatrix.ShowDialog() : _Verarbeite_Tastendruck = False
        Dim GewählterPunkt As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        If GewählterPunkt.Count = 0 Then    'Abbruch
            DetailView1.SelectedItem = txtPNR_1
        Else    'übernehme gewählten Punkt als PNR_1
            If GewählterPunkt.Count >= 1 Then
                txtPNR_1.Value = GewählterPunkt(0).eg.Punktnummer : txtPNR_1.Tag = GewählterPunkt(0).ist_Altpunkt : txtPNR_1.OnLostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                DetailView1.SelectedItem = txtPNR_2
            End If
            If GewählterPunkt.Count >= 2 Then
                txtPNR_2.Value = GewählterPunkt(1).eg.Punktnummer : txtPNR_2.Tag = GewählterPunkt(1).ist_Altpunkt : txtPNR_2.OnLostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                DetailView1.SelectedItem = txtStreckeGemessen
                ' With two picks, both points are resolved, so the distance is computed right
                ' away.
                Berechnen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like cmdPNR_1_Clicked, but when the first field holds a usable number, it and a usable
    ''' second number are preselected in the matrix (the ReInit argument 1 instead of 0). The
    ''' returned picks are applied in the same order: the first to txtPNR_1, the second to txtPNR_2.
    ''' </summary>
    Private Sub cmdPNR_2_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_2.Clicked
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)

        Dim txtPNR_1_lokal As String = txtPNR_1.Value
        Dim txtPNR_2_lokal As String = txtPNR_2.Value
        Dim txtPNR_1_IstZulässigeEingabe As Boolean = Not txtPNR_1_lokal Is Nothing AndAlso txtPNR_1_lokal <> "0" AndAlso txtPNR_1_lokal <> String.Empty
        myfrmPunktmatrix.ReInit(Punkte, 2, True, True, True, New String() {"A", "E"}, If(txtPNR_1_IstZulässigeEingabe, 1, 0), Berechnung.Typdefinitionen.Dateibeginn)
        If txtPNR_1_IstZulässigeEingabe Then
            myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(txtPNR_1_lokal)
            If Not txtPNR_2_lokal Is Nothing AndAlso txtPNR_2_lokal <> "0" AndAlso txtPNR_2_lokal <> String.Empty Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(txtPNR_2_lokal)
            myfrmPunktmatrix.picGrafik.CtrlPunktmatrix1.Punktwahl_neu_zeichnen(1)
        End If
        _Verarbeite_Tastendruck = True
        myfrmPunktmatrix.ShowDialog() : _Verarbeite_Tastendruck = False
        Dim GewählterPunkt As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        If GewählterPunkt.Count = 0 Then    'Abbruch
            DetailView1.SelectedItem = txtPNR_1
        Else    'übernehme gewählten Punkt als PNR_2
            If GewählterPunkt.Count >= 1 Then
                txtPNR_1.Value = GewählterPunkt(0).eg.Punktnummer : txtPNR_1.Tag = GewählterPunkt(0).ist_Altpunkt : txtPNR_1.OnLostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                DetailView1.SelectedItem = txtPNR_2
            End If
            If GewählterPunkt.Count >= 2 Then
                txtPNR_2.Value = GewählterPunkt(1).eg.Punktnummer : txtPNR_2.Tag = GewählterPunkt(1).ist_Altpunkt : txtPNR_2.OnLostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                DetailView1.SelectedItem = txtStreckeGemessen
                Berechnen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads an existing calculation for editing: edit mode, background image, cleared form, then
    ''' the values from its steps. OnLostFocus resolves each point immediately, and if several
    ''' matching steps exist the last one wins. With Automatik, the result is computed with a
    ''' summary message, and the updated message flag is returned through Infos_Ausgeben; the wait
    ''' cursor is used only for interactive calls.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal Automatik As Boolean, ByRef Infos_Ausgeben As Boolean)
        If Not Automatik Then Funktionen.Cursor_Waitcursor()
        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
        DetailView1.BackgroundImage = Image_Korrekturmodus
        'Form initialisieren
        Leeren()
        _Infos_ausgeben = Infos_Ausgeben
        'Werte einstellen
        Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        If Berechnungsschritte.Count > 0 Then
            For i = 0 To Berechnungsschritte.Count - 1
                If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Richtungswinkel_und_Entfernung Then
                    txtPNR_1.Value = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    txtPNR_1.Tag = Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt) : txtPNR_1.OnLostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_2.Value = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                    txtPNR_2.Tag = Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt) : txtPNR_2.OnLostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtStreckeGemessen.Value = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Strecke)
                End If
            Next
        End If
        DetailView1.SelectedItem = cmdOK

        If Automatik Then
            Berechnen(True)
            Infos_Ausgeben = _Infos_ausgeben
        End If
        If Not Automatik Then Funktionen.Cursor_Default()
    End Sub

    Private Sub HeaderTitel_LabelClicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderTitel.LabelClicked
        ' Tapping the title toggles whether calculations are kept when the window closes (see
        ' Fenster_geschlossen).
        Speichern_aktiv = Not _Speichern_aktiv
    End Sub

    ''' <summary>
    ''' Selecting the whole number on entry lets the next keystroke replace it.
    ''' </summary>
    Private Sub txtPNR_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.GotFocus, txtPNR_2.GotFocus
        Dim txt As Renvaren.Controls.DetailView.ItemTextBox = CType(sender, Renvaren.Controls.DetailView.ItemTextBox)
        If Not txt.Text Is Nothing AndAlso txt.Text <> "" Then
            txt.SelectionStart = 0 : txt.SelectionLength = txt.Text.Length
        End If
    End Sub

    Public Sub New()
        InitializeComponent()

        'kompakte Form
        If Funktionen.ist_Hochformat_Bildschirm() Then
            ' Portrait layout: point buttons and fields get their own rows, coordinate headers sit
            ' on a new line with wider labels, and up to 12 characters are shown.
            _XY_Maximale_Anzahl_Zeichen = 12

            'Punktabfrage
            cmdPNR_1.ItemWidth = 80 : txtPNR_1.ItemWidth = -1
            Item1_XY.NewLine = True : Item1_XY.ItemWidth = 60 : Item1_XY.Visible = True
            Header1Pkt_Y.LabelAlignment = HorizontalAlignment.Center : Header1Pkt_Y.LabelWidth = 85 : Header1Pkt_Y.ItemWidth = 90
            Header1Pkt_X.LabelAlignment = HorizontalAlignment.Center : Header1Pkt_X.LabelWidth = 85 : Header1Pkt_X.ItemWidth = 90

            cmdPNR_2.ItemWidth = 80 : txtPNR_2.ItemWidth = -1
            Item2_XY.NewLine = True : Item2_XY.ItemWidth = 60 : Item2_XY.Visible = True
            Header2Pkt_Y.LabelAlignment = HorizontalAlignment.Center : Header2Pkt_Y.LabelWidth = 85 : Header2Pkt_Y.ItemWidth = 90
            Header2Pkt_X.LabelAlignment = HorizontalAlignment.Center : Header2Pkt_X.LabelWidth = 85 : Header2Pkt_X.ItemWidth = 90

            'gemessen
            txtStreckeGemessen.NewLine = True : txtStreckeGemessen.LabelWidth = 65 : txtStreckeGemessen.ItemWidth += 65
            HeaderdSIst.NewLine = True : HeaderdSIst.LabelWidth = lbdSErl.LabelWidth
        End If
    End Sub


    ''' <summary>
    ''' Prepares the point matrix zoom view for this calculation: both field numbers become the
    ''' points and one "A"→"E" line joins them. The matrix form is created if none exists.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren()
        Dim appPunkte As New List(Of String)
        appPunkte.Add(txtPNR_1.Text)
        appPunkte.Add(txtPNR_2.Text)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(appPunkte)

        Dim appLinien As New List(Of Punktmatrix.Linie)
        appLinien.Add(New Punktmatrix.Linie(txtPNR_1.Text, txtPNR_2.Text, "", "", "A", "E", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung))
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(appLinien, Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung, Nothing)
    End Sub

    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' In new mode, the first field starts empty; in edit mode the loaded number stays.
        If Not _Bearbeiten_Modus Then txtPNR_1.Text = String.Empty
        DetailView1.Focus()
        DetailView1.SelectedItem = txtPNR_1 : txtPNR_1.SetFocus()
    End Sub


    ''' <summary>
    ''' Leaving the measured distance recomputes, so ΔSIst and its colour follow the entered value.
    ''' </summary>
    Private Sub txtStreckeGemessen_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtStreckeGemessen.LostFocus
        Berechnen()
    End Sub

End Class
