''' <summary>
''' Displays details for two points side by side: point number, object type, accuracy and
''' description texts, and coordinates. The caller fills all the fields at once through
''' initialisiere_Punkte. The coordinate text color shows whether each point is old or new. The
''' accuracy and description fields get a background color from a lookup. Clicking OK or pressing
''' F10 sets ist_Abgebrochen, which the caller can read. The first paint moves focus to the OK
''' button.
''' </summary>
Public Class ctrlPunktDetails_Mivimextion
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Funktionen.ist_Hochformat_Bildschirm Then
            Me.Width = 240
            Me.Height += 20
            Me.cmdOK.Left -= 40
            Me.cmdOK.Top += 20
        End If

        ' Scaling runs after the portrait adjustments, so the adjusted sizes and positions are
        ' scaled as well.
        Funktionen.Skalieren(Me, 0, 0) ' für Auflösungen größer VGA

    End Sub

    ''' <summary>
    ''' Starts False and is only ever set to True, never reset, so once set it stays set for the
    ''' life of the control.
    ''' </summary>
    Private _ist_Abgebrochen As Boolean = False
    Public ReadOnly Property ist_Abgebrochen() As Boolean
        Get
            Return _ist_Abgebrochen
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        _ist_Abgebrochen = True
    End Sub

    Public Sub initialisiere_Punkte(ByVal PNR1 As String, ByVal OA1 As String, ByVal GST1 As String, ByVal DES1 As String, ByVal Y1 As Double, ByVal X1 As Double, _
                                    ByVal PNR2 As String, ByVal OA2 As String, ByVal GST2 As String, ByVal DES2 As String, ByVal Y2 As Double, ByVal X2 As Double, _
                                    ByVal PNR1_ist_alt As Boolean, ByVal PNR2_ist_alt As Boolean)
        ' Three fixed decimals, so 1234.5 is shown as "1234.500", using the current culture's
        ' decimal separator.
        Const Nachkommastellen As String = "0.000"

        ' Punkt 1
        Me.txtPNR.Text = PNR1
        ' A non-empty object type is mapped to a list index and then to its display text. If the
        ' lookup throws, the raw code is shown instead.
        If OA1 = String.Empty Then
            Me.txtOA.Text = String.Empty
        Else
            Try
                Me.txtOA.Text = NorbeTia.Basis.Funktionen.Combobox_Liste_OA_Objektarten.Item(NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(OA1))
            Catch ex As Exception
                Me.txtOA.Text = OA1
            End Try
        End If

        Me.txtALKIS_Genauigkeit.Text = GST1
        Me.txtALKIS_Description.Text = DES1
        Me.txtX.Text = X1.ToString(Nachkommastellen)
        Me.txtY.Text = Y1.ToString(Nachkommastellen)

        ' Y takes X's color, so both coordinates of a point always share the old or new color.
        Me.txtX.TextForeColor = If(PNR1_ist_alt, Globale_Objekte.Farbe_Koordinaten_ALT, Globale_Objekte.Farbe_Koordinaten_NEU)
        Me.txtY.TextForeColor = Me.txtX.TextForeColor

        ' When the lookup returns an empty Color, the field is set to Transparent explicitly, so a
        ' color from an earlier call does not remain.
        Dim col As Drawing.Color = Funktionen.Farbe_zu_GST(GST1)
        If Not col.IsEmpty Then
            Me.txtALKIS_Genauigkeit.TextBackColor = col
        Else
            Me.txtALKIS_Genauigkeit.TextBackColor = Drawing.Color.Transparent
        End If

        col = Funktionen.Farbe_zu_DES(DES1)
        If Not col.IsEmpty Then
            Me.txtALKIS_Description.TextBackColor = col
        Else
            Me.txtALKIS_Description.TextBackColor = Drawing.Color.Transparent
        End If


        ' Punkt 2
        Me.txtPNR2.Text = PNR2
        ' Point 2 follows the same steps as point 1, using the second set of fields.
        If OA2 = String.Empty Then
            Me.txtOA2.Text = String.Empty
        Else
            Try
                Me.txtOA2.Text = NorbeTia.Basis.Funktionen.Combobox_Liste_OA_Objektarten.Item(NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(OA2))
            Catch ex As Exception
                Me.txtOA2.Text = OA2
            End Try
        End If

        Me.txtALKIS_Genauigkeit2.Text = GST2
        Me.txtALKIS_Description2.Text = DES2
        Me.txtX2.Text = X2.ToString(Nachkommastellen)
        Me.txtY2.Text = Y2.ToString(Nachkommastellen)

        Me.txtX2.TextForeColor = If(PNR2_ist_alt, Globale_Objekte.Farbe_Koordinaten_ALT, Globale_Objekte.Farbe_Koordinaten_NEU)
        Me.txtY2.TextForeColor = Me.txtX2.TextForeColor

        col = Funktionen.Farbe_zu_GST(GST2)
        If Not col.IsEmpty Then
            Me.txtALKIS_Genauigkeit2.TextBackColor = col
        Else
            Me.txtALKIS_Genauigkeit2.TextBackColor = Drawing.Color.Transparent
        End If

        col = Funktionen.Farbe_zu_DES(DES2)
        If Not col.IsEmpty Then
            Me.txtALKIS_Description2.TextBackColor = col
        Else
            Me.txtALKIS_Description2.TextBackColor = Drawing.Color.Transparent
        End If

    End Sub

    Private Sub ctrlPunktDetails_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The key code is normalized before it is compared. F10 is marked handled and then acts
        ' like OK, but only while the button is enabled.
        If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If Me.cmdOK.Enabled Then Me.cmdOK_Click(Me.cmdOK, New EventArgs)
        End If
    End Sub

    Private _Fokus_gesetzt As Boolean = False
    Private Sub ctrlPunktDetails_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Focus is set on the first paint rather than in the constructor, since a control that is
        ' not yet shown cannot take focus. The flag keeps later repaints from pulling focus back
        ' to OK.
        If Not Me._Fokus_gesetzt Then
            Me.cmdOK.Focus()
            Me._Fokus_gesetzt = True
        End If
    End Sub


End Class
