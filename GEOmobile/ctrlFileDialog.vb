''' <summary>
''' Control zum Ermitteln des Verzeichnisses und Dateinames beim Speichern/Laden
''' </summary>
''' <remarks>Control zum Ermitteln des Verzeichnisses und Dateinames beim Speichern/Laden</remarks>
Public Class ctrlFileDialog
#Region "Felder"
    Private _StartPfad As String = ""
    Private _DateiFilter As String = ""
    ''' <summary>
    ''' Alternating display texts and patterns from the filter string, split at "|": even indices go
    ''' into the combo box and odd indices are used as file patterns.
    ''' </summary>
    Private _DateiFilter_gesplittet() As String
    ''' <summary>
    ''' Set only by Liste_Verzeichnisse; when True, pressing Enter on the root node rebuilds the
    ''' tree with every drive (see Tree_Verzeichnisse_KeyPress).
    ''' </summary>
    Private _Verzeichnisliste_eingeschränkt As Boolean = False
    ''' <summary>
    ''' Stays empty until OK succeeds, so an empty value after the dialog ends means it was
    ''' cancelled.
    ''' </summary>
    Private _Gewählter_Dateiname As String = ""
    ''' <summary>
    ''' Both OK and Abbrechen set this flag; it only marks the dialog as finished, and
    ''' Gewählter_Dateiname tells the two apart.
    ''' </summary>
    Private _ist_abgebrochen As Boolean

    ''' <summary>
    ''' Placeholder text for not-yet-loaded child folders; the tick suffix makes a clash with a real
    ''' folder name unlikely, and being Shared it is computed once per process.
    ''' </summary>
    Private Shared _TEMP_Node_Verzeichnisse_vorhanden As String = "TEMP_GM_" & Now.Ticks
#End Region
#Region "Initialisierung"
    Public Sub Init_Speichern()
        ' When saving, the user may type a new name instead of picking an existing file.
        txtDateiname.ReadOnly = False
    End Sub

    Public Sub Init_Öffnen()
        ' When opening, the name can only come from selecting an entry in Tree_Dateien.
        txtDateiname.ReadOnly = True
    End Sub

    Public ReadOnly Property Gewählter_Dateiname As String
        Get
            ' Appends an extension taken from the filter text when the name has none, but only if
            ' the display text has a space at position 3. For example, "csv Dateien (*.csv)" turns
            ' "Messung" into "Messung.csv", while "alle Dateien (*.*)" has "e" there and leaves
            ' the name unchanged.
            Dim RET As String = _Gewählter_Dateiname
            'Bugfix - zuweisen von Filterext falls keine Dateiext angeben
            If RET <> String.Empty Then
                If IO.Path.GetExtension(RET) = String.Empty Then
                    'generell bei null abfragen
                    If cmbFilter.SelectedItem IsNot Nothing Then
                        If cmbFilter.SelectedItem.ToString.Length > 4 Then
                            If cmbFilter.SelectedItem.ToString.Substring(3, 1) = " " Then
                                ' The first three characters are trimmed and lowercased, so a
                                ' two-letter prefix such as "db " yields ".db".
                                RET = RET & "." & cmbFilter.SelectedItem.ToString.Substring(0, 3).Trim.ToLower
                            End If
                        End If
                    End If
                End If
            End If
            Return RET
        End Get
    End Property

    Public Property ist_Abgebrochen As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(value As Boolean)
            _ist_abgebrochen = value
        End Set
    End Property

#End Region
#Region "Interaktive Controls"
    Private Sub cmdAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        ' No file name is stored here, so Gewählter_Dateiname stays empty.
        _ist_abgebrochen = True
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' Only the device root node gets ImageIndex 3, in both tree-building paths, so this
        ' rejects confirming with the root selected.
        If Tree_Verzeichnisse.SelectedNode.ImageIndex = 3 Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte ein Verzeichnis auswählen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If
        ' Directory tags end with a backslash or are drive roots, so Combine joins them with the
        ' typed name without doubling separators.
        _Gewählter_Dateiname = IO.Path.Combine(Tree_Verzeichnisse.SelectedNode.Tag, txtDateiname.Text)
        ' Marks the dialog as finished; the caller reads Gewählter_Dateiname to detect a real
        ' selection.
        _ist_abgebrochen = True
    End Sub
