Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports InTheHand.Net.Sockets

''' <summary>
''' Bluetooth device picker (Globale_Objekte.myfrmParameter_Bluetooth): searches the devices in
''' range and stores the chosen one's address and name for the total station, the GNSS antenna or
''' the Disto in the program's settings. OK only with a chosen device.
''' </summary>
Public Class frmParameter_Bluetooth
    Inherits MideVo_Controls.Form

    Public Enum Gerätetyp
        Tachymeter
        GPS_Antenne
        Disto_per_ALRINOR_SDK
    End Enum

    Friend WithEvents lvGeräte As New ListView
    Friend WithEvents chkKennungAlsSeriennummer As New CheckBox
    Private WithEvents cmdSuchen As New MideVo_Controls.ImageButton_MideVo
    Private WithEvents cmdOK As New MideVo_Controls.ImageButton_MideVo
    Private WithEvents cmdAbbrechen As New MideVo_Controls.ImageButton_MideVo
    Private lblTitel As New Label

    Private _Gerätetyp As Gerätetyp = Gerätetyp.Tachymeter
    Private _Geräte As New List(Of BluetoothDeviceInfo)

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(CInt(300 * Skalierungsfaktor_X), CInt(220 * Skalierungsfaktor_Y))
        Me.KeyPreview = True

        lblTitel.Dock = DockStyle.Top
        lblTitel.Height = CInt(20 * Skalierungsfaktor_Y)
        lblTitel.TextAlign = ContentAlignment.MiddleCenter
        lblTitel.Font = New Font("Tahoma", 10.0!, FontStyle.Bold)

        lvGeräte.Dock = DockStyle.Fill
        lvGeräte.View = View.Details
        lvGeräte.FullRowSelect = True
        lvGeräte.MultiSelect = False
        lvGeräte.HideSelection = False
        lvGeräte.Columns.Add("Gerät", CInt(170 * Skalierungsfaktor_X))
        lvGeräte.Columns.Add("Adresse", CInt(110 * Skalierungsfaktor_X))

        chkKennungAlsSeriennummer.Dock = DockStyle.Bottom
        chkKennungAlsSeriennummer.Text = "Gerätename als Seriennummer übernehmen"

        Dim Buttonleiste As New Panel With {.Dock = DockStyle.Bottom, .Height = CInt(28 * Skalierungsfaktor_Y)}
        For Each cmd As MideVo_Controls.ImageButton_MideVo In New MideVo_Controls.ImageButton_MideVo() {cmdAbbrechen, cmdSuchen, cmdOK}
            cmd.Dock = DockStyle.Left
            cmd.Width = CInt(90 * Skalierungsfaktor_X)
            Buttonleiste.Controls.Add(cmd)
        Next
        cmdSuchen.Text = "Suchen"
        cmdOK.Text = "OK" : cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        cmdAbbrechen.Text = "Abbrechen" : cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen

        Me.Controls.Add(lvGeräte)
        Me.Controls.Add(chkKennungAlsSeriennummer)
        Me.Controls.Add(Buttonleiste)
        Me.Controls.Add(lblTitel)
    End Sub

    ''' <summary>Chooses whose device the dialog sets; call before ShowDialog.</summary>
    Public Sub init_Gerätetyp(ByVal Typ As Gerätetyp)
        _Gerätetyp = Typ
        lblTitel.Text = "Bluetooth: " & If(Typ = Gerätetyp.Tachymeter, "Tachymeter", If(Typ = Gerätetyp.GPS_Antenne, "GNSS-Antenne", "Disto"))
        chkKennungAlsSeriennummer.Visible = (Typ = Gerätetyp.GPS_Antenne)
        chkKennungAlsSeriennummer.Checked = False
    End Sub

    Private Sub frmParameter_Bluetooth_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Geräte_suchen()
    End Sub

    ''' <summary>Lists the devices in range; without a Bluetooth adapter it says so and lists none.</summary>
    Private Sub Geräte_suchen()
        lvGeräte.Items.Clear()
        _Geräte.Clear()
        If BluetoothRadio.Default Is Nothing Then
            Messagebox_mit_Standardbuttons_anzeigen("Es wurde kein Bluetooth-Adapter gefunden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If
        Cursor_Waitcursor()
        Try
            Using Client As New BluetoothClient
                _Geräte.AddRange(Client.DiscoverDevices())
            End Using
            For Each Gerät As BluetoothDeviceInfo In _Geräte
                lvGeräte.Items.Add(New ListViewItem(New String() {Gerät.DeviceName, Gerät.DeviceAddress.ToString}))
            Next
            If lvGeräte.Items.Count > 0 Then lvGeräte.Items(0).Selected = True
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Suche nach Bluetooth-Geräten!")
        End Try
        Cursor_Default()
        lvGeräte.Focus()
    End Sub

    Private Sub cmdSuchen_Click(sender As Object, e As EventArgs) Handles cmdSuchen.Click
        Geräte_suchen()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click, lvGeräte.DoubleClick
        If lvGeräte.SelectedIndices.Count = 0 Then Exit Sub
        Dim Gerät As BluetoothDeviceInfo = _Geräte(lvGeräte.SelectedIndices(0))
        Dim Adresse As ULong = Gerät.DeviceAddress.ToUInt64
        Select Case _Gerätetyp
            Case Gerätetyp.Tachymeter
                Parameter.Bluetooth_DeviceAddress_Tachymeter = Adresse
                Parameter.Bluetooth_DeviceName_Tachymeter = Gerät.DeviceName
            Case Gerätetyp.GPS_Antenne
                Parameter.Bluetooth_DeviceAddress_GPS = CLng(Adresse)
                Parameter.Bluetooth_DeviceName_GPS = Gerät.DeviceName
            Case Gerätetyp.Disto_per_ALRINOR_SDK
                Parameter.Bluetooth_DeviceAddress_Disto = Adresse
                Parameter.Bluetooth_DeviceName_Disto = Gerät.DeviceName
        End Select
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmParameter_Bluetooth_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.DialogResult = DialogResult.Cancel
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            cmdOK_Click(cmdOK, EventArgs.Empty)
        End If
    End Sub

End Class
