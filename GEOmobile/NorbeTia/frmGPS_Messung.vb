' Builds the GPS measurement form and adapts its layout to the device screen. The constructor
' first lets the designer code create every control. On a portrait screen it then resizes, moves,
' re-fonts and swaps controls on each DetailView page: connection, measurement, stake-out, axis
' stake-out, sky plot and antenna test. After that it always fills the attribute combo box, takes
' field captions from the INI file, loads the direction and arrow image lists, and shifts several
' button rows left. The order matters: each later step changes controls that must already exist or
' values that an earlier step has set.
Imports GEO_mobile
Imports System.Math
Imports System.Threading.Thread
Imports System.ComponentModel
Imports INIFileParser
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Imaging
Imports Renvaren.Controls
Imports Renvaren.Controls.OutlookControls
Imports NorbeTia.GNSS

Partial Public Class frmGPS_Messung
    Inherits GeoInt_Controls.Form

#Region " Globale Deklarationen "
#Region "Allgemeine Definitionen"






#End Region




#End Region

#Region "Linien- und Bogenschnitt "
#End Region


#Region " Absteckungen, die während des Messvorgangs laufend (mit)berechnet werden "
#End Region
















#Region " Achsabsteckung "
#End Region

#Region " Antennen_Test"
#End Region

#Region "Punkt_Verschub"
#End Region

#Region " Linienerfassung "

#End Region


