''' <summary>
''' Anzeige eines einzelnen RTK-Profils
''' </summary>
Public Class ctrlGNSS_RTK_Profil
    ''' <summary>
    ''' The caller's profile list, stored by reference in Init: the duplicate-name check reads it,
    ''' and the IP lookup writes new addresses into its entries. Init must run before OK is pressed,
    ''' because the check loops over this list.
    ''' </summary>
    Private _RTK_Profile As List(Of NorbeTia.GNSS.RTK_Profil)
    ''' <summary>
    ''' Position in _RTK_Profile of the profile being edited, which the duplicate-name check skips.
    ''' The default of -1 matches no position, so a new profile is compared against every existing
    ''' one.
    ''' </summary>
    Private _RTK_Profil_Bearbeiten_Index As Integer = -1

    ''' <summary>
    ''' Stays None until Cancel is pressed or OK passes validation. A failed validation leaves it
    ''' unchanged.
    ''' </summary>
    Private _DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If ist_Hochformat_Bildschirm() Then
            ' Portrait layout: the size and button offsets are set in base coordinates before
            ' Skalieren runs at the end of the constructor.
            Me.Size = New Size(240, 320)

            ' Each button moves 80 left and 80 down. For example, a button at (160, 200) ends up
            ' at (80, 280) before scaling.
            Me.cmdOK.Location = New Point(Me.cmdOK.Location.X - 80, Me.cmdOK.Location.Y + 80)
            Me.cmdAbbrechen.Location = New Point(Me.cmdAbbrechen.Location.X - 80, Me.cmdAbbrechen.Location.Y + 80)

            Me.txtMountPoint.ItemWidth = 200
        End If
        Skalieren(Me, 0, 0)
    End Sub


    ''' <summary>
    ''' Stores the list reference and edit index used by Eingaben_prüfen and the IP lookup. Pass -1
    ''' when a new profile is being created.
    ''' </summary>
    Public Sub Init(RTK_Profile As List(Of NorbeTia.GNSS.RTK_Profil), Bearbeiten_Index As Integer)
        _RTK_Profile = RTK_Profile
        _RTK_Profil_Bearbeiten_Index = Bearbeiten_Index
    End Sub


    Public Property Profilname As String
        Get
            Return txtProfilname.Text
        End Get
        Set(value As String)
            txtProfilname.Text = value
        End Set
    End Property
    Public Property Benutzername As String
        Get
            Return txtBenutzername.Text
        End Get
        Set(value As String)
            txtBenutzername.Text = value
        End Set
    End Property
    Public Property Kennwort As String
        Get
            Return txtKennwort.Text
        End Get
        Set(value As String)
            txtKennwort.Text = value
        End Set
    End Property
    Public Property Mountpoint As String
        Get
            Return txtMountPoint.Text
        End Get
        Set(value As String)
            txtMountPoint.Text = value
        End Set
    End Property
    Public Property ServerURL As String
        Get
            Return txtServerURL.Text
        End Get
        Set(value As String)
            txtServerURL.Text = value
        End Set
    End Property
    Public Property IP_Adresse As String
        Get
            Return txtIP.Text
        End Get
        Set(value As String)
            txtIP.Text = value
        End Set
    End Property
    Public Property Port As String
        Get
            Return txtPort.Text
        End Get
        Set(value As String)
            txtPort.Text = value
        End Set
    End Property
    ''' <summary>
    ''' The combo's SelectedIndex is cast straight to the enum and back. The order of the combo
    ''' items must therefore match the numeric enum values.
    ''' </summary>
    Public Property Korrektursignal() As NorbeTia.GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal
        Get
            Return CType(cmbKorrektursignal.SelectedIndex, NorbeTia.GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal)
        End Get
        Set(value As NorbeTia.GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal)
            cmbKorrektursignal.SelectedIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Same index-to-enum mapping as Korrektursignal. Index 0 is the type that needs the internet
    ''' connection fields (see cmbProfilart_Changed and Eingaben_prüfen).
    ''' </summary>
    Public Property Profilart() As NorbeTia.GNSS.RTK_Profil.mögliche_Profilarten
        Get
            Return CType(cmbProfilart.SelectedIndex, NorbeTia.GNSS.RTK_Profil.mögliche_Profilarten)
        End Get
        Set(value As NorbeTia.GNSS.RTK_Profil.mögliche_Profilarten)
            cmbProfilart.SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Read by the caller after OK or Cancel. Only cmdOK_Click and cmdAbbrechen_Click change it.
    ''' </summary>
    Public ReadOnly Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return Me._DialogResult
        End Get
    End Property

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' Called before the checks read any item text, so validation works on what the view
        ' currently holds.
        DetailView_MideVo1.UpdateControl()
        If Eingaben_prüfen() Then Me._DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        Me._DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validation runs in this order: non-blank name, then unique name, then the fields required by
    ''' the profile type. At the first failure it shows a message, moves focus to the offending item
    ''' and returns False.
    ''' </summary>
    Private Function Eingaben_prüfen() As Boolean
        If Me.txtProfilname.Text.Trim = "" Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie einen Profilnamen ein!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Me.txtProfilname.SetFocus()
            Return False
        Else
            'Profil mit identischem Namen?
            For i As Integer = 0 To _RTK_Profile.Count - 1
                ' Skipping the edited index lets a profile keep its own name when saved again.
                If i <> _RTK_Profil_Bearbeiten_Index Then
                    ' Names are compared trimmed and case-insensitively. For example, an existing
                    ' " Sapos " and a new entry "sapos" both become "sapos" and are rejected.
                    If _RTK_Profile(i).Profilname.Trim.ToLower = Me.txtProfilname.Text.Trim.ToLower Then
                        Messagebox_mit_Standardbuttons_anzeigen("Es ist bereits ein Profil mit dem gleichen Namen vorhanden." & Environment.NewLine & Environment.NewLine & _
                                                                "Bitte vergeben Sie einen anderen Profilnamen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        Me.txtProfilname.SetFocus()
                        Return False
                    End If
                End If
            Next

            ' Type index 0 needs all five connection fields. Every other index takes only the user
            ' name field, which must be numeric.
            If Me.cmbProfilart.SelectedIndex = 0 Then
                'Internetverbindung getrennt nach Benutzernamen / Telefonnr

                If Me.txtBenutzername.Text.Trim = "" OrElse Me.txtKennwort.Text.Trim = "" OrElse Me.txtMountPoint.Text.Trim = "" OrElse Me.txtIP.Text.Trim = "" OrElse Me.txtPort.Text.Trim = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte füllen Sie alle erforderlichen Felder aus!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    ' Focus goes to the first empty field in display order, matching the order of
                    ' the OrElse test above.
                    If Me.txtBenutzername.Text.Trim = "" Then
                        Me.txtBenutzername.SetFocus()
                    ElseIf Me.txtKennwort.Text.Trim = "" Then
                        Me.txtKennwort.SetFocus()
                    ElseIf Me.txtMountPoint.Text.Trim = "" Then
                        Me.txtMountPoint.SetFocus()
                    ElseIf Me.txtIP.Text.Trim = "" Then
                        Me.txtIP.SetFocus()
                    ElseIf Me.txtPort.Text.Trim = "" Then
                        Me.txtPort.SetFocus()
                    End If
                    Return False
                End If
            Else
                'jemand hat sich beim Telefonanbieter angemeldet, wo eine Telefonnr der Benutzername ist
                If Me.txtBenutzername.Text.Trim = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte füllen Sie alle erforderlichen Felder aus!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Me.txtBenutzername.SetFocus()
                    Return False
                End If
                ' IsNumeric accepts anything VB can parse as a number, so "0171234" passes and
                ' "0171-234" fails.
                If Not IsNumeric(Me.txtBenutzername.Text.Trim) Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie eine gültige Telefonnummer ein.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Me.txtBenutzername.SetFocus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Takes ByRef key arguments and marks them Handled. F10 acts as OK, F12 opens the on-screen
    ''' keyboard, and Up/Down/Tab move through the custom tab order.
    ''' </summary>
    Public Sub KeyDown(sender As Object, ByRef e As KeyEventArgs)
        ' Applies when the remapped key code stands for TAB but the physical key is not Tab. A
        ' real Tab (with Shift if held) is sent instead, so it takes the normal Tab path on its
        ' next pass.
        If Not e.KeyCode = Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(CInt(e.KeyCode)) = Tastaturbelegung.Taste_TAB Then
            'Tabulator soll verarbeitet werden, wenn Weiterschalten abgeschaltet ist!!!
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
        ElseIf Tastaturbelegung.Bereinige_Keycode(CInt(e.KeyCode)) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 does nothing while OK is disabled.
            If cmdOK.Enabled Then cmdOK_Click(cmdOK, New EventArgs)
        Else
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                ' While an open combobox in the detail view has focus, Down is left to the
                ' combobox so it can move within its list.
                If Me.DetailView_MideVo1.Focused AndAlso e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(Me.DetailView_MideVo1) AndAlso CType(Me.DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then Exit Sub
                nächstes_Control()
                e.Handled = True
            End If
            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                ' Up gets the same treatment as Down: it stays inside an open combobox list.
                If Me.DetailView_MideVo1.Focused AndAlso e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(Me.DetailView_MideVo1) AndAlso CType(Me.DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then Exit Sub
                vorheriges_Control()
                e.Handled = True
            End If

            'F12 bei Text- und Passwort
            If Tastaturbelegung.Bereinige_Keycode(CInt(e.KeyCode)) = Tastaturbelegung.Taste_F12 Then
                e.Handled = True
                Dim ausgewähltes_Item As Renvaren.Controls.DetailView.Item = Me.DetailView_MideVo1.SelectedItem
                ' Only these five text items get the on-screen keyboard. Server URL and port are
                ' left out, and the keyboard's return value replaces the item's whole text.
                If ausgewähltes_Item Is Me.txtProfilname OrElse ausgewähltes_Item Is Me.txtMountPoint OrElse ausgewähltes_Item Is Me.txtBenutzername OrElse ausgewähltes_Item Is Me.txtKennwort OrElse ausgewähltes_Item Is Me.txtIP Then
                    ausgewähltes_Item.Text = CStr(Bildschirmtastatur_anzeigen(CType(ausgewähltes_Item, ItemTextBox_MideVo).Beschreibung_OnScreen_Tastatur, ausgewähltes_Item.Text, False, 0, "{0}", False, False, False, False))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape cancels, Return moves to the next item, and key filters apply to the IP, port and
    ''' phone-number fields. The three checks are independent, so one keystroke can pass through
    ''' more than one of them.
    ''' </summary>
    Public Sub KeyPress(sender As Object, ByRef e As KeyPressEventArgs)
        'für Suchen-Fenster; Maske soll geschlossen werden
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            cmdAbbrechen_Click(Nothing, New EventArgs)
        End If

        ' Return on a closed combobox goes to the combobox, which exits early here. On an open
        ' combobox, or on any other item, Return is consumed and focus advances.
        If e.KeyChar = ChrW(Keys.Return) AndAlso Me.DetailView_MideVo1.Focused Then
            If Detailview_Combobox_selektiert(Me.DetailView_MideVo1) AndAlso Not CType(Me.DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then Exit Sub
            e.Handled = True
            nächstes_Control()
        End If

        'numerisches Item erzwingen!
        If Me.DetailView_MideVo1.SelectedItem Is Me.txtIP Then
            ' The IP field and the port field are filtered with different arguments, so they
            ' accept different characters.
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, Me.DetailView_MideVo1.SelectedItem, e.Handled, True, True, False, Integer.MaxValue)
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtPort Then
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, Me.DetailView_MideVo1.SelectedItem, e.Handled, False, False, False, 1)
        End If
        ' Here the phone-number filter is tied to type index 1 only, whereas Eingaben_prüfen takes
        ' the phone-number branch for any index other than 0.
        If Me.DetailView_MideVo1.SelectedItem Is Me.txtBenutzername AndAlso cmbProfilart.SelectedIndex = 1 Then 'Telefonnr.:
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, Me.DetailView_MideVo1.SelectedItem, e.Handled, False, False, False, 1)
        End If

    End Sub
    ''' <summary>
    ''' Forward cycle: Profilname, Profilart, Benutzername, Kennwort, Mountpoint, mountpoint query,
    ''' Server-URL, IP, IP lookup, Port, Korrektursignal, OK, Abbrechen, then back to Profilname.
    ''' </summary>
    Private Sub nächstes_Control()
        If Me.cmdOK.Focused Then
            Me.cmdAbbrechen.Focus()
        ElseIf Me.cmdAbbrechen.Focused Then
            Me.txtProfilname.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtProfilname Then
            Me.cmbProfilart.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmbProfilart Then
            Me.txtBenutzername.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtBenutzername Then
            ' A hidden Kennwort means a type other than 0, which hides every internet field. Focus
            ' therefore jumps straight to Korrektursignal.
            If Me.txtKennwort.Visible Then
                Me.txtKennwort.SetFocus()
            Else
                Me.cmbKorrektursignal.SetFocus()
            End If
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtKennwort Then
            Me.txtMountPoint.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtMountPoint Then
            Me.cmdMountPoint_Abfrage.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmdMountPoint_Abfrage Then
            Me.txtServerURL.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtServerURL Then
            Me.txtIP.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtIP Then
            ' The IP lookup button is skipped while it is disabled, which happens whenever the
            ' Server-URL is blank.
            If Me.cmdIPAnhandURLErmitteln.Enabled Then
                Me.cmdIPAnhandURLErmitteln.SetFocus()
            Else
                Me.txtPort.SetFocus()
            End If
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmdIPAnhandURLErmitteln Then
            Me.txtPort.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtPort Then
            Me.cmbKorrektursignal.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmbKorrektursignal Then
            ' OK and Abbrechen are ordinary buttons, so they get Focus(), while detail view items
            ' get SetFocus().
            Me.cmdOK.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Mirrors nächstes_Control in reverse. It applies the same skips for a hidden Port and a
    ''' disabled IP lookup button.
    ''' </summary>
    Private Sub vorheriges_Control()
        If Me.cmdOK.Focused Then
            Me.cmbKorrektursignal.SetFocus()
        ElseIf Me.cmdAbbrechen.Focused Then
            Me.cmdOK.Focus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtProfilname Then
            Me.cmdAbbrechen.Focus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmbProfilart Then
            Me.txtProfilname.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtBenutzername Then
            Me.cmbProfilart.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtKennwort Then
            Me.txtBenutzername.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtMountPoint Then
            Me.txtKennwort.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmdMountPoint_Abfrage Then
            Me.txtMountPoint.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtServerURL Then
            Me.cmdMountPoint_Abfrage.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtIP Then
            Me.txtServerURL.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmdIPAnhandURLErmitteln Then
            Me.txtIP.SetFocus()
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.txtPort Then
            If Me.cmdIPAnhandURLErmitteln.Enabled Then
                Me.cmdIPAnhandURLErmitteln.SetFocus()
            Else
                Me.txtIP.SetFocus()
            End If
        ElseIf Me.DetailView_MideVo1.SelectedItem Is Me.cmbKorrektursignal Then
            ' Port is hidden for every non-internet type, so the backward step goes to
            ' Benutzername, the only visible field before this one.
            If Me.txtPort.Visible Then
                Me.txtPort.SetFocus()
            Else
                Me.txtBenutzername.SetFocus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set by Einstellung_geändert. Nothing in this class clears it, so resetting it is left to the
    ''' caller.
    ''' </summary>
    Private _dirty As Boolean
    Public Property Dirty() As Boolean
        Get
            Return _dirty
        End Get
        Set(value As Boolean)
            _dirty = value
        End Set
    End Property

    ''' <summary>
    ''' cmbProfilart is not in this Handles list, so changing only the profile type does not set
    ''' Dirty.
    ''' </summary>
    Private Sub Einstellung_geändert(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtProfilname.Changed, txtBenutzername.Changed, txtKennwort.Changed, txtMountPoint.Changed, txtIP.Changed, txtPort.Changed, cmbKorrektursignal.Changed, txtServerURL.Changed
        Me.Dirty = True
    End Sub

    Private Sub cmdMountPoint_Abfrage_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdMountPoint_Abfrage.Clicked
        ' The mountpoint query needs at least the IP address and the port.
        If Me.txtIP.Text.Trim = "" OrElse Me.txtPort.Text.Trim = "" Then
            Messagebox_mit_Standardbuttons_anzeigen("Für die Abfrage der verfügbaren Mountpoints müssen zumindest IP-Adresse und Portnummer eingetragen sein!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' The control is disabled and repainted during the query, then re-enabled afterwards.
        Me.Enabled = False
        Application.DoEvents()

        Dim result As Boolean
        ' result is set by the query and picks the message shown when no mountpoints come back
        ' (see below).
        Dim L = myfrmParameter.Mountpointliste_abfragen(result)

        Me.Enabled = True
        Application.DoEvents()

        If L.Count > 0 Then
            'alles okay
            Dim arr(L.Count - 1) As String
            For i As Integer = 0 To L.Count - 1
                arr(i) = L(i)
            Next

            Try
                Dim s = Auswahlhilfe_anzeigen(L, "Mountpoint wählen", Me.txtMountPoint.Text, Nothing)
                ' An empty return from the picker keeps the current mountpoint.
                If s <> String.Empty Then Me.txtMountPoint.Text = s
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Mountpointauswahl!")
            End Try
        Else
            ' An empty list with result True means the query ran but found nothing. With result
            ' False, the current antenna does not support the query.
            If result Then
                Messagebox_mit_Standardbuttons_anzeigen("Die verfügbaren Mountpoints konnten nicht ermittelt werden!" & Environment.NewLine & Environment.NewLine & _
                                                        "Bitte überprüfen Sie die Verbindungseinstellungen und stoßen die Abfrage ggf. erneut an.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Messagebox_mit_Standardbuttons_anzeigen("Die verfügbaren Mountpoints können bei der eingestellten Antenne aktuell noch nicht abgefragt werden.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            End If
        End If

        ' Focus returns to the query item whatever the outcome.
        Me.DetailView_MideVo1.SelectedItem = Me.cmdMountPoint_Abfrage
        Me.DetailView_MideVo1.Focus()
        Me.cmdMountPoint_Abfrage.SetFocus()
    End Sub


    ''' <summary>
    ''' Only type index 0 shows the internet fields. User name and Korrektursignal stay visible for
    ''' every type, which the navigation methods depend on.
    ''' </summary>
    Private Sub cmbProfilart_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbProfilart.Changed
        Me.txtServerURL.Visible = (Me.cmbProfilart.SelectedIndex = 0)
        Me.txtIP.Visible = (Me.cmbProfilart.SelectedIndex = 0)
        Me.cmdIPAnhandURLErmitteln.Visible = (Me.cmbProfilart.SelectedIndex = 0)
        Me.txtKennwort.Visible = (Me.cmbProfilart.SelectedIndex = 0)
        Me.txtMountPoint.Visible = (Me.cmbProfilart.SelectedIndex = 0)
        Me.cmdMountPoint_Abfrage.Visible = (Me.cmbProfilart.SelectedIndex = 0)
        Me.txtPort.Visible = (Me.cmbProfilart.SelectedIndex = 0)
    End Sub

    Private Sub txtServerURL_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtServerURL.Changed
        ' Enables the lookup only when the URL has non-whitespace text. The navigation methods
        ' check this Enabled state as well.
        Me.cmdIPAnhandURLErmitteln.Enabled = Not String.IsNullOrWhiteSpace(Me.txtServerURL.Text)
    End Sub
    ''' <summary>
    ''' Async Sub: the UI stays disabled while the DNS lookup is awaited, and the Finally block
    ''' re-enables it on every path.
    ''' </summary>
    Private Async Sub cmdIPAnhandURLErmitteln_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdIPAnhandURLErmitteln.Clicked
        Try
            Me.Enabled = False
            Application.DoEvents()

            Dim IP_Adressen() As Net.IPAddress = Await Net.Dns.GetHostAddressesAsync(Me.txtServerURL.Text)
            ' With one address it is taken directly. With several, the user picks one from a list.
            If IP_Adressen.Any Then
                If IP_Adressen.Count = 1 Then
                    Me.txtIP.Text = IP_Adressen.First.ToString

                    ' The new IP is copied into every profile in the shared list with the same
                    ' Server-URL, compared trimmed and case-insensitively. That can include the
                    ' stored copy of the profile being edited.
                    For Each rp In Me._RTK_Profile
                        If Not String.IsNullOrWhiteSpace(rp.Server_URL) AndAlso rp.Server_URL.ToLower.Trim = Me.txtServerURL.Text.ToLower.Trim Then
                            rp.IP_Adresse = Me.txtIP.Text
                        End If
                    Next

                    Messagebox_mit_Standardbuttons_anzeigen("Die IP-Adresse " & Me.txtIP.Text & " wurde erfolgreich übernommen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    Try
                        Dim ipadressliste As New List(Of String)
                        For Each ip In IP_Adressen
                            ipadressliste.Add(ip.ToString)
                        Next

                        ' In this multi-address branch, the chosen address goes only into this
                        ' dialog's IP field; the other profiles are not updated. An empty choice
                        ' keeps the old IP.
                        Dim s = Auswahlhilfe_anzeigen(ipadressliste, "IP-Adresse wählen", Me.txtIP.Text, Nothing)
                        If s <> String.Empty Then Me.txtIP.Text = s
                    Catch ex As Exception
                        Fehlerdialog(ex, "Fehler bei der Auflistung bzw. Auswahl der IP-Adressen!")
                    End Try
                End If
            Else
                ' An empty result is thrown as an error so that the Catch block gives it the same
                ' message and log entry as a failed lookup.
                Throw New Exception
            End If
        Catch ex As Exception
            Messagebox_mit_Standardbuttons_anzeigen("Es konnten keine IP-Adressen zu Server-URL '" & Me.txtServerURL.Text & "' abgerufen werden:" & Environment.NewLine & Environment.NewLine & _
                                                    "Bitte stellen Sie sicher, dass die Server-URL korrekt eingegeben wurde und eine Internetverbindung besteht." & Environment.NewLine & Environment.NewLine & _
                                                    "Alternativ geben Sie die IP-Adresse bitte per Hand ein.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            ' The error is also written to the log file, after the user has seen the message.
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Ermittlung der IP-Adresse zur Server-URL '" & Me.txtServerURL.Text & "'!", False)
        Finally
            Me.Enabled = True
            Application.DoEvents()

            ' After the lookup, focus goes to the mountpoint query item, as it does at the end of
            ' the mountpoint query.
            Me.DetailView_MideVo1.SelectedItem = Me.cmdMountPoint_Abfrage
            Me.DetailView_MideVo1.Focus()
            Me.cmdMountPoint_Abfrage.SetFocus()
        End Try
    End Sub

End Class
