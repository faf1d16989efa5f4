' Wires the keyboard shortcuts, page switching, prism display, test measurements and joystick
' speed of the total-station menu control to the instrument driver in
' Globale_Objekte.Tachymetertreiber. Nearly every shortcut is bound to one DetailView1 page: 0
' holds prism, temperature and pressure, 1 the instrument functions and 2 the joystick and search
' sector. Several shortcuts select a menu item and call that item's Clicked handler directly, so
' the key and a tap run the same code. Values entered through input boxes are persisted with
' Funktionen.RegWrite_MIDEVO, and temperature and pressure are also pushed to the driver. The
' prism list _Prismen is read by the same index as the entries of cmbPrisma.
Imports System.Threading
Imports NorbeTia
Imports System.Runtime.InteropServices

Partial Public Class ctrlTelemetrieTachymeterMenü_DORTATOR
    Inherits System.Windows.Forms.UserControl

    'variable, um anzuzeigen, dass Prismensuche abgebrochen wurde und 
    '... somit ReadFeature nicht abgeschlossen wurde (dadurch konnte 
    'schnittstellenmanager_dataReceived nicht abgehandelt werden, nun wird
    'das danach nachgeholt!)


    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress, cmdJoystick_Oben.KeyPress, cmdJoystick_Links.KeyPress, cmdJoystick_Rechts.KeyPress, cmdJoystick_Unten.KeyPress
        ' Both sides go through Char.ToLower, so shortcuts ignore case. Most Cases set e.Handled
        ' before checking the page, so a letter pressed on the wrong page is swallowed without any
        ' action.
        Select Case (Char.ToLower(e.KeyChar))

            Case Char.ToLower("P")
                '-- Prisma Auswahl
                e.Handled = True

                If DetailView1.CurrentPageIndex = 0 Then
                    If cmbPrisma.Items.Length > 0 Then
                        'Prismenliste aktualisieren und durchschalten
                        cmbPrisma.SetFocus(False)
                        ' Wraps around the list: with three prisms, index 2 goes back to 0, and
                        ' index -1 (nothing selected) advances to 0.
                        If cmbPrisma.SelectedIndex < cmbPrisma.Items.Length - 1 Then
                            cmbPrisma.SelectedIndex += 1
                        Else
                            cmbPrisma.SelectedIndex = 0
                        End If

                        ' Refreshes the view after the index change and then clears the item
                        ' highlight.
                        DetailView1.UpdateControl()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                ElseIf DetailView1.CurrentPageIndex = 2 Then
                    If cmdJoystick_Prisma.Enabled Then
                        DetailView1.SelectedItem = Me.cmdJoystick_Prisma
                        ' The handler is called with a Nothing sender and an empty ItemEventArgs,
                        ' so it must not depend on either to tell where the call came from.
                        Me.cmdJoystick_Prisma_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                End If
            Case Char.ToLower("T")
                '-- Temperatur
                e.Handled = True

                If DetailView1.CurrentPageIndex = 0 Then
                    ' Pauses the level display while the modal input box is open. It is
                    ' reactivated after the Try block, whether the value was accepted, rejected or
                    ' raised an error.
                    ctrlLibelle_mit_Werten.Aktiv = False
                    Dim Temp As String = Funktionen.Inputbox("Temperatur in °C", False, txtTemperatur.Text, "", False, Nothing, 0, True)
                    Try
                        ' Empty or non-numeric input leaves the field, the stored setting and the
                        ' driver unchanged.
                        If Temp.Trim() <> String.Empty AndAlso IsNumeric(Temp) Then
                            ' Dots are turned into commas before storing, so "12.5" is kept as
                            ' "12,5".
                            txtTemperatur.Value = Temp.Replace(".", ",")
                            Funktionen.RegWrite_MIDEVO("PPM", "Temperatur", txtTemperatur.Text)
                            ' Both current values are always sent, so changing only the
                            ' temperature re-sends the unchanged pressure before the PPM display
                            ' is refreshed.
                            Globale_Objekte.Tachymetertreiber.SetAtmCorr(txtTemperatur.Value, txtLuftdruck.Value)
                            PPM_aktualisieren(False)
                        End If
                    Catch ex As Exception
                        Funktionen.Fehlerdialog(ex, "Temperatur konnte nicht übernommen werden!")
                    End Try
                    ctrlLibelle_mit_Werten.Aktiv = True
                    Exit Sub
                End If
            Case Char.ToLower("D")
                '-- Luftdruck
                e.Handled = True

                If DetailView1.CurrentPageIndex = 0 Then
                    ctrlLibelle_mit_Werten.Aktiv = False
                    Dim Druck As String = Funktionen.Inputbox("Luftdruck in hPa", False, txtLuftdruck.Text, "", False, Nothing, 0, True)
                    Try
                        If Druck.Trim() <> String.Empty AndAlso IsNumeric(Druck) Then
                            txtLuftdruck.Value = Druck.Replace(".", ",")
                            Funktionen.RegWrite_MIDEVO("PPM", "Luftdruck", txtLuftdruck.Text)
                            Globale_Objekte.Tachymetertreiber.SetAtmCorr(txtTemperatur.Value, txtLuftdruck.Value)
                            PPM_aktualisieren(False)
                        End If
                    Catch ex As Exception
                        Funktionen.Fehlerdialog(ex, "Luftdruck konnte nicht übernommen werden!")
                    End Try
                    ctrlLibelle_mit_Werten.Aktiv = True
                    Exit Sub
                End If
            Case Char.ToLower("G")
                '-- Lock-Status togglen
                e.Handled = True
                If DetailView1.CurrentPageIndex = 1 Then
                    If Me.cmdLockStatus.Enabled Then
                        DetailView1.SelectedItem = Me.cmdLockStatus
                        Me.cmdLockStatus_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                End If
            ' Enter shares this Case with S. On page 2 both stop the joystick, but on page 1 only
            ' S switches the track light and Enter does nothing.
            Case Char.ToLower("S"), Char.ToLower(vbCr)
                '-- Joystick: Stop
                e.Handled = True
                If DetailView1.CurrentPageIndex = 2 Then
                    If Me.cmdJoystick_Stop.Enabled Then
                        DetailView1.SelectedItem = Me.cmdJoystick_Stop
                        Me.cmdJoystick_Stop_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                ElseIf DetailView1.CurrentPageIndex = 1 Then
                    ' Distinguishes S from Enter, since both land in this Case.
                    If Char.ToLower(e.KeyChar) = Char.ToLower("S") Then
                        If Me.cmdTracklight.Enabled Then
                            DetailView1.SelectedItem = Me.cmdTracklight
                            Me.cmdTracklight_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                        End If
                        Exit Sub
                    End If
                End If
            Case Char.ToLower("R")

                e.Handled = True
                If DetailView1.CurrentPageIndex = 1 Then
                    If Me.cmdPrismensuche.Enabled Then
                        DetailView1.SelectedItem = Me.cmdPrismensuche
                        Me.cmdPrismensuche_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                End If
            Case Char.ToLower("A")

                e.Handled = True
                If DetailView1.CurrentPageIndex = 1 Then
                    If Me.cmdATR.Enabled Then
                        DetailView1.SelectedItem = Me.cmdATR
                        Me.cmdATR_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                End If
            Case Char.ToLower("E")

                e.Handled = True
                If DetailView1.CurrentPageIndex = 1 Then
                    If Me.cmdLaserpointer.Enabled Then
                        DetailView1.SelectedItem = Me.cmdLaserpointer
                        Me.cmdLaserpointer_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                End If
            Case Char.ToLower("N")

                e.Handled = True
                If DetailView1.CurrentPageIndex = 1 Then
                    If Me.cmdAutoLock.Enabled Then
                        DetailView1.SelectedItem = Me.cmdAutoLock
                        Me.cmdAutoLock_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
                    End If
                    Exit Sub
                End If
            Case Char.ToLower("H")
                '-- Suchsektor Horizontal
                e.Handled = True
                If DetailView1.CurrentPageIndex = 2 Then
                    ' Unlike the temperature and pressure input, the level display is not paused
                    ' here.
                    Dim Sektor_h As String = Funktionen.Inputbox("Suchsektor horizontal (in Gon)", False, txtSuchsektor_H.Text, "", False, Nothing, 0, True)
                    Try
                        If Sektor_h.Trim() <> String.Empty AndAlso IsNumeric(Sektor_h) Then
                            ' CInt stores a whole number, so fractional input is rounded.
                            ' Conversion errors fall into the empty Catch, which shows no message
                            ' and keeps the previous sector value.
                            txtSuchsektor_H.Value = CInt(Sektor_h)
                            Funktionen.RegWrite_MIDEVO("Prismensuche", "Sektor_H", txtSuchsektor_H.Text)
                        End If
                    Catch ex As Exception
                    End Try


                End If
            Case Char.ToLower("V")
                '-- Suchsektor Vertikal
                e.Handled = True

                If DetailView1.CurrentPageIndex = 2 Then
                    Dim Sektor_v As String = Funktionen.Inputbox("Suchsektor vertikal (in Gon)", False, txtSuchsektor_V.Text, "", False, Nothing, 0, True)
                    Try
                        If Sektor_v.Trim <> "" AndAlso IsNumeric(Sektor_v) Then
                            ' Same handling as the horizontal sector: integer value, stored under
                            ' "Prismensuche", and errors are discarded.
                            txtSuchsektor_V.Value = CInt(Sektor_v)
                            Funktionen.RegWrite_MIDEVO("Prismensuche", "Sektor_V", txtSuchsektor_V.Text)
                        End If
                    Catch ex As Exception
                    End Try
                End If
            ' While a prism search is running, Escape only aborts it. Otherwise it deactivates the
            ' level display and sets _ist_abgebrochen.
            Case Char.ToLower(ChrW(Keys.Escape))
                e.Handled = True
                '-- Abbruch der Prismensuche
                If Globale_Objekte.Tachymetertreiber.Prismensuche_läuft Then
                    Globale_Objekte.Tachymetertreiber.Prismensuche_abbrechen()
                    Exit Sub
                Else
                    ctrlLibelle_mit_Werten.Aktiv = False
                    Me._ist_abgebrochen = True
                End If
        End Select

    End Sub

    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged
        ' The level is only shown and active on page 0, and only when the driver reports level
        ' support. Otherwise the level control is not touched here at all.
        If Globale_Objekte.Tachymetertreiber.unterstützt_Libelle Then
            Me.CtrlLibelle1.Visible = (DetailView1.CurrentPageIndex = 0)
            ctrlLibelle_mit_Werten.Aktiv = (DetailView1.CurrentPageIndex = 0)
        End If
        ' The joystick arrows and the speed bar appear only on page 2.
        Me.cmdJoystick_Links.Visible = (DetailView1.CurrentPageIndex = 2)
        Me.cmdJoystick_Oben.Visible = (DetailView1.CurrentPageIndex = 2)
        Me.cmdJoystick_Rechts.Visible = (DetailView1.CurrentPageIndex = 2)
        Me.cmdJoystick_Unten.Visible = (DetailView1.CurrentPageIndex = 2)
        Me.HScrollBar_Joystick_Geschwindigkeit.Visible = (DetailView1.CurrentPageIndex = 2)

        'Zusatzelemente für Menüseite 1
        lbTrenner1.Visible = DetailView1.CurrentPageIndex = 0
        lbTrenner2.Visible = DetailView1.CurrentPageIndex = 0

        'Buttons für manuelles Testen bei Menüseite 2 Instrument
        If DetailView1.CurrentPageIndex = 1 AndAlso Me.ItemMessungTesten.Visible Then
            cmdMessung_I.Visible = True
            cmdMessung_R.Visible = True
        Else
            cmdMessung_I.Visible = False
            cmdMessung_R.Visible = False
        End If

        ' The title line is rewritten with the instrument name each time page 0 is shown.
        If DetailView1.CurrentPageIndex = 0 Then Titelzeile_Tachymetername()

        Aktualisiere_Status()
    End Sub


    Private Sub Aktualisiere_Status()
        ' Lock and instrument status are queried only when the driver's last receive status is
        ' True and page 1 is showing. Otherwise the status fields keep their old values.
        If Globale_Objekte.Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            If DetailView1.CurrentPageIndex = 1 Then
                Ermittle_Lock_und_Tachymeterstatus()
            End If
        End If
    End Sub

    Private Sub cmbPrisma_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbPrisma.Changed
        ' _Prismen is indexed in parallel with cmbPrisma, so SelectedIndex must be non-negative
        ' and the list must exist and be non-empty before it is read.
        If cmbPrisma.SelectedIndex >= 0 AndAlso Not Me._Prismen Is Nothing Then
            If Me._Prismen.Count > 0 Then
                'Anzeige ADD-Konstante
                Me.ItemPrismaADD.Text = "Additionskonstante: " & Me._Prismen(cmbPrisma.SelectedIndex).Additionskonstante & "m"

                ' A Nothing or empty ID is treated the same, and both leave the ID line blank.
                Dim _ID As String = String.Empty
                If Not String.IsNullOrEmpty(Me._Prismen(cmbPrisma.SelectedIndex).ID) Then
                    _ID = Me._Prismen(cmbPrisma.SelectedIndex).ID
                End If

                'Anzeige der ID
                If (_ID = String.Empty) = False Then
                    Me.ItemPrismaID.Text = "ID: " & _ID
                Else
                    Me.ItemPrismaID.Text = ""
                End If

                ' Leaves before reaching the outer clearing branches. Both ways of reaching them
                ' (no selection, or an empty or missing list) blank the two lines.
                Exit Sub
            Else
                'Eingabe löschen
                Me.ItemPrismaADD.Text = ""
                Me.ItemPrismaID.Text = ""
            End If
        Else
            'Eingabe löschen
            Me.ItemPrismaADD.Text = ""
            Me.ItemPrismaID.Text = ""
        End If

    End Sub

    Private Sub cmdMessung_Click(sender As Object, e As EventArgs) Handles cmdMessung_I.Click, cmdMessung_R.Click

        ' Disables the control while the blocking measurement runs. It is re-enabled after the Try
        ' block, so the control is usable again even if the measurement threw.
        Ctrl_Enabled(False, "Messung wird ausgeführt...")
        Dim strecke As Double, richtung As Double, _zenit As Double

        Dim messung_erfolgreich As Boolean

        Try

            If sender Is cmdMessung_I Then
                Speichere_aktuelle_Einstellungen()
                ' richtung, strecke and _zenit are filled by the driver through the arguments, and
                ' they are only shown when it returns True.
                messung_erfolgreich = Globale_Objekte.Tachymetertreiber.Messen(Tachymeter.Parameter.Messmodus.Disto, richtung, strecke, _zenit)
            Else
                ' Reflektorlose Messung
                messung_erfolgreich = Globale_Objekte.Tachymetertreiber.Messen(Tachymeter.Parameter.Messmodus.Reflektorlos, richtung, strecke, _zenit)
            End If

        Catch ex As Exception
            ' Stops in an attached debugger before the error dialog. Without a debugger it goes
            ' straight to the dialog.
            If Debugger.IsAttached Then Debugger.Break()
            messung_erfolgreich = False
            Funktionen.Fehlerdialog(ex, "Messung nicht erfolgreich!")

        End Try

        ' The status is refreshed after every attempt, successful or not, before the control is
        ' re-enabled.
        Aktualisiere_Status()
        Ctrl_Enabled(True, "Bereit")

        ' Distance is formatted with fns, and direction and zenith with fnr.
        If messung_erfolgreich = True Then
            'Werte anzeigen
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen(
                "Strecke: " & Global.NorbeTia.Basis.Funktionen.fns((strecke)) & Environment.NewLine & Environment.NewLine &
                "Richtung: " & Global.NorbeTia.Basis.Funktionen.fnr((richtung)) & Environment.NewLine & Environment.NewLine &
                "Zenit: " & Global.NorbeTia.Basis.Funktionen.fnr(_zenit),
                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        Else
            ' On failure nothing more is shown. A thrown error has already produced its dialog,
            ' while a plain False from the driver ends silently.
            Exit Sub
        End If

    End Sub

    Private Sub HScrollBar_Joystick_Geschwindigkeit_MouseUp(sender As Object, e As MouseEventArgs) Handles HScrollBar_Joystick_Geschwindigkeit.MouseUp
        ' Saving on MouseUp stores the speed once, when the user releases the bar, rather than on
        ' every step of a drag. The same value is then set as the driver's special Dortator speed
        ' setting.
        Funktionen.RegWrite_MIDEVO("Tachymeter", "Joystick_Geschwindigkeit_DORTATOR", Me.HScrollBar_Joystick_Geschwindigkeit.Value)
        Tachymeter.Parameter.[Spezielle_Einstellung](Tachymeter.Parameter.eSpezielle_Einstellung.Dortator_Geschwindigkeitsvorgabe) = Me.HScrollBar_Joystick_Geschwindigkeit.Value
    End Sub
End Class