#End Region
#Region "Methoden"
    ''' <summary>
    ''' Returns drive roots for an empty or "\" parent, otherwise the full paths of its visible
    ''' subfolders. Any exception ends the listing silently and returns whatever was collected up to
    ''' that point.
    ''' </summary>
    Private Shared Function lese_Verzeichnisse(ByVal Parentpfad As String) As String()
        Dim listVerz As New List(Of String)
        Try
            'Laufwerke ermitteln
            If (String.IsNullOrEmpty(Parentpfad) OrElse Parentpfad = "\") Then
                ' Removable drives are listed only when ready, fixed drives always, and every
                ' other drive type is skipped.
                For Each objDriveInfo As IO.DriveInfo In My.Computer.FileSystem.Drives
                    Select Case objDriveInfo.DriveType
                        Case IO.DriveType.Removable
                            If objDriveInfo.IsReady Then
                                listVerz.Add(objDriveInfo.RootDirectory.ToString)
                            End If
                        Case IO.DriveType.Fixed
                            'lohnt nicht, denn ohne Dateien, in denen der User etwas speichern kann, zeigt das Laufwerk eh nichts an
                            listVerz.Add(objDriveInfo.RootDirectory.ToString)
                        Case Else

                    End Select
                Next
            Else
                Dim di As New IO.DirectoryInfo(Parentpfad)
                ' Only direct children are enumerated; deeper levels are loaded lazily on expand.
                For Each diSubDir As IO.DirectoryInfo In di.EnumerateDirectories("*.*", IO.SearchOption.TopDirectoryOnly)
                    'Versteckte und System-Verzeichnisse nicht anzeigen
                    If (diSubDir.Attributes And IO.FileAttributes.Hidden) = 0 AndAlso
                        (diSubDir.Attributes And IO.FileAttributes.System) = 0 Then
                        listVerz.Add(diSubDir.FullName)
                    End If
                Next
            End If
        Catch ex As Exception
            'z.B. bei ACCESS_DENIED einen Fehler verschlucken, denn wenn keine Verzeichnisse da sind, wird auch kein Laufwerk angezeigt
        End Try
        ' An empty array makes Liste_Verzeichnisse2 add no nodes at all for this parent.
        Return listVerz.ToArray
    End Function

    Private Shared Function lese_Dateien(Verzeichnis As String, Optional Filter As String = "*.*") As String()
        ' Exceptions from GetFiles are not caught here; Liste_Dateien reports them.
        Return IO.Directory.GetFiles(Verzeichnis, Filter)
    End Function

    ''' <summary>
    ''' Rebuilds the folder tree from scratch and then walks it along _StartPfad, expanding and
    ''' selecting each matching segment. The control is disabled while this runs, and DoEvents lets
    ''' the UI repaint.
    ''' </summary>
    Public Sub Liste_Verzeichnisse()
        Cursor_Waitcursor()
        Me.Enabled = False
        Tree_Verzeichnisse.BeginUpdate()
        Tree_Verzeichnisse.Nodes.Clear()
        Application.DoEvents()
        Try
            'eingeschränkt nach Viva-Alrinor-Verzeichnissen suchen?
            If IO.Directory.Exists(_StartPfad) AndAlso _StartPfad.ToLower.StartsWith("alrinor geosystems") AndAlso _StartPfad.ToLower.Contains("dbx") Then
                _Verzeichnisliste_eingeschränkt = True

                'root-node erzeugen
                Dim treeRoot As New TreeNode("\")
                treeRoot.Tag = "\"
                Dim Geräteinfo As String = Softlock.Geräteinformationen.GetDevice_Name()
                If Geräteinfo <> "" Then
                    treeRoot.Text = Geräteinfo.ToUpper
                End If
                treeRoot.ImageIndex = 3

                'Leaf "Alrinor Geosystems" einfügen
                Dim treeLHz As New TreeNode("Alrinor Geosystems")
                treeLHz.Tag = "\Alrinor Geosystems\"

                Dim treeSW As New TreeNode("SmartWorx Viva")
                treeSW.Tag = "\Alrinor Geosystems\SmartWorx Viva\"

                Dim treeDBX As New TreeNode("DBX")
                treeDBX.Tag = "\Alrinor Geosystems\SmartWorx Viva\DBX\"

                ' Fills the last node before the nodes are linked together; its children get lazy
                ' placeholders because the parent passed is not "\".
                Liste_Verzeichnisse2(treeDBX.Tag, treeDBX)
                treeSW.Nodes.Add(treeDBX)
                treeLHz.Nodes.Add(treeSW)
                treeRoot.Nodes.Add(treeLHz)
                Tree_Verzeichnisse.Nodes.Add(treeRoot)
                Tree_Verzeichnisse.Nodes(0).Expand()
            Else
                _Verzeichnisliste_eingeschränkt = False
                'Baum erzeugen
                Using f As New ctrlBitteWarten
                    f.Starten(Me.Parent, Nothing, "Bitte warten", "ermittle Laufwerke & Verzeichnisse...", True, False)
                    'Laufwerke ermitteln
                    Liste_Verzeichnisse2()
                    f.Stoppen()
                End Using
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Ermitteln der Verzeichnisse!")
        End Try
        ' Outside the Try, so the tree is always unlocked even after an error.
        Tree_Verzeichnisse.EndUpdate()
        Try
            If _StartPfad <> "" AndAlso Tree_Verzeichnisse.Nodes.Count > 0 Then
                If _StartPfad.StartsWith("\") Then
                    _StartPfad = _StartPfad.Substring(1)
                End If

                ' For example, "C:\Daten\Projekte" splits into "C:", "Daten", "Projekte", and the
                ' next line turns the first part into "C:\" to match drive node texts.
                Dim LW_Pfad_Abschnitte As String() = _StartPfad.Split("\")
                LW_Pfad_Abschnitte(0) &= "\"

                ' Only the children of the root node are searched for the first segment, and the
                ' comparison ignores case.
                For I As Integer = 0 To Tree_Verzeichnisse.Nodes(0).Nodes.Count - 1
                    If Tree_Verzeichnisse.Nodes(0).Nodes(I).Text.ToLower = LW_Pfad_Abschnitte(0).ToLower Then
                        Dim treeChild As TreeNode = Tree_Verzeichnisse.Nodes(0).Nodes(I)

                        ' Each pass expands and selects the current node, which triggers lazy
                        ' loading through BeforeExpand before the next segment is searched. In the
                        ' example, the loop selects C:\, then Daten, then Projekte, and stops when
                        ' J reaches the segment count of 3.
                        For J As Integer = 1 To LW_Pfad_Abschnitte.Length
                            treeChild.Expand()
                            Tree_Verzeichnisse.SelectedNode = treeChild
                            If J = LW_Pfad_Abschnitte.Length Then Exit For

                            Dim TextGefunden As Boolean = False
                            For K As Integer = 0 To treeChild.Nodes.Count - 1
                                If treeChild.Nodes(K).Text.ToLower = LW_Pfad_Abschnitte(J).ToLower Then
                                    treeChild = treeChild.Nodes(K)
                                    TextGefunden = True
                                    Exit For
                                End If
                            Next

                            ' A missing segment leaves the deepest matched folder selected.
                            If Not TextGefunden Then Exit For
                        Next

                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        ' Navigation errors are ignored above, so the tree still shows whatever was selected up to
        ' that point.
        Me.Enabled = True
        Cursor_Default()
        PerformClick(Me)
        Tree_Verzeichnisse.Focus()
    End Sub

    ''' <summary>
    ''' With the default "\" it lists drives and loads each drive's first level; for any other
    ''' folder it adds its children, each with a placeholder when it has subfolders.
    ''' </summary>
    Private Sub Liste_Verzeichnisse2(Optional ByVal Parentverzeichnis As String = "\", Optional ByVal Parentnode As TreeNode = Nothing)
        If IO.Directory.Exists(Parentverzeichnis) Then
            Dim ArraySubDirs As String() = lese_Verzeichnisse(Parentverzeichnis)

            If ArraySubDirs.Length > 0 Then
                Array.Sort(ArraySubDirs)
                Dim ArrayNodes(ArraySubDirs.Length - 1) As TreeNode

                For I As Integer = 0 To ArraySubDirs.Length - 1
                    Dim treeSubDir As TreeNode = Nothing
                    'root-Node erstellen -> \
                    If String.IsNullOrEmpty(Parentverzeichnis) OrElse Parentverzeichnis = "\" Then
                        treeSubDir = New TreeNode(ArraySubDirs(I))
                        treeSubDir.Tag = ArraySubDirs(I)
                        treeSubDir.ImageIndex = 4
                        Try
                            Liste_Verzeichnisse2(ArraySubDirs(I), treeSubDir)
                        Catch
                        End Try
                    Else
                        ' The parent's full path, including its trailing backslash, is cut off, so
                        ' "C:\Daten\X" under parent "C:\Daten\" shows as "X". For a drive root
                        ' such as "C:\", the same cut works because the root already ends with a
                        ' backslash.
                        treeSubDir = New TreeNode(ArraySubDirs(I).Substring(Parentverzeichnis.Length))
                        ' The trailing backslash keeps the Substring offset right when this node
                        ' is itself expanded later.
                        treeSubDir.Tag = ArraySubDirs(I) & "\"
                        Try
                            ' Only the existence of subfolders is checked here, so the node shows
                            ' an expander without the cost of listing the whole subtree.
                            If (IO.Directory.GetDirectories(treeSubDir.Tag).Any) Then
                                treeSubDir.Nodes.Add(_TEMP_Node_Verzeichnisse_vorhanden)
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                    ArrayNodes(I) = treeSubDir

                    Application.DoEvents()
                Next

                ' Only the initial drive listing passes no parent node; it creates the root node,
                ' with the device name as text when one is available.
                If Parentnode Is Nothing Then
                    'Standard-Parentnode \ anhängen
                    Dim treeDrives As New TreeNode("\")
                    treeDrives.Tag = "\"
                    Dim Geräteinfo As String = Softlock.Geräteinformationen.GetDevice_Name()
                    If Geräteinfo <> "" Then
                        treeDrives.Text = Geräteinfo.ToUpper
                    End If
                    treeDrives.Nodes.AddRange(ArrayNodes)
                    treeDrives.ImageIndex = 3
                    Tree_Verzeichnisse.Nodes.Add(treeDrives)
                    Tree_Verzeichnisse.Nodes(0).Expand()
                Else
                    'alle Verzeichnisse anhängen
                    Parentnode.Nodes.AddRange(ArrayNodes)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the placeholder with real children on the first expansion; the root node is skipped
    ''' because its children are always loaded.
    ''' </summary>
    Private Sub Tree_Verzeichnisse_BeforeExpand(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles Tree_Verzeichnisse.BeforeExpand
        If e.Node.Parent IsNot Nothing Then
            If e.Node.FirstNode.Text = _TEMP_Node_Verzeichnisse_vorhanden Then
                ' The placeholder is removed first so that a failed load leaves an empty node
                ' rather than the placeholder.
                e.Node.Nodes.RemoveAt(0)
                Try
                    Liste_Verzeichnisse2(e.Node.Tag, e.Node)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the bare names of files matching the pattern; the directory prefix is cut off by
    ''' length, which relies on Verzeichnis ending with a backslash as the node tags do.
    ''' </summary>
    Private Sub Liste_Dateien(ByVal Verzeichnis As String, Optional ByVal Filter As String = "*.*")
        Cursor_Waitcursor()

        Try
            Tree_Dateien.BeginUpdate()
            Tree_Dateien.Nodes.Clear()

            Dim ArraySubFiles As String() = lese_Dateien(Verzeichnis, Filter)
            If ArraySubFiles.Length > 0 Then
                Array.Sort(ArraySubFiles)
                Dim ArrayNodes(ArraySubFiles.Length - 1) As TreeNode

                For I As Integer = 0 To ArraySubFiles.Length - 1
                    ArrayNodes(I) = New TreeNode(ArraySubFiles(I).Substring(Verzeichnis.Length))
                Next

                Tree_Dateien.Nodes.AddRange(ArrayNodes)
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Ermittlung der Dateien im Verzeichnis '" & Verzeichnis & "'!")
        End Try
        ' Runs after the Catch, so the list is unlocked even when GetFiles fails.
        Tree_Dateien.EndUpdate()
        Cursor_Default()
    End Sub

    ''' <summary>
    ''' Adjusts the layout for portrait screens, stores the start path, and splits the filter string
    ''' into display texts and patterns. Liste_Verzeichnisse must be called separately to fill the
    ''' tree.
    ''' </summary>
    Public Sub New(Optional ByVal StartPfad As String = "", Optional ByVal DateiFilter As String = "", Optional ByVal Verzeichnis_wählbar As Boolean = True)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'ImageLists setzen
        Tree_Verzeichnisse.ImageList = ImageList32
        Tree_Dateien.ImageList = ImageList32

        'GM-spezifische Vergrößerung, wenn Höhe < Breite (Hochformat)
        If ist_Hochformat_Bildschirm() Then
            ' In portrait mode the controls are narrowed and moved left by fixed offsets: 80 for
            ' the combo box, text box and buttons, and 40 for the trees.
            Me.Size = New Size(240, 220)
            With cmbFilter
                .Width = .Width - 80
            End With
            With txtDateiname
                .Width = .Width - 80
            End With
            cmdOK.Location = New Point(cmdOK.Location.X - 80, cmdOK.Location.Y)
            cmdAbbrechen.Location = New Point(cmdAbbrechen.Location.X - 80, cmdAbbrechen.Location.Y)
            Me.Tree_Verzeichnisse.Size = New Size(Me.Tree_Verzeichnisse.Width - 40, Me.Tree_Verzeichnisse.Height)
            Me.Tree_Dateien.Size = New Size(Me.Tree_Dateien.Width - 40, Me.Tree_Dateien.Height)
            Me.Tree_Dateien.Location = New Point(Me.Tree_Dateien.Location.X - 40, Me.Tree_Dateien.Location.Y)
        End If

        Skalieren(Me, 0.0, 0.0)

        _StartPfad = StartPfad
        _DateiFilter = DateiFilter
        If _DateiFilter = "" Then
            _DateiFilter = "alle Dateien (*.*)|*.*"
        End If
        ' For example, the default "alle Dateien (*.*)|*.*" splits into one display text and one
        ' pattern.
        _DateiFilter_gesplittet = _DateiFilter.Split("|")

        'Combobox füllen
        Tree_Verzeichnisse.Enabled = Verzeichnis_wählbar
        cmbFilter.Items.Clear()

        ' Only even-indexed parts, the display texts, go into the combo box.
        Dim istAnzeigeValue As Boolean = True
        For I As Integer = 0 To _DateiFilter_gesplittet.Length - 1
            If istAnzeigeValue Then
                cmbFilter.Items.Add(_DateiFilter_gesplittet(I))
            End If
            istAnzeigeValue = Not istAnzeigeValue
        Next

        ' This fires SelectedIndexChanged, which exits early because no folder node is selected
        ' yet.
        cmbFilter.SelectedIndex = 0
        ' DropDownList prevents typing, so SelectedIndex always points at a listed filter.
        cmbFilter.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Private Sub Tree_Verzeichnisse_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles Tree_Verzeichnisse.AfterSelect
        ' Each newly selected folder immediately lists its files with the current pattern.
        Liste_Dateien(e.Node.Tag, Dateifilter_anhand_Combobox())
    End Sub

    ''' <summary>
    ''' Collects the odd-indexed parts, which are the patterns, and returns the one at the combo
    ''' box's index. A missing pattern throws, and the Catch falls back to "*.*".
    ''' </summary>
    Private Function Dateifilter_anhand_Combobox() As String
        Try
            Dim AnzeigeTexte As New List(Of String)
            Dim istAnzeigeValue As Boolean = False
            For I As Integer = 0 To _DateiFilter_gesplittet.Length - 1
                If istAnzeigeValue Then
                    AnzeigeTexte.Add(_DateiFilter_gesplittet(I))
                End If
                istAnzeigeValue = Not istAnzeigeValue
            Next
            Return AnzeigeTexte(cmbFilter.SelectedIndex)
        Catch ex As Exception
            Return "*.*"
        End Try
    End Function

    Private Sub Tree_Dateien_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles Tree_Dateien.AfterSelect
        ' Copies the picked file name into the text box, which in turn enables OK through
        ' TextChanged.
        txtDateiname.Text = Tree_Dateien.SelectedNode.Text
    End Sub

    Private Sub cmbFilter_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFilter.SelectedIndexChanged
        ' Guards the call at construction time, when the combo index is set before any folder is
        ' selected.
        If Tree_Verzeichnisse.SelectedNode Is Nothing Then Exit Sub
        Liste_Dateien(Tree_Verzeichnisse.SelectedNode.Tag, Dateifilter_anhand_Combobox())
    End Sub

    Private Sub txtDateiname_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDateiname.TextChanged
        ' OK is enabled only for a name that is not blank.
        cmdOK.Enabled = (Not txtDateiname.Text.Trim = "")
    End Sub

    Private Sub Tree_Dateien_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Tree_Dateien.KeyPress, txtDateiname.KeyPress
        ' Enter in the file list or the name box acts like OK, but only when OK is enabled.
        If e.KeyChar = Chr(Keys.Enter) Then
            If cmdOK.Enabled Then

                cmdOK_Click(cmdOK, New System.EventArgs)
            End If
        End If
    End Sub

    Private Sub Tree_Verzeichnisse_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Tree_Verzeichnisse.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' In restricted mode, Enter on the root node switches to the full drive tree.
            If _Verzeichnisliste_eingeschränkt Then
                If Tree_Verzeichnisse.SelectedNode IsNot Nothing AndAlso Tree_Verzeichnisse.SelectedNode.Parent Is Nothing Then
                    'alle Verzeichnisse listen
                    AlleVerzeichnisseListen()
                End If
            End If
        End If
    End Sub

    Private Sub AlleVerzeichnisseListen()
        Using f As New ctrlBitteWarten
            f.Starten(Me.Parent, Nothing, "Bitte warten...", "lese Verzeichnisse", True, False)
            ' With "\" as start path the restricted condition fails, so Liste_Verzeichnisse builds
            ' the full drive tree.
            _StartPfad = "\"
            Liste_Verzeichnisse()

            f.Stoppen()
        End Using
    End Sub
#End Region

    Private Sub ctrlFileDialog_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView_MideVo1.KeyDown, txtDateiname.KeyDown, cmdOK.KeyDown, cmdAbbrechen.KeyDown, Tree_Verzeichnisse.KeyDown, Tree_Dateien.KeyDown, cmbFilter.KeyDown
        ' A key that the keyboard mapping treats as Tab, other than the real Tab key, is
        ' suppressed and re-sent as Tab, or as Shift+Tab when Shift is held. Excluding Keys.Tab
        ' keeps the re-sent key from being caught again.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift = True, "+", "") & "{TAB}")  'Shift(+)-Tab nach vorheriges Control / Tab nach nächsten Control
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            ' F10 confirms like OK, but only when OK is enabled.
            e.Handled = True
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New System.EventArgs())
            End If
        End If
    End Sub
End Class
