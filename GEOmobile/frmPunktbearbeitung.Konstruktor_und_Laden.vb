Imports System.Diagnostics.CodeAnalysis
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Runtime.InteropServices
Imports GEO_mobile.GEO_Peripherales

Partial Public Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

#Region "Parameter und Funktionen für die interaktive Punktbearbeitung"
    ''' <summary>
    ''' Liste, die alle Punkte in der Punktbearbeitung enthert
    ''' </summary>
    ''' <remarks></remarks>
    Public Punkte As New List(Of Punkt)
    ''' <summary>
    ''' Diese Booleanwerte sollen einen reinen Bearbeitungsmodus des Formlulars bei Doppelklicken auf die Punktpositionen 
    ''' verhindern. Es soll nur bei Antippen der Edit-Button verwendet wrerden können.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Bearbeiten_Modus As Boolean = False
    Private _Filter_Modus As Boolean = False

    Private _Einzelmodus_LST As String = ""
    Private _Einzelmodus_HST As String = ""

    ''' <summary>
    ''' In dieser Liste werden temporär beim Sondermodus "Suchmoduseingabe" die Lagen des aktuellen Punktes in der Detailview gesammelt.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Lagen_aktueller_Punkt As New List(Of Lage)
    ''' <summary>
    ''' In dieser Liste werden temporär beim Sondermodus "Suchmoduseingabe" die Höhen des aktuellen Punktes in der Detailview gesammelt.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Höhen_aktueller_Punkt As New List(Of Höhe)

    ''' <summary>
    ''' Name der Punktnummer, zu der man beim Start des Bildschirms springt. Die Punktnummer muss aber nicht eindeutig sein.
    ''' z.B. Freibauhilfe, Orientierungspunkt.
    ''' Wenn die Punktnummer Lagen mit ALT und NEU hat, so entscheidet das Boolscheflag _Springe_zu_PNR_ist_Altpunkt
    ''' welche Lage angezigt wird. Oftmals haben die Punkte nur Lagen entweder NEU oder ALT. Dann ist es egal.
    ''' Sobald diese Information doch benötigt wird, darf man sinnvollerweise also nicht nach "PNR" selektieren sondern
    ''' muss stattdessen einen concatenierten Suchstring verwenden "ist_altpunkt_xxxpunktnr". Mit Hilfe des Suchstrings kann man 
    ''' mittels der Funkion Binärsuche einen Punkt finden.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Springe_zu_PNR As String = ""
    ''' <summary>
    ''' Siehe dazu _Springe_zu_PNR 
    ''' </summary>
    ''' <remarks></remarks>
    Private _zuletzt_angezeigte_PNR As String = ""

    Friend WithEvents StopWatch_KeyDown As New Stopwatch
    Private _Auswahlhilfe_angezeigt As Boolean = False
    Private _Auswahlhilfe_Item As Item = Nothing


    Private _TastenDruckdauer_Spezialfunktion As Integer = 750
    Private Sub Lagestati_Comboboxen_füllen(ByVal mit_Leereintrag As Boolean)

        ' The current selections are kept before Clear, so they can be restored after the lists
        ' are refilled.
        Dim CMB_LST As Object = cmbLST.SelectedItem
        Dim Cmb_Lagen_LST As Object = cmbLagen_LST.SelectedItem

        'läuft für die Prüfung doch tatsächlich sehr aufwändig.
        'Daher setzen wir für die aus der Datenbank gelesenen Lagestati einen permanenten Cache auf. 
        'Der Zugriff auf den Cache wird nur für die Lesezugriffe verwendet. Hier beim Einlesen der Lagestati schreiben wir in den Cache.
        'Wenn dieser Punktbearbeitungsbildschirm geschlossen wird oder wenn in diesem sich der Lagestatin der Datenbank ändert, so ist der Cache auch wieder leer / wird aktualisiert
        If _Projekt_Lagestati_Cache Is Nothing Then
            _Projekt_Lagestati_Cache = Globale_Objekte.Parameter.Lagestati
            ' The cache is sorted by LST once, when it is first filled. That sets the order of
            ' both comboboxes. Later calls reuse it unchanged.
            _Projekt_Lagestati_Cache.Sort(Function(L1 As Lagestatus, L2 As Lagestatus) L1.LST.CompareTo(L2.LST))
        End If

        '... in der Punktbearbeitung angezeigten Comboboxen zur Auswahl des Lagestatus füllen
        cmbLST.Clear()
        cmbLagen_LST.Clear()

        If mit_Leereintrag Then
            ' Nix = bedeutet "unterschiedliche Lagestati" bei mehreren Punkten markiert ist
            cmbLST.Add("")
            cmbLagen_LST.Add("")
        End If

        If _Projekt_Lagestati_Cache.Count > 0 Then
            For Q As Integer = 0 To _Projekt_Lagestati_Cache.Count - 1
                cmbLST.Add(_Projekt_Lagestati_Cache(Q).LST)
                ' In edit mode with a current Lage, cmbLagen_LST only offers statuses that may be
                ' assigned. Outside edit mode, every cached status is offered.
                If _Bearbeiten_Modus AndAlso Lage_aktuell IsNot Nothing Then
                    'Wenn bereits ein Lagestatus an dem Punkt besteht, darf er nicht über das kombinationsfeld verändert werden

                    If Lage_aktuell.ID > 0 Then
                        'Wenn die Lage schon in der Datenbank abgelegt ist, wird nur ihr eigener Lagestatus in die Auswahlkombobox aufgenommen.

                        If cmbLagen_LST.Items.Length <= 0 Then
                            cmbLagen_LST.Add(Lage_aktuell.Lagestatus)
                        End If
                    Else
                        'prüfe, ob der Lagestatus bereits vorhanden ist und dürfe ihn dann nicht nochmals in der Detailview einfügen
                        If _Punkt_aktuell.Lage_zu_LST_nur_aktuell(_Projekt_Lagestati_Cache(Q).LST) Is Nothing Then
                            cmbLagen_LST.Add(_Projekt_Lagestati_Cache(Q).LST)
                        End If
                    End If

                    ' The previous Lagen selection is dropped and index 0 is selected. This
                    ' happens on every iteration. With the empty entry present, index 0 is the
                    ' empty entry.
                    Cmb_Lagen_LST = Nothing
                    cmbLagen_LST.SelectedIndex = 0
                Else
                    cmbLagen_LST.Add(_Projekt_Lagestati_Cache(Q).LST)
                End If
            Next
        End If

        If CMB_LST IsNot Nothing Then
            cmbLST.SelectedItem = CMB_LST
        End If

        If Cmb_Lagen_LST IsNot Nothing Then
            cmbLagen_LST.SelectedItem = Cmb_Lagen_LST
        Else
            ' Outside edit mode, a stored Lage shows its own status when no earlier selection was
            ' restored.
            If _Bearbeiten_Modus = False AndAlso Lage_aktuell IsNot Nothing Then
                If Lage_aktuell.ID > 0 Then
                    'Eine hinzugefügte Lage im Bearbeitungsmodus, die noch nicht gespeichert ist, kann einen neuen Lagestatus bekommen.
                    'Dazwischen darf man ihn aber aktuell nicht mehr verändern dürfen.
                    'Also nur die beim Einfügen bereit gewählte Einstellung anzeigen
                    cmbLagen_LST.SelectedItem = Lage_aktuell.Lagestatus
                End If
            End If
        End If


    End Sub

    Public Sub New()
        InitializeComponent()

        Funktionen.Combobox_Liste_OA_Füllen(cmbALKIS_OA)

        If Funktionen.ist_Hochformat_Bildschirm Then
            ToolbarControl1.Size = New Size(242, 36)
            ToolbarControl1.Location = New Point(-1, 285)
            ToolbarControl1.DockType = CType(0, ToolbarDockType)
            For Q As Integer = 0 To ToolbarControl1.Items.Count - 1
                With ToolbarControl1.Items(Q)
                    ' In portrait, width and height of every toolbar item are swapped. For
                    ' example, a 36 x 60 item becomes 60 x 36.
                    .CustomSize = New Size(.CustomSize.Height, .CustomSize.Width)
                End With
            Next
            DetailView1.Size = New Size(240, 284)
            DetailView1.PagesLocation = CType(1, RenvarenPagesLocation)
            If Not Globale_Objekte.Font_Scaling Then
                ' The pager height is scaled only when font scaling is off. For example, 30 at
                ' factor 1.5 gives 45.
                DetailView1.PagerHeight = CInt(DetailView1.PagerHeight * Globale_Objekte.Skalierungsfaktor_Y)
            End If
            For Q As Integer = 0 To DetailView1.Pages.Count - 1
                ' Every tab except the first gets two leading spaces after trimming, so this stays
                ' the same when run more than once.
                DetailView1.Pages(Q).Text = If(Q = 0, "", "  ") & DetailView1.Pages(Q).Text.Trim
            Next
            Item1.Height += 10
            Item2.Height += 10
            txtSY.NewLine = True
            txtSY.LabelWidth = 45
            txtSY.ItemWidth = 130
            Item7.Height += 6
            Item4.Height += 46
            Item6.Height += 46
        End If
    End Sub

    Public Sub ReInit(Optional Punkt_Einzelpunktmodus As Punkt = Nothing, Optional Einzeleingabemodus_P_L_H As Integer = 0, Optional Punktliste As List(Of Punkt) = Nothing, Optional Punkt_Einzelpunktmodus_Fokus_auf_PNR As Boolean = False, Optional Punkt_Einzelpunktmodus_LST_HST_änderbar As Boolean = False)
        Funktionen.Skalieren(Me, 0, 0)

        ' Without a single point, the form runs in list mode: the given list or all global points,
        ' split into ALT and NEU, shown read-only.
        If Punkt_Einzelpunktmodus Is Nothing Then
            _Einzelmodus_P_L_H = 0
            If Punktliste IsNot Nothing Then
                'Mehrfach Punkte sollten ausgewählt werden.
                Initialisiere_Punktliste(Punktliste)
            Else
                Initialisiere_Punktliste(Globale_Objekte.Punkte)
            End If
            Punkte_in_ALT_und_NEU_auftrennen(Punkte)
            'Mehrfachpunkte
            ' Startbearbeitung beim ersten Punkt mit der Punktnummer
            ' der Bearbeitungsmodus soll nicht aktiviert sein. Es wird alles nur angezeigt.
            _Einzelpunktmodus = False
            txtPNR.Enabled = True
            cmbLST.Enabled = True
            cmbHST.Enabled = True
            txtPNR.ItemBorder = ItemBorder.BottomLineWidth1
            cmbLST.ItemBorder = ItemBorder.BottomLineWidth2
            cmbHST.ItemBorder = ItemBorder.BottomLineWidth2
            HeaderPunkteVerwalten1.Label = "Punkte verwalten"
            HeaderLagenAnzahl.Visible = True
            HeaderHöhenAnzahl.Visible = True

            cmbLagen_LST.Enabled = True
            cmbLagen_LST.ItemBorder = ItemBorder.BottomLineWidth2
            HeaderPunkteverwalten2.Label = "Lagen verwalten"
            HeaderLagenPosition.Visible = True
            HeaderLagenAnzahl.Visible = True

            cmbHöhen_HST.Enabled = True
            cmbHöhen_HST.ItemBorder = ItemBorder.BottomLineWidth2
            HeaderPunkteverwalten3.Label = "Höhen verwalten"

            HeaderHöhenPosition.Visible = True
            HeaderHöhenAnzahl.Visible = True
            ' The page with index 3 is only reachable when the list holds at least one point.
            DetailView1.Pages(3).PagingItem.Visible = (Punkte.Count > 0)
            DetailView1.CurrentPageIndex = 0

        Else
            ' In single mode Punkte is replaced by a one-element list, so navigation has nothing
            ' to step through.
            Punkte = New List(Of Punkt)
            Punkte.Add(Punkt_Einzelpunktmodus)
            _Einzelpunktmodus = True
            _Einzelmodus_P_L_H = Einzeleingabemodus_P_L_H
            'Einzelstartbearbeitung beim ersten Punkt mit der Punktnummer
            'Der Bearbeitungsmodus soll bereits aktiviert sein.

            Select Case Einzeleingabemodus_P_L_H
                Case 1 ' Es soll eine Lage eingegeben werden
                    cmbLagen_LST.Enabled = False
                    cmbLagen_LST.ItemBorder = ItemBorder.BottomLineWidth2
                    HeaderPunkteverwalten2.Label = "Lagedaten eingeben"
                    HeaderLagenPosition.Visible = False
                    HeaderLagenAnzahl.Visible = False

                    DetailView1.CurrentPageIndex = 1
                    DetailView1.SelectedItem = Me.txtLagenALKIS_Genauigkeit
                    txtLagenALKIS_Genauigkeit.SetFocus()
                Case 2 ' Es soll eine Höhe eingegeben werden
                    cmbHöhen_HST.Enabled = False
                    cmbHöhen_HST.ItemBorder = ItemBorder.BottomLineWidth2
                    HeaderPunkteverwalten3.Label = "Höhendaten eingeben"
                    HeaderHöhenPosition.Visible = False
                    HeaderHöhenAnzahl.Visible = False

                    DetailView1.CurrentPageIndex = 2
                    DetailView1.SelectedItem = Me.txtHöhen_Z
                    txtHöhen_Z.SetFocus()
                Case Else ' Punktdaten
                    DetailView1.Pages(3).PagingItem.Visible = False
                    If Punkt_Einzelpunktmodus_Fokus_auf_PNR = False Then
                        'In dieser Anwendung darf die PNR nicht verändert werden. Der Punkt darf nur neu eingefügt werden.
                        txtPNR.Enabled = False
                    Else
                        txtPNR.Enabled = True
                    End If
                    If Punkt_Einzelpunktmodus_LST_HST_änderbar = False Then
                        cmbLST.Enabled = False
                        cmbHST.Enabled = False
                    Else
                        cmbLST.Enabled = True
                        cmbHST.Enabled = True
                    End If
                    cmbLST.ItemBorder = ItemBorder.BottomLineWidth2
                    cmbHST.ItemBorder = ItemBorder.BottomLineWidth2
                    HeaderPunkteVerwalten1.Label = "Punktdaten eingeben"
                    DetailView1.CurrentPageIndex = 0
                    ' The PNR-focus and LST/HST flags are stored only for point entry. For Lage or
                    ' Höhe entry they keep their previous values.
                    _Punkt_Einzelpunktmodus_Fokus_auf_PNR = Punkt_Einzelpunktmodus_Fokus_auf_PNR
                    _Punkt_Einzelpunktmodus_LST_HST_änderbar = Punkt_Einzelpunktmodus_LST_HST_änderbar
                    DetailView1.SelectedItem = txtSY
                    txtSY.SetFocus()
            End Select

            'Freigabe der Funktionalitäten des Toolbarcontrols in der Punktbearbeitung
            ToolbarControl1.ItemEnter(9)
        End If
    End Sub

    Private Sub cmdPunktePosition_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles HeaderPunktePosition.Clicked, HeaderPunktePosition.LabelClicked
        Dialog_Springe_zu_PNR_anzeigen()
    End Sub
    Private Sub Dialog_Springe_zu_PNR_anzeigen()
        ' Jumping is blocked while editing, so the point being edited cannot be swapped out.
        If _Bearbeiten_Modus = False Then
            ' The dialog counts from 1 and Position_Punkt counts from 0. Position 4 is shown as 5,
            ' and a returned 8 becomes index 7.
            Dim neue_Position As Integer = Funktionen.Messwerte_Punktnavigation_Dialog(Position_Punkt + 1, _
                                                                                    Punkte.Count, _
                                                                                    Punkte_in_aktueller_Berechnung(), _
                                                                                    False)
            ' The point is shown again only when the position actually changed, so cancelling or
            ' picking the same point does nothing.
            If neue_Position <> Position_Punkt + 1 Then
                Position_Punkt = neue_Position - 1
                Punkt_anzeigen(False)

            End If

        End If
    End Sub
    Private Overloads Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Dim _Punkte As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        For Q As Integer = 0 To Punkte.Count - 1
            Dim P As Punkt = Punkte(Q)
            ' Lagen(0) decides ALT or NEU, so every point in Punkte needs at least one Lage here.
            ' An empty Lagen list throws.
            Dim ist_altpunkt As Boolean = P.Lagen(0).ist_Alt_Lage
            Dim PNR_Datensatz As New ctrlPunktnavigation.PNR_Suche_Daten
            ' The display text gets the prefix "A " or "N ", and Index is 1-based. For example, a
            ' new point 1001 at list index 0 becomes "N 1001" with Index 1 and Punktcode "N". ALT
            ' points get no Punktcode.
            PNR_Datensatz.PNR = (If(ist_altpunkt, "A ", "N ")) & P.Punktnummer
            PNR_Datensatz.Index = Q + 1
            If ist_altpunkt = False Then PNR_Datensatz.Punktcode = "N"
            _Punkte.Add(PNR_Datensatz)
        Next
        Return _Punkte
    End Function
    Private Function Punktnummer_doppelt_Prüfung() As Boolean
        ' The function returns True (no conflict) outside edit mode, for an empty number and for
        ' an empty point list. False only comes back after the message has been shown and focus
        ' has moved to txtPNR.
        Punktnummer_doppelt_Prüfung = True
        If _Bearbeiten_Modus Then
            Dim Punktnummer_String As String = txtPNR.Text.Trim
            If Punktnummer_String <> "" Then
                If Globale_Objekte.Punkte.Count > 0 Then
                    For Q As Integer = 0 To Globale_Objekte.Punkte.Count - 1
                        'nur die Punkte, welche innerhalb des Ojekts nicht identisch mit dem aktuellen Punkt sind und nur die aktuelen Lagen prüfen
                        If Punkt_aktuell.ID <> Globale_Objekte.Punkte(Q).ID Then
                            ' The match is an exact string comparison. Only the entered number is
                            ' trimmed, so " 1001" stored in a point does not match "1001".
                            If Globale_Objekte.Punkte(Q).Punktnummer = Punktnummer_String Then
                                'Prüfe die Lagenstati
                                Dim ist_Alt As Boolean = Punkt_aktuell.Lagen.Count = 0 OrElse Punkt_aktuell.Lagen(0).ID <= 0 OrElse Punkt_aktuell.Lagen(0).ist_Alt_Lage
                                Dim gleiche_Art As Boolean = False
                                For S As Integer = 0 To Globale_Objekte.Punkte(Q).Lagen.Count - 1
                                    If Globale_Objekte.Punkte(Q).Lagen(S).ist_Alt_Lage = ist_Alt Then gleiche_Art = True : Exit For
                                Next
                                ' A number is rejected only if the other point has a Lage of the
                                ' same kind (ALT or NEU) as this point, which is ALT while unsaved.
                                ' An ALT point may join a NEU-only point as its twin.
                                If gleiche_Art Then
                                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Die Punktnummer ist bereits vorhanden." & Environment.NewLine & "Bitte geben Sie eine andere Nummer ein.", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                                    DetailView1.SelectedItem = txtPNR
                                    txtPNR.SetFocus()
                                    Return False
                                End If
                            End If
                        End If
                    Next
                End If

            End If

        End If
    End Function


#End Region


    Private _Auswahlhilfe_Active_Control As Object

    Private _Waitcursor_beim_Aufruf As Boolean = False

    Private _Reiter_vor_Grafik As Integer = -1

#Region "Navigation im View"


    Private Sub ToolbarControl1_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolbarControl1.KeyDown
        If e.Alt Then
            Dim Tastenwert As Integer = e.KeyValue
            ' Alt plus a letter A to Z jumps to the pager tab for that lowercase letter, for
            ' example Alt+L gives "l". Arrow handling is skipped for it.
            If Tastenwert >= Keys.A AndAlso Tastenwert <= Keys.Z Then
                Dim pager_Tastencode As String = ChrW(e.KeyValue).ToString.ToLower

                'Reitersprung in der Pagerliste
                Funktionen.Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, pager_Tastencode)
                Exit Sub
            End If
        End If

        'Die tasten mit Pfeil auf: und ab nach oben und unten würden im TableLayoputPanel die Positionen links-rechts bewegen.
        Dim i As Integer
        If e.KeyCode = Keys.Up Then

            If ToolbarControl1.SelectedIndex > -1 AndAlso ToolbarControl1.SelectedIndex <= ToolbarControl1.Items.Count - 1 Then
                For i = ToolbarControl1.SelectedIndex - 1 To 0 Step -1
                    If i >= 0 AndAlso i <= ToolbarControl1.Items.Count - 1 Then
                        If ToolbarControl1.Items(i).Enabled AndAlso
                            ToolbarControl1.Items(i).Visible AndAlso
                            Not ToolbarControl1.Items(i).ToolbarItemBehavior = ToolbarItemBehaviorType.None Then
                            ToolbarControl1.SelectedIndex = i
                            ' Up searches backwards from the current toolbar item for the nearest
                            ' one that is enabled, visible and has a behaviour other than None. If
                            ' none is found, the selection stays where it was. For example, with
                            ' item 0 a separator and item 1 selected, Up leaves item 1 selected.
                            Exit For
                        End If
                    End If
                Next
                ' If the current item is itself not selectable, the selection moves one step
                ' forward. The item it lands on is not checked again.
                If Not (ToolbarControl1.Items(ToolbarControl1.SelectedIndex).Enabled AndAlso ToolbarControl1.Items(ToolbarControl1.SelectedIndex).Visible AndAlso Not ToolbarControl1.Items(ToolbarControl1.SelectedIndex).ToolbarItemBehavior = ToolbarItemBehaviorType.None) Then
                    If ToolbarControl1.SelectedIndex < ToolbarControl1.Items.Count - 1 Then ToolbarControl1.SelectedIndex += 1
                End If
                ' The key is marked handled only when a valid item was selected. Otherwise the
                ' arrow keys go on to the control's default handling, which moves left and right.
                e.Handled = True
            End If


        End If

        If e.KeyCode = Keys.Down Then
            If ToolbarControl1.SelectedIndex > -1 AndAlso ToolbarControl1.SelectedIndex <= ToolbarControl1.Items.Count - 1 Then
                For i = ToolbarControl1.SelectedIndex + 1 To ToolbarControl1.Items.Count - 1
                    If i >= 0 AndAlso i <= ToolbarControl1.Items.Count - 1 Then
                        If ToolbarControl1.Items(i).Enabled AndAlso
                        ToolbarControl1.Items(i).Visible AndAlso
                            Not ToolbarControl1.Items(i).ToolbarItemBehavior = ToolbarItemBehaviorType.None Then
                            ToolbarControl1.SelectedIndex = i
                            Exit For
                        End If
                    End If
                Next
                ' This mirrors the Up case: the fallback steps one item back, and only when the
                ' index is above 0.
                If Not (ToolbarControl1.Items(ToolbarControl1.SelectedIndex).Enabled AndAlso ToolbarControl1.Items(ToolbarControl1.SelectedIndex).Visible AndAlso Not ToolbarControl1.Items(ToolbarControl1.SelectedIndex).ToolbarItemBehavior = ToolbarItemBehaviorType.None) Then
                    If ToolbarControl1.SelectedIndex > 0 Then ToolbarControl1.SelectedIndex -= 1
                End If
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        ' Values are copied only on OK, and only into the item that opened the helper. Which item
        ' that was is decided by reference identity.
        If Auswahlhilfe.DialogResult = DialogResult.OK Then
            If _Auswahlhilfe_Item Is txtALKIS_ABM Then
                txtALKIS_ABM.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is cmbALKIS_OA Then
                ' The object type is chosen by its description and turned into a combobox index.
                ' All other fields take the code.
                cmbALKIS_OA.SelectedIndex = Global.NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)
            ElseIf _Auswahlhilfe_Item Is txtLagenALKIS_Genauigkeit Then
                txtLagenALKIS_Genauigkeit.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtALKIS_Genauigkeit Then
                txtALKIS_Genauigkeit.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtLagenALKIS_Koordstatus Then
                txtLagenALKIS_Koordstatus.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtALKIS_Koordstatus Then
                txtALKIS_Koordstatus.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtLagenALKIS_Description Then
                txtLagenALKIS_Description.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is txtALKIS_Description Then
                txtALKIS_Description.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is cmbHST Then
                cmbHST.Value = Auswahlhilfe.Gewählte_Kennung
            ElseIf _Auswahlhilfe_Item Is cmbHöhen_HST Then
                cmbHöhen_HST.Value = Auswahlhilfe.Gewählte_Kennung

            ElseIf _Auswahlhilfe_Item Is txtSY Then
                txtSY.Value = Auswahlhilfe.Gewählte_Kennung
            End If
        End If
        ' Selection and focus go back to the calling item on every result, including cancel.
        DetailView1.SelectedItem = _Auswahlhilfe_Item
        DetailView1.Focus()
        If Me.DetailView1.SelectedItem IsNot Nothing Then Me.DetailView1.SelectedItem.SetFocus()
        _Auswahlhilfe_angezeigt = False
        Auswahlhilfe.Dispose()
        Auswahlhilfe = Nothing
        ' A fresh helper replaces the disposed one. Because the field is WithEvents, the
        ' Fenster_geschlossen handler is attached to the new instance automatically.
        Auswahlhilfe = New ctrlAuswahlhilfe
    End Sub


    Private Sub frmPunktbearbeitung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see key presses before the focused control does.
        KeyPreview = True
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Control Feinkorrekturen:
        Funktionen.Skalieren(Me, 0, 0)

        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' The form starts with its input fields locked, so values are only shown until editing is
        ' started.
        Eingabefelder_Sperren(True)
        Funktionen.TABLET_numerische_Tastatur_anzeigen()


        'CommandButtons auf der Toolbar grafisch freundlich darstellen
        Me.cmdAbbrechen.ImageDefault = My.Resources.Schließen_128
        Me.cmdBearbeiten.ImageDefault = My.Resources.Umbenennen_128
        Me.cmdLinks.ImageDefault = My.Resources.Zurück_128
        Me.cmdLöschen.ImageDefault = My.Resources.löschen_128
        Me.cmdNeu.ImageDefault = My.Resources.Hinzufügen_128
        Me.cmdOK.ImageDefault = My.Resources.richtig_128
        Me.cmdRechts.ImageDefault = My.Resources.Vor_128


        'Hintergrundbild für das Toolbarcontrol als Farbverlauf zeichnen
        If _Toolbar_Background_Image Is Nothing Then
            _Toolbar_Background_Image = New Bitmap(ToolbarControl1.Width, ToolbarControl1.Height)
            Using g As Graphics = Graphics.FromImage(_Toolbar_Background_Image)
                If Funktionen.ist_Hochformat_Bildschirm Then
                    'Hochformat Forms
                    GraphicsEx.DrawGradient(g, New Renvaren.Drawing.GradientColor(Color.Gainsboro, Color.DarkGray, Renvaren.Drawing.FillDirection.Vertical), New Rectangle(0, 0, _Toolbar_Background_Image.Width, _Toolbar_Background_Image.Height))
                Else
                    'Querformat Forms

                    Funktionen.Graphics_HighQuality_Einstellungen_setzen(g, False)

                    Using brush As New LinearGradientBrush(New Rectangle(0, 0, _Toolbar_Background_Image.Width, _Toolbar_Background_Image.Height), Color.Gainsboro, Color.DarkGray, LinearGradientMode.Horizontal)
                        g.FillRectangle(brush, New Rectangle(0, 0, _Toolbar_Background_Image.Width, _Toolbar_Background_Image.Height))
                    End Using
                End If
            End Using
            ToolbarControl1.BackgroundImage = _Toolbar_Background_Image
        End If

        ' The edit marker is reset on every load, so only changes from this session count.
        _Punkte_wurden_bearbeitet = False

        'Liste der Lagestati aktualisieren
        'in das Listenitemcombo füllen
        'eingeschränkte LST
        Lagestati_Comboboxen_füllen(True)

        cmbHST.Clear()
        cmbHöhen_HST.Clear()

        '1. Eintrag ist der Nothing Eintrag
        cmbHST.Add("")
        cmbHöhen_HST.Add("")
        If Globale_Objekte.Parameter.Höhenstati.Count > 0 Then
            For Q As Integer = 0 To Globale_Objekte.Parameter.Höhenstati.Count - 1
                cmbHST.Add(Globale_Objekte.Parameter.Höhenstati(Q).HST)
                cmbHöhen_HST.Add(Globale_Objekte.Parameter.Höhenstati(Q).HST)
            Next
        End If
        'Füllung der Punktlistcombo
        If _Einzelpunktmodus = False Then
            ' Only the list is sorted. The single point needs no order.
            Punkte_Sortieren()
        End If

        Dim Pos_Punkt As Integer = 0
        If _Einzelpunktmodus = False Then
            If Springe_zu_PNR <> "" Then
                For Q As Integer = 0 To Punkte.Count - 1
                    'Punktnummer und ALT bzw. NEU muss identisch sein
                    If Punkte(Q).Punktnummer = Springe_zu_PNR AndAlso Punkte(Q).Lagen(0).ist_Alt_Lage = Springe_zu_PNR_ist_Altpunkt Then
                        Pos_Punkt = Q
                        Exit For
                    End If
                Next
            End If
        End If
        ' The jump target is cleared after use, so a later load does not jump again.
        Springe_zu_PNR = ""

        'Sprung zur Position des zuletzt angesehenen Punktes
        Position_Punkt = Pos_Punkt

        Punkt_anzeigen(False)

        If _Einzelpunktmodus Then
            ' A wait cursor left over from the caller is noted and reset, so single entry starts
            ' with the normal cursor.
            If Cursor.Current Is Cursors.WaitCursor Then
                _Waitcursor_beim_Aufruf = True
                Funktionen.Cursor_Default()
            Else
                _Waitcursor_beim_Aufruf = False
            End If

            If _Einzelmodus_P_L_H = 1 Then
                'eine Lage muss eingegeben werden
                Lage_anzeigen(False)
                ' A status already preset for the new Lage is locked and its border hidden. An
                ' empty status stays selectable.
                If Not cmbLagen_LST.SelectedItem = "" Then
                    Me.cmbLagen_LST.Enabled = False
                    Me.cmbLagen_LST.ItemBorder = ItemBorder.None
                End If

                DetailView1.CurrentPageIndex = 1
                Me.DetailView1.SelectedItem = Me.txtLagenALKIS_Genauigkeit
                txtLagenALKIS_Genauigkeit.SetFocus()
            ElseIf _Einzelmodus_P_L_H = 2 Then
                'eine Höhe muss eingegeben werden
                Höhe_anzeigen(False)
                If Not cmbHöhen_HST.SelectedItem = "" Then
                    Me.cmbHöhen_HST.Enabled = False
                    Me.cmbHöhen_HST.ItemBorder = ItemBorder.None
                End If

                DetailView1.CurrentPageIndex = 2
                Me.DetailView1.SelectedItem = Me.txtHöhen_Z
                txtHöhen_Z.SetFocus()
            Else
                ' es ist ein Punkt. Das Minimum ist der Punkt gefordert. Ob es Lage und Höhen noch beinhaltet ist noch offen
                If _Punkt_Einzelpunktmodus_LST_HST_änderbar = False Then
                    If Not cmbLST.SelectedItem = "" Then
                        Me.cmbLST.Enabled = False
                        Me.cmbLST.ItemBorder = ItemBorder.None
                    End If
                    If Not cmbHST.SelectedItem = "" Then
                        Me.cmbHST.Enabled = False
                        Me.cmbHST.ItemBorder = ItemBorder.None
                    End If
                End If

                'Neu Eingabe des Punktes
                'Es ist nur ein Punkt. Hier kann man nur Punktdaten eingeben!
                HeaderPunktePosition.Label = "Neueingabe"
                Me.HeaderLagenAnzahl.Label = ""
                Me.HeaderHöhenAnzahl.Label = ""

                DetailView1.CurrentPageIndex = 0
                If _Punkt_Einzelpunktmodus_Fokus_auf_PNR Then
                    Me.DetailView1.SelectedItem = Me.txtPNR
                    txtPNR.SetFocus()
                Else
                    Me.DetailView1.SelectedItem = Me.txtSY
                    txtSY.SetFocus()
                End If

            End If
        End If

    End Sub
    Private Overloads Function Punkte_Sortieren(Optional ermittle_neue_Position_von_PNR As String = "", Optional ermittle_neue_Position_von_PNR_prüfe_ALTPunkt As Boolean = False) As Integer
        ' After sorting, the index of the first point with the trimmed number and matching ALT
        ' flag is returned. 0 comes back for an empty list, an empty number or no match, and 0 is
        ' also a valid index.
        If Punkte.Count > 0 Then
            Funktionen.Punktliste_sortieren(Punkte, True)
            If ermittle_neue_Position_von_PNR <> "" Then
                'Nach dem einfügen wird ein Punkt angehängt, welcher schon einmal vorkommt.
                'Dann soll der letzte Punkt genommen werden und zwar genau der, welchen ich neu angehängt habe. 
                'Ich suche ihn so lange. bis ich Ihn gefunden habe. 
                'Das passiert immer, der Punkt ist entweder ALT oder NEU, je nachdem was ich speichern werde.
                ermittle_neue_Position_von_PNR = ermittle_neue_Position_von_PNR.Trim
                For Q As Integer = 0 To Punkte.Count - 1
                    If Punkte(Q).Punktnummer = ermittle_neue_Position_von_PNR Then
                        ' Lagen(0) must exist for every point, as in the navigation list.
                        If Punkte(Q).Lagen(0).ist_Alt_Lage = ermittle_neue_Position_von_PNR_prüfe_ALTPunkt Then
                            Return Q
                        End If
                    End If
                Next
            End If
        End If
        Return 0
    End Function

#End Region

End Class
