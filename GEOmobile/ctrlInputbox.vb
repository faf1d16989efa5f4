' Collects one text value under a title and reports the outcome through the public DialogResult
' field instead of closing itself. The value comes from one of three editors: a plain text box, a
' captioned text box, or a combo box of preset values. Whichever editor is visible copies its text
' into TextBox1. TextBox1 is then the single source for Text_eingegeben, the mandatory check and
' the numeric check. The caller constructs the control, calls Start to activate the main window
' and place focus and caret, then watches DialogResult change from None to OK or Cancel.
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports Renvaren.Controls.DetailView

Public Class ctrlInputbox
   ''' <summary>
   ''' Stays None until OK passes validation or Cancel is chosen, so the caller must check it to
   ''' learn that input has finished.
   ''' </summary>
   Public DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None

   Private _Pflichteingabe As Boolean
   ''' <summary>
   ''' Applied in Start only when strictly between 0 and the text length, so it moves the caret
   ''' instead of keeping the whole text selected.
   ''' </summary>
   Private _SelectionStart As Integer
   Private _numerischeEingabe As Boolean

   ''' <summary>
   ''' Works for all three editor modes because TextBox2 and cmbAuswahl copy their text into
   ''' TextBox1 on every change.
   ''' </summary>
   Public ReadOnly Property Text_eingegeben As String
      Get
         Return TextBox1.Text
      End Get
   End Property

   Sub New(ByVal Titel As String,
           ByVal Pflichteingabe As Boolean,
           Optional Text_Vorbelegung As String = "",
           Optional ByVal Feld_Beschriftung As String = "",
           Optional ByVal Combobox_Werte As List(Of String) = Nothing,
           Optional SelectionStart As Integer = 0,
           Optional ByVal numerischeEingabe As Boolean = False)

      ' Dieser Code ist für den Designer erforderlich.
      InitializeComponent()

      ' In portrait the layout is narrowed by 40 pixels before Skalieren runs, so the scaling
      ' works on the reduced sizes.
      If Funktionen.ist_Hochformat_Bildschirm() Then
         Me.Size = New Size(240, 80)
         lbTitel.Width -= 40
         cmdOK.Left -= 40
         cmdAbbrechen.Left -= 40
         TextBox1.Width -= 40
         TextBox2.Width -= 40
      End If
      Funktionen.Skalieren(Me, 0, 0)
      ' The combo font size is divided by Skalierungsfaktor_Y, so a factor of 2 turns a 10 pt font
      ' into 5 pt.
      cmbAuswahl.Font = New Font(cmbAuswahl.Font.Name,
                                 CType(cmbAuswahl.Font.Size / Skalierungsfaktor_Y, Single),
                                 cmbAuswahl.Font.Style)

      _Pflichteingabe = Pflichteingabe
      _SelectionStart = SelectionStart
      _numerischeEingabe = numerischeEingabe
      lbTitel.Text = Titel
      TextBox1.Text = Text_Vorbelegung
      TextBox2.Text = Text_Vorbelegung
      ' OK starts disabled only for mandatory input with a blank prefill; a prefill of "  " trims
      ' to empty and disables it.
      cmdOK.Enabled = Not _Pflichteingabe OrElse TextBox1.Text.Trim <> ""

      ' Without a caption TextBox1 stays visible and the title labels the on-screen keyboard; with
      ' a caption TextBox2 replaces it.
      If Feld_Beschriftung.Trim = "" Then
         itmBeschreibung.Text = ""
         TextBox1.Beschreibung_OnScreen_Tastatur = Titel
      Else
         itmBeschreibung.Text = Feld_Beschriftung
         TextBox2.Visible = True
         TextBox1.Visible = False
         TextBox2.Beschreibung_OnScreen_Tastatur = Feld_Beschriftung
      End If

      ' The combo takes the position and size of whichever text box would have shown, and both
      ' text boxes are hidden.
      If Combobox_Werte IsNot Nothing Then
         If Feld_Beschriftung.Trim = "" Then
            cmbAuswahl.Location = TextBox1.Location
            cmbAuswahl.Size = TextBox1.Size
         Else
            cmbAuswahl.Location = TextBox2.Location
            cmbAuswahl.Size = TextBox2.Size
         End If
         TextBox1.Visible = False
         TextBox2.Visible = False
         For Each Wert In Combobox_Werte
            cmbAuswahl.Items.Add(Wert)
         Next
         ' Setting the combo text raises cmbAuswahl_TextChanged, which copies the prefill into
         ' TextBox1 again.
         cmbAuswahl.Text = Text_Vorbelegung
         cmbAuswahl.Visible = True
      End If
   End Sub

   Public Sub Start()

      Funktionen.Aktiviere_MDI_Hauptfenster_x86()

      If TextBox2.Visible Then
         TextBox2.Focus()
         TextBox2.SelectAll()
         ' With text "12345" and a SelectionStart of 2 the caret lands after "12"; a value of 0 or
         ' 5 leaves the full selection.
         If _SelectionStart > 0 AndAlso _SelectionStart < TextBox2.Text.Length Then
            TextBox2.SelectionStart = _SelectionStart
         End If
      ElseIf cmbAuswahl.Visible Then
         cmbAuswahl.Focus()
         cmbAuswahl.SelectAll()
         If _SelectionStart > 0 AndAlso _SelectionStart < cmbAuswahl.Text.Length Then
            cmbAuswahl.SelectionStart = _SelectionStart
         End If
      Else
         TextBox1.Focus()
         TextBox1.SelectAll()
         If _SelectionStart > 0 AndAlso _SelectionStart < TextBox1.Text.Length Then
            TextBox1.SelectionStart = _SelectionStart
         End If
      End If
   End Sub

   ''' <summary>
   ''' Down moves to OK, or to Cancel while OK is disabled; Up wraps round to Cancel.
   ''' </summary>
   Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
      TextBox1.KeyDown, TextBox2.KeyDown

      If e.KeyCode = System.Windows.Forms.Keys.Down Then
         If cmdOK.Enabled Then
            cmdOK.Focus()
         Else
            cmdAbbrechen.Focus()
         End If
      ElseIf e.KeyCode = System.Windows.Forms.Keys.Up Then
         cmdAbbrechen.Focus()
      End If
   End Sub

   ''' <summary>
   ''' Together with the editor handlers this forms a cycle: editor, OK, Cancel, then back to the
   ''' editor.
   ''' </summary>
   Private Sub cmdOK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdOK.KeyDown
      If e.KeyCode = System.Windows.Forms.Keys.Down Then
         cmdAbbrechen.Focus()
      ElseIf e.KeyCode = System.Windows.Forms.Keys.Up Then
         If TextBox1.Visible Then
            TextBox1.Focus()
         ElseIf cmbAuswahl.Visible Then
            cmbAuswahl.Focus()
         Else
            TextBox2.Focus()
         End If
      End If
   End Sub

   Private Sub cmdAbbrechen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
      cmdAbbrechen.KeyDown

      If e.KeyCode = System.Windows.Forms.Keys.Down Then
         If TextBox1.Visible Then
            TextBox1.Focus()
         ElseIf cmbAuswahl.Visible Then
            cmbAuswahl.Focus()
         Else
            TextBox2.Focus()
         End If
      ElseIf e.KeyCode = System.Windows.Forms.Keys.Up Then
         ' Up from Cancel skips a disabled OK and goes straight to the visible editor.
         If cmdOK.Enabled Then
            cmdOK.Focus()
         ElseIf TextBox1.Visible Then
            TextBox1.Focus()
         ElseIf cmbAuswahl.Visible Then
            cmbAuswahl.Focus()
         Else
            TextBox2.Focus()
         End If
      End If
   End Sub

   ''' <summary>
   ''' Escape cancels. Enter confirms unless Cancel has focus. Marking the key as handled keeps the
   ''' character out of the editor.
   ''' </summary>
   Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
      TextBox1.KeyPress, TextBox2.KeyPress, cmdOK.KeyPress, cmdAbbrechen.KeyPress, cmbAuswahl.KeyPress

      If e.KeyChar = Chr(27) Then
         e.Handled = True
         cmdAbbrechen_Click(Nothing, Nothing)
      End If
      If e.KeyChar = Chr(13) Then
         e.Handled = True
         If cmdAbbrechen.Focused Then
            cmdAbbrechen_Click(Nothing, Nothing)
         Else
            cmdOK_Click(Nothing, Nothing)
         End If
      End If
   End Sub

   Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
      ' Checks TextBox1 even when it is hidden, because the visible editor's text is mirrored into
      ' it.
      If _Pflichteingabe AndAlso TextBox1.Text.Trim = "" Then
         Beep()
         If TextBox1.Visible Then
            TextBox1.Focus()
         ElseIf cmbAuswahl.Visible Then
            cmbAuswahl.Focus()
         Else
            TextBox2.Focus()
         End If
      ElseIf _numerischeEingabe AndAlso Not NorbeTia.Basis.Funktionen.PNR_als_Decimal_möglich(Text_eingegeben) Then
         Beep()
         Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte einen numerischen Wert eintragen.",
                                                            MessageBoxButtons.OK,
                                                            MessageBoxDefaultButton.Button1,
                                                            MessageBoxIcon.None,
                                                            CType(-1, MessageBoxDefaultButton))
         If TextBox1.Visible Then
            TextBox1.Focus()
         ElseIf cmbAuswahl.Visible Then
            cmbAuswahl.Focus()
         Else
            TextBox2.Focus()
         End If
      Else
         ' This is the only place that sets OK, so every confirmation path runs through the
         ' validation above.
         DialogResult = Windows.Forms.DialogResult.OK
      End If
   End Sub

   Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
      DialogResult = Windows.Forms.DialogResult.Cancel
   End Sub

   ''' <summary>
   ''' Bereinige_Keycode maps device-specific codes to the shared key values. A key other than the
   ''' real Tab key that maps to Taste_TAB is resent as Tab, or as Shift+Tab when Shift is held. F10
   ''' clicks OK only while it is enabled, and the click still validates.
   ''' </summary>
   Private Sub ctrlInputbox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown,
                                                                                             cmdOK.KeyDown,
                                                                                             cmdAbbrechen.KeyDown,
                                                                                             TextBox1.KeyDown

      If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
         e.Handled = True
         Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
      ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
         e.Handled = True
         If cmdOK.Enabled Then
            cmdOK_Click(cmdOK, New EventArgs)
         End If
      End If
   End Sub

   Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
      ' Keeps TextBox1 as the single value source while TextBox2 is the visible editor.
      TextBox1.Text = TextBox2.Text
   End Sub

   Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
      ' For optional input OK stays enabled whatever the text.
      If _Pflichteingabe Then
         cmdOK.Enabled = TextBox1.Text.Trim <> ""
      End If
   End Sub

   Private Sub cmbAuswahl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAuswahl.TextChanged
      ' Copies both typed text and selected items, so validation and Text_eingegeben see the combo
      ' value.
      TextBox1.Text = cmbAuswahl.Text
   End Sub

End Class
