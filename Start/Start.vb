Imports GEO_mobile.Funktionen

Module Start
    Declare Function CreateMutex Lib "coredll.dll" (ByVal lpMutexAttributes As IntPtr, ByVal InitialOwner As Boolean, ByVal MutexName As String) As IntPtr
    Declare Function ReleaseMutex Lib "coredll.dll" (ByVal hMutex As IntPtr) As Boolean
    Public Const NATIVE_ERROR_ALREADY_EXISTS As Integer = 183

    <MTAThread()> _
    Public Sub Main()
        If IsInstanceRunning() Then Exit Sub ' existiert bereits ein anderer Prozess, wird dieser Start beendet!

        Dim faktor_breite As Double
        Dim faktor_hoehe As Double
        ' Factors relate the screen to a 240x320 portrait or 320x240 landscape base; 480x640
        ' portrait gives 2 for both.
        If ist_Hochformat_Bildschirm() Then
            faktor_breite = Bildschirm_width() / 240
            faktor_hoehe = Bildschirm_height() / 320
        Else
            faktor_breite = Bildschirm_width() / 320
            faktor_hoehe = Bildschirm_height() / 240
        End If

        Using frmSplash = New frmSplash
            ' Portrait replaces the 270x70 designer size with 200x50; factor 2 makes that 400x100.
            If ist_Hochformat_Bildschirm() Then
                frmSplash.Size = New System.Drawing.Size(200, 50)
            End If
            frmSplash.Width *= faktor_breite
            frmSplash.Height *= faktor_hoehe
            ' On a 480x640 screen, a 400x100 splash lands at (40, 270).
            frmSplash.Location = New Point(Bildschirm_width() / 2 - frmSplash.Width / 2, _
                                           Bildschirm_height() / 2 - frmSplash.Height / 2)
            frmSplash.Show()
            ' Lets the splash paint before the blocking calls below.
            Application.DoEvents()
            ' Hinweis: Vollbildmodus_aktivieren muß vor GEO_mobile_starten ausgeführt werden, da es sonst mit dem 
            ' Select-Dialog zur Auswahl der Projekte kollidiert (die Vollbildanzeige verhindert so die Anzeige 
            ' des Select-Dialogs).
            Vollbildmodus_aktivieren()
            Application.DoEvents()

            ' The error is shown here so the splash still closes and fullscreen is turned off
            ' afterwards.
            Try
                GEO_mobile.Start_EXE_Hilfsklasse.GEO_mobile_starten()
            Catch ex As Exception
                Fehlerdialog(ex, "Unbehandelter Fehler in NorbeTia!")
            End Try
            frmSplash.Close()
        End Using

        Vollbildmodus_deaktivieren()

        If GEO_mobile.Globale_Objekte.Neustart_nach_Beenden Then
            Dim startinfo = New ProcessStartInfo()
            startinfo.FileName = System.IO.Path.Combine(GEO_mobile.Globale_Objekte.ProgrammPfad, "Softlock.exe")
            startinfo.Arguments = "restart"
            startinfo.WorkingDirectory = GEO_mobile.Globale_Objekte.ProgrammPfad
            Process.Start(startinfo)
        End If

        Select Case NorbeTia.Platforminfo.Platforminfo.Gerätetyp
            Case NorbeTia.Platforminfo.Platforminfo.mögliche_Gerätetypen.MC7090 _
                , NorbeTia.Platforminfo.Platforminfo.mögliche_Gerätetypen.IND1100 _
                , NorbeTia.Platforminfo.Platforminfo.mögliche_Gerätetypen.MC7598
                ' der Prozess muss hart gekillt (getötet) werden, weil er ansonsten nicht vollständig
                ' mit richtiger Shell-Benachrichtigung beendet wird, wenn vorher eine andere Anwendung beendet 
                ' wurde (und nicht vom Akku-Saver im Sleep gesetzt wurde bzw. die Anwendung komplett geschlossen wurde).
                ' Sollte es Probleme mit Visual Studio (in der das App nicht mehr debugbar sein, weil der fehlerhafte Prozess 
                ' auch nach Beenden der Debug-Session nicht beendet wird, muss die oberste Zeile auskommeniert werden! NorbeTia
                ' wird dann aber nicht korrekt beendbar sein!
                If Not System.Diagnostics.Debugger.IsAttached Then
                    ' Kill ends the process here, after a requested restart has been started above.
                    Process.GetCurrentProcess.Kill()
                End If
        End Select
    End Sub

    Public Function IsInstanceRunning() As Boolean
        ' Declare sets SetLastError, so GetLastWin32Error reports this CreateMutex call; an
        ' existing mutex still returns a handle.
        Dim MutexHandle As IntPtr = CreateMutex(IntPtr.Zero, True, "NorbeTia Start")
        If Runtime.InteropServices.Marshal.GetLastWin32Error() = NATIVE_ERROR_ALREADY_EXISTS Then
            Return True
        End If
        Return False
    End Function


End Module
