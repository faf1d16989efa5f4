''' <summary>
''' Shows the number, symbol code, object type and marker of a survey point, together with its
''' position and height data, in a read-only detail panel. initialisiere_Punkt fills the fields and
''' greys out the position or height area when that object is Nothing. The user picks between two
''' radio buttons and, for the second, a type from cmbArt. Punktinfotyp then reads the choice back
''' as an integer. Pressing OK, by tap or by F10, sets the flag that ist_Abgebrochen reports.
''' </summary>
Public Class ctrlPunktDetails

    ''' <summary>
    ''' Starts False and is only ever set to True, by cmdOK_Click.
    ''' </summary>
    Private _ist_Abgebrochen As Boolean = False

    ''' <summary>
    ''' Makes the focus move in the Paint handler happen only once, so later repaints don't pull
    ''' focus away from cmbArt.
    ''' </summary>
    Private _Fokus_gesetzt As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' The portrait layout changes are made before the Skalieren call, so that call sees the
        ' narrower sizes.
        If ist_Hochformat_Bildschirm() Then
            Width = 240

            cmdOK.Left = cmdOK.Left - 5
            cmdOK.Width = cmdOK.Width - 35

            txtSY.NewLine = True
            txtSY.LabelWidth = 45
        End If

        Skalieren(Me, 0, 0)

        ' DropDownList lets the user pick only listed entries, so SelectedIndex always matches a
        ' list position that Punktinfotyp can map.
        cmbArt.DropDownStyle = ComboBoxStyle.DropDownList

    End Sub

    Public ReadOnly Property ist_Abgebrochen() As Boolean
        Get
            Return _ist_Abgebrochen
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        _ist_Abgebrochen = True

    End Sub

    Public Sub initialisiere_Punkt(ByVal P As Punkt, ByVal L As Lage, ByVal H As Höhe, ByVal PunktInfoTyp As String)

        ' Three decimals, so an X value of 4512.3 shows as "4512.300".
        Dim ZahlenFormat As String = "0.000"


        'Punkt
        If Not P Is Nothing Then

            txtPNR.Text = P.Punktnummer
            txtSY.Text = P.Symbolcode

            ' An empty type code gives an empty field without attempting the lookup.
            If P.ALKIS_Objektart = String.Empty Then
                txtOA.Text = String.Empty
            Else
                Try
                    ' The type code is turned into a list index, which then selects the display
                    ' text from the combobox list.
                    txtOA.Text = NorbeTia.Basis.Funktionen.Combobox_Liste_OA_Objektarten()(NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(P.ALKIS_Objektart))
                Catch ex As Exception
                    ' Any failure in the lookup, such as an unknown code or an index out of range,
                    ' falls back to showing the raw code.
                    txtOA.Text = P.ALKIS_Objektart
                End Try
            End If

            txtALKIS_ABM.Text = P.ALKIS_Abmarkung

        End If

        If Not L Is Nothing Then
            'Lage
            txtLST.Text = L.Lagestatus
            txtALKIS_Genauigkeit.Text = L.ALKIS_Genauigkeitsstufe
            txtALKIS_Koordstatus.Text = L.ALKIS_Koordinatenstatus
            txtALKIS_Description.Text = L.ALKIS_Description
            txtX.Text = L.X.ToString(ZahlenFormat)
            txtY.Text = L.Y.ToString(ZahlenFormat)

            ' Both coordinate fields share one colour, chosen by whether the position is old or
            ' new.
            txtX.TextForeColor = If(L.ist_Alt_Lage, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
            txtY.TextForeColor = txtX.TextForeColor

            ' An empty Color from the mapping means no colour applies, so the field becomes
            ' transparent instead of keeping a colour from before.
            Dim GST_Farbe As Color = Farbe_zu_GST(L.ALKIS_Genauigkeitsstufe)
            If GST_Farbe.IsEmpty = False Then
                txtALKIS_Genauigkeit.TextBackColor = GST_Farbe
            Else
                txtALKIS_Genauigkeit.TextBackColor = Color.Transparent
            End If

            Dim DxES_Farbe As Color = Farbe_zu_DES(L.ALKIS_Description)
            If DxES_Farbe.IsEmpty = False Then
                txtALKIS_Description.TextBackColor = DxES_Farbe
            Else
                txtALKIS_Description.TextBackColor = Color.Transparent
            End If

            Lage_Bereich_enabled(True)
        Else
            ' Clearing the fields and resetting the background colours keeps values from an
            ' earlier point from showing.
            txtLST.Text = ""
            txtALKIS_Genauigkeit.Text = ""
            txtALKIS_Koordstatus.Text = ""
            txtALKIS_Description.Text = ""
            txtX.Text = ""
            txtY.Text = ""

            Lage_Bereich_enabled(False)
            txtALKIS_Genauigkeit.TextBackColor = Color.Transparent
            txtALKIS_Description.TextBackColor = Color.Transparent
        End If

        'Höhe
        If Not H Is Nothing Then
            txtHST.Text = H.Höhenstatus
            txtZ.Text = H.cs.ToString(ZahlenFormat)

            txtZ.TextForeColor = If(H.ist_Alt_Höhe, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)

            Höhe_Bereich_enabled(True)
        Else
            txtHST.Text = ""
            txtZ.Text = ""

            Höhe_Bereich_enabled(False)
        End If

        'Headertext bei Lage und Höhe anpassen
        If Not L Is Nothing OrElse Not H Is Nothing Then
            ' Position takes priority over height for the suffix. Each call adds to the current
            ' label, so calling this twice adds two suffixes.
            If Not L Is Nothing Then
                HeaderTitel.Label = HeaderTitel.Label & If(L.ist_Alt_Lage, " (Altpunkt)", " (Neupunkt)")
            Else
                HeaderTitel.Label = HeaderTitel.Label & If(H.ist_Alt_Höhe, " (Altpunkt)", " (Neupunkt)")
            End If
        End If

        ' "1" to "4" select the second radio button and cmbArt entries 0 to 3. Any other value,
        ' including an empty string, selects the first button and resets cmbArt to entry 0.
        Select Case PunktInfoTyp
            Case "1", "2", "3", "4"
                TouchRadioButton2.Checked = True
                cmbArt.SelectedIndex = CInt(PunktInfoTyp) - 1

            Case Else
                TouchRadioButton1.Checked = True
                cmbArt.SelectedIndex = 0
        End Select

    End Sub

    Private Sub Lage_Bereich_enabled(ByVal enabled As Boolean)
        txtLST.Enabled = enabled
        txtALKIS_Genauigkeit.Enabled = enabled
        txtALKIS_Koordstatus.Enabled = enabled
        txtALKIS_Description.Enabled = enabled
        txtX.Enabled = enabled
        txtY.Enabled = enabled
    End Sub

    Private Sub Höhe_Bereich_enabled(ByVal enabled As Boolean)
        txtHST.Enabled = enabled
        txtZ.Enabled = enabled
    End Sub

    Private Sub ctrlPunktDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' The key code is cleaned first, so F10 is recognised however the device reports it.
        ' Marking it handled stops it from being processed further.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then

            e.Handled = True

            ' When OK is disabled, F10 does nothing.
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New EventArgs)
            End If

        End If

    End Sub

    Private Sub ctrlPunktDetails_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' Focus is set on the first paint, when the control is shown, rather than in the
        ' constructor.
        If Not _Fokus_gesetzt Then
            cmdOK.Focus()
            _Fokus_gesetzt = True
        End If

    End Sub

    Private Sub TouchRadioButton1_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TouchRadioButton1.CheckedChanged

        ' The two buttons are kept mutually exclusive by hand, each clearing the other when it
        ' becomes checked.
        If TouchRadioButton1.Checked Then
            TouchRadioButton2.Checked = False
        End If

    End Sub

    Private Sub TouchRadioButton2_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TouchRadioButton2.CheckedChanged

        If TouchRadioButton2.Checked Then
            TouchRadioButton1.Checked = False
        End If

        ' cmbArt is usable only while the second option is chosen, and focus follows whichever
        ' control is active.
        cmbArt.Enabled = TouchRadioButton2.Checked

        If cmbArt.Enabled Then
            cmbArt.Focus()
        Else
            cmdOK.Focus()
        End If
    End Sub

    Public Function Punktinfotyp() As Integer
        If TouchRadioButton1.Checked Then
            Return 0
        Else
            ' This is the reverse of initialisiere_Punkt. Type "3" selected index 2, so this
            ' returns 3.
            Return cmbArt.SelectedIndex + 1
        End If
    End Function

End Class
