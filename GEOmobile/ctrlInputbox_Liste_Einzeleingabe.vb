''' <summary>
''' Wraps a caption label and a text box as one input row. The constructor puts the given caption on
''' the label, Texteingabe reads and writes the box's text directly, and focus arriving at the
''' control or the box moves into the box and selects all its text. Fontgröße_zurücksetzen is called
''' separately to bring both fonts to one common scaled size.
''' </summary>
Public Class ctrlInputbox_Liste_Einzeleingabe

    Public Property Texteingabe() As String
        Get
            Return TextBox1.Text
        End Get
        Set(ByVal value As String)
            TextBox1.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Handles focus on both the control and the box, and selecting all text lets a new entry
    ''' overwrite the old value in one keystroke.
    ''' </summary>
    Private Sub ctrlInputbox_Liste_Einzeleingabe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus, TextBox1.GotFocus
        TextBox1.Focus()
        TextBox1.SelectAll()
    End Sub

    Public Sub New(ByVal Beschriftung As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        TransparentLabel1.Text = Beschriftung

    End Sub

    Public Sub Fontgröße_zurücksetzen()

        ' Works only when the global scaling switch is on; otherwise the designer sizes stay.
        ' Example: with a factor of 1.5 both fonts become 16.5 points, and a font is replaced only
        ' when its size differs.
        If Font_Scaling = True Then

            Dim Font_Schriftgröße As Single

            'Font des Buttons auf eine Einheitliche Größe zurücksetzen
            Font_Schriftgröße = CSng(11 * Skalierungsfaktor_Y)
            With Me.TransparentLabel1.Font
                If Font_Schriftgröße <> .Size Then
                    Me.TransparentLabel1.Font = New Font(.Name, Font_Schriftgröße, .Style)
                End If
            End With
            With Me.TextBox1.Font
                If Font_Schriftgröße <> .Size Then
                    Me.TextBox1.Font = New Font(.Name, Font_Schriftgröße, .Style)
                End If
            End With
        End If
    End Sub

End Class
