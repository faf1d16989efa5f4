' Combines the inclination display with two value labels and a Laserlot button. The embedded
' display's NeueWerte event updates the labels, and Aktiv passes straight through to the display
' class's shared flag. Resizing lays out the display and, on the first resize only, asks the
' driver for the Laserlot state to label the button. Clicks then toggle the locally tracked state
' and send it to the driver.
Imports MideVo_Controls
Public Class ctrlLibelle_mit_Werten
    Private _Laserlot_initialisiert As Boolean = False
    Private _Laserlot_eingeschaltet As Boolean = False

    'NOTE: die Aktiv-Property wird als Shared definiert, da es bei zwei Instanzen der Control zu Problemen kommt. In der gesamten Anwendung soll nur eine Instanz 
    ' des Moduls zum Ermitteln des Neigungswimkels verwendet werden, alle anderen holen sich die Werte über das NeueWerte Eregnis ab. Dies soll durch die Shared Variable
    ' erzwungen werden.
    Public Shared Property Aktiv() As Boolean
        Get
            Return GEO_mobile.ctrlLibelle.Aktiv
        End Get
        Set(ByVal value As Boolean)
            GEO_mobile.ctrlLibelle.Aktiv = value
        End Set
    End Property

    Public Property Laserlot_aktivierbar As Boolean
        Get
            Return cmdLaserlot.Visible
        End Get
        Set(value As Boolean)
            cmdLaserlot.Visible = value
        End Set
    End Property

    Private Sub Aktualisieren() Handles CtrlLibelle1.NeueWerte
        Try
            ' Dashes appear only when the query failed and both angles are exactly zero. A failed
            ' query with non-zero stored values still shows those numbers to four decimals, for
            ' example 1.23456 as 1.2346.
            If CtrlLibelle1.ermittle_Neigungswinkel_ERFOLG = False AndAlso CtrlLibelle1.CrossIncline = 0 AndAlso CtrlLibelle1.LengthIncline = 0 Then
                lbLängs.Text = "-"
                lbQuer.Text = "-"
            Else
                lbLängs.Text = CtrlLibelle1.LengthIncline.ToString("0.0000")
                lbQuer.Text = CtrlLibelle1.CrossIncline.ToString("0.0000")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ctrlLibelle_mit_Werten_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' By default the display fills the space right of its left edge. In portrait mode this is
        ' replaced by a square whose side is the width minus 125 scaled pixels, centred
        ' vertically. Example: width 480 and factor 1 give a 355 by 355 display at x 125.
        CtrlLibelle1.Size = New Size(Me.Width - CtrlLibelle1.Left, Me.Height)
        cmdLaserlot.Top = Me.Height - cmdLaserlot.Height - 10

        If ist_Hochformat_Bildschirm() Then
            CtrlLibelle1.Size = New Size(CInt(Me.Width - 125 * Skalierungsfaktor_X), CInt(Me.Width - 125 * Skalierungsfaktor_X))
            CtrlLibelle1.Location = New Point(CInt(125 * Skalierungsfaktor_X), CInt((Me.Height / 2) - (CtrlLibelle1.Height / 2)))
        End If

        ' Done here rather than in the constructor, and only once; a driver exception counts as
        ' off.
        If _Laserlot_initialisiert = False Then
            Try
                _Laserlot_eingeschaltet = Tachymetertreiber.Laserlot_Status()
            Catch ex As Exception
                _Laserlot_eingeschaltet = False
            End Try

            If _Laserlot_eingeschaltet Then
                cmdLaserlot.Text = "Laserlot aus"
            Else
                cmdLaserlot.Text = "Laserlot an"
            End If
            _Laserlot_initialisiert = True
        End If
    End Sub

    Private Sub cmdLaserlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLaserlot.Click
        ' Toggled locally without re-reading the driver, so it depends on the state read at the
        ' first resize.
        _Laserlot_eingeschaltet = Not _Laserlot_eingeschaltet
        If _Laserlot_eingeschaltet Then
            cmdLaserlot.Text = "Laserlot aus"
            Tachymetertreiber.Laserlot_An_Aus(True)
        Else
            cmdLaserlot.Text = "Laserlot an"
            Tachymetertreiber.Laserlot_An_Aus(False)
        End If
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Scaling is applied only in landscape with a factor above 1. The title labels then take
        ' the font sizes of the value labels so that both match.
        If ist_Hochformat_Bildschirm() = False AndAlso Skalierungsfaktor_X > 1 Then
            Skalieren(Me, 0, 0)
        End If
        lbTitel1.Font = New Font(lbTitel1.Font.Name, lbLängs.Font.Size, lbTitel1.Font.Style)
        lbTitel2.Font = New Font(lbTitel2.Font.Name, lbQuer.Font.Size, lbTitel2.Font.Style)

    End Sub
End Class
