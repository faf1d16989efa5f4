' Sets up the main form's look and the editing grids for the parameter lists. Styling runs
' recursively over the control tree: one pass gives every nested DataGridView its header and
' selection colors, and another sets the Office color scheme on the Janus controls. The binding
' code binds each collection to its BindingSource and grid, and then addresses columns by fixed
' index. In several grids it swaps the generated columns at those indices for combo or checkbox
' columns, so the order of these steps matters. The DataError handlers catch cells that hold a
' value the replacing combo does not list, and write a listed default into them. Key handlers, a
' Ctrl-gated update button and the cleanup of local temporary files complete the part.
Imports System.IO
Imports System.ComponentModel
Imports WindowsFirewallHelper
Imports System.Security.Principal
Imports System.IO.Compression
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Private Methods "

#Region " Drucker-Stil und Farbe (Janus) "
    ''' <summary>
    ''' Styles one control and then walks all of its descendants, so calling it once on a container
    ''' reaches every grid nested at any depth. Controls that are not DataGridViews get no styling
    ''' but are still searched for children.
    ''' </summary>
    Private Sub initialisiere_Style(ByRef ctrl As System.Windows.Forms.Control)

        If TypeOf ctrl Is System.Windows.Forms.DataGridView Then

            With CType(ctrl, System.Windows.Forms.DataGridView)
                ' Grid headers use visual styles by default, and then their BackColor settings
                ' have no effect. Turning the styles off is required for the header colors below
                ' to show.
                .EnableHeadersVisualStyles = False
                .RowHeadersDefaultCellStyle.BackColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_HeaderBackground)
                .ColumnHeadersDefaultCellStyle.BackColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_HeaderBackground)
                .ColumnHeadersDefaultCellStyle.SelectionBackColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_HeaderBackground)
                .ColumnHeadersDefaultCellStyle.SelectionForeColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_Text)
                .RowHeadersDefaultCellStyle.SelectionBackColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_HeaderBackground)
                .RowHeadersDefaultCellStyle.SelectionForeColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_Text)
                .BackgroundColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_HeaderBackground)

                ' Column-level styles override the grid-wide defaults set above. Column headers
                ' therefore end up with the header background and opaque black text, whatever the
                ' grid defaults say.
                For Each col As System.Windows.Forms.DataGridViewColumn In CType(ctrl, System.Windows.Forms.DataGridView).Columns

                    With col
                        .HeaderCell.Style.BackColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_HeaderBackground)
                        .HeaderCell.Style.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)

                        .DefaultCellStyle.SelectionBackColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_Background)
                        .DefaultCellStyle.SelectionForeColor = UiPanelManager1.GetDefaultColor(PanelColors.VS2008_Text)
                    End With

                    ' Only combo columns get the Popup flat style; text and checkbox columns keep
                    ' theirs.
                    If TypeOf col Is DataGridViewComboBoxColumn Then
                        CType(col, System.Windows.Forms.DataGridViewComboBoxColumn).FlatStyle = FlatStyle.Popup
                    End If

                Next

            End With

        End If

        ' The recursion also enters a grid's own child controls, but they are not grids, so they
        ' fall through to this branch only.
        If ctrl.HasChildren Then
            For Each c As System.Windows.Forms.Control In ctrl.Controls
                initialisiere_Style(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sets the scheme on the form adorner and the panel manager, then applies the same scheme to
    ''' the form itself (Me) and all of its nested controls.
    ''' </summary>
    Private Sub initialisiere_JanusFarbeForm(ByRef frm As System.Windows.Forms.Form, ByVal Farbe As Janus.Windows.Ribbon.OfficeColorScheme)
        Me.OfficeFormAdorner1.OfficeColorScheme = Farbe
        Me.UiPanelManager1.OfficeColorScheme = Farbe

        initialisiere_JanusFarbe(Me, Farbe)
    End Sub

    ''' <summary>
    ''' Each control matches at most one branch of the ElseIf chain. Types not listed keep their
    ''' scheme but are still descended into, so Janus controls inside plain panels are reached.
    ''' </summary>
    Private Sub initialisiere_JanusFarbe(ByRef ctrl As System.Windows.Forms.Control, ByVal Farbe As Janus.Windows.Ribbon.OfficeColorScheme)

        If TypeOf ctrl Is Janus.Windows.EditControls.UIButton Then
            CType(ctrl, Janus.Windows.EditControls.UIButton).OfficeColorScheme = Farbe
        ElseIf TypeOf ctrl Is Janus.Windows.EditControls.UICheckBox Then
            CType(ctrl, Janus.Windows.EditControls.UICheckBox).OfficeColorScheme = Farbe
        ElseIf TypeOf ctrl Is Janus.Windows.EditControls.UIComboBox Then
            CType(ctrl, Janus.Windows.EditControls.UIComboBox).OfficeColorScheme = Farbe
        ElseIf TypeOf ctrl Is Janus.Windows.EditControls.UIRadioButton Then
            CType(ctrl, Janus.Windows.EditControls.UIRadioButton).OfficeColorScheme = Farbe
        ElseIf TypeOf ctrl Is Janus.Windows.GridEX.EditControls.EditBox Then
            CType(ctrl, Janus.Windows.GridEX.EditControls.EditBox).OfficeColorScheme = Farbe
        ElseIf TypeOf ctrl Is Janus.Windows.UI.Tab.UITab Then
            CType(ctrl, Janus.Windows.UI.Tab.UITab).OfficeColorScheme = Farbe
        ElseIf TypeOf ctrl Is Janus.Windows.Ribbon.RibbonStatusBar Then
            CType(ctrl, Janus.Windows.Ribbon.RibbonStatusBar).OfficeColorScheme = Farbe
        End If

        ' Recursing after the type check means container controls are handled before their
        ' children, and every level gets the same Farbe.
        If ctrl.HasChildren Then
            For Each c As System.Windows.Forms.Control In ctrl.Controls
                initialisiere_JanusFarbe(c, Farbe)
            Next
        End If
    End Sub


#End Region


#Region " Update DataBindings "

    ''' <summary>
    ''' alle Datagridviews mit Values belegen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DataGridView_LST_aufbauen()

        'Lagestati (neu, weil benötigte Spalten erst hinzugefügt werden müssen bevor sie initialisiert und benannt werden können)
        DataGridView_LST.Columns.Clear()

        '//LST
        Dim LST As New DataGridViewTextBoxColumn
        ' Columns are built by hand in a fixed order. The header, visibility and width settings at
        ' the end address positions 0 to 9, so adding or moving a column here shifts all of them.
        LST.DataPropertyName = "LST"
        ' MaxInputLength caps what the user can type into the cell at 3 characters. It does not
        ' check values that come in through binding.
        LST.MaxInputLength = 3
        DataGridView_LST.Columns.Add(LST)

        '//Bezeichnung
        Dim Bezeichnung As New DataGridViewTextBoxColumn
        Bezeichnung.DataPropertyName = "Wert"
        DataGridView_LST.Columns.Add(Bezeichnung)

        '//FlächenMGH
        Dim FlächenMGH As New DataGridViewTextBoxColumn
        FlächenMGH.DataPropertyName = "FlächenMGH"
        DataGridView_LST.Columns.Add(FlächenMGH)

        '//FlächenMRW
        Dim FlächenMRW As New DataGridViewTextBoxColumn
        FlächenMRW.DataPropertyName = "FlächenMRW"
        DataGridView_LST.Columns.Add(FlächenMRW)

        '//KooStreckenMGH
        Dim KooStreckenMGH As New DataGridViewTextBoxColumn
        KooStreckenMGH.DataPropertyName = "KooStreckenMGH"
        DataGridView_LST.Columns.Add(KooStreckenMGH)

        '//KooStreckenMRW
        Dim KooStreckenMRW As New DataGridViewTextBoxColumn
        KooStreckenMRW.DataPropertyName = "KooStreckenMRW"
        DataGridView_LST.Columns.Add(KooStreckenMRW)

        '//Fehlergrenze
        Dim Fehlergrenze As New DataGridViewTextBoxColumn
        Fehlergrenze.DataPropertyName = "Fehlergrenze"
        DataGridView_LST.Columns.Add(Fehlergrenze)

        'Fehlergrenze_Text
        Me.colFehlergrenzeCombo.DisplayMember = "Fehlergrenze_Text"
        Me.colFehlergrenzeCombo.ValueMember = "Fehlergrenze_Text"
        ' colFehlergrenzeCombo is an existing field, not created here. A bound Fehlergrenze_Text
        ' value can only be shown when it equals one of these strings exactly.
        colFehlergrenzeCombo.Items.AddRange(New Object() {"NorbeTia - Standardformel", "Brandenburg", "Hessen AAA 1", "Hessen GST 1200", "Hessen GST 2000", "Hessen GST 2100", "Hessen GST 2200", "Meckl. Vorp. ab 1996", "NRW ab 1974", "NRW ab 1996", "RPF GST 2000", "RPF GST 2100", "SH ALKIS", "Thüringen"})
        Me.colFehlergrenzeCombo.DisplayMember = "Fehlergrenze_Text"
        Me.colFehlergrenzeCombo.ValueMember = "Fehlergrenze_Text"
        ' The combo is bound to Fehlergrenze_Text, and the raw Fehlergrenze column added above is
        ' hidden later, at index 6.
        colFehlergrenzeCombo.DataPropertyName = "Fehlergrenze_Text"
        colFehlergrenzeCombo.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        DataGridView_LST.Columns.Add(colFehlergrenzeCombo)

        '//Abbildung (Integer)
        Dim Abbildung As New DataGridViewTextBoxColumn
        Abbildung.DataPropertyName = "Abbildung"
        ' Limits typed input for Abbildung to a single character.
        Abbildung.MaxInputLength = 1
        DataGridView_LST.Columns.Add(Abbildung)

        '//Abbildung_Text
        Dim colAbbildungCombo As New DataGridViewComboBoxColumn
        colAbbildungCombo.DisplayMember = "Abbildung_Text"
        colAbbildungCombo.ValueMember = "Abbildung_Text"
        ' The same pattern as the Fehlergrenze combo: a fixed text list bound to Abbildung_Text,
        ' shown next to the hidden raw Abbildung column.
        colAbbildungCombo.Items.AddRange(New Object() {"GK", "UTM", "lokal"})
        colAbbildungCombo.DisplayMember = "Abbildung_Text"
        colAbbildungCombo.ValueMember = "Abbildung_Text"
        colAbbildungCombo.DataPropertyName = "Abbildung_Text"
        colAbbildungCombo.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        DataGridView_LST.Columns.Add(colAbbildungCombo)

        'Spaltenbenennung festlegen, Spalten ausblenden
        DataGridView_LST.Columns(0).HeaderText = "LST"
        DataGridView_LST.Columns(1).HeaderText = "Beschreibung"
        ' Indices 2 to 5 are the four hidden area and distance columns, in the order they were
        ' added above.
        DataGridView_LST.Columns(2).Visible = False 'FlächenMGH
        DataGridView_LST.Columns(3).Visible = False 'FlächenMRW
        DataGridView_LST.Columns(4).Visible = False 'KooStreckenMGH
        DataGridView_LST.Columns(5).Visible = False 'KooStreckenMRW
        DataGridView_LST.Columns(6).HeaderText = "Fehlergrenze"
        ' Of the pairs 6/7 and 8/9, only the text combos at 7 and 9 stay visible, and both carry
        ' the same header as their hidden raw column.
        DataGridView_LST.Columns(6).Visible = False
        DataGridView_LST.Columns(7).HeaderText = "Fehlergrenze"
        DataGridView_LST.Columns(7).Width = 200
        DataGridView_LST.Columns(8).HeaderText = "Abbildung"
        DataGridView_LST.Columns(8).Visible = False
        DataGridView_LST.Columns(9).HeaderText = "Abbildung"

    End Sub

    'Undulationstabellencombo erzeugen und als drittes gegen nachträglich erzeugtes Combofeld ersetzen
    Private WithEvents HST_colUndulationstabelleCombo As DataGridViewComboBoxColumn
    Private WithEvents Exzentren_colTypCombo As DataGridViewComboBoxColumn
    Private WithEvents AH_RH_Art_colTypCombo As DataGridViewComboBoxColumn
    Private WithEvents AH_RH_Standard_colTypCheckbox As DataGridViewCheckBoxColumn

    ''' <summary>
    ''' Binds each collection to its BindingSource and grid, then renames, resizes and replaces
    ''' columns by index. Only the LST grid has AutoGenerateColumns turned off. The other grids are
    ''' indexed right after DataSource is set, as if their columns already exist in a known order.
    ''' </summary>
    Private Sub Update_DataBindings()
        'Lagestati
        BS_LST.DataSource = _Lagestati
        ' With generation off, DataGridView_LST keeps only the columns created in
        ' DataGridView_LST_aufbauen, which must run before this binding.
        DataGridView_LST.AutoGenerateColumns = False

        DataGridView_LST.DataSource = Me.BS_LST

        'Höhenstati
        BS_HST.DataSource = _Höhenstati
        DataGridView_HST.DataSource = Me.BS_HST
        ' DirectCast needs column 0 to be a text box column. Any other column type throws
        ' InvalidCastException here.
        DirectCast(DataGridView_HST.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 3     '= nur dreistellige Nummer verwendbar (3 Ziffern)
        DataGridView_HST.Columns(0).HeaderText = "HST"
        DataGridView_HST.Columns(1).HeaderText = "Beschreibung"

        ' Must run after DataGridView_HST is bound, because it removes the column at index 2 and
        ' adds the Undulationstabelle combo in its place.
        HST_vorhandene_Undulationstabellen_auflisten()

        'Symbolcodes
        BS_SY.DataSource = _Symbolcodes
        DataGridView_SY.DataSource = Me.BS_SY
        DataGridView_SY.Columns(0).Width = 60
        DataGridView_SY.Columns(1).Width = 500
        DirectCast(DataGridView_SY.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 8
        DataGridView_SY.Columns(0).HeaderText = "SY"
        DataGridView_SY.Columns(1).HeaderText = "Bezeichnung"


        'Reflektorhöhen
        BS_RH.DataSource = _Reflektorhöhen
        DataGridView_AH_RH.DataSource = BS_RH

        'Spaltenbreiten und Einheit rechts anfügen
        DataGridView_AH_RH.Columns(1).Width = 125
        DataGridView_AH_RH.Columns(2).Width = 300
        ' With ValueType set to Double, typed text is parsed into a Double on commit, for example
        ' "0.123" as in the header.
        DirectCast(DataGridView_AH_RH.Columns(1), DataGridViewTextBoxColumn).ValueType = GetType(Double)
        DataGridView_AH_RH.Columns(1).HeaderText = "Höhe (z.B. 0.123)"

        ' The combo is bound to the property zustaendigestelle and offers only the two fixed
        ' texts. Other bound values fall to DataGridView_AH_RH_DataError.
        AH_RH_Art_colTypCombo = New DataGridViewComboBoxColumn
        With AH_RH_Art_colTypCombo
            .DisplayMember = "zustaendigestelle"
            .ValueMember = "zustaendigestelle"

            .DataPropertyName = "zustaendigestelle"
            .Items.Clear()
            .Items.Add("Antennenhöhe")
            .Items.Add("Reflektorhöhe")
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            .HeaderText = "Art"
            .FlatStyle = Windows.Forms.FlatStyle.Popup
        End With
        'hinzufügen zu DGV
        DataGridView_AH_RH.Columns.RemoveAt(0)
        DataGridView_AH_RH.Columns.Insert(0, AH_RH_Art_colTypCombo)
        DataGridView_AH_RH.Columns(0).Width = 200

        'als "Standard" - Checkbox
        AH_RH_Standard_colTypCheckbox = New DataGridViewCheckBoxColumn
        With AH_RH_Standard_colTypCheckbox
            ' The checkbox column is bound to the Bezeichner property of the row objects.
            .DataPropertyName = "Bezeichner"
            .HeaderText = "als Standard (= Vorschlag bei neuen Projekten)"
            ' Flat: Mono's check box cells refuse the style Popup.
            .FlatStyle = Windows.Forms.FlatStyle.Flat
        End With
        'hinzufügen zu DGV
        DataGridView_AH_RH.Columns.RemoveAt(2)
        DataGridView_AH_RH.Columns.Insert(2, AH_RH_Standard_colTypCheckbox)
        DataGridView_AH_RH.Columns(2).Width = 300

        'Exzentren
        BS_Exzentren.DataSource = _Exzentren
        DataGridView_Exzentren.DataSource = BS_Exzentren

        'Spaltenbreiten und Eingabeformate festlegen
        DataGridView_Exzentren.Columns(1).Width = 200
        DataGridView_Exzentren.Columns(2).Width = 300
        ' Column 1 parses input as Double, for example "-0.030", while column 2 stays free text.
        DirectCast(DataGridView_Exzentren.Columns(1), DataGridViewTextBoxColumn).ValueType = GetType(Double)
        DirectCast(DataGridView_Exzentren.Columns(2), DataGridViewTextBoxColumn).ValueType = GetType(String)
        DataGridView_Exzentren.Columns(1).HeaderText = "Wert (z.B. -0.030)"
        DataGridView_Exzentren.Columns(2).HeaderText = "Bemerkung (optional)"

        ' Same pattern as the AH_RH combo: bound to zustaendigestelle, listing only "linear" and
        ' "seitlich", with DataGridView_Exzentren_DataError handling values outside the list.
        Exzentren_colTypCombo = New DataGridViewComboBoxColumn
        With Exzentren_colTypCombo
            .DisplayMember = "zustaendigestelle"
            .ValueMember = "zustaendigestelle"

            .DataPropertyName = "zustaendigestelle"
            .Items.Clear()
            .Items.Add("linear")
            .Items.Add("seitlich")
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            .HeaderText = "Typ"
            .FlatStyle = Windows.Forms.FlatStyle.Popup
        End With
        'hinzufügen zu DGV
        DataGridView_Exzentren.Columns.RemoveAt(0)
        DataGridView_Exzentren.Columns.Insert(0, Exzentren_colTypCombo)
        DataGridView_Exzentren.Columns(0).Width = 200

        'Prismen
        BS_Prismen.DataSource = _Prismen
        ' Prismen keeps all of its generated columns, so indices 0 to 2 are the bound properties
        ' in generated order.
        DataGridView_Prismen.DataSource = BS_Prismen

        'Spaltenbreiten und Eingabeformate festlegen
        DataGridView_Prismen.Columns(0).Width = 300
        DataGridView_Prismen.Columns(1).Width = 200
        DataGridView_Prismen.Columns(2).Width = 200
        DirectCast(DataGridView_Prismen.Columns(0), DataGridViewTextBoxColumn).ValueType = GetType(String)
        DirectCast(DataGridView_Prismen.Columns(1), DataGridViewTextBoxColumn).ValueType = GetType(Double)
        DirectCast(DataGridView_Prismen.Columns(2), DataGridViewTextBoxColumn).ValueType = GetType(String)
        DataGridView_Prismen.Columns(0).HeaderText = "Bezeichnung"
        DataGridView_Prismen.Columns(1).HeaderText = "Additionskonstante (z.B. -0.030)"
        DataGridView_Prismen.Columns(2).HeaderText = "ID (optional)"

        'Abmarkungsarten
        BS_ABM.DataSource = _Abmarkungsarten
        DataGridView_ABM.DataSource = Me.BS_ABM
        DataGridView_ABM.Columns(0).Width = 60
        DataGridView_ABM.Columns(1).Width = 500
        ' The code columns of SY, ABM, DES, GST and KST accept up to 8 typed characters.
        DirectCast(DataGridView_ABM.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 8
        DataGridView_ABM.Columns(0).HeaderText = "ABM"
        DataGridView_ABM.Columns(1).HeaderText = "Bezeichnung"

        'Herkünfte
        BS_DES.DataSource = _Herkuenfte
        DataGridView_DES.DataSource = Me.BS_DES
        DataGridView_DES.Columns(0).Width = 60
        DataGridView_DES.Columns(1).Width = 350
        DirectCast(DataGridView_DES.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 8
        DataGridView_DES.Columns(0).HeaderText = "DES"
        DataGridView_DES.Columns(1).HeaderText = "Bezeichnung"

        'Genauigkeitsstufen
        BS_GST.DataSource = _Genauigkeitsstufen
        DataGridView_GST.DataSource = Me.BS_GST
        DataGridView_GST.Columns(0).Width = 60
        DataGridView_GST.Columns(1).Width = 350
        DirectCast(DataGridView_GST.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 8
        DataGridView_GST.Columns(0).HeaderText = "GST"
        DataGridView_GST.Columns(1).HeaderText = "Bezeichnung"

        'Koordinatenstati
        BS_KST.DataSource = _Koordinatenstatus
        DataGridView_KST.DataSource = Me.BS_KST
        DataGridView_KST.Columns(0).Width = 60
        DataGridView_KST.Columns(1).Width = 500
        DirectCast(DataGridView_KST.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 8
        DataGridView_KST.Columns(0).HeaderText = "KST"
        DataGridView_KST.Columns(1).HeaderText = "Bezeichnung"

        'Bemerkungen
        BS_Bemerkungen.DataSource = _Bemerkungen
        DataGridView_Bemerkungen.DataSource = Me.BS_Bemerkungen
        DataGridView_Bemerkungen.Columns(0).Width = 600
        ' The single text column for Bemerkungen and Meßstapel accepts up to 255 typed characters.
        DirectCast(DataGridView_Bemerkungen.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 255
        DataGridView_Bemerkungen.Columns(0).HeaderText = "Bemerkung"

        'Meßstapel
        BS_Meßstapel.DataSource = _Meßstapel
        DataGridView_Meßstapel.DataSource = Me.BS_Meßstapel
        DataGridView_Meßstapel.Columns(0).Width = 600
        DirectCast(DataGridView_Meßstapel.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 255
        DataGridView_Meßstapel.Columns(0).HeaderText = "Standardbezeichnungen (werden in NorbeTia vorgeschlagen)"

        'AUTOgraf
        DataGridView_AUTOgraf.Columns(2).DefaultCellStyle.NullValue = LinienartenVorschau(String.Empty)

        ' Set last, after all grids are bound and their columns replaced, so the flag reads False
        ' once this setup is complete.
        Dirty = False
    End Sub

    ''' <summary>
    ''' Builds a new Undulationstabelle combo column from the tables found for the selected
    ''' installation, and puts it in place of the HST grid's column at index 2.
    ''' </summary>
    Private Sub HST_vorhandene_Undulationstabellen_auflisten()
        'Undulationstabellencombo erzeugen und als drittes gegen nachträglich erzeugtes Combofeld ersetzen
        HST_colUndulationstabelleCombo = New DataGridViewComboBoxColumn
        'Parameter-Struktur (= Liste der Undulationstabellenbezeichnungen)
        HST_colUndulationstabelleCombo.DisplayMember = "Undulationstabelle"
        HST_colUndulationstabelleCombo.ValueMember = "Undulationstabelle"
        HST_colUndulationstabelleCombo.DataPropertyName = "Undulationstabelle"
        Dim Liste_vorhandene_Undulationstabellen As List(Of String) = Nothing
        ' SelectedItem is tested, but SelectedValue is what gets passed. With nothing selected, an
        ' empty string is passed instead, and the combo is still built.
        If cmbGEOINTInstallation_Einrichtung.SelectedItem IsNot Nothing Then
            Liste_vorhandene_Undulationstabellen = Vorhandene_Geoidtabellen(CStr(cmbGEOINTInstallation_Einrichtung.SelectedValue))
        Else
            'mindestens eine Undulationstabellenspalte stehen lassen (obwohl es noch keine Einrichtung gibt)
            Liste_vorhandene_Undulationstabellen = Vorhandene_Geoidtabellen("")
        End If
        HST_colUndulationstabelleCombo.Items.Clear()
        ' The first entry is an empty string, so a cell that DataGridView_HST_DataError clears to
        ' String.Empty still matches an item.
        HST_colUndulationstabelleCombo.Items.Add(String.Empty)
        For Each strUndulationstabelle As String In Liste_vorhandene_Undulationstabellen
            HST_colUndulationstabelleCombo.Items.Add(strUndulationstabelle)
        Next
        HST_colUndulationstabelleCombo.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        HST_colUndulationstabelleCombo.HeaderText = "Undulationstabelle (GPS-Erfassung)"
        HST_colUndulationstabelleCombo.FlatStyle = Windows.Forms.FlatStyle.Popup
        'hinzufügen zu DGV
        DataGridView_HST.Columns.RemoveAt(2)
        DataGridView_HST.Columns.Add(HST_colUndulationstabelleCombo)
        DataGridView_HST.Columns(2).Width = 220
    End Sub

    ''Error abfangen (bei bestehender Projektdatei kann Combo-Spalte nicht ersetzt werden z.B. weil deren Werte in der Parameter-Combo aktuell nicht verfügbar sind (Undulationstabellen fehlen)
    Private Sub DataGridView_HST_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_HST.DataError
        ' A combo cell whose bound value is not among the listed table names raises DataError.
        ' Only column 2 is handled; errors in other columns are left untouched.
        If e.ColumnIndex = 2 Then '= Undulationstabellencombo
            '1. Fehler
            e.Cancel = True
            'Undulationstabelle leeren
            DataGridView_HST.Rows(e.RowIndex).Cells(2).Value = String.Empty
        End If
    End Sub

    Private Sub DataGridView_Exzentren_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_Exzentren.DataError
        ' Same handling for the Typ combo: an unlisted value in column 0 is cancelled and
        ' replaced.
        If e.ColumnIndex = 0 Then '= Typcombo
            '1. Fehler
            e.Cancel = True
            'Typ (= linear) setzen
            DataGridView_Exzentren.Rows(e.RowIndex).Cells(0).Value = "linear"
        End If
    End Sub

    Private Sub DataGridView_AH_RH_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_AH_RH.DataError
        ' An unlisted Art value in column 0 is cancelled and replaced; errors in other columns go
        ' unhandled.
        If e.ColumnIndex = 0 Then '= AH-RH-Artcombo
            '1. DGV-Fehler
            e.Cancel = True 'Datagridview hängt beim Händler => Error pro Zelle ausschalten

            'Art (= Reflektorhöhe) setzen
            DataGridView_AH_RH.Rows(e.RowIndex).Cells(0).Value = "Reflektorhöhe"
        End If
    End Sub

    'Handbuch öffnen (mit F1)
    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Delete goes to DataGrid_Selektion_Löschen together with the event's Handled value and
        ' False.
        If e.KeyCode = Keys.Delete Then
            DataGrid_Selektion_Löschen(e.Handled, False)
        ElseIf e.KeyCode = Keys.F1 Then
            Me.cmdHandbuch.PerformClick()
        ElseIf e.KeyCode = Keys.ControlKey AndAlso Update_kann_erzwungen_werden Then
            Me.cmdUpdate_Download.Enabled = True
        End If
    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Mirrors the KeyDown branch: releasing Ctrl disables the button under the same condition.
        If e.KeyCode = Keys.ControlKey AndAlso Update_kann_erzwungen_werden Then
            Me.cmdUpdate_Download.Enabled = False
        End If
    End Sub

    Private ReadOnly Property Update_kann_erzwungen_werden As Boolean
        Get
            ' String.Contains is case-sensitive, so a button text containing "Keine" but not
            ' "keine" returns False.
            Return Me.cmdUpdate_Download.Text.Contains("keine")
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Deletes the local temporary files one by one. Each delete has its own Try with an empty
    ''' Catch, so a failure on one path does not stop the others.
    ''' </summary>
    Private Sub Lösche_lokale_TMP_Dateien()
        ' File.Delete does not throw for a missing file. An in-use file or an invalid path throws,
        ' and the empty Catch swallows it.
        Try : System.IO.File.Delete(_lokal_LST_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_HST_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_SY_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_RH_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_Exzentren_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_Prismen_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_ABM_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_DES_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_GST_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_KST_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_Bemerkungen_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_Meßstapel_xml) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_GEOINT_ini) : Catch : End Try
        Try : System.IO.File.Delete(_lokal_Linienarten_G8L) : Catch : End Try
    End Sub

#End Region

End Class
