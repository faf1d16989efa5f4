''' <summary>
''' Edits one mobile-internet access profile (profile name, APN, PIN, user name, password) inside a
''' user control and reports the outcome through its own DialogResult property instead of closing a
''' form. The host must call Init with the full profile list and the index being edited before OK is
''' pressed, because validation walks that list to reject duplicate names. Keyboard handling is
''' exposed as public KeyDown and KeyPress methods with ByRef event args, so a host forwards
''' keystrokes to them. They move focus through a fixed cycle of the five items and two buttons,
''' trigger OK or cancel, and open an on-screen keyboard. Any item change sets Dirty.
''' </summary>
Public Class ctrlGNSS_Internetzugang
    Public Sub New()
        InitializeComponent()
        ' Portrait layout shifts each button 80 left and 80 down, e.g. a button at (160, 200) ends
        ' at (80, 280), and narrows every label to 80 so the items fit the 240-wide control.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            Me.Size = New System.Drawing.Size(240, 320)
            cmdOK.Location = New System.Drawing.Point(cmdOK.Location.X - 80, cmdOK.Location.Y + 80)
            cmdAbbrechen.Location = New System.Drawing.Point(cmdAbbrechen.Location.X - 80, cmdAbbrechen.Location.Y + 80)
            txtProfilname.LabelWidth = 80
            txtAPN.LabelWidth = 80
            txtPIN.LabelWidth = 80
            ' The shorter label text fits the narrowed 80-wide label.
            txtBenutzername.Label = "Benutzer:"
            txtBenutzername.LabelWidth = 80
            txtKennwort.LabelWidth = 80
        End If
        ' Scaling runs after the portrait adjustments, so those fixed offsets and widths are
        ' scaled as well.
        Funktionen.Skalieren(Me, 0, 0)
    End Sub

    ''' <summary>
    ''' Holds the caller's list reference, not a copy, so validation sees the list as it is when OK
    ''' is pressed.
    ''' </summary>
    Private _Internetprofile As List(Of NorbeTia.GNSS.Internetprofil)
    ''' <summary>
    ''' The default -1 matches no loop index, so a new profile is checked against every existing
    ''' entry.
    ''' </summary>
    Private _Internetprofil_Bearbeiten_Index As Integer = -1
    Public Sub Init(ByVal Internetprofile As List(Of NorbeTia.GNSS.Internetprofil), ByVal Bearbeiten_Index As Integer)
        _Internetprofile = Internetprofile
        _Internetprofil_Bearbeiten_Index = Bearbeiten_Index
    End Sub

    ''' <summary>
    ''' This property and the four after it read and write the item text unchanged, without
    ''' trimming; only validation trims.
    ''' </summary>
    Public Property Profilname() As String
        Get
            Return txtProfilname.Text
        End Get
        Set(ByVal value As String)
            txtProfilname.Text = value
        End Set
    End Property

    Public Property APN() As String
        Get
            Return txtAPN.Text
        End Get
        Set(ByVal value As String)
            txtAPN.Text = value
        End Set
    End Property

    Public Property PIN() As String
        Get
            Return txtPIN.Text
        End Get
        Set(ByVal value As String)
            txtPIN.Text = value
        End Set
    End Property

    Public Property Benutzername() As String
        Get
            Return txtBenutzername.Text
        End Get
        Set(ByVal value As String)
            txtBenutzername.Text = value
        End Set
    End Property

    Public Property Kennwort() As String
        Get
            Return txtKennwort.Text
        End Get
        Set(ByVal value As String)
            txtKennwort.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as None and changes only on a successful OK or on cancel, so a host can poll it to
    ''' learn when the user has finished; a failed validation leaves the previous value.
    ''' </summary>
    Private _DialogResult As DialogResult = DialogResult.None
    Public ReadOnly Property DialogResult() As DialogResult
        Get
            Return _DialogResult
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Runs before Eingaben_prüfen reads the item texts.
        DetailView_MideVo1.UpdateControl()
        If Eingaben_prüfen() Then
            _DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub cmdAbbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        _DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, focuses the
    ''' offending item and returns False. Only the name and APN are required; PIN, user name and
    ''' password are never checked.
    ''' </summary>
    Private Function Eingaben_prüfen() As Boolean
        'Profilname prüfen
        If txtProfilname.Text.Trim = "" Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie einen Profilnamen ein!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            txtProfilname.SetFocus()
            Return False
        Else
            For i As Integer = 0 To _Internetprofile.Count - 1
                ' Skipping the edited profile's own index lets it be saved again under its
                ' unchanged name.
                If i <> _Internetprofil_Bearbeiten_Index Then
                    ' The comparison trims and ignores case, so " Web " clashes with an existing
                    ' "web".
                    If _Internetprofile(i).Profilname.Trim.ToLower() = txtProfilname.Text.Trim.ToLower() Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Es ist bereits ein Profil mit dem gleichen Namen vorhanden." & Environment.NewLine & Environment.NewLine & _
                                                             "Bitte vergeben Sie einen anderen Profilnamen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        txtProfilname.SetFocus()
                        Return False
                    End If
                End If
            Next
        End If

        'APN prüfen
        If txtAPN.Text.Trim = "" Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie den APN (Zugangspunkt) ein!" & Environment.NewLine & Environment.NewLine & _
                                                 "Beispiel: web.vodafone.de", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            txtAPN.SetFocus()
            Return False
        End If

        Return True
    End Function

    Public Sub KeyDown(ByVal sender As Object, ByRef e As System.Windows.Forms.KeyEventArgs)
        ' A key that Bereinige_Keycode maps to the TAB function but is not the physical Tab key is
        ' replayed as a real Tab, keeping Shift as "+". The physical Tab falls through to the Else
        ' branch and is handled by the focus cycle.
        If e.KeyCode <> Keys.Tab AndAlso If(Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_TAB, True, False) Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
            Exit Sub
        ElseIf If(Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10, True, False) Then
            e.Handled = True
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New System.EventArgs)
                Exit Sub
            End If
        Else
            ' AndAlso binds tighter than OrElse, so this reads Down or (Tab without Shift). Down
            ' on an open combobox exits early, leaving the key to the drop-down list.
            If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Tab AndAlso Not e.Shift Then
                With DetailView_MideVo1
                    If .Focused Then
                        If e.KeyCode = Keys.Down Then
                            If Funktionen.Detailview_Combobox_selektiert(DetailView_MideVo1) Then
                                With CType(.SelectedItem, ItemCombobox_MideVo)
                                    If .DroppedDown Then Exit Sub
                                End With
                            End If
                        End If
                    End If
                End With
                nächstes_Control()
                e.Handled = True
            End If
            ' Mirror of the block above: Up or Shift+Tab steps backwards unless an open combobox
            ' should take Up.
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Tab AndAlso e.Shift Then
                With DetailView_MideVo1
                    If .Focused Then
                        If e.KeyCode = Keys.Up Then
                            If Funktionen.Detailview_Combobox_selektiert(DetailView_MideVo1) Then
                                With CType(.SelectedItem, ItemCombobox_MideVo)
                                    If .DroppedDown Then Exit Sub
                                End With
                            End If
                        End If
                    End If
                End With
                vorheriges_Control()
                e.Handled = True
            End If
            ' F12 opens the on-screen keyboard only for the four text items; the PIN item is
            ' excluded here, and its keystrokes are routed to the PIN handler in KeyPress instead.
            If If(Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F12, True, False) Then
                e.Handled = True
                Dim Auswahl As Renvaren.Controls.DetailView.Item = DetailView_MideVo1.SelectedItem
                If Auswahl Is txtProfilname OrElse Auswahl Is txtAPN OrElse Auswahl Is txtBenutzername OrElse Auswahl Is txtKennwort Then
                    With CType(Auswahl, ItemTextBox_MideVo)
                        .Text = CStr(Funktionen.Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, .Text, False, 0, "{0}", False, False, False, False))
                    End With
                End If
            End If
        End If
    End Sub
    Public Sub KeyPress(ByVal sender As Object, ByRef e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape cancels like the Abbrechen button, but processing continues to the checks below.
        If e.KeyChar = Chr(27) Then
            'Escape
            e.Handled = True
            cmdAbbrechen_Click(Nothing, New System.EventArgs)
        End If

        ' Enter advances to the next item, except on a combobox whose list is closed: then the sub
        ' exits with the key unhandled and skips the PIN step.
        If e.KeyChar = Chr(13) AndAlso DetailView_MideVo1.Focused Then
            'Enter
            If Funktionen.Detailview_Combobox_selektiert(DetailView_MideVo1) Then
                With CType(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo)
                    If Not .DroppedDown Then Exit Sub
                End With
            End If
            e.Handled = True
            nächstes_Control()
        End If

        ' Keystrokes in the PIN item go through the shared PIN input routine, which receives
        ' e.Handled so it can decide whether the character is accepted.
        If DetailView_MideVo1.SelectedItem Is txtPIN Then
            Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView_MideVo1.SelectedItem, e.Handled, False, False, False, 1)
        End If
    End Sub
    ''' <summary>
    ''' Forward cycle: Profilname, APN, PIN, Benutzer, Kennwort, OK, Abbrechen, then back to
    ''' Profilname. The buttons are tested first so that, while a button holds focus, whatever item
    ''' the detail view still has selected does not decide the next step. If nothing matches, focus
    ''' stays where it is.
    ''' </summary>
    Private Sub nächstes_Control()
        If cmdOK.Focused Then
            cmdAbbrechen.Focus()
        ElseIf cmdAbbrechen.Focused Then
            txtProfilname.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtProfilname Then
            txtAPN.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtAPN Then
            txtPIN.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtPIN Then
            txtBenutzername.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtBenutzername Then
            txtKennwort.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtKennwort Then
            cmdOK.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverse of the cycle in nächstes_Control, with the buttons likewise tested before the items.
    ''' </summary>
    Private Sub vorheriges_Control()
        If cmdOK.Focused Then
            txtKennwort.SetFocus()
        ElseIf cmdAbbrechen.Focused Then
            cmdOK.Focus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtProfilname Then
            ' Going back from the first item wraps around to Abbrechen.
            cmdAbbrechen.Focus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtAPN Then
            txtProfilname.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtPIN Then
            txtAPN.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtBenutzername Then
            txtPIN.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtKennwort Then
            txtBenutzername.SetFocus()
        End If
    End Sub


    ''' <summary>
    ''' Nothing in this control ever clears the flag; only the host can reset it through the setter.
    ''' </summary>
    Private _dirty As Boolean
    Public Property Dirty() As Boolean
        Get
            Return _dirty
        End Get
        Set(ByVal value As Boolean)
            _dirty = value
        End Set
    End Property

    ''' <summary>
    ''' Shared handler for the Changed events of all five items, so any edit marks the profile as
    ''' modified.
    ''' </summary>
    Private Sub Einstellung_geändert(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPIN.Changed, txtProfilname.Changed, txtKennwort.Changed, txtBenutzername.Changed, txtAPN.Changed
        Dirty = True
    End Sub

End Class
