' Declares one part of a designer-generated WinForms form that derives from MideVo_Controls.Form.
' It releases the designer component container when the form is disposed. It also holds WithEvents
' references to the form's detail-view items, buttons, links, input boxes, picture items and a
' grid style and column. Private fields keep flags and positions for editing and saving. Apart
' from _Speichern_aktiv, no field in this part receives a value.
Imports System.Data.SQLite
Imports INIFileParser
Imports Renvaren.Controls.DetailView
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports NorbeTia.Formeln
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the managed path, where disposing is True, disposes the container. The Nothing
        ' check covers a form whose container was never created, so disposal cannot fail on a
        ' missing container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs last and on every path, so the base class releases its resources even
        ' when disposing is False or components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to each of these controls. Assigning a
    ''' new instance to a field moves its handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdRechtsNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLinksNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_alt As ItemLink_MideVo
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_neu As ItemLink_MideVo
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbNeupunkt_Art As ItemCombobox_MideVo
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtNeupunkt_SY As ItemTextBox_MideVo
    Friend WithEvents txtNeupunkt_ABM As ItemNumeric_MideVo
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtNeupunkt_GST As ItemNumeric_MideVo
    Friend WithEvents txtNeupunkt_DES As ItemNumeric_MideVo
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtNeupunkt_KST As ItemNumeric_MideVo
    Friend WithEvents cmbNeupunkt_OA As ItemCombobox_MideVo
    Friend WithEvents itmTrennerPaßpunktTrafo As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPicture_Speichern1 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern2 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern11 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern12 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern21 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern22 As ItemPicture_MideVo
    Friend WithEvents txtPNR_alt As ItemTextBox_MideVo
    Friend WithEvents txtPNR_neu As ItemTextBox_MideVo
    Friend WithEvents cmdTitel3B As ItemLink_MideVo
    Friend WithEvents StylePNR_Neupunkt As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents itmStandpunkthöhe As Renvaren.Controls.DetailView.Item
    Friend WithEvents ColDZ As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents cmdGrafik As ItemLink_MideVo
    Friend WithEvents itmAnzahlPunkte1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmAnzahlPunkte2 As Renvaren.Controls.DetailView.Item

#Region "Variablen"

    Private _ctrlStrecken_angezeigt As Boolean

    Private _Bearbeiten_Modus As Boolean
    ''' <summary>
    ''' Both reference fields start as Nothing, so reading their members before an assignment would
    ''' throw.
    ''' </summary>
    Private _Berechnung_zum_Bearbeiten As Berechnung
    Private _Berechnung_Ausgangswerte As Berechnungsschritt

    ''' <summary>
    ''' Unassigned Integer fields such as this one and _Position_aktuell start at 0.
    ''' </summary>
    Private _GridPaßpunkte_Start_Location_Y As Integer

    ''' <summary>
    ''' Unassigned Boolean fields start False, so every flag below except _Speichern_aktiv is off until code sets it.
    ''' </summary>
    Private _Neuauswertung_wurde_abgebrochen As Boolean

    Private _Position_aktuell As Integer

    ''' <summary>
    ''' The initializer runs during construction, so saving through the picture items is active from
    ''' the start of the form's life. Setting the flag to False is what switches that reaction off.
    ''' </summary>
    Private _Speichern_aktiv As Boolean = True '-> Pictureboxen reagieren auf MouseUp-Ereignis

    'Variablen zum Sichern der Positionen im Grid

    Private _PNR_Validierung_ohne_ggf_Hinweis As Boolean

    'Variablen zum Berechnen des LS-Ausgleichs

    Private _Paßpunkte As Polarpunktberechnung_MideVo.TrafoVar

    'Variablen Neupunktserfassung für Performance

    Dim _Auswahlhilfe_Item As Object

    'Variablen zur Bearbeitung nach Eingabe von Punktnummer alt auf Seite 1

    'Variablen zum Bestimmen der Linksystemnummer

    Private _Trafo_nur_Ergebnisse_anzeigen As Boolean

    'Variablen zur Polarpunkt-Mivimextion

    Private _Grid_Ergebnisse_MouseDown_Start As Integer

#End Region

End Class
