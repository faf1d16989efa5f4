' Imports and exports the symbol code list and the line type assignments of the main form, loads
' line types with their previews, and holds small form helpers and license lookups. Symbol codes
' go from a text, CSV, PAR or XML file into _Symbolcodes, which BS_SY shows in DataGridView_SY,
' and leave again through Exportiere_Datei. Lese_G8L_Linienarten reads the local G8L file into
' _Linienarten_G8L and refills three combo boxes and the grid column cLinienart. The INI import
' and LinienartenVorschau look names up in those lists, so line types must be loaded before an INI
' import can match them. Successful imports and real color changes set Dirty.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Ixritra.GalriZo.Funktionen
Imports Janus.Windows.GridEX
Imports Nini.Ini
Imports Brimeto.Licensing.Interfaces
Imports Brimeto.Licensing.Windows

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Form - Variablen "

    '---------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------

#End Region

#Region " Symbolcode - Import/Export "

    '---------------------------------------------------------------------------------------
    Private Sub Importiere_Datei_SY(ByVal Importdatei As String)
        Try
            ' The import replaces the symbol code list: the list behind the grid is cleared, as the
            ' bound grid's Rows.Clear does on .NET (Mono's grid clears only its rows); the grid
            ' shows the new list at ResetBindings below. The edit in the grid is ended first: an open
            ' editor would write its old value into the new list (Mono).
            DataGridView_SY.EndEdit()
            _Symbolcodes.Clear()

            ' The list is cleared before the file is opened, so a failed read leaves it empty or
            ' partly filled, and the Catch then skips ResetBindings and Dirty.
            Dim Datei As New FileInfo(Importdatei)
            ' The extension picks the format, ignoring case. Any other extension reads nothing,
            ' and the cleared list stays empty.
            Select Case Datei.Extension.ToLower.Trim
                Case Is = ".txt", ".csv", ".par"
                    '-------------------
                    '--- SY Liste
                    '-------------------
                    Using std As New FileStream(Importdatei, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        ' Encoding.Default applies unless the file starts with a byte order mark,
                        ' which then decides the encoding. The exporter also writes text files in
                        ' Encoding.Default, so exported lists read back unchanged.
                        Using str As New StreamReader(std, Encoding.Default, True)
                            While Not str.EndOfStream
                                Dim tmp As String = str.ReadLine
                                ' Blank or whitespace-only lines are skipped for every line
                                ' format.
                                If Not tmp.Trim = String.Empty Then
                                    Select Case Datei.Extension.ToLower.Trim
                                        Case Is = ".txt", ".csv"
                                            '-------------------
                                            '--- SY Liste
                                            '-------------------
                                            Dim aryTMP() As String = Split(tmp, ";")
                                            If aryTMP.Length >= 2 Then
                                                Dim Symbolcode As New Symbolcode
                                                Symbolcode.Wert = aryTMP(0).Trim
                                                Symbolcode.Bezeichner = aryTMP(1).Trim
                                                ' A line with an empty code such as ";Baum" is
                                                ' dropped. Duplicate codes are kept as separate
                                                ' entries.
                                                If Not Symbolcode.Wert = String.Empty Then
                                                    _Symbolcodes.Add(Symbolcode)
                                                End If
                                            End If

                                        Case Is = ".par"
                                            '-------------------
                                            '--- Location PAR
                                            '-------------------
                                            If tmp.ToLower.StartsWith("sy") Then
                                                Dim aryTMP() As String = Split(tmp, ",")
                                                If aryTMP.Length = 3 Then
                                                    Dim Symbolcode As New Symbolcode
                                                    Symbolcode.Wert = aryTMP(1).Trim
                                                    Symbolcode.Bezeichner = aryTMP(2).Trim
                                                    If Not Symbolcode.Wert = String.Empty Then
                                                        _Symbolcodes.Add(Symbolcode)
                                                    End If
                                                End If
                                            End If
                                    End Select
                                End If
                            End While
                        End Using
                    End Using

                Case Is = ".xml"
                    '-------------------
                    '--- XML
                    '-------------------
                    Dim xmlDoc As New XmlDocument
                    ' With no resolver, external DTDs and entities referenced by the file are not
                    ' fetched.
                    xmlDoc.XmlResolver = Nothing
                    xmlDoc.Load(Importdatei)
                    ' Top-level nodes are walked. The XML declaration has no children and is
                    ' skipped, and each child of the root element becomes one code. This is the
                    ' shape Exportiere_Datei writes.
                    For Each DeviceAreaCode As XmlNode In xmlDoc.ChildNodes
                        If DeviceAreaCode.HasChildNodes Then
                            For Each Code As XmlNode In DeviceAreaCode.ChildNodes
                                Dim Symbolcode As New Symbolcode
                                ' If a child lacks the Wert or Beschreibung attribute, Attributes
                                ' returns Nothing and the exception ends the import in the Catch.
                                ' The list then keeps only the codes read so far.
                                Symbolcode.Wert = Code.Attributes("Wert").Value.Trim
                                Symbolcode.Bezeichner = Code.Attributes("Beschreibung").Value.Trim
                                If Not Symbolcode.Wert = String.Empty Then
                                    _Symbolcodes.Add(Symbolcode)
                                End If
                            Next
                        End If
                    Next
                    xmlDoc = Nothing
            End Select

            '--- BindingSource aktualisieren
            BS_SY.ResetBindings(False)
            ' This line is reached only after the whole file was read, so a failed import never
            ' sets Dirty.
            Dirty = True

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim SY-Import (Datei: '" & Importdatei & "')!")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub Importiere_Datei_AUTOgraf(ByVal Importdatei As String)
        Try
            '--- Ini laden
            Dim Ini As New IniDocument(Importdatei, IniFileType.WindowsStyle)

            ' The flag collects misses over all LIN entries, so the notice below appears once,
            ' however many names fail to match.
            Dim Autograf_Linienzuweisung_unvollstaendig As Boolean = False

            '--- DataGrid reaktivieren
            DataGridView_AUTOgraf.Rows.Clear()

            '--- Linienarten
            Dim Section As IniSection = Ini.Sections("Optionen")
            ' AnzahlLinienDef gives the entry count: "3" reads LIN1, LIN2 and LIN3. A missing or
            ' non-numeric count adds no rows, and the grid stays empty because it was cleared
            ' above.
            Dim AnzahlLinienDef As String = Section.GetValue("AnzahlLinienDef")
            If Not AnzahlLinienDef Is Nothing Then
                If IsNumeric(AnzahlLinienDef) Then
                    Dim AnzahlLinien As Integer = Convert.ToInt32(AnzahlLinienDef)
                    For i As Integer = 1 To AnzahlLinien
                        ' A LIN key missing from the INI is skipped, and the loop goes on with the
                        ' next number.
                        Dim LINi As String = Section.GetValue("LIN" & CStr(i))
                        If Not LINi Is Nothing Then
                            Dim aryTMP() As String = LINi.Split(","c)
                            ' At least three fields are required, but only the first two are used.
                            ' For example, "5,Zaun,x" gives code "5" and line type "Zaun".
                            If aryTMP.Length >= 3 Then
                                Dim NummerLinienCode As String = aryTMP(0).Trim
                                Dim NameLinienart As String = aryTMP(1).Trim
                                '--------------------------------------------------------------------------
                                '--- aktuell geladene Linienart ermitteln und mit Autografdatei vergleichen
                                '--------------------------------------------------------------------------
                                Dim gefunden As Boolean = False
                                ' The name is compared without regard to case or surrounding
                                ' spaces against the items of cLinienart, which
                                ' Lese_G8L_Linienarten filled. On a match, the item's own spelling
                                ' replaces the name, so the cell value equals a list item exactly.
                                For j As Integer = 0 To cLinienart.Items.Count - 1
                                    If cLinienart.Items.Item(j).ToString.ToLower.Trim = NameLinienart.ToLower.Trim Then
                                        NameLinienart = CStr(cLinienart.Items.Item(j))
                                        gefunden = True
                                        Exit For
                                    End If
                                Next
                                '------------------------------------
                                '--- Linienart nicht gefunden
                                '------------------------------------
                                If Not gefunden Then
                                    ' An unmatched name becomes empty. That matches the empty
                                    ' first item of cLinienart, and LinienartenVorschau then
                                    ' returns a blank preview.
                                    Autograf_Linienzuweisung_unvollstaendig = True
                                    NameLinienart = String.Empty
                                End If

                                '------------------------------------
                                '--- Datagrid zeilenweise einfügen
                                '------------------------------------
                                DataGridView_AUTOgraf.Rows.Add(New Object() {NummerLinienCode, NameLinienart, LinienartenVorschau(NameLinienart)})
                            End If
                        End If
                    Next
                End If
            End If
            Section = Nothing

            '--- Rechteckzuweisung
            Dim tmp As String = Ini.Sections("Optionen").GetValue("RechteckLinie")
            ' Index 0 is the blank entry that Linienarten_G8L_in_Comboboxen_auflisten puts first.
            ' The box starts from it before Combobox_suche_Wert looks for the RechteckLinie value.
            cmbLinienart_SY_31_32.SelectedIndex = 0
            Combobox_suche_Wert(cmbLinienart_SY_31_32, tmp)

            '--- Linienpunkt
            tmp = Ini.Sections("Optionen").GetValue("Linienpunkt")
            ' An absent or blank key leaves the field's current value unchanged.
            If Not tmp Is Nothing AndAlso Not tmp.Trim = String.Empty Then
                '--- bei Linienpunkt können 2 Werte verwendet werden
                If tmp.Split(" "c).Count > 1 Then
                    tmp = tmp.Split(" "c)(0).Trim
                End If
                txtSY81.Value = CDec(tmp)
            End If

            '--- Bogenanfang / Kreis
            tmp = Ini.Sections("Optionen").GetValue("Bogenanfang")
            If Not tmp Is Nothing AndAlso Not tmp.Trim = String.Empty Then
                If tmp.Split(" "c).Count > 1 Then
                    tmp = tmp.Split(" "c)(0).Trim
                End If
                ' Bogenanfang goes to txtSY82, and Bogenende below goes to txtSY83, with the same
                ' first-of-two rule as Linienpunkt.
                txtSY82.Value = CDec(tmp)
            End If

            '--- Bogenende / 1-Punkt-Kreis
            tmp = Ini.Sections("Optionen").GetValue("Bogenende")
            If Not tmp Is Nothing AndAlso Not tmp.Trim = String.Empty Then
                If tmp.Split(" "c).Count > 1 Then
                    tmp = tmp.Split(" "c)(0).Trim
                End If
                txtSY83.Value = CDec(tmp)
            End If

            '--- Rechteck
            tmp = Ini.Sections("Optionen").GetValue("Rechteck")
            If Not tmp Is Nothing AndAlso Not tmp.Trim = String.Empty Then
                If tmp.Split(" "c).Count > 1 Then
                    tmp = tmp.Split(" "c)(0).Trim
                End If
                ' Rechteck goes to txtSY31 and VollKreis to txtSY32. Both share
                ' cmbLinienart_SY_31_32, which was set from RechteckLinie above.
                txtSY31.Value = CDec(tmp)
            End If

            '--- Vollkreis
            tmp = Ini.Sections("Optionen").GetValue("VollKreis")
            If Not tmp Is Nothing AndAlso Not tmp.Trim = String.Empty Then
                If tmp.Split(" "c).Count > 1 Then
                    tmp = tmp.Split(" "c)(0).Trim
                End If
                txtSY32.Value = CDec(tmp)
            End If

            '--- Baum
            tmp = Ini.Sections("Optionen").GetValue("Baum")
            If Not tmp Is Nothing AndAlso Not tmp.Trim = String.Empty Then
                ' Baum separates its values by a comma, not a space. For example, "6,Hecke" sets
                ' txtSY6 to 6, and "Hecke" is read below as the tree line type.
                If tmp.Split(","c).Count > 1 Then
                    tmp = tmp.Split(","c)(0).Trim
                End If
                txtSY6.Value = CDec(tmp)
            End If

            '--- Baumlinienart
            cmbLinienart_SY_6.SelectedIndex = 0
            ' Baum is read a second time for its second field. If it holds a single value such as
            ' "6", the whole string is passed to the search as the line type name.
            Dim baumlinienart As String = Ini.Sections("Optionen").GetValue("Baum")
            If Not baumlinienart Is Nothing AndAlso Not baumlinienart.Trim = String.Empty Then
                If baumlinienart.Split(","c).Count >= 2 Then
                    baumlinienart = baumlinienart.Split(","c)(1).Trim
                End If
                Combobox_suche_Wert(cmbLinienart_SY_6, baumlinienart)
            End If

            Dirty = True

            ' The notice comes after Dirty is set, so the imported rows stay in place even when
            ' some line types are missing.
            If Autograf_Linienzuweisung_unvollstaendig Then
                Messagebox_BringToFront("Zu mindestens einem Linienstartcode konnte die Linienart nicht gefunden werden." & vbNewLine & vbNewLine & _
                                        "Bitte überprüfen Sie, ob die in der G8L-Datei definierten Linienarten zu der soeben importierten Autograf-INI passen.", _
                                        Programmname, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim AUTOgraf-Import (Datei: '" & Importdatei & "')!")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        ' The name stays empty when the dialog is cancelled, and then nothing is exported.
        Dim Exportdatei As String = String.Empty
        Try
            '--- ggfs. Datei auswählen
            Using dlg As New SaveFileDialog
                With dlg
                    .AddExtension = True
                    .AutoUpgradeEnabled = True
                    .CheckFileExists = False
                    .CheckPathExists = True
                    .CreatePrompt = False
                    ' Because AddExtension is on, a name typed without an extension gets ".txt",
                    ' which Exportiere_Datei then treats as a text list.
                    .DefaultExt = ".txt"
                    .DereferenceLinks = True
                    .RestoreDirectory = True
                    .Filter = "Textdatei (*.txt)|*.txt|CSV - Datei (*.csv)|*.csv|GEO8 - XML (*.xml)|*.xml"
                    .FilterIndex = 0
                    .OverwritePrompt = True
                    .ValidateNames = True
                    .Title = "Exportdatei wählen"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Exportdatei = .FileName.Trim
                    End If
                End With
            End Using

            '--- exportieren
            If Not Exportdatei = String.Empty Then
                Exportiere_Datei(Exportdatei)
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Export (Datei: '" & Exportdatei & "')!")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub Exportiere_Datei(ByVal Exportdatei As String)
        Try
            ' The format comes from the last four characters, lowercased: "Liste.CSV" gives
            ' ".csv". Other extensions match no case, and no file is written.
            Dim Extension As String = Exportdatei.Substring(Exportdatei.Length - 4)
            Select Case Extension.ToLower
                Case Is = ".txt", ".csv"
                    '-------------------
                    '--- SY Liste
                    '-------------------
                    Using std As New FileStream(Exportdatei, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
                        ' FileMode.Create empties an existing file. The text list uses the same
                        ' Encoding.Default that the import reads.
                        Using str As New StreamWriter(std, Encoding.Default)
                            For Each Symbolcode As Symbolcode In _Symbolcodes
                                ' Each line is "Wert;Bezeichner", the layout the .txt/.csv import
                                ' splits on semicolons.
                                str.WriteLine(Symbolcode.Wert & ";" & Symbolcode.Bezeichner)
                            Next
                        End Using
                    End Using

                Case Is = ".xml"
                    '-------------------
                    '--- XML
                    '-------------------
                    Using std As New FileStream(Exportdatei, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
                        Using str As New StreamWriter(std, Encoding.UTF8)

                            '--- Header schreiben
                            str.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                            str.WriteLine("<StandardWerte Exklusiv=""nein"">")

                            '--- Symbolcodes schreiben
                            For Each Symbolcode As Symbolcode In _Symbolcodes
                                ' Escape replaces <, >, &, quotes and apostrophes, so any value
                                ' stays inside its attribute. The StandardWerte root holding
                                ' StandardWert elements with Wert and Beschreibung is the shape
                                ' the XML import walks.
                                str.WriteLine("  <StandardWert Wert=""" & System.Security.SecurityElement.Escape(Symbolcode.Wert) & """ Beschreibung=""" & System.Security.SecurityElement.Escape(Symbolcode.Bezeichner) & """ />")
                            Next

                            '--- Footer schreiben
                            str.WriteLine("</StandardWerte>")
                        End Using
                    End Using

            End Select

            '--- Abschluss
            GsMessageBox.Show("Export abgeschlossen!", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Export (Datei: '" & Exportdatei & "')!")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Public Shared Sub PNR_Eingabefeld_verarbeite_Tastendruck(ByVal KeyChar As Char, _
                                                             ByVal Text As String, _
                                                             ByRef Handled As Boolean, _
                                                             Optional ByVal Punkt_erlaubt As Boolean = True, _
                                                             Optional ByVal mehrere_Punkte_erlaubt As Boolean = False)
        ' This shared key filter serves a point number field. Handled is only ever set to True, so
        ' for allowed keys the caller's initial value stands. Keys.D0 to Keys.D9 have the codes of
        ' the characters '0' to '9'.
        Select Case Char.ToLower(KeyChar)
            Case ChrW(Keys.D0), ChrW(Keys.D1), ChrW(Keys.D2), ChrW(Keys.D3), ChrW(Keys.D4), ChrW(Keys.D5), ChrW(Keys.D6), ChrW(Keys.D7), ChrW(Keys.D8), ChrW(Keys.D9)
                ' A digit is refused once two decimal places exist anywhere in the text. For
                ' "12.34", the dot is at 2 and 5-1-2=2, so a further digit is blocked. The caret
                ' position is not considered.
                Dim KommaPos As Integer = Text.IndexOf(".")
                ' A dot at index 0, as in ".12", or no dot at all (-1) sets no limit on digits.
                If KommaPos > 0 Then
                    '--- Punkt ist vorhanden
                    If Text.Length - 1 - KommaPos >= 2 Then
                        '--- zwei Nachkommastellen erlaubt
                        Handled = True
                    End If
                End If

            ' A second minus is refused wherever it would go. Its position is not checked.
            Case "-"c
                If Text.Contains("-") Then
                    Handled = True
                End If

            Case "."c
                ' A dot passes only when dots are allowed, the text is not Nothing, and there is
                ' no dot yet, unless several dots are allowed.
                If Punkt_erlaubt Then
                    If Text IsNot Nothing Then
                        If Text.Contains(".") AndAlso Not mehrere_Punkte_erlaubt Then
                            Handled = True
                        End If
                    Else
                        Handled = True
                    End If
                Else
                    Handled = True
                End If

            Case "/"c
                Handled = True

            ' Backspace passes through. Every other key falls to Case Else and is refused,
            ' including comma, letters and control characters such as Ctrl+V.
            Case ChrW(Keys.Back)

            Case Else
                Handled = True
        End Select
    End Sub

    '---------------------------------------------------------------------------------------

#End Region

#Region " Symbolcode - Farbe "

    '---------------------------------------------------------------------------------------
    Private Sub cmd_Farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cmdDES_Farbe_1.Click, cmdDES_Farbe_2.Click, cmdDES_Farbe_3.Click, cmdDES_Farbe_4.Click, cmdDES_Farbe_5.Click, _
        cmdGST_Farbe_1.Click, cmdGST_Farbe_2.Click, cmdGST_Farbe_3.Click, cmdGST_Farbe_4.Click, cmdGST_Farbe_5.Click
        ' The ten buttons share this handler. Each button's BackColor holds its color, and the
        ' dialog opens preset to it.
        ColorDialog1.Color = DirectCast(sender, Janus.Windows.EditControls.UIButton).BackColor
        If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Dirty is set only when a different color was picked, so confirming the same color
            ' changes nothing.
            If Not DirectCast(sender, Janus.Windows.EditControls.UIButton).BackColor = ColorDialog1.Color Then
                DirectCast(sender, Janus.Windows.EditControls.UIButton).BackColor = ColorDialog1.Color
                Dirty = True
            End If
        End If
    End Sub

    '---------------------------------------------------------------------------------------

#End Region

#Region " Form - Enabled "

    '---------------------------------------------------------------------------------------
    Public Property Form_Enabled() As Boolean
        Get
            Return _Form_Enabled
        End Get
        Set(ByVal value As Boolean)
            ' The value is stored and also enables or disables TabControl2 with all controls on
            ' it.
            _Form_Enabled = value
            TabControl2.Enabled = value
        End Set
    End Property

    '---------------------------------------------------------------------------------------

#End Region

#Region " Handbuch "

    '---------------------------------------------------------------------------------------
    Private Sub cmdHandbuch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHandbuch.Click
        ' The fixed web address is handed to the shell, which opens it with the default handler.
        System.Diagnostics.Process.Start("https://www.vendor.example/cms/downloads/")
    End Sub

    '---------------------------------------------------------------------------------------

#End Region


#Region " Linienarten aus GEO8 (*.G8L) "

    '---------------------------------------------------------------------------------------
    Private Sub Lese_G8L_Linienarten()
        ' The list is cleared first. If the local file is missing, the list stays empty, and the
        ' combo boxes below are still refilled with only their blank entry.
        _Linienarten_G8L.Clear()

        '--- Linienartendatei
        If File.Exists(_lokal_Linienarten_G8L) Then
            Dim xmlDocLinienarten As New XmlDocument
            xmlDocLinienarten.XmlResolver = Nothing
            Try
                ' A load error is swallowed. The document then has no LastChild, and the format
                ' warning below is shown instead of an exception.
                xmlDocLinienarten.Load(_lokal_Linienarten_G8L)
            Catch e As Exception
            End Try
            ' The root is taken as the last child, since the declaration or comments can come
            ' before it. Its name must be "linienarten" in any case.
            If Not xmlDocLinienarten.LastChild Is Nothing AndAlso xmlDocLinienarten.LastChild.Name.ToLower.Trim = "linienarten" Then
                For Each XMLLA As XmlNode In xmlDocLinienarten.LastChild.ChildNodes
                    If XMLLA.Name.Trim.ToLower = "linienart" Then
                        '--- neue Linienart einlesen
                        Dim Linienart As New Linienart_G8L
                        For Each Attribut As XmlAttribute In XMLLA.Attributes
                            Select Case Attribut.Name.ToLower.Trim
                                Case Is = "name"
                                    Linienart.Name = Attribut.Value
                                Case Is = "width"
                                    Try
                                        ' A width that is not an integer falls back to 1.
                                        Linienart.Breite = CInt(Attribut.Value)
                                    Catch ex As Exception
                                        Linienart.Breite = 1
                                    End Try
                                Case Is = "dashstyle"
                                    Linienart.DashStyle = Attribut.Value
                                Case Is = "color"
                                    Try
                                        ' Color is an integer ARGB value; for example, -1 gives
                                        ' opaque white. Any unreadable value falls back to blue.
                                        Linienart.Farbe = Color.FromArgb(CInt(Attribut.Value))
                                    Catch ex As Exception
                                        Linienart.Farbe = Color.Blue
                                    End Try
                                Case Is = "ebene"
                                    Linienart.Ebene = Attribut.Value
                                Case Is = "norbetia"
                                    ' CBool accepts True/False or numeric text. Other text throws,
                                    ' and nothing in this method catches it.
                                    Linienart.NorbeTia_sichtbar = CBool(Attribut.Value)
                            End Select
                        Next
                        ' Only types with a non-blank name and NorbeTia_sichtbar set are kept;
                        ' all others are left out of every combo box.
                        If (Not Linienart.Name.Trim = String.Empty) AndAlso Linienart.NorbeTia_sichtbar Then
                            '--- Linienart, die in NorbeTia angezeigt weren soll, hinzufügen
                            _Linienarten_G8L.Add(Linienart)
                        End If
                    End If
                Next

            Else
                Messagebox_BringToFront("Das Format der G8L - Linienartendatei konnte nicht erkannt werden!" & vbNewLine & _
                                        "Linienarten werden nicht eingelesen.", "Warnung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End If

        '--- Comboboxen auflisten
        Linienarten_G8L_in_Comboboxen_auflisten(cmbLinienart_Standard)
        ' Refilling the boxes sets each back to its blank entry, so earlier selections there are
        ' lost until restored.
        Linienarten_G8L_in_Comboboxen_auflisten(cmbLinienart_SY_31_32)
        Linienarten_G8L_in_Comboboxen_auflisten(cmbLinienart_SY_6)

        '--- Linienart - Combobox im Datagrid auflisten
        cLinienart.Items.Clear()
        ' The empty string comes first so that a grid cell with no line type still matches a list
        ' item. Names follow in file order.
        cLinienart.Items.Add(String.Empty)
        For Each L As Linienart_G8L In _Linienarten_G8L
            cLinienart.Items.Add(L.Name)
        Next
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub Linienarten_G8L_in_Comboboxen_auflisten(ByVal cmb As Janus.Windows.EditControls.UIComboBox)
        ' The box gets a new blank Linienart_G8L at index 0, then the same objects held in
        ' _Linienarten_G8L, and index 0 is selected.
        cmb.Items.Clear()

        '--- leere Linienart 
        Dim L As New Linienart_G8L
        cmb.Items.Add(L)

        '--- Linienarten hinzufügen
        For Each L In _Linienarten_G8L
            cmb.Items.Add(L)
        Next
        cmb.SelectedIndex = 0
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub cmdLinienarten_G8L_importieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLinienarten_G8L_importieren.Click
        Dim Importdatei As String = String.Empty
        Try
            '--- ggfs. Datei auswählen
            Using dlg As New OpenFileDialog
                Import_OpenFileDialog_initialisieren(dlg)
                With dlg
                    .DefaultExt = ".G8L"
                    .Filter = "GEO8-Liniendatei (*.G8L)|*.G8L|alle Dateien (*.*)|*.*"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Importdatei = .FileName.Trim
                    End If
                End With
            End Using

            '--- evtl. importieren
            If Not Importdatei = String.Empty Then
                '--- Meldungstext
                Dim ZusätzlicHinweis As String = String.Empty

                '--- Hinweis, wenn bereits Zuordnungen im DataGrid_AUTOgraf stehen
                If DataGridView_AUTOgraf.Rows.Count > 0 Then
                    ZusätzlicHinweis = vbNewLine & vbNewLine & _
                                       "Hinweis:" & vbNewLine & vbNewLine & _
                                       "Die aktuell zugeordneten AUTOgraf - Linienarten werden hierbei zurückgesetzt." & vbNewLine & _
                                       "Bitte weisen Sie diese im Anschluss erneut zu bzw. importieren die zugehörige Autograf.ini aus GEO8."
                End If

                '--- importieren
                If GsMessageBox.Show("Linienarten aus Datei '" & Importdatei & "' importieren?" & ZusätzlicHinweis, Programmname, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                    '--- G8L lokal übernehmen, wenn neue G8L
                    '--- beim Wechsel zwischen NorbeTia Sync/Pro und Caching muss die G8L immer vorhanden sein
                    If Not Importdatei = _lokal_Linienarten_G8L Then
                        File.Copy(Importdatei, _lokal_Linienarten_G8L, True)
                    End If

                    '--- aktuelle Zuordnung löschen, wenn bereits Zuordnungen stehen
                    For Each rowD As DataGridViewRow In DataGridView_AUTOgraf.Rows
                        rowD.Cells(1).Value = String.Empty
                    Next

                    '--- Linienarten (neu) einlesen
                    Lese_G8L_Linienarten()
                    Dirty = True
                End If
            End If


        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Import der GEO8 - Linienarten (Datei: '" & Importdatei & "')!")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Function LinienartenVorschau(ByVal Linienart As String) As Bitmap
        '--- Linienart suchen
        Dim L_Source As Linienart_G8L = Nothing
        ' The match is exact and case-sensitive, and the first line type with that name is used.
        For Each L As Linienart_G8L In _Linienarten_G8L
            If L.Name = Linienart Then
                L_Source = L
                Exit For
            End If
        Next

        '--- Vorschau zeichnen
        Dim img As New Bitmap(120, 10)
        Try
            Using g As Graphics = Graphics.FromImage(img)
                g.Clear(Color.Transparent)

                '--- wenn Linienart gefunden Linie zweichnen
                If Not L_Source Is Nothing AndAlso Not L_Source.Name = String.Empty Then
                    Using _pen As New Pen(L_Source.Farbe, L_Source.Breite)
                        ' A DashStyle of "0" draws a solid line, and any other value draws a
                        ' dashed one.
                        If Not L_Source.DashStyle = "0" Then
                            '--- gestrichelte Linie
                            _pen.DashStyle = DashStyle.Dash
                        End If
                        '--- Linie zeichnen
                        g.DrawLine(_pen, New Point(0, CInt(img.Height / 2 - _pen.Width / 2)), New Point(img.Width, CInt(img.Height / 2 - _pen.Width / 2)))
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' After an error the bitmap is still returned, holding whatever was drawn so far.
            Fehlermeldung(ex, "Fehler beim Zeichnen der Linienvorschau!")
        End Try

        '--- Bitmap zurückgeben
        Return img
    End Function

    '---------------------------------------------------------------------------------------

#End Region


#Region " Ermittlung der Lizenz auf dem mobilen Gerät "

    '---------------------------------------------------------------------------------------
    Private Function Hole_Büronamen_aus_Device_Lizenzdatei(ByVal Pfad As String) As String
        ' An empty string stands for no license found or a failed load.
        Dim GEOINT_Lizenz As Lizenz = Hole_GEOINT_Lizenz_vom_Gerät(Pfad)
        If Not GEOINT_Lizenz Is Nothing Then
            Return GEOINT_Lizenz.Büroname
        Else
            Return String.Empty
        End If
    End Function

    '---------------------------------------------------------------------------------------
    Private Function Hole_GEOINT_Lizenz_vom_Gerät(ByVal Pfad As String) As Lizenz
        '--- Rückgabewerte initialisieren
        Dim GEOINT_Lizenz As Lizenz = Nothing

        '--- Lizenz suchen
        Try
            ' The search covers only the application directory, and the first *.gslic file
            ' returned is used.
            Dim Dateien() As String = Directory.GetFiles(My.Application.Info.DirectoryPath, "*.gslic")
            If Dateien.Count > 0 Then
                Dim Ziffernblattlizenz_Device As String = Dateien(0)

                '--- Lizenz temporär kopieren
                Dim tempLizdatei As String = IO.Path.GetTempFileName
                File.Copy(Ziffernblattlizenz_Device, tempLizdatei, True)

                '--- Lizenz laden
                GEOINT_Lizenz = Lizenz.Laden(tempLizdatei)

                '--- temporäre Lizenz löschen
                File.Delete(tempLizdatei)
            End If

        Catch ex As Exception
            ' Any failure returns Nothing. The break happens only when a debugger is attached.
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try

        '--- zurückgeben
        Return GEOINT_Lizenz
    End Function

    '---------------------------------------------------------------------------------------

#End Region

End Class
