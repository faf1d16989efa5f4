Option Explicit On
Option Infer Off

Imports System
Imports System.Data.SqlClient
Imports System.String
Imports System.Data.OleDb

Imports NorbeTia
Imports NorbeTia.GNSS
Imports NorbeTia.Tachymeter

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbUndulationstabelle As ItemCombobox_MideVo
    Friend WithEvents Item34 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdHSTalsStandard As ItemLink_MideVo
    Friend WithEvents cmdLSTalsStandard As ItemLink_MideVo
    Friend WithEvents Item35 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmHSTBeschreibung As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak_Disto As ItemPageBreak_MideVo
    Friend WithEvents Item36 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbDistotyp As ItemCombobox_MideVo
    Friend WithEvents Item37 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdDisto_Bluetooth As ItemLink_MideVo
    Friend WithEvents cmdDisto_als_Standard As ItemLink_MideVo
    Friend WithEvents Item38 As Renvaren.Controls.DetailView.Item

#Region " Deklarationen "
    Private Const Text_Bluetooth As String = "Bluetooth"
    Private Const Text_TCP_IP As String = "TCP/IP"
    Private Const Text_Funk As String = "Funk"
    Private Const Text_USB As String = "USB"

    'Seite 1 - Aufnahme/Abschecken (Projektparameter)
    'Seite 2 - GNSS (Geräteparameter)
    Private _ctrlGNSS_allgemeine_Einstellungen As ctrlGNSS_allgemeine_Einstellungen
    Private _ctrlGNSS_Internetzugang As ctrlGNSS_Internetzugang
    Private _ctrlGNSS_RTK_Profil As ctrlGNSS_RTK_Profil
    Private _Lagestaten_Projekt As New List(Of Lagestatus)
    Private _Höhenstaten_aus_XML As New List(Of Höhenstatus)
    Private _Höhenstaten_Projekt As New List(Of Höhenstatus)

    ''' <summary>
    ''' Nothing until an array is assigned, so reading it earlier needs a check for Nothing.
    ''' </summary>
    Private _nächste_PNR_zu_Objektart As String()

    ''' <summary>
    ''' Starts as False; no calculation counts as running until code sets it.
    ''' </summary>
    Private _Berechnung_läuft As Boolean

    'Auswahlhilfe:
    'Rollenwechsel bei den Eigenschaften, dies erfolgt aber nur für public Eigenschaften.
    Private _Auswahlhilfe_Item As Object    'Klasse um mehrere Controls zusammen zu fassen. (ImageButton + Label... )
    Private _Auswahlhilfe_angezeigt As Boolean
    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Private _anzeige_wird_aufgebaut As Boolean

    'Seite 2 - GNSS (Geräteparameter)
    Private _cmbGNSS_Antenne_Changed As Boolean

    ''' <summary>
    ''' These counters and limits start at 0 or 0.0 until assigned, so a zero here may mean "not
    ''' loaded yet" as well as a real value.
    ''' </summary>
    Private _KQ_Prüfen As Integer
    Private _DOP_Prüfen As Integer
    Private _KQ_Grenzwert As Double
    Private _DOP_Grenzwert As Double
    Private _Epochen_Grenzwert As Double
    Private _Elevationswinkel As Integer
    Private _Höhenoffset As Double
    Private _Messung_automatisch_beenden As Boolean
    Private _Messung_automatisch_beenden_Epochen As Integer
    ''' <summary>
    ''' Nothing, not an empty string, until a value is assigned.
    ''' </summary>
    Private _Mivimextionssatz As String

    Private _GNSS_allgemeine_Einstellungen_werden_angezeigt As Boolean 'So wird verhindert das Anzeigen mehrfach passiert.

    Private _GNSS_Internetprofil_wird_angezeigt As Boolean
    ''' <summary>
    ''' Nothing until a list is created, not an empty list, so code reading it first must allow for
    ''' Nothing.
    ''' </summary>
    Private _Internetprofile As List(Of GNSS.Internetprofil)

    Private _GNSS_RTK_Profil_wird_angezeigt As Boolean
    ''' <summary>
    ''' Nothing until a list is created, like the internet profiles above.
    ''' </summary>
    Private _RTK_Profile As List(Of GNSS.RTK_Profil)

    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Private _cmbPNR_als_nächstes_läuft As Boolean

#End Region 'Deklarationen

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only release the designer's components when called through Dispose, not from a
        ' finalizer. Components is Nothing when the designer added none, so the check also
        ' prevents a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class always gets its Dispose call, on both the disposing and the finalizer
        ' path, so its own cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
