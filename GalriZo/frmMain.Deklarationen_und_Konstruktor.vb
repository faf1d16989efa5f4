' Holds the main form's shared state and its constructor. Most data kinds, named by short codes
' such as LST, HST, SY and RH, get a list of entries, a BindingSource and two path strings, one
' for the device copy and one for the local copy. Boolean flags and counters track loading, backup
' settings, installations and device name lookups. The constructor first lets the designer create
' the controls. It then stops the program unless the culture uses a comma as the decimal
' separator, starts JIT profiling, builds the LST grid and its data bindings, and finally applies
' styles to every control.
Imports System.ComponentModel
Imports System.Runtime
Imports System.Xml
Imports Ixritra.Funktionen
Imports GSMessagebox
Imports WindowsFirewallHelper
Imports Nini.Config

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Deklarationen / Properties "

    Public Programmname As String = "GalriZo"
    Private _dirty As Boolean = False
    ''' <summary>
    ''' Entry lists for each data kind. They start empty and are shared by the other parts of this
    ''' partial class.
    ''' </summary>
    Private _Symbolcodes As New List(Of Symbolcode)
    Private _Reflektorhöhen As New List(Of Reflektorhoehe)
    Private _Exzentren As New List(Of Exzentrum)
    Private _Prismen As New List(Of Prisma)
    Private _Abmarkungsarten As New List(Of Abmarkungsart)
    Private _Herkuenfte As New List(Of Herkunft)
    Private _Genauigkeitsstufen As New List(Of Genauigkeitsstufe)
    Private _Koordinatenstatus As New List(Of EinKoordinatenstatus)
    Private _Bemerkungen As New List(Of Bemerkung)
    Private _Meßstapel As New List(Of Meßstapel)
    Private _Lagestati As New List(Of StandardWert)
    Private _Höhenstati As New List(Of Höhenstatus)
    Private _Linienarten_G8L As New List(Of Linienart_G8L)
    ''' <summary>
    ''' BindingSources whose abbreviations match the lists and path fields. They are created here,
    ''' so they are never Nothing when the constructor runs.
    ''' </summary>
    Private BS_LST As New BindingSource
    Private BS_HST As New BindingSource
    Private BS_SY As New BindingSource
    Private BS_RH As New BindingSource
    Private BS_Exzentren As New BindingSource
    Private BS_Prismen As New BindingSource
    Private BS_ABM As New BindingSource
    Private BS_DES As New BindingSource
    Private BS_GST As New BindingSource
    Private BS_KST As New BindingSource
    Private BS_Bemerkungen As New BindingSource
    Private BS_Meßstapel As New BindingSource
    ''' <summary>
    ''' Install data, filled later. The two flags below both start False until that work has run.
    ''' </summary>
    Private _GEOINT_Installationen As New List(Of Funktionen.GEOINT_Installation)
    Private _Compact_Framework_35_installiert As Boolean = False
    Private _Installationen_initialisiert As Boolean = False
    Private _GetDeviceName_Zähler As Integer = 0
    Private _DeviceName As String = "..."
    ''' <summary>
    ''' Paths on the device side. Each is empty until it is set, so an empty value means no path is
    ''' known yet.
    ''' </summary>
    Private _Device_LST_xml As String = String.Empty
    Private _Device_HST_xml As String = String.Empty
    Private _Device_SY_xml As String = String.Empty
    Private _Device_RH_xml As String = String.Empty
    Private _Device_Exzentren_xml As String = String.Empty
    Private _Device_Prismen_xml As String = String.Empty
    Private _Device_ABM_xml As String = String.Empty
    Private _Device_DES_xml As String = String.Empty
    Private _Device_GST_xml As String = String.Empty
    Private _Device_KST_xml As String = String.Empty
    Private _Device_Bemerkungen_xml As String = String.Empty
    Private _Device_Meßstapel_xml As String = String.Empty
    Private _Device_GEOINT_ini As String = String.Empty
    Private _Device_Linienarten_G8L As String = String.Empty
    ''' <summary>
    ''' Local counterparts of the device paths above, paired by the same suffix.
    ''' </summary>
    Private _lokal_LST_xml As String = String.Empty
    Private _lokal_HST_xml As String = String.Empty
    Private _lokal_SY_xml As String = String.Empty
    Private _lokal_RH_xml As String = String.Empty
    Private _lokal_Exzentren_xml As String = String.Empty
    Private _lokal_Prismen_xml As String = String.Empty
    Private _lokal_ABM_xml As String = String.Empty
    Private _lokal_DES_xml As String = String.Empty
    Private _lokal_GST_xml As String = String.Empty
    Private _lokal_KST_xml As String = String.Empty
    Private _lokal_Bemerkungen_xml As String = String.Empty
    Private _lokal_Meßstapel_xml As String = String.Empty
    Private _lokal_GEOINT_ini As String = String.Empty
    Private _lokal_Linienarten_G8L As String = String.Empty
    ''' <summary>
    ''' State flags and a counter, all starting at False or zero for each new form.
    ''' </summary>
    Private _keine_Dateien_Meldung_angezeigt As Boolean = False
    Private _Sicherung_in_INI_eingestellt As Boolean = False
    Private _Dateien_geladen As Boolean = False
    Private _Anzahl_Dateien_zum_Kopieren As Integer = 0
    Private _lvInstallationen_Buttons As New List(Of Update_Button)
    Private _letzter_Devicename As String = String.Empty
    Private _letzter_Pfad As String = String.Empty

    ''' <summary>
    ''' WithEvents makes any Handles clauses attach when a control is assigned here. Both fields
    ''' stay Nothing until then.
    ''' </summary>
    Public WithEvents DataGridView_EditBox As DataGridViewTextBoxEditingControl = Nothing
    Public WithEvents DataGridView_Keypress As DataGridView = Nothing

    Private _AUTOgraf_Linienarten_wurden_bearbeitet As Boolean = False

    Public Property Dirty() As Boolean
        Get

            Return _dirty
        End Get

        Set(ByVal value As Boolean)

            ' Writes only on a change. No notification is raised either way.
            If _dirty <> value Then
                _dirty = value
            End If

        End Set

    End Property

    Public ReadOnly Property Tablet_Version() As Boolean
        Get
            Return Funktionen.Tablet_Version
        End Get
    End Property

    Public ReadOnly Property Device_IP_Adresse As String
        Get
            Return String.Empty
        End Get
    End Property

#End Region

#Region "Loader"
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' TLS v 1.1 und 1.2 aktivieren
        SetTlsVersions()

        Try
            ' Checks the current culture's separator. A culture such as en-US uses ".", which
            ' fails this check and leads to the message and exit.
            If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator <> "," Then
                GsMessageBox.Show("Bitte die Regionaleinstellungen in der Systemsteuerung überprüfen!" & vbNewLine & vbNewLine _
                     & "Idealerweise sollte 'Deutsch (Deutschland)' eingestellt sein." & vbNewLine _
                     & "In jedem Fall ist das Komma als Dezimaltrennzeichen einzutragen." & vbNewLine _
                     & vbNewLine _
                     & "Das Verwaltungsprogramm wird jetzt beendet.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Kill ends the process at once, so no closing events or later constructor steps
                ' run.
                Process.GetCurrentProcess.Kill()
            End If
        Catch ex As Exception
            ' A failing culture check is swallowed and startup continues. A break happens only
            ' when a debugger is attached.
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try

        ' JIT Optimierungen
        ProfileOptimization.SetProfileRoot(Application.StartupPath)
        ' Records which methods get JIT-compiled into GalriZo.opt under the startup folder. Later
        ' starts can then compile them ahead in the background.
        ProfileOptimization.StartProfile("GalriZo.opt")

        ' Runs after InitializeComponent, so the controls already exist.
        Try
            DataGridView_LST_aufbauen()

            ' Update_DataBindings
            Update_DataBindings()

        Catch ex As Exception
            ' A failure is only reported. The form is still built and styled without working
            ' grids.
            Fehlermeldung(ex, "Fehler beim Initialisieren der XML-Tabellen!")
        End Try

        ' Alle Controls im Hauptprogramm Checken (Stil und Fonts)
        initialisiere_Style(Me)

    End Sub
#End Region

End Class
