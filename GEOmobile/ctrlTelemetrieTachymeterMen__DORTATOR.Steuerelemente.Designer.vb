Partial Class ctrlTelemetrieTachymeterMenü_DORTATOR
    Inherits System.Windows.Forms.UserControl


    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLockstatus2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLockStatus As ItemLink_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderPowersearch As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPrismensuche As ItemLink_MideVo
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdJoystick_Stop As ItemLink_MideVo
    Friend WithEvents cmdJoystick_Prisma As ItemLink_MideVo
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents cmdJoystick_Oben As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdJoystick_Links As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdJoystick_Rechts As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdJoystick_Unten As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLockstatus1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTracklight1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTracklight2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdTracklight As ItemLink_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderATR1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderATR2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdATR As ItemLink_MideVo
    Friend WithEvents HeaderLaserpointer1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLaserpointer2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdLaserpointer As ItemLink_MideVo
    Friend WithEvents ItemPageBreak_MideVo1 As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak_MideVo3 As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak_MideVo2 As ItemPageBreak_MideVo
    Friend WithEvents CtrlLibelle1 As GEO_mobile.ctrlLibelle_mit_Werten
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAutoLock1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAutoLock2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAutoLock As ItemLink_MideVo
    Friend WithEvents pbBatterie As Renvaren.Controls.ProgressBar.ProgressBar
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemRichtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemZenit As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbPrisma As ItemCombobox_MideVo
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtTemperatur As ItemNumeric_MideVo
    Friend WithEvents txtLuftdruck As ItemNumeric_MideVo
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPPM As Renvaren.Controls.DetailView.Item
End Class
