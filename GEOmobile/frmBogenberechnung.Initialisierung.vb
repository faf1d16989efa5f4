' Prepares and drives the arc-calculation input form. The constructor fills the object-type list
' and rearranges the layout on portrait screens. For editing, Initialisiere_Berechnung loads the
' saved calculation steps into the fields and replays each point field's focus-loss handler as if
' the user had left it. It then checks the _Punkt slots to choose which field gets the selection.
' Punktcode_in_Combobox converts between point codes and combobox positions, and the Shown handler
' focuses the first point field only when no existing calculation is being edited.
Imports NorbeTia.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports GEO_mobile.Berechnungsschritt
Imports Janus
Imports System.ComponentModel

Partial Public Class frmBogenberechnung
    Inherits MideVo_Controls.Form


#Region " Eigenschaften"
    ''' <summary>
    ''' Character limit for coordinate display; 7 by default and raised to 12 by the constructor on
    ''' portrait screens.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7
    ''' <summary>
    ''' Each of these arrays has three slots (indices 0 to 2), one per input point txtPNR_1 to
    ''' txtPNR_3; Initialisiere_Berechnung treats a Nothing slot in _Punkt as a point not yet
    ''' entered.
    ''' </summary>
    Private _Punkt(2) As Punkt
    Private _Punkt_Lagen(2) As Lage
    Private _Punkt_Höhen(2) As Höhe


    Private _Speichern_aktiv As Boolean = True
    Private _Speichern_Status_initialisiert As Boolean = False

    Private _PNR_wird_vervollständigt As Boolean = False
    Private WithEvents Auswahlhilfe As New ctrlAuswahlhilfe
    Private _Auswahlhilfe_angezeigt As Boolean = False
    ''' <summary>
    ''' Set to True while Initialisiere_Berechnung moves the selection between the point fields, and
    ''' reset to False right after.
    ''' </summary>
    Private _txtPNR_LostFocus_läuft As Boolean = False

    ''' <summary>
    ''' Reset to 0 whenever a stored arc step fills txtAnzahlBogenpunkte.
    ''' </summary>
    Private _Letzte_Anzahl As Double = 0
    Private _Letzte_Bogenlänge As Double = 0

    Private _Berechnung_läuft As Boolean = False

    Private _Gespeicherte_Berechnungen_IDs As New List(Of Integer)

    Private _myctrlBitteWarten As New ctrlBitteWarten

#End Region

#Region " Berechnung Initialiisieren"

    Private _Wechsle_zu_Neupunkt_Button_geklickt As Boolean = False

#End Region

#Region " Berechnung Initialisieren"

    ''' <summary>
    ''' Switches the form into edit mode for an existing calculation and fills it from that
    ''' calculation's stored steps; Berechnung_zum_Bearbeiten must have an ID the database knows.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal Default_LST As String,
                                        ByVal Default_HST As String, ByVal Default_optionale_LSTs As List(Of String))

        ' The wait cursor stays until Cursor_Default at the end, covering the database read and
        ' the replayed focus handlers.
        Cursor_Waitcursor()

        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
        DetailView1.BackgroundImage = Image_Korrekturmodus 'Gibt uns oben links einen Hinweis farblich auf den Bearbeitungsmodus

        ' The optional point codes are added before Punktcode_in_Combobox is assigned below, so
        ' the index it picks exists in the list.
        Combobox_optionale_Punktcodes_ergänzen(Me.cmbNeupunktArt, Typdefinitionen_BS.Kreisbogenberechnung, 1)

        ' Clearing runs before any stored values are written, so every value shown afterwards
        ' comes from the loaded steps.
        Leeren(True, 0)
        _Default_LST = Default_LST
        _Default_HST = Default_HST


        Dim myBerechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        Dim bereits_gefunden As Boolean = False
        If myBerechnungsschritte.Count > 0 Then
            ' Walks all steps of the calculation: the initial-values step supplies the three base
            ' points, and only the first arc step supplies the new-point settings.
            For i = 0 To myBerechnungsschritte.Count - 1
                If myBerechnungsschritte(i).Typ = Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte Then
                    ' The Altpunkt flag goes into Tag before the focus-loss handler runs, so the
                    ' handler sees both number and flag. The number is written again afterwards so
                    ' the stored value stands even if the handler changed the text. The same
                    ' pattern repeats for points 2 and 3.
                    txtPNR_1.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR1)
                    txtPNR_1.Tag = myBerechnungsschritte(i).hole_Wert_Boolean(mögliche_Eigenschaften.PNR1_istAltpunkt)
                    txtPNR_1.OnLostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_1.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR1)
                    txtPNR_2.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR2)
                    txtPNR_2.Tag = myBerechnungsschritte(i).hole_Wert_Boolean(mögliche_Eigenschaften.PNR2_istAltpunkt)
                    txtPNR_2.OnLostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_2.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR2)
                    txtPNR_3.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR3)
                    txtPNR_3.Tag = myBerechnungsschritte(i).hole_Wert_Boolean(mögliche_Eigenschaften.PNR3_istAltpunkt)
                    txtPNR_3.OnLostFocus(txtPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_3.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR3)
                ElseIf myBerechnungsschritte(i).Typ = Typdefinitionen_BS.Kreisbogenberechnung AndAlso Not bereits_gefunden Then 'wir übernehmen hier die Genauigkeit, Koordinatenstatus usw. nur vom 1.ten gefundenen Bogen

                    ' Goes through the property setter, which maps the stored code to the right
                    ' combobox position for the current parameter setting.
                    Punktcode_in_Combobox = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.Punktcode_Index)
                    Me.txtPNR_N.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.PNR1)
                    Me.txtAnzahlBogenpunkte.Value = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.Anzahl_Bogenpunkte)
                    _Letzte_Anzahl = 0

                    Dim ABM As String = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.ABM_Abmarkungsart)
                    Dim DES As String = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.DES_Description)
                    Dim GST As String = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.GST_Genauigkeit)
                    Dim KST As String = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.KST_Koordinatenstatus)
                    Dim SY As String = myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.SY_Symbolcode)

                    ' Empty stored strings become Nothing so these fields show as blank rather
                    ' than holding an empty string.
                    Me.txtABM.Value = If(ABM = String.Empty, Nothing, ABM)
                    Me.txtDES.Value = If(DES = String.Empty, Nothing, DES)
                    Me.txtGST.Value = If(GST = String.Empty, Nothing, GST)
                    Me.txtKST.Value = If(KST = String.Empty, Nothing, KST)
                    Me.txtSY.Value = If(SY = String.Empty, Nothing, SY)
                    ' The stored object type is turned into a list position by
                    ' Objektart_ComboboxIndex_zu_OA; this needs the list filled in the
                    ' constructor.
                    Me.cmbOA.SelectedIndex = Objektart_ComboboxIndex_zu_OA(myBerechnungsschritte(i).hole_Wert(mögliche_Eigenschaften.OA_Objektart))

                    bereits_gefunden = True
                End If
            Next
        End If

        ' The selection goes to the first point field whose _Punkt slot is still Nothing. For
        ' example, if points 1 and 2 were resolved but point 3 was not, txtPNR_3 is selected. When
        ' all three exist, page 1 is shown and the cancel button gets focus.
        _txtPNR_LostFocus_läuft = True
        If _Punkt(0) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_1
        ElseIf _Punkt(1) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_2
        ElseIf _Punkt(2) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_3
        Else
            DetailView1.CurrentPageIndex = 1
            Me.cmdAbbrechen.Focus()
        End If
        _txtPNR_LostFocus_läuft = False
        Cursor_Default()

    End Sub

