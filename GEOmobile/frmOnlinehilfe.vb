''' <summary>
''' Builds a two-level tree of help topics from the RTF files in the help folder and shows the file
''' behind the selected topic. Each file name is split at its last underscore into a bold group node
''' and a child topic node, and the child's Tag holds the file name. Only tagged nodes can be
''' opened. The display button, a double-click and Enter all route through cmdAnzeigen_Click, while
''' Escape, the F10 mapping and the close button all close the form. The tree is filled during Load,
''' after scaling and key setup.
''' </summary>
Public Class frmOnlinehilfe

    Private ImageList1 As New ImageList

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If ist_Hochformat_Bildschirm() Then
            ' On portrait screens the tree grows 80 taller and the buttons move down by the same
            ' 80, so they stay below it.
            TreeView1.Width = 240
            TreeView1.Height += 80
            cmdSchließen.Left -= 80
            cmdSchließen.Top += 80
            cmdAnzeigen.Top += 80
            cmdAnzeigen.Width = 114
            cmdAnzeigen.Text = "Hilfe anzeigen"
        End If
        Dim Optionen As String = String.Empty
        If ist_Hochformat_Bildschirm() Then
            Optionen = "<F1>"
        Else
            Optionen = "<F1> bzw. <HOME>"
        End If
        Item2.Text += Optionen
        ' Both sides use the X factor, so the icons stay square.
        Me.ImageList1.ImageSize = New Size(CInt(16 * Skalierungsfaktor_X), CInt(16 * Skalierungsfaktor_X))
        TreeView1.ImageList = ImageList1
    End Sub

    Private Sub frmMesswerte_Editieren_Fehlerlog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        Item1.Label = "NorbeTia Hilfe"
        Dateien_auflisten()
        Cursor_Default()
    End Sub

    Private Sub Dateien_auflisten()
        Dim Beteiligte As New List(Of TreeNode)
        ' Only the top level of the folder is searched, and topics follow the order GetFiles
        ' returns.
        Dim dateistrings() As String = System.IO.Directory.GetFiles(HilfetextePfad, "*.rtf")
        For Each datei In dateistrings
            Dim DateinameMitErweiterung As String = System.IO.Path.GetFileName(datei)
            Dim DateiName As String = System.IO.Path.GetFileNameWithoutExtension(datei)
            Dim Gruppe As String = ""
            If DateiName.Contains("_") Then
                ' For "Mess_werte_Import" the group is "Mess werte" and the topic is "Import".
                ' Replace keeps the length unchanged, so the next line's offset still matches the
                ' original name.
                Gruppe = DateiName.Substring(0, DateiName.LastIndexOf("_")).Replace("_", " ")
                DateiName = DateiName.Substring(Gruppe.Length + 1)
            Else
                ' A name without an underscore becomes both the group and its single topic.
                Gruppe = DateiName
            End If

            Dim GruppenTreeNode As TreeNode = Nothing
            ' Groups are matched by text with a linear search, so files sharing a prefix land
            ' under one node.
            For Each TN As TreeNode In Beteiligte
                If TN.Text = Gruppe Then
                    GruppenTreeNode = TN
                    Exit For
                End If
            Next
            If GruppenTreeNode Is Nothing Then
                GruppenTreeNode = New TreeNode(Gruppe)
                ' Group nodes never get a Tag. The Enter handler and cmdAnzeigen_Click use that to
                ' tell them apart from topics.
                GruppenTreeNode.NodeFont = New Font(Me.TreeView1.Font.FontFamily.Name, Me.TreeView1.Font.Size, FontStyle.Bold)
                Beteiligte.Add(GruppenTreeNode)
            End If

            Dim DateiTreeNode As New TreeNode(DateiName)
            DateiTreeNode.Tag = DateinameMitErweiterung
            GruppenTreeNode.Nodes.Add(DateiTreeNode)

        Next
        ' BeginUpdate stops the tree from repainting after each added node.
        TreeView1.BeginUpdate()
        For Each tn As TreeNode In Beteiligte
            TreeView1.Nodes.Add(tn)
        Next
        TreeView1.EndUpdate()
        TreeView1.Focus()
        If TreeView1.Nodes.Count > 0 Then
            ' The first node is always a group, so AfterSelect leaves the display button disabled.
            TreeView1.SelectedNode = TreeView1.Nodes(0)
        End If
    End Sub

    Private Sub frmOnlinehilfe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' A key that Bereinige_Keycode maps to Tab, other than Tab itself, is re-sent as a real
        ' Tab with Shift kept. The early exit keeps it from matching any later key.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            Exit Sub
        End If
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdSchließen.Visible AndAlso cmdSchließen.Enabled Then cmdSchließen_Click(cmdSchließen, New System.EventArgs)
        ElseIf e.KeyCode = Keys.End Then
            e.Handled = True
            cmdSchließen.Focus()
        End If


    End Sub

    Private Sub frmMesswerte_Editieren_Fehlerlog_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then cmdSchließen_Click(cmdSchließen, New System.EventArgs)
        ' Enter on a group toggles expansion, and Enter on a topic opens it.
        If e.KeyChar = ChrW(Keys.Enter) AndAlso TreeView1.Focused AndAlso TreeView1.SelectedNode IsNot Nothing Then
            If TreeView1.SelectedNode.Tag Is Nothing Then
                If TreeView1.SelectedNode.IsExpanded Then
                    TreeView1.SelectedNode.Collapse()
                Else
                    TreeView1.SelectedNode.Expand()
                End If
            Else
                cmdAnzeigen_Click(cmdAnzeigen, New System.EventArgs)
            End If
        End If
    End Sub

    Private Sub cmdSchließen_Click(sender As System.Object, e As System.EventArgs) Handles cmdSchließen.Click
        Me.Close()
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        cmdAnzeigen_Click(cmdAnzeigen, New System.EventArgs)
    End Sub

    Private Sub cmdAnzeigen_Click(sender As Object, e As EventArgs) Handles cmdAnzeigen.Click
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Tag IsNot Nothing Then
            RTF_anzeigen(CStr(TreeView1.SelectedNode.Tag), Me, Nothing)
        Else
            ' A beep signals that a group or nothing is selected, for example after
            ' double-clicking a group.
            Beep()
        End If
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Only nodes with a parent, meaning topic nodes, enable the button.
        cmdAnzeigen.Enabled = TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Parent IsNot Nothing
    End Sub
End Class
