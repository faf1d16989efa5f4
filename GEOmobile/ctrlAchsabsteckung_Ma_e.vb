''' <summary>
''' Lets the user edit an applied measure (Anlegemaß) and an end measure (Endmaß) in two text boxes,
''' and shows a computed end measure, a tolerance and a difference, all derived from a distance
''' passed to the constructor. The constructor fills the boxes with three-decimal, point-separated
''' text and runs the first calculation; after that, every text change recalculates. Key handlers
''' allow only digits, one point, one leading minus and a fraction slash, and move focus around a
''' fixed ring of the two boxes and the two buttons. OK and Cancel only set the public DialogResult
''' field and close nothing themselves.
''' </summary>
Public Class ctrlAchsabsteckung_Maße
  ''' <summary>
  ''' Stays None until OK (click or F10) or Cancel (click or Escape) sets it.
  ''' </summary>
  Public DialogResult As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None

#Region " Properties "
#Region " Berechnung "
  Public ReadOnly Property Anlegemaß As Double
    Get
      ' Parsed again on every read, so the value always follows the current text; empty or
      ' unparsable text gives 0.
      Return TextBox_getDouble(txtAnlegemaß)
    End Get
  End Property

  Public ReadOnly Property Endmaß As Double
    Get
      Return TextBox_getDouble(txtEndmaß)
    End Get
  End Property

  ''' <summary>
  ''' Double.MinValue marks that no computed distance is available, and the display then shows
  ''' dashes.
  ''' </summary>
  Private _Strecke_gerechnet As Double = Double.MinValue
#End Region
#End Region

#Region " Create Form "
  Public Sub New(ByVal Anlegemaß As Double, ByVal Endmaß As Double, ByVal Strecke_gerechnet As Double)
    'Aufruf des Designer-Code
    InitializeComponent()

    'Vergrößern und Skalieren des User Controls auf die gesamte Größe des Panels
    Funktionen.Skalieren(Me, 0, 0)

    'Zuweisung der Maße
    txtAnlegemaß.Text = TextBox_Formatierung(Anlegemaß).Replace(",", ".")
    ' Setting Text raises TextChanged, which recalculates while _Strecke_gerechnet still holds
    ' MinValue and so only shows dashes; that is why the explicit call comes after the assignment.
    txtEndmaß.Text = TextBox_Formatierung(Endmaß).Replace(",", ".")
    _Strecke_gerechnet = Strecke_gerechnet
    aktualisiere_gerechnetes_Endmaß()
  End Sub

  Public Sub Start()
    'Focus für Textboxen
    txtAnlegemaß.Focus()
  End Sub
#End Region

#Region " Tastatur "
  ''' <summary>
  ''' When neither button has focus, Enter moves to the next control; on a button, Enter keeps its
  ''' normal click.
  ''' </summary>
  Public Sub ctrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress, cmdOK.KeyPress, cmdAbbrechen.KeyPress, txtAnlegemaß.KeyPress, txtEndmaß.KeyPress
    'CHR() == 27 -->> Escape-Taste
    If e.KeyChar = Chr(Keys.Escape) Then
      e.Handled = True
      cmdAbbrechen_Click(Nothing, Nothing)
    End If

    'Enter-Taste --> Focus der Textbox des nächsten Feldes setzen
    If e.KeyChar = Chr(Keys.Return) Then
      If cmdOK.Focused = False And cmdAbbrechen.Focused = False Then
        e.Handled = True
        Nächstes_Control()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Ring order: Anlegemaß, Endmaß, OK, Abbrechen, then back to Anlegemaß; if none of them has
  ''' focus, nothing moves.
  ''' </summary>
  Private Sub Nächstes_Control()
    If txtAnlegemaß.Focused = True Then
      txtEndmaß.Focus()
      Exit Sub
    End If

    If txtEndmaß.Focused = True Then
      cmdOK.Focus()
      Exit Sub
    End If

    If cmdOK.Focused = True Then
      cmdAbbrechen.Focus()
      Exit Sub
    End If

    If cmdAbbrechen.Focused = True Then
      txtAnlegemaß.Focus()
      Exit Sub
    End If
  End Sub
