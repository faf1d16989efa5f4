Imports System.IO
Imports Brimeto.Licensing
Imports Brimeto.Licensing.V1

''' <summary>
''' Form that installs the SDK redistributables, opens the license request dialog and downloads the
''' device license. Both license buttons first call Seriennummer_bekannt, so a device serial number,
''' which comes from the installed SDK, is required before either can be used. Every handler routes
''' exceptions through Fehlermeldung.
''' </summary>
Public Class frmBrimetoInstallation


    Private Sub cmdSchließen_Click(sender As System.Object, e As System.EventArgs) Handles cmdSchließen.Click
        Me.Close()
    End Sub


#Region "Fehlermeldung"

    ''' <summary>
    ''' Builds one text from the optional context, the exception message and its stack trace, and
    ''' shows it as an error box. The form is raised and activated first.
    ''' </summary>
    Private Sub Fehlermeldung(ByVal ex As Exception, Optional ByVal ZusatzInfo As String = "")
        Me.BringToFront()
        Me.Activate()

        Dim Meldung As String = String.Empty
        ' With an empty ZusatzInfo the text starts directly with "Fehler:". With ZusatzInfo "X" it
        ' reads "X", a blank line, then "Fehler: …".
        If ZusatzInfo <> String.Empty Then Meldung = ZusatzInfo & vbNewLine & vbNewLine

        Meldung = Meldung & "Fehler: " & ex.Message & vbNewLine & vbNewLine & "StackTrace:" & vbNewLine & ex.StackTrace

        GsMessageBox.Show(Meldung, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region

    Private Sub cmdLizenzDownload_Click(sender As Object, e As EventArgs) Handles cmdLizenzDownload.Click
        ' Seriennummer_bekannt has already told the user why, so the handler just stops here.
        If Seriennummer_bekannt() = False Then Exit Sub

        Try
            ' Disabling the form blocks repeated clicks while DownloadLicense runs synchronously
            ' on the UI thread. DoEvents lets the disabled state paint before that call blocks.
            ' The Finally re-enables the form on every path.
            Me.Enabled = False
            Application.DoEvents()

            Dim licensing_interface As ILicensing = LicensingFactory.CreateV1Licensing()
            Dim blnSuccess As Boolean = False
            Try
                blnSuccess = licensing_interface.DownloadLicense()
            Catch ex As Exception
                Throw
            End Try

            ' A reported success only counts if the default license holds an application license
            ' for this fixed id. Otherwise the user sees the same message as for a failed
            ' download. AndAlso keeps DefaultLicense from being read when the download already
            ' failed.
            If blnSuccess AndAlso
                    licensing_interface.DefaultLicense.GetApplicationLicense("5d633d0f-9318-492c-845e-3bf96b7a7709") Is Nothing Then

                blnSuccess = False
            End If

            If blnSuccess Then
                GsMessageBox.Show("Die TPSDK-Lizenz für dieses Gerät wurde erfolgreich aktualisiert:" & Environment.NewLine & Environment.NewLine &
                                  "Ihre BRIMETO-Hardware kann nun in NorbeTia verwendet werden.", "BRIMETO SDK", MessageBoxButtons.OK, MessageBoxIcon.Information,
                                  MessageBoxDefaultButton.Button1, Me)
            Else
                GsMessageBox.Show("Die TPSDK-Lizenz für dieses Gerät konnte nicht heruntergeladen werden:" & Environment.NewLine & Environment.NewLine &
                                  "Falls Sie die Lizenzfreischaltung erst vor Kurzem angefordert haben, liegt möglicherweise noch keine Lizenz für dieses Gerät vor " &
                                  "(kann ggf. 1-2 Werktage dauern)." & Environment.NewLine & Environment.NewLine &
                                  "Andernfalls stellen Sie bitte sicher, dass Sie mit dem Internet verbunden sind und die aktuellste NorbeTia-Version verwenden." & Environment.NewLine &
                                  "Sollte das Problem weiterhin bestehen, installieren Sie bitte die TPSDK-Komponenten erneut und fordern ggf. eine neue Lizenz an.", "BRIMETO SDK",
                                  MessageBoxButtons.OK, MessageBoxIcon.Error,
                                  MessageBoxDefaultButton.Button1, Me)
            End If

        Catch ex As Exception
            ' Exceptions from creating the licensing object, DownloadLicense or the license lookup
            ' end up here with this context text.
            Call Fehlermeldung(ex, "Fehler beim Download der TPSDK-Lizenz!")
        Finally
            Me.Enabled = True
        End Try
    End Sub


    Private Sub cmdLizenzAnfordern_Click(sender As Object, e As EventArgs) Handles cmdLizenzAnfordern.Click
        If Seriennummer_bekannt() = False Then Exit Sub

        Try
            ' The request dialog is modal and owned by this form. Using disposes it after it
            ' closes.
            Using f As New frmBrimetoLizenzAnfordern
                f.ShowDialog(Me)
            End Using
        Catch ex As Exception
            Call Fehlermeldung(ex, "Fehler im BRIMETO-Lizenz-Dialog!")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when the licensing library reports a serial that is not blank. Otherwise
    ''' it shows a hint that names the install button by its current caption. An exception is
    ''' reported via Fehlermeldung and also yields False, so callers only need to exit.
    ''' </summary>
    Private Function Seriennummer_bekannt() As Boolean
        Try
            Dim licensing_interface As ILicensing = LicensingFactory.CreateV1Licensing()
            If Not String.IsNullOrWhiteSpace(licensing_interface.SerialNumber.Serial) Then Return True

            GsMessageBox.Show("Es konnte keine Seriennummer für dieses Gerät ermittelt werden:" & Environment.NewLine & Environment.NewLine &
                              "Bitte installieren Sie vorab das TPSDK über den Button """ & cmdBrimetoSDKInstallierenTABLET.Text & """ bzw. installieren dieses erneut.",
                              "BRIMETO SDK", MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                              MessageBoxDefaultButton.Button1, Me)
        Catch ex As Exception
            Call Fehlermeldung(ex, "Fehler beim Ermitteln der BRIMETO-Seriennummer dieses Gerätes!")
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Async Sub, so only the download runs off the UI thread while the marquee animates.
    ''' Extraction and the installers then run synchronously on the UI thread. The form stays
    ''' disabled for the whole sequence.
    ''' </summary>
    Private Async Sub cmdBrimetoSDKInstallierenTABLET_Click(sender As System.Object, e As System.EventArgs) Handles cmdBrimetoSDKInstallierenTABLET.Click
        Try
            Me.Enabled = False
            Dim redist_file As String = "TPSDK_Redist.zip"
            ' The zip is saved under Support\Brimeto next to the application, and that folder is
            ' created when missing.
            Dim redist_dir As String = Path.Combine(My.Application.Info.DirectoryPath, "Support", "Brimeto")
            Dim redist_file_complete As String = Path.Combine(redist_dir, redist_file)
            If Not Directory.Exists(redist_dir) Then Directory.CreateDirectory(redist_dir)

            'Download
            Dim ret_success As Boolean
            ' This marquee form is disposed as soon as the download finishes, before the install
            ' phase opens its own progress form.
            Using frm_progressbar As New frmProgress
                frm_progressbar.Init_Marquee("Download der BRIMETO SDK-Redistributables...")
                frm_progressbar.Show()

                ' The lambda sets the captured ret_success, which is read only after the Await has
                ' completed.
                Await Task.Run(Sub() ret_success = Funktionen.DownloadFile("https://downloads.example/norbetia/" & redist_file, redist_file_complete))

            End Using

            'TPSDK-Komponenten installieren
            If ret_success = True Then
                ' The Ticks suffix gives each run a fresh temp folder. ExtractToDirectory throws
                ' if a target file already exists, so this avoids clashes with leftovers from an
                ' earlier run.
                Dim strExtractDir As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "Brimeto_TPSDK_" & Now.Ticks.ToString)

                Try
                    Using frm_progressbar As New frmProgress
                        frm_progressbar.Init("Installation wird gestartet...", 1)
                        frm_progressbar.Show(Me)
                        Application.DoEvents()

                        'Installer aus ZIP-Archiv in Temp extrahieren
                        IO.Compression.ZipFile.ExtractToDirectory(redist_file_complete, strExtractDir)

                        ' Only top-level .exe files are considered. The progress range is reset to
                        ' their count, so each PerformStep advances by one; with three files it
                        ' takes three steps.
                        Dim exes() As String = Directory.GetFiles(strExtractDir, "*.exe")
                        frm_progressbar.Init("Installation wird gestartet...", exes.Count)
                        For Each exe_file As String In exes
                            frm_progressbar.Init("Installiere " & Path.GetFileName(exe_file) & "...")

                            Using setup_process As New Process
                            ' Only these known file names get a FileName and silent arguments. Any
                            ' other exe keeps an empty FileName, is skipped by the check below,
                            ' and still counts as a progress step.
                            Select Case Path.GetFileName(exe_file)
                                Case "Brimeto Product Activation Desktop Setup.exe"
                                    setup_process.StartInfo.FileName = exe_file
                                    setup_process.StartInfo.Arguments = "/S"
                                Case "VC_redist.x64.exe", "VC_redist.x86.exe"
                                    setup_process.StartInfo.FileName = exe_file
                                    setup_process.StartInfo.Arguments = "/install /quiet /norestart"
                                Case "vcredist_x64.exe", "vcredist_x86.exe"
                                    setup_process.StartInfo.FileName = exe_file
                                    setup_process.StartInfo.Arguments = "/install /quiet /norestart"
                            End Select

                            If Not String.IsNullOrEmpty(setup_process.StartInfo.FileName) Then
                                setup_process.Start()
                                ' WaitForExit runs the installers strictly one after another. The
                                ' later success message depends only on no exception having been
                                ' thrown.
                                setup_process.WaitForExit()
                            End If
                            End Using

                            frm_progressbar.PerformStep()

                        Next

                    End Using
                Catch ex As Exception
                    Throw
                Finally
                    ' The temp folder is removed whether installation succeeded or threw. Deletion
                    ' errors are swallowed so they cannot replace the original outcome.
                    If Directory.Exists(strExtractDir) Then
                        Try
                            Directory.Delete(strExtractDir, True)
                        Catch
                        End Try
                    End If
                End Try

                GsMessageBox.Show("Die Brimeto SDK-Redistributables wurden erfolgreich installiert.", "BRIMETO SDK installieren", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                ' Reached when DownloadFile returned False rather than throwing.
                GsMessageBox.Show("Die Brimeto SDK-Redistributables konnten nicht heruntergeladen werden:" & Environment.NewLine & Environment.NewLine &
                                  "Bitte stellen Sie sicher, dass Sie mit dem Internet verbunden sind und dass Sie die aktuellste NorbeTia-Version verwenden.",
                                  "BRIMETO SDK installieren", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            ' Covers failures in folder creation, the download, extraction and starting the
            ' installer processes.
            Call Me.Fehlermeldung(ex, "Fehler beim Download bzw. der Installation der BRIMETO SDK-Redistributables!")
        Finally
            Me.Enabled = True
        End Try
    End Sub

End Class
