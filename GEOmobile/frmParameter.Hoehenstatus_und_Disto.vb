' Handles the height-status and Disto parts of the parameter form. The height-status button
' rewrites HST.xml so the selected entry, with its undulation table, becomes the first element,
' then reloads the cached list from the file. For Disto, the chosen type decides whether the
' Bluetooth button is enabled. The default type is written with RegWrite_MIDEVO and read back with
' RegRead_MIDEVO to prefill the combo. The Bluetooth button checks operating-system support,
' closes any open Disto connection and then shows the pairing dialog.
Imports MideVo_Controls
Imports MideVo_Multilingual

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

#Region "Höhenstatus"

    Private Sub cmdHSTalsStandard_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdHSTalsStandard.Clicked
        ' Without a selection the user is prompted and focus is moved onto the HST combo, so
        ' nothing is read or written.
        If cmbHST.SelectedItem Is Nothing Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie einen HST aus!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbHST
            cmbHST.SetFocus()
        Else
            Try
                'Den ausgewählten HST zum Standardwert machen:
                Dim pfad As String = IO.Path.Combine(ParameterPfad, "HST.xml")
                ' Stays False if HST.xml is missing or no entry's Wert matches the selected text,
                ' which leads to the failure message. The cache is reloaded either way.
                Dim gespeichert As Boolean = False
                If IO.File.Exists(pfad) Then
                    ' XML-Datei einlesen
                    Dim XML1 As New Xml.XmlDocument()
                    XML1.Load(pfad)

                    ' Aktuellen Höhenstatus zum Standardwert machen
                    If XML1.SelectSingleNode("ArrayOfHöhenstatus") IsNot Nothing Then
                        For Each hst As Xml.XmlNode In XML1.SelectSingleNode("ArrayOfHöhenstatus").SelectNodes("Höhenstatus")
                            If hst.SelectSingleNode("Wert") IsNot Nothing AndAlso hst.SelectSingleNode("Wert").InnerText = cmbHST.SelectedItem.ToString Then
                                ' The matching node is taken out and put back at the front. The
                                ' loop exits right after, so the node list is not walked any
                                ' further.
                                XML1.SelectSingleNode("ArrayOfHöhenstatus").RemoveChild(hst)
                                ' Index 0 means no table. Any higher index writes the selected
                                ' text into Undulationstabelle and creates the element if absent.
                                ' Index 0 removes the element.
                                If cmbUndulationstabelle.SelectedIndex > 0 Then
                                    If hst.SelectSingleNode("Undulationstabelle") IsNot Nothing Then
                                        hst.SelectSingleNode("Undulationstabelle").InnerText = cmbUndulationstabelle.SelectedItem.ToString
                                    Else
                                        Dim undtab As Xml.XmlElement = XML1.CreateElement("Undulationstabelle")
                                        undtab.InnerText = cmbUndulationstabelle.SelectedItem.ToString
                                        hst.AppendChild(undtab)
                                    End If
                                Else
                                    If hst.SelectSingleNode("Undulationstabelle") IsNot Nothing Then
                                        hst.RemoveChild(hst.SelectSingleNode("Undulationstabelle"))
                                    End If
                                End If
                                ' Only the chosen node moves, and the others keep their order. For
                                ' example, entries A, B, C with C selected become C, A, B.
                                XML1.SelectSingleNode("ArrayOfHöhenstatus").PrependChild(hst)
                                gespeichert = True
                                Exit For
                            End If
                        Next
                    Else
                        ' A missing root element ends up in the Catch below, so the file is not
                        ' saved.
                        Throw New FormatException("XML entspricht nicht der erwarteten Struktur.")
                    End If

                    XML1.Save(pfad)
                End If

                ' Emptied so that Höhenstati_XML_einlesen refills the list only from the file as
                ' it is now.
                _Höhenstaten_aus_XML.Clear()

                Höhenstati_XML_einlesen()

                If gespeichert Then
                    Messagebox_mit_Standardbuttons_anzeigen("HST '" & cmbHST.SelectedItem.ToString & "' als Standard-HST für neue Projekte gespeichert!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    Messagebox_mit_Standardbuttons_anzeigen("HST '" & cmbHST.SelectedItem.ToString & "' konnte nicht als Standard-HST gespeichert werden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler beim Bearbeiten der 'HST.xml'.")
            Finally
                ' Runs on both success and error, returning focus to the button.
                DetailView1.SelectedItem = cmdHSTalsStandard
                DetailView1.Focus()
            End Try
        End If
    End Sub
#End Region


#Region "Disto"
    Private Sub cmbDistotyp_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbDistotyp.Changed
        ' Index 0 counts as no device, and every other type enables the Bluetooth button.
        cmdDisto_Bluetooth.Enabled = cmbDistotyp.SelectedIndex > 0
    End Sub

    Private Sub cmdDisto_als_Standard_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdDisto_als_Standard.Clicked
        ' Read back by Disto_Einstellungen_mit_Standardeinstellungen_vorbelegen under the same
        ' section and value names.
        RegWrite_MIDEVO("Disto_Einstellungen_Default", "Distotyp", cmbDistotyp.SelectedItem)
        Messagebox_mit_Standardbuttons_anzeigen("Standardwerte für die Disto-Einstellungen gespeichert!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        DetailView1.SelectedItem = cmdDisto_als_Standard
        DetailView1.Focus()
    End Sub

    Private Sub Disto_Einstellungen_mit_Standardeinstellungen_vorbelegen()
        ' When nothing is stored, the first combo item is the fallback. Combobox_FindeWert then
        ' selects the matching entry.
        Combobox_FindeWert(cmbDistotyp, RegRead_MIDEVO("Disto_Einstellungen_Default", "Distotyp", CStr(DirectCast(cmbDistotyp.Items, Object())(0))))
    End Sub

    Private Sub cmdDisto_Bluetooth_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdDisto_Bluetooth.Clicked
        Try
            ' If the check fails, the selection has already been reset to 0 and no dialog opens.
            If Not prüfe_ob_Disto_unterstützt_wird() Then Exit Sub
            If Disto IsNot Nothing Then
                'Schließe Verbindung, bevor Bluetooth-Suchdialog geöffnet wird:
                Disto.SchließeVerbindung()
            End If
            ' The dialog instance is created on first use. It is set to the Disto device type
            ' before each showing and disposed through Form_Dispose_x86 once closed.
            If myfrmParameter_Bluetooth Is Nothing Then myfrmParameter_Bluetooth = New frmParameter_Bluetooth()
            myfrmParameter_Bluetooth.init_Gerätetyp(frmParameter_Bluetooth.Gerätetyp.Disto_per_ALRINOR_SDK)
            myfrmParameter_Bluetooth.ShowDialog()
            Form_Dispose_x86(myfrmParameter_Bluetooth)
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler im Bluetooth-Dialog!")
        End Try
    End Sub

    Private Function prüfe_ob_Disto_unterstützt_wird() As Boolean
        ' Index 0 skips the check and returns True. A real type on anything but 64-bit Windows 10
        ' or newer shows a message, resets the combo to 0 and returns False.
        If cmbDistotyp.SelectedIndex > 0 Then
            'prüfe ob Windows 10 oder höher und 64Bit - sonst Nicht möglich:
            If Not Global.NorbeTia.Basis.Funktionen.ist_Windows_10_oder_neuer() OrElse Not Global.NorbeTia.Basis.Funktionen.ist_64Bit() Then
                Messagebox_mit_Standardbuttons_anzeigen("Disto-Anbindung nicht möglich: " & Environment.NewLine & Environment.NewLine & "Es wird mindestens Windows 10 als 64-Bit-Version vorausgesetzt.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                cmbDistotyp.SelectedIndex = 0
                Return False
            End If
        End If
        Return True
    End Function
#End Region

End Class
