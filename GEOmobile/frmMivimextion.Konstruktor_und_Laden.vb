Imports NorbeTia.Schnittstellen

Imports System.Math
Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Basis.Hilfsfunktionen
Imports NorbeTia.Basis.Formelsammlung

Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form

#Region "Formular-Variablen"
    Private _Punkte_Ursprung As New List(Of Punkt)
    Private _Punkte_Ziel As New List(Of Punkt)
    Private _Lagen_Ursprung As New List(Of Lage)
    Private _Lagen_Ziel As New List(Of Lage)
    Private _Höhen_Ursprung As New List(Of Höhe)
    Private _Höhen_Ziel As New List(Of Höhe)
    Private _ist_Altpunkt_Ursprung As New List(Of Boolean)
    Private _ist_Altpunkt_Ziel As New List(Of Boolean)
    ''' <summary>
    ''' Position_aktuell indexes into this list.
    ''' </summary>
    Private _Neupunkte As New List(Of Neupunkt)       ' Neupunktliste, in der für jeden Neupunkt ein Objekt abgelegt ist
    Private _Speichern_Status_initialisiert As Boolean = False
    Private _LST_Combobox_wird_per_Code_geändert As Boolean = False ' Boolean, der anzeigt, dass die Combobox für LST-Auswahl per Code beschrieben wird
    Private _Polarpunkt_Mivimextion_WaitCursor As Boolean = False
    Private _itmFüller_Seite_2_Ausgangshöhe As Integer = -1
    Private _PNR_N_zuletzt_in_Vervollständigung As String = "" ' zuletzt in bearbeitung geänderte Höhen- bzw. Lagekoordinaten
    Private _Zelle_beibehalten As Boolean = False
    Private _Zelle_beibehalten_X As Integer = 0
    Private _Zelle_beibehalten_Y As Integer = 0
    Private _Validierung_läuft As Boolean = False
    Private _Mivimextionssatz_gespeichert As Boolean = False
    Private WithEvents _ctrlStrecken As New ctrlAuswahlhilfe
    ''' <summary>
    ''' When set, Closing saves the initial values and recomputes points.
    ''' </summary>
    Private _Seite1_dirty As Boolean = False
    Private _Berechnung_läuft As Boolean = False
    Private _Berechnung As New Polarpunktberechnung_MideVo
    Private _Berechnung_Strecken As New List(Of String)
    Private _Berechnung_dStrDiff As New List(Of Double)
    Private _mehr_als_zwei_Passpunkte As Boolean = False
    ' Anzahl gefundener Punkte bei der Alt-Punkteingabe
    Private _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_PNR_ALT As String = String.Empty
    Private _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_PNR_NEU As String = String.Empty
    Private _Neupunktseite_Anzahl_gefundene_Punkte_aktualisieren_CACHE_Anzahl As Integer = 0
    Private _Verarbeite_Tastendruck As Boolean = False
    Private WithEvents Auswahlhilfe As New ctrlAuswahlhilfe
    Private _Auswahlhilfe_angezeigt As Boolean = False
    Private _txt_PNR_alt_geändert As Boolean = False
    Private _txtPNR_alt_Prüfung_läuft As Boolean = False
    Private _PNR_Liste_Ursprung As New List(Of String)
    Private _PNR_Liste_Ziel As New List(Of String)
    Private _PNR_Liste_Aktiv As New List(Of String)
    Private _zuletzt_gewählter_LST As String = ""
    ''' <summary>
    ''' Boolean-Variable, die anzeigt, ob diese Mivimextion im Anschluß an eine Polarpunktberechnung durchgeführt wird.
    ''' </summary>
    ''' <remarks>Dies kann direkt im Anschluß an die Polarpunktberechnung sein oder auch später, wenn das Projekt geöffnet wird und 
    ''' die Mivimextion durch den User gestartet wird.</remarks>
    Private _Polarpunkt_Mivimextion As Boolean = False
    ''' <summary>
    ''' Text-Variable, in der die Standpunktnummer der zuletzt berechneten Polarpunktberechnung gespeichert ist.
    ''' </summary>
    ''' <remarks>Wird zur kurzfristigen Speicherung der Standpunktnummer der aktuellen Polarpunktberechnung verwendet, um diese anzuzeigen.
    ''' Andernfalls müsste die Polarpunktberechnung mit Punkt_anhand_Nr() aufgerufen werden.</remarks>
    Private _Polarpunkt_Mivimextion_Standpunktnummer As String = ""
    ''' <summary>
    ''' In der Variablen werden für jeden Neupunkt die möglichen Nutzer-Punktcodes temp abgelegt um diese abzugleich mit der von der Mivimextion gelieferten Koordinatenart zu füllen
    ''' </summary>
    Private _Polarpunkte_Punktcodes As New List(Of Berechnungsschritt.mögliche_Punktcodes)
    Private _ist_Bearbeitenmodus_Automatik As Boolean = False
    ''' <summary>
    ''' Double.MinValue stands for "no station height".
    ''' </summary>
    Private _Standpunkthöhe As Double = Double.MinValue
    Private _Polar_mit_Höhenberechnung As Boolean = False
    Private _Polarpunkte_Höhenanschluss As New List(Of Polarpunkt)
    Private _Polarpunkte As New List(Of Polarpunkt)

