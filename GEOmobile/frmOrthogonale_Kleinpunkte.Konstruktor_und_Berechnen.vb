' Holds the constructor and event logic of a form that computes new points from a start point A
' and an end point E by line and lateral measures, including a mode for setting out existing
' points. New points live in _Neupunkte, with Position_aktuell marking the one on screen. The
' navigation, add and delete handlers store the displayed point before moving and then show the
' new current one. Berechnen is the single calculation path: it feeds A, E and the measure fields
' into _KP_Berechnung and writes results back to the page, guarded by _Berechnung_Läuft.
' PageChanged stops the user from leaving the first page until A and E are valid, and saves and
' recomputes once when _Seite1_dirty is set.
#Region "Imports"


Imports System
Imports System.Windows.Forms

Imports Renvaren.Controls
Imports Renvaren.Controls.DetailView
Imports NorbeTia
Imports NorbeTia.Formeln
Imports NorbeTia.Basis

Imports System.Data.SQLite



#End Region
Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

#Region "Varíablen"

    ''' <summary>
    ''' Character limit passed to PNR_Eingabefeld_PunktInfo when the A and E coordinate headers are
    ''' refreshed; it is 7 by default, and the constructor raises it to 12 on portrait screens.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7

    ''' <summary>
    ''' Position_aktuell indexes this list; the delete handler re-adds a blank entry when the list
    ''' would become empty, so the index always has an element to point to.
    ''' </summary>
    Private _Neupunkte As New List(Of Neupunkt)   ' Datenspeicher für alle geöffneten Neupunkte mit ihren Werten

    Private _Speichern_aktiv As Boolean = True
    Private _Speichern_Status_initialisiert As Boolean = False

    Private _PNR_N_zuletzt_in_Vervollständigung As String = ""
    Private _PNR_wird_vervollständigt As Boolean = False


    Private _Auswahlhilfe_angezeigt As Boolean = False
    Private _Auswahlhilfe_Item As Renvaren.Controls.DetailView.Item = Nothing

    ' sobald die Person die Punktsuchhilfe aus der Suche oder über die Suche aus der Punktnummerneingabe anzeigt,
    ' wird die Prüfung der Punktnummer in LostFocus deaktiviert
    Private _txtPNR_LostFocus_läuft As Boolean = False

    Private _Neupunkt_Anzeige_wird_aufgebaut As Boolean = False 'True während die Werte der Neupunkte angezeigt werden. Um den Focus richtig zu setzen

    Private _Berechnung_Läuft As Boolean = False  ' Verhindert rekursive Berechnungen

    ''' <summary>
    ''' When set, leaving page 0 saves the starting values and recomputes the points once, then
    ''' clears the flag; showing page 0 also clears it.
    ''' </summary>
    Private _Seite1_dirty As Boolean = False
#End Region


    ''' <summary>
    ''' InitializeComponent must run first because every later line touches designer-created
    ''' controls; the portrait branch only changes layout, never behaviour.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' The cmbOA list is filled here, after the controls exist, so it is ready before the first
        ' page is shown.
        Combobox_Liste_OA_Füllen(cmbOA)

        ' In portrait mode the coordinate headers get their own rows and wider fields, and the
        ' new-point and setting-out buttons are repositioned by hand below.
        If ist_Hochformat_Bildschirm() Then
            ' Portrait screens have room for longer coordinate strings in the A and E headers.
            _XY_Maximale_Anzahl_Zeichen = 12

            HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            HeaderTitel2.NewLine = True
            HeaderTitel2.ItemWidth = -1
            HeaderTitel2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center


            'A-Punkt
            cmdPNR_A.ItemWidth = 60
            txtPNR_A.ItemWidth = -1


            '1. Zeile 

            ItemA_XY.NewLine = True
            ItemA_XY.ItemWidth = 60
            ItemA_XY.Visible = True

            HeaderAPkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            HeaderAPkt_Y.LabelWidth = 85
            HeaderAPkt_Y.ItemWidth = 90

            HeaderAPkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            HeaderAPkt_X.LabelWidth = 85
            HeaderAPkt_X.ItemWidth = 90

            'E-Punkt
            cmdPNR_E.ItemWidth = 60
            txtPNR_E.ItemWidth = -1


            '2. Zeile 

            ItemE_XY.NewLine = True
            ItemE_XY.ItemWidth = 60
            ItemE_XY.Visible = True


            HeaderEPkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            HeaderEPkt_Y.LabelWidth = 85
            HeaderEPkt_Y.ItemWidth = 90

            HeaderEPkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            HeaderEPkt_X.LabelWidth = 85
            HeaderEPkt_X.ItemWidth = 90

            'Massangaben
            txtMass_A.LabelWidth = 50
            txtMass_A.ItemWidth = 120

            txtMass_E.LabelWidth = 50
            txtMass_E.ItemWidth = 120

            HeaderGerEM.LabelWidth = 50
            HeaderGerEM.ItemWidth = 120

            Item15.ItemWidth = 120

            Item8.Height += 10
            Item18.Height += 10


            'Neupunkte
            HeaderNeupunkte.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            cmdNeupunktposition.NewLine = True
            cmdNeupunktposition.ItemWidth = -1


            ' The four navigation buttons sit in one row at y 250, 60 px apart: x = 12, 72, 132
            ' and 192, each 36 by 29.
            cmdLinksNeu.Size = New System.Drawing.Size(36, 29)
            cmdLinksNeu.Location = New System.Drawing.Point(12, 250)

            cmdRechtsNeu.Size = New System.Drawing.Size(36, 29)
            cmdRechtsNeu.Location = New System.Drawing.Point(72, 250)

            cmdHinzu.Size = New System.Drawing.Size(36, 29)
            cmdHinzu.Location = New System.Drawing.Point(132, 250)


            cmdLöschen.Size = New System.Drawing.Size(36, 29)
            cmdLöschen.Location = New System.Drawing.Point(192, 250)

            txtLinie_seitl.NewLine = True
            txtLinie.ItemWidth = 140
            txtLinie_seitl.LabelWidth = txtLinie.LabelWidth
            txtLinie_seitl.ItemWidth = txtLinie.ItemWidth

            txtPNR_N.ItemWidth = -1

            txtSY.LabelWidth = 40
            txtSY.ItemWidth = 110

            txtGST.LabelWidth = 40
            txtGST.ItemWidth = 110

            txtKST.LabelWidth = 40
            txtKST.ItemWidth = 110

            txtABM.LabelWidth = 40
            txtDES.LabelWidth = 40
            cmbOA.LabelWidth = 40

            Item47.ItemWidth = 0

            Item6.Height += 4
            Item42.Height += 4
            Item5.Height += 4

            'Absteckung
            HeaderAbsteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
            HeaderAbsteckung2.NewLine = True
            HeaderAbsteckung2.ItemWidth = -1
            HeaderAbsteckung2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center

            txtLinie_seitl_Absteckung.NewLine = True
            txtLinie_Absteckung.ItemWidth = 140
            txtLinie_seitl_Absteckung.LabelWidth = txtLinie.LabelWidth
            txtLinie_seitl_Absteckung.ItemWidth = txtLinie.ItemWidth

            txtPNR_Absteckung.ItemWidth = -1

            ItmAbsteckung_nicht_vorhanden.NewLine = True
            ItmAbsteckung_nicht_vorhanden.Style = RenvarenItemStyle.Header
            ItmAbsteckung_nicht_vorhanden.LabelWidth = 60

            txtSY_Absteckung.LabelWidth = 40
            txtSY_Absteckung.ItemWidth = 110

            txtGST_Absteckung.LabelWidth = 40
            txtGST_Absteckung.ItemWidth = 110

            txtKST_Absteckung.LabelWidth = 40
            txtKST_Absteckung.ItemWidth = 110

            txtABM_Absteckung.LabelWidth = 40
            txtDES_Absteckung.LabelWidth = 40
            txtOA_Absteckung.LabelWidth = 40

            Item14.ItemWidth = 0

            Item16.Height += 8

            ' The two setting-out buttons are 110 px wide, at x 5 and x 125, leaving a 10 px gap
            ' between them.
            cmdAbsteckung_Übernehmen.Size = New System.Drawing.Size(110, 29)
            cmdAbsteckung_Übernehmen.Location = New System.Drawing.Point(5, 250)

            cmdAbsteckung_Abbrechen.Size = New System.Drawing.Size(110, 29)
            cmdAbsteckung_Abbrechen.Location = New System.Drawing.Point(125, 250)


        End If

        ' The lateral measure fields for A and E are enabled in both orientations, outside the
        ' portrait branch.
        txtMass_A_seitl.Enabled = True
        txtMass_E_seitl.Enabled = True


        '*****************************************


    End Sub


