''' <summary>
''' Hosts a panel for general GNSS measurement settings in which each public property reads or
''' writes one item of DetailView_MideVo1 directly, so apart from the Elevationswinkel_anzeigen flag
''' no separate copy of the settings is kept. The constructor adapts the layout for portrait
''' screens, scales the panel and fills the mivimextion list, so Mivimextionssatz can only be set
''' after construction. Key events arrive only through the public KeyDown and KeyPress, which drive
''' a fixed focus cycle over the items and both buttons and map F10 and Escape onto OK and Cancel.
''' The buttons only record a DialogResult for the host to read, and any Changed event sets Dirty.
''' </summary>
Public Class ctrlGNSS_allgemeine_Einstellungen
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Ist_Hochformat_Bildschirm() Then
            ' Portrait screens are 40 px narrower (240 instead of 280), so both buttons move 40 px
            ' to the left. The mivimextion row is 45 + 195 = 240 px wide.
            Me.Size = New Size(240, 230)
            cmdOK.Left -= 40
            cmdAbbrechen.Left -= 40
            txtMessung_auto_beenden_Epochen.Label = "  E. beenden"
            Item16.Text = "E. beenden"
            cmdMivimextionssatz_Info.ItemWidth = 45
            cmbMivimextionssatz.ItemWidth = 195

        End If
        ' Runs after the portrait adjustments, so it is given the already reduced size and shifted
        ' buttons.
        Skalieren(Me, 0, 0)
        ' The list is filled here, before any caller can set Mivimextionssatz.
        Mivimextionssätze_auflisten(cmbMivimextionssatz)
    End Sub

    ''' <summary>
    ''' Anzeige des Höhenwinkels als Einstellung.
    ''' </summary>
    Private _Elevationswinkel_anzeigen As Boolean = True
    ''' <summary>
    ''' Setting this also shows or hides txtElevationswinkel together with Item10; nächstes_Control
    ''' and vorheriges_Control test txtElevationswinkel.Visible and skip the item while it is
    ''' hidden.
    ''' </summary>
    Public Property Elevationswinkel_anzeigen As Boolean
        Get
            Return _Elevationswinkel_anzeigen
        End Get
        Set(value As Boolean)
            _Elevationswinkel_anzeigen = value
            txtElevationswinkel.Visible = value
            Item10.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Holds an index into the entries of cmbKQ, not a value, so its meaning depends on the order
    ''' of those entries; DOP_prüfen works the same way with cmbDOP.
    ''' </summary>
    Public Property KQ_prüfen As Integer
        Get
            Return cmbKQ.SelectedIndex
        End Get
        Set(value As Integer)
            cmbKQ.SelectedIndex = value
        End Set
    End Property
    Public Property DOP_prüfen As Integer
        Get
            Return cmbDOP.SelectedIndex
        End Get
        Set(value As Integer)
            cmbDOP.SelectedIndex = value
        End Set
    End Property
    Public Property KQ_Grenzwert As Double
        Get
            Return txtKQ.Value
        End Get
        Set(value As Double)
            txtKQ.Value = value
        End Set
    End Property
    Public Property DOP_Grenzwert As Double
        Get
            Return txtDOP.Value
        End Get
        Set(value As Double)
            txtDOP.Value = value
        End Set
    End Property

    Public Property Epochen_Grenzwert As Double
        Get
            Return txtAbweichungEpochen.Value
        End Get
        Set(value As Double)
            txtAbweichungEpochen.Value = value
        End Set
    End Property

    Public Property Elevationswinkel As Integer
        Get
            Return txtElevationswinkel.Value
        End Get
        Set(value As Integer)
            txtElevationswinkel.Value = value
        End Set
    End Property
    Public Property Höhenoffset As Double
        Get
            Return txtHöhenoffset.Value
        End Get
        Set(value As Double)
            txtHöhenoffset.Value = value
        End Set
    End Property
    Public Property Messung_automatisch_beenden As Boolean
        Get
            Return chkMessung_auto_beenden.Checked
        End Get
        Set(value As Boolean)
            chkMessung_auto_beenden.Checked = value
        End Set
    End Property
    Public Property Messung_automatisch_beenden_Epochen As Integer
        Get
            Return txtMessung_auto_beenden_Epochen.Value
        End Get
        Set(value As Integer)
            txtMessung_auto_beenden_Epochen.Value = value
        End Set
    End Property

    Public Property Mivimextionssatz As String
        Get
            ' With fewer than two entries the list is treated as having no mivimextion set. The
            ' entry Text_kein_Mivimextionssatz also maps to an empty string.
            If cmbMivimextionssatz.Items.Length > 1 Then
                If cmbMivimextionssatz.Text <> Text_kein_Mivimextionssatz Then
                    Return cmbMivimextionssatz.Text
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            ' Any value that Combobox_FindeWert does not find, including an empty string, selects
            ' the first entry instead. That entry reads back as an empty string only if its text
            ' is Text_kein_Mivimextionssatz or the list has a single entry.
            If Not Combobox_FindeWert(cmbMivimextionssatz, value) Then
                cmbMivimextionssatz.SelectedIndex = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stays None until OK or Cancel is pressed, and nothing here resets it, so a reused instance
    ''' keeps its previous result.
    ''' </summary>
    Private _DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
    Public ReadOnly Property DialogResult As System.Windows.Forms.DialogResult
        Get
            Return _DialogResult
        End Get
    End Property

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' DetailView_MideVo1 is updated before OK is recorded, so a host that reacts to OK reads
        ' the properties after that update.
        DetailView_MideVo1.UpdateControl()
        _DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        _DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Public Sub KeyDown(sender As Object, ByRef e As System.Windows.Forms.KeyEventArgs)
        ' A key that Bereinige_Keycode maps to TAB is turned into a real Tab through SendKeys,
        ' with "+" prefixed when Shift is held. The test against Keys.Tab stops a real Tab from
        ' being re-sent again and again.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            Exit Sub
        End If
        ' F10 acts as OK only while cmdOK is enabled.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Enabled Then
                Call cmdOK_Click(cmdOK, New EventArgs)
            End If

        Else
            ' Down or Tab moves forward, except when the focused detail view has an open combobox:
            ' then Down is left to the list, e.g. to step through its entries, and the empty Then
            ' branch does nothing.
            If (e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift)) Then
                If DetailView_MideVo1.Focused AndAlso e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView_MideVo1) AndAlso DirectCast(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                Else
                    nächstes_Control()
                    e.Handled = True
                End If

            End If
            ' Mirrors the forward case for Up and Shift+Tab.
            If (e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift)) Then
                If DetailView_MideVo1.Focused AndAlso e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView_MideVo1) AndAlso DirectCast(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                Else
                    vorheriges_Control()
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Public Sub KeyPress(sender As Object, ByRef e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape cancels; the later checks still run but cannot match an Escape character.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Call cmdAbbrechen_Click(Nothing, New EventArgs())
        End If
        ' Enter on a closed combobox is left unhandled for the combobox. On any other item, or on
        ' an open combobox, it is consumed and focus moves on.
        If e.KeyChar = Chr(Keys.Enter) AndAlso DetailView_MideVo1.Focused Then
            If Detailview_Combobox_selektiert(DetailView_MideVo1) AndAlso Not DirectCast(DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
            Else
                e.Handled = True
                nächstes_Control()
            End If

        End If
        ' Where the culture uses a comma as decimal separator, a typed point is replaced, so
        ' typing 1.5 enters 1,5.
        If e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            e.Handled = True
            Funktionen.SendKeys(",")
        End If
    End Sub
    ''' <summary>
    ''' Cycles cmbKQ, txtKQ, cmbDOP, txtDOP, txtAbweichungEpochen, txtElevationswinkel,
    ''' txtHöhenoffset, chkMessung_auto_beenden, txtMessung_auto_beenden_Epochen,
    ''' cmbMivimextionssatz, OK, Abbrechen and back to cmbKQ. Button focus is checked first, so the
    ''' SelectedItem branches decide only when neither button has focus. If nothing matches, focus
    ''' stays put while KeyDown still marks the key handled.
    ''' </summary>
    Private Sub nächstes_Control()
        If cmdOK.Focused Then
            cmdAbbrechen.Focus()
        ElseIf cmdAbbrechen.Focused Then
            cmbKQ.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is cmbKQ Then
            txtKQ.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtKQ Then
            cmbDOP.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is cmbDOP Then
            txtDOP.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtDOP Then
            txtAbweichungEpochen.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtAbweichungEpochen Then
            ' Skips the elevation angle while it is hidden.
            If txtElevationswinkel.Visible = True Then
                txtElevationswinkel.SetFocus()
            Else
                txtHöhenoffset.SetFocus()
            End If
        ElseIf DetailView_MideVo1.SelectedItem Is txtElevationswinkel Then
            txtHöhenoffset.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtHöhenoffset Then
            chkMessung_auto_beenden.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is chkMessung_auto_beenden Then
            txtMessung_auto_beenden_Epochen.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtMessung_auto_beenden_Epochen Then
            cmbMivimextionssatz.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is cmbMivimextionssatz Then
            cmdOK.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Walks the same cycle as nächstes_Control in reverse; from cmbKQ it goes to Abbrechen.
    ''' </summary>
    Private Sub vorheriges_Control()
        If cmdOK.Focused Then
            cmbMivimextionssatz.SetFocus()
        ElseIf cmdAbbrechen.Focused Then
            cmdOK.Focus()
        ElseIf DetailView_MideVo1.SelectedItem Is cmbKQ Then
            cmdAbbrechen.Focus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtKQ Then
            cmbKQ.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is cmbDOP Then
            txtKQ.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtDOP Then
            cmbDOP.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtAbweichungEpochen Then
            txtDOP.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtElevationswinkel Then
            txtAbweichungEpochen.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtHöhenoffset Then
            ' Skips the hidden elevation angle going backwards.
            If txtElevationswinkel.Visible = True Then
                txtElevationswinkel.SetFocus()
            Else
                txtAbweichungEpochen.SetFocus()
            End If
        ElseIf DetailView_MideVo1.SelectedItem Is chkMessung_auto_beenden Then
            txtHöhenoffset.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is txtMessung_auto_beenden_Epochen Then
            chkMessung_auto_beenden.SetFocus()
        ElseIf DetailView_MideVo1.SelectedItem Is cmbMivimextionssatz Then
            txtMessung_auto_beenden_Epochen.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Only ever set to True inside the control; clearing it, e.g. after loading values through the
    ''' properties, is left to the caller.
    ''' </summary>
    Private _dirty As Boolean
    Public Property Dirty As Boolean
        Get
            Return _dirty
        End Get
        Set(value As Boolean)
            _dirty = value
        End Set
    End Property

    ''' <summary>
    ''' cmdMivimextionssatz_Info is not among these events, so showing the info leaves Dirty
    ''' unchanged.
    ''' </summary>
    Private Sub Einstellung_geändert(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbMivimextionssatz.Changed, txtElevationswinkel.Changed, _
        chkMessung_auto_beenden.Changed, cmbKQ.Changed, txtKQ.Changed, cmbDOP.Changed, txtDOP.Changed, txtAbweichungEpochen.Changed, txtHöhenoffset.Changed, txtMessung_auto_beenden_Epochen.Changed, cmbMivimextionssatz.Changed
        Me.Dirty = True
    End Sub

    Private Sub cmdMivimextionssatz_Info_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdMivimextionssatz_Info.Clicked
        ' Passes the getter result, so an empty string is passed when no mivimextion set is
        ' chosen; focus then returns to the combobox.
        Mivimextionssatz_Info_anzeigen(Mivimextionssatz)
        cmbMivimextionssatz.SetFocus()

    End Sub
End Class
