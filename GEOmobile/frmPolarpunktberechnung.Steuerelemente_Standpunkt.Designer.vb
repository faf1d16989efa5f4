Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTitel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_1 As ItemLink_MideVo
    Friend WithEvents Header1Pkt_Y As Renvaren.Controls.DetailView.Item

    Friend WithEvents Header1Pkt_X As Renvaren.Controls.DetailView.Item

    Friend WithEvents Item32 As Renvaren.Controls.DetailView.Item

    Friend WithEvents txtBeobachter As ItemTextBox_MideVo

    Friend WithEvents Item33 As Renvaren.Controls.DetailView.Item

    Friend WithEvents txtBemerkungStandpunkt As ItemTextBox_MideVo

    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item48 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkMitHöhenberechnung As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents txtInstrumentenhöhe As ItemNumeric_MideVo
    Friend WithEvents Item40 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtStandpunkthöhe As ItemNumeric_MideVo
    Friend WithEvents Item49 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item38 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item36 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSeiteWechseln As ItemLink_MideVo
    Friend WithEvents ItemPageBreak1 As ItemPageBreak_MideVo
    Friend WithEvents HeaderNeupunkte As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbPunktcode As ItemCombobox_MideVo
    Friend WithEvents Item50 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_N As ItemLink_MideVo
    Friend WithEvents Item44 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item51 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtS As ItemNumeric_MideVo
    Friend WithEvents Item52 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtR As ItemNumeric_MideVo
    Friend WithEvents Item53 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtZ As ItemNumeric_MideVo
    Friend WithEvents Item43 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item46 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item47 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak2 As ItemPageBreak_MideVo
    Friend WithEvents cmdMessung_W As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMessung_R As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMessung_I As MideVo_Controls.ImageButton_MideVo
End Class
