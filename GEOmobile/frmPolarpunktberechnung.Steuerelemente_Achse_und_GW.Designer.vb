Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    Friend WithEvents txtAchsabsteckung_SE As ItemNumeric_MideVo
    Friend WithEvents Item1_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAbst_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemSGA_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemSGE_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSE_Hochformat As ItemNumeric_MideVo
    Friend WithEvents txtLEH_Hochformat As ItemNumeric_MideVo
    Friend WithEvents Item54 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSG_Sollwert_Z As ItemNumeric_MideVo
    Friend WithEvents Header_pnl_SG_Z As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_dZ_Pic As ItemPicture_MideVo
    Friend WithEvents Header_pnl_SG_dZ As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_X_Pic_Dummy As ItemPicture_MideVo
    Friend WithEvents Header_pnl_SG_Z_Pic_Dummy As ItemPicture_MideVo
    Friend WithEvents Header_pnl_SG_Verbesserung As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_VerbesserungPic As ItemPicture_MideVo
    Friend WithEvents Header_pnl_SG_Verbesserung2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbsteckung_T As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchsabsteckung_T As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchsabsteckung_I As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchsabsteckung_O As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmbAchse As ItemCombobox_MideVo
    Friend WithEvents Item55 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item56 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item57 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAchse_Hinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchse_Löschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchse_Maße As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAGBogenfunktion As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAGLinienfunktion As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAGLinienarten As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAGDialog As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents ItemAGLinienartOben As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAGLinienartUnten As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItmAGLinienart As ItemTextBox_MideVo
    Friend WithEvents cmbTopografieModus As ItemCombobox_MideVo
    Friend WithEvents cmdFoto As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents pnlGeradeWinkelMessung As Panel
    Friend WithEvents cmdMessung_GW As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents DetailView3 As DetailView_MideVo
    Friend WithEvents HeaderGW As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdGW_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdGW_OK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item59 As Renvaren.Controls.DetailView.Item
End Class
