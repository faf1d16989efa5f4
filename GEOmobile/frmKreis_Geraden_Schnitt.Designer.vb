Imports MideVo_Controls
Imports GEO_mobile.Berechnung
Imports GEO_mobile.mdlBerechnung
Imports GEO_mobile.GeoReferenzierung

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTitel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_1 As ItemLink_MideVo
    Friend WithEvents Header1Pkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header1Pkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_2 As ItemLink_MideVo
    Friend WithEvents Header2Pkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header2Pkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_3 As ItemLink_MideVo
    Friend WithEvents Header3Pkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header3Pkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbS_1_2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbDY As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbDX As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSeiteWechseln As ItemLink_MideVo
    Friend WithEvents ItemPageBreak1 As ItemPageBreak_MideVo
    Friend WithEvents HeaderNeupunkte As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtRaute1 As ItemNumeric_MideVo
    Friend WithEvents txtRadius As ItemNumeric_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbYX As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbZ As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbOA As ItemCombobox_MideVo
    Friend WithEvents txtSY As ItemTextBox_MideVo
    Friend WithEvents txtABM As ItemNumeric_MideVo
    Friend WithEvents txtGST As ItemNumeric_MideVo
    Friend WithEvents txtDES As ItemNumeric_MideVo
    Friend WithEvents txtKST As ItemNumeric_MideVo
    Friend WithEvents ItemPageBreak2 As ItemPageBreak_MideVo
    Friend WithEvents cmdLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdRechtsNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLinksNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMittelung_PNR As ItemTextBox_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMittelung_DY As ItemTextBox_MideVo
    Friend WithEvents txtMittelung_DX As ItemTextBox_MideVo
    Friend WithEvents txtMittelung_DZ As ItemTextBox_MideVo
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbMittel_Auswahl As ItemCombobox_MideVo
    Friend WithEvents cmbNeupunktArt As ItemCombobox_MideVo
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPicture_Speichern1 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern2 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern11 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern12 As ItemPicture_MideVo
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_N As ItemLink_MideVo
    Friend WithEvents txtPNR_1 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_2 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_3 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_N As ItemTextBox_MideVo
    Friend WithEvents cmdNeupunktposition As ItemLink_MideVo
    Friend WithEvents cmbNeupunktArt_Dummy As ItemCombobox_MideVo
    Friend WithEvents Item1_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3_XY As Renvaren.Controls.DetailView.Item

    Private _Berechnung As Global.NorbeTia.Formeln.Formeln.KreisGeradenschnitt
    Private _PP1 As Global.NorbeTia.Formeln.Ortho

    'Wird bei der Eingabe aktiviert.
    Private _Verarbeite_Tastendruck As Boolean

    Private _Zuletzt_Selektiertes_Control As Object
    Private _Position_aktuell As Integer

    'Wird auf True gesetzt, wenn die Berechnung bearbeitet werden soll.
    Private _Bearbeiten_Modus As Boolean

    Private _Berechnung_zum_Bearbeiten As Berechnung

    'Verwendet für den Bearbeitungsmodus.
    Private _Berechnung_Ausgangswerte As Berechnungsschritt


    'Wird true gesetzt, um zu verhindern, daß die Auswahlhilfe nochmals zum Vorschein kommt, wenn
    'die Auswahlhilfe auf einem Smartphone eben geschlossen wurde.
    'Sonst kommt das Auswahlmenü beim Sender wieder auf, wenn er Enter drückt.

End Class
