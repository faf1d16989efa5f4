Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.Threading
Imports System.ComponentModel
Imports System.Reflection
Imports System.Drawing.Imaging
Imports System.Security.AccessControl

Imports Funktionen
Imports GalriZo.GEO
Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' The license check runs on a temporary copy. It saves the device license to a temp file,
    ''' reloads it, checks the update limit, and downgrades expired demo modules. It saves the file
    ''' again if anything changed, copies it to the tablet license path, and then deletes the temp
    ''' file. Update_erlaubt is reset to True first, so the caller's initial value never matters.
    ''' Only the expired-maintenance branch sets it False. Any exception, such as a failed load, is
    ''' swallowed and leaves it True.
    ''' </summary>
    Private Sub Aktualisiere_Lizenz_Onlineabfrage(Pfad As String, Büroname As String, Optional ByRef Update_erlaubt As Boolean = True, Optional Wartungsvertrag_bzw_Updatelimit_prüfen As Boolean = True)
        'Es wird geprüft, welche Module man lizenziert hat und ob ein Update bis Datum gegeben ist.
        'Wenn nicht, wird der update geblockt und der Anwender gebeten, sich mit support in Verbindung zu setzen

        Update_erlaubt = True

        ' With an empty office name nothing is checked at all, so the update stays allowed.
        If Büroname <> String.Empty Then

            ' GetTempFileName creates an empty file and returns its path. The separate Try further
            ' down deletes it whether or not the checks succeed.
            Dim temp_lizenz As String = IO.Path.GetTempFileName()

            Dim H_GEOINT_Lizenzdatei_vom_Tablet As String = String.Empty

            Try
                ' In tablet mode the license target is the first *.gslic file that GetFiles
                ' returns from the program directory. If there is none, a fixed default name in
                ' the same directory is used. Outside tablet mode the target stays empty and is
                ' never used, because the copy below is also gated on Tablet_Version.
                If Tablet_Version Then
                    Dim GSLIC_Dateien As String() = IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "*.gslic")
                    If GSLIC_Dateien.Count > 0 Then
                        H_GEOINT_Lizenzdatei_vom_Tablet = GSLIC_Dateien(0)
                    Else
                        H_GEOINT_Lizenzdatei_vom_Tablet = IO.Path.Combine(My.Application.Info.DirectoryPath, "geoint.gslic")
                    End If
                End If
                Dim lizenz_ist_vorhanden As Boolean = False
                Dim Datum_aktuell As Date

                Parallel.For(0, 2, Sub(Durchlauf)
                                   End Sub)

                If Not lizenz_ist_vorhanden Then
                    ' The license currently on the device is written into the temp file so that
                    ' Lizenz.Laden below reads it. If no device license is returned, the temp file
                    ' is left as created.
                    Dim temp_lizenz_vom_rechner As Lizenz = Hole_GEOINT_Lizenz_vom_Gerät(Pfad)
                    If temp_lizenz_vom_rechner IsNot Nothing Then
                        Lizenz_Speichern.Lizenzspeichern(temp_lizenz, temp_lizenz_vom_rechner)
                    End If
                End If

                'Wartungsvertrag abgelaufen?
                Dim geladene_Lizenz As Lizenz = Lizenz.Laden(temp_lizenz)

                ' DateDiff by days is positive only when the current date lies at least one
                ' calendar day after UpdateLimit. For example, a limit of the 31st checked on the
                ' 1st of the next month gives 1 and blocks the update, while a check on the 31st
                ' itself gives 0 and allows it. Exit Try skips the demo checks and goes straight
                ' to deleting the temp file.
                If Wartungsvertrag_bzw_Updatelimit_prüfen AndAlso DateDiff(DateInterval.Day, geladene_Lizenz.UpdateLimit, Datum_aktuell) > 0 Then
                    Messagebox_BringToFront("Wartungsvertrag abgelaufen - Update nicht möglich!" & vbNewLine & vbNewLine &
"Bitte kontaktieren Sie den IXRITRA-Support unter 0 12 34 - 5 67 89.",
"Update nicht möglich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Update_erlaubt = False
                    Exit Try
                End If

                Dim lizenz_geändert As Boolean = False
                ' Each call may change one module's status in the loaded license through its ByRef
                ' argument. The calls only ever set lizenz_geändert to True, so after all six it
                ' is True if at least one demo had run out.
                Demoablauf_prüfen(geladene_Lizenz.Modul_GEOINT, geladene_Lizenz.Modul_GEOINT_Demo_bis, Datum_aktuell, lizenz_geändert)
                Demoablauf_prüfen(geladene_Lizenz.Modul_GPS_Erfassung, geladene_Lizenz.Modul_GPS_Erfassung_Demo_bis, Datum_aktuell, lizenz_geändert)
                Demoablauf_prüfen(geladene_Lizenz.Modul_GPS_Punktaustausch, geladene_Lizenz.Modul_GPS_Punktaustausch_Demo_bis, Datum_aktuell, lizenz_geändert)
                Demoablauf_prüfen(geladene_Lizenz.Modul_Kanalprisma, geladene_Lizenz.Modul_Kanalprisma_Demo_bis, Datum_aktuell, lizenz_geändert)
                Demoablauf_prüfen(geladene_Lizenz.Modul_Telemetrietreiber, geladene_Lizenz.Modul_Telemetrietreiber_Demo_bis, Datum_aktuell, lizenz_geändert)
                Demoablauf_prüfen(geladene_Lizenz.Modul_Geoid, geladene_Lizenz.Modul_Geoid_Demo_bis, Datum_aktuell, lizenz_geändert)
                If lizenz_geändert Then
                    ' The downgraded statuses are written back to the temp file before it is
                    ' copied, so the copy carries the reduced modules.
                    Lizenz_Speichern.Lizenzspeichern(temp_lizenz, geladene_Lizenz)
                End If

                'Nun Lizenzdatei kopieren bzw. updaten, falls lizenzänderung aus der Datenbank bzw. durch Demoablauf
                If lizenz_ist_vorhanden OrElse lizenz_geändert Then
                    ' The copy overwrites the existing tablet license file. On desktop
                    ' installations nothing is copied.
                    If Tablet_Version Then
                        IO.File.Copy(temp_lizenz, H_GEOINT_Lizenzdatei_vom_Tablet, True)
                    End If
                End If
            Catch ex As Exception
                ' Errors in the license check are only surfaced as a debugger break. In normal
                ' runs they are silent and the update remains allowed.
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
            End Try
            ' Deletion has its own Try so that a locked or already removed temp file cannot raise
            ' an error after the check has finished.
            Try
                IO.File.Delete(temp_lizenz)
            Catch ex As Exception
                'Egal
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Only modules in demo status are touched. With a demo end of the 10th, a current date of the
    ''' 11th gives a DateDiff of 1 and sets the module to keine_Lizenz. On the 10th the difference
    ''' is 0 and the demo stays active. Lizenz_geändert is only ever set to True, never cleared, so
    ''' callers can chain several calls on one flag.
    ''' </summary>
    Private Sub Demoablauf_prüfen(ByRef Modulstatus As Lizenz.Modulstatus, Demo_Ablaufdatum As DateTime, Datum_aktuell As Date, ByRef Lizenz_geändert As Boolean)
        If Modulstatus = Lizenz.Modulstatus.Demoversion Then
            If DateDiff(DateInterval.Day, Demo_Ablaufdatum, Datum_aktuell) > 0 Then
                Modulstatus = Lizenz.Modulstatus.keine_Lizenz
                Lizenz_geändert = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' On desktop the call from frmMain_Shown passes no path, so this check runs only in tablet
    ''' mode unless a path is given explicitly.
    ''' </summary>
    Private Sub Geoidtabelle_prüfen(Optional GI_Pfad As String = "")

        If Tablet_Version OrElse GI_Pfad <> String.Empty Then
            Try
                ' Without a device license there is nothing to compare against, so the method
                ' returns without a notice.
                Dim LZ As Lizenz = Hole_GEOINT_Lizenz_vom_Gerät(GI_Pfad)

                If LZ Is Nothing Then Exit Sub

                ' A license for any one of the five regional geoid modules is enough to expect an
                ' undulation table.
                If LZ.Modul_Geoid_KU OrElse LZ.Modul_Geoid_NO OrElse LZ.Modul_Geoid_NW OrElse LZ.Modul_Geoid_SU OrElse LZ.Modul_Geoid_WE Then
                    Dim geoid_vorhanden As Boolean = False
                    ' The presence of tables is only looked up in tablet mode, by scanning the
                    ' Parameter folder through Vorhandene_Geoidtabellen.
                    If Tablet_Version Then geoid_vorhanden = (Vorhandene_Geoidtabellen.Count > 0)
                    If Not geoid_vorhanden Then
                        Messagebox_BringToFront("Hinweis: " & vbNewLine & vbNewLine &
"Das Modul 'Geoid' ist zwar lizenziert, es ist aber keine entsprechende Undulationstabelle vorhanden." & vbNewLine & vbNewLine &
"Bitte spielen Sie diese über die Geoid-Reiterkarte ein bzw. wenden Sie sich an IXRITRA, um diese Tabelle zu erhalten.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' The result is a list of table names without folder or extension. Outside tablet mode it is
    ''' empty whatever GI_Pfad holds, because GetFiles runs only for the tablet.
    ''' </summary>
    Private Function Vorhandene_Geoidtabellen(Optional GI_Pfad As String = "") As List(Of String)
        Dim result As New List(Of String)

        If Tablet_Version Then
            ' The three patterns can overlap: a file such as Geoid_X_NHN.db matches both the first
            ' and the second, so it is collected twice. The Distinct below removes such repeats.
            ' GetFiles throws if the Parameter folder is missing, and the exception reaches the
            ' caller.
            result.AddRange(IO.Directory.GetFiles(IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter\"), "Geoid_*.db"))
            result.AddRange(IO.Directory.GetFiles(IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter\"), "*_NHN*.db"))
            result.AddRange(IO.Directory.GetFiles(IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter\"), "GCG*.db"))
        ElseIf GI_Pfad = String.Empty Then
            Return result
        End If

        For i As Integer = 0 To result.Count - 1
            ' Each entry is reduced to its bare name in place before sorting, so duplicates from
            ' different patterns become identical strings.
            result(i) = IO.Path.GetFileNameWithoutExtension(result(i))
        Next
        ' Sorting first makes duplicates adjacent. Distinct keeps the first occurrence in order,
        ' so the returned list stays sorted. Distinct compares case-sensitively, so names
        ' differing only in case both remain.
        result.Sort()

        Return result.Distinct.ToList
    End Function

    ''' <summary>
    ''' This handler only does anything with a debugger attached. It starts the marquee on a
    ''' background thread with the text as its start argument, blocks the UI thread for five
    ''' seconds, and then ends the marquee through the thread handle.
    ''' </summary>
    Private Sub picLogo_Click(sender As Object, e As EventArgs) Handles picLogo.Click
        If System.Diagnostics.Debugger.IsAttached Then

            Dim T = New Thread(AddressOf Show_Progress_Marquee)
            T.IsBackground = True
            T.Start("Test...")
            Thread.Sleep(5000)
            Show_Progress_Marquee_Beenden(T)

        End If
    End Sub

    ''' <summary>
    ''' The update runs in a fixed order. An optional forced re-download confirmation deletes the
    ''' version file. Unsaved changes can then be saved or the update cancelled. Blocking processes
    ''' are checked next. Finally the updater is located one folder above the program folder,
    ''' started with the argument "silent", and the current process is killed.
    ''' </summary>
    Private Sub cmdUpdate_Download_Click(sender As Object, e As EventArgs) Handles cmdUpdate_Download.Click
        Dim Update_Programmname As String = If(Tablet_Version, "NorbeTia Tablet Update.exe", "NorbeTia Update.exe")

        Try
            If Update_kann_erzwungen_werden Then
                Dim Messagebox_result = GsMessageBox.Show("Aktuelle Version erneut herunterladen?", "Sicherheitsabfrage", MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question)

                If Messagebox_result = System.Windows.Forms.DialogResult.OK Then
                    Versionsdatei_löschen()
                Else
                    Exit Sub
                End If
            End If

            If Dirty Then
                ' The result is compared with MsgBoxResult values, which share their numbers with
                ' DialogResult. Yes saves through the OK button, No continues without saving, and
                ' Cancel aborts the update.
                Select Case GsMessageBox.Show("Änderungen speichern?", "Sicherheitsabfrage", MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question)
                    Case MsgBoxResult.Yes
                        cmdOK.PerformClick()
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select
            End If

            'Prüfen, ob die Anwendung 'MyMobiler' geöffnet ist
            Dim lpr() As Process = Process.GetProcesses
            ' Process names are compared lowercased and trimmed. A matching screen-mirroring
            ' process is killed, followed by a one-second pause to let it exit. Continue then
            ' skips the second name test for that process.
            For i As Integer = 0 To lpr.Length - 1
                If lpr(i).ProcessName.ToLower.Trim = "mymobiler" Then
                    Try
                        lpr(i).Kill()
                        Thread.Sleep(1000)
                        Continue For

                    Catch ex As Exception
                        ' If the kill fails, for example because of missing rights, the user is
                        ' asked to close the program manually and the update is aborted.
                        GsMessageBox.Show("Das Programm 'MyMobiler' muss vor dem Update beendet werden!" & vbNewLine & vbNewLine &
"Bitte schließen Sie dieses (s. Symbol in der Taskleiste) und rufen das Update erneut auf.",
Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End Try
                End If

                ' If a process with this second name is running, the update is refused outright
                ' rather than that process being killed.
                If lpr(i).ProcessName.ToLower.Trim = "geo mobile" Then
                    GsMessageBox.Show("Bitte zunächst das laufende NorbeTia beenden.",
    Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

            Next

            Dim Programmpfad As String = Application.StartupPath

            ' The updater is expected in the parent of the startup folder. If the program runs
            ' from a drive root there is no parent, and the handler ends without any message.
            Dim dirInfo As New System.IO.DirectoryInfo(Programmpfad)
            'Update-Programm starten:
            If dirInfo.Parent IsNot Nothing Then
                Dim ServerPfad As String = IO.Path.Combine(dirInfo.Parent.FullName, Update_Programmname)

                If IO.File.Exists(ServerPfad) Then
                    If Tablet_Version Then
                        'Prüfen, ob Lizenz das Update im Tablet-Modus zulässt
                        Dim Update_erlaubt As Boolean = False
                        ' The local False is overwritten with True by the called method. It only
                        ' becomes False there when the maintenance date has passed.
                        Aktualisiere_Lizenz_Onlineabfrage(Programmpfad, Hole_Büronamen_aus_Device_Lizenzdatei(Programmpfad), Update_erlaubt)
                        If Update_erlaubt = False Then Exit Sub

                    End If

                    ' The working directory is switched to the updater's folder before starting
                    ' it, so that the updater's relative paths resolve there.
                    IO.Directory.SetCurrentDirectory(dirInfo.Parent.FullName)
                    Call System.Diagnostics.Process.Start(New ProcessStartInfo(ServerPfad, "silent"))
                    ' Killing the process skips FormClosing and any further save prompts. The
                    ' Dirty prompt above is the only chance to save before the update.
                    Call System.Diagnostics.Process.GetCurrentProcess.Kill()
                    Exit Sub
                Else
                    GsMessageBox.Show("Update kann nicht durchgeführt werden: '" & Update_Programmname & "' nicht gefunden!" & vbNewLine &
vbNewLine & "Bitte installieren Sie die Anwendung ggf. erneut.", Programmname, MessageBoxButtons.OK,
System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If

            End If

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Starten der '" & Update_Programmname & "'!")
        End Try

    End Sub

    ''' <summary>
    ''' This only fills the path box. The table is transferred by cmdGeoidtabelle_Übertragen_Click.
    ''' </summary>
    Private Sub cmdGeoidtabelle_Suchen_Click(sender As Object, e As EventArgs) Handles cmdGeoidtabelle_Suchen.Click
        Try
            Using ofd As New OpenFileDialog
                ofd.CheckFileExists = True
                ofd.CheckPathExists = True
                ofd.Title = "Geoidundulationstabelle suchen"
                ofd.DefaultExt = ".db"
                ofd.Multiselect = False
                ofd.Filter = "Geoidundulationstabelle|*.db"
                If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtGeoidundulationsdatei.Text = ofd.FileName
                End If
            End Using
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler bei der Auswahl der Geoidundulationstabelle!")
        End Try
    End Sub

    ''' <summary>
    ''' On desktop without installations the handler returns at once. In tablet mode the chosen file
    ''' is copied into the Parameter folder under its own file name, replacing a table with the same
    ''' name, and the table list is refreshed. On desktop only the list is refreshed.
    ''' </summary>
    Private Sub cmdGeoidtabelle_Übertragen_Click(sender As Object, e As EventArgs) Handles cmdGeoidtabelle_Übertragen.Click
        Dim t As Threading.Thread = Nothing

        Try
            If _GEOINT_Installationen.Count = 0 AndAlso Not Tablet_Version Then Exit Sub

            'Prüfen, ob Geoidundulationstabelle existiert
            If Not IO.File.Exists(txtGeoidundulationsdatei.Text) Then
                GsMessageBox.Show("Die Geoidundulationstabelle wurde nicht gefunden!" & vbNewLine & vbNewLine &
                                  "Bitte Pfadangabe prüfen.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Tablet_Version Then
                Try
                    ' Overwrite is True, so importing a newer table with the same file name
                    ' replaces the old one without asking.
                    IO.File.Copy(txtGeoidundulationsdatei.Text, IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter\" & IO.Path.GetFileName(txtGeoidundulationsdatei.Text)), True)
                    GsMessageBox.Show("Geoidundulationstabelle erfolgreich aktualisiert.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    HST_vorhandene_Undulationstabellen_auflisten()

                Catch ex As Exception
                    Fehlermeldung(ex, "Fehler beim Kopieren der Geoidundulationstabelle!")
                End Try
                ' Returning here, like the earlier Exit Sub calls, skips re-enabling and
                ' reactivating the form at the end of the handler.
                Exit Sub
            End If

            HST_vorhandene_Undulationstabellen_auflisten()

        Catch ex As Exception
            If t IsNot Nothing Then Show_Progress_Marquee_Beenden(t)

            Fehlermeldung(ex, "Fehler bei der Übertragung der Geoidundulationstabelle zum mobilen Gerät!")
        End Try

        ' This is reached after the desktop path and after errors caught by the outer Catch, and
        ' gives the form back its enabled, foreground state.
        Form_Enabled = True
        Me.BringToFront()
        Activate()
    End Sub

    ''' <summary>
    ''' Holding Shift starts the alternative remote-support tool instead of the default one. Either
    ''' tool is downloaded into the Support folder on first use. DownloadFile is called with showUI
    ''' True, a 30 000 ms timeout, and overwrite True.
    ''' </summary>
    Private Sub cmdFernwartung_Click(sender As Object, e As EventArgs) Handles cmdFernwartung.Click

        Try
            'Bei gedrückter Shift-Taste AnyDesk alternativ starten
            If My.Computer.Keyboard.ShiftKeyDown Then
                Dim Anydesk As String = Path.Combine(Application.StartupPath, "Support", "AnyDesk.exe")
                If Not File.Exists(Anydesk) Then
                    My.Computer.Network.DownloadFile(New Uri("https://www.supportdownloads.example/downloads/sonstiges/dateien/AnyDesk.exe"),
                                                 Anydesk, New System.Net.NetworkCredential, True, 30000, True)
                End If
                ' The "runas" verb requests elevation. If the user declines the prompt,
                ' Process.Start throws, and the outer Catch reports it.
                Dim psi As New ProcessStartInfo(Anydesk) With {.Verb = "runas"}
                Process.Start(psi)
                Exit Sub
            End If

            Dim Teamviewer_mod As String = Path.Combine(Application.StartupPath, "Support", "IXRITRA_TeamViewer.exe")
            If Not File.Exists(Teamviewer_mod) Then
                My.Computer.Network.DownloadFile(New Uri("https://www.supportdownloads.example/downloads/sonstiges/dateien/IXRITRA_TeamViewer.exe"),
                                                 Teamviewer_mod, New System.Net.NetworkCredential, True, 30000, True)
            End If

            Dim teamViewer As Process()
            ' Every running process with this name is killed before the bundled executable is
            ' started. A kill that fails is ignored, and the start is still attempted.
            teamViewer = Process.GetProcessesByName("teamviewer")
            If teamViewer IsNot Nothing AndAlso teamViewer.Any Then
                'TeamViewer ist geöffnet
                For Each Prozess In teamViewer
                    Try
                        Prozess.Kill()
                    Catch ex As Exception
                    End Try
                Next
            End If
            Process.Start(Teamviewer_mod)

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Starten der Fernwartungssoftware!")
        End Try

    End Sub

    Private Sub cmdGerätebildschirm_Click(sender As Object, e As EventArgs) Handles cmdGerätebildschirm.Click
        ' The tool is looked up in a fixed subfolder of the startup path and started with the
        ' argument "-open". If it is missing, only a notice is shown.
        Dim G_Bildschirm As String = Path.Combine(Application.StartupPath, "MyMobiler\MyMobiler.exe")

        If File.Exists(G_Bildschirm) Then
            Call Process.Start(G_Bildschirm, "-open")
        Else
            Messagebox_BringToFront("Externes Programm 'MyMobiler' konnte nicht gefunden werden!", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub txtLizenzdatei_DragEnter(sender As Object, e As DragEventArgs) Handles txtLizenzdatei.DragEnter
        ' The effect is set only for file drops. Other data keeps the default None, so it cannot
        ' be dropped on the box.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub txtLizenzdatei_DragDrop(sender As Object, e As DragEventArgs) Handles txtLizenzdatei.DragDrop
        Dim files() As String
        ' GetData returns Object, and the assignment converts it implicitly to String(). When
        ' several files are dropped, only the first is used.
        files = e.Data.GetData(DataFormats.FileDrop)
        If files IsNot Nothing AndAlso files.Length > 0 Then txtLizenzdatei.Text = files(0)
    End Sub

    Private Sub txtGeoidundulationsdatei_DragEnter(sender As Object, e As DragEventArgs) Handles txtGeoidundulationsdatei.DragEnter
        ' This is the same rule as for the license box: only dropped files are accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub txtGeoidundulationsdatei_DragDrop(sender As Object, e As DragEventArgs) Handles txtGeoidundulationsdatei.DragDrop
        Dim files() As String
        files = e.Data.GetData(DataFormats.FileDrop)
        ' Only the first dropped file becomes the table path. Whether it exists is checked later,
        ' at transfer time.
        If files IsNot Nothing AndAlso files.Length > 0 Then txtGeoidundulationsdatei.Text = files(0)
    End Sub

    Private Sub cmdWindowsMobile_TodayScreen_Verknüpfung_Click(sender As Object, e As EventArgs) Handles cmdWindowsMobile_TodayScreen_Verknüpfung.Click

    End Sub

    Private Sub cmdSicherungsverzeichnis_Click(sender As Object, e As EventArgs) Handles cmdSicherungsverzeichnis.Click
        ' The chosen folder is the base under which Backup_alle_Projekte_sofort_sichern creates
        ' its backup subfolder in tablet mode.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtSicherungsverzeichnis.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' All project databases (*.db) directly in the source Daten folder are copied flat into a
    ''' fixed backup subfolder. On desktop the source comes from the selected installation and the
    ''' target from the selected drive. In tablet mode the source is the Daten folder beside the
    ''' program folder and the target is the chosen backup directory.
    ''' </summary>
    Private Sub Backup_alle_Projekte_sofort_sichern()
        Dim gesicherte_Projekte = 0

        Dim StatusSicherungsordner = String.Empty

        Dim Quellverzeichnis = String.Empty
        Dim Zielverzeichnis = String.Empty
        If Not Tablet_Version Then
            Quellverzeichnis = IO.Path.Combine(CStr(cmbGEOINTInstallation_Einrichtung.SelectedValue), "Daten\")
            Zielverzeichnis = IO.Path.Combine(cmbSicherungslaufwerk.SelectedItem.ToString, "NorbeTia Sicherung")
        Else
            Quellverzeichnis = IO.Path.Combine(IO.Directory.GetParent(My.Application.Info.DirectoryPath).FullName, "Daten\")
            Zielverzeichnis = IO.Path.Combine(txtSicherungsverzeichnis.Text, "NorbeTia Sicherung")

            ' A missing source only ends the method silently in tablet mode. On desktop, GetFiles
            ' below throws instead, and the general error message reports it.
            If Not IO.Directory.Exists(Quellverzeichnis) Then Exit Sub
        End If

        Dim result = GsMessageBox.Show("Sie haben die automatische Sicherung von Projekten aktiviert." & vbNewLine & vbNewLine &
                 "Möchten Sie nun bereits vorab eine Sicherungskopie aller vorhandenen Projekte erzeugen?" &
                 If(Tablet_Version, String.Empty, (vbNewLine & vbNewLine & "Dies kann je nach Datenspeicher und Projektanzahl bis zu mehreren Minuten dauern.")),
                 Programmname, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                 MessageBoxDefaultButton.Button1)

        If result = DialogResult.Yes Then

            'Prüfen, ob Zielverzeichnis vorhanden ist
            Try
                ' The target is created before any copying, with its own error message, so a bad
                ' drive aborts before the form is disabled.
                If Not IO.Directory.Exists(Zielverzeichnis) Then
                    IO.Directory.CreateDirectory(Zielverzeichnis)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Zugriff auf das Sicherungsverzeichnis!")
                Exit Sub
            End Try

            Try

                ' The Finally re-enables the form on every path out of this Try, including errors.
                Form_Enabled = False
                Dim SicherungsDateiliste As String() = IO.Directory.GetFiles(Quellverzeichnis, "*.db")

                Using progress As New frmProgress()
                    progress.Init("Sicherung wird ausgeführt...", SicherungsDateiliste.Count)
                    progress.Show(Me)

                    For Each Original As String In SicherungsDateiliste
                        Try
                            ' A file with the same name in the target is overwritten. A failing
                            ' file is reported, and the loop goes on with the next one.
                            IO.File.Copy(Original, IO.Path.Combine(Zielverzeichnis, IO.Path.GetFileName(Original)), True)
                            gesicherte_Projekte += 1
                        Catch ex As Exception
                            Fehlermeldung(ex, "Fehler beim Sichern der Datei '" & IO.Path.GetFileName(Original) & "!")
                        End Try
                        ' The step is taken for every file whether it was copied or not, so the
                        ' bar reaches the count given to Init.
                        progress.PerformStep()
                    Next
                    progress.Close()
                End Using

            Catch ex As Exception
                Fehlermeldung(ex, "Allgemeiner Fehler beim Sichern der Projekte, die Sicherung wird abgebrochen!")
            Finally
                Form_Enabled = True
            End Try

            ' The message is shown only if at least one file was copied. For example, 1 gives the
            ' singular wording and 3 gives "3 Projekte wurden".
            If gesicherte_Projekte > 0 Then
                GsMessageBox.Show((If(gesicherte_Projekte = 1, "Ein Projekt wurde", gesicherte_Projekte & " Projekte wurden")) & " erfolgreich gesichert.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A negative Top is clamped to 0 so the title bar stays reachable. The geoid, framework
        ' and SDK checks then run in that order once the form is visible.
        If Me.Top < 0 Then
            Me.Top = 0
        End If
        Geoidtabelle_prüfen()

        'MS.NET Framework-Version älter als 4.8? Update
        FrameworkPrüfenUndInstallieren()
        Brimeto_TPSDK_Prüfen()
    End Sub

    Private Sub Combobox_GST_befüllen()
        ' Rebuilding the list changes the selection, which can mark the form dirty. Dirty is reset
        ' at the end only if it was clean before, and an existing dirty state is kept.
        Dim _Dirty = Dirty

        Try
            Dim untergrenze As String = String.Empty

            If cmbGPS_DefaultGST.Items.Count > 0 AndAlso cmbGPS_DefaultGST.SelectedItem IsNot Nothing Then
                untergrenze = CStr(cmbGPS_DefaultGST.SelectedValue)
            End If

            cmbGPS_DefaultGST.Items.Clear()
            ' An empty first entry allows "no default level". Selecting index 0 puts the box in
            ' that state before the previous value is searched again.
            cmbGPS_DefaultGST.Items.Add(String.Empty)
            For Each Stufe In _Genauigkeitsstufen
                cmbGPS_DefaultGST.Items.Add(Stufe.Wert)
            Next
            cmbGPS_DefaultGST.SelectedIndex = 0
            If Not String.IsNullOrEmpty(untergrenze) Then
                ' The previously selected value is restored by looking it up among the new
                ' entries. If it is no longer in the list, the box stays on the empty entry.
                Combobox_suche_Wert(cmbGPS_DefaultGST, untergrenze)
            End If

        Catch ex As Exception
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
        End Try
        If Not _Dirty Then Dirty = False
    End Sub

    ''' <summary>
    ''' Prüft die AUTOgraf Linienarten. Wenn diese nicht als Bemerkungszuweisung in den Bemerkungen vorhanden sind, werden diese ergänzt.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AUTOgraf_Linienarten_in_Bemerkungen_vorschlagen()
        ' The rows are only compared while the flag is set. The flag is cleared afterwards even if
        ' an error stopped the loop, so each edit leads to one pass.
        If _AUTOgraf_Linienarten_wurden_bearbeitet Then
            Try
                For Each row As DataGridViewRow In DataGridView_AUTOgraf.Rows
                    ' Rows whose first cell is empty, such as the grid's new-row placeholder, are
                    ' skipped.
                    Dim LB As String = CStr(row.Cells.Item(0).Value)
                    If LB Is Nothing Then
                        Continue For
                    End If
                    LB = LB.Trim.ToUpper
                    If LB = String.Empty Then
                        Continue For
                    End If

                    Dim LB_in_Bemerkungen_vorhanden As Boolean = False

                    For Each Bemerkung_row As DataGridViewRow In DataGridView_Bemerkungen.Rows
                        Dim Bemerkung As String = CStr(Bemerkung_row.Cells.Item(0).Value)
                        If Bemerkung Is Nothing Then
                            Continue For
                        End If
                        Bemerkung = Bemerkung.Trim.ToUpper
                        ' The match is by prefix after trimming and uppercasing. For example, the
                        ' line type "KS" counts as present if any remark starts with "KS" or
                        ' "[KS", so "KS Schacht" or "[KS]" both suffice.
                        If Bemerkung.StartsWith(LB) OrElse
                            Bemerkung.StartsWith("[" & LB) Then
                            LB_in_Bemerkungen_vorhanden = True
                            Exit For
                        End If
                    Next

                    If Not LB_in_Bemerkungen_vorhanden Then
                        Dim Zeile As New Bemerkung()
                        ' Missing line types are added in brackets. For example, "ks" becomes
                        ' "[KS]", while a value already starting with "[" is added as it stands.
                        ' The row goes into BS_Bemerkungen rather than directly into the grid.
                        Zeile.Wert = If(LB.StartsWith("["), LB, "[" & LB & "]")
                        BS_Bemerkungen.Add(Zeile)
                    End If

                Next
            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
            End Try
            _AUTOgraf_Linienarten_wurden_bearbeitet = False
        End If
    End Sub

End Class