#End Region

#Region " Buttons "
  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    'DialogResult == OK (Button Click oder Tastatur ENTER/F10)
    DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
    'DialogResult == CANCEL (Button Click oder Tastatur ESC)
    DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Public Sub ctrl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown, cmdOK.KeyDown, cmdAbbrechen.KeyDown, txtAnlegemaß.KeyDown, txtEndmaß.KeyDown
    ' A key other than Tab that the keyboard layout maps to the Tab function is resent as a real
    ' Tab through SendKeys, with Shift giving a backward Tab.
    Dim myKeyCode As Integer = Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode)
    'Tab-Taste
    If e.KeyCode <> Keys.Tab Then
      ' The check on e.KeyCode keeps a real Tab from being resent again; real Tab is handled below
      ' like Down, and Shift+Tab like Up.
      If myKeyCode = Globale_Objekte.Tastaturbelegung.Taste_TAB Then
        e.Handled = True
        Funktionen.SendKeys((If(e.Shift = True, "+", "")) & "{TAB}")
        Exit Sub
      End If
    End If

    'F10 (SHIFT+ENTER) -> Button OK wird gedrückt
    If myKeyCode = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
      e.Handled = True
      ' OK is clicked in code only while it is enabled, but the key counts as handled either way.
      If cmdOK.Enabled Then
        cmdOK_Click(cmdOK, New System.EventArgs())
      End If
      Exit Sub
    End If

    'Pfeil-Runter
    If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = False) Then
      e.Handled = True
      Nächstes_Control()
      Exit Sub
    End If

    'Pfeil-Hoch
    If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
      ' Walks the same ring in reverse, so Up on Anlegemaß wraps to Abbrechen.
      e.Handled = True

      If txtAnlegemaß.Focused = True Then
        cmdAbbrechen.Focus()
        Exit Sub
      End If

      If txtEndmaß.Focused = True Then
        txtAnlegemaß.Focus()
        Exit Sub
      End If

      If cmdOK.Focused = True Then
        txtEndmaß.Focus()
        Exit Sub
      End If

      If cmdAbbrechen.Focused = True Then
        cmdOK.Focus()
        Exit Sub
      End If
    End If

  End Sub
#End Region

#Region " Textboxen "
#Region " Key-Events "
  Private Sub txtSRZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndmaß.GotFocus, txtAnlegemaß.GotFocus
    'oTextbox.GotFocus-Ereignis: Alle Werte in der Textbox markieren
    Dim oTextbox As MideVo_Controls.Textbox_MideVo = CType(sender, MideVo_Controls.Textbox_MideVo)
    ' Selecting everything lets the next keystroke replace the whole value.
    oTextbox.SelectAll()
  End Sub

  Private Sub txtSRZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEndmaß.KeyPress, txtAnlegemaß.KeyPress
    Dim Textbox As MideVo_Controls.Textbox_MideVo = CType(sender, MideVo_Controls.Textbox_MideVo)
    Select Case Char.ToLower(e.KeyChar)
      Case "."c
        'dezimaler Trennstrich -> nur einmal erlauben
        If Textbox.Text.Contains(".") = True AndAlso Textbox.SelectedText.Contains(".") = False Then
          e.Handled = True
        End If
      Case ","c
        e.Handled = True
        ' The comma is swallowed and retyped as a point, so the box only ever holds points.
        Funktionen.SendKeys(".")
      Case "-"c
        With Textbox
          e.Handled = False
          'nur ein Minuszeichen und nur vorne erlauben
          If .SelectionLength <> .Text.Length Then
            'Text ist nicht markiert --> leeren
            If .Text.Contains("-") Then
              e.Handled = True
              Exit Select
            End If

            'Minus ist nicht vorne --> leeren
            If .SelectionStart <> 0 Then
              e.Handled = True
              Exit Select
            End If
          End If
        End With
      Case Chr(Keys.Back), "0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, "/"c
        'Erlaubte Tasten: Back_Button, Nummern 0-9, Bruchstrich
      Case Else
        'Alle anderen Eingaben werden leer gemacht
        e.Handled = True
    End Select
  End Sub
