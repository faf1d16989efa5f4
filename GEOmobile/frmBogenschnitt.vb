Imports GEO_mobile.DefaultWerte
Imports System.Math
Imports MideVo_Controls
Imports NorbeTia.Formeln

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBogenschnitt
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the Dispose() path frees the container, not the finalizer path. components may be
        ' Nothing, and AndAlso skips the call then.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether disposing is True or False and whether components exists, so
        ' base cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_N As ItemLink_MideVo
    Friend WithEvents txtPNR_1 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_2 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_N As ItemTextBox_MideVo
    Friend WithEvents cmdNeupunktposition As ItemLink_MideVo
    Friend WithEvents cmbNeupunktArt_Dummy As ItemCombobox_MideVo
    Friend WithEvents Item1_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2_XY As Renvaren.Controls.DetailView.Item

    Private _Berechnung As Formeln.KreisBogenschnitt ' Kreisbogenschnitt Berechnungsobjekt
    Private _Verarbeite_Tastendruck As Boolean ' Für Verarbeitung der Neupunkt-Auswahl durch den Nutzer via Tastendruck
    Private _Zuletzt_Selektiertes_Control As Object ' Zuletzt fokussiertes Control im Formular. Damit wird im After Focus Ereignis der Fokus wieder auf dieses Control gesetzt.
    Private _Position_aktuell As Integer
    Private _Bearbeiten_Modus As Boolean ' Zeigt, ob eine bestehende Berechnung bearbeitet wird.
    Private _Berechnung_zum_Bearbeiten As Berechnung ' Berechnung, die bearbeitet werden soll.
    Private _Berechnung_Ausgangswerte As Berechnungsschritt
    Private _Auswahlhilfe_angezeigt As Boolean ' Zeigt an, ob die Auswahlhilfe sichtbar ist.
    Private _Auswahlhilfe_Item As Object ' Zeigt an, zu welchem Control die Auswahlhilfe eingeblendet wurde.
    Private _txtPNR_LostFocus_läuft As Boolean

End Class
