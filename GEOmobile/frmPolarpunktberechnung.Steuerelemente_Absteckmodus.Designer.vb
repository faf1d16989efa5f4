Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    Friend WithEvents cmdAbsteckung_R As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item29 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item30 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbsteckung_Anfahren As ItemLink_MideVo
    Friend WithEvents HeaderMessungAbsteckmodus As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item31 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item34 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdNeuAuswerten As ItemLink_MideVo
    Friend WithEvents cmdAchsabsteckung_Meßwerte_neu_Messen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents txtPNR_1 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_N As ItemTextBox_MideVo
    Friend WithEvents txtSG_Punkt_A As ItemTextBox_MideVo
    Friend WithEvents txtSG_Punkt_E As ItemTextBox_MideVo
    Friend WithEvents cmdNeupunktePosition As ItemLink_MideVo
    Friend WithEvents cmdPNR_Absteckung As ItemLink_MideVo
    Friend WithEvents txtPNR_Absteckung As ItemTextBox_MideVo
    Friend WithEvents cmdAbsteckung_Übernehmen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbsteckung_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Header_pnl_SG_MessungLäuft As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAbsteckung_RH As ItemNumeric_MideVo
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item28 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAbsteckung_LEH As ItemNumeric_MideVo
    Friend WithEvents txtAbsteckung_SE As ItemNumeric_MideVo
    Friend WithEvents Item35 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item37 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAbsteckung_SY As ItemTextBox_MideVo
    Friend WithEvents txtAbsteckung_Bemerkung As ItemTextBox_MideVo
    Friend WithEvents ItemPicture_Dummy As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Dummy2 As ItemPicture_MideVo
    Friend WithEvents Item39 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Messbutton_Spezialfunktionen As ImageList
    Friend WithEvents Item41 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAchsabsteckung_LEH As ItemNumeric_MideVo
    Friend WithEvents Item42 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item45 As Renvaren.Controls.DetailView.Item
End Class
