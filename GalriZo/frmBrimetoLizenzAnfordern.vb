Imports Brimeto.Licensing
Imports Brimeto.Licensing.V1

''' <summary>
''' Dialog to request the BRIMETO SDK licence for this device: shows the device's serial number,
''' which the licence request names.
''' </summary>
Public Class frmBrimetoLizenzAnfordern
    Inherits System.Windows.Forms.Form

    Private WithEvents lbSeriennummer As New Label
    Private WithEvents txtSeriennummer As New TextBox
    Private WithEvents cmdSchließen As New Button

    Public Sub New()
        Me.Text = "BRIMETO SDK - Lizenz anfordern"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(420, 110)
        lbSeriennummer.SetBounds(12, 12, 396, 18)
        lbSeriennummer.Text = "Seriennummer dieses Gerätes (bitte bei der Lizenzanforderung angeben):"
        txtSeriennummer.SetBounds(12, 36, 396, 22)
        txtSeriennummer.ReadOnly = True
        txtSeriennummer.Text = LicensingFactory.CreateV1Licensing().SerialNumber.Serial
        cmdSchließen.SetBounds(308, 72, 100, 26)
        cmdSchließen.Text = "Schließen"
        cmdSchließen.DialogResult = DialogResult.Cancel
        Me.CancelButton = cmdSchließen
        Me.Controls.AddRange(New Control() {lbSeriennummer, txtSeriennummer, cmdSchließen})
    End Sub

End Class
