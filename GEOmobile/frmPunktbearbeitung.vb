Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-based components, so the
        ' check is needed before disposing it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The toolbar bitmap belongs to this form and is not in the components container, so it
        ' has to be released here. This only happens when disposing is True, because during
        ' finalization other managed objects may already have been finalized.
        If disposing AndAlso _Toolbar_Background_Image IsNot Nothing Then
            _Toolbar_Background_Image.Dispose()
        End If
        ' The base class is called last and on both paths, so the form's own resources are
        ' released before its handles and child controls go away.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSpringe_zu_NeuAlt_Punkt As ItemLink_MideVo
    Friend WithEvents ToolbarItem8 As Renvaren.Controls.CommonControls.ToolbarItem
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item

    Private _Position_vor_Neuanlage As Integer

    Private _Einzelpunktmodus As Boolean                'Steuervariable für den Einzelmodus und seine Einstellungen --> s. Sub-Dateien
    Private _Einzelmodus_P_L_H As Integer

    ''' <summary>
    ''' These fields start as Nothing, so any Count or member access needs a Nothing check first.
    ''' </summary>
    Private _Punkt_aktuell As Punkt                      'aktueller Punkt und seine Eigenschaften --> s. Sub-Dateien

    Private Lage_aktuell As Lage                         'aktuell angezeigte Lage bzw. Höhe
    Private Höhe_aktuell As Höhe

    ''' <summary>
    ''' Integer fields start at 0, which cannot be told apart from a real first position until they
    ''' are set.
    ''' </summary>
    Private _Position_Punkt As Integer                   'aktuelle angezeigte Position
    Private _Position_Lagen As Integer
    Private _Position_Höhen As Integer

    Private _Springe_zu_PNR_ist_Altpunkt As Boolean      'in andere Ansicht gewechselt wurde
    Private _zuletzt_angezeigte_PNR_ist_Altpunkt As Boolean
    'in andere Ansicht gewechselt wurde

    Private _Punkte_wurden_bearbeitet As Boolean         'Abfrage, ob Punkte geändert wurden

    Private _Toolbar_Abgebrochen As Boolean

    ''' <summary>
    ''' The cache starts as Nothing, and an empty list is a different state from one that was never
    ''' filled.
    ''' </summary>
    Private _Projekt_Lagestati_Cache As List(Of Lagestatus)

    Private _Toolbar_Background_Image As Bitmap 'Icon, wenn gedrückt angezeigt werden soll und das originale Icon als Codeelement

    ''' <summary>
    ''' Ist true, wenn in den Einzelpunktmodus durch Wischen der Fokus auf PNR wechseln soll, ansonsten standortsensitiv auf X oder Z; main.vb läd vor dem Aufruf von frmPunkbearbeitung dieses hoch
    ''' </summary>
    ''' <remarks></remarks>
    Private _Punkt_Einzelpunktmodus_Fokus_auf_PNR As Boolean
    Private _Punkt_Einzelpunktmodus_LST_HST_änderbar As Boolean

End Class
