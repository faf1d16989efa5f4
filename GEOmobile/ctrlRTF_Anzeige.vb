''' <summary>
''' Displays read-only rich text in a box with an OK button that callers poll for closure. Content
''' is loaded from an RTF file, set as plain text, or appended, with optional red-bold marking for
''' errors. OK, F10 or Escape set the abort flag exposed by ist_Abgebrochen. Tab moves focus between
''' the text box and OK, and the first Paint focuses OK. Paint also applies the global scale factor
''' whenever the zoom is still 1, which the text-setting methods arrange.
''' </summary>
Public Class ctrlRTF_Anzeige
    ''' <summary>
    ''' Set only by cmdOK_Click and never reset, so once true it stays true.
    ''' </summary>
    Private _ist_Abgebrochen As Boolean = False

    Private _Fokus_gesetzt As Boolean = False


    Public Sub New()
        InitializeComponent()

        ' The portrait sizes are applied before Skalieren, so scaling works from the reduced
        ' layout.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            Me.Size = New Size(240, 220)
            cmdOK.Left -= 30
            RichTextBox1.Width -= 60
        End If

        ' The gradient is saved here and reassigned after Skalieren, so the control ends with its
        ' pre-scaling gradient.
        Dim farbe As Renvaren.Controls.DetailView.GradientColor = DetailView_MideVo1.GradientBackColor

        Funktionen.Skalieren(Me, 0, 0)

        DetailView_MideVo1.GradientBackColor = farbe
    End Sub


    Public Sub Lade_Datei(ByVal RTF As String)
        'Skalierung merken - wird mit LoadFile überschrieben
        Dim Skalierungsfaktor As Double = RichTextBox1.ZoomFactor
        ' If the file is missing, nothing is loaded and the earlier content stays.
        If IO.File.Exists(RTF) Then RichTextBox1.LoadFile(RTF)
        ' Without Font_Scaling, the zoom is left as LoadFile set it.
        If Globale_Objekte.Font_Scaling Then RichTextBox1.ZoomFactor = CSng(Skalierungsfaktor)
    End Sub

    Public Sub Zeige_freien_Text(ByVal Text As String)
        ' A zoom of 1 lets the next Paint apply the floored scale factor, for example 2.3 gives 2.
        RichTextBox1.ZoomFactor = 1 'Zoom auszeichnen um korrekte Formatierung zu haben
        RichTextBox1.Text = Text
    End Sub


    Public Sub Zeige_freien_Text_APPEND(ByVal Text As String, Optional ByVal als_Fehler_markieren As Boolean = False)
        RichTextBox1.ZoomFactor = 1 'Zoom auszeichnen um korrekte Formatierung zu haben

        If als_Fehler_markieren Then
            ' The selection is placed at the end, so the appended text takes the red bold style.
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
            RichTextBox1.SelectionLength = Text.Length
            RichTextBox1.SelectionColor = Color.Red
            RichTextBox1.SelectionFont = New Drawing.Font(RichTextBox1.Font.Name, RichTextBox1.Font.Size, FontStyle.Bold)
        End If

        RichTextBox1.AppendText(Text)

        If als_Fehler_markieren Then
            ' The style at the new end is reset, so later appends are black and regular again.
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
            RichTextBox1.SelectionColor = Color.Black
            RichTextBox1.SelectionFont = New Drawing.Font(RichTextBox1.Font.Name, RichTextBox1.Font.Size, FontStyle.Regular)
        End If
    End Sub


#Region "Ereignisse"
    Public ReadOnly Property ist_Abgebrochen() As Boolean
        Get
            Return _ist_Abgebrochen
        End Get
    End Property


    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        _ist_Abgebrochen = True
    End Sub


    Private Sub ctrlKontextHilfe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmdOK.KeyDown, RichTextBox1.KeyDown
        ' A real Tab toggles focus, while the mapped tab key is resent as Tab with Shift kept.
        If e.KeyCode <> System.Windows.Forms.Keys.Tab Then
            If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
                Return
            End If
        Else
            e.Handled = True
            If cmdOK.Focused Then
                RichTextBox1.Focus()
            Else
                cmdOK.Focus()
            End If
            Return
        End If
        ' F10 acts like OK, but only while the button is enabled.
        If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Enabled Then cmdOK_Click(cmdOK, New System.EventArgs())
        End If
    End Sub


    Private Sub ctrl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If Not _Fokus_gesetzt Then
            ' Focus is set in the first Paint, once the control is shown, rather than in the
            ' constructor.
            cmdOK.Focus()
            _Fokus_gesetzt = True
        End If

        'damit zoom richtig
        If RichTextBox1.ZoomFactor = 1 Then RichTextBox1.ZoomFactor = CSng(Math.Floor(Globale_Objekte.Skalierungsfaktor_X))
    End Sub


    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown
        If e.KeyCode <> Keys.Tab Then
            If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_TAB Then
                cmdOK.Focus()
            End If
        End If
    End Sub


    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        ' Escape in the text box counts as OK.
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If cmdOK.Enabled Then cmdOK_Click(cmdOK, Nothing)
        End If
    End Sub

    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        ' Any selection made in the text box is collapsed at once.
        RichTextBox1.SelectionLength = 0
    End Sub
#End Region 'Ereignisse


End Class
