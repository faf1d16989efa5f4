' Starts NorbeTia: Main runs a fixed chain of startup checks, and any of them can end the program
' before a window appears. It then routes the events of NorbeTia.Basis to handlers in Funktionen
' and shows the MDI parent form modally until the user closes it. Skalierung_initialisieren has to
' run first, because it sets the global scaling factors and creates
' Globale_Objekte.myMDIParentform, which later steps and other forms use. The steps share state
' through Globale_Objekte, the registry and INI helpers, and a path file under
' CommonApplicationData. BRIMETO_DLL_CleanUp runs on each start until a registry flag marks it as
' done.
Imports GEO_mobile
Namespace Global.NorbeTia
Module NorbeTia

    ''' <summary>
    ''' Each value is a distinct power of two, so values can be OR-combined into one mask for
    ''' SetDisplayAutoRotationPreferences.
    ''' </summary>
    Public Enum ORIENTATION_PREFERENCE As Integer
        ORIENTATION_PREFERENCE_NONE = 0
        ORIENTATION_PREFERENCE_LANDSCAPE = 1
        ORIENTATION_PREFERENCE_PORTRAIT = 2
        ORIENTATION_PREFERENCE_LANDSCAPE_FLIPPED = 4
        ORIENTATION_PREFERENCE_PORTRAIT_FLIPPED = 8
    End Enum

    ''' <summary>
    ''' The empty body is never executed; DllImport binds the call to the User32 export. The Boolean
    ''' result is ignored at the only call site in Main.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("User32.dll", EntryPoint:="SetDisplayAutoRotationPreferences")>
    Private Function SetDisplayAutoRotationPreferences(ByVal value As Integer) As Boolean
    End Function

    Public Sub Main(args As String())

        Test_neue_Funktionen()

        ' SetProfileRoot has to come before StartProfile, or StartProfile has no folder to write
        ' to. The profile file is kept next to the executable and used to speed up JIT compilation
        ' on later starts.
        System.Runtime.ProfileOptimization.SetProfileRoot(Application.StartupPath)
        ' Start-Profil durchsuchen und starten.
        System.Runtime.ProfileOptimization.StartProfile("NorbeTia.opt")

        ' On False, Main returns before anything else is set up and the process ends; the error
        ' dialog has already been shown inside Skalierung_initialisieren.
        If Skalierung_initialisieren() = False Then Exit Sub
        Funktionen.Initialisiere_Renvaren_Messagebox()
        GEORGTOGO_Programmpfad_initialisieren()


        'Test, ob bereits NorbeTia-Instanz läuft:
        Try
            ' Another process counts as a running instance only if its name matches this
            ' assembly's name, ignoring case, and its Id differs from the current process.
            Dim myProc() = System.Diagnostics.Process.GetProcesses()
            For Each proc As System.Diagnostics.Process In myProc
                If proc.ProcessName.ToLower = My.Application.Info.AssemblyName.ToLower Then
                    If proc.Id <> Process.GetCurrentProcess().Id Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("NorbeTia läuft bereits!" & System.Environment.NewLine & System.Environment.NewLine &
                                       "Eine weitere Instanz kann nicht gestartet werden.",
                                       MessageBoxButtons.OK,
                                       MessageBoxDefaultButton.Button1,
                                       MessageBoxIcon.Information,
                                       CType(-1, MessageBoxDefaultButton))
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            ' If enumerating processes fails, start-up continues as if no other instance exists;
            ' the Stop only breaks into an attached debugger.
            If Debugger.IsAttached Then Stop
        End Try

        'Prüfen, ob Querformat, sonst Programm beenden:
        If Funktionen.Bildschirm_height > Funktionen.Bildschirm_width Then
            ' Only a taller-than-wide screen is rejected; a square screen passes this check.
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("NorbeTia ist auf die Darstellung im Querformat ausgelegt:" & System.Environment.NewLine &
                                                               System.Environment.NewLine &
                                                               "Bitte rotieren Sie den Bildschirm entsprechend und starten das Programm erneut.",
                                                               MessageBoxButtons.OK,
                                                               MessageBoxDefaultButton.Button1,
                                                               MessageBoxIcon.None,
                                                               CType(-1, MessageBoxDefaultButton))
            ' Application.Exit alone would let Main keep running, so Kill ends the process right
            ' away.
            Application.Exit()
            Process.GetCurrentProcess.Kill()
        End If

        Try
            ' > Windows 8 or Windows Server 2012
            If (Environment.OSVersion.Version.Major > 6) OrElse (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor >= 2) Then
                ' 1 Or 4 gives 5, so the system may auto-rotate only to landscape or flipped
                ' landscape, never to portrait. The version check limits the call to Windows 6.2
                ' and later, and the Catch keeps a failed call from stopping start-up.
                SetDisplayAutoRotationPreferences(ORIENTATION_PREFERENCE.ORIENTATION_PREFERENCE_LANDSCAPE Or ORIENTATION_PREFERENCE.ORIENTATION_PREFERENCE_LANDSCAPE_FLIPPED)
            End If
        Catch ex As Exception
        End Try


        'Generische Version unserer Lizenzprüfung
        If Funktionen.Prüfe_Lizenz() = False Then
            ' The cursor is reset before the process is killed.
            Funktionen.Cursor_Default()
            Application.Exit()
            Process.GetCurrentProcess.Kill()
        End If

        'Startprojekt bestimmen:
        If args.Length > 0 Then
            ' Each argument that contains ".db" sets Startprojektname to the text before the first
            ' ".db", trimmed, so "Projekt1.db" gives "Projekt1". If several arguments match, the
            ' last one wins.
            For i As Integer = 0 To args.Length - 1
                If args(i).Contains(".db") Then
                    Dim tmp As String = args(i)
                    If tmp.Length > 3 Then
                        tmp = tmp.Substring(0, tmp.IndexOf(".db")).Trim
                        Globale_Objekte.Startprojektname = tmp
                    End If
                End If
            Next
        End If


        ' Only a comma as the decimal separator is accepted; with any other separator Main returns
        ' and the program ends.
        If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator <> "," Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen(
                "Regionaleinstellung nicht unterstützt!" & System.Environment.NewLine &
                System.Environment.NewLine &
                "Bitte prüfen Sie unter Systemsteuerung -> Ländereinstellungen, welche Region eingestellt ist (empfohlen: 'Deutsch')." & System.Environment.NewLine &
                System.Environment.NewLine &
                "Insbesondere ist als Dezimaltrennzeichen ein Komma festzulegen!",
                MessageBoxButtons.OK,
                MessageBoxDefaultButton.Button1,
                MessageBoxIcon.Information,
                CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        'Verzeichnisse prüfen / festlegen:
        Dim tmpExportPfad As String = Globale_Objekte.ExportPfad
        Dim tmpImportPfad As String = Globale_Objekte.ImportPfad
        Dim tmpDatenPfad As String = Globale_Objekte.DatenPfad

        ' This has to run before the TPSDK logging flags below are set and before any device code
        ' loads the Brimeto DLLs.
        BRIMETO_DLL_CleanUp()

        ' Only the exact INI value "1" turns on logging, and it does so for both the GNSS and the
        ' Tachymeter TPSDK function sets.
        If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.BRIMETO_Log) = "1" Then
            Global.NorbeTia.GNSS.Funktionen_Brimeto_TPSDK.Logdatei_schreiben = True
            Global.NorbeTia.Tachymeter.Funktionen_Brimeto_TPSDK.Logdatei_schreiben = True
        End If

        'Events von NorbeTia.Basis mit Funktionen belegen:
        AddHandler Global.NorbeTia.Basis.Funktionen.EventFehlerdialog, AddressOf Funktionen.Fehlerdialog
        ' Basis raises these events and the handlers here carry out dialogs, logging, wait
        ' dialogs, cursor changes and GNSS connection tests. An event left without a handler does
        ' nothing when raised in Basis, so every event has to be hooked before the forms run.
        AddHandler Global.NorbeTia.Basis.Funktionen.EventFehlerlogDateiSchreiben, AddressOf Funktionen.Fehler_Log_Datei_schreiben
        AddHandler Global.NorbeTia.Basis.Funktionen.EventHinweis_mit_Timeout_schließen, AddressOf Funktionen.Hinweis_mit_Timeout_schließen
        AddHandler Global.NorbeTia.Basis.Funktionen.EventHinweisMitTimeoutAnzeigen, AddressOf Funktionen.Hinweis_mit_Timeout_anzeigen
        AddHandler Global.NorbeTia.Basis.Funktionen.EventMessagebox, AddressOf Funktionen.Messagebox_mit_Standardbuttons_anzeigen_mit_ByRef_Rückgabe
        AddHandler Global.NorbeTia.Basis.Funktionen.EventMessagebox_mit_Auswahlliste_anzeigen, AddressOf Funktionen.Messagebox_mit_Auswahlliste_anzeigen_mit_ByRef_Rückgabe
        AddHandler Global.NorbeTia.Basis.Funktionen.EventWarteDialogAnzeigen, AddressOf Funktionen.WarteDialogAnzeigen
        AddHandler Global.NorbeTia.Basis.Funktionen.EventWarteDialogPerformStep, AddressOf Funktionen.WarteDialogPerformStep
        AddHandler Global.NorbeTia.Basis.Funktionen.EventWarteDialogPerformStepMitInfoText, AddressOf Funktionen.WarteDialogPerformStepMitInfoText
        AddHandler Global.NorbeTia.Basis.Funktionen.EventWarteDialogAbgebrochenPrüfen, AddressOf Funktionen.WarteDialogAbgebrochenPrüfen
        AddHandler Global.NorbeTia.Basis.Funktionen.EventWarteDialogSchließen, AddressOf Funktionen.WarteDialogSchließen
        AddHandler Global.NorbeTia.Basis.Funktionen.EventBluetooth_Geräte_Auswahldialog, AddressOf Funktionen.GPS.Bluetooth_Geräte_Auswahldialog_GPS
        AddHandler Global.NorbeTia.Basis.Funktionen.EventInit_Verbindungstest_GNSS, AddressOf Funktionen.GPS.Init_Verbindungstest_GPS
        AddHandler Global.NorbeTia.Basis.Funktionen.EventLog_Verbindungstest_GNSS, AddressOf Funktionen.GPS.Log_Verbindungstest_GPS
        AddHandler Global.NorbeTia.Basis.Funktionen.EventLog_Verbindungstest_anzeigen_GNSS, AddressOf Funktionen.GPS.Log_Verbindungstest_anzeigen_GPS
        AddHandler Global.NorbeTia.Basis.Funktionen.EventCursor_Default, AddressOf Funktionen.Cursor_Default
        AddHandler Global.NorbeTia.Basis.Funktionen.EventCursor_Waitcursor, AddressOf Funktionen.Cursor_Waitcursor
        AddHandler Global.NorbeTia.Basis.Funktionen.EventGetVersionsnummer, AddressOf Funktionen.GetVersionsnummer
        AddHandler Global.NorbeTia.Basis.Funktionen.EventistIXRITRALizenz, AddressOf Funktionen.ist_IXRITRA_Lizenz_mit_ByRef_Rückgabe

        Try
            ' myMDIParentform was created in Skalierung_initialisieren; without that call this
            ' line would throw.
            If Not Globale_Objekte.Tastatur_anzeigen_x86 Then
                'Tastaturbutton einblenden
                Globale_Objekte.myMDIParentform.Tastatur_anzeigen(False)
            End If

            ' frmMain is shown as a non-modal MDI child first, so it is already inside the parent
            ' when the parent opens.
            Globale_Objekte.myfrmMain = New frmMain
            Globale_Objekte.myfrmMain.MdiParent = Globale_Objekte.myMDIParentform
            Globale_Objekte.myfrmMain.Show()

            ' ShowDialog blocks Main until the parent form closes. An exception that reaches this
            ' point is shown once, and then Main carries on to clean up and end.
            Globale_Objekte.myMDIParentform.ShowDialog()
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Unbehandelter Fehler aufgetreten. NorbeTia wird beendet.")
        End Try

        Try
            ' frmMain is disposed only after the parent has closed, and any error while disposing
            ' is ignored.
            If Not Globale_Objekte.myfrmMain Is Nothing Then Globale_Objekte.myfrmMain.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets the X and Y scaling factors from the screen size and creates the MDI parent form; it
    ''' returns False only if creating the form throws.
    ''' </summary>
    Private Function Skalierung_initialisieren() As Boolean
        Rem Skalierung initialisieren:
        If Globale_Objekte.Tastatur_anzeigen_x86 Then
            ' The X divisor depends on the keyboard mode: 465 if Tastatur_anzeigen_x86 is set,
            ' else 322. At a width of 1280 this gives 2.75 or about 3.98.
            Globale_Objekte.Skalierungsfaktor_X = Funktionen.Bildschirm_width / 465
        Else
            Globale_Objekte.Skalierungsfaktor_X = Funktionen.Bildschirm_width / 322
        End If
        ' The Y divisor depends on the aspect ratio. 1280x800 gives exactly 1.6, so Y = 800 / 285
        ' ≈ 2.81. 1024x768 rounds to 1.33 and uses 350, giving about 2.19. 1920x1080 (1.78) falls
        ' to the last branch: 1080 / 270 = 4.
        If Global.NorbeTia.Basis.Funktionen.Runden(Funktionen.Bildschirm_width / Funktionen.Bildschirm_height, 1) = 1.6 Then
            Globale_Objekte.Skalierungsfaktor_Y = Funktionen.Bildschirm_height / 285
        ElseIf Global.NorbeTia.Basis.Funktionen.Runden(Funktionen.Bildschirm_width / Funktionen.Bildschirm_height, 2) <= 1.33 Then
            Globale_Objekte.Skalierungsfaktor_Y = Funktionen.Bildschirm_height / 350
        Else
            Globale_Objekte.Skalierungsfaktor_Y = Funktionen.Bildschirm_height / 270
        End If

        ' The form is created after the factors are set, so its construction can already use them.
        Try
            'Globale Formvariable anlegen:
            Globale_Objekte.myMDIParentform = New MDIParentform
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler bei der Initialisierung des Hauptformulars!")
            Return False
        End Try

        Return True
    End Function

    Private Sub GEORGTOGO_Programmpfad_initialisieren()
        Try
            ' Publishes the executable path in CommonApplicationData\IXRITRA\NorbeTia_Pfad.txt.
            ' The file is rewritten on every start in the ANSI code page, and failures are
            ' ignored.
            Dim DirectoryPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "IXRITRA")
            Dim FullPath As String = IO.Path.Combine(DirectoryPath, "NorbeTia_Pfad.txt")

            If Not IO.Directory.Exists(DirectoryPath) Then IO.Directory.CreateDirectory(DirectoryPath)
            ' FileMode.Create truncates an existing file. FileShare.ReadWrite lets other processes
            ' read the file while it is being written.
            Using myStream As New System.IO.FileStream(FullPath, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                Using myStreamWriter As New System.IO.StreamWriter(myStream, System.Text.Encoding.Default)
                    myStreamWriter.WriteLine(Application.ExecutablePath)
                End Using
            End Using
        Catch ex As Exception
            If Debugger.IsAttached = True Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes Brimeto*.dll files from the program folder that have no name match in the lib
    ''' folders.
    ''' </summary>
    Private Sub BRIMETO_DLL_CleanUp()
        Try
            ' The registry flag turns this into a one-time cleanup, so later starts skip it once
            ' the flag reads "1".
            If Funktionen.RegRead_MIDEVO("Update", "TPSDK_210607", "0") <> "1" Then
                Dim liste_versions_Files As List(Of String)
                ' Keeps any Brimeto*.dll in the program folder whose file name also appears in
                ' lib\brasatec\bin or lib\csi, and deletes the rest. If either folder is missing,
                ' GetFiles throws and nothing is deleted.
                liste_versions_Files = IO.Directory.GetFiles(IO.Path.Combine(My.Application.Info.DirectoryPath, "lib", "brasatec", "bin")).ToList
                liste_versions_Files.AddRange(IO.Directory.GetFiles(IO.Path.Combine(My.Application.Info.DirectoryPath, "lib", "csi")).ToList)
                ' Only the file names are compared, so a DLL of the same name in either lib folder
                ' keeps the copy in the program folder, whatever its content.
                For Each file As String In IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "Brimeto*.dll").ToList
                    Dim Included As Boolean = False
                    For Each entry As String In liste_versions_Files
                        If IO.Path.GetFileName(entry) = IO.Path.GetFileName(file) Then
                            Included = True
                            Exit For
                        End If
                    Next
                    If Included = False Then
                        'Delete file
                        System.IO.File.Delete(file)
                    End If
                Next
                ' The flag is written only after the whole loop ends without an exception. If a
                ' delete or GetFiles throws, the cleanup runs again on the next start.
                Funktionen.RegWrite_MIDEVO("Update", "TPSDK_210607", "1")
            End If
        Catch ex As Exception
            Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim BRIMETO-DLL-Cleanup!", False)
            If Debugger.IsAttached = True Then
                Stop
            End If
        End Try
    End Sub

    Private Sub Test_neue_Funktionen()

    End Sub

End Module
End Namespace
