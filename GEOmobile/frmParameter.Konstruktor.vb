' Sets up the parameter dialog after the designer has built its controls, in three steps. First it
' applies the INI switch for several point-number ranges. Then, on a portrait screen only, it
' applies a compact layout. Last it fills the antenna, error-limit, channel and network-ID combos
' from code. ReInit lets the same instance be reused with a new cancel permission, and the
' Disposed handler releases helper controls held in fields declared outside this file.
Imports NorbeTia.GNSS
Imports NorbeTia.Basis

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Defaults to True, matching the optional constructor and ReInit argument; only ReInit copies
    ''' it onto cmdAbbrechen.Enabled.
    ''' </summary>
    Private _Abbrechen_Erlaubt As Boolean = True

    ''' <summary>
    ''' Auto-implemented read-only property, so the list reference is fixed at construction but
    ''' callers can still add and remove entries.
    ''' </summary>
    Public ReadOnly Property Lagestaten_aus_XML As New List(Of Lagestatus)


    ''' <summary>
    ''' InitializeComponent must run first, because every later statement changes properties of
    ''' designer-created items.
    ''' </summary>
    Public Sub New(Optional Abbrechen_Erlaubt As Boolean = True)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Only the exact INI string "1" enables the combo; any other value, including empty,
        ' leaves the designer settings as they are.
        If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
            ' A blank label of width 0 with NewLine False puts the text box on the same row as the
            ' now-visible combo.
            txtPNR_als_nächstes.Label = " "
            txtPNR_als_nächstes.LabelWidth = 0
            txtPNR_als_nächstes.NewLine = False
            cmbPNR_als_nächstes.Visible = True
        End If

        If Funktionen.ist_Hochformat_Bildschirm() Then

            ' Two 110-wide buttons at x=5 and x=125 leave a 10-pixel gap, so the cancel button
            ' ends at x=235.
            Me.cmdOK.Size = New Size(110, 29)
            Me.cmdOK.Location = New Point(5, 288)
            Me.cmdAbbrechen.Size = New Size(110, 29)
            Me.cmdAbbrechen.Location = New Point(125, 288)

            ItemPageBreak1.Text = "&Grundeinstellung"
            ItemPageBreak2.Text = ItemPageBreak2.Text.Trim
            ItemPageBreak3.Text = ItemPageBreak3.Text.Trim
            ItemPageBreak4.Text = ItemPageBreak4.Text.Trim
            ItemPageBreak_MideVo1.Text = ItemPageBreak_MideVo1.Text.Trim

            ' Stays 0 unless the number-range combo is shown, so Item27 below keeps its full 72
            ' height in that case.
            Dim H_cmbPNR_als_nächstes As Integer = 0
            If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
                cmbPNR_als_nächstes.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TextValueMultiLineCenter
                cmbPNR_als_nächstes.Label = "nächste Neu-PNR:"
                cmbPNR_als_nächstes.ItemWidth = 135
                txtPNR_als_nächstes.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TextValueMultiLineCenter
                H_cmbPNR_als_nächstes = cmbPNR_als_nächstes.Height
            End If

            cmbSpeichernVorwahl.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TextValueMultiLineCenter

            cmbBundesland.ItemWidth = -1
            chkErsterStandpunktÖrtlich_Codierung_auswerten.Text = "1. ört. Standpunkt: Punktcodes ausw."
            ' The spacer gives up the combo's height. For example, a combo 20 high leaves 72 - 20
            ' = 52.
            Item27.Height = 72 - H_cmbPNR_als_nächstes

            cmdGrund_als_Standard.LabelWidth = 0
            cmdGrund_als_Standard.Height = 20
            cmdGrund_als_Standard.ItemWidth = -1

            cmbGNSS_Antenne.LabelWidth = 90
            cmbGNSS_Antenne.Label = "Antenne:"

            txtGNSS_Seriennummer.NewLine = True
            txtGNSS_Seriennummer.LabelWidth = 90

            cmbGNSS_Schnittstelle.LabelWidth = 90
            cmbGNSS_Schnittstelle.ItemWidth = 240
            ItemGNSS_SchnittstelleTrenner.Visible = True
            ItemGNSS_SchnittstelleTrenner.NewLine = True
            cmdGNSS_Schnittstelle_Konfigurieren.NewLine = True
            cmdGNSS_Schnittstelle_Konfigurieren.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TextOnlyCentered
            cmdGNSS_Schnittstelle_Konfigurieren.LabelWidth = 90
            cmdGNSS_Schnittstelle_Konfigurieren.ItemWidth = 240
            ItemGNSS_Trenner_1.Height = 8
            cmbGNSS_Internetzugang.LabelWidth = 90
            cmbGNSS_Internetzugang.ItemWidth = 240

            ' The 90-wide spacer matches the 90-wide labels above, so the three 50-wide buttons
            ' (150 in all) start under the combo values.
            ItemGNSS_Trenner_3.ItemWidth = 90
            ' The point size drops to 7 and the captions are abbreviated so each button fits in
            ' its 50-pixel width.
            cmdGNSS_INET_neu.TextFont = New Font(cmdGNSS_INET_neu.TextFont.Name, 7, FontStyle.Regular)
            cmdGNSS_INET_neu.ItemWidth = 50
            cmdGNSS_INET_bearbeiten.TextFont = New Font(cmdGNSS_INET_bearbeiten.TextFont.Name, 7, FontStyle.Regular)
            cmdGNSS_INET_bearbeiten.Text = "bearb."
            cmdGNSS_INET_bearbeiten.ItemWidth = 50
            cmdGNSS_INET_löschen.TextFont = New Font(cmdGNSS_INET_löschen.TextFont.Name, 7, FontStyle.Regular)
            cmdGNSS_INET_löschen.Text = "lösch."
            cmdGNSS_INET_löschen.ItemWidth = 50
            cmbGNSS_RTK_Profil.LabelWidth = 90
            cmbGNSS_RTK_Profil.ItemWidth = 240

            ' Same alignment as the internet-access buttons: a 90 spacer, then three 50-wide
            ' buttons for the RTK profile.
            ItemGNSS_Trenner_6.ItemWidth = 90
            cmdGNSS_RTK_neu.TextFont = New Font(cmdGNSS_RTK_neu.TextFont.Name, 7, FontStyle.Regular)
            cmdGNSS_RTK_neu.ItemWidth = 50
            cmdGNSS_RTK_bearbeiten.TextFont = New Font(cmdGNSS_RTK_bearbeiten.TextFont.Name, 7, FontStyle.Regular)
            cmdGNSS_RTK_bearbeiten.Text = "bearb."
            cmdGNSS_RTK_bearbeiten.ItemWidth = 50
            cmdGNSS_RTK_löschen.TextFont = New Font(cmdGNSS_RTK_löschen.TextFont.Name, 7, FontStyle.Regular)
            cmdGNSS_RTK_löschen.Text = "lösch."
            cmdGNSS_RTK_löschen.ItemWidth = 50

            ItemGNSS_Trenner_4.Height = 8
            Item24.Height += 2
            Item26.Height += 2
            ItemGNSS_Trenner_7.Height += 2
            Item20.Height += 2

            cmdGNSS_Einstellungen.LabelWidth = 90
            cmdGNSS_Einstellungen.Text = "allg. Einstellungen"


            cmdGNSS_als_Standard.LabelWidth = 0
            cmdGNSS_als_Standard.Height = 20
            cmdGNSS_als_Standard.ItemWidth = -1

            cmbTachymetertyp.Label = "Tachymeter:"
            cmbTachymetertyp.LabelWidth = 85
            cmbTachymeterSchnittstelle.LabelWidth = 85
            ItemcmdBluetooth_Platzhalter.ItemWidth = 85

            cmbFunkLinknummer.Label = "Alrinor-Linknr.:"
            cmbFunkLinknummer.LabelWidth = 85
            ' Relative change: it narrows whatever width the designer gave this combo by 55.
            cmbFunkLinknummer.ItemWidth -= 55

            cmbLinExzArt.LabelWidth = 85
            cmbSollwertabsteckung.Label = "Sollwertabs.:"
            cmbSollwertabsteckung.LabelWidth = 85

            Item17.Height += 54

            cmdPolar_als_Standard.LabelWidth = 0
            cmdPolar_als_Standard.Height = 20
            cmdPolar_als_Standard.ItemWidth = -1

            cmbLST.Label = "akt. LST:"
            cmbLST.LabelWidth = 60
            cmbLST.ItemWidth = 120

            txtoptionale_LST.Label = "opt. LST:"
            txtoptionale_LST.LabelWidth = 60
            txtoptionale_LST.ItemWidth = 180

            cmdAuswahl.ItemWidth = 60
            cmbVorschrift.LabelWidth = 115
            cmbFehlergrenze.LabelWidth = 115
            cmdmittlRechtswert.ItemWidth = 115
            cmdmittlGelHöhe.ItemWidth = 115

            ItemTrenner_Erdradius.Visible = True
            ItemTrenner_Erdradius.NewLine = True
            ItemTrenner_Erdradius.Height = 4
            txtErdradius.NewLine = True
            txtErdradius.LabelWidth = 120
            txtErdradius.ItemWidth = 190

            ItemTrenner_Faktor.Visible = True
            ItemTrenner_Faktor.NewLine = True
            ItemTrenner_Faktor.Height = 8
            headerFakt.NewLine = True
            headerFakt.LabelWidth = 0
            headerFakt.RoundedCorner = Renvaren.Controls.DetailView.RoundedCornerStyles.All
            headerFakt.TextAlign = HorizontalAlignment.Center
            ' This is only the initial caption; nothing in this file updates the factor shown.
            headerFakt.Text = "Faktor: 1.0000000"

            Item13.Height += 2

            cmdLSTalsStandard.LabelWidth = 0
            cmdLSTalsStandard.Height = 20
            cmdLSTalsStandard.ItemWidth = -1
            cmbHST.Label = "akt. HST:"
            cmbHST.LabelWidth = 60
            cmbHST.ItemWidth = 120
            itmHSTBeschreibung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TextValueMultiLineCenter
            cmbUndulationstabelle.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TextValueMultiLineCenter
            Item34.Height += 22


            cmdHSTalsStandard.LabelWidth = 0
            cmdHSTalsStandard.Height = 20
            cmdHSTalsStandard.ItemWidth = -1

        End If


        ' The geoid table stays visible with either a geoid licence module or a licence-free geoid
        ' database present; without both it is hidden.
        If Globale_Objekte.Lizenz.Modul_Geoid = 0 Then
            If Not Geoid_Höhen_SQLite.Lizenzfreie_Datenbank_vorhanden() Then
                cmbUndulationstabelle.Visible = False
            End If
        End If


        _Abbrechen_Erlaubt = Abbrechen_Erlaubt

        ' The built-in receiver entry is offered only on devices with a supported GPS module, and
        ' the base antenna only when the licence office name contains the literal below (compared
        ' after ToLower). Every other type is always listed.
        Dim Antennentypen As List(Of String) = GNSS_Antenne_Basis.GNSS_Antennentypen()
        Dim Bezeichnung_Roverantenne As String = GNSS_Antenne_Basis.Bezeichnung_zu_Antennentyp(GNSS_Antenne_Basis.mögliche_Antennentypen.INTERNES_GPS_MODUL)
        Dim Bezeichnung_Basisantenne As String = GNSS_Antenne_Basis.Bezeichnung_zu_Antennentyp(GNSS_Antenne_Basis.mögliche_Antennentypen.Basisantenne)
        For Each str As String In Antennentypen
            Select Case str
                Case Bezeichnung_Roverantenne
                    If Softlock.Geräteinformationen.hat_unterstütztes_GPS_Modul Then
                        Me.cmbGNSS_Antenne.Add(str)
                    End If
                Case Bezeichnung_Basisantenne
                    If Globale_Objekte.Lizenz.Büroname.ToLower.Contains("ixritra") Then
                        Me.cmbGNSS_Antenne.Add(str)
                    End If
                Case Else
                    Me.cmbGNSS_Antenne.Add(str)
            End Select
        Next


        cmbFehlergrenze.Clear()
        ' Casts each index 0 .. count-1 to the enum, which assumes its values run without gaps
        ' from 0. Values with an empty description are skipped, so combo positions match enum
        ' values only up to the first skipped one.
        For i = 0 To [Enum].GetValues(GetType(Fehlergrenzen.mögliche_Fehlergrenzen)).Length - 1
            If Not String.IsNullOrEmpty(Fehlergrenzen.Bezeichnung_zu_Fehlergrenze(CType(i, Fehlergrenzen.mögliche_Fehlergrenzen))) Then
                cmbFehlergrenze.Add(Fehlergrenzen.Bezeichnung_zu_Fehlergrenze(CType(i, Fehlergrenzen.mögliche_Fehlergrenzen)))
            End If
        Next

        cmbFunkKanal.Clear()
        ' Fills 30 entries "1" to "30", so position 0 holds channel 1.
        For i = 1 To 30
            cmbFunkKanal.Add(i.ToString)
        Next

        cmbFunkNetzwerkID.Clear()
        ' Fills 255 entries "1" to "255"; 0 is never offered.
        For i = 1 To 255
            cmbFunkNetzwerkID.Add(i.ToString)

        Next

        ' Runs after the licence check above, so even a visible geoid table combo starts disabled.
        cmbUndulationstabelle.Enabled = False

    End Sub

    ''' <summary>
    ''' Reuses an existing instance. Unlike the constructor, this immediately applies the flag to
    ''' the cancel button.
    ''' </summary>
    Public Sub ReInit(Optional Abbrechen_Erlaubt As Boolean = True)

        _Abbrechen_Erlaubt = Abbrechen_Erlaubt

        cmdAbbrechen.Enabled = _Abbrechen_Erlaubt

    End Sub


    ''' <summary>
    ''' Each helper is disposed only if its field has been assigned, so one that was never created
    ''' causes no null access.
    ''' </summary>
    Private Sub frmParameter_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Auswahlhilfe IsNot Nothing Then Auswahlhilfe.Dispose()
        If _ctrlGNSS_allgemeine_Einstellungen IsNot Nothing Then _ctrlGNSS_allgemeine_Einstellungen.Dispose()
        If _ctrlGNSS_Internetzugang IsNot Nothing Then _ctrlGNSS_Internetzugang.Dispose()
        If _ctrlGNSS_RTK_Profil IsNot Nothing Then _ctrlGNSS_RTK_Profil.Dispose()
    End Sub

End Class
