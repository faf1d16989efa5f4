Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    Friend WithEvents cmdMessung_E As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents tmr_Messung As System.Windows.Forms.Timer
    Friend WithEvents txtReflektorhöhe As ItemNumeric_MideVo
    Friend WithEvents txtBemerkungZielpunkt As ItemTextBox_MideVo
    Friend WithEvents txtABM As ItemNumeric_MideVo
    Friend WithEvents txtGST As ItemNumeric_MideVo
    Friend WithEvents txtDES As ItemNumeric_MideVo
    Friend WithEvents txtKST As ItemNumeric_MideVo
    Friend WithEvents cmbOA As ItemCombobox_MideVo
    Friend WithEvents txtSE As ItemNumeric_MideVo
    Friend WithEvents txtLEH As ItemNumeric_MideVo
    Friend WithEvents cmdLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdRechtsNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLinksNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMittelung_PNR As ItemTextBox_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMittelung_DY As ItemTextBox_MideVo
    Friend WithEvents txtMittelung_DX As ItemTextBox_MideVo
    Friend WithEvents txtMittelung_DZ As ItemTextBox_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbMittel_Auswahl As ItemCombobox_MideVo
    Friend WithEvents chkFreieStationierung As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderMessung As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak3 As ItemPageBreak_MideVo
    Friend WithEvents HeaderAchsabsteckung As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAchsabsteckung2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAPkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAPkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderEPkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderEPkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderSG_Länge As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderSG_Winkel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSG_OK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSG_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSG_Punkt_A As ItemLink_MideVo
End Class
