''' <summary>
''' Base of GEO mobile's forms. It knows where a form sits centred over the program's main window;
''' the last centred place is kept for all forms until it is reset, so that forms opened one
''' after another appear in the same place.
''' </summary>
Public Class Form
    Inherits System.Windows.Forms.Form

    Private Shared _letzte_zentrierte_Location As Point? = Nothing

    Public Sub New()
        MyBase.New()
        ' The program places its forms itself (zentrierte_Location).
        Me.StartPosition = FormStartPosition.Manual
    End Sub

    ''' <summary>
    ''' The place that centres the form over the first open form (the main window), or over the
    ''' screen's working area when no other form is open. The first place worked out is kept for
    ''' the forms that follow, until Letzte_Location_zentriert_zurücksetzen is called.
    ''' </summary>
    Public ReadOnly Property zentrierte_Location As Point
        Get
            If _letzte_zentrierte_Location.HasValue Then Return _letzte_zentrierte_Location.Value
            Dim Bereich As Rectangle = Screen.PrimaryScreen.WorkingArea
            For Each f As System.Windows.Forms.Form In Application.OpenForms
                If f IsNot Me AndAlso f.Visible AndAlso f.WindowState <> FormWindowState.Minimized Then
                    Bereich = f.Bounds
                    Exit For
                End If
            Next
            Dim p As New Point(Bereich.X + Math.Max(0, (Bereich.Width - Me.Width) \ 2), Bereich.Y + Math.Max(0, (Bereich.Height - Me.Height) \ 2))
            _letzte_zentrierte_Location = p
            Return p
        End Get
    End Property

    ''' <summary>Forgets the last centred place, so the next form is centred anew.</summary>
    Public Shared Sub Letzte_Location_zentriert_zurücksetzen()
        _letzte_zentrierte_Location = Nothing
    End Sub
End Class
