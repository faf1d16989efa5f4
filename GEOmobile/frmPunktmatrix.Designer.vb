Partial Class frmPunktmatrix
    Inherits MideVo_Controls.Form

    Friend WithEvents cmdZurück As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents picGrafik As ctrlPunktmatrix_mit_Scrolling
    Friend WithEvents cmdZoomPlus As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdZoomMinus As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents CtrlMaßstab1 As GEO_mobile.ctrlMaßstab
    Friend WithEvents PanelEinstellungen As System.Windows.Forms.Panel
    Friend WithEvents cmdEinstellungen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdEinstellungen_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdEinstellungen_OK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents HeaderEinstellungen As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkPNR_Anzeigen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkPNR_Kürzen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents txtPNR_Anzahl_Stellen As ItemNumeric_MideVo
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents cmdZoomAusgang As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkAlternative_LSTs As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents LabelPNR As GEO_mobile.ctrlTransparentText
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lvPNR_Suche As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtPNR_Suche As ItemTextBox_MideVo
    Friend WithEvents cmdBerechnungszoom As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAltNeu_Vorwahl As ItemCombobox_MideVo
    Friend WithEvents cmdLinie_PLUS As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLinie_MINUS As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents chkAnzeigen_Alt As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents chkAnzeigen_Neu As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdZoomBereich As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdToolbar_unten As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdToolbar_oben As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdPositionAktuell As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents chkLinien_Anzeigen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents chkBeschriftungen_Anzeigen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents chkFlächen_Anzeigen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak_MideVo1 As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak_MideVo2 As ItemPageBreak_MideVo
End Class