#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Suppresses code analysis rule CA2214 for this constructor, which calls InitializeComponent
    ''' and sets many control properties while the object is still being constructed.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Sub New()
        ' Every control touched below is created inside InitializeComponent, so the designer call
        ' must come first and everything else must follow it.
        MyBase.New()
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' The portrait branch works with absolute pixel values. For example, the status icons end
        ' at x = 238 (222 + 16) and the button pairs end at x = 235. In landscape the designer
        ' layout stays as it is, apart from the steps after this block.
        If Funktionen.ist_Hochformat_Bildschirm Then
            ' Only the portrait branch sets this field; on other screens it keeps the value it was
            ' declared with.
            _XY_Maximale_Anzahl_Zeichen = 12
            ' Each page tab gets its caption trimmed and a 7-point Tahoma font, so the tabs stay
            ' small on the narrower header.
            For j = 0 To DetailView1.Pages.Count - 1
                CType(DetailView1.Pages.Item(j).PagingItem, Renvaren.Controls.DetailView.Item).Text = CType(DetailView1.Pages.Item(j).PagingItem, Renvaren.Controls.DetailView.Item).Text.Trim
                CType(DetailView1.Pages.Item(j).PagingItem, Renvaren.Controls.DetailView.Item).TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Next
            ' These two captions are set after the loop, so they replace the trimmed texts of
            ' pages 0 and 2 with shorter forms.
            CType(DetailView1.Pages.Item(0).PagingItem, Renvaren.Controls.DetailView.Item).Text = "&Verbind."
            CType(DetailView1.Pages.Item(2).PagingItem, Renvaren.Controls.DetailView.Item).Text = "&Absteck."

            'Seite Verbindung
            Me.HeaderVerbindung2.NewLine = True
            Me.HeaderVerbindung2.LabelAlignment = HorizontalAlignment.Center
            HeaderVerbindung2.ItemWidth = -1
            HeaderVerbindung.ItemWidth = -1
            Antenne_Batteriestatus.Size = New System.Drawing.Size(100, 34)
            Antenne_Batteriestatus.Left = 138
            ' The battery status moves down 35 pixels, and its container Item4 grows by 20 (35 −
            ' 15) to make room for it.
            Antenne_Batteriestatus.Top += 35
            Item4.Height = Item4.Height + (35 - 15)
            Item13.Height = Item13.Height + 16
            Item10.Height = Item10.Height + 16
            ' These three rectangles are repeated on every page header so the status icons line
            ' up. Satellite count covers x 168–200, antenna status 203–219 and data status
            ' 222–238, all 16 pixels high.
            Me.ItemPic_Datenstatus_Verbindung.XY_Position_auf_Detailview = New Rectangle(222, 0, 16, 16)
            Me.ItemPic_Antennenstatus_Verbindung.XY_Position_auf_Detailview = New Rectangle(203, 0, 16, 16)
            Me.ItemPic_Satelliten_Summe_Verbindung.XY_Position_auf_Detailview = New Rectangle(168, 0, 32, 16)
            ' Both connect buttons get a 7-point font and a width of 127 so they fit beside the
            ' narrower status headers.
            Me.cmdGPS_Antenne_verbinden.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.cmdGPS_Antenne_verbinden.ItemWidth = 127
            Me.cmdGPS_Korrekturdaten_verbinden.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.cmdGPS_Korrekturdaten_verbinden.ItemWidth = 127
            Me.HeaderGPS_Antenne_Status.LabelFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.HeaderGPS_Antenne_Status.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.HeaderGPS_Antenne_Status.LabelWidth = 40
            Me.HeaderGPS_Korrekturdaten_Status.LabelFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.HeaderGPS_Korrekturdaten_Status.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.HeaderGPS_Korrekturdaten_Status.LabelWidth = 40
            Me.cmdSeiteWechseln.TextFont = New Font("Tahoma", 8, FontStyle.Regular)

            ' The transformation combo box uses the same 105 label width as the topography mode
            ' combo, so the two fields align. Its 195 width plus the 45-wide info button gives
            ' 240.
            Me.cmbTopografieModus.LabelWidth = 105
            cmbTopografieModus.ItemWidth = -1
            cmbMivimextionssatz.ItemWidth = 195
            cmbMivimextionssatz.Label = "Transform. Satz:"
            cmbMivimextionssatz.LabelWidth = 105
            cmdMivimextionssatz_Info.ItemWidth = 45

            'Seite Messung
            cmdNeupunktposition.NewLine = True
            cmdNeupunktposition.ItemWidth = -1
            cmbPunktcode.ItemWidth = -1
            cmbPunktcode_Dummy.ItemWidth = -1
            ' A width of 240 matches the 195 + 45 row above, so point number and antenna height
            ' span the same width.
            txtPNR_N.ItemWidth = 240
            txtAntennenhöhe.ItemWidth = 240
            Me.ItemPic_Datenstatus.XY_Position_auf_Detailview = New Rectangle(222, 0, 16, 16)
            Me.ItemPic_Antennenstatus.XY_Position_auf_Detailview = New Rectangle(203, 0, 16, 16)
            Me.ItemPic_Satelliten_Summe.XY_Position_auf_Detailview = New Rectangle(168, 0, 32, 16)
            Item1.Height = Item1.Height + 2
            Item43.Height = Item43.Height + 2

            ' The six attribute fields are each 120 wide with a 30-pixel label. That is half of
            ' the 240 used for the point number field.
            txtSY.ItemWidth = 120
            txtSY.LabelWidth = 30
            txtABM.ItemWidth = 120
            txtABM.LabelWidth = 30
            txtGST.ItemWidth = 120
            txtGST.LabelWidth = 30
            txtDES.ItemWidth = 120
            txtDES.LabelWidth = 30
            txtKST.ItemWidth = 120
            txtKST.LabelWidth = 30
            cmbOA.ItemWidth = 120
            cmbOA.LabelWidth = 30
            txtBemerkungZielpunkt.ItemWidth = -1
            ' Four 36×29 buttons are placed 60 pixels apart (x = 12, 72, 132, 192) in one row at y
            ' = 255. The shared left shift after this block is applied on top of these positions.
            cmdLinksNeu.Size = New System.Drawing.Size(36, 29)
            cmdLinksNeu.Location = New Point(12, 255)
            cmdRechtsNeu.Size = New System.Drawing.Size(36, 29)
            cmdRechtsNeu.Location = New Point(72, 255)
            cmdHinzu.Size = New System.Drawing.Size(36, 29)
            cmdHinzu.Location = New Point(132, 255)
            cmdLöschen.Size = New System.Drawing.Size(36, 29)
            cmdLöschen.Location = New Point(192, 255)
            cmdMessung_StartStop.Top = cmdMessung_StartStop.Top + 18
            Me.ItemPic_Fix.XY_Position_auf_Detailview = New Rectangle(6, 208, 36, 36)

            ' The landscape KQ and DOP fields are hidden and their portrait variants shown. Item11
            ' grows by 23 pixels to take the extra row.
            lbTrenner1.Visible = False
            lbTrenner2.Visible = False
            txtKQ_2D_3D.Visible = False
            txtDOP.Visible = False
            Item11.Height = Item11.Height + 23
            txtKQ_2D_3D_Hochformat.Visible = True
            txtDOP_Hochformat.Visible = True
            txtKQ_2D_3D_Hochformat.LabelWidth = 80
            txtDOP_Hochformat.LabelWidth = 80

            ' The arc intersection and XYZ buttons take the same x positions (132, 192) as the add
            ' and delete buttons, one row higher at y = 204.
            cmdBogenschnitt.Size = New System.Drawing.Size(36, 36)
            cmdBogenschnitt.Location = New Point(132, 204)
            cmdXYZ.Size = New System.Drawing.Size(36, 36)
            cmdXYZ.Location = New Point(192, 204)

            cmdAGLinienfunktion.Font = New Font("Tahoma", 8, FontStyle.Bold)
            cmdAGBogenfunktion.Font = New Font("Tahoma", 8, FontStyle.Bold)
            cmdAGLinienarten.Font = New Font("Tahoma", 8, FontStyle.Regular)
            ' The three AG buttons are narrowed, moved down 6 pixels and shifted left by different
            ' amounts (8, 16, 40) so they fit the portrait width.
            cmdAGLinienfunktion.Width = 28
            cmdAGLinienfunktion.Top = cmdAGLinienfunktion.Top + 6
            cmdAGBogenfunktion.Width = 28
            cmdAGBogenfunktion.Top = cmdAGBogenfunktion.Top + 6
            cmdAGBogenfunktion.Left = cmdAGBogenfunktion.Left - 8
            cmdAGLinienarten.Top = cmdAGLinienarten.Top + 6
            cmdAGLinienarten.Width = cmdAGLinienarten.Width - 24
            cmdAGLinienarten.Left = cmdAGLinienarten.Left - 16
            cmdAGDialog.Top = cmdAGDialog.Top + 6
            cmdAGDialog.Left = cmdAGDialog.Left - 40

            'Absteckung Einstellungen
            HeaderAbsteckungPosition.NewLine = True
            HeaderAbsteckungPosition.ItemWidth = -1
            HeaderAbsteckungPosition.LabelAlignment = HorizontalAlignment.Center
            Me.ItemPic_Datenstatus_Absteckung.XY_Position_auf_Detailview = New Rectangle(222, 0, 16, 16)
            Me.ItemPic_Antennenstatus_Absteckung.XY_Position_auf_Detailview = New Rectangle(203, 0, 16, 16)
            Me.ItemPic_Satelliten_Summe_Absteckung.XY_Position_auf_Detailview = New Rectangle(168, 0, 32, 16)
            ' Two 110-wide buttons at x = 5 and 125 leave a 10-pixel gap and end at x = 235.
            Me.cmdAbsteckung_Übernehmen.Size = New System.Drawing.Size(110, 29)
            Me.cmdAbsteckung_Übernehmen.Location = New Point(5, 255)
            Me.cmdAbsteckung_Abbrechen.Size = New System.Drawing.Size(110, 29)
            Me.cmdAbsteckung_Abbrechen.Location = New Point(125, 255)
            Me.txtPNR_Absteckung.ItemWidth = -1

            ItemAbst_XY.NewLine = True
            ItemAbst_XY.ItemWidth = 60
            ItemAbst_XY.Visible = True
            HeaderAbstPkt_Y.LabelAlignment = HorizontalAlignment.Center
            HeaderAbstPkt_Y.LabelWidth = 85
            HeaderAbstPkt_Y.ItemWidth = 90
            HeaderAbstPkt_X.LabelAlignment = HorizontalAlignment.Center
            HeaderAbstPkt_X.LabelWidth = 85
            HeaderAbstPkt_X.ItemWidth = 90

            Item18.Height = 4
            Item14.Height = Item14.Height + 30
            cmdAbsteckmodus.Top = cmdAbsteckmodus.Top + 14
            cmdMessung_StartStop_Absteckung.Top = cmdMessung_StartStop_Absteckung.Top + 14
            ' Width is computed from the current Left so the right edge lands at x = 235, the same
            ' edge as the cancel button (125 + 110).
            cmdMessung_StartStop_Absteckung.Width = 235 - cmdMessung_StartStop_Absteckung.Left
            cmdAbsteckmodus.Height = cmdAbsteckmodus.Height + 12
            cmdPunktverschub.Height = 16
            ' This line bottom-aligns the 16-pixel button with the stake-out mode button: Top =
            ' mode Top + mode Height − 16. It relies on the mode button having been moved down 14
            ' and enlarged by 12 first, which the preceding lines do.
            cmdPunktverschub.Top = cmdAbsteckmodus.Top + cmdAbsteckmodus.Height - cmdPunktverschub.Height
            ' The button takes the cancel button's left edge and width so it sits in the same
            ' column.
            cmdPunktverschub.Left = cmdAbsteckung_Abbrechen.Left
            cmdPunktverschub.Width = cmdAbsteckung_Abbrechen.Width
            cmdPunktverschub.Font = New Font("Tahoma", 8, FontStyle.Regular)
            cmdPunktverschub.TextAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
            Item30.ItemWidth = 0

            HeaderAbsteckungDQ.LabelFont = New Font("Tahoma", 8, FontStyle.Bold)
            HeaderAbsteckungDL.LabelFont = New Font("Tahoma", 8, FontStyle.Bold)
            HeaderAbsteckungDZ.LabelFont = New Font("Tahoma", 8, FontStyle.Bold)
            HeaderAbsteckungDQ.TextFont = New Font("Tahoma", 8, FontStyle.Regular)
            HeaderAbsteckungDL.TextFont = New Font("Tahoma", 8, FontStyle.Regular)
            HeaderAbsteckungDZ.TextFont = New Font("Tahoma", 8, FontStyle.Regular)
            ' A colon is appended to the designer caption of each of the three difference headers.
            ' The labels are right-aligned in 22 pixels so the values start at the same x.
            HeaderAbsteckungDQ.Label &= ":"
            HeaderAbsteckungDQ.LabelWidth = 22
            HeaderAbsteckungDQ.LabelAlignment = HorizontalAlignment.Right
            HeaderAbsteckungDL.Label &= ":"
            HeaderAbsteckungDL.LabelWidth = 22
            HeaderAbsteckungDL.LabelAlignment = HorizontalAlignment.Right
            HeaderAbsteckungDZ.Label &= ":"
            HeaderAbsteckungDZ.LabelWidth = 22
            HeaderAbsteckungDZ.LabelAlignment = HorizontalAlignment.Right
            HeaderAbsteckungDQ.ItemWidth = 100
            HeaderAbsteckungDQPic.ItemWidth = 45
            HeaderAbsteckungDLPic.ItemWidth = 0
            HeaderAbsteckungDL.ItemWidth = -1
            HeaderAbsteckungDZPic.NewLine = True
            HeaderAbsteckungDZPic.ItemWidth = 45
            HeaderAbsteckungDZ.ItemWidth = -1
            ' The DQ and DL icons share y = 137, at x = 36 and 135. The DZ icon sits one 16-pixel
            ' row lower at y = 153, under DQ.
            HeaderAbsteckungDQPic.XY_Position_auf_Detailview = New Rectangle(36, 137, 16, 16)
            HeaderAbsteckungDLPic.XY_Position_auf_Detailview = New Rectangle(135, 137, 16, 16)
            HeaderAbsteckungDZPic.XY_Position_auf_Detailview = New Rectangle(36, 153, 16, 16)
            txtKQ_2D_3D_Absteckung.Visible = False
            txtDOP_Absteckung.Visible = False
            ' Item42 is fixed at 18 pixels while the portrait KQ/DOP variants replace the hidden
            ' landscape fields.
            Item42.Height = 18
            txtKQ_2D_3D_Absteckung_Hochformat.Visible = True
            txtDOP_Absteckung_Hochformat.Visible = True
            txtKQ_2D_3D_Absteckung_Hochformat.LabelWidth = 80
            txtDOP_Absteckung_Hochformat.LabelWidth = 80
            Me.ItemPic_Fix_Absteckung.XY_Position_auf_Detailview = New Rectangle(6, 214, 36, 36)

            ' Axis stake-out page: the header is centred on its own line, as on the other pages.
            HeaderAchsabsteckungPosition.NewLine = True
            HeaderAchsabsteckungPosition.ItemWidth = -1
            HeaderAchsabsteckungPosition.LabelAlignment = HorizontalAlignment.Center
            cmbAchse.ItemWidth = -1
            ' Three 70×19 buttons sit 80 pixels apart (x = 5, 85, 165) at y = 55. Item51 grows by
            ' 22 to hold them.
            cmdAchse_Hinzu.Size = New System.Drawing.Size(70, 19)
            cmdAchse_Hinzu.Location = New Point(5, 55)
            cmdAchse_Löschen.Size = New System.Drawing.Size(70, 19)
            cmdAchse_Löschen.Location = New Point(85, 55)
            cmdAchse_Maße.Size = New System.Drawing.Size(70, 19)
            cmdAchse_Maße.Location = New Point(165, 55)
            Item51.Height = Item51.Height + 22

            Me.ItemPic_Datenstatus_Achsabsteckung.XY_Position_auf_Detailview = New Rectangle(222, 0, 16, 16)
            Me.ItemPic_Antennenstatus_Achsabsteckung.XY_Position_auf_Detailview = New Rectangle(203, 0, 16, 16)
            Me.ItemPic_Satelliten_Summe_Achsabsteckung.XY_Position_auf_Detailview = New Rectangle(168, 0, 32, 16)
            ' Two 45×29 buttons at x = 130 and 190, y = 260.
            Me.cmdSG_Übernehmen.Size = New System.Drawing.Size(45, 29)
            Me.cmdSG_Übernehmen.Location = New Point(130, 260)
            Me.cmdSG_Abbrechen.Size = New System.Drawing.Size(45, 29)
            Me.cmdSG_Abbrechen.Location = New Point(190, 260)
            txtSG_Punkt_A.ItemWidth = -1
            txtSG_Punkt_E.ItemWidth = -1
            txtSG_Punkt_N.ItemWidth = -1

            ItemAbst_XY.NewLine = True
            ItemAbst_XY.ItemWidth = 60
            ItemAbst_XY.Visible = True
            HeaderAbstPkt_Y.LabelAlignment = HorizontalAlignment.Center
            HeaderAbstPkt_Y.LabelWidth = 85
            HeaderAbstPkt_Y.ItemWidth = 90
            HeaderAbstPkt_X.LabelAlignment = HorizontalAlignment.Center
            HeaderAbstPkt_X.LabelWidth = 85
            HeaderAbstPkt_X.ItemWidth = 90

            ' The two landscape length headers are hidden and given zero width so they take no
            ' space. A single portrait header replaces them.
            HeaderSG_Länge1.Visible = False
            HeaderSG_Länge2.Visible = False
            HeaderSG_Länge1.ItemWidth = 0
            HeaderSG_Länge2.ItemWidth = 0
            HeaderSG_Länge_Hochformat.Visible = True

            ' The start/stop button moves down 56 pixels. Its width is recomputed from the new
            ' Left so the right edge is again x = 235.
            cmdMessung_StartStop_SG.Top = cmdMessung_StartStop_SG.Top + 56
            cmdMessung_StartStop_SG.Width = 235 - cmdMessung_StartStop_SG.Left
            Item25.Height = 4
            Item5.Height = 2
            Item21.Height = 3
            Item38.Height = 30
            Item39.Height = 2

            HeaderAchsabsteckungDQ.LabelFont = New Font("Tahoma", 8, FontStyle.Bold)
            HeaderAchsabsteckungDL.LabelFont = New Font("Tahoma", 8, FontStyle.Bold)
            HeaderAchsabsteckungDZ.LabelFont = New Font("Tahoma", 8, FontStyle.Bold)
            HeaderAchsabsteckungDQ.TextFont = New Font("Tahoma", 8, FontStyle.Regular)
            HeaderAchsabsteckungDL.TextFont = New Font("Tahoma", 8, FontStyle.Regular)
            HeaderAchsabsteckungDZ.TextFont = New Font("Tahoma", 8, FontStyle.Regular)
            HeaderAchsabsteckungDQ.LabelWidth = 30
            HeaderAchsabsteckungDQ.LabelAlignment = HorizontalAlignment.Right
            HeaderAchsabsteckungDL.LabelWidth = 30
            HeaderAchsabsteckungDL.LabelAlignment = HorizontalAlignment.Right
            HeaderAchsabsteckungDZ.LabelWidth = 30
            HeaderAchsabsteckungDZ.LabelAlignment = HorizontalAlignment.Right
            HeaderAchsabsteckungDQ.ItemWidth = 120
            HeaderAchsabsteckungDQPic.ItemWidth = 12
            HeaderAchsabsteckungDLPic.ItemWidth = 0
            HeaderAchsabsteckungDL.ItemWidth = -1
            HeaderAchsabsteckungDZPic.NewLine = True
            HeaderAchsabsteckungDZPic.ItemWidth = 12
            HeaderAchsabsteckungDZ.ItemWidth = -1
            ' The axis difference icons use x = 2 with 12-pixel-wide slots. DZ is one 16-pixel row
            ' below DQ (182 → 198).
            HeaderAchsabsteckungDQPic.XY_Position_auf_Detailview = New Rectangle(2, 182, 16, 16)
            HeaderAchsabsteckungDLPic.XY_Position_auf_Detailview = New Rectangle(135, 182, 16, 16)
            HeaderAchsabsteckungDZPic.XY_Position_auf_Detailview = New Rectangle(2, 198, 16, 16)
            txtKQ_2D_3D_Achsabsteckung.Visible = False
            txtDOP_Achsabsteckung.Visible = False
            Item33.Height = Item33.Height + 7
            txtKQ_2D_3D_Achsabsteckung_Hochformat.Visible = True
            txtDOP_Achsabsteckung_Hochformat.Visible = True
            txtKQ_2D_3D_Achsabsteckung_Hochformat.LabelWidth = 80
            txtDOP_Achsabsteckung_Hochformat.LabelWidth = 80
            ' On this page the fix icon goes lower (y = 254) than on measurement (208) and
            ' stake-out (214), below the added rows.
            Me.ItemPic_Fix_Achsabsteckung.XY_Position_auf_Detailview = New Rectangle(6, 254, 36, 36)

            'Seite SkyPlot
            HeaderSkyPlot2.NewLine = True
            HeaderSkyPlot2.LabelAlignment = HorizontalAlignment.Center
            HeaderSkyPlot2.ItemWidth = -1
            Me.ItemPic_Datenstatus_SkyPlot.XY_Position_auf_Detailview = New Rectangle(222, 0, 16, 16)
            Me.ItemPic_Antennenstatus_SkyPlot.XY_Position_auf_Detailview = New Rectangle(203, 0, 16, 16)
            Me.ItemPic_Satelliten_Summe_SkyPlot.XY_Position_auf_Detailview = New Rectangle(168, 0, 32, 16)

            'Seite Antennentest
            HeaderAntennentest2.NewLine = True
            HeaderAntennentest2.ItemWidth = -1
            HeaderAntennentest2.LabelAlignment = HorizontalAlignment.Center
            Me.ItemPic_Datenstatus_Antennentest.XY_Position_auf_Detailview = New Rectangle(222, 0, 16, 16)
            Me.ItemPic_Antennenstatus_Antennentest.XY_Position_auf_Detailview = New Rectangle(203, 0, 16, 16)
            Me.ItemPic_Satelliten_Summe_Antennentest.XY_Position_auf_Detailview = New Rectangle(168, 0, 32, 16)
            ' On the antenna test page the fix icon is 32×32 at (180, 36). The list box moves down
            ' 20, becomes 80 narrower and 55 taller. Item53 grows by 65 to hold it.
            Me.ItemPic_Fix_Antennentest.XY_Position_auf_Detailview = New Rectangle(180, 36, 32, 32)
            ListBox_Antennentest.Top = ListBox_Antennentest.Top + 20
            ListBox_Antennentest.Width = ListBox_Antennentest.Width - 80
            ListBox_Antennentest.Height = ListBox_Antennentest.Height + 55
            Item53.Height = Item53.Height + 65
            itmDurchläufe_Antennentest.LabelWidth = 145
        End If

        'Liste mit verfügbaren Punkt-Attributen füllen
        Funktionen.Combobox_Liste_OA_Füllen(cmbOA)

        'SY, ABM, DES, GST
        Me.txtSY.Label = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Beschriftung_SY)
        ' The ABM, DES and GST captions come from the INI file like SY, so they replace any
        ' designer text on every screen.
        Me.txtABM.Label = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Beschriftung_ABM)
        Me.txtDES.Label = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Beschriftung_DES)
        Me.txtGST.Label = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Beschriftung_GST)

        ' The stake-out and axis stake-out SY fields copy the caption already read into txtSY.
        ' That is why these assignments must follow the INI read.
        Me.txtAbsteckung_SY.Label = Me.txtSY.Label
        Me.txtAchsabsteckung_SY.Label = Me.txtSY.Label

        Titelleiste_Images_zeichnen(ImageList_Sat_S64, ImageList_Verbindung32)

        'Imagelist für Kurslinie
        ImageList_Pfeil_Nord.Images.Clear()
        ' Size and colour depth are set before any image is added, so each direction image is
        ' stored as a 128×128, 32-bit image.
        ImageList_Pfeil_Nord.ImageSize = New System.Drawing.Size(128, 128)
        ImageList_Pfeil_Nord.ColorDepth = ColorDepth.Depth32Bit
        ' Twenty-four headings are added in 15-degree steps, so an image's index is its angle
        ' divided by 15. For example, 45° is index 3 and 345° is index 23.
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_0)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_15)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_30)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_45)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_60)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_75)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_90)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_105)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_120)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_135)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_150)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_165)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_180)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_195)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_210)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_225)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_240)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_255)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_270)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_285)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_300)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_315)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_330)
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_345)
        ' Index 24, after the 24 heading images, holds the question mark image.
        ImageList_Pfeil_Nord.Images.Add(My.Resources.Richtung_Fragezeichen)

        ' The four 64×64 arrows get indices 0 = down, 1 = left, 2 = right and 3 = up. This list's
        ' colour depth is not set here.
        ImageList_Pfeile.Images.Clear()
        ImageList_Pfeile.ImageSize = New System.Drawing.Size(64, 64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_runter_64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_links_64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_rechts_64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_hoch_64)


        '----- Links / Rechts Punkte ------
        cmdLinksNeu.Left = cmdLinksNeu.Left - 27
        ' The 27-pixel left shift runs on every screen, so in portrait it applies after the
        ' absolute positions set above.
        cmdRechtsNeu.Left = cmdRechtsNeu.Left - 27
        cmdLöschen.Left = cmdLöschen.Left - 27
        cmdHinzu.Left = cmdHinzu.Left - 27
        cmdFoto.Left = cmdFoto.Left - 27
        ' The camera image is used for both the default and the VGA image of the photo button.
        cmdFoto.ImageDefault = My.Resources.Camera
        cmdFoto.ImageVgaDefault = My.Resources.Camera
        '----------------------------------
        '----- Absteckung Übernehmen / Abbrechen ------
        cmdAbsteckung_Übernehmen.Left = cmdAbsteckung_Übernehmen.Left - 27
        ' The stake-out accept and cancel buttons get the same 27-pixel shift as the measurement
        ' button row.
        cmdAbsteckung_Abbrechen.Left = cmdAbsteckung_Abbrechen.Left - 27
        '----------------------------------
        '----- Seitenschnitt Übernehmen / Abbrechen ------
        cmdSG_Übernehmen.Left = cmdSG_Übernehmen.Left - 27
        ' The intersection accept and cancel buttons are shifted by the same 27 pixels.
        cmdSG_Abbrechen.Left = cmdSG_Abbrechen.Left - 27

        'Kann bei Laufzeit nicht mehr verändert werden. Dh auf iWin dementsprechend ini anpassen für Antennentest
        ItemPageBreak_Antennentest.Visible = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Antennentest) = "1"
    End Sub
#End Region

End Class