#Region "Events"

    ''' <summary>
    ''' Moves one point back. Storing the displayed point before the index changes keeps edits to
    ''' the current point; recalculation then refreshes the coordinates for the newly shown point.
    ''' </summary>
    Private Sub cmdLinksNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLinksNeu.Click
        If Position_aktuell > 0 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
            Position_aktuell -= 1
            Aktuellen_Neupunkt_anzeigen()
            Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Moves one point forward, with an upper bound of Count - 1. Like the back button, it stores
    ''' the current point before moving.
    ''' </summary>
    Private Sub cmdRechtsNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRechtsNeu.Click
        If Position_aktuell < _Neupunkte.Count - 1 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
            Position_aktuell += 1
            Aktuellen_Neupunkt_anzeigen()
            Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Adds a new point only after three checks: the demo point limit, a non-empty point number,
    ''' and storing the current point.
    ''' </summary>
    Private Sub cmdHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzu.Click
        ' Demomodus
        If Demomodus = True AndAlso _Neupunkte.Count >= Demomodus_Berechnungspunkte_maximal Then
            Beep()  ' audible signal 
            Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' Values are refreshed from the detail view before the point number text is examined.
        Aktualisiere_Detailview_Werte(True)
        ' After trimming, both an empty number and "0" count as a missing point number.
        If txtPNR_N.Text.Trim = "0" OrElse txtPNR_N.Text.Trim = "" Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Neupunkt eingeben.", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            txtPNR_N.SetFocus()
            Exit Sub
        End If

        ' The current point is written into the list before a new one is appended, so its values
        ' survive the position change.
        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

        Neupunkt_hinzu()

    End Sub

    ''' <summary>
    ''' Appends a blank point and makes it current. In edit mode the user must confirm first; on
    ''' cancel, the last existing point is shown and focus goes to the add button instead.
    ''' </summary>
    Private Sub Neupunkt_hinzu(Optional Fokus_Setzen As Boolean = True)
        If _Bearbeiten_Modus AndAlso Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then
            Position_aktuell = _Neupunkte.Count - 1
            Aktuellen_Neupunkt_anzeigen()
            cmdHinzu.Focus()
            Exit Sub
        End If

        ' The new point starts empty; Aktuellen_Neupunkt_anzeigen then clears the fields by
        ' showing it.
        Dim np As New Neupunkt
        _Neupunkte.Add(np)
        Position_aktuell = _Neupunkte.Count - 1

        Aktuellen_Neupunkt_anzeigen()

        ' Callers pass False when the focus must stay where it is, for example while building the
        ' display.
        If Fokus_Setzen = True Then
            txtLinie.SetFocus()
        End If


    End Sub


    ''' <summary>
    ''' Deletes the current point after Berechnung_Punkt_löschen_Abfrage confirms, using its number
    ''' and calculation step ID. Example: deleting index 0 of three points gives -1, which is
    ''' clamped to 0, so the former second point is shown.
    ''' </summary>
    Private Sub cmdLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLöschen.Click
        If Berechnung_Punkt_löschen_Abfrage(_Neupunkte(Position_aktuell).PNR, _Neupunkte(Position_aktuell).Berechnungsschritt_ID) = False Then Exit Sub

        ' Liste um den aktuell angezeigten Punkt bereinigen
        _Neupunkte.RemoveAt(Position_aktuell)
        ' aktuellen Index um 1 verringern, falls möglich
        Position_aktuell -= 1
        ' The clamp keeps the index valid when the first point was deleted.
        If Position_aktuell < 0 Then Position_aktuell = 0
        ' When the last point is removed, a blank one takes its place so the page always has a
        ' current point.
        If _Neupunkte.Count = 0 Then
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
            txtLinie.SetFocus()
        End If

        Aktuellen_Neupunkt_anzeigen()

    End Sub

    ''' <summary>
    ''' Switches all new-point navigation buttons and the button to the new-point page on or off
    ''' together.
    ''' </summary>
    Private Sub Seite_Zwei_enablen(ByVal Enabled As Boolean)

        Me.cmdHinzu.Enabled = Enabled
        Me.cmdLinksNeu.Enabled = Enabled
        Me.cmdLöschen.Enabled = Enabled
        cmdNeupunktseite.Enabled = Enabled
        Me.cmdRechtsNeu.Enabled = Enabled

    End Sub

    ''' <summary>
    ''' Berechnung durchführen 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Berechnen(Optional ByVal für_Absteckungsreiter As Boolean = False)

        ' Writing the line fields below raises their Changed events, which call Berechnen again;
        ' this flag stops that recursion.
        If _Berechnung_Läuft Then Exit Sub
        ' Without both A and E there is nothing to compute, so the difference headers are reset to
        ' "0". The flag has not been set yet at this point.
        If _Punkt_A Is Nothing OrElse _Punkt_E Is Nothing Then
            HeaderGerEM.Value = "0"
            HeaderdSErl.Value = "0"
            HeaderdSIst.Value = "0"
            _Berechnung_Läuft = False
            Exit Sub
        End If
        ' If a position is missing, the method returns without touching any displayed values.
        If _Punkt_A_Lage Is Nothing OrElse _Punkt_E_Lage Is Nothing Then Exit Sub

        ' From here on, every exit path resets this flag.
        _Berechnung_Läuft = True

        ' A missing height is passed as 0 for the third coordinate.
        If _Punkt_A_Höhe Is Nothing Then
            _KP_Berechnung.PA = New Ortho(_Punkt_A_Lage.Y, _Punkt_A_Lage.X, 0)
        Else
            _KP_Berechnung.PA = New Ortho(_Punkt_A_Lage.Y, _Punkt_A_Lage.X, _Punkt_A_Höhe.cs)
        End If

        If _Punkt_E_Höhe Is Nothing Then
            _KP_Berechnung.PE = New Ortho(_Punkt_E_Lage.Y, _Punkt_E_Lage.X, 0)
        Else
            _KP_Berechnung.PE = New Ortho(_Punkt_E_Lage.Y, _Punkt_E_Lage.X, _Punkt_E_Höhe.cs)
        End If

        ' The A and E measures and the line and lateral values of the current point are converted
        ' with CDbl, so the fields must hold numeric text.
        _KP_Berechnung.PAY = CDbl(txtMass_A_seitl.Value)
        _KP_Berechnung.PAX = CDbl(txtMass_A.Value)

        _KP_Berechnung.PEY = CDbl(txtMass_E_seitl.Value)
        _KP_Berechnung.PEX = CDbl(txtMass_E.Value)


        _KP_Berechnung.Y = CDbl(txtLinie_seitl.Value)
        _KP_Berechnung.X = CDbl(txtLinie.Value)

        HeaderGerEM.Value = 0.ToString("0.000")

        ' Heights are computed only when both A and E have a height; otherwise the Z result is
        ' forced to 0.
        If _Punkt_A_Höhe IsNot Nothing AndAlso _Punkt_E_Höhe IsNot Nothing Then
            _KP_Berechnung.Höhen = True
        Else
            _KP_Berechnung.Höhen = False
            _KP_Berechnung.m_Werte.Z = 0
        End If

        ' Init must run before Rechnen, after all inputs above are set.
        _KP_Berechnung.Init()
        _KP_Berechnung.Rechnen()

        ' Fall: Es handelt sich um Absteckung!
        If für_Absteckungsreiter = False AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Absteckung Then


            Dim Punkt_Abzusteckender_Punkt As Punkt
            Dim Lage_Abzusteckender_Punkt As Lage = Nothing
            Dim Höhe_Abzusteckender_Punkt As Höhe = Nothing
            Dim PNR As String = txtPNR_N.Text

            ' A lookup that finds no point makes both line values 0, which shows zero coordinates
            ' below.
            Punkt_Abzusteckender_Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
            If Punkt_Abzusteckender_Punkt IsNot Nothing Then


                ' The Tag of the setting-out field chooses between the current position and height
                ' for Parameter.LST and Parameter.HST, and the "_nur_ALT" variant with empty
                ' codes.
                If (Not txtPNR_Absteckung.Tag) Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Abzusteckender_Punkt, Lage_Abzusteckender_Punkt, Höhe_Abzusteckender_Punkt, Parameter.LST, Parameter.HST, True, True, True)
                Else
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Abzusteckender_Punkt, Lage_Abzusteckender_Punkt, Höhe_Abzusteckender_Punkt, "", "", True, True, True)
                End If

                ' Fall: Die Lage des aktuellen Leistungsverzeichnisses wurde nicht gefunden, dann nimm irgendeine existierende Lage von diesem Punkt!
                If Lage_Abzusteckender_Punkt Is Nothing AndAlso Punkt_Abzusteckender_Punkt.Lagen.Count > 0 Then
                    Lage_Abzusteckender_Punkt = Punkt_Abzusteckender_Punkt.Lagen(0)
                End If
                ' Abstecken computes Y and X on the measure line from Altpunkt. These are written
                ' with up to three decimals, so 12.5 is shown as "12.5".
                If Lage_Abzusteckender_Punkt IsNot Nothing Then
                    _KP_Berechnung.Altpunkt = New Ortho(Lage_Abzusteckender_Punkt.Y, Lage_Abzusteckender_Punkt.X, 0)
                    _KP_Berechnung.Abstecken()
                    txtLinie_seitl.Value = _KP_Berechnung.Y.ToString("0.###")
                    txtLinie.Value = _KP_Berechnung.X.ToString("0.###")
                Else
                    txtLinie_seitl.Value = 0
                    txtLinie.Value = 0
                End If
            Else
                txtLinie_seitl.Value = 0
                txtLinie.Value = 0
            End If


            ' When both line fields read "0", no valid point was found, and zeros are shown
            ' instead of stale calculation output.
            If txtLinie.Value = "0" AndAlso txtLinie_seitl.Value = "0" Then
                txtX.Value = 0.ToString("0.000")
                txtY.Value = 0.ToString("0.000")
                txtZ.Value = 0.ToString("0.000")
            Else


                txtX.Value = _KP_Berechnung.m_Werte.X.ToString("0.000")
                txtY.Value = _KP_Berechnung.m_Werte.Y.ToString("0.000")
                txtZ.Value = _KP_Berechnung.m_Werte.Z.ToString("0.000")

            End If


            ' This branch returns before the difference headers are updated.
            _Berechnung_Läuft = False
            Exit Sub
        End If


        ' Fall: Es handelt sich um Absteckung auf dem entsprechenden Reiter!
        If für_Absteckungsreiter = True Then


            Dim Punkt_Abzusteckender_Punkt As Punkt
            Dim Lage_Abzusteckender_Punkt As Lage = Nothing
            Dim Höhe_Abzusteckender_Punkt As Höhe = Nothing
            Dim PNR As String = txtPNR_Absteckung.Text

            Punkt_Abzusteckender_Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
            If Punkt_Abzusteckender_Punkt IsNot Nothing Then

                If (Not txtPNR_Absteckung.Tag) Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Abzusteckender_Punkt, Lage_Abzusteckender_Punkt, Höhe_Abzusteckender_Punkt, Parameter.LST, Parameter.HST, True, True, True)
                Else
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Abzusteckender_Punkt, Lage_Abzusteckender_Punkt, Höhe_Abzusteckender_Punkt, "", "", True, True, True)
                End If

                ' Fall: Die Lage des aktuellen Leistungsverzeichnisses wurde nicht gefunden, dann nimm irgendeine existierende Lage von diesem Punkt!
                If Lage_Abzusteckender_Punkt Is Nothing AndAlso Punkt_Abzusteckender_Punkt.Lagen.Count > 0 Then
                    Lage_Abzusteckender_Punkt = Punkt_Abzusteckender_Punkt.Lagen(0)
                End If
                If Lage_Abzusteckender_Punkt IsNot Nothing Then
                    _KP_Berechnung.Altpunkt = New Ortho(Lage_Abzusteckender_Punkt.Y, Lage_Abzusteckender_Punkt.X, 0)
                    _KP_Berechnung.Abstecken()

                    txtLinie_seitl_Absteckung.Value = _KP_Berechnung.Y.ToString("0.###")
                    txtLinie_Absteckung.Value = _KP_Berechnung.X.ToString("0.###")
                Else
                    txtLinie_seitl_Absteckung.Value = 0
                    txtLinie_Absteckung.Value = 0
                End If
            Else
                txtLinie_seitl_Absteckung.Value = 0
                txtLinie_Absteckung.Value = 0
            End If


            ' Without a position, the coordinate fields are cleared rather than set to zero.
            If Lage_Abzusteckender_Punkt Is Nothing Then
                txtX_Absteckung.Text = ""
                txtY_Absteckung.Text = ""
            Else
                txtX_Absteckung.Value = Lage_Abzusteckender_Punkt.X.ToString("0.000")
                txtY_Absteckung.Value = Lage_Abzusteckender_Punkt.Y.ToString("0.000")
            End If


            _Berechnung_Läuft = False
            Exit Sub
        End If


        ' Any exception while reading the computed end measure is shown as _nicht_definiert.
        Try
            HeaderGerEM.Value = _KP_Berechnung.EndmaßGer.Strecke.ToString("0.000")
        Catch ex As Exception
            HeaderGerEM.Value = _nicht_definiert
        End Try
        ' The allowed deviation comes from the computed distance, the distance-comparison formula
        ' and the current position status's error limit, formatted with up to three decimals.
        HeaderdSErl.Value = Fehlergrenzen.ermittle_Fehlergrenze(_KP_Berechnung.StreckeGer.Strecke, Fehlergrenzen.mögliche_Formelkennungen.Streckenvergleich, Parameter.Lagestatus_aktuell.Fehlergrenze).ToString("0.###")
        HeaderdSIst.Value = "0"

        Dim NeuX As Double
        Dim NeuY As Double

        ' The text comparison with "0" treats a point with no line or lateral value as not
        ' computed, so zero coordinates are shown.
        If txtLinie.Value = "0" AndAlso txtLinie_seitl.Value = "0" Then
            NeuX = 0
            NeuY = 0
        Else
            NeuX = _KP_Berechnung.m_Werte.X
            NeuY = _KP_Berechnung.m_Werte.Y
        End If

        If für_Absteckungsreiter = False Then
            txtX.Value = NeuX.ToString("0.000")
            txtY.Value = NeuY.ToString("0.000")
            txtZ.Value = _KP_Berechnung.m_Werte.Z.ToString("0.000")
        Else
            txtX_Absteckung.Value = NeuX.ToString("0.000")
            txtY_Absteckung.Value = NeuY.ToString("0.000")
        End If

        Try
            ' The difference is the computed end measure minus the entered E measure. For example,
            ' 50.012 computed against 50.000 entered gives 0.012. When PEX is 0 the difference
            ' would equal the distance itself, so 0 is shown instead.
            Dim dSIst As Double = _KP_Berechnung.EndmaßGer.Strecke - _KP_Berechnung.PEX
            If dSIst = _KP_Berechnung.EndmaßGer.Strecke Then dSIst = 0
            HeaderdSIst.Value = dSIst.ToString("0.000")
        Catch ex As Exception
            HeaderdSIst.Value = _nicht_definiert
        End Try

        _Berechnung_Läuft = False

    End Sub

    ''' <summary>
    ''' Any change to the A or E measures or to the current point's line values triggers a
    ''' recalculation.
    ''' </summary>
    Private Sub txtMass_A_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtMass_A.Changed, txtMass_A_seitl.Changed, txtMass_E.Changed, txtMass_E_seitl.Changed, txtLinie.Changed, txtLinie_seitl.Changed
        Berechnen()
    End Sub

    ''' <summary>
    ''' Shows details for point A. If information is available, all four A and E coordinate headers
    ''' are refreshed, and focus then returns to the A number field.
    ''' </summary>
    Private Sub HeaderAPkt_X_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderAPkt_Y.Clicked, HeaderAPkt_X.Clicked, HeaderAPkt_Y.LabelClicked, HeaderAPkt_X.LabelClicked


        If Not _Punkt_A Is Nothing Then

            Dim punktinfo_ist_vorhanden As Boolean

            Punktdetails_anzeigen(_Punkt_A, _Punkt_A_Lage, _Punkt_A_Höhe, punktinfo_ist_vorhanden)
            If punktinfo_ist_vorhanden = True Then
                Call PNR_Eingabefeld_PunktInfo(HeaderAPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_A_Lage)
                Call PNR_Eingabefeld_PunktInfo(HeaderAPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_A_Lage)
                Call PNR_Eingabefeld_PunktInfo(HeaderEPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_E_Lage)
                Call PNR_Eingabefeld_PunktInfo(HeaderEPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_E_Lage)
            End If

            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = txtPNR_A
            txtPNR_A.SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the A handler for point E, including the refresh of both points' headers.
    ''' </summary>
    Private Sub HeaderEPkt_X_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderEPkt_Y.Clicked, HeaderEPkt_X.Clicked, HeaderEPkt_Y.LabelClicked, HeaderEPkt_X.LabelClicked


        If Not _Punkt_E Is Nothing Then

            Dim punktinfo_ist_vorhanden As Boolean

            Punktdetails_anzeigen(_Punkt_E, _Punkt_E_Lage, _Punkt_E_Höhe, punktinfo_ist_vorhanden)
            If punktinfo_ist_vorhanden = True Then
                Call PNR_Eingabefeld_PunktInfo(HeaderAPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_A_Lage)
                Call PNR_Eingabefeld_PunktInfo(HeaderAPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_A_Lage)
                Call PNR_Eingabefeld_PunktInfo(HeaderEPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_E_Lage)
                Call PNR_Eingabefeld_PunktInfo(HeaderEPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_E_Lage)
            End If

            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = txtPNR_E
            txtPNR_E.SetFocus()
        End If


    End Sub

    ''' <summary>
    ''' Manages page switches. Page 1 shows the navigation buttons and focuses the line field, page
    ''' 2 shows the setting-out buttons, and leaving page 0 is allowed only with distinct, set A and
    ''' E points.
    ''' </summary>
    Private Sub DetailView1_PageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailView1.PageChanged

        If DetailView1.Pages(1).IsCurrent Then
            Me.cmdHinzu.Visible = True
            Me.cmdLinksNeu.Visible = True
            Me.cmdLöschen.Visible = True
            Me.cmdRechtsNeu.Visible = True

            ' Fokus auf txtLinie setzen
            txtLinie.SetFocus()

            ' Automatic focus of the first item is turned off on page 1 so the focus set on
            ' txtLinie just before is kept.
            DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = False
        Else
            Me.cmdHinzu.Visible = False
            Me.cmdLinksNeu.Visible = False
            Me.cmdLöschen.Visible = False
            Me.cmdRechtsNeu.Visible = False
            DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        End If

        If DetailView1.Pages(2).IsCurrent Then
            Me.cmdAbsteckung_Übernehmen.Visible = True
            Me.cmdAbsteckung_Abbrechen.Visible = True
        Else
            Me.cmdAbsteckung_Übernehmen.Visible = False
            Me.cmdAbsteckung_Abbrechen.Visible = False
        End If


        ' The checks and the save run on any page other than 0.
        If DetailView1.Pages(0).IsCurrent = False Then


            ' Es kann passieren, dass aus einer Eingabe heraus gewechselt wurde und die Punkte noch nicht eingetragen sind
            If _Punkt_A Is Nothing OrElse _Punkt_E Is Nothing Then
                ' The user is sent back to page 0 and the field of the missing point is selected.
                DetailView1.Pages(0).Show()
                Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie erst den A- und den E-Punkt fest.", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                If _Punkt_A Is Nothing Then
                    DetailView1.SelectedItem = txtPNR_A
                Else
                    DetailView1.SelectedItem = txtPNR_E
                End If
                Exit Sub
            End If


            ' A and E with the same point number define no line, so page 0 is shown again.
            If _Punkt_A.Punktnummer = _Punkt_E.Punktnummer Then
                DetailView1.Pages(0).Show()
                Messagebox_mit_Standardbuttons_anzeigen("Punktnummer mehrfach angegeben - bitte überprüfen!", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                DetailView1.SelectedItem = txtPNR_A
                Exit Sub
            End If

            ' The starting values are stored before the points are recomputed; clearing the flag
            ' afterwards makes this happen once per change on page 0.
            If _Seite1_dirty Then


                ' WP_ID und Enstehung_Berechnungsschritt_ID der Ausgangspunkte speichern
                Berechnung_Ausgangswerte_Speichern()

                ' Parameter der Berechnung in Tabelle Berechnungsparameter speichern
                ' Ausgangspunkte, Freie Bezugslinie UND Neupunkte in Tabelle Punkte speichern
                Punkte_neu_berechnen()


                _Seite1_dirty = False
            End If

            ' Für Absteckungswerte Vorbelegungen einsetzen

            ' Fall: Reiter Absteckung ist aktiv
            If DetailView1.Pages(2).IsCurrent Then


                ' If the last point already has a line or lateral value, the setting-out point
                ' counts as an extra one. For example, with 3 points and the last filled, the
                ' label reads "Punkt 4 von 4".
                If _Neupunkte(_Neupunkte.Count - 1).Linie_oder_seitlich_vorhanden() Then
                    HeaderAbsteckung2.Label = "Punkt " & _Neupunkte.Count + 1 & " von " & _Neupunkte.Count + 1
                Else
                    HeaderAbsteckung2.Label = "Punkt " & _Neupunkte.Count & " von " & _Neupunkte.Count
                End If


                ' PNR anzeigen:
                txtPNR_Absteckung_LostFocus(txtPNR_Absteckung, New Renvaren.Controls.DetailView.ItemEventArgs)


            End If

        Else
            ' Showing page 0 again resets the flag.
            _Seite1_dirty = False
        End If

    End Sub

    ''' <summary>
    ''' The index is checked after switching, because PageChanged may send the user back to page 0
    ''' when A or E is missing.
    ''' </summary>
    Private Sub cmdNeupunktseite_Clicked(sender As Object, e As ItemEventArgs) Handles cmdNeupunktseite.Clicked
        DetailView1.CurrentPageIndex = 1
        If DetailView1.CurrentPageIndex <> 0 Then
            DetailView1.SelectedItem = txtLinie
            txtLinie.SetFocus()
        End If
    End Sub


#End Region


End Class
