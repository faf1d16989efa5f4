Imports System.IO
Imports MideVo_Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, so the component list must
        ' not be touched. Components is Nothing when the designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs in both cases, and after the components, so the form's own cleanup
        ' always happens.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new instance moves any Handles-clause handlers from the old
    ''' object to the new one. Setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents CtrlMenü1 As GEO_mobile.ctrlMenü
    Friend WithEvents BatteryLife1 As MideVo_Controls.BatteryLife_Prozent_MideVo
    Friend WithEvents cmdAuftragsnr_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents lbArbeitsdatei As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so handlers can touch controls directly,
    ''' but a slow handler freezes the window.
    ''' </summary>
    Friend WithEvents tmrAkku_und_Speicher As System.Windows.Forms.Timer
    Friend WithEvents ImageList_Korrekturmodus As Renvaren.Controls.ImageListEx
    Friend WithEvents DetailView2 As MideVo_Controls.DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPunktanzahl As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemProjektname As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAuftragsnr_Dateiname As System.Windows.Forms.ComboBox
    Friend WithEvents pnlProjektverwaltung As System.Windows.Forms.Panel
    Friend WithEvents ItemLST As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemHST As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Speichern_Titelleiste As System.Windows.Forms.ImageList
    Friend WithEvents tmrDemo As System.Windows.Forms.Timer
    Friend WithEvents tmrGeo8_Austausch As System.Windows.Forms.Timer
    Friend WithEvents DetailView1 As MideVo_Controls.DetailView_MideVo
    Friend WithEvents tmrSekündlich As System.Windows.Forms.Timer
    Friend WithEvents GridProjekte As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Column4 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column5 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Style2 As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents HeaderTitel1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTitel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdProjekt_öffnen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdProjekt_neu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdProjekt_Info As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdProjekt_löschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSpeichern As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmArbeitsdatei As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdProjekt_umbenennen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents ItemHST_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Speichern_Titelleiste32 As System.Windows.Forms.ImageList
    Friend WithEvents ImageListGPS64 As System.Windows.Forms.ImageList
    Friend WithEvents cmdGPS_Position As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb

#Region "Feldvariablen"
    Private _Dateiname As String
    Private _currentDomain As AppDomain
    Private _mySplash As frmSplashscreen
    Friend WithEvents _Programminfo_OverlayForm As MideVo_Controls.NorbeTia_OverlayForm
    Private _Programminfo_OverlayForm_abgebrochen As Boolean
    Private _ProgrammInfo As ctrlProgrammInfo
    Private _Meldung_wenig_Akku_gezeigt As Boolean
    ''' <summary>
    ''' Byte limits the percentage to 0 to 255, and it cannot go negative.
    ''' </summary>
    Private _Meldung_wenig_Akku_Prozent As Byte
    Private _Meldung_wenig_freier_Speicher_MB_nächste_Warnung As Integer
    Private _Batteriestatus_Refresh_Zähler As Integer
    Private _Batteriestatus_Refresh_letzter_AkkuStand As Byte
    Private _Batteriestatus_Refresh_Laden_aktiv As Boolean
    ''' <summary>
    ''' This is Nothing until an array is assigned, so check it before reading Length.
    ''' </summary>
    Private _Vorhandene_Dateien As FileInfo()

    Private _Auftragsnummern_Wahl_Zwingen As Boolean
    Private _Vorwahl_Dateiname As String
    Private _Arbeitsdateimodus As Boolean
    Private _Arbeitsdateiname As String
    Private _Projekt_ausgewählt_läuft As Boolean
    Private _Projektverwaltung_angezeigt_Datei As String
    Private _GPS_Animation_ImageIndex As Integer
    Private _Export_Request_Datei_wird_verarbeitet As Boolean
    Private _GridBerechnungsdateien_Multi_Löschmodus_aktiv As Boolean
    ''' <summary>
    ''' Until assigned, sorting starts at column number 0 with _Sortierung_aufsteigend False.
    ''' </summary>
    Private _Sortierung_nach_Spaltennr As Integer
    Private _Sortierung_aufsteigend As Boolean
#End Region

End Class