#End Region

#Region " Textfelder und Entfernung runden "
  Private Sub txt_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnlegemaß.LostFocus, txtEndmaß.LostFocus
    'LostFocus-Ereignis: Textbox-Wert runden und formatieren
    Dim otxtBox As MideVo_Controls.Textbox_MideVo = CType(sender, MideVo_Controls.Textbox_MideVo)
    If otxtBox.Text.Trim <> "" Then
      ' Parsing and reformatting normalise the entry, e.g. "2.5" becomes "2.500" and "1/4" becomes
      ' "0.250"; the Replace turns a culture comma back into a point.
      otxtBox.Text = TextBox_Formatierung(TextBox_getDouble(otxtBox)).Replace(",", ".")
    End If
  End Sub

  Private Shared Function TextBox_getDouble(ByVal txtbox As MideVo_Controls.Textbox_MideVo) As Double
    Try
      ' A lone point or minus, as left while typing, counts as 0 instead of failing to parse.
      If txtbox.Text.Trim = String.Empty OrElse txtbox.Text.Trim = "." OrElse txtbox.Text.Trim = "-" Then
        Return 0
      End If
      ' The text box always shows a point; it is turned back into a comma because CDbl parses with
      ' the current culture, which is assumed to use a decimal comma.
      ' A fraction such as "1/4" (the key filter allows the fraction slash) counts as its quotient.
      Dim Bruch As String() = txtbox.Text.Replace(".", ",").Split("/"c)
      ' Only text with exactly one slash splits into two parts; with two slashes, CDbl of the
      ' whole text throws, and the Catch returns 0.
      If Bruch.Length = 2 Then Return CDbl(Bruch(0)) / CDbl(Bruch(1))
      Return CDbl(txtbox.Text.Replace(".", ","))
    Catch ex As Exception
      Return 0
    End Try
  End Function

  Private Shared Function TextBox_Formatierung(ByVal Wert As Double) As String
    ' The decimal separator follows the current culture, which is why callers replace a comma with
    ' a point.
    Return Wert.ToString("0.000")
  End Function
#End Region

#Region " Gerechnetes Endmaß "
  Private Sub aktualisiere_gerechnetes_Endmaß()
    If _Strecke_gerechnet = Double.MinValue Then
      'Reset
      itmMaß_E_gerechnet.Text = "-"
      ItemdSerl.Text = "-"
      ItemdSist.Text = "-"
      Exit Sub
    End If

    ' Example: a distance of 12.345 and an Anlegemaß of 0.100 give 12.445.
    Dim gerechnetes_Endmaß As Double = _Strecke_gerechnet + Anlegemaß
    itmMaß_E_gerechnet.Text = gerechnetes_Endmaß.ToString("0.000")
    ' The tolerance depends only on the computed distance and the current position status setting;
    ' "0.###" drops trailing zeros.
    ItemdSerl.Text = Global.NorbeTia.Basis.Fehlergrenzen.ermittle_Fehlergrenze(_Strecke_gerechnet,
                                              Global.NorbeTia.Basis.Fehlergrenzen.mögliche_Formelkennungen.Streckenvergleich,
                                              Globale_Objekte.Parameter.Lagestatus_aktuell.Fehlergrenze).ToString("0.###")
    ' An Endmaß of 0, which also results from empty or unparsable text, counts as not entered;
    ' example: 12.445 computed minus 12.440 entered shows 0.005.
    If Endmaß <> 0 Then
      ItemdSist.Text = (gerechnetes_Endmaß - Endmaß).ToString("0.000")
    Else
      ItemdSist.Text = (0).ToString("0.000")
    End If
  End Sub

  ''' <summary>
  ''' Also fires when leaving a box reformats its text, so the display always matches the shown
  ''' values.
  ''' </summary>
  Private Sub txtMaß_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnlegemaß.TextChanged, txtEndmaß.TextChanged
    'Maße wurden geändert
    aktualisiere_gerechnetes_Endmaß()
  End Sub
#End Region
#End Region
End Class
