Imports MideVo_Controls
Imports NorbeTia.Schnittstellen
Imports System.ComponentModel
Imports MideVo
Imports WinRT_Extensions

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung))
        Me.cmdSG_Abbrechen.Visible = False
        Me.cmdSG_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdSG_Übernehmen
        '
        Me.cmdSG_Übernehmen.BackColor = System.Drawing.Color.Silver
        Me.cmdSG_Übernehmen.BorderColor = System.Drawing.Color.Black
        Me.cmdSG_Übernehmen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat3D
        Me.cmdSG_Übernehmen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdSG_Übernehmen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSG_Übernehmen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSG_Übernehmen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSG_Übernehmen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdSG_Übernehmen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSG_Übernehmen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdSG_Übernehmen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdSG_Übernehmen.ImageDefault = CType(resources.GetObject("cmdSG_Übernehmen.ImageDefault"), System.Drawing.Image)
        Me.cmdSG_Übernehmen.ImageVgaDefault = CType(resources.GetObject("cmdSG_Übernehmen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSG_Übernehmen.Location = New System.Drawing.Point(169, 186)
        Me.cmdSG_Übernehmen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdSG_Übernehmen.Name = "cmdSG_Übernehmen"
        Me.cmdSG_Übernehmen.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSG_Übernehmen.Rechtsklick_möglich = False
        Me.cmdSG_Übernehmen.Size = New System.Drawing.Size(36, 24)
        Me.cmdSG_Übernehmen.StretchImage = True
        Me.cmdSG_Übernehmen.TabIndex = 91
        Me.cmdSG_Übernehmen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.Far
        Me.cmdSG_Übernehmen.Visible = False
        Me.cmdSG_Übernehmen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMessung_StartStop_SG
        '
        Me.cmdMessung_StartStop_SG.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_StartStop_SG.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_StartStop_SG.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat3D
        Me.cmdMessung_StartStop_SG.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdMessung_StartStop_SG.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_StartStop_SG.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_StartStop_SG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdMessung_StartStop_SG.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdMessung_StartStop_SG.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_StartStop_SG.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdMessung_StartStop_SG.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_StartStop_SG.Location = New System.Drawing.Point(7, 84)
        Me.cmdMessung_StartStop_SG.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdMessung_StartStop_SG.Name = "cmdMessung_StartStop_SG"
        Me.cmdMessung_StartStop_SG.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdMessung_StartStop_SG.Rechtsklick_möglich = True
        Me.cmdMessung_StartStop_SG.Size = New System.Drawing.Size(145, 24)
        Me.cmdMessung_StartStop_SG.StretchImage = True
        Me.cmdMessung_StartStop_SG.TabIndex = 94
        Me.cmdMessung_StartStop_SG.Text = "Messung starten"
        Me.cmdMessung_StartStop_SG.Visible = False
        Me.cmdMessung_StartStop_SG.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Item48
        '
        Me.Item48.Name = "Item48"
        '
        'ImageList_Absteckmodi
        '
        Me.ImageList_Absteckmodi.ImageSize = New System.Drawing.Size(32, 64)
        Me.ImageList_Absteckmodi.Images.Clear()
        Me.ImageList_Absteckmodi.Images.Add(CType(resources.GetObject("resource35"), System.Drawing.Image))
        Me.ImageList_Absteckmodi.Images.Add(CType(resources.GetObject("resource36"), System.Drawing.Image))
        Me.ImageList_Absteckmodi.Images.Add(CType(resources.GetObject("resource37"), System.Drawing.Image))
        Me.ImageList_Absteckmodi.Images.Add(CType(resources.GetObject("resource38"), System.Drawing.Image))
        Me.ImageList_Absteckmodi.Images.Add(CType(resources.GetObject("resource39"), System.Drawing.Image))
        '
        'cmdAbsteckmodus
        '
        Me.cmdAbsteckmodus.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckmodus.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckmodus.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat3D
        Me.cmdAbsteckmodus.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAbsteckmodus.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckmodus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAbsteckmodus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAbsteckmodus.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAbsteckmodus.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAbsteckmodus.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAbsteckmodus.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAbsteckmodus.ImageDefault = CType(resources.GetObject("cmdAbsteckmodus.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckmodus.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckmodus.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckmodus.Location = New System.Drawing.Point(2, 79)
        Me.cmdAbsteckmodus.MaxStretchImageSize = New System.Drawing.Size(32, 64)
        Me.cmdAbsteckmodus.Name = "cmdAbsteckmodus"
        Me.cmdAbsteckmodus.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAbsteckmodus.Rechtsklick_möglich = True
        Me.cmdAbsteckmodus.Size = New System.Drawing.Size(32, 64)
        Me.cmdAbsteckmodus.StretchImage = True
        Me.cmdAbsteckmodus.TabIndex = 97
        Me.cmdAbsteckmodus.TabStop = False
        Me.cmdAbsteckmodus.Visible = False
        Me.cmdAbsteckmodus.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ImageList_Pfeil_Nord
        '
        Me.ImageList_Pfeil_Nord.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_Pfeil_Nord.Images.Clear()
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource40"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource41"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource42"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource43"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource44"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource45"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource46"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource47"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource48"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource49"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource50"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource51"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource52"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource53"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource54"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource55"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource56"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource57"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource58"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource59"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource60"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource61"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource62"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource63"), System.Drawing.Image))
        Me.ImageList_Pfeil_Nord.Images.Add(CType(resources.GetObject("resource64"), System.Drawing.Image))
        '
        'CtrlGpsSkyPlot1
        '
        Me.CtrlGpsSkyPlot1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CtrlGpsSkyPlot1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CtrlGpsSkyPlot1.Location = New System.Drawing.Point(0, 38)
        Me.CtrlGpsSkyPlot1.Name = "CtrlGpsSkyPlot1"
        Me.CtrlGpsSkyPlot1.Size = New System.Drawing.Size(38, 21)
        Me.CtrlGpsSkyPlot1.TabIndex = 77
        Me.CtrlGpsSkyPlot1.Visible = False
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.Color.Gainsboro
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderVerbindung)
        Me.DetailView1.Items.Add(Me.HeaderVerbindung2)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.itmAntennenverbindung)
        Me.DetailView1.Items.Add(Me.itmUndulationstabelle)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.cmdGPS_Antenne_verbinden)
        Me.DetailView1.Items.Add(Me.HeaderGPS_Antenne_Status)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.cmdGPS_Korrekturdaten_verbinden)
        Me.DetailView1.Items.Add(Me.HeaderGPS_Korrekturdaten_Status)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.ItemPic_Satelliten_Summe_Verbindung)
        Me.DetailView1.Items.Add(Me.ItemPic_Antennenstatus_Verbindung)
        Me.DetailView1.Items.Add(Me.ItemPic_Datenstatus_Verbindung)
        Me.DetailView1.Items.Add(Me.cmbTopografieModus)
        Me.DetailView1.Items.Add(Me.Item54)
        Me.DetailView1.Items.Add(Me.cmbMivimextionssatz)
        Me.DetailView1.Items.Add(Me.cmdMivimextionssatz_Info)
        Me.DetailView1.Items.Add(Me.Item49)
        Me.DetailView1.Items.Add(Me.cmdSeiteWechseln)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
        Me.DetailView1.Items.Add(Me.HeaderNeupunkte)
        Me.DetailView1.Items.Add(Me.cmdNeupunktposition)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.cmbPunktcode_Dummy)
        Me.DetailView1.Items.Add(Me.cmbPunktcode)
        Me.DetailView1.Items.Add(Me.Item50)
        Me.DetailView1.Items.Add(Me.cmdPNR_N)
        Me.DetailView1.Items.Add(Me.txtPNR_N)
        Me.DetailView1.Items.Add(Me.ItemPic_Satelliten_Summe)
        Me.DetailView1.Items.Add(Me.ItemPic_Antennenstatus)
        Me.DetailView1.Items.Add(Me.ItemPic_Datenstatus)
        Me.DetailView1.Items.Add(Me.ItemPic_Fix)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.Item17)
        Me.DetailView1.Items.Add(Me.txtAntennenhöhe)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D)
        Me.DetailView1.Items.Add(Me.txtDOP)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.Item43)
        Me.DetailView1.Items.Add(Me.txtBemerkungZielpunkt)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.txtSY)
        Me.DetailView1.Items.Add(Me.txtABM)
        Me.DetailView1.Items.Add(Me.Item46)
        Me.DetailView1.Items.Add(Me.txtGST)
        Me.DetailView1.Items.Add(Me.txtDES)
        Me.DetailView1.Items.Add(Me.Item47)
        Me.DetailView1.Items.Add(Me.txtKST)
        Me.DetailView1.Items.Add(Me.txtSH)
        Me.DetailView1.Items.Add(Me.cmbOA)
        Me.DetailView1.Items.Add(Me.ItemAGLinienartOben)
        Me.DetailView1.Items.Add(Me.itmAGLinienart)
        Me.DetailView1.Items.Add(Me.ItemAGLinienartUnten)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D_Hochformat)
        Me.DetailView1.Items.Add(Me.txtDOP_Hochformat)
        Me.DetailView1.Items.Add(Me.ItemPageBreak2)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckung)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungPosition)
        Me.DetailView1.Items.Add(Me.Item19)
        Me.DetailView1.Items.Add(Me.cmdPNR_Absteckung)
        Me.DetailView1.Items.Add(Me.txtPNR_Absteckung)
        Me.DetailView1.Items.Add(Me.ItemAbst_XY)
        Me.DetailView1.Items.Add(Me.HeaderAbstPkt_Y)
        Me.DetailView1.Items.Add(Me.HeaderAbstPkt_X)
        Me.DetailView1.Items.Add(Me.Item18)
        Me.DetailView1.Items.Add(Me.Item29)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D_Absteckung)
        Me.DetailView1.Items.Add(Me.txtDOP_Absteckung)
        Me.DetailView1.Items.Add(Me.Item16)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_Antennenhöhe)
        Me.DetailView1.Items.Add(Me.Item31)
        Me.DetailView1.Items.Add(Me.Item30)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDQPic)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDQ)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDLPic)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDL)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDZPic)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDZ)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.Item22)
        Me.DetailView1.Items.Add(Me.Item44)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_SY)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_Bemerkung)
        Me.DetailView1.Items.Add(Me.Item42)
        Me.DetailView1.Items.Add(Me.ItemAbsteckung_Ergebnis_dS)
        Me.DetailView1.Items.Add(Me.ItemAbsteckung_Ergebnis_dZ)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D_Absteckung_Hochformat)
        Me.DetailView1.Items.Add(Me.ItemAbsteckung_Ergebnis_dS_Hochformat)
        Me.DetailView1.Items.Add(Me.txtDOP_Absteckung_Hochformat)
        Me.DetailView1.Items.Add(Me.ItemAbsteckung_Ergebnis_dZ_Hochformat)
        Me.DetailView1.Items.Add(Me.ItemPic_Satelliten_Summe_Absteckung)
        Me.DetailView1.Items.Add(Me.ItemPic_Antennenstatus_Absteckung)
        Me.DetailView1.Items.Add(Me.ItemPic_Datenstatus_Absteckung)
        Me.DetailView1.Items.Add(Me.ItemPic_Fix_Absteckung)
        Me.DetailView1.Items.Add(Me.ItemPageBreak4)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckung)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungPosition)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.cmbAchse)
        Me.DetailView1.Items.Add(Me.Item51)
        Me.DetailView1.Items.Add(Me.cmdSG_Punkt_A)
        Me.DetailView1.Items.Add(Me.txtSG_Punkt_A)
        Me.DetailView1.Items.Add(Me.HeaderSG_Länge1)
        Me.DetailView1.Items.Add(Me.Item21)
        Me.DetailView1.Items.Add(Me.cmdSG_Punkt_E)
        Me.DetailView1.Items.Add(Me.txtSG_Punkt_E)
        Me.DetailView1.Items.Add(Me.HeaderSG_Länge2)
        Me.DetailView1.Items.Add(Me.Item25)
        Me.DetailView1.Items.Add(Me.HeaderSG_Länge_Hochformat)
        Me.DetailView1.Items.Add(Me.Item28)
        Me.DetailView1.Items.Add(Me.Item38)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.txtDOP_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.txtAchsabsteckung_Antennenhöhe)
        Me.DetailView1.Items.Add(Me.Item41)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungDQPic)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungDQ)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungDLPic)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungDL)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungDZPic)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckungDZ)
        Me.DetailView1.Items.Add(Me.Item39)
        Me.DetailView1.Items.Add(Me.Item40)
        Me.DetailView1.Items.Add(Me.Item32)
        Me.DetailView1.Items.Add(Me.cmdSG_Punkt_N)
        Me.DetailView1.Items.Add(Me.txtSG_Punkt_N)
        Me.DetailView1.Items.Add(Me.Item45)
        Me.DetailView1.Items.Add(Me.txtAchsabsteckung_SY)
        Me.DetailView1.Items.Add(Me.txtAchsabsteckung_Bemerkung)
        Me.DetailView1.Items.Add(Me.Item33)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D_Achsabsteckung_Hochformat)
        Me.DetailView1.Items.Add(Me.txtDOP_Achsabsteckung_Hochformat)
        Me.DetailView1.Items.Add(Me.ItemPic_Fix_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.ItemPic_Satelliten_Summe_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.ItemPic_Antennenstatus_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.ItemPic_Datenstatus_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_Achsabsteckung)
        Me.DetailView1.Items.Add(Me.HeaderSkyPlot)
        Me.DetailView1.Items.Add(Me.HeaderSkyPlot2)
        Me.DetailView1.Items.Add(Me.ItemPic_Satelliten_Summe_SkyPlot)
        Me.DetailView1.Items.Add(Me.ItemPic_Antennenstatus_SkyPlot)
        Me.DetailView1.Items.Add(Me.ItemPic_Datenstatus_SkyPlot)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo2)
        Me.DetailView1.Items.Add(Me.HeaderAntennentest)
        Me.DetailView1.Items.Add(Me.HeaderAntennentest2)
        Me.DetailView1.Items.Add(Me.ItemPic_Satelliten_Summe_Antennentest)
        Me.DetailView1.Items.Add(Me.ItemPic_Antennenstatus_Antennentest)
        Me.DetailView1.Items.Add(Me.ItemPic_Datenstatus_Antennentest)
        Me.DetailView1.Items.Add(Me.Item52)
        Me.DetailView1.Items.Add(Me.itmEpochen_Antennentest)
        Me.DetailView1.Items.Add(Me.txtKQ_2D_3D_Antennentest)
        Me.DetailView1.Items.Add(Me.txtEpochen_Antennentest)
        Me.DetailView1.Items.Add(Me.txtDOP_Antennentest)
        Me.DetailView1.Items.Add(Me.ItemPic_Fix_Antennentest)
        Me.DetailView1.Items.Add(Me.Item53)
        Me.DetailView1.Items.Add(Me.cmdAntennentest)
        Me.DetailView1.Items.Add(Me.itmDurchläufe_Antennentest)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_Antennentest)
        Me.DetailView1.LabelWidth = 49
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 28
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.NumbersOver
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseClickVisualize = True
        Me.DetailView1.UseGradient = True
        '
        'HeaderVerbindung
        '
        Me.HeaderVerbindung.Enabled = False
        Me.HeaderVerbindung.Height = 0
        Me.HeaderVerbindung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderVerbindung.ItemWidth = 160
        Me.HeaderVerbindung.Label = "GNSS Messung"
        Me.HeaderVerbindung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderVerbindung.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderVerbindung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderVerbindung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.HeaderVerbindung.Name = "HeaderVerbindung"
        Me.HeaderVerbindung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Line
        '
        'HeaderVerbindung2
        '
        Me.HeaderVerbindung2.Enabled = False
        Me.HeaderVerbindung2.Height = 0
        Me.HeaderVerbindung2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderVerbindung2.ItemWidth = 160
        Me.HeaderVerbindung2.Label = "Verbindung"
        Me.HeaderVerbindung2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderVerbindung2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderVerbindung2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.HeaderVerbindung2.Name = "HeaderVerbindung2"
        Me.HeaderVerbindung2.NewLine = False
        Me.HeaderVerbindung2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Line
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 2
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'itmAntennenverbindung
        '
        Me.itmAntennenverbindung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAntennenverbindung.LabelWidth = 0
        Me.itmAntennenverbindung.Name = "itmAntennenverbindung"
        Me.itmAntennenverbindung.Text = "ALRINOR GG02"
        Me.itmAntennenverbindung.TextFont = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'itmUndulationstabelle
        '
        Me.itmUndulationstabelle.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmUndulationstabelle.LabelWidth = 0
        Me.itmUndulationstabelle.Name = "itmUndulationstabelle"
        Me.itmUndulationstabelle.Text = "Undulationstabelle: Geoid_NONWSUWE"
        Me.itmUndulationstabelle.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 10
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'cmdGPS_Antenne_verbinden
        '
        Me.cmdGPS_Antenne_verbinden.ButtonLike = True
        Me.cmdGPS_Antenne_verbinden.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdGPS_Antenne_verbinden.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdGPS_Antenne_verbinden.Height = 36
        Me.cmdGPS_Antenne_verbinden.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdGPS_Antenne_verbinden.ItemWidth = 180
        Me.cmdGPS_Antenne_verbinden.Label = "-"
        Me.cmdGPS_Antenne_verbinden.LabelDrawShortcuts = True
        Me.cmdGPS_Antenne_verbinden.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdGPS_Antenne_verbinden.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdGPS_Antenne_verbinden.LabelWidth = 0
        Me.cmdGPS_Antenne_verbinden.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmdGPS_Antenne_verbinden.Name = "cmdGPS_Antenne_verbinden"
        Me.cmdGPS_Antenne_verbinden.Rechtsklick_möglich = False
        Me.cmdGPS_Antenne_verbinden.Text = "Antenne verbinden"
        Me.cmdGPS_Antenne_verbinden.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdGPS_Antenne_verbinden.TextBackColor = System.Drawing.Color.Orange
        Me.cmdGPS_Antenne_verbinden.TextDrawShortcuts = True
        Me.cmdGPS_Antenne_verbinden.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGPS_Antenne_verbinden.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdGPS_Antenne_verbinden.TextShortcutForeColor = System.Drawing.Color.White
        '
        'HeaderGPS_Antenne_Status
        '
        Me.HeaderGPS_Antenne_Status.Height = 36
        Me.HeaderGPS_Antenne_Status.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderGPS_Antenne_Status.Label = "Status:"
        Me.HeaderGPS_Antenne_Status.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderGPS_Antenne_Status.LabelWidth = 42
        Me.HeaderGPS_Antenne_Status.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.HeaderGPS_Antenne_Status.Name = "HeaderGPS_Antenne_Status"
        Me.HeaderGPS_Antenne_Status.NewLine = False
        Me.HeaderGPS_Antenne_Status.Text = "getrennt"
        Me.HeaderGPS_Antenne_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Item13
        '
        Me.Item13.Enabled = False
        Me.Item13.Height = 6
        Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item13.Name = "Item13"
        '
        'cmdGPS_Korrekturdaten_verbinden
        '
        Me.cmdGPS_Korrekturdaten_verbinden.ButtonLike = True
        Me.cmdGPS_Korrekturdaten_verbinden.Enabled = False
        Me.cmdGPS_Korrekturdaten_verbinden.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdGPS_Korrekturdaten_verbinden.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdGPS_Korrekturdaten_verbinden.Height = 36
        Me.cmdGPS_Korrekturdaten_verbinden.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdGPS_Korrekturdaten_verbinden.ItemWidth = 180
        Me.cmdGPS_Korrekturdaten_verbinden.Label = "-"
        Me.cmdGPS_Korrekturdaten_verbinden.LabelDrawShortcuts = True
        Me.cmdGPS_Korrekturdaten_verbinden.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdGPS_Korrekturdaten_verbinden.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdGPS_Korrekturdaten_verbinden.LabelWidth = 0
        Me.cmdGPS_Korrekturdaten_verbinden.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmdGPS_Korrekturdaten_verbinden.Name = "cmdGPS_Korrekturdaten_verbinden"
        Me.cmdGPS_Korrekturdaten_verbinden.Rechtsklick_möglich = False
        Me.cmdGPS_Korrekturdaten_verbinden.Text = "Korrekturdaten verbinden"
        Me.cmdGPS_Korrekturdaten_verbinden.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdGPS_Korrekturdaten_verbinden.TextDrawShortcuts = True
        Me.cmdGPS_Korrekturdaten_verbinden.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGPS_Korrekturdaten_verbinden.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdGPS_Korrekturdaten_verbinden.TextShortcutForeColor = System.Drawing.Color.White
        '
        'HeaderGPS_Korrekturdaten_Status
        '
        Me.HeaderGPS_Korrekturdaten_Status.Height = 36
        Me.HeaderGPS_Korrekturdaten_Status.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderGPS_Korrekturdaten_Status.Label = "Status:"
        Me.HeaderGPS_Korrekturdaten_Status.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderGPS_Korrekturdaten_Status.LabelWidth = 42
        Me.HeaderGPS_Korrekturdaten_Status.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.HeaderGPS_Korrekturdaten_Status.Name = "HeaderGPS_Korrekturdaten_Status"
        Me.HeaderGPS_Korrekturdaten_Status.NewLine = False
        Me.HeaderGPS_Korrekturdaten_Status.Text = "getrennt"
        Me.HeaderGPS_Korrekturdaten_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 8
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.Name = "Item10"
        '
        'ItemPic_Satelliten_Summe_Verbindung
        '
        Me.ItemPic_Satelliten_Summe_Verbindung.AutoTransparent = True
        Me.ItemPic_Satelliten_Summe_Verbindung.Enabled = False
        Me.ItemPic_Satelliten_Summe_Verbindung.freie_Positionierung = True
        Me.ItemPic_Satelliten_Summe_Verbindung.Height = 1
        Me.ItemPic_Satelliten_Summe_Verbindung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Satelliten_Summe_Verbindung.Name = "ItemPic_Satelliten_Summe_Verbindung"
        Me.ItemPic_Satelliten_Summe_Verbindung.NewLine = False
        Me.ItemPic_Satelliten_Summe_Verbindung.Stretch_Image = True
        Me.ItemPic_Satelliten_Summe_Verbindung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(130, 0, 32, 16)
        '
        'ItemPic_Antennenstatus_Verbindung
        '
        Me.ItemPic_Antennenstatus_Verbindung.AutoTransparent = True
        Me.ItemPic_Antennenstatus_Verbindung.Enabled = False
        Me.ItemPic_Antennenstatus_Verbindung.freie_Positionierung = True
        Me.ItemPic_Antennenstatus_Verbindung.Height = 1
        Me.ItemPic_Antennenstatus_Verbindung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Antennenstatus_Verbindung.Name = "ItemPic_Antennenstatus_Verbindung"
        Me.ItemPic_Antennenstatus_Verbindung.NewLine = False
        Me.ItemPic_Antennenstatus_Verbindung.Stretch_Image = True
        Me.ItemPic_Antennenstatus_Verbindung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(165, 0, 16, 16)
        '
        'ItemPic_Datenstatus_Verbindung
        '
        Me.ItemPic_Datenstatus_Verbindung.AutoTransparent = True
        Me.ItemPic_Datenstatus_Verbindung.Enabled = False
        Me.ItemPic_Datenstatus_Verbindung.freie_Positionierung = True
        Me.ItemPic_Datenstatus_Verbindung.Height = 1
        Me.ItemPic_Datenstatus_Verbindung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Datenstatus_Verbindung.Name = "ItemPic_Datenstatus_Verbindung"
        Me.ItemPic_Datenstatus_Verbindung.NewLine = False
        Me.ItemPic_Datenstatus_Verbindung.Stretch_Image = True
        Me.ItemPic_Datenstatus_Verbindung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(184, 0, 16, 16)
        '
        'cmbTopografieModus
        '
        Me.cmbTopografieModus.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbTopografieModus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbTopografieModus.ItemWidth = 265
        Me.cmbTopografieModus.Label = "Modus:"
        Me.cmbTopografieModus.LabelDrawShortcuts = True
        Me.cmbTopografieModus.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbTopografieModus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbTopografieModus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbTopografieModus.LabelWidth = 135
        Me.cmbTopografieModus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmbTopografieModus.Name = "cmbTopografieModus"
        Me.cmbTopografieModus.SelectedIndex = 0
        Me.cmbTopografieModus.StringData = New String() {"Kataster", "Topografie"}
        Me.cmbTopografieModus.Text = "Kataster"
        Me.cmbTopografieModus.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item54
        '
        Me.Item54.Enabled = False
        Me.Item54.Height = 4
        Me.Item54.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item54.Name = "Item54"
        '
        'cmbMivimextionssatz
        '
        Me.cmbMivimextionssatz.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbMivimextionssatz.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbMivimextionssatz.Label = "Mivimextionssatz:"
        Me.cmbMivimextionssatz.LabelDrawShortcuts = True
        Me.cmbMivimextionssatz.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMivimextionssatz.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbMivimextionssatz.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbMivimextionssatz.LabelWidth = 135
        Me.cmbMivimextionssatz.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmbMivimextionssatz.Name = "cmbMivimextionssatz"
        Me.cmbMivimextionssatz.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdMivimextionssatz_Info
        '
        Me.cmdMivimextionssatz_Info.ButtonLike = True
        Me.cmdMivimextionssatz_Info.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdMivimextionssatz_Info.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdMivimextionssatz_Info.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdMivimextionssatz_Info.ItemWidth = 55
        Me.cmdMivimextionssatz_Info.LabelDrawShortcuts = True
        Me.cmdMivimextionssatz_Info.LabelHeight = 0
        Me.cmdMivimextionssatz_Info.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdMivimextionssatz_Info.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdMivimextionssatz_Info.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmdMivimextionssatz_Info.Name = "cmdMivimextionssatz_Info"
        Me.cmdMivimextionssatz_Info.NewLine = False
        Me.cmdMivimextionssatz_Info.Rechtsklick_möglich = False
        Me.cmdMivimextionssatz_Info.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Line
        Me.cmdMivimextionssatz_Info.Text = "Info"
        Me.cmdMivimextionssatz_Info.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdMivimextionssatz_Info.TextDrawShortcuts = True
        Me.cmdMivimextionssatz_Info.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMivimextionssatz_Info.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdMivimextionssatz_Info.TextShortcutForeColor = System.Drawing.Color.White
        '
        'Item49
        '
        Me.Item49.Enabled = False
        Me.Item49.Height = 4
        Me.Item49.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item49.Name = "Item49"
        '
        'cmdSeiteWechseln
        '
        Me.cmdSeiteWechseln.ButtonLike = True
        Me.cmdSeiteWechseln.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdSeiteWechseln.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdSeiteWechseln.Height = 24
        Me.cmdSeiteWechseln.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdSeiteWechseln.Label = "-"
        Me.cmdSeiteWechseln.LabelDrawShortcuts = True
        Me.cmdSeiteWechseln.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSeiteWechseln.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdSeiteWechseln.LabelWidth = 0
        Me.cmdSeiteWechseln.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmdSeiteWechseln.Name = "cmdSeiteWechseln"
        Me.cmdSeiteWechseln.Rechtsklick_möglich = False
        Me.cmdSeiteWechseln.Text = "zur &Messungsseite wechseln"
        Me.cmdSeiteWechseln.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdSeiteWechseln.TextDrawShortcuts = True
        Me.cmdSeiteWechseln.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSeiteWechseln.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSeiteWechseln.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'ItemPageBreak_MideVo1
        '
        Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
        Me.ItemPageBreak_MideVo1.Text = "&Verbindung"
        '
        'HeaderNeupunkte
        '
        Me.HeaderNeupunkte.Enabled = False
        Me.HeaderNeupunkte.Height = 0
        Me.HeaderNeupunkte.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderNeupunkte.Label = "GNSS Messung"
        Me.HeaderNeupunkte.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderNeupunkte.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderNeupunkte.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderNeupunkte.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.HeaderNeupunkte.Name = "HeaderNeupunkte"
        Me.HeaderNeupunkte.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Line
        '
        'cmdNeupunktposition
        '
        Me.cmdNeupunktposition.ButtonLike = True
        Me.cmdNeupunktposition.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdNeupunktposition.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(159, Byte), Integer)), System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(109, Byte), Integer)), 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdNeupunktposition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdNeupunktposition.ItemWidth = 132
        Me.cmdNeupunktposition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.cmdNeupunktposition.LabelDrawShortcuts = True
        Me.cmdNeupunktposition.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdNeupunktposition.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdNeupunktposition.LabelWidth = 0
        Me.cmdNeupunktposition.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmdNeupunktposition.Name = "cmdNeupunktposition"
        Me.cmdNeupunktposition.NewLine = False
        Me.cmdNeupunktposition.Rechtsklick_möglich = False
        Me.cmdNeupunktposition.Text = "Punkt 12 von 99"
        Me.cmdNeupunktposition.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdNeupunktposition.TextDrawShortcuts = True
        Me.cmdNeupunktposition.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdNeupunktposition.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdNeupunktposition.TextShortcutForeColor = System.Drawing.Color.White
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 2
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'cmbPunktcode_Dummy
        '
        Me.cmbPunktcode_Dummy.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbPunktcode_Dummy.Enabled = False
        Me.cmbPunktcode_Dummy.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbPunktcode_Dummy.ItemWidth = 222
        Me.cmbPunktcode_Dummy.Label = "Punkt&Code:"
        Me.cmbPunktcode_Dummy.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbPunktcode_Dummy.LabelDrawShortcuts = True
        Me.cmbPunktcode_Dummy.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbPunktcode_Dummy.LabelForeColor = System.Drawing.Color.Gray
        Me.cmbPunktcode_Dummy.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbPunktcode_Dummy.LabelShortcutForeColor = System.Drawing.Color.Gray
        Me.cmbPunktcode_Dummy.LabelWidth = 72
        Me.cmbPunktcode_Dummy.Name = "cmbPunktcode_Dummy"
        Me.cmbPunktcode_Dummy.SelectedIndex = 0
        Me.cmbPunktcode_Dummy.StringData = New String() {"Neubestimmung"}
        Me.cmbPunktcode_Dummy.Text = "Neubestimmung"
        Me.cmbPunktcode_Dummy.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmbPunktcode
        '
        Me.cmbPunktcode.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbPunktcode.Enabled = False
        Me.cmbPunktcode.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbPunktcode.ItemWidth = 222
        Me.cmbPunktcode.Label = "Punkt&Code:"
        Me.cmbPunktcode.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbPunktcode.LabelDrawShortcuts = True
        Me.cmbPunktcode.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbPunktcode.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbPunktcode.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbPunktcode.LabelWidth = 72
        Me.cmbPunktcode.Name = "cmbPunktcode"
        Me.cmbPunktcode.SelectedIndex = 0
        Me.cmbPunktcode.StringData = New String() {"Neubestimmung", "Ignorieren"}
        Me.cmbPunktcode.Text = "Neubestimmung"
        Me.cmbPunktcode.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbPunktcode.Visible = False
        '
        'Item50
        '
        Me.Item50.Enabled = False
        Me.Item50.Height = 7
        Me.Item50.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item50.Name = "Item50"
        '
        'cmdPNR_N
        '
        Me.cmdPNR_N.ButtonLike = True
        Me.cmdPNR_N.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdPNR_N.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdPNR_N.Height = 18
        Me.cmdPNR_N.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdPNR_N.ItemWidth = 80
        Me.cmdPNR_N.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmdPNR_N.LabelDrawShortcuts = True
        Me.cmdPNR_N.LabelHeight = 0
        Me.cmdPNR_N.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_N.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_N.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.cmdPNR_N.Name = "cmdPNR_N"
        Me.cmdPNR_N.Rechtsklick_möglich = False
        Me.cmdPNR_N.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Line
        Me.cmdPNR_N.Text = "Zielpunkt"
        Me.cmdPNR_N.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_N.TextDrawShortcuts = True
        Me.cmdPNR_N.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_N.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_N.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_N
        '
        Me.txtPNR_N.Beschreibung_OnScreen_Tastatur = "Zielpunkt:"
        Me.txtPNR_N.Disto_unterstützt = False
        Me.txtPNR_N.Height = 18
        Me.txtPNR_N.ist_PNR_Feld = True
        Me.txtPNR_N.ItemWidth = 150
        Me.txtPNR_N.Label = "Zielpunkt:"
        Me.txtPNR_N.LabelDrawShortcuts = True
        Me.txtPNR_N.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_N.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_N.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_N.LabelWidth = 0
        Me.txtPNR_N.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.txtPNR_N.MaxLength = 18
        Me.txtPNR_N.Name = "txtPNR_N"
        Me.txtPNR_N.NewLine = False
        Me.txtPNR_N.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_N.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ComboBox
        Me.txtPNR_N.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPic_Satelliten_Summe
        '
        Me.ItemPic_Satelliten_Summe.AutoTransparent = True
        Me.ItemPic_Satelliten_Summe.Enabled = False
        Me.ItemPic_Satelliten_Summe.freie_Positionierung = True
        Me.ItemPic_Satelliten_Summe.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Satelliten_Summe.Name = "ItemPic_Satelliten_Summe"
        Me.ItemPic_Satelliten_Summe.NewLine = False
        Me.ItemPic_Satelliten_Summe.Stretch_Image = True
        Me.ItemPic_Satelliten_Summe.XY_Position_auf_Detailview = New System.Drawing.Rectangle(130, 0, 32, 16)
        '
        'ItemPic_Antennenstatus
        '
        Me.ItemPic_Antennenstatus.AutoTransparent = True
        Me.ItemPic_Antennenstatus.Enabled = False
        Me.ItemPic_Antennenstatus.freie_Positionierung = True
        Me.ItemPic_Antennenstatus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Antennenstatus.Name = "ItemPic_Antennenstatus"
        Me.ItemPic_Antennenstatus.NewLine = False
        Me.ItemPic_Antennenstatus.Stretch_Image = True
        Me.ItemPic_Antennenstatus.XY_Position_auf_Detailview = New System.Drawing.Rectangle(165, 0, 16, 16)
        '
        'ItemPic_Datenstatus
        '
        Me.ItemPic_Datenstatus.AutoTransparent = True
        Me.ItemPic_Datenstatus.Enabled = False
        Me.ItemPic_Datenstatus.freie_Positionierung = True
        Me.ItemPic_Datenstatus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Datenstatus.Name = "ItemPic_Datenstatus"
        Me.ItemPic_Datenstatus.NewLine = False
        Me.ItemPic_Datenstatus.Stretch_Image = True
        Me.ItemPic_Datenstatus.XY_Position_auf_Detailview = New System.Drawing.Rectangle(184, 0, 16, 16)
        '
        'ItemPic_Fix
        '
        Me.ItemPic_Fix.AutoTransparent = True
        Me.ItemPic_Fix.Enabled = False
        Me.ItemPic_Fix.freie_Positionierung = True
        Me.ItemPic_Fix.Image = CType(resources.GetObject("ItemPic_Fix.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Fix.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Fix.LabelWidth = 0
        Me.ItemPic_Fix.Name = "ItemPic_Fix"
        Me.ItemPic_Fix.NewLine = False
        Me.ItemPic_Fix.Stretch_Image = True
        Me.ItemPic_Fix.XY_Position_auf_Detailview = New System.Drawing.Rectangle(260, 22, 32, 32)
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 10
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.ItemWidth = 125
        Me.Item1.LabelWidth = 0
        Me.Item1.Name = "Item1"
        '
        'Item17
        '
        Me.Item17.Enabled = False
        Me.Item17.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item17.ItemWidth = 130
        Me.Item17.Name = "Item17"
        '
        'txtAntennenhöhe
        '
        Me.txtAntennenhöhe.AllowNoneValue = True
        Me.txtAntennenhöhe.Beschreibung_OnScreen_Tastatur = "Antennenhöhe:"
        Me.txtAntennenhöhe.DecimalPlaces = 3
        Me.txtAntennenhöhe.DisplayFormat = "{0:0.000}"
        Me.txtAntennenhöhe.Disto_unterstützt = True
        Me.txtAntennenhöhe.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAntennenhöhe.ItemWidth = 90
        Me.txtAntennenhöhe.Label = "A&H:"
        Me.txtAntennenhöhe.LabelDrawShortcuts = True
        Me.txtAntennenhöhe.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAntennenhöhe.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAntennenhöhe.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAntennenhöhe.LabelWidth = 23
        Me.txtAntennenhöhe.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtAntennenhöhe.Name = "txtAntennenhöhe"
    End Sub

#End Region

End Class
