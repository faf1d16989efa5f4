''' <summary>
''' Shows a notice text with an optional OK, error or info icon, with everything scaled to the
''' screen by the constructor's Skalieren call. Setting IconIndex picks the icon, scales and places
''' it, and shifts the text to make room for it. A tap on DetailView1 sets Abgebrochen, which
''' callers can read to see that the user cancelled the notice.
''' </summary>
Public Class ctrlHinweis_mit_Timeout

    Public Enum Icon
        keins = 0
        OK = 1
        Fehler = 2
        Info = 3
    End Enum

#Region "Eigenschaften"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Skalieren(Me, 0, 0)

    End Sub

    Public Property Hinweistext() As String
        Get
            Return ItemHinweis.Text
        End Get
        Set(ByVal value As String)
            ItemHinweis.Text = value

        End Set
    End Property

    Private _IconIndex As Icon = Icon.keins      ' 0=kein Icon, 1=OK, 2=Fehler, 3=Info
    Public Property IconIndex() As Icon
        Get
            Return _IconIndex
        End Get
        Set(ByVal value As Icon)
            _IconIndex = value
            ' Reserves 50 scaled units of label width for the icon and aligns the text left; the
            ' keins case undoes both.
            ItemHinweis.LabelWidth = 50 * Skalierungsfaktor_X
            ItemHinweis.TextAlign = HorizontalAlignment.Left
            Select Case _IconIndex
                ' Matches Icon.keins, whose value is 0.
                Case 0
                    ItemPicture_GeoInt1.Image = Nothing
                    ItemHinweis.LabelWidth = 0
                    ItemHinweis.TextAlign = HorizontalAlignment.Center
                Case Icon.OK
                    ItemPicture_GeoInt1.Image = My.Resources.richtig_128
                Case Icon.Fehler
                    ItemPicture_GeoInt1.Image = My.Resources.Warning_128
                Case Icon.Info
                    ItemPicture_GeoInt1.Image = My.Resources.Information_128
            End Select
            If ItemPicture_GeoInt1.Image IsNot Nothing Then
                ' Scales the icon by a third of each screen factor, so a factor of 1.5 gives 0.5.
                ItemPicture_GeoInt1.Image = Skaliere_Image(ItemPicture_GeoInt1.Image, Skalierungsfaktor_X / 3, Skalierungsfaktor_Y / 3)
                ' Puts the icon 8 scaled units from the left and centres it vertically: a height
                ' of 100 and an icon 40 high give y = 30.
                ItemPicture_GeoInt1.XY_Position_auf_Detailview = New Rectangle(8 * Skalierungsfaktor_X, Me.Height / 2 - ItemPicture_GeoInt1.Image.Height / 2, ItemPicture_GeoInt1.Image.Width, ItemPicture_GeoInt1.Image.Height)
            End If
        End Set
    End Property

    Private _Abgebrochen As Boolean
    Public ReadOnly Property Abgebrochen() As Boolean
        Get
            Return _Abgebrochen
        End Get
    End Property

#End Region

    Private Sub DetailView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailView1.Click
        ' Marks the notice as cancelled by the user.
        _Abgebrochen = True
    End Sub

End Class
