Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    Friend WithEvents cmdSG_Punkt_E As ItemLink_MideVo
    Friend WithEvents txtSG_Sollwert_Y As ItemNumeric_MideVo
    Friend WithEvents txtSG_Sollwert_X As ItemNumeric_MideVo
    Friend WithEvents ItemPageBreak4 As ItemPageBreak_MideVo
    Friend WithEvents HeaderAbstPkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbstPkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckung As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungPosition As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item19 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item18 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item17 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item20 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungStrecke As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungRichtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item21 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungDQ As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungDL As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungDZ As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item22 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbsteckungDQPic As ItemPicture_MideVo
    Friend WithEvents HeaderAbsteckungDLPic As ItemPicture_MideVo
    Friend WithEvents HeaderAbsteckungDZPic As ItemPicture_MideVo
    Friend WithEvents ImageList_Pfeile As System.Windows.Forms.ImageList
    Friend WithEvents Item23 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkFortgesetzteMessung As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item24 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderSG_Strecke As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderSG_Richtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents pnlAchsabsteckung_Messwerte As System.Windows.Forms.Panel

    Friend WithEvents DetailView2 As DetailView_MideVo
    Friend WithEvents Header_pnl_SG As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_PNR As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item26 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_dY_Pic As ItemPicture_MideVo
    Friend WithEvents Item27 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_dY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_pnl_SG_dX_Pic As ItemPicture_MideVo
    Friend WithEvents Header_pnl_SG_dX As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item25 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemÜbernehmenFrage As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAchsabsteckung_Meßwerte_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchsabsteckung_Meßwerte_OK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Header_pnl_SG_Y_Pic As ItemPicture_MideVo
    Friend WithEvents txtSY As ItemTextBox_MideVo
    Friend WithEvents cmdAbsteckung_I As MideVo_Controls.ImageButton_MideVo
End Class
