' Scales a tree of Windows Forms controls from a 320x240 base layout to the current screen by
' multiplying sizes, positions, fonts and control-specific dimensions by X and Y factors.
' Skalieren handles one control, picking a branch by its type, then calls itself for each child
' with the same resolved factors. It shares two pieces of state across calls: a flag that makes
' the grid and item default values scale only once per process, and the list of forms already
' scaled, so a form and its subtree are processed once. Errors raised while scaling a control are
' swallowed, and the walk still goes on to its children.
Imports NorbeTia.Basis
Imports Renvaren.Controls.SmartGrid
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Formeln
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.Calendar
Imports Renvaren.Controls.ProgressBar
Imports Renvaren.Controls

Partial Public NotInheritable Class Funktionen


    ''' <summary>
    ''' Factors of 0 mean "not given" and fall back to the global factors, so an explicit 0 cannot
    ''' be passed. With factors of exactly 1 the image-button image swap still runs, but every size
    ''' and font change is skipped; children are still visited with 1 and 1.
    ''' </summary>
    Public Shared Sub Skalieren(ByVal ctrl As Control, Optional ByVal Faktor_X As Double = 0, Optional ByVal Faktor_Y As Double = 0)
        ' Set by the first type-specific branch that matches, so later branches skip the control.
        ' It is also set for every Panel, so a Panel gets no type-specific scaling at all.
        Dim bereits_skaliert As Boolean
        If Faktor_X = 0 Then Faktor_X = Globale_Objekte.Skalierungsfaktor_X
        If Faktor_Y = 0 Then Faktor_Y = Globale_Objekte.Skalierungsfaktor_Y

        ' Shared static defaults are multiplied by the global factors rather than by this call's
        ' factors. The flag stops them compounding: with a global Y factor of 2, a
        ' DefaultRowHeight of 20 becomes 40 once and stays 40 on later calls.
        If Not _Skalierung_einmalige_Parameter_durchgeführt Then

            Renvaren.Controls.SmartGrid.SmartGrid.DefaultRowHeight = CInt(Renvaren.Controls.SmartGrid.SmartGrid.DefaultRowHeight * Globale_Objekte.Skalierungsfaktor_Y)
            Renvaren.Controls.SmartGrid.SmartGrid.DefaultColumnWidth = CInt(Renvaren.Controls.SmartGrid.SmartGrid.DefaultColumnWidth * Globale_Objekte.Skalierungsfaktor_X)
            Renvaren.Controls.SmartGrid.SmartGrid.DefaultColumnMinimumWidth = CInt(Renvaren.Controls.SmartGrid.SmartGrid.DefaultColumnMinimumWidth * Globale_Objekte.Skalierungsfaktor_X)

            Item.ItemSpacing = CInt(Item.ItemSpacing * Globale_Objekte.Skalierungsfaktor_Y)
            ' The corner size changes only when font scaling is on, while ItemSpacing is always
            ' scaled.
            If Globale_Objekte.Font_Scaling Then Item.ItemRoundedCornerSize = CInt(Item.ItemRoundedCornerSize * Globale_Objekte.Skalierungsfaktor_X)

            _Skalierung_einmalige_Parameter_durchgeführt = True
        End If

        Try

            If TypeOf ctrl Is Form Then
                Dim frm2 As Form = CType(ctrl, Form)
                ' A form already in the list ends the call at once, so its children and
                ' Controls_Design_anpassen are not run again. The list keeps a reference to each
                ' scaled form.
                If _skalierte_Forms.Contains(frm2) Then Exit Sub
                _skalierte_Forms.Add(frm2)

                ' Set to Normal before the size is assigned, because a maximized window ignores
                ' the Size property.
                frm2.WindowState = FormWindowState.Normal
                frm2.FormBorderStyle = FormBorderStyle.None
                frm2.AutoScroll = False

                If TypeOf frm2 Is frmPunktmatrix Then
                    ' 320 * (width / 320) reduces to the screen width, so this form is 12 px
                    ' narrower than the screen. For example, a 480 px screen gives 468 px. Its
                    ' height still follows the 240 base.
                    frm2.Size = New Size(CInt(320 * (Bildschirm_width() / 320) - 12), CInt(240 * Faktor_Y))
                Else
                    ' A Faktor_X of 2 and a Faktor_Y of 2 give 640x480.
                    frm2.Size = New Size(CInt(320 * Faktor_X), CInt(240 * Faktor_Y))
                End If
                ' MideVo forms are placed at their own zentrierte_Location. Every other form goes
                ' to the top-left corner.
                If TypeOf ctrl Is MideVo_Controls.Form Then
                    With CType(ctrl, MideVo_Controls.Form)
                        frm2.Location = New Point(.zentrierte_Location.X, .zentrierte_Location.Y)
                    End With
                Else
                    frm2.Location = New Point(0, 0)
                End If
                ' Every scaled form gets the same Name and an empty caption.
                frm2.Name = "NorbeTia"
                frm2.Text = String.Empty

                ' For forms, design adjustment runs here, before the children are scaled. For
                ' UserControls it runs only after the children are done.
                Controls_Design_anpassen(ctrl)

            Else

                ' The image swap sits before the factor-1 exit, so it also happens when Skalieren
                ' is called with factors 1 and 1.
                If TypeOf ctrl Is MideVo_Controls.ImageButton_MideVo Then
                    With CType(ctrl, MideVo_Controls.ImageButton_MideVo)
                        ' The VGA image replaces the default image and is then cleared, so a
                        ' repeated call does not apply it again.
                        If .ImageVgaDefault IsNot Nothing Then
                            .ImageDefault = .ImageVgaDefault
                            .ImageVgaDefault = Nothing
                        End If
                        If .Image_aus_Enum <> MideVo_Controls.ImageButton_MideVo.Image_Enum.Kein Then

                            ' The cap is taken from the image before it is replaced by a 128 px
                            ' resource below. A 48x48 image gives a 24x24 cap, and the later -3
                            ' makes it 21x21. If ImageDefault is Nothing here, no cap is
                            ' computed.
                            If Not .StretchImage AndAlso .ImageDefault IsNot Nothing Then
                                .MaxStretchImageSize = New Size(CInt(.ImageDefault.Width / 2), CInt(.ImageDefault.Height / 2))
                                .StretchImage = True
                            End If

                            ' An enum value with no Case here keeps its current image but still
                            ' gets the 3 px reduction below.
                            Select Case .Image_aus_Enum
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
                                    .ImageDefault = My.Resources.Hinzufügen_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
                                    .ImageDefault = My.Resources.löschen_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
                                    .ImageDefault = My.Resources.richtig_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
                                    .ImageDefault = My.Resources.Schließen_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Erster
                                    .ImageDefault = My.Resources.Erster_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
                                    .ImageDefault = My.Resources.Vor_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
                                    .ImageDefault = My.Resources.Zurück_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Letzter
                                    .ImageDefault = My.Resources.Letzter_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Ordner
                                    .ImageDefault = My.Resources.Ordner_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Info
                                    .ImageDefault = My.Resources.Information_128
                                Case MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
                                    .ImageDefault = My.Resources.Umbenennen_128
                            End Select

                            ' The reduction applies to whatever cap the button has at this point,
                            ' including one set before this call when StretchImage was already
                            ' true. When the size branch below runs, it then multiplies this
                            ' reduced cap by the factors: a 21x21 cap at factor 2 becomes 42x42.
                            .MaxStretchImageSize = New Size(.MaxStretchImageSize.Width - 3, .MaxStretchImageSize.Height - 3)

                        End If
                    End With
                End If

                ' Exit Try leaves only the scaling block. The loop over the children and the
                ' UserControl design step after it still run.
                If Faktor_X = 1 AndAlso Faktor_Y = 1 Then Exit Try

                ' Textbox fonts are first reduced and then scaled again by the general font step
                ' below. For example, with a size of 8, Faktor_Y 2, a global Y of 2 and a DPI
                ' factor of 1: 8/2 + 2 = 6, then 6 * 2 * 1 = 12.
                If Globale_Objekte.Font_Scaling AndAlso TypeOf ctrl Is MideVo_Controls.Textbox_MideVo Then _
                        ctrl.Font = New Font(ctrl.Font.Name, CSng(ctrl.Font.Size / Faktor_Y) + CSng(Globale_Objekte.Skalierungsfaktor_Y / 1), ctrl.Font.Style)

                If Not TypeOf ctrl Is Panel Then

                    ' An empty Font_x86 keeps each control's font family; otherwise that family
                    ' replaces it while style is kept. A NotSupportedException from building the
                    ' font is ignored, and the control keeps its old font.
                    Try
                        If Globale_Objekte.Font_x86 = String.Empty Then
                            If Globale_Objekte.Font_Scaling Then ctrl.Font = New Font(ctrl.Font.Name, CSng(ctrl.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), ctrl.Font.Style)
                        Else
                            If Globale_Objekte.Font_Scaling Then ctrl.Font = New Font(Globale_Objekte.Font_x86, CSng(ctrl.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), ctrl.Font.Style)
                        End If

                    Catch ex As NotSupportedException

                    End Try

                    ' DoubleBuffered is not public on Control, so it is set through reflection
                    ' with NonPublic and Instance binding flags.
                    If TypeOf ctrl Is UserControl Then
                        'ermöglicht ganz ruhiges Skalieren ohne Rudern !!!!
                        GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(ctrl, True, Nothing)
                    End If
                Else
                    ' Panels still get the size and location scaling below, but none of the
                    ' type-specific branches.
                    bereits_skaliert = True
                End If

                ' Fill-docked controls are left to their parent's layout. Only controls anchored
                ' Left|Top or with no anchor are resized and moved; other anchors are left to the
                ' layout engine. For example, 100x20 at (10,30) with factors of 2 becomes 200x40
                ' at (20,60).
                If ctrl.Dock <> DockStyle.Fill Then
                    If ctrl.Anchor = (AnchorStyles.Left Or AnchorStyles.Top) OrElse ctrl.Anchor = CType(0, AnchorStyles) Then
                        ctrl.Size = New Size(CInt(ctrl.Size.Width * Faktor_X), CInt(ctrl.Size.Height * Faktor_Y))
                        ctrl.Location = New Point(CInt(ctrl.Location.X * Faktor_X), CInt(ctrl.Location.Y * Faktor_Y))
                    End If
                End If

                ' Each column width is multiplied by Faktor_X, for example 60 becomes 90 at 1.5.
                ' Column headers' heights are not touched.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is ListView Then
                    bereits_skaliert = True
                    Dim lvx As ListView = CType(ctrl, ListView)
                    For i1 As Integer = 0 To lvx.Columns.Count - 1
                        With lvx.Columns(i1)
                            .Width = CInt(.Width * Faktor_X)
                        End With
                    Next
                End If

                ' Image lists are rebuilt through Skaliere_ImageList with 0 and 0, not with this
                ' call's factors. Each template is scaled as a whole; then text cells get new
                ' fonts when font scaling is on, and button cells get rebuilt image lists.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is MideVo_Controls.AdvancedList_MideVo Then
                    bereits_skaliert = True
                    With CType(ctrl, MideVo_Controls.AdvancedList_MideVo)
                        For i1 As Integer = 0 To .ImageLists.Count - 1
                            .ImageLists(i1) = Skaliere_ImageList(CType(.ImageLists.Item(i1), ImageList), 0, 0)
                        Next

                        For i1 As Integer = 0 To .Templates.Count - 1
                            .Templates(i1).Scale(CSng(Faktor_X), CSng(Faktor_Y))

                            For i2 As Integer = 0 To .Templates(i1).CellTemplates.Count - 1
                                If TypeOf .Templates(i1).CellTemplates(i2) Is Renvaren.Controls.AdvancedList.TextCell Then
                                    If Globale_Objekte.Font_Scaling Then
                                        With CType(.Templates(i1).CellTemplates(i2), Renvaren.Controls.AdvancedList.TextCell)
                                            If Globale_Objekte.Font_x86 = String.Empty Then
                                                .TextFont = New Font(.TextFont.Name, CSng(.TextFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .TextFont.Style)
                                            Else
                                                .TextFont = New Font(Globale_Objekte.Font_x86, CSng(.TextFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .TextFont.Style)
                                            End If
                                        End With
                                    End If
                                ElseIf TypeOf .Templates(i1).CellTemplates(i2) Is Renvaren.Controls.AdvancedList.ButtonCell Then
                                    With CType(.Templates(i1).CellTemplates(i2), Renvaren.Controls.AdvancedList.ButtonCell)
                                        .ImageList = Skaliere_ImageList(.ImageList, 0, 0)
                                    End With
                                End If
                            Next
                        Next
                    End With
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is MideVo_Controls.ImageButton_MideVo Then
                    bereits_skaliert = True
                    With CType(ctrl, MideVo_Controls.ImageButton_MideVo)
                        ' Style value 3 only turns on stretching; caps, text and image positions
                        ' stay unscaled for that style.
                        Select Case .ButtonStyle
                            Case CType(3, Renvaren.Controls.OutlookControls.ImageButton.ButtonType)
                                .StretchImage = True
                            Case Else

                                If .ImageDefault IsNot Nothing Then

                                    ' An existing cap is multiplied by the factors, with -1 on
                                    ' both axes meaning no cap. Without a cap, one is derived from
                                    ' the image: images up to 28 px wide use full size, larger
                                    ' ones half size. For example, a 24 px image at factor 2 gives
                                    ' 48, and a 128 px image at 1.5 gives 96.
                                    If .StretchImage AndAlso (.MaxStretchImageSize.Width <> -1 OrElse .MaxStretchImageSize.Height <> -1) Then
                                        .MaxStretchImageSize = New Size(CInt(.MaxStretchImageSize.Width * Faktor_X), CInt(.MaxStretchImageSize.Height * Faktor_Y))
                                    Else
                                        Dim Faktor As Integer = 2
                                        If .ImageDefault.Width <= 28 Then Faktor = 1
                                        .MaxStretchImageSize = New Size(CInt(.ImageDefault.Size.Width * Faktor_X / Faktor), CInt(.ImageDefault.Size.Height * Faktor_Y / Faktor))
                                        .StretchImage = True
                                    End If
                                End If

                                ' -1 marks an unset coordinate and is kept per axis. For example,
                                ' (-1, 10) with Faktor_Y 2 becomes (-1, 20). A point that is -1 on
                                ' both axes is left alone.
                                If .TextLocation.X <> -1 OrElse .TextLocation.Y <> -1 Then _
                                    .TextLocation = New Point(CInt(If(.TextLocation.X = -1, -1, .TextLocation.X * Faktor_X)), CInt(If(.TextLocation.Y = -1, -1, .TextLocation.Y * Faktor_Y)))

                                If .ImageLocation.X <> -1 OrElse .ImageLocation.Y <> -1 Then _
                                    .ImageLocation = New Point(CInt(If(.ImageLocation.X = -1, -1, .ImageLocation.X * Faktor_X)), CInt(If(.ImageLocation.Y = -1, -1, .ImageLocation.Y * Faktor_Y)))
                        End Select
                    End With
                End If

                ' Only the title and right-scroll button heights and the list's scrollbar width
                ' are scaled here. The nested call with 1 and 1 reaches the factor-1 exit, so it
                ' does no size, font or template scaling of the list. It only walks the list's
                ' children with 1 and 1 and, for a UserControl, applies the design step.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is ctrlMenü Then
                    bereits_skaliert = True
                    With CType(ctrl, ctrlMenü)
                        With .cmdTitel
                            .Height = CInt(.Height * Faktor_Y)
                        End With
                        With .cmdBlättern_Rechts
                            .Height = CInt(.Height * Faktor_Y)
                        End With
                        With .AdvancedList1
                            .ScrollbarWidth = CInt(.ScrollbarWidth * Faktor_X)
                        End With

                        Skalieren(.AdvancedList1, 1, 1)
                    End With
                End If

                ' Header height, row header width, row height and scroll sizes are always scaled.
                ' Column widths, the header font and style fonts change only with font scaling,
                ' while each column's minimum width is always multiplied.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is Renvaren.Controls.SmartGrid.SmartGrid Then
                    bereits_skaliert = True
                    With CType(ctrl, Renvaren.Controls.SmartGrid.SmartGrid)
                        .ColumnHeaderHeight = CInt(.ColumnHeaderHeight * Faktor_Y)
                        If Globale_Objekte.Font_Scaling Then
                            If Globale_Objekte.Font_x86 = String.Empty Then
                                .HeaderFont = New Font(.HeaderFont.Name, CSng(.HeaderFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .HeaderFont.Style)
                            Else
                                .HeaderFont = New Font(Globale_Objekte.Font_x86, CSng(.HeaderFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .HeaderFont.Style)
                            End If
                        End If
                        .RowHeaderWidth = CInt(.RowHeaderWidth * Faktor_X)
                        .RowHeight = CInt(.RowHeight * Faktor_Y)
                        .ScrollHeight = CInt(.ScrollHeight * Faktor_Y)
                        .ScrollWidth = CInt(.ScrollWidth * Faktor_X)

                        For i_Col As Integer = 0 To .Columns.Count - 1
                            With .Columns(i_Col)
                                .MinimumWidth = CInt(.MinimumWidth * Faktor_X)
                                If Globale_Objekte.Font_Scaling Then .Width = CInt(.Width * Faktor_X)
                            End With
                        Next

                        If Globale_Objekte.Font_Scaling Then
                            With .Styles
                                For i As Integer = 0 To .Count - 1
                                    With .Item(i)
                                        If Globale_Objekte.Font_x86 = String.Empty Then
                                            .Font = New Font(.Font.Name, CSng(.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), .Font.Style)
                                        Else
                                            .Font = New Font(Globale_Objekte.Font_x86, CSng(.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), .Font.Style)
                                        End If
                                    End With
                                Next
                            End With
                        End If
                    End With
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is DetailView_MideVo Then
                    bereits_skaliert = True
                    With CType(ctrl, DetailView_MideVo)
                        ' The pager height is scaled when font scaling is on or the pages location
                        ' is value 2. The DPI factor is applied only when the location is value 1.
                        ' A pager height of -1 is left unchanged.
                        If Globale_Objekte.Font_Scaling OrElse .PagesLocation = CType(2, RenvarenPagesLocation) Then
                            If .PagerHeight <> -1 Then .PagerHeight = CInt(.PagerHeight * ((Faktor_Y) * If(.PagesLocation = CType(1, RenvarenPagesLocation), Skalierung_DPI_Faktor, 1)))
                        End If
                        If .SeparatorWidth <> -1 Then .SeparatorWidth = CInt(.SeparatorWidth * Faktor_X)
                        If .LabelWidth <> -1 Then .LabelWidth = CInt(.LabelWidth * Faktor_X)
                        If .ScrollbarWidth <> -1 Then .ScrollbarWidth = CInt(.ScrollbarWidth * Faktor_X)

                        ' The prefix handling is switched off and every ampersand is stripped from
                        ' the paging item texts, so a literal "&" no longer appears there.
                        .PagesNoPrefix = True
                        For i1 As Integer = 0 To .Pages.Count - 1
                            If .Pages(i1).PagingItem IsNot Nothing Then .Pages(i1).PagingItem.Text = .Pages(i1).PagingItem.Text.Replace("&", "")
                        Next

                        For i1 As Integer = 0 To .Items.Count - 1
                            With .Items(i1)

                                If Globale_Objekte.Font_Scaling Then
                                    If Globale_Objekte.Font_x86 = String.Empty Then
                                        .LabelFont = New Font(.LabelFont.Name, CSng(.LabelFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .LabelFont.Style)
                                        .TextFont = New Font(.TextFont.Name, CSng(.TextFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .TextFont.Style)
                                    Else
                                        ' With a replacement family, both fonts end up 2 points
                                        ' smaller than the plain product. For example, 9 pt * 2 *
                                        ' 1 = 18 becomes 16.
                                        .LabelFont = New Font(Globale_Objekte.Font_x86, CSng(.LabelFont.Size * Faktor_Y * Skalierung_DPI_Faktor) - 2, .LabelFont.Style)
                                        .TextFont = New Font(Globale_Objekte.Font_x86, CSng(.TextFont.Size * Faktor_Y * Skalierung_DPI_Faktor) - 2, .TextFont.Style)
                                    End If
                                End If
                            End With

                            ' Page-break items keep their auto-height settings and sizes. For
                            ' every other item, auto height is turned off, and each dimension that
                            ' is not the -1 sentinel is multiplied.
                            If Not TypeOf .Items(i1) Is ItemPageBreak_MideVo Then
                                With .Items(i1)

                                    .AutoHeight = False
                                    .LabelAutoHeight = False

                                    If .LabelHeight <> -1 Then .LabelHeight = CInt(.LabelHeight * Faktor_Y)
                                    If .LabelWidth <> -1 Then .LabelWidth = CInt(.LabelWidth * Faktor_X)
                                    If .Height <> -1 Then .Height = CInt(.Height * Faktor_Y)
                                    If .ItemWidth <> -1 Then .ItemWidth = CInt(.ItemWidth * Faktor_X)
                                End With
                            End If

                            ' Both the position and the size of a picture's rectangle are scaled,
                            ' on top of the generic item scaling above.
                            If TypeOf .Items(i1) Is ItemPicture_MideVo Then
                                With CType(.Items(i1), ItemPicture_MideVo)
                                    .XY_Position_auf_Detailview = New Rectangle(CInt(.XY_Position_auf_Detailview.X * Faktor_X), CInt(.XY_Position_auf_Detailview.Y * Faktor_Y), CInt(.XY_Position_auf_Detailview.Width * Faktor_X), CInt(.XY_Position_auf_Detailview.Height * Faktor_Y))
                                End With
                            End If

                        Next

                    End With
                End If

                ' Each toolbar item's CustomSize is always scaled, while item fonts change only
                ' with font scaling.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is ToolbarControl Then
                    bereits_skaliert = True
                    With CType(ctrl, ToolbarControl)
                        For i1 As Integer = 0 To .Items.Count - 1
                            With .Items(i1)
                                If Globale_Objekte.Font_Scaling Then
                                    If Globale_Objekte.Font_x86 = String.Empty Then
                                        .Font = New Font(.Font.Name, CSng(.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), .Font.Style)
                                    Else
                                        .Font = New Font(Globale_Objekte.Font_x86, CSng(.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), .Font.Style)
                                    End If
                                End If
                                .CustomSize = New Size(CInt(.CustomSize.Width * Faktor_X), CInt(.CustomSize.Height * Faktor_Y))
                            End With
                        Next
                    End With
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is RichTextBox Then
                    bereits_skaliert = True
                    ' The zoom is set to Faktor_X instead of being multiplied, so repeated calls
                    ' do not compound. Faktor_Y is not used for rich text.
                    CType(ctrl, RichTextBox).ZoomFactor = CSng(Faktor_X)
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is TouchRadioButton Then
                    bereits_skaliert = True
                    With CType(ctrl, TouchRadioButton)
                        .CheckBoxSize = New Size(CInt(.CheckBoxSize.Width * Faktor_X), CInt(.CheckBoxSize.Height * Faktor_Y))
                    End With
                End If

                ' The inner textbox font comes from the outer font, which the general font step
                ' has already scaled in this call. For example, with an outer 8 pt, Faktor_Y 2 and
                ' a DPI factor of 1: the outer font becomes 16, and the inner font gets 16/2 * 1 =
                ' 8.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is Renvaren.Controls.NumericUpDown.NumericUpDown Then

                    bereits_skaliert = True
                    If Globale_Objekte.Font_Scaling Then
                        For i As Integer = 0 To ctrl.Controls.Count - 1
                            If TypeOf ctrl.Controls(i) Is MideVo_Controls.Textbox_MideVo Then _
                                ctrl.Controls(i).Font = New Font(ctrl.Font.Name, CSng(ctrl.Font.Size / Faktor_Y) * Skalierung_DPI_Faktor, ctrl.Font.Style)
                        Next
                    End If
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is Renvaren.Controls.ScrollBar.HScrollBar Then
                    bereits_skaliert = True
                    With CType(ctrl, Renvaren.Controls.ScrollBar.HScrollBar)
                        .LeftButtonWidth = CInt(.LeftButtonWidth * Faktor_X)
                        .RightButtonWidth = CInt(.RightButtonWidth * Faktor_X)
                        .MinimumThumbWidth = CInt(.MinimumThumbWidth * Faktor_X)
                    End With
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is Renvaren.Controls.ScrollBar.VScrollBar Then
                    bereits_skaliert = True
                    With CType(ctrl, Renvaren.Controls.ScrollBar.VScrollBar)

                        .DownButtonHeight = CInt(.DownButtonHeight * Faktor_Y)
                        .UpButtonHeight = CInt(.UpButtonHeight * Faktor_Y)
                        .MinimumThumbHeight = CInt(.MinimumThumbHeight * Faktor_Y)
                        Try
                            ' Zero change values are raised to 1; any exception from these setters
                            ' is ignored.
                            If .LargeChange = 0 Then .LargeChange = 1
                            If .SmallChange = 0 Then .SmallChange = 1
                        Catch ex As Exception

                        End Try
                        ' The width is divided by the global X factor after the general step
                        ' multiplied it by Faktor_X. When both factors are equal, this restores
                        ' the original width, for example 13 → 26 → 13. The bar is then aligned
                        ' flush with its parent's right edge. Without a parent, the width keeps
                        ' its scaled value.
                        If CType(ctrl, Control).Parent IsNot Nothing Then
                            .Width = CInt(.Width / Globale_Objekte.Skalierungsfaktor_X)
                            CType(ctrl, Control).Left = CType(ctrl, Control).Parent.Width - CType(ctrl, Control).Width
                        End If

                        ' A single gradient object is shared by the down button and the thumb. The
                        ' up button keeps its own colours.
                        Dim farbe1 As New Renvaren.Controls.ScrollBar.GradientColor(Color.LightGray, Color.Gray, Renvaren.Controls.ScrollBar.FillDirection.Horizontal)

                        If .DownButton IsNot Nothing Then
                            .DownButton.GradientColor = farbe1
                        End If

                        If .Thumb IsNot Nothing Then
                            With .Thumb
                                .GradientColor = farbe1
                                .GripColor = Color.DimGray
                            End With
                        End If

                    End With
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is MideVo_Controls.ProgressBar_MideVo Then
                    bereits_skaliert = True
                    With CType(ctrl, MideVo_Controls.ProgressBar_MideVo)
                        .MarqueeWidth = CInt(.MarqueeWidth * Faktor_X)
                    End With
                End If

                ' Scaling happens only when the keyboard does not correct itself for VGA. Layout
                ' sizes and each key's bounds are multiplied; key fonts are multiplied only with
                ' font scaling and always keep their own family.
                If Not bereits_skaliert AndAlso TypeOf ctrl Is Renvaren.Controls.Keyboard.CustomKeyboard Then
                    bereits_skaliert = True
                    With CType(ctrl, Renvaren.Controls.Keyboard.CustomKeyboard)
                        If Not .AutoCorrectForVgaDevice Then
                            For i As Integer = 0 To .KeyboardLayouts.Count - 1
                                With .KeyboardLayouts(i)
                                    .Width = CInt(.Width * Faktor_X)
                                    .Height = CInt(.Height * Faktor_Y)
                                    For i2 As Integer = 0 To .KeyDescriptors.Count - 1
                                        With .KeyDescriptors(i2)
                                            .Bounds = New Rectangle(CInt(.Bounds.X * Faktor_X), CInt(.Bounds.Y * Faktor_Y), CInt(.Bounds.Width * Faktor_X), CInt(.Bounds.Height * Faktor_Y))
                                            If Globale_Objekte.Font_Scaling Then
                                                .Font = New Font(.Font.Name, CSng(.Font.Size * Faktor_Y * Skalierung_DPI_Faktor), .Font.Style)
                                            End If
                                        End With
                                    Next
                                End With
                            Next
                            ' Dividing by the factors undoes the general size step for this
                            ' control. For example, 240x100 → 480x200 → 240x100.
                            ctrl.Size = New Size(CInt(CType(ctrl, Control).Size.Width / Faktor_X), CInt(CType(ctrl, Control).Size.Height / Faktor_Y))
                        End If
                    End With
                End If

                If Not bereits_skaliert AndAlso TypeOf ctrl Is Renvaren.Controls.CommonControls.TabControl Then
                    bereits_skaliert = True
                    ' Only each tab item's focused font is changed, and only when font scaling is
                    ' on. Tab sizes come from the general step.
                    If Globale_Objekte.Font_Scaling Then
                        With CType(ctrl, Renvaren.Controls.CommonControls.TabControl)
                            For i As Integer = 0 To .TabPages.Count - 1
                                With .TabPages(i).TabItem
                                    .FocusedFont = New Font(.FocusedFont.Name, CSng(.FocusedFont.Size * Faktor_Y * Skalierung_DPI_Faktor), .FocusedFont.Style)
                                End With
                            Next
                        End With
                    End If
                End If

            End If
        Catch excp As Exception
            ' Any failure while scaling this control stops its remaining type-specific work. The
            ' debugger breaks only if one is attached; otherwise the error is dropped.
            If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
        End Try

        ' Children get the already resolved factors, not 0, so a caller's explicit factors reach
        ' the whole subtree. ctrlLibelle_mit_Werten controls and a Panel named PanelEinstellungen
        ' are skipped together with everything inside them.
        For i1 As Integer = 0 To ctrl.Controls.Count - 1
            If Not TypeOf ctrl.Controls(i1) Is ctrlLibelle_mit_Werten Then
                If Not TypeOf ctrl.Controls(i1) Is Panel OrElse Not ctrl.Controls(i1).Name = "PanelEinstellungen" Then
                    Skalieren(ctrl.Controls(i1), Faktor_X, Faktor_Y)
                End If
            End If
        Next

        ' UserControls get their design adjustment only after all their children have been scaled.
        If TypeOf ctrl Is UserControl Then
            Controls_Design_anpassen(ctrl)
        End If

    End Sub

End Class
