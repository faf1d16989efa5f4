' Declares part of the main window as a designer-generated partial class that derives from Form.
' It holds the form's controls in WithEvents fields, including Janus track bars, check boxes,
' combo boxes and buttons, plain labels and panels, a DataGridView on a tab page and
' NumericUpDownGIM inputs. It also adds a component container, a string constant and three private
' state fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In the Windows Forms designer pattern, this container collects the non-visual components
    ''' that are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses, and
    ''' assigning a new instance to a field moves those bindings to it.
    ''' </summary>
    Friend WithEvents tbFotos_Projekt As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents Label76 As Label
    Friend WithEvents tbFotos_Messung As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents Label75 As Label
    Friend WithEvents chkAbsteckung_PNR_ZuschlagAbfragen As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents cmbGPS_DefaultGST As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label79 As Label
    Friend WithEvents lbInstallationsverzeichnisTABLET2 As Label
    Friend WithEvents lbInstallationsverzeichnisTABLET As Label
    Friend WithEvents chkAuswertung_Standpunkt_ohne_Ziele As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents TabPage_Exzentren_XML As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents DataGridView_Exzentren As DataGridView
    Friend WithEvents Label81 As Label
    Friend WithEvents Label82 As Label
    Friend WithEvents txtGPS_Antennenhöhe_Fix As NumericUpDownGIM
    Friend WithEvents chkGPS_Antennenhöhe_Fix As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label84 As Label
    Friend WithEvents chkGPS_Mittelung_ZeitlicherAbstand As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkGPS_Mittelung_VRS As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtGPS_Mittelung_ZeitlicherAbstand As NumericUpDownGIM
    Friend WithEvents pnlTABLET As Panel
    Friend WithEvents cmdFirewallKonfigurierenTABLET As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label97 As Label
    Friend WithEvents Label85 As Label
    Friend WithEvents cmbKompasskorrektur As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label98 As Label
    Friend WithEvents lbGrafik_Schnittstelle As Label
    Friend WithEvents cmbGrafik_Schnittstelle As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cmdBrimetoSDKInstallierenTABLET As Janus.Windows.EditControls.UIButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents cmbAbsteckungPunktcode As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label99 As Label
    Friend WithEvents chkGPS_Messung_schlechte_Epochen_verwerfen As Janus.Windows.EditControls.UICheckBox

#Region "Konstanten"

    ''' <summary>
    ''' As a Const, this marker text is fixed at compile time and cannot be reassigned at run time.
    ''' </summary>
    Private Const _Wert_nicht_vorhanden As String = "nicht_vorhanden_Defaultwert"

#End Region

    ''' <summary>
    ''' Dim at class level declares a private field, which stays Nothing until something assigns an
    ''' exception to it.
    ''' </summary>
    Dim Thread_Device_Datei_kopieren_ex As Exception
    ''' <summary>
    ''' This private Integer field holds 0 until it is assigned.
    ''' </summary>
    Dim _UpdateButton_gewählter_Index As Integer

    ''' <summary>
    ''' This private flag starts as False until it is set.
    ''' </summary>
    Private _Form_Enabled As Boolean

End Class
