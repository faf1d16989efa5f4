Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Determines NorbeTia's parameter files on the device (the folder Parameter beside the
    ''' program) and copies each one that exists into a working copy in the temp folder.
    ''' LeseDateien reads the working copies; cmdOK_Click writes them and copies them back.
    ''' </summary>
    Private Sub LadeDateien()
        Try
            Dim Parameterordner As String = Path.Combine(My.Application.Info.DirectoryPath, "Parameter")
            Dim Arbeitsordner As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Programmname)
            If Not Directory.Exists(Arbeitsordner) Then Directory.CreateDirectory(Arbeitsordner)

            _Device_LST_xml = Path.Combine(Parameterordner, "LST.xml")
            _Device_HST_xml = Path.Combine(Parameterordner, "HST.xml")
            _Device_SY_xml = Path.Combine(Parameterordner, "SY.xml")
            _Device_RH_xml = Path.Combine(Parameterordner, "RH.xml")
            _Device_Exzentren_xml = Path.Combine(Parameterordner, "Exzentren.xml")
            _Device_Prismen_xml = Path.Combine(Parameterordner, "Prismen.xml")
            _Device_ABM_xml = Path.Combine(Parameterordner, "ABM.xml")
            _Device_DES_xml = Path.Combine(Parameterordner, "DES.xml")
            _Device_GST_xml = Path.Combine(Parameterordner, "GST.xml")
            _Device_KST_xml = Path.Combine(Parameterordner, "KST.xml")
            _Device_Bemerkungen_xml = Path.Combine(Parameterordner, "Bemerkungen.xml")
            _Device_Meßstapel_xml = Path.Combine(Parameterordner, "Meßstapel.xml")
            _Device_GEOINT_ini = Path.Combine(Parameterordner, "GEOINT.ini")
            _Device_Linienarten_G8L = Path.Combine(Parameterordner, "Linienarten.G8L")

            _lokal_LST_xml = Lokale_Kopie(_Device_LST_xml, Arbeitsordner)
            _lokal_HST_xml = Lokale_Kopie(_Device_HST_xml, Arbeitsordner)
            _lokal_SY_xml = Lokale_Kopie(_Device_SY_xml, Arbeitsordner)
            _lokal_RH_xml = Lokale_Kopie(_Device_RH_xml, Arbeitsordner)
            _lokal_Exzentren_xml = Lokale_Kopie(_Device_Exzentren_xml, Arbeitsordner)
            _lokal_Prismen_xml = Lokale_Kopie(_Device_Prismen_xml, Arbeitsordner)
            _lokal_ABM_xml = Lokale_Kopie(_Device_ABM_xml, Arbeitsordner)
            _lokal_DES_xml = Lokale_Kopie(_Device_DES_xml, Arbeitsordner)
            _lokal_GST_xml = Lokale_Kopie(_Device_GST_xml, Arbeitsordner)
            _lokal_KST_xml = Lokale_Kopie(_Device_KST_xml, Arbeitsordner)
            _lokal_Bemerkungen_xml = Lokale_Kopie(_Device_Bemerkungen_xml, Arbeitsordner)
            _lokal_Meßstapel_xml = Lokale_Kopie(_Device_Meßstapel_xml, Arbeitsordner)
            _lokal_GEOINT_ini = Lokale_Kopie(_Device_GEOINT_ini, Arbeitsordner)
            _lokal_Linienarten_G8L = Lokale_Kopie(_Device_Linienarten_G8L, Arbeitsordner)

            _Dateien_geladen = True
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Laden der Parameterdateien vom Gerät!")
        End Try
    End Sub

    ''' <summary>
    ''' Working copy of a device file in the working folder; without the device file no copy
    ''' exists, so the list reads as empty.
    ''' </summary>
    Private Function Lokale_Kopie(ByVal Gerätedatei As String, ByVal Arbeitsordner As String) As String
        Dim Kopie As String = Path.Combine(Arbeitsordner, Path.GetFileName(Gerätedatei))
        If File.Exists(Gerätedatei) Then
            File.Copy(Gerätedatei, Kopie, True)
            RemoveWriteProtection(Kopie)
        ElseIf File.Exists(Kopie) Then
            RemoveWriteProtection(Kopie)
            File.Delete(Kopie)
        End If
        Return Kopie
    End Function

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' On the tablet the device is this computer: its installation folder and the tablet
        ' functions (firewall, BRIMETO SDK) are shown instead of the choice of an installation.
        lbInstallationsverzeichnis.Visible = Not Tablet_Version
        cmbGEOINTInstallation_Einrichtung.Visible = Not Tablet_Version
        lbInstallationsverzeichnisTABLET.Visible = Tablet_Version
        lbInstallationsverzeichnisTABLET2.Visible = Tablet_Version
        lbInstallationsverzeichnisTABLET2.Text = My.Application.Info.DirectoryPath
        pnlTABLET.Visible = Tablet_Version

        Try
            LadeDateien()
            LeseDateien()
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Einlesen der Parameterdateien!")
        End Try

        Timer1.Start()
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Dirty Then
            Select Case GsMessageBox.Show("Änderungen speichern?", "Sicherheitsabfrage", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    cmdOK.PerformClick()
                Case DialogResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        Timer1.Stop()
        Lösche_lokale_TMP_Dateien()
    End Sub

    ''' <summary>
    ''' Shows the connected device (on the tablet this computer) and, once its files are loaded,
    ''' enables the lists and the buttons that work on the device.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Tablet_Version Then _DeviceName = Environment.MachineName
        If _DeviceName <> _letzter_Devicename Then
            _letzter_Devicename = _DeviceName
            lbVerbindungsstatus.ForeColor = Color.Green
            lbVerbindungsstatus.Text = _DeviceName
            For Each Element As Control In New Control() {DataGridView_LST, DataGridView_HST, DataGridView_AH_RH, DataGridView_Exzentren,
                                                          DataGridView_Prismen, DataGridView_Bemerkungen, DataGridView_SY, DataGridView_ABM,
                                                          DataGridView_DES, DataGridView_GST, DataGridView_KST, cmdOK, cmdHoleDateien,
                                                          cmdGeoidtabelle_Übertragen, cmdLizenzDateiSuchen, cmdLizenzAktualisieren, cmdSoftlock,
                                                          cmdUpdate_Download}
                Element.Enabled = _Dateien_geladen
            Next
        End If
    End Sub

End Class