#End Region

#Region "Public-Funktionen"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Bei Abschluss der Komponenteninitialisierung hinzuzufügende Initialisierungen
        StylePNR_Neupunkt.ForeColor = Globale_Objekte.Farbe_Koordinaten_NEU

        ' Grid auf Bildschirmbreite anheben. Es ist relativ egal, wo es liegt
        Grid_Paßpunkte.Location = New Point(0, Grid_Paßpunkte.Location.Y)
        ' The width is the 320 pixel base scaled. For example, factor 1.5 gives 480.
        Grid_Paßpunkte.Width = 320 * Skalierungsfaktor_X ' Width = 320

        Grid_Ergebnisse.Location = New Point(0, Grid_Ergebnisse.Location.Y)
        Grid_Ergebnisse.Width = 320 * Skalierungsfaktor_X ' Width = 320

        'Objektoptimierungen
        'angleich der Schriftgrößen 
        If ist_Hochformat_Bildschirm() Then
            '8/6
            For z = 0 To DetailView1.Pages.Count - 1
                ' Portrait mode has less room, so surrounding blanks are removed from the page tab
                ' texts.
                DetailView1.Pages(z).PagingItem.Text = DetailView1.Pages(z).PagingItem.Text.Trim
            Next

            StyleNormalE.Font = New Font("Tahoma", 8, FontStyle.Regular)
            StyleNr.Font = New Font("Tahoma", 8, FontStyle.Regular)
            StylePNR.Font = New Font("Tahoma", 8, FontStyle.Regular)
            StylePNR_Neupunkt.Font = New Font("Tahoma", 8, FontStyle.Regular)
            StyleTitel.Font = New Font("Tahoma", 8, FontStyle.Bold)
            StyleTitelE.Font = New Font("Tahoma", 8, FontStyle.Bold)

            'Lage Entwurf
            HeaderTitel.LabelAlignment = HorizontalAlignment.Center
            HeaderTitelB.NewLine = True
            HeaderTitelB.LabelAlignment = HorizontalAlignment.Center
            HeaderTitelB.ItemWidth = -1

            '1. Spalten anpassen
            colPNR_alt.MinimumWidth = 85
            colPNR_neu.MinimumWidth = 70
            colAktiv.MinimumWidth = 35

            colNr.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnHeader
            colPNR_alt.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnHeader
            colPNR_neu.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnHeader
            colAktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnEntries

            'Pnewsmartgrid anpassen
            Grid_Paßpunkte.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Grid_Paßpunkte.Top += 25
            Grid_Paßpunkte.Height += 10
            Item3.Height += 30
            itmLST_neu.NewLine = True
            ' The label width is aligned with the status combobox so both status lines start at
            ' the same column.
            itmLST_neu.LabelWidth = cmbLST_alt.LabelWidth

            'Ergebnisse Mivimextionssatz
            HeaderTitel2.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel2B.NewLine = True
            HeaderTitel2B.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel2B.ItemWidth = -1

            'Smartgridverbreitern
            Grid_Ergebnisse.Top += 55
            Grid_Ergebnisse.ScrollBars = System.Windows.Forms.ScrollBars.Both
            colPNR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnEntries
            ColDS.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnHeader
            ColDS1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnHeader
            ColR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnHeader
            ColDS.MinimumWidth = 40
            ColDS1.MinimumWidth = 40
            ColR.MinimumWidth = 40

            'Weitere Einstellungen
            itmMaxDH.NewLine = True
            itmMaxDH.LabelWidth = 80
            itmVerdrehung.NewLine = True
            itmVerdrehung.LabelWidth = 80

            cmdGrafik.NewLine = True
            cmdGrafik.LabelHeight = 4
            cmdMivimextion.LabelHeight = 4

            itmDS_erlaubt.NewLine = True
            itmDS_erlaubt.LabelWidth = 80

            HeaderTitel3.LabelAlignment = HorizontalAlignment.Center
            cmdTitel3B.NewLine = True
            cmdTitel3B.ItemWidth = -1

            txtPNR_alt.ItemWidth = -1
            txtPNR_neu.ItemWidth = -1

            ' The four buttons share a 36x29 size, sit on one row at Y 250, and are spaced 60
            ' pixels apart.
            cmdLinksNeu.Size = New Size(36, 29)
            cmdLinksNeu.Location = New Point(12, 250)
            cmdRechtsNeu.Size = New Size(36, 29)
            cmdRechtsNeu.Location = New Point(72, 250)
            cmdHinzu.Size = New Size(36, 29)
            cmdHinzu.Location = New Point(132, 250)
            cmdLöschen.Size = New Size(36, 29)
            cmdLöschen.Location = New Point(192, 250)

            ''FacharbeiterUmstellung      
            txtNeupunkt_SY.LabelWidth = 35
            txtNeupunkt_SY.ItemWidth = 110
            txtNeupunkt_GST.LabelWidth = 35
            txtNeupunkt_GST.ItemWidth = 110
            txtNeupunkt_KST.LabelWidth = 35
            txtNeupunkt_KST.ItemWidth = 110

            txtNeupunkt_ABM.LabelWidth = 40
            txtNeupunkt_DES.LabelWidth = 40
            cmbNeupunkt_OA.LabelWidth = 40

            cmbNeupunkt_Art.ItemWidth = -1

            Item12.Height += 10
        End If
    End Sub

    ''' <summary>
    ''' Clearing both flags makes the next Load start a fresh evaluation.
    ''' </summary>
    Public Sub Reset_BearbeitenModus()
        _Bearbeiten_Modus = False
        _Polarpunkt_Mivimextion = False
    End Sub
#End Region

#Region "Formular-Funktionen"

    Private Sub frmMivimextion_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Initial values are saved when page 1 was edited or the form runs in edit mode. Points
        ' are recomputed only outside edit mode.
        If _Seite1_dirty OrElse _Bearbeiten_Modus Then
            Berechnung_Ausgangswerte_Speichern()
            If Not _Bearbeiten_Modus Then
                Punkte_neu_berechnen()
            End If
        End If

        ' The displayed new point is written back to the list before any deletion decision below
        ' reads its step ID.
        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)

        ' Runs only outside edit mode, for a calculation the form was handed that was not marked
        ' as a saved mivimextion set. Whether it gets deleted depends on the checks below.
        If Not _Bearbeiten_Modus AndAlso _Berechnung_zum_Bearbeiten IsNot Nothing Then
            If Not _Mivimextionssatz_gespeichert Then
                ' Es muss hier geprüft werden, ob die aktuell aufgerufene Berechnung tatsächlich schon in der Datenbank gespeichert wurde - NACH oder WÄHREND der Berechnung
                Dim dieser_Mivimextionssatz_gespeichert As Boolean = False
                ' The flag set in this block causes deletion when it is true. That happens when
                ' saving is off, when there are no new points, or when the only new point still
                ' has step ID -1. With two or more new points the calculation is always kept.
                If Me.Speichern_aktiv Then
                    If Me._Neupunkte.Count = 1 Then
                        ' This branch runs only when exactly one new point exists, so
                        ' Position_aktuell has to be 0 here.
                        If Me._Neupunkte(Position_aktuell).Berechnungsschritt_ID = -1 Then
                            ' Der erste Neupunkt wurde NICHT gespeichert
                            ' Es kann davon ausgegangen werden, dass der Mivimextionssatz ebenfalls nicht gespeichert wurde.
                            dieser_Mivimextionssatz_gespeichert = True
                        End If
                    ElseIf Me._Neupunkte.Count = 0 Then
                        dieser_Mivimextionssatz_gespeichert = True
                    End If
                Else
                    dieser_Mivimextionssatz_gespeichert = True
                End If
                If dieser_Mivimextionssatz_gespeichert Then
                    _Berechnung_zum_Bearbeiten.Löschen()
                End If
            End If
        End If

        ' Load switched an incoming wait cursor to the default cursor for input. It is restored
        ' here so the calling polar point calculation still shows it.
        If _Polarpunkt_Mivimextion_WaitCursor Then Funktionen.Cursor_Waitcursor()

        ' All mode state is reset so the next Load takes the fresh-evaluation path, unless the
        ' caller sets edit or polar mode again.
        _Berechnung_zum_Bearbeiten = Nothing
        _Berechnung_Ausgangswerte = Nothing

        _Bearbeiten_Modus = False

        Me.DetailView1.BackgroundImage = Nothing
        Me.itmStandpunkthöhe.Visible = False
        ' Double.MinValue means "no station height", the same as the field's initial value.
        Me._Standpunkthöhe = Double.MinValue

        Me._Zelle_beibehalten = False

        Me._Polarpunkt_Mivimextion = False
        Me._ist_Bearbeitenmodus_Automatik = False
        Me._Mivimextionssatz_gespeichert = False

        ' Editing is locked by column index, so reordering the grid columns changes which columns
        ' get locked.
        Me.Grid_Paßpunkte.FullRowSelect = False
        Me.Grid_Paßpunkte.Columns(1).EditMode = Renvaren.Controls.SmartGrid.EditMode.Off
        Me.Grid_Paßpunkte.Columns(2).EditMode = Renvaren.Controls.SmartGrid.EditMode.Off


        ' Page 1 is the default page. Callers that need another page change this after closing has
        ' reset it.
        Me.ItemPageBreak3.Visible = True ' Im Standardfall ist der USER auf Seite 1. Ansonsten wird der Wert hier verändert
    End Sub

    Private Sub LST_Combobox_füllen()
        ' This flag lets the change handlers tell a code-driven refill from a user selection. It
        ' is cleared only after the first entry has been selected.
        Me._LST_Combobox_wird_per_Code_geändert = True
        cmbLST_alt.Clear()
        For x As Integer = 0 To Globale_Objekte.Parameter.Lagestati.Count - 1
            cmbLST_alt.Add(Globale_Objekte.Parameter.Lagestati(x).LST)
        Next
        cmbLST_alt.SelectedIndex = 0
        Me._LST_Combobox_wird_per_Code_geändert = False
    End Sub

    Private Sub frmMivimextion_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' 2.) Initialisierungen
        '       A) - Formular wird initialisiert
        Me.KeyPreview = True
        Skalieren(Me, 0, 0)

        '       B) Form initialisieren
        Me.Neuauswertung_wurde_abgebrochen = False
        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        Funktionen.Combobox_optionale_Punktcodes_ergänzen(Me.cmbNeupunkt_Art, Berechnungsschritt.Typdefinitionen_BS.Mivimextion, 1)

        Funktionen.TABLET_numerische_Tastatur_anzeigen()

        ' Itemfüllergrößen einmalig zwischenspeichern, damit bei einer 2. Mivimextion keine doppelten Höhenunterschiede entstehen
        If Me._itmFüller_Seite_2_Ausgangshöhe = -1 Then
            Me._itmFüller_Seite_2_Ausgangshöhe = Me.itmFüller_Seite2.Height
            ' In portrait mode this captured Y already includes the 25 pixel shift applied in the
            ' constructor.
            Me._GridPaßpunkte_Start_Location_Y = Me.Grid_Paßpunkte.Location.Y
        End If

        If Me.DetailView1.Pages(1).IsCurrent = True Then
            ' User steht auf Seite 2, daher: 
            ' Neuberechnung der Höhe der Füller-ITM
            Me.Seite2_FüllItem_Größe_aktualisieren(Me._Paßpunkte.AnzPP <= 2)
        End If
        ' Labels aktualisieren, da all diese Werte Berechnugsabhängig sind
        Me.itmLST_neu.Text = Globale_Objekte.Parameter.LST


        ' Only a fresh evaluation clears and rebuilds the form. In edit or polar mode the data
        ' prepared by the caller is kept.
        If Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion Then
            LST_Combobox_füllen()

            DetailView1.Pages(0).Show()

            Me.Leeren() ' Alle Variablen initialisieren

            ' NEUAUSWERTUNG ist nachstehend. Also erst einen Paßpunkt anzeigen
            Me.Neue_Paßpunkteingabe_hinzufügen()

            ' Fokussetzung muss erfolgen, sonst wird das DetailView nach Neuanmeldung an den DetailView immer oben angezeigt, was ja falsch ist
            Me.DetailView1.Focus() ' Fokus auf LST setzen
            ' The status combobox is selected but its list stays closed, so the first key press
            ' goes into the field.
            Me.DetailView1.SelectedItem = Me.cmbLST_alt
            Me.cmbLST_alt.DroppedDown = False

        End If
        _Polarpunkt_Mivimextion_WaitCursor = False
        ' The default cursor is set only when a polar mivimextion arrives with the wait cursor
        ' active. The flag remembers this so Closing can restore it.
        If _Polarpunkt_Mivimextion AndAlso System.Windows.Forms.Cursor.Current Is Cursors.WaitCursor Then
            _Polarpunkt_Mivimextion_WaitCursor = True
            Funktionen.Cursor_Default()

        End If

        ' The save preset is reread on every Load, so a change made during the previous run is not
        ' carried over.
        Me.Speichern_aktiv = Globale_Objekte.Parameter.Vorwahl_BerechnungSpeichern_interpretiert

        ' The save pictures are shown only for a fresh evaluation, which is the same case in which
        ' the title below is padded.
        Me.ItemPicture_Speichern1.Visible = (Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion)
        Me.ItemPicture_Speichern2.Visible = (Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion)

        Me.ItemPicture_Speichern11.Visible = (Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion)
        Me.ItemPicture_Speichern12.Visible = (Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion)

        Me.ItemPicture_Speichern21.Visible = (Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion)
        Me.ItemPicture_Speichern22.Visible = (Not _Bearbeiten_Modus AndAlso Not _Polarpunkt_Mivimextion)
        ' The padding is the scale factor rounded away from zero in spaces, plus six fixed spaces.
        ' For example, factor 1.5 gives 2 + 6 = 8 leading spaces.
        Me.HeaderTitel.Label = If(_Bearbeiten_Modus OrElse _Polarpunkt_Mivimextion, "Helmertmivimextion", String_anhand_Zeichen_und_Anzahl(" ", RoundAwayFromZero(Globale_Objekte.Skalierungsfaktor_X, 0)) & "      Helmertmivimextion")
        If _Polarpunkt_Mivimextion Then
            ' The station number is appended only when it is set and not "0".
            If _Polarpunkt_Mivimextion_Standpunktnummer IsNot Nothing AndAlso _Polarpunkt_Mivimextion_Standpunktnummer <> "" AndAlso _Polarpunkt_Mivimextion_Standpunktnummer <> "0" Then
                Me.HeaderTitel.Label &= ", <" & _Polarpunkt_Mivimextion_Standpunktnummer & ">"
            End If
        End If
        Dim _bildschirmausnutzung_maximal As Boolean = False
        If ist_Hochformat_Bildschirm() Then
            _bildschirmausnutzung_maximal = True

            ' In portrait mode the padding is trimmed again, because the save pictures are
            ' positioned differently there.
            HeaderTitel.Label = HeaderTitel.Label.Trim
        End If
        Me.HeaderTitel2.Label = Me.HeaderTitel.Label
        Me.HeaderTitel3.Label = Me.HeaderTitel.Label

        ' Landscape only. Portrait layout for these headers was already set in the constructor.
        If Not _bildschirmausnutzung_maximal Then
            Me.HeaderTitelB.Visible = Not _Polarpunkt_Mivimextion
            Me.HeaderTitelB.NewLine = _Polarpunkt_Mivimextion
            Me.HeaderTitel2B.Visible = Not _Polarpunkt_Mivimextion
            Me.HeaderTitel2B.NewLine = _Polarpunkt_Mivimextion
        End If
        ' In polar mode the control point input header is hidden and a separator is shown instead.
        Me.HeaderEingabePaßpunkte.Visible = Not _Polarpunkt_Mivimextion
        Me.itmTrennerPaßpunktTrafo.Visible = _Polarpunkt_Mivimextion


        'Postionierung und Größenanpassung zu Grid_Paßpunkte und Grid_Ergebnisse
        Dim _Grid_Paßpunkte_Location As Point
        _Grid_Paßpunkte_Location.X = Me.Grid_Paßpunkte.Location.X
        ' In polar mode the grid moves up 10 pixels in portrait or 20 in landscape, into the space
        ' of the hidden input header. For example, a start Y of 100 gives 80 in landscape.
        _Grid_Paßpunkte_Location.Y = If(_Polarpunkt_Mivimextion, Me._GridPaßpunkte_Start_Location_Y - If(_bildschirmausnutzung_maximal, 10, 20), Me._GridPaßpunkte_Start_Location_Y)
        Me.Grid_Paßpunkte.Location = _Grid_Paßpunkte_Location
        ' The control point grid is stretched to the bottom edge of the results grid. For example,
        ' results at Y 200 with height 150 and this grid at 80 give a height of 270.
        Me.Grid_Paßpunkte.Height = Me.Grid_Ergebnisse.Location.Y + Me.Grid_Ergebnisse.Height - _Grid_Paßpunkte_Location.Y

        ' The in-cell editor uses the grid font so edited text matches the displayed rows.
        Grid_Paßpunkte.EditingTextBox.Font = Grid_Paßpunkte.Font

        Me.Grid_Paßpunkte.Width = 320 * Skalierungsfaktor_X ' Width = 320

        Me.Grid_Ergebnisse.Width = 320 * Skalierungsfaktor_X ' Width = 320

    End Sub

    Private Sub Leeren()
        Me.Neuauswertung_wurde_abgebrochen = False
        Me.Trafo_nur_Ergebnisse_anzeigen(False)
        Me._Punkte_Ursprung.Clear()
        Me._Punkte_Ziel.Clear()
        Me._Lagen_Ursprung.Clear()
        Me._Lagen_Ziel.Clear()
        Me._Höhen_Ursprung.Clear()
        Me._Höhen_Ziel.Clear()
        Me._ist_Altpunkt_Ursprung.Clear()
        Me._ist_Altpunkt_Ziel.Clear()

        Me.Grid_Paßpunkte.Rows.Clear()
        Me.Grid_Ergebnisse.Rows.Clear()

        Me.Controls_sichtbarkeit_steuern(-1)

        ' The list always holds at least one empty new point, and the current position is reset to
        ' it, so displaying the current new point has an entry to show.
        Me._Neupunkte.Clear() ' Liste der Neupunkte-Objekte initialisieren (alle Objekte löschen)
        Me._Neupunkte.Add(New Neupunkt) ' 1x leeres Neupunkt-Objekt hinzufügen 
        Me.Position_aktuell = 0

        _Polarpunkt_Mivimextion = False

        ' Without a new edit, Closing then neither saves initial values nor recomputes points.
        Me._Seite1_dirty = False
        Aktuellen_Neupunkt_anzeigen()

    End Sub
#End Region

End Class
