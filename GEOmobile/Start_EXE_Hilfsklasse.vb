''' <summary>
''' Entry for the launcher start.exe (010): it shows its splash, switches to full screen and then runs
''' GEO mobile's own start-up in its process.
''' </summary>
Public NotInheritable Class Start_EXE_Hilfsklasse

    ''' <summary>
    ''' Runs GEO mobile as its own Sub Main does (licence check, main window, message loop), with the
    ''' launcher's command line; returns when the program ends.
    ''' </summary>
    Public Shared Sub GEO_mobile_starten()
        Global.NorbeTia.NorbeTia.Main(Environment.GetCommandLineArgs().Skip(1).ToArray())
    End Sub

End Class

Partial Public NotInheritable Class Funktionen

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="FindWindowW", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)>
    Private Shared Function FindWindow_CE(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="ShowWindow")>
    Private Shared Function ShowWindow_CE(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Hides the Windows CE task bar, so that GEO mobile has the whole screen.
    ''' </summary>
    Public Shared Sub Vollbildmodus_aktivieren()
        Taskleiste_CE_anzeigen(False)
    End Sub

    ''' <summary>
    ''' Shows the Windows CE task bar again.
    ''' </summary>
    Public Shared Sub Vollbildmodus_deaktivieren()
        Taskleiste_CE_anzeigen(True)
    End Sub

    Private Shared Sub Taskleiste_CE_anzeigen(ByVal anzeigen As Boolean)
        Try
            ' The shell's task bar window class; SW_SHOW = 5, SW_HIDE = 0.
            Dim hTaskleiste As IntPtr = FindWindow_CE("HHTaskBar", Nothing)
            If hTaskleiste <> IntPtr.Zero Then ShowWindow_CE(hTaskleiste, If(anzeigen, 5, 0))
        Catch ex As Exception
            ' Without the Windows CE shell there is no task bar to hide.
        End Try
    End Sub

End Class
