' Extends the base DetailView with keyboard and touch behaviour. Enter clicks button-like link
' items and toggles combobox drop-downs, Alt+letter switches tabs, Space toggles checkboxes, and
' disabled tabs cannot be selected. A click in the input part of a text or numeric field opens the
' Bildschirmtastatur_anzeigen dialog and writes its result back, while a click on the field's
' label selects the item and sends F4 to call the Auswahlhilfe; ScrollLock opens the same dialog
' for the selected item. OnKeyDown stores the current item in _Item_KeyDown, so OnKeyUp toggles a
' drop-down only when Enter went down and up on the same item. The ItemGotFocus handler can clear
' the selection of text and numeric items, and Klick turns
' _DetailView_MideVo_ItemGotFocus_Deselektieren off while it re-selects an item programmatically,
' so that handler does not undo the selection.
Imports Renvaren.Controls.DetailView
Imports System.Windows.Forms
Imports System.Drawing
Imports MideVo_Controls
Public NotInheritable Class DetailView_MideVo
    Inherits DetailView
    ''' <summary>
    ''' Declared Shadows, so code that reaches this view through a plain DetailView reference gets
    ''' the base member, not this property.
    ''' </summary>
    Public Shadows Property GradientColor_erzwingen As Boolean = False
    ''' <summary>
    ''' Set True when OnKeyDown consumes Enter on a button-like link or consumes an Alt+letter tab
    ''' switch; nothing in this class sets it back to False, so any reader has to reset it.
    ''' </summary>
    Public Key_handled As Boolean
    ''' <summary>
    ''' When True, the ScrollLock handler sends Enter after the dialog returns without having opened
    ''' a dialog box, so the new value is confirmed as if Enter had been typed.
    ''' </summary>
    Public OnScreen_Tastatur_ENTER_nach_OK_senden As Boolean = True 'Für GNSS_Messung
    ''' <summary>
    ''' Item that was selected at the last KeyDown; OnKeyUp compares the current selection against
    ''' it, and OnLostFocus clears it.
    ''' </summary>
    Private _Item_KeyDown As Item = Nothing
    '-----------------------------------------
    Private _DetailView_MideVo_ItemGotFocus_Deselektieren As Boolean = True
    ''' <summary>
    ''' Nach einem Reiterwechsel wird automatisch das erste aktive Item des aktuellen Reiters fokussiert.
    ''' </summary>
    Public Shadows Property automatisch_erstes_Item_nach_Reiterwechsel_fokussieren As Boolean = True
    '''------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Kognitiver Konflikt: Je nach Pianosaitenauswahl bzw. Auswahl in der Objektart "W-Punkttyp" können alle weiteren Reiter
    ''' deaktiviert werden. Gleichzeitig wird von der DV standardmäßig der erste Reiter fokussiert und über LostFocus und GotFocus-
    ''' die Liste der Standardbeschreibungen angezeigt. Das stört beim Ausfüllen der Maske.
    ''' </summary>
    ''' <remarks></remarks>
    Private _letzte_angezeigte_Seite As Integer = -1
    ''' <summary>
    ''' Re-entry guard for the label-click path in Klick: while F4 is sent and DoEvents pumps
    ''' messages, a second click must not start another Auswahlhilfe call.
    ''' </summary>
    Private _zeige_Auswahlhilfe As Boolean = False
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        ' After focus leaves, no KeyUp can match the stored item, so an Enter released after focus
        ' returns never toggles a drop-down.
        _Item_KeyDown = Nothing
        MyBase.OnLostFocus(e)
    End Sub
    '''---------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bei einer ComboBox wenn ohne Combobox anklicken die Items durchgescrollt werden
    ''' soll kein Neuzeichnen erfolgen, da sonst die angezeigte Combobox-Liste verschwindet.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub UpdateControl()
        ' A base redraw happens only for items other than the MideVo text box, combobox and link
        ' types, which fall into the three empty branches; when no item is selected nothing is
        ' redrawn at all.
        If MyBase.SelectedItem IsNot Nothing Then
            If TypeOf MyBase.SelectedItem Is ItemTextBox_MideVo Then
            ElseIf TypeOf MyBase.SelectedItem Is ItemCombobox_MideVo Then
            ElseIf TypeOf MyBase.SelectedItem Is ItemLink_MideVo Then
            Else
                MyBase.UpdateControl()
            End If
        End If
    End Sub
    '''-----------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Stored before any early exit, so OnKeyUp knows which item the key went down on even when
        ' Enter is consumed below.
        _Item_KeyDown = MyBase.SelectedItem
        If e.KeyValue = Keys.Enter Then
            If TypeOf MyBase.SelectedItem Is ItemLink_MideVo Then
                If MyBase.SelectedItem.Enabled Then
                    ' Enter on an enabled ButtonLike link raises its Click directly and returns,
                    ' so the base handler never processes this Enter.
                    If CType(MyBase.SelectedItem, ItemLink_MideVo).ButtonLike Then
                        Key_handled = True
                        MyBase.SelectedItem.OnClicked(MyBase.SelectedItem, New ItemEventArgs())
                        Exit Sub
                    End If
                End If
            End If
        ElseIf e.Alt Then
            '''-----------------------------------------------------------------------------------------------------------------
            Select Case e.KeyValue
                ' Keys.A to Keys.Z have the same values as the character codes of 'A' to 'Z', so
                ' ChrW yields the capital letter; for Alt+K the key passed on is "k".
                Case Keys.A To Keys.Z
                    Dim key As String = ChrW(e.KeyValue).ToString.ToLower
                    ' Only a successful tab switch consumes the key; otherwise the key falls
                    ' through to the base handler.
                    If Detailview_Reiter_per_Tastendruck_wechseln(Me, key) Then
                        Key_handled = True
                        Exit Sub
                    End If
            End Select
        End If
        MyBase.OnKeyDown(e)
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Base handling runs first. The drop-down is toggled only when Enter went down and up on
        ' the same combobox, so if the selection changed between KeyDown and KeyUp, the combobox
        ' that is selected now stays as it is.
        MyBase.OnKeyUp(e)
        If e.KeyValue = Keys.Enter Then
            If MyBase.SelectedItem Is _Item_KeyDown Then
                If TypeOf MyBase.SelectedItem Is ItemCombobox_MideVo Then
                    CType(MyBase.SelectedItem, ItemCombobox_MideVo).DroppedDown = Not CType(MyBase.SelectedItem, ItemCombobox_MideVo).DroppedDown
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = " " Then
            '2011-08-23
            '---------------------------------------
            'CheckBoxen: Status "true/false" toggeln (das macht die originale OnKeyPress Methode der DV nicht)
            If MyBase.SelectedItem IsNot Nothing Then
                ' Space on a checkbox item flips Checked and marks the key handled, so the base
                ' handler never sees it; Space on any other item, or with no item selected, goes
                ' to the base.
                If TypeOf MyBase.SelectedItem Is ItemCheckBox Then
                    With CType(MyBase.SelectedItem, ItemCheckBox)
                        .Checked = Not .Checked
                    End With
                    e.Handled = True
                    Exit Sub
                End If
            End If
        End If
        MyBase.OnKeyPress(e)
    End Sub
    ''' <summary>
    ''' A combobox that gains focus always has its drop-down closed. For other items, a text or
    ''' numeric item that gains focus is deselected at once, but only when the INI setting is
    ''' alle_Felder and the deselect flag is True; with nur_Textfelder or keine the selection stays.
    ''' Any exception is swallowed.
    ''' </summary>
    Private Sub DetailView_MideVo_ItemGotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles MyBase.ItemGotFocus
        'Kein Edit.selectAll!!!!!!!!!!
        '----------------------------
        Try
            If MyBase.SelectedItem IsNot Nothing Then
                If TypeOf MyBase.SelectedItem Is ItemCombobox_MideVo Then
                    CType(MyBase.SelectedItem, ItemCombobox_MideVo).DroppedDown = False
                Else
                    '-----------------
                    If Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen <> Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine Then
                        ' Klick sets this flag False while it re-selects an item itself, so this
                        ' handler does not cancel that SetFocus.
                        If _DetailView_MideVo_ItemGotFocus_Deselektieren Then
                            If Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen = Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.alle_Felder Then
                                If TypeOf MyBase.SelectedItem Is ItemTextBox_MideVo OrElse _
                                 TypeOf MyBase.SelectedItem Is ItemNumeric_MideVo Then
                                    MyBase.SelectedItem = Nothing
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        '---------
    End Sub
    '''-----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Überschriebene OnPageChanged-Methode fokussiert nach einem Reiterwechsel das erste Item des neuen Reiters,
    ''' falls das Flag "automatisch_erstes_Item_nach_Reiterwechsel_fokussieren" gesetzt ist.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnPageChanged(ByVal e As System.EventArgs)
        MyBase.OnPageChanged(e)
        ' _letzte_angezeigte_Seite starts at -1, so the first page change always passes; a
        ' repeated PageChanged for the same index does not refocus the first item again.
        If MyBase.CurrentPageIndex <> _letzte_angezeigte_Seite Then
            _letzte_angezeigte_Seite = MyBase.CurrentPageIndex
            If automatisch_erstes_Item_nach_Reiterwechsel_fokussieren Then
                ' Runs after the base handler, so CurrentPageIndex already names the new page.
                Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(Me, True, False, MyBase.CurrentPageIndex)
            End If
        End If
    End Sub
    '''-----------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Ausgeschaltete Pagingitem dürfen nicht gewechselt werden.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnPageChanging(ByVal e As Renvaren.Controls.DetailView.PageChangeEventArgs)
        ' The change is cancelled before the base OnPageChanging is called, so a tab with a
        ' disabled PagingItem cannot become current. NewPageIndex is used as an index into Pages
        ' without a range check.
        If Not MyBase.Pages(e.NewPageIndex).PagingItem.Enabled Then
            e.Cancel = True
            Exit Sub
        End If
        MyBase.OnPageChanging(e)
    End Sub
    '------------------------------------------------------------------
    ''' <summary>
    ''' Klick auf ein Eingabefeld zeigt je nach Einstellung die Bildschirmtastatur an,
    ''' Klick auf das Label ruft die Auswahlhilfe auf.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Klick() Handles Me.Click
        ' Works out the clicked item from the screen mouse position and decides between the
        ' on-screen keyboard (click in the input part) and the Auswahlhilfe (click on the label).
        ' Any exception ends the click and resets _zeige_Auswahlhilfe.
        Try
            Dim Bildschirmtastatur_gültig As Boolean = True
            Select Case Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen
                Case Is = Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine
                    If Bildschirmtastatur_gültig = False Then Exit Sub
            End Select
            ' Screen point of the active MDI child's top-left corner; only its Y is used, as the
            ' vertical offset below.
            Dim pnt_main As Point = myMDIParentform.PointToScreen(myMDIParentform.ActiveMdiChild.Location)
            'Tatsächliche Position der Detailview am Bildschirm
            Dim xEcke As Integer = CInt((320 * Globale_Objekte.Skalierungsfaktor_X - Size.Width) / 2)
            Dim yEcke As Integer = CInt((240 * Globale_Objekte.Skalierungsfaktor_Y - Size.Height) / 2 + pnt_main.Y)
            ' Inside myfrmPunktBearbeitung the x offset is 0, and on a portrait screen the y
            ' offset is 0 as well.
            If Me.Parent Is myfrmPunktBearbeitung Then
                If ist_Hochformat_Bildschirm() Then
                    xEcke = 0
                    yEcke = 0
                Else
                    xEcke = 0
                End If
            End If
            '---------------------------------------------
            Dim aktuelles_Item_x As Integer = MousePosition.X - xEcke
            Dim aktuelles_Item_y As Integer = MousePosition.Y - yEcke
            Dim itemAtPoint As Renvaren.Controls.DetailView.ItemEventArgs = MyBase.GetItemAtPoint(New Point(aktuelles_Item_x, aktuelles_Item_y))
            If itemAtPoint Is Nothing Then Exit Sub
            Dim ctrlItem As Renvaren.Controls.DetailView.Item = itemAtPoint.item

            If ctrlItem IsNot Nothing Then
                ' Disabled items and items with ItemBorder 0 are ignored, and of the rest only
                ' text and numeric items react.
                If ctrlItem.Enabled AndAlso ctrlItem.ItemBorder <> 0 Then
                    If TypeOf ctrlItem Is ItemTextBox_MideVo OrElse TypeOf ctrlItem Is ItemNumeric_MideVo Then
                        Dim klick_auf_Label As Boolean = False
                        Dim rec_Item As Rectangle = MyBase.GetItemBounds(ctrlItem)
                        ' LabelLeft: with item X 10 and LabelWidth 80, any x below 90 hits the
                        ' label. LabelTop tests y against Y + LabelHeight. Any other style never
                        ' counts as a label click and always takes the keyboard path.
                        If ctrlItem.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelLeft Then
                            If aktuelles_Item_x < rec_Item.X + ctrlItem.LabelWidth Then
                                klick_auf_Label = True
                            End If
                        ElseIf ctrlItem.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop Then
                            If aktuelles_Item_y < rec_Item.Y + ctrlItem.LabelHeight Then
                                klick_auf_Label = True
                            End If
                        End If
                        If Not klick_auf_Label Then
                            '''-----------------------------------------------------------------------------------------
                            Select Case Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen
                                Case Is = Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine
                                    Exit Sub
                                Case Is = Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.nur_Textfelder
                                    If TypeOf ctrlItem Is ItemNumeric_MideVo OrElse _
                                       (TypeOf ctrlItem Is ItemTextBox_MideVo AndAlso CType(ctrlItem, ItemTextBox_MideVo).ist_PNR_Feld) Then
                                        Exit Sub
                                    End If
                            End Select
                            '''-----------------------------------------------------------------------------------------
                            'Keine Auswahlhilfe aufgerufen!
                            Dim overlayForm_NorbeTia As NorbeTia_OverlayForm = Parent_Overlayform(Me.Parent)
                            If overlayForm_NorbeTia IsNot Nothing Then overlayForm_NorbeTia.Visible = False
                            Try
                                Dim Dialogboxt_aufgerufen As Boolean = False
                                Dim Minuszahl_geklickt As Boolean
                                Dim PlusMinus_geklickt As Boolean
                                If TypeOf ctrlItem Is ItemTextBox_MideVo Then
                                    '------------------------------------------------------------------------------------------------
                                    With CType(ctrlItem, ItemTextBox_MideVo)
                                        ' PNR fields open in numeric mode and may report minus and
                                        ' plus/minus presses; other text fields pass literal False
                                        ' for both, so these flags keep their default False.
                                        If CType(ctrlItem, ItemTextBox_MideVo).ist_PNR_Feld Then
                                            'Das übergebene Feld muss einzeilig und numerisch sein!
                                            ctrlItem.Text = Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, ctrlItem.Text, True, , , True, Dialogboxt_aufgerufen, Minuszahl_geklickt, PlusMinus_geklickt)
                                        Else
                                            ctrlItem.Text = Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, ctrlItem.Text, False, , , False, Dialogboxt_aufgerufen, False, False)
                                        End If
                                    End With
                                    '------------------------------------------------------------------------------------------------
                                Else
                                    ' Numeric items pass their DecimalPlaces and DisplayFormat
                                    ' with istNullWertErlaubt False, and the result is written to
                                    ' Value, not Text.
                                    Dim istNullWertErlaubt As Boolean = False
                                    '------------------------------------------------------------------------------------------------
                                    With CType(ctrlItem, ItemNumeric_MideVo)
                                        ctrlItem.Value = Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, ctrlItem.Text, True, .DecimalPlaces, .DisplayFormat, istNullWertErlaubt, Dialogboxt_aufgerufen, False, False)
                                    End With
                                    '------------------------------------------------------------------------------------------------
                                End If
                                '''-------------------------------------------------------------------------
                                MyBase.SelectedItem = Nothing
                                ' Nothing more is sent if the dialog opened a dialog box.
                                ' Otherwise a minus press re-selects the item and sends "{+}", and
                                ' a plus/minus press sends "-". The deselect flag is off meanwhile
                                ' so ItemGotFocus keeps the selection, and DoEvents lets the
                                ' keystroke arrive before the flag is restored.
                                If Dialogboxt_aufgerufen = False Then
                                    If Minuszahl_geklickt OrElse PlusMinus_geklickt Then
                                        _DetailView_MideVo_ItemGotFocus_Deselektieren = False
                                        MyBase.SelectedItem = ctrlItem
                                        ctrlItem.SetFocus()
                                        If Minuszahl_geklickt Then
                                            Funktionen.SendKeys("{+}")
                                        Else
                                            Funktionen.SendKeys("-")
                                        End If
                                        Application.DoEvents()
                                        _DetailView_MideVo_ItemGotFocus_Deselektieren = True
                                    End If

                                    ' A PNR field confirmed without minus or plus/minus is focused
                                    ' again and gets Enter, so the field's own Enter handling runs
                                    ' on the new text.
                                    If Not Minuszahl_geklickt AndAlso Not PlusMinus_geklickt AndAlso TypeOf ctrlItem Is ItemTextBox_MideVo AndAlso CType(ctrlItem, ItemTextBox_MideVo).ist_PNR_Feld Then
                                        'Focus neu setzen!
                                        _DetailView_MideVo_ItemGotFocus_Deselektieren = False
                                        MyBase.SelectedItem = ctrlItem
                                        ctrlItem.SetFocus()
                                        Funktionen.SendKeys("{ENTER}")
                                        Application.DoEvents()
                                        '------------------------------------------------------------------------------------------------------------
                                        _DetailView_MideVo_ItemGotFocus_Deselektieren = True
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                            '''-------------------------------------------------------------------------
                            If overlayForm_NorbeTia IsNot Nothing Then overlayForm_NorbeTia.Visible = True
                            Exit Sub
                        End If
                        '''------------------------------
                        'Auswahlhilfe wird aufgerufen!
                        If _zeige_Auswahlhilfe Then Exit Sub
                        _zeige_Auswahlhilfe = True
                        _DetailView_MideVo_ItemGotFocus_Deselektieren = False
                        MyBase.SelectedItem = ctrlItem
                        ctrlItem.SetFocus()
                        ' Both shared values are set before F4 is sent, so they already hold the
                        ' new values when F4 is processed.
                        ctrlAuswahlhilfe_LostFocus_prüfen = False
                        ctrlAuswahlhilfe_Aufrufzeitpunkt = Now.Ticks
                        Funktionen.SendKeys("{F4}")
                        Application.DoEvents()
                        _DetailView_MideVo_ItemGotFocus_Deselektieren = True
                        _zeige_Auswahlhilfe = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Resetting the guard here keeps a failed label click from blocking every later one.
            _zeige_Auswahlhilfe = False
        End Try
    End Sub
    '-----------------------------------
    Private WithEvents _ComboBox_DV As DVComboBox = Nothing
    Public Sub New()
        MyBase.New()
        Try
            ' TryCast yields Nothing if GetControl returns no DVComboBox; the next line then
            ' throws, and the empty Catch skips all the remaining settings.
            _ComboBox_DV = TryCast(MyBase.GetControl(GetType(DVComboBox)), DVComboBox)  'Manuelle Defaulteinstellung überschreiben!
            ' With Enter drop-down off in the embedded combobox, Enter opens or closes a combobox
            ' only through the toggle in OnKeyUp.
            _ComboBox_DV.EnableEnterKeyDropDown = False  'Beim <Enter>-Drücken wird die Dropdown geöffnet 

            ItemLink.LinkWidth = 0

            ' ItemRuntimeAutoScale is switched off for each item type listed here.
            ItemTextBox.ItemRuntimeAutoScale = False
            ItemLink.ItemRuntimeAutoScale = False
            ItemCombobox.ItemRuntimeAutoScale = False   'Spart viel Zeit und Arbeitsspeicherplatz
            ItemCommandButton.ItemRuntimeAutoScale = False
            ItemDatePicker.ItemRuntimeAutoScale = False
            ItemMultiline.ItemRuntimeAutoScale = False
            ItemNumeric.ItemRuntimeAutoScale = False
            ItemTimePicker.ItemRuntimeAutoScale = False

            DetailView.sImages(16) = My.Resources.richtig_schwarz_64 'Symbol bei Combobox
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DetailView_MideVo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' The key code goes through Bereinige_Keycode before it is compared with Taste_SCROLLLOCK,
        ' and the key is marked handled even when no item is selected.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_SCROLLLOCK Then
            e.Handled = True
            Try
                If MyBase.SelectedItem IsNot Nothing Then
                    ' Same dialog as in Klick, but without the INI checks or the label test. The
                    ' item is kept in _ausgewähltes_Item so focus can be returned to it after the
                    ' dialog.
                    If TypeOf MyBase.SelectedItem Is ItemTextBox_MideVo OrElse TypeOf MyBase.SelectedItem Is ItemNumeric_MideVo Then
                        Dim overlayForm_NorbeTia As NorbeTia_OverlayForm = Parent_Overlayform(Me.Parent)
                        If overlayForm_NorbeTia IsNot Nothing Then overlayForm_NorbeTia.Visible = False
                        Dim _ausgewähltes_Item As Renvaren.Controls.DetailView.Item = MyBase.SelectedItem
                        Try
                            Dim Dialogboxt_aufgerufen As Boolean = False
                            Dim Minuszahl_geklickt As Boolean
                            Dim PlusMinus_geklickt As Boolean
                            If TypeOf MyBase.SelectedItem Is ItemTextBox_MideVo Then
                                '------------------------------------------------------------------------------------------------

                                With CType(MyBase.SelectedItem, ItemTextBox_MideVo)
                                    If CType(MyBase.SelectedItem, ItemTextBox_MideVo).ist_PNR_Feld Then
                                        MyBase.SelectedItem.Text = Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, MyBase.SelectedItem.Text, True, , , True, Dialogboxt_aufgerufen, Minuszahl_geklickt, PlusMinus_geklickt)
                                    Else
                                        MyBase.SelectedItem.Text = Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, MyBase.SelectedItem.Text, False, , , False, Dialogboxt_aufgerufen, False, False)
                                    End If
                                End With
                                '------------------------------------------------------------------------------------------------
                            Else
                                '------------------------------------------------------------------------------------------------
                                With CType(MyBase.SelectedItem, ItemNumeric_MideVo)
                                    Dim istNullWertErlaubt As Boolean = False
                                    MyBase.SelectedItem.Value = Bildschirmtastatur_anzeigen(.Beschreibung_OnScreen_Tastatur, MyBase.SelectedItem.Text, True, .DecimalPlaces, .DisplayFormat, istNullWertErlaubt, Dialogboxt_aufgerufen, False, False)
                                End With
                                '------------------------------------------------------------------------------------------------
                            End If
                            ' Unlike Klick, the selection is not cleared first. "{+}" or "-" is
                            ' sent for the minus buttons, then Enter if
                            ' OnScreen_Tastatur_ENTER_nach_OK_senden is True, also after a minus
                            ' key and for every text or numeric item, not only PNR fields.
                            _ausgewähltes_Item.SetFocus()
                            If Not Dialogboxt_aufgerufen Then
                                If Minuszahl_geklickt Then
                                    Funktionen.SendKeys("{+}")
                                ElseIf PlusMinus_geklickt Then
                                    Funktionen.SendKeys("-")
                                End If
                                If OnScreen_Tastatur_ENTER_nach_OK_senden Then
                                    Funktionen.SendKeys("{ENTER}")
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        If overlayForm_NorbeTia IsNot Nothing Then overlayForm_NorbeTia.Visible = True
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub DetailView_MideVo_ItemLostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles MyBase.ItemLostFocus
        ' Any combobox that loses focus has its drop-down closed, the counterpart of the close in
        ' ItemGotFocus, so no list stays open after focus moves.
        If TypeOf e.item Is ItemCombobox_MideVo Then
            CType(e.item, ItemCombobox_MideVo).DroppedDown = False
        End If
    End Sub
End Class
