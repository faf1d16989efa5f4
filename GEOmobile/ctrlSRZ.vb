' A dialog-style control for entering three numeric values (S, R, Z), each shown in its own text
' box and read back as Double. The constructor fills the boxes with dot-decimal text, and the
' properties parse that text again. Keyboard handlers move focus around a fixed cycle: txtStrecke,
' txtRichtung, txtZenit, cmdOK, cmdAbbrechen and back. They also limit typed characters and
' reformat each box when it loses focus. The outcome is reported only through the public
' DialogResult field, which stays None until OK or Cancel sets it.
Partial Public Class ctrlSRZ

    Public DialogResult As DialogResult = System.Windows.Forms.DialogResult.None

    Public ReadOnly Property S() As Double
        Get
            Return TextBox_getDouble(txtStrecke)
        End Get
    End Property

    Public ReadOnly Property R() As Double
        Get
            Return TextBox_getDouble(txtRichtung)
        End Get
    End Property
    Public ReadOnly Property Z() As Double
        Get
            Return TextBox_getDouble(txtZenit)
        End Get
    End Property

    Public Sub New(ByVal S As Double, ByVal R As Double, ByVal Z As Double, Optional ByVal Überschrift As String = "")
        MyBase.New()

        InitializeComponent()

        Skalieren(Me, 0, 0)


        ' Formatting can produce a comma from the current culture, so it is replaced to keep dots
        ' as the displayed decimal separator.
        txtStrecke.Text = TextBox_Formatierung(txtStrecke, S).Replace(",", ".")
        txtRichtung.Text = TextBox_Formatierung(txtRichtung, R).Replace(",", ".")
        txtZenit.Text = TextBox_Formatierung(txtZenit, Z).Replace(",", ".")

        ' An empty or omitted heading falls back to the default title.
        If Überschrift = "" Then
            lbTitel.Text = "Meßwerte eingeben"
        Else
            lbTitel.Text = Überschrift
        End If

    End Sub

    ''' <summary>
    ''' Called to put the cursor into the first input box.
    ''' </summary>
    Public Sub Start()
        txtStrecke.Focus()
    End Sub

    Public Sub ctrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress, cmdAbbrechen.KeyPress, cmdOK.KeyPress, txtStrecke.KeyPress, txtZenit.KeyPress, txtRichtung.KeyPress
        ' Escape cancels from any of the wired controls.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            cmdAbbrechen_Click(Nothing, Nothing)
            Exit Sub
        End If

        If e.KeyChar = Chr(Keys.Enter) Then
            ' Enter on a button is left alone so the button's own handling still applies;
            ' elsewhere it advances focus.
            If Not cmdOK.Focused AndAlso Not cmdAbbrechen.Focused Then
                e.Handled = True
                Nächstes_Control()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forward focus cycle; a control outside this list leaves focus where it is.
    ''' </summary>
    Private Sub Nächstes_Control()
        If txtStrecke.Focused Then txtRichtung.Focus() : Exit Sub

        If txtRichtung.Focused Then txtZenit.Focus() : Exit Sub

        If txtZenit.Focused Then cmdOK.Focus() : Exit Sub

        If cmdOK.Focused Then cmdAbbrechen.Focus() : Exit Sub

        If cmdAbbrechen.Focused Then txtStrecke.Focus() : Exit Sub
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbbrechen.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub ctrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown, cmdAbbrechen.KeyDown, cmdOK.KeyDown, txtStrecke.KeyDown, txtZenit.KeyDown, txtRichtung.KeyDown
        If e.KeyCode <> Keys.Tab Then
            ' A non-Tab key that the keyboard mapping treats as Tab is swallowed and re-sent as a
            ' real Tab. The "+" prefix keeps Shift. The resulting Tab then reaches the Tab
            ' branches below.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
                Exit Sub
            End If
        End If

        ' F10 acts as OK, but only while cmdOK is enabled.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New EventArgs)
            End If

            Exit Sub
        End If

        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            e.Handled = True
            Nächstes_Control()
            Exit Sub
        End If

        ' Up or Shift+Tab walks the same cycle backwards, wrapping from txtStrecke to
        ' cmdAbbrechen.
        If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            e.Handled = True

            If txtStrecke.Focused Then cmdAbbrechen.Focus() : Exit Sub

            If txtRichtung.Focused Then txtStrecke.Focus() : Exit Sub

            If txtZenit.Focused Then txtRichtung.Focus() : Exit Sub

            If cmdOK.Focused Then txtZenit.Focus() : Exit Sub

            If cmdAbbrechen.Focused Then cmdOK.Focus() : Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Selecting all text on focus lets the first keystroke replace the old value.
    ''' </summary>
    Private Sub txtSRZ_GotFocus(sender As Object, e As EventArgs) Handles txtZenit.GotFocus, txtStrecke.GotFocus, txtRichtung.GotFocus
        Dim TextBox As MideVo_Controls.Textbox_MideVo
        TextBox = sender
        TextBox.SelectAll()
    End Sub

    Private Sub txtSRZ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtZenit.KeyPress, txtStrecke.KeyPress, txtRichtung.KeyPress
        Dim TextBox As MideVo_Controls.Textbox_MideVo
        TextBox = sender
        ' Allows digits, backspace, "-", "/" and one "."; every other character is blocked by the
        ' final e.Handled.
        Select Case Char.ToLower(e.KeyChar)
            Case vbBack, "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                Exit Sub

            Case "-", "/"
                Exit Sub

            Case "."
                ' A second dot is rejected unless the current selection holds the existing dot,
                ' which the typed one then replaces.
                If TextBox.Text.Contains(".") AndAlso Not TextBox.SelectedText.Contains(".") Then
                    e.Handled = True
                End If
                Exit Sub

            Case ","
                ' A comma is suppressed and re-sent as a dot, so both keys enter the same
                ' separator.
                e.Handled = True
                Funktionen.SendKeys(".")
                Exit Sub

        End Select
        e.Handled = True
    End Sub

    Private Sub txtRichtung_LostFocus(sender As Object, e As EventArgs) Handles txtZenit.LostFocus, txtStrecke.LostFocus, txtRichtung.LostFocus
        Dim TB As MideVo_Controls.Textbox_MideVo = sender

        ' A blank box stays blank instead of becoming a formatted zero.
        If TB.Text.Trim = "" Then Exit Sub

        ' Normalises the entry; for example, "5" in txtStrecke becomes "5.000" and "5" elsewhere
        ' becomes "5.0000".
        TB.Text = TextBox_Formatierung(TB, TextBox_getDouble(TB)).Replace(",", ".")
    End Sub

    Private Shared Function TextBox_getDouble(ByVal txtbox As MideVo_Controls.Textbox_MideVo) As Double
        Try
            ' Dots are turned back into commas before CDbl, which parses with the current culture.
            ' Empty or unparseable text gives 0.
            Return CDbl(txtbox.Text.Replace(".", ","))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function TextBox_Formatierung(ByVal txtbox As MideVo_Controls.Textbox_MideVo, ByVal Wert As Double) As String
        ' txtStrecke shows three decimals and the other boxes show four; 12.34567 becomes "12.346"
        ' or "12.3457".
        If txtbox Is txtStrecke Then
            Return Wert.ToString("0.000")
        Else
            Return Wert.ToString("0.0000")
        End If
    End Function


End Class
