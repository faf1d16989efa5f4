' Code-behind for the main form's table pages and a few maintenance actions: starting the Softlock
' tool, choosing and installing a license file, opening the change list and importing symbol codes
' or AUTOgraf settings. Most handlers go through Aktives_DataGrid, which maps the selected tab to
' its grid, so that showing, enabling and running the delete, up and down buttons always acts on
' the visible table. Selection changes set which of those buttons are enabled, and the move and
' delete routines rely on that. Row moves and deletes work on the grid's BindingSource and set
' Dirty. AUTOgraf grid edits set _AUTOgraf_Linienarten_wurden_bearbeitet.
Imports Janus.Windows.UI.CommandBars
Imports Microsoft.VisualBasic.FileIO
Imports GalriZo.Funktionen
Imports Brimeto.Licensing.LicensingAssistants

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "  Update Funktionen"
#Region "    Softlock"

    ''' <summary>
    ''' Runs only in the tablet version. The "runas" verb asks Windows to start Softlock.exe from
    ''' the program folder with elevated rights. If the user declines the prompt or the file is
    ''' missing, Start throws and the error is reported. The Using block disposes only the Process
    ''' object and does not wait for or end the started program.
    ''' </summary>
    Private Sub cmdSoftlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSoftlock.Click
        If Tablet_Version Then
            Try
                Using p As Process = New Process
                    p.StartInfo.FileName = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Softlock.exe")
                    p.StartInfo.Verb = "runas"
                    p.Start()
                End Using
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Starten von Softlock!")
            End Try
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Lets the user pick a single existing *.gslic file and only writes its path into
    ''' txtLizenzdatei. Installing it is left to cmdLizenzAktualisieren. Cancelling the dialog
    ''' leaves the text box unchanged.
    ''' </summary>
    Private Sub cmdLizenzDateiSuchen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLizenzDateiSuchen.Click

        Try
            Using Fd As New OpenFileDialog
                With Fd
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .Title = "Lizenzdatei suchen"
                    .DefaultExt = ".gslic"
                    .Multiselect = False
                    .Filter = "Lizenzdatei|*.gslic"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        txtLizenzdatei.Text = .FileName
                    End If
                End With
            End Using
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler bei der Auswahl der Lizenzdatei!")
        End Try
    End Sub

    ''' <summary>
    ''' Installs the license file named in txtLizenzdatei. Outside the tablet version, nothing
    ''' happens when no installations are known.
    ''' </summary>
    Private Sub cmdLizenzAktualisieren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLizenzAktualisieren.Click
        Try
            If _GEOINT_Installationen.Count = 0 AndAlso Not Tablet_Version Then Exit Sub
            ' The path is checked first, so a typo in the text box gives a clear message instead
            ' of a copy exception.
            If Not IO.File.Exists(txtLizenzdatei.Text) Then
                GsMessageBox.Show("Die Lizenzdatei wurde nicht gefunden! Bitte Pfadangabe prüfen.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' In the tablet version every *.gslic in the program folder is replaced. The old files
            ' are deleted before the copy so that only the new license remains. The chosen file
            ' keeps its own name, and the overwrite flag covers the case where it has the same
            ' name as a deleted file.
            If Tablet_Version Then
                Try
                    'Dateiattribute bearbeiten 
                    For Each _file As String In IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "*.gslic")
                        ' Write protection is cleared first so that File.Delete does not fail on
                        ' read-only license files.
                        Funktionen.RemoveWriteProtection(_file)
                        IO.File.Delete(_file)
                    Next
                    IO.File.Copy(txtLizenzdatei.Text, IO.Path.Combine(My.Application.Info.DirectoryPath, IO.Path.GetFileName(txtLizenzdatei.Text)), True)
                    GsMessageBox.Show("Lizenz erfolgreich aktualisiert.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    Fehlermeldung(ex, "Fehler beim Kopieren der Lizenzdatei!")
                End Try
                ' The tablet branch returns here, so the form re-enabling below runs only outside
                ' the tablet version.
                Exit Sub
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler bei der Übertragung der Lizenz zum mobilen Gerät!")
        End Try
        ' Re-enables the form and brings it back to the front after the license step.
        Form_Enabled = True
        Me.BringToFront()
        Me.Activate()

    End Sub

    Private Sub cmdCompactFrameworkInstallieren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCompactFrameworkInstallieren.Click

    End Sub

    Private Sub cmdCompactFramework_Meldungen_Installieren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCompactFramework_Meldungen_Installieren.Click

    End Sub

    ''' <summary>
    ''' Shared by both radio buttons to keep them mutually exclusive. Setting the other button's
    ''' Checked raises this handler again for that button. That call changes nothing further,
    ''' because CheckedChanged only fires when the value actually changes. The today-screen shortcut
    ''' button is enabled only for Windows Mobile.
    ''' </summary>
    Private Sub rbWinCE_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbWinCE.CheckedChanged, rbWinMobile.CheckedChanged
        If sender Is rbWinCE Then
            rbWinMobile.Checked = Not rbWinCE.Checked
        Else
            rbWinCE.Checked = Not rbWinMobile.Checked
        End If
        cmdWindowsMobile_TodayScreen_Verknüpfung.Enabled = rbWinMobile.Checked
    End Sub
#End Region
#Region "  Anzeige"
    ''' <summary>
    ''' Runs on every tab switch. It refreshes the suggestions and, on the INI tab, fills the GST
    ''' combo box. It then selects the first row of the new tab's grid and sets which table buttons
    ''' are shown.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedTabChanged
        AUTOgraf_Linienarten_in_Bemerkungen_vorschlagen()
        If TabControl1.SelectedTab Is TabPage_GEOINT_INI_Erfassung Then
            Combobox_GST_befüllen()
        End If
        Dim DataGrid As DataGridView = Aktives_DataGrid()

        If Not DataGrid Is Nothing Then
            If DataGrid.Rows.Count > 0 Then
                DataGrid.ClearSelection()
                DataGrid.Rows(0).Selected = True
            End If
        End If
        ' The up and down buttons are shown for tab index 2 or any index above 4. Delete is shown
        ' for index 2 or any index above 3, so index 4 shows delete without moving. For example,
        ' index 3 shows none of them and index 5 shows all three. The GEOID tab always hides them.
        cmdRunter.Visible = (TabControl1.SelectedIndex = 2 OrElse TabControl1.SelectedIndex > 4) AndAlso Not TabControl1.SelectedTab Is TabPage_GEOID
        cmdHoch.Visible = (TabControl1.SelectedIndex = 2 OrElse TabControl1.SelectedIndex > 4) AndAlso Not TabControl1.SelectedTab Is TabPage_GEOID
        cmdLöschen.Visible = (TabControl1.SelectedIndex = 2 OrElse TabControl1.SelectedIndex > 3) AndAlso Not TabControl1.SelectedTab Is TabPage_GEOID
        ' Import is offered only on the symbol-code and AUTOgraf tabs, and export only on the
        ' symbol-code tab. cmdImport_Click relies on this to pick its file type.
        cmdImport.Visible = TabControl1.SelectedTab Is TabPage_SY_XML OrElse TabControl1.SelectedTab Is TabPage_AUTOgraf
        cmdExport.Visible = TabControl1.SelectedTab Is TabPage_SY_XML
        ' Setting ScrollBars to None and back to Both makes the grid lay out its scroll bars again
        ' for the newly shown page.
        If Not DataGrid Is Nothing Then
            DataGrid.ScrollBars = ScrollBars.None
            DataGrid.ScrollBars = ScrollBars.Both
        End If
    End Sub

    ''' <summary>
    ''' Hooks key filtering into the text editor of the three numeric grids. The grid and its editor
    ''' are stored in fields because txtEdit_Keypress needs to know which grid is editing. The grid
    ''' reuses its editing control, so the handler is removed before it is added to keep it from
    ''' firing several times per key.
    ''' </summary>
    Private Sub DataGridView_Prismen_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView_Prismen.EditingControlShowing, DataGridView_AH_RH.EditingControlShowing, DataGridView_Exzentren.EditingControlShowing
        If TypeOf e.Control Is TextBox Then
            Dim txtEdit As TextBox = e.Control
            DataGridView_EditBox = txtEdit
            DataGridView_Keypress = sender
            RemoveHandler txtEdit.KeyPress, AddressOf txtEdit_Keypress
            AddHandler txtEdit.KeyPress, AddressOf txtEdit_Keypress
        End If
    End Sub

    ''' <summary>
    ''' Filters keys in the decimal columns only: column 0 of the AH/RH grid and column 1 of the
    ''' prism and eccentric grids. Other columns accept any key.
    ''' </summary>
    Private Sub txtEdit_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim DezimalZahlenspalten As New List(Of Integer)
        If DataGridView_Keypress Is DataGridView_AH_RH Then
            DezimalZahlenspalten.Add(0)
        ElseIf DataGridView_Keypress Is DataGridView_Prismen Then
            DezimalZahlenspalten.Add(1)
        ElseIf DataGridView_Keypress Is DataGridView_Exzentren Then
            DezimalZahlenspalten.Add(1)
        End If

        If DezimalZahlenspalten.Contains(DataGridView_Keypress.CurrentCell.ColumnIndex) Then
            Dim txtEDIT As DataGridViewTextBoxEditingControl = sender
            ' Digits, backspace (character code 8), '.' and '-' are allowed, and every other key
            ' is swallowed.
            If IsNumeric(e.KeyChar.ToString) OrElse AscW(e.KeyChar) = 8 OrElse e.KeyChar = "." OrElse e.KeyChar = "-" Then
                ' When the selection covers the whole text, the typed key replaces it, so the
                ' single-sign checks are skipped. For example, with "1.5" fully selected, "-" is
                ' accepted. With "1.5" and the caret at the end, "." is rejected because a point
                ' is already there, and "-" is rejected because the caret is not at position 0.
                If txtEDIT.SelectedText.Trim <> txtEDIT.Text.Trim Then
                    If e.KeyChar = "-" AndAlso txtEDIT.Text.Contains("-") Then
                        e.Handled = True
                        Exit Sub
                    End If
                    If e.KeyChar = "." AndAlso txtEDIT.Text.Contains(".") Then
                        e.Handled = True
                        Exit Sub
                    End If
                    If e.KeyChar = "-" AndAlso txtEDIT.SelectionStart <> 0 Then
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Editing controls of the AUTOgraf grid, kept WithEvents so that the combo box's selection
    ''' changes can update the line-style preview.
    ''' </summary>
    Private WithEvents _DGV_AUTOgraf_Textbox As DataGridViewTextBoxEditingControl
    Private WithEvents _DGV_AUTOgraf_Combobox As DataGridViewComboBoxEditingControl

    ''' <summary>
    ''' Any edit in the AUTOgraf grid marks its line styles as changed. Each editing control is
    ''' captured only once, because the grid reuses the same control for later edits.
    ''' </summary>
    Private Sub DataGridView_AUTOgraf_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView_AUTOgraf.EditingControlShowing
        _AUTOgraf_Linienarten_wurden_bearbeitet = True
        If _DGV_AUTOgraf_Combobox Is Nothing AndAlso TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            _DGV_AUTOgraf_Combobox = e.Control
        End If
        If _DGV_AUTOgraf_Textbox Is Nothing AndAlso TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            _DGV_AUTOgraf_Textbox = e.Control
        End If
    End Sub

    Private Sub DataGridView_AUTOgraf_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView_AUTOgraf.RowsRemoved
        _AUTOgraf_Linienarten_wurden_bearbeitet = True
    End Sub

    ''' <summary>
    ''' Refreshes the line-style preview with the item now chosen in the combo box editor.
    ''' </summary>
    Private Sub _DGV_AUTOgraf_Combobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _DGV_AUTOgraf_Combobox.SelectedIndexChanged
        LinienartenVorschau_Aktualisieren(CStr(_DGV_AUTOgraf_Combobox.SelectedItem))
    End Sub

    ''' <summary>
    ''' Marks the line styles as changed. Any added row that is the new-row placeholder gets an
    ''' empty preview in column 2. The loop covers the whole added block, for example RowIndex 3
    ''' with RowCount 2 checks rows 3 and 4.
    ''' </summary>
    Private Sub DataGridView_AUTOgraf_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView_AUTOgraf.RowsAdded
        Try
            _AUTOgraf_Linienarten_wurden_bearbeitet = True
            For i As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
                If DataGridView_AUTOgraf.Rows(i).IsNewRow Then
                    DataGridView_AUTOgraf.Rows(i).Cells(2).Value = LinienartenVorschau(String.Empty)
                End If
            Next
        Catch ex As Exception
            ' Errors are not shown to the user. They only stop in the debugger when one is
            ' attached.
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub
    ''' <summary>
    ''' Shared by all table grids. Buttons are enabled only when the sender is the grid of the
    ''' selected tab, because hidden grids also raise SelectionChanged, for example while being
    ''' bound.
    ''' </summary>
    Private Sub DataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView_AUTOgraf.SelectionChanged, DataGridView_SY.SelectionChanged, DataGridView_AH_RH.SelectionChanged, DataGridView_Bemerkungen.SelectionChanged, DataGridView_Exzentren.SelectionChanged, DataGridView_Meßstapel.SelectionChanged, DataGridView_Prismen.SelectionChanged, DataGridView_GST.SelectionChanged, DataGridView_LST.SelectionChanged, DataGridView_KST.SelectionChanged, DataGridView_HST.SelectionChanged, DataGridView_ABM.SelectionChanged, DataGridView_DES.SelectionChanged
        Dim sender_is_Active_Datagrid As Boolean
        If sender Is DataGridView_ABM AndAlso TabControl1.SelectedTab Is TabPage_ABM_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_DES AndAlso TabControl1.SelectedTab Is TabPage_DES_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_GST AndAlso TabControl1.SelectedTab Is TabPage_GST_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_HST AndAlso TabControl1.SelectedTab Is TabPage_HST_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_KST AndAlso TabControl1.SelectedTab Is TabPage_KST_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_LST AndAlso TabControl1.SelectedTab Is TabPage_LST_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_SY AndAlso TabControl1.SelectedTab Is TabPage_SY_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_AH_RH AndAlso TabControl1.SelectedTab Is TabPage_RH_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_Exzentren AndAlso TabControl1.SelectedTab Is TabPage_Exzentren_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_Prismen AndAlso TabControl1.SelectedTab Is TabPage_Prismen_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_Bemerkungen AndAlso TabControl1.SelectedTab Is TabPage_Bemerkungen_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_Meßstapel AndAlso TabControl1.SelectedTab Is TabPage_Meßstapel_XML Then sender_is_Active_Datagrid = True
        If Not sender_is_Active_Datagrid AndAlso sender Is DataGridView_AUTOgraf AndAlso TabControl1.SelectedTab Is TabPage_AUTOgraf Then sender_is_Active_Datagrid = True
        Try
            If sender_is_Active_Datagrid Then
                Dim DataGrid As DataGridView = sender
                ' With whole rows selected, delete is allowed. Up and down need exactly one row.
                ' Up needs that row below the first, and down needs it above the last data row.
                ' For example, with 5 data rows, NewRowIndex is 5, so down is enabled for rows 0
                ' to 3 but not for row 4.
                If DataGrid.SelectedRows.Count > 0 Then
                    cmdLöschen.Enabled = True
                    cmdHoch.Enabled = DataGrid.SelectedRows.Count = 1 AndAlso DataGrid.SelectedRows(0).Index > 0
                    cmdRunter.Enabled = DataGrid.SelectedRows.Count = 1 AndAlso DataGrid.SelectedRows(0).Index < DataGrid.NewRowIndex - 1
                ElseIf Not DataGrid.CurrentRow Is Nothing Then
                    cmdLöschen.Enabled = DataGrid.CurrentRow.Index <> DataGrid.NewRowIndex
                    cmdHoch.Enabled = DataGrid.CurrentRow.Index > 0 AndAlso DataGrid.CurrentRow.Index <> DataGrid.NewRowIndex
                    cmdRunter.Enabled = DataGrid.CurrentRow.Index < DataGrid.NewRowIndex - 1
                Else
                    cmdLöschen.Enabled = False
                    cmdHoch.Enabled = False
                    cmdRunter.Enabled = False
                End If
            Else
                cmdLöschen.Enabled = False
                cmdHoch.Enabled = False
                cmdRunter.Enabled = False
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Zugriff auf die Tabelle!")
        End Try
    End Sub

    Private Sub cmdLöschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLöschen.Click
        DataGrid_Selektion_Löschen(False, True)
    End Sub

    Private Sub cmdRunter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRunter.Click
        DataGrid_Selektion_Verschieben_Runter()
    End Sub

    Private Sub cmdHoch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHoch.Click
        DataGrid_Selektion_Verschieben_Hoch()
    End Sub
    ''' <summary>
    ''' Returns the grid shown on the selected tab, or Nothing for a tab without a table. The
    ''' tab-change, delete and move routines all depend on this mapping.
    ''' </summary>
    Private Function Aktives_DataGrid() As DataGridView
        If TabControl1.SelectedTab Is TabPage_LST_XML Then
            Return DataGridView_LST
        ElseIf TabControl1.SelectedTab Is TabPage_HST_XML Then
            Return DataGridView_HST
        ElseIf TabControl1.SelectedTab Is TabPage_SY_XML Then
            Return DataGridView_SY
        ElseIf TabControl1.SelectedTab Is TabPage_RH_XML Then
            Return DataGridView_AH_RH
        ElseIf TabControl1.SelectedTab Is TabPage_Exzentren_XML Then
            Return DataGridView_Exzentren
        ElseIf TabControl1.SelectedTab Is TabPage_Prismen_XML Then
            Return DataGridView_Prismen
        ElseIf TabControl1.SelectedTab Is TabPage_ABM_XML Then
            Return DataGridView_ABM
        ElseIf TabControl1.SelectedTab Is TabPage_DES_XML Then
            Return DataGridView_DES
        ElseIf TabControl1.SelectedTab Is TabPage_GST_XML Then
            Return DataGridView_GST
        ElseIf TabControl1.SelectedTab Is TabPage_KST_XML Then
            Return DataGridView_KST
        ElseIf TabControl1.SelectedTab Is TabPage_Bemerkungen_XML Then
            Return DataGridView_Bemerkungen
        ElseIf TabControl1.SelectedTab Is TabPage_Meßstapel_XML Then
            Return DataGridView_Meßstapel
        ElseIf TabControl1.SelectedTab Is TabPage_AUTOgraf Then
            Return DataGridView_AUTOgraf
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Deletes the selected rows of the active grid. per_Button skips the focus check. Without it,
    ''' rows are deleted only while the grid or its open editor has focus, so the same key pressed
    ''' elsewhere does nothing. KeyHandled becomes True only if at least one row was removed.
    ''' </summary>
    Private Sub DataGrid_Selektion_Löschen(Optional ByRef KeyHandled As Boolean = False, Optional per_Button As Boolean = False)
        Try
            Dim DataGrid As DataGridView = Aktives_DataGrid()
            If Not IsNothing(DataGrid) Then
                If per_Button OrElse DataGrid.Focused OrElse (DataGrid.EditingControl IsNot Nothing AndAlso DataGrid.EditingControl.Focused) Then
                    Dim Rowliste As New List(Of DataGridViewRow)
                    ' Whole selected rows are used. Otherwise a single selected cell stands for
                    ' its row. A selection of several cells without full rows deletes nothing.
                    If DataGrid.SelectedRows.Count > 0 Then
                        For Each row As DataGridViewRow In DataGrid.SelectedRows
                            Rowliste.Add(row)
                        Next
                    ElseIf DataGrid.SelectedCells.Count = 1 Then
                        Rowliste.Add(DataGrid.Rows(DataGrid.SelectedCells(0).RowIndex))
                    End If
                    If Rowliste.Count > 0 Then
                        ' Clearing the current cell ends the edit, as an open editor would write its
                        ' text into the row after the removed one (Mono).
                        DataGrid.CurrentCell = Nothing
                        For Each row As DataGridViewRow In Rowliste
                            ' The new-row placeholder is skipped, because it has no data item and
                            ' the grid does not allow removing it.
                            If Not row.IsNewRow Then
                                If TypeOf DataGrid.DataSource Is BindingSource Then
                                    ' Removed from the bound list, as the grid's Rows.Remove does on
                                    ' .NET (Mono's grid removes only its row).
                                    CType(DataGrid.DataSource, BindingSource).Remove(row.DataBoundItem)
                                Else
                                    DataGrid.Rows.Remove(row)
                                End If
                                Dirty = True
                                KeyHandled = True
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Zugriff auf die Tabelle!")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the current item one place down in the grid's BindingSource. The grid's DataSource
    ''' must be a BindingSource. When rows are selected, the position comes from the BindingSource.
    ''' Otherwise it comes from the current row.
    ''' </summary>
    Private Sub DataGrid_Selektion_Verschieben_Runter()
        Try
            Dim DataGrid As DataGridView = Aktives_DataGrid()
            If Not DataGrid Is Nothing Then
                If DataGrid.SelectedRows.Count > 0 Then
                    Dim binding As BindingSource = DataGrid.DataSource
                    Dim intPos As Integer = binding.Position
                    Dim availableItem As Object = binding(intPos)
                    ' Moves the item by removing it from the BindingSource and inserting it one
                    ' place lower. For example, with five items, index 2 is removed, leaving four,
                    ' and is reinserted at 3, so it swaps with its former neighbour. The range
                    ' relies on cmdRunter being enabled only above the last data row. The grid
                    ' edits on enter: clearing its current cell first ends the edit, as an open
                    ' editor would write its old text into the moved rows (Mono).
                    DataGrid.CurrentCell = Nothing
                    binding.RemoveAt(intPos)
                    intPos = intPos + 1
                    binding.Insert(intPos, availableItem)
                    binding.Position = intPos
                    binding.RaiseListChangedEvents = True
                    binding.ResetBindings(False)
                    ' After ResetBindings the grid redraws, so the moved row is selected again at
                    ' its new index. This also sets the button states for the next move.
                    DataGrid.Rows(intPos).Selected = True
                    Dirty = True
                ElseIf Not DataGrid.CurrentRow Is Nothing Then
                    ' Same move as above, but it starts from the current row's index, for a grid
                    ' that has a current cell without whole-row selection.
                    Dim binding As BindingSource = DataGrid.DataSource
                    Dim intPos As Integer = DataGrid.CurrentRow.Index
                    Dim availableItem As Object = binding(intPos)
                    DataGrid.CurrentCell = Nothing
                    binding.RemoveAt(intPos)
                    intPos = intPos + 1
                    binding.Insert(intPos, availableItem)
                    binding.Position = intPos
                    binding.RaiseListChangedEvents = True
                    binding.ResetBindings(False)
                    DataGrid.Rows(intPos).Selected = True
                    Dirty = True
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Zugriff auf die Tabelle!")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the current item one place up in the same way. For example, with five items, index 2
    ''' is removed and reinserted at 1, so it swaps with the row above. The range relies on cmdHoch
    ''' being enabled only for rows below the first.
    ''' </summary>
    Private Sub DataGrid_Selektion_Verschieben_Hoch()
        Try
            Dim DataGrid As DataGridView = Aktives_DataGrid()
            If Not DataGrid Is Nothing Then
                If DataGrid.SelectedRows.Count > 0 Then
                    Dim binding As BindingSource = DataGrid.DataSource
                    Dim intPos As Integer = binding.Position
                    Dim availableItem As Object = binding(intPos)
                    DataGrid.CurrentCell = Nothing
                    binding.RemoveAt(intPos)
                    intPos = intPos - 1
                    binding.Insert(intPos, availableItem)
                    binding.Position = intPos
                    binding.RaiseListChangedEvents = True
                    binding.ResetBindings(False)
                    DataGrid.Rows(intPos).Selected = True
                    Dirty = True
                Else
                    ' Starts from the current row when no whole rows are selected.
                    Dim binding As BindingSource = DataGrid.DataSource
                    Dim intPos As Integer = DataGrid.CurrentRow.Index
                    Dim availableItem As Object = binding(intPos)
                    DataGrid.CurrentCell = Nothing
                    binding.RemoveAt(intPos)
                    intPos = intPos - 1
                    binding.Insert(intPos, availableItem)
                    binding.Position = intPos
                    binding.RaiseListChangedEvents = True
                    binding.ResetBindings(False)
                    DataGrid.Rows(intPos).Selected = True
                    Dirty = True
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Zugriff auf die Tabelle!")
        End Try
    End Sub

#End Region
#Region "  Import"
    ''' <summary>
    ''' Single change-list window. It is created on first use and cleared again when it closes.
    ''' </summary>
    Private WithEvents _frmÄnderungsliste As frmÄnderungsliste
    ''' <summary>
    ''' Shows the change list, creating it only if none is open. Otherwise the existing window is
    ''' restored from minimized and brought to the front.
    ''' </summary>
    Private Sub cmdÄnderungsliste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdÄnderungsliste.Click
        Try
            If _frmÄnderungsliste Is Nothing Then
                Dim InstallierteVersion As String = Funktionen.InstallierteVersion()
                Dim V() As String = InstallierteVersion.Split("."c)
                If V.Length = 4 Then InstallierteVersion = V(0) & "." & V(1).PadLeft(2, "0"c) & "." & V(2).PadLeft(2, "0"c) & "." & V(3).PadLeft(2, "0"c)
                _frmÄnderungsliste = New frmÄnderungsliste("http://www.softwarehaus.example/aenderungen/?ClientVersion=" & InstallierteVersion & "&programm=3")
            End If
            If _frmÄnderungsliste.WindowState = FormWindowState.Minimized Then
                _frmÄnderungsliste.WindowState = FormWindowState.Normal
            End If

            _frmÄnderungsliste.Show()
            _frmÄnderungsliste.BringToFront()
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Anzeigen der Änderungsliste!")
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the closed window and clears the field, so the next click builds a new one with the
    ''' current version.
    ''' </summary>
    Private Sub _frmÄnderungsliste_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _frmÄnderungsliste.FormClosed
        _frmÄnderungsliste.Dispose()
        _frmÄnderungsliste = Nothing
    End Sub
    ''' <summary>
    ''' Shared settings for both import dialogs. Callers set DefaultExt and Filter themselves.
    ''' RestoreDirectory puts the working directory back after the dialog closes.
    ''' </summary>
    Private Sub Import_OpenFileDialog_initialisieren(ByRef FD As OpenFileDialog)
        With FD
            .AddExtension = True
            .AutoUpgradeEnabled = True
            .CheckFileExists = True
            .CheckPathExists = True
            .ReadOnlyChecked = True
            .DereferenceLinks = True
            .RestoreDirectory = True
            .Multiselect = False
            .FilterIndex = 0
            .Title = "Importdatei wählen"
        End With
    End Sub
    ''' <summary>
    ''' Imports the file type that belongs to the selected tab. The symbol-code tab takes text, CSV,
    ''' PAR or XML files. Any other tab takes an AUTOgraf .ini file, which fits because import is
    ''' only shown on these two tabs. Datei is declared outside the Try so that the error message
    ''' can name the file.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImport.Click
        Dim Datei As String = String.Empty
        Try
            If TabControl1.SelectedTab Is TabPage_SY_XML Then
                Using fl As New OpenFileDialog
                    Import_OpenFileDialog_initialisieren(fl)
                    With fl
                        .DefaultExt = ".txt"
                        .Filter = "Textdatei (*.txt)|*.txt|CSV - Datei (*.csv)|*.csv|Geoint 4 - PAR (*.par)|*.par|GEO8 - XML (*.xml)|*.xml"
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Datei = .FileName.Trim
                        End If
                    End With
                End Using
                ' An empty name means the dialog was cancelled. Because the import overwrites the
                ' current list, it runs only after the user confirms with Yes.
                If Datei <> String.Empty Then
                    If GsMessageBox.Show("Symbolcodes aus Datei '" & Datei & "' importieren?" & vbNewLine & vbNewLine & "Hinweis: die aktuelle Symbolcodeliste wird damit überschrieben.", Programmname, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Importiere_Datei_SY(Datei)
                    End If
                End If
            Else
                Using fl As New OpenFileDialog
                    Import_OpenFileDialog_initialisieren(fl)
                    With fl
                        .DefaultExt = ".ini"
                        .Filter = "GEO8 - AUTOgraf.ini (*.ini)|*.ini"
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Datei = .FileName.Trim
                        End If
                    End With
                End Using
                ' Cancelling leaves Datei empty. Confirmation is required here too, because the
                ' current AUTOgraf settings are replaced.
                If Datei <> String.Empty Then
                    If GsMessageBox.Show("AUTOgraf-Einstellungen aus '" & Datei & "' importieren?" & vbNewLine & vbNewLine & "Hinweis: die aktuellen AUTOgraf-Einstellungen werden damit überschrieben.", Programmname, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Importiere_Datei_AUTOgraf(Datei)
                    End If
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Import (Datei: '" & Datei & "')!")
        End Try
    End Sub

#End Region
End Class