#End Region

#Region " Zoom der Berechnung vergrößern bei der Auswahl des Punktes"

    ''' <summary>
    ''' Alt plus a key on either button switches the DetailView tab. The key value is turned into a
    ''' lowercase character for the lookup, and Handled stops the key from reaching the button.
    ''' </summary>
    Private Sub cmdOK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdOK.KeyDown, cmdAbbrechen.KeyDown
        If e.Alt Then
            e.Handled = True
            Dim mystring As String = ChrW(e.KeyValue).ToString.ToLower
            Detailview_Reiter_per_Tastendruck_wechseln(Me.DetailView1, mystring)
        End If

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Filled here, before any caller can set cmbOA.SelectedIndex in Initialisiere_Berechnung.
        Combobox_Liste_OA_Füllen(cmbOA)

        ' On portrait screens the rows are rebuilt. NewLine moves the second header, each XY row,
        ' lbR2 and the new-point position header onto their own lines, and label widths of 85, 35
        ' or 40 keep the narrow columns aligned.
        If ist_Hochformat_Bildschirm() Then
            _XY_Maximale_Anzahl_Zeichen = 12
            Me.HeaderTitel.LabelAlignment = HorizontalAlignment.Center
            Me.HeaderTitel2.NewLine = True
            Me.HeaderTitel2.ItemWidth = -1
            Me.HeaderTitel2.LabelAlignment = HorizontalAlignment.Center
            Me.cmdPNR_1.ItemWidth = 70
            Me.txtPNR_1.ItemWidth = -1
            Me.Item1_XY.NewLine = True
            Me.Item1_XY.ItemWidth = 60
            Me.Item1_XY.Visible = True
            Me.Header1Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Me.Header1Pkt_Y.LabelWidth = 85
            Me.Header1Pkt_Y.ItemWidth = 90
            Me.Header1Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Me.Header1Pkt_X.LabelWidth = 85
            Me.Header1Pkt_X.ItemWidth = 90
            Me.cmdPNR_2.ItemWidth = 70
            Me.txtPNR_2.ItemWidth = -1

            Me.Item2_XY.NewLine = True
            Me.Item2_XY.ItemWidth = 60
            Me.Item2_XY.Visible = True
            Me.Header2Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Me.Header2Pkt_Y.LabelWidth = 85
            Me.Header2Pkt_Y.ItemWidth = 90
            Me.Header2Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Me.Header2Pkt_X.LabelWidth = 85
            Me.Header2Pkt_X.ItemWidth = 90
            Me.cmdPNR_3.ItemWidth = 70
            Me.txtPNR_3.ItemWidth = -1
            Me.Item3_XY.NewLine = True
            Me.Item3_XY.ItemWidth = 60
            Me.Item3_XY.Visible = True
            Me.Header3Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Me.Header3Pkt_Y.LabelWidth = 85
            Me.Header3Pkt_Y.ItemWidth = 90
            Me.Header3Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Me.Header3Pkt_X.LabelWidth = 85
            Me.Header3Pkt_X.ItemWidth = 90
            Me.lbR2.NewLine = True
            Me.lbR2.LabelWidth = Me.lbR1.LabelWidth
            Me.lbR2.LabelAlignment = Me.lbR1.LabelAlignment
            Me.lbR1.ItemWidth = -1
            Me.lbR2.ItemWidth = -1
            Me.HeaderNeupunkte.LabelAlignment = HorizontalAlignment.Center
            Me.HeaderNeupunktposition.NewLine = True
            Me.HeaderNeupunktposition.ItemWidth = -1
            Me.HeaderNeupunktposition.LabelAlignment = HorizontalAlignment.Center
            ' The OK and cancel buttons sit side by side at height 255, each 110 wide, starting at
            ' x 5 and x 125.
            Me.cmdOK.Size = New System.Drawing.Size(110, 29)
            Me.cmdOK.Location = New System.Drawing.Point(5, 255)
            Me.cmdAbbrechen.Size = New System.Drawing.Size(110, 29)
            Me.cmdAbbrechen.Location = New System.Drawing.Point(125, 255)
            Me.txtBogenlänge.NewLine = True
            Me.txtBogenlänge.LabelWidth = 120
            Me.txtBogenlänge.ItemWidth = -1

            Me.txtAnzahlBogenpunkte.LabelWidth = Me.txtBogenlänge.LabelWidth
            Me.txtAnzahlBogenpunkte.ItemWidth = -1
            Me.cmbNeupunktArt.ItemWidth = -1
            Me.txtPNR_N.ItemWidth = -1
            Me.txtSY.LabelWidth = 35
            Me.txtSY.ItemWidth = 110
            Me.txtGST.LabelWidth = 35
            Me.txtGST.ItemWidth = 110
            Me.txtKST.LabelWidth = 35
            Me.txtKST.ItemWidth = 110
            Me.txtABM.LabelWidth = 40
            Me.txtDES.LabelWidth = 40
            Me.cmbOA.LabelWidth = 35
            cmbOA.ItemWidth = 140
            ' The extra 4 pixels on these three items make room for the narrower portrait layout.
            Item3.Height += 4
            Item12.Height += 4
            Item42.Height += 4

        End If

    End Sub

    ''' <summary>
    ''' Passes the three point numbers, in order, to the point-matrix form. Empty fields are passed
    ''' too, so the list always has three entries. The matrix form is created only on the first call
    ''' and reused after that.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren()
        Dim PNR1 As String = Me.txtPNR_1.Text
        Dim PNR2 As String = Me.txtPNR_2.Text
        Dim PNR3 As String = Me.txtPNR_3.Text

        Dim myextpunkte As New List(Of String)
        myextpunkte.Add(PNR1)
        myextpunkte.Add(PNR2)
        myextpunkte.Add(PNR3)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(myextpunkte)
    End Sub

    ''' <summary>
    ''' One handler serves all four header labels, so clicking any of them flips the save state.
    ''' </summary>
    Private Sub HeaderTitel_LabelClicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderTitel.LabelClicked, HeaderNeupunkte.LabelClicked, HeaderNeupunktposition.LabelClicked, HeaderTitel2.LabelClicked

        Me.Speichern_aktiv = Not Me.Speichern_aktiv 'toggle aufrufen zwischen speichern aktiv und nicht aktiv, nur bei Klick auf Label

    End Sub

#End Region

#Region " Eintragsbuttons Texthilfe Fokus gewinnen"

    ''' <summary>
    ''' Selects the whole existing point number on focus, so typing replaces it; Nothing or empty
    ''' text leaves the selection unchanged.
    ''' </summary>
    Private Sub txtPNR_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.GotFocus, txtPNR_2.GotFocus, txtPNR_3.GotFocus

        Dim mytextboxitem As Renvaren.Controls.DetailView.ItemTextBox = CType(sender, Renvaren.Controls.DetailView.ItemTextBox)
        Dim mystring As String = mytextboxitem.Text
        If Not mystring Is Nothing Then
            If Not mystring = "" Then
                mytextboxitem.SelectionStart = 0
                mytextboxitem.SelectionLength = mystring.Length
            End If
        End If
    End Sub

#End Region

#Region " Punktcode_oben verwalten"

    ''' <summary>
    ''' The Get and Set branches use the same position table. With control points offered, 0 is
    ''' Neubestimmung, 1 is Kontrollpunkt and 2 is Ignorieren; without them, 0 is Neubestimmung and
    ''' 1 is Ignorieren. Any other position, including -1 for no selection, reads as Neubestimmung.
    ''' Without control points, setting Kontrollpunkt selects 0 and so reads back as Neubestimmung.
    ''' </summary>
    Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
        Get 'Get Funktion normalisiert den in der Combobox ausgewählten Index und liefert einen kanonischen Punktcode-Index
            ' Both branches depend on the same parameter as the optional entries added to
            ' cmbNeupunktArt, so the parameter must not change between filling the list and
            ' reading the code.
            If Parameter.Punktcode_Kontrollpunkt_anbieten = True Then
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Case 2
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            Else
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If
        End Get
        Set(ByVal value As Berechnungsschritt.mögliche_Punktcodes) 'Set Funktion wählt den richtigen Eintrag in der Combobox basierend auf den kanonischen Punktcode-Index

            If Parameter.Punktcode_Kontrollpunkt_anbieten = True Then
                Select Case value
                    Case mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 2
                    Case mögliche_Punktcodes.Kontrollpunkt
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            Else
                Select Case value
                    Case mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only a new calculation clears and focuses the first point field; in edit mode the selection
    ''' chosen by Initialisiere_Berechnung is kept.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If _Bearbeiten_Modus = False Then
            txtPNR_1.Text = String.Empty
            Me.DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()
        End If
    End Sub

#End Region

End Class
