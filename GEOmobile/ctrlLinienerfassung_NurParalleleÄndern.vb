''' <summary>
''' The small "Parallele ändern" dialog of the line capture (frmLinienerfassung.NurParalleleÄndern_Dialog):
''' whether a parallel is drawn and at which distance [m]. OK (Enter) takes the values, Abbrechen
''' (Escape) leaves them; DialogResult tells the waiting caller which.
''' </summary>
Public Class ctrlLinienerfassung_NurParalleleÄndern
    Inherits UserControl

    Public Property Parallele_zeichnen As Boolean
    Public Property Parallelmaß As Double
    Public Property DialogResult As DialogResult = DialogResult.None

    Private WithEvents chkParallele As New CheckBox
    Private WithEvents txtParallelmaß As New TextBox
    Private WithEvents cmdOK As New MideVo_Controls.ImageButton_MideVo
    Private WithEvents cmdAbbrechen As New MideVo_Controls.ImageButton_MideVo

    Public Sub New()
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Color.White
        Me.Size = New Size(CInt(220 * Skalierungsfaktor_X), CInt(110 * Skalierungsfaktor_Y))

        Dim lblTitel As New Label With {.Dock = DockStyle.Top, .Height = CInt(20 * Skalierungsfaktor_Y), .Text = "Parallele ändern",
                                        .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Tahoma", 10.0!, FontStyle.Bold)}
        chkParallele.Text = "Parallele zeichnen"
        chkParallele.Location = New Point(CInt(8 * Skalierungsfaktor_X), CInt(24 * Skalierungsfaktor_Y))
        chkParallele.AutoSize = True
        Dim lblMaß As New Label With {.Text = "Parallelmaß [m]:", .AutoSize = True,
                                      .Location = New Point(CInt(8 * Skalierungsfaktor_X), CInt(52 * Skalierungsfaktor_Y))}
        txtParallelmaß.Location = New Point(CInt(110 * Skalierungsfaktor_X), CInt(50 * Skalierungsfaktor_Y))
        txtParallelmaß.Width = CInt(90 * Skalierungsfaktor_X)

        Dim Buttonleiste As New Panel With {.Dock = DockStyle.Bottom, .Height = CInt(26 * Skalierungsfaktor_Y)}
        For Each cmd As MideVo_Controls.ImageButton_MideVo In New MideVo_Controls.ImageButton_MideVo() {cmdAbbrechen, cmdOK}
            cmd.Dock = DockStyle.Left
            cmd.Width = CInt(100 * Skalierungsfaktor_X)
            Buttonleiste.Controls.Add(cmd)
        Next
        cmdOK.Text = "OK" : cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        cmdAbbrechen.Text = "Abbrechen" : cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen

        Me.Controls.Add(chkParallele)
        Me.Controls.Add(lblMaß)
        Me.Controls.Add(txtParallelmaß)
        Me.Controls.Add(Buttonleiste)
        Me.Controls.Add(lblTitel)
    End Sub

    ''' <summary>Shows the values set before and puts the focus on the distance.</summary>
    Public Sub Start()
        DialogResult = DialogResult.None
        chkParallele.Checked = Parallele_zeichnen
        txtParallelmaß.Text = Parallelmaß.ToString("0.000")
        txtParallelmaß.Enabled = Parallele_zeichnen
        txtParallelmaß.Focus()
        txtParallelmaß.SelectAll()
    End Sub

    Private Sub chkParallele_CheckedChanged(sender As Object, e As EventArgs) Handles chkParallele.CheckedChanged
        txtParallelmaß.Enabled = chkParallele.Checked
    End Sub

    Private Sub Übernehmen()
        Dim Maß As Double
        If chkParallele.Checked AndAlso Not Double.TryParse(txtParallelmaß.Text.Replace(".", ","), Maß) Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte ein gültiges Parallelmaß eingeben!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            txtParallelmaß.Focus()
            Exit Sub
        End If
        Parallele_zeichnen = chkParallele.Checked
        If Parallele_zeichnen Then Parallelmaß = Maß
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Übernehmen()
    End Sub

    Private Sub cmdAbbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbbrechen.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>Keys of the overlay form and of this control: Enter takes the values, Escape cancels.</summary>
    Public Sub ctrl_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Übernehmen()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>Swallows the characters of Enter and Escape, which ctrl_KeyDown has handled.</summary>
    Public Sub ctrl_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then e.Handled = True
    End Sub

End Class
