''' <summary>
''' Builds a list input box that stacks one entry row per label in TouchPanel1, fills in any preset
''' texts, then resizes and scales the form so that at most six rows are visible. Key handlers move
''' focus through a loop: down through the rows to OK, then Cancel, then back to the first row, and
''' the reverse going up. Escape cancels, and Return accepts when there is only one field. OK and
''' Cancel only set the public DialogResult field and close nothing. Text_eingegeben then returns
''' the row texts in panel order. The For Each loops cast every panel control to the row type.
''' </summary>
Public Class ctrlInputbox_Liste
    ''' <summary>
    ''' Kept so that the key handler can tell when there is exactly one field.
    ''' </summary>
    Private _Feld_Beschriftungen As List(Of String)
    Public DialogResult As DialogResult = System.Windows.Forms.DialogResult.None

    ''' <summary>
    ''' Text_Vorbelegungen, when given, is read at the same index as each label, so it must have at
    ''' least as many entries as Feld_Beschriftungen.
    ''' </summary>
    Sub New(Titel As String, Feld_Beschriftungen As List(Of String), Optional Text_Vorbelegungen As List(Of String) = Nothing)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _Feld_Beschriftungen = Feld_Beschriftungen

        lbTitel.Text = Titel

        ' Rows are placed by position before any scaling: row i gets Top i times 30, so the third
        ' row (i = 2) sits at Top 60.
        For i = 0 To Feld_Beschriftungen.Count - 1
            Dim eingabe As New ctrlInputbox_Liste_Einzeleingabe(Feld_Beschriftungen(i))
            eingabe.Width = Me.Width - 10
            eingabe.Height = 30
            If Not Text_Vorbelegungen Is Nothing Then
                eingabe.Texteingabe = Text_Vorbelegungen(i)
                ' The preset text is also handed to the text box as its description for the
                ' on-screen keyboard.
                eingabe.TextBox1.Beschreibung_OnScreen_Tastatur = Text_Vorbelegungen(i)
            End If
            Me.TouchPanel1.Controls.Add(eingabe)
            Me.TouchPanel1.Controls(Me.TouchPanel1.Controls.Count - 1).Top = i * eingabe.Height
        Next

        ' Portrait screens get a fixed 240x84 size, and every width shrinks by 40. This runs
        ' before Skalieren, so the scaling starts from the reduced sizes.
        If Funktionen.ist_Hochformat_Bildschirm Then
            Me.Size = New Size(240, 84)
            Me.lbTitel.Width -= 40
            Me.cmdOK.Left -= 40
            Me.cmdAbbrechen.Left -= 40
            Me.TouchPanel1.Width -= 40

            For Each c As ctrlInputbox_Liste_Einzeleingabe In Me.TouchPanel1.Controls
                With c
                    .Width -= 40
                    .TextBox1.Width -= 40
                End With
            Next
        End If

        Skalieren(Me, 0, 0)

        ' The row height is taken from the first row after scaling. Every row was created 30 high,
        ' so they all share it.
        Dim maxheight As Integer = 0

        For Each c As ctrlInputbox_Liste_Einzeleingabe In Me.TouchPanel1.Controls
            c.Fontgröße_zurücksetzen()

            AddHandler c.TextBox1.GotFocus, AddressOf TextBox_GotFocus
            AddHandler c.TextBox1.KeyDown, AddressOf TextBox_KeyDown

            If maxheight = 0 Then
                maxheight = c.Height
            End If
        Next

        ' With more than six fields, only six rows get panel height and the panel must scroll.
        ' Each row and text box is narrowed by 14 times the horizontal scale factor.
        Dim maxrows As Integer = Feld_Beschriftungen.Count
        If maxrows > 6 Then
            maxrows = 6

            For Each c As ctrlInputbox_Liste_Einzeleingabe In Me.TouchPanel1.Controls
                With c
                    .Width -= 14 * Skalierungsfaktor_X
                    .TextBox1.Width -= 14 * Skalierungsfaktor_X
                End With
            Next
        End If

        ' The designer layout holds one row, so the form and the buttons move by the extra rows
        ' only. With a row height of 30 and 4 fields, the panel is 120 high and both the form
        ' height and the button tops grow by 90.
        Me.TouchPanel1.Height = maxheight * maxrows


        Me.Height += Me.TouchPanel1.Height - maxheight

        Me.cmdOK.Top += Me.TouchPanel1.Height - maxheight
        Me.cmdAbbrechen.Top = Me.cmdOK.Top
    End Sub

    Private Sub TextBox_GotFocus(sender As Object, e As EventArgs)
        ' Keeps a row that gets keyboard focus visible when the panel shows only part of the rows.
        Me.TouchPanel1.ScrollControlIntoView(sender)
    End Sub

    ''' <summary>
    ''' Returns the panel index of the row whose text box has focus, or -1 when no row has it.
    ''' </summary>
    Private Function Get_Einzeleingabe_mit_Fokus_Index() As Integer
        For i = 0 To Me.TouchPanel1.Controls.Count - 1
            If TypeOf Me.TouchPanel1.Controls(i) Is ctrlInputbox_Liste_Einzeleingabe AndAlso DirectCast(Me.TouchPanel1.Controls(i), ctrlInputbox_Liste_Einzeleingabe).TextBox1.Focused Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            cmdAbbrechen_Click(Nothing, Nothing)
            Exit Sub
        End If

        ' Return and Down move to the next row, and past the last row focus goes to OK. With a
        ' single field, Return accepts at once instead.
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Down Then

            If e.KeyCode = Keys.Return AndAlso _Feld_Beschriftungen.Count = 1 Then
                cmdOK_Click(Nothing, Nothing)
                Exit Sub
            End If

            Dim fokusgesetzt As Boolean = False

            Dim idx As Integer = Get_Einzeleingabe_mit_Fokus_Index()
            If idx >= 0 Then
                For i = idx + 1 To Me.TouchPanel1.Controls.Count - 1
                    If TypeOf Me.TouchPanel1.Controls(i) Is ctrlInputbox_Liste_Einzeleingabe Then
                        Me.TouchPanel1.Controls(i).Focus()
                        fokusgesetzt = True
                        Exit For
                    End If
                Next
            End If

            If Not fokusgesetzt Then
                Me.cmdOK.Focus()
            End If


        ElseIf e.KeyCode = Keys.Up Then
            ' Up moves to the previous row. From the first row, or when no row is focused, focus
            ' goes to Cancel.
            Dim fokusgesetzt As Boolean = False

            Dim idx As Integer = Get_Einzeleingabe_mit_Fokus_Index()
            If idx > 0 Then
                For i = idx - 1 To 0 Step -1
                    If TypeOf Me.TouchPanel1.Controls(i) Is ctrlInputbox_Liste_Einzeleingabe Then
                        Me.TouchPanel1.Controls(i).Focus()
                        fokusgesetzt = True
                        Exit For
                    End If
                Next
            End If

            If Not fokusgesetzt Then
                Me.cmdAbbrechen.Focus()
            End If
        End If
    End Sub


    Sub Start()
        Aktiviere_MDI_Hauptfenster_x86()
        ' Focus starts on the panel, not on a particular row.
        Me.TouchPanel1.Focus()
    End Sub

    ''' <summary>
    ''' Down from OK goes to Cancel, and Up goes back to the last row.
    ''' </summary>
    Private Sub cmdOK_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdOK.KeyDown
        If e.KeyCode = Keys.Down Then
            Me.cmdAbbrechen.Focus()
        ElseIf e.KeyCode = Keys.Up Then
            For i = Me.TouchPanel1.Controls.Count - 1 To 0 Step -1
                If TypeOf Me.TouchPanel1.Controls(i) Is ctrlInputbox_Liste_Einzeleingabe Then
                    Me.TouchPanel1.Controls(i).Focus()
                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Down from Cancel wraps to the first row, which closes the focus loop of rows, OK and Cancel.
    ''' </summary>
    Private Sub cmdAbbrechen_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdAbbrechen.KeyDown
        If e.KeyCode = Keys.Down Then
            For i = 0 To Me.TouchPanel1.Controls.Count - 1
                If TypeOf Me.TouchPanel1.Controls(i) Is ctrlInputbox_Liste_Einzeleingabe Then
                    Me.TouchPanel1.Controls(i).Focus()
                    Exit For
                End If
            Next
        ElseIf e.KeyCode = Keys.Up Then
            Me.cmdOK.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On a button, Escape cancels and Enter accepts unless Cancel has focus. Handled is set so the
    ''' character goes no further.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmdAbbrechen.KeyPress, cmdOK.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            cmdAbbrechen_Click(Nothing, Nothing)
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            If Me.cmdAbbrechen.Focused Then
                cmdAbbrechen_Click(Nothing, Nothing)
            Else
                cmdOK_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new list on each read, with one entry per row in panel order, which is the label
    ''' order.
    ''' </summary>
    Public ReadOnly Property Text_eingegeben As List(Of String)
        Get
            Text_eingegeben = New List(Of String)
            For Each c As ctrlInputbox_Liste_Einzeleingabe In Me.TouchPanel1.Controls
                Text_eingegeben.Add(c.Texteingabe)
            Next
        End Get
    End Property


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbbrechen.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' For the buttons this runs in addition to their own KeyDown handlers. A key that
    ''' Tastaturbelegung maps to tab, but that is not Tab itself, is resent as TAB, or as shift-tab
    ''' when Shift is held. The mapped F10 key accepts when OK is enabled.
    ''' </summary>
    Private Sub ctrlInputbox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, cmdOK.KeyDown, cmdAbbrechen.KeyDown
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "") & "{TAB}"))
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If Me.cmdOK.Enabled Then Me.cmdOK_Click(Me.cmdOK, New EventArgs)
        End If
    End Sub

End Class
