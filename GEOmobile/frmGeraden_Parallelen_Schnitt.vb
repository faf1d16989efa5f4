' Declares a form's designer-managed fields and its disposal. The fields are the WithEvents
' controls, a Geradenschnitt calculation object, two Ortho values, and flags for key handling, the
' last selected control, the position and edit mode. Dispose releases the designer's component
' container before handing off to the base form.
Imports GEO_mobile.Module_Aufrufschnittstelle
Imports GEO_mobile.Module_Translation
Imports GEO_mobile.Module_Allgemein
Imports Renvaren_Einstellungen
Imports NorbeTia.Formeln
Imports NorbeTia.Schnittstellen
Imports NorbeTia
Imports GEO_mobile.Letzte_Eingabe_zurücksetzen
Imports GEO_mobile.Module_Aufrufstapel
Imports GEO_mobile.Netzwerkanbindung
Imports NorbeTia.Geometer.Geometry

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits MideVo_Controls.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles on these fields attach automatically whenever
    ''' a field is assigned, and detach from the previous object when it is replaced.
    ''' </summary>
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMittelung_PNR As ItemTextBox_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMittelung_DY As ItemTextBox_MideVo
    Friend WithEvents txtMittelung_DX As ItemTextBox_MideVo
    Friend WithEvents txtMittelung_DZ As ItemTextBox_MideVo
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbMittel_Auswahl As ItemCombobox_MideVo
    Friend WithEvents cmbNeupunktArt As ItemCombobox_MideVo
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPicture_Speichern1 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern2 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern11 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern12 As ItemPicture_MideVo
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item17 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_N As ItemLink_MideVo
    Friend WithEvents txtPNR_1 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_2 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_3 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_4 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_N As ItemTextBox_MideVo
    Friend WithEvents cmdNeupunktposition As ItemLink_MideVo
    Friend WithEvents cmbNeupunktArt_Dummy As ItemCombobox_MideVo
    Friend WithEvents Item1_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbSchnittgüte As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbSchnittwinkel As Renvaren.Controls.DetailView.Item
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdPNR_3_Rechtsklick As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents ItemPlatzhalter_Lot As Renvaren.Controls.DetailView.Item

    ''' <summary>
    ''' Schnittstelle Berechnung
    ''' </summary>
    ''' <remarks></remarks>
    Private _Berechnung As Global.NorbeTia.Formeln.Formeln.Geradenschnitt

    Private _PP1 As Global.NorbeTia.Formeln.Ortho
    Private _PP2 As Global.NorbeTia.Formeln.Ortho

    ''' <summary>
    ''' Soll ein Tastendruck, im Unterschied zu diversen Cursorbewegungen, verarbeitet werden?
    ''' </summary>
    ''' <remarks></remarks>
    Private _Verarbeite_Tastendruck As Boolean

    ''' <summary>
    ''' Verweiß auf das zuletzt ausgewählte Control, um bei Aufruf der Auswahlhilfe nach erledigter Auswahl zurückkehren zu können
    ''' </summary>
    ''' <remarks></remarks>
    Private _Zuletzt_Selektiertes_Control As Object

    ''' <summary>
    ''' Starts at 0 until assigned, so code reading it before the first assignment sees position 0.
    ''' </summary>
    Private _Position_aktuell As Integer

    ''' <summary>
    ''' Dim at class level declares a Private field, so this behaves like the other underscore
    ''' fields and starts as False.
    ''' </summary>
    Dim _Bearbeiten_Modus As Boolean



    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True). On the
        ' finalizer path, other managed objects may already be finalized and must not be touched.
        ' The null check covers forms whose designer code never created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, even when the container is absent, so the form's own window
        ' handle and resources are still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
