' Console entry point that writes this device's identity to a .gid file in the program folder. It
' removes earlier Softlock*.gid files, then builds five lines: a hashed device ID, serial number,
' device name, Bluetooth MAC and owner name. It writes them as UTF-8, stores the device ID in
' Geräteinformationen if none is set yet, and tries to copy the file to the desktop. Unless
' "silent" is given, it prints instructions and offers to clear the stored ID when Delete is
' pressed.
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Module Softlock

    <STAThread>
    Public Sub Main(args As String())
        Dim Silent As Boolean = False
        Dim KeyIstUeberJahrAlt As Boolean
        ' Any argument equal to "silent", ignoring case and surrounding spaces, suppresses all
        ' console output and key waits.
        For Each Arg In args
            If Arg.ToLower.Trim = "silent" Then Silent = True

        Next

        If Silent = False Then
            Console.WriteLine("NorbeTia - Softlockmaker")
            Console.WriteLine("--------")
            Console.WriteLine("")
        End If
        ' Old files are removed first, including those named after other devices, so only the new
        ' file is left. Read-only files are unlocked first, because File.Delete fails on them.
        For Each S In System.IO.Directory.GetFiles(ProgrammPfad, "Softlock*.gid")
            RemoveWriteProtection(S)
            System.IO.File.Delete(S)
        Next
        ' The byte ID is turned into a string and MD5-hashed, so the file carries only the hash.
        Dim deviceid As String = Geräteinformationen.GetMD5(Geräteinformationen.ByteArrayToString(Geräteinformationen.GetDevice_ID(KeyIstUeberJahrAlt, ""))) 'MD5 -> Absicherung gegen Ausspähung
        Dim D As String = ""
        D &= deviceid & Environment.NewLine
        D &= Geräteinformationen.GetDevice_Serial() & Environment.NewLine
        D &= Geräteinformationen.GetDevice_Name() & Environment.NewLine
        D &= Geräteinformationen.GetBluetoothMAC() & Environment.NewLine
        ' The owner line has no trailing newline, giving exactly five lines.
        D &= Geräteinformationen.GetOwnerName()
        Dim Dateiname As String
        ' An empty device name gives "Softlock.gid"; a device name such as "PDA1" gives
        ' "Softlock_PDA1.gid".
        If Geräteinformationen.GetDevice_Name() = "" Then
            Dateiname = System.IO.Path.Combine(ProgrammPfad, "Softlock.gid")
        Else
            Dateiname = System.IO.Path.Combine(ProgrammPfad, "Softlock_" & Geräteinformationen.GetDevice_Name() & ".gid")
        End If

        ' FileMode.Create truncates any existing file of the same name.
        Using FS As New System.IO.FileStream(Dateiname, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.ReadWrite)
            Using SW As New IO.StreamWriter(FS, System.Text.Encoding.UTF8)
                SW.Write(D)
            End Using
        End Using
        ' Set only when empty, so the first ID recorded stays until the reset below clears it.
        If Geräteinformationen.DeviceID_bei_Softlockerstellung = String.Empty Then Geräteinformationen.DeviceID_bei_Softlockerstellung = deviceid
        ' Any failure of the desktop copy is swallowed; the file still exists in the program
        ' folder.
        Try
            IO.File.Copy(Dateiname, IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, IO.Path.GetFileName(Dateiname)), True)
        Catch ex As Exception
        End Try
        If Silent = False Then

            Console.WriteLine("Es wurde die Datei " & IO.Path.GetFileName(Dateiname) & " erzeugt und auf dem Desktop abgelegt.")
            Console.WriteLine("Bitte schicken Sie diese Datei an info@vendor.example")
            Console.WriteLine("")

            Console.WriteLine("Bitte drücken Sie eine Taste")
            Dim k = Console.ReadKey()
            ' Only the Delete key leads to the reset prompt; any other key ends the program.
            If k.Key = ConsoleKey.Delete Then
                Console.WriteLine()
                Console.WriteLine("Kennung zurücksetzen (J/N)?")
                ' Only "j", ignoring case and spaces, clears the stored ID; any other answer
                ' cancels.
                If Console.ReadLine.Trim.ToLower = "j" Then
                    Geräteinformationen.DeviceID_bei_Softlockerstellung = String.Empty
                    Console.WriteLine("OK.")
                Else
                    Console.WriteLine("Abgebrochen.")
                End If
                Console.ReadKey()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False if the file is missing or the attribute change throws. The Xor clears the
    ''' ReadOnly bit only because the bit was just checked to be set.
    ''' </summary>
    Private Function RemoveWriteProtection(ByVal sFile As String) As Boolean
        ' -----------------------------------------------------------------------------------------------------------------------------------------
        ' Die Funktion entfernt mit der write-protection bei einer Datei auf einer Schreib-CD
        ' oder auf einer NETwork-Verbindung
        ' -----------------------------------------------------------------------------------------------------------------------------------------
        Dim bErfolg As Boolean

        bErfolg = True
        If Not IO.File.Exists(sFile) Then
            bErfolg = False
        Else
            Dim fInfo As New IO.FileInfo(sFile)

            Try
                If fInfo.Attributes And IO.FileAttributes.ReadOnly Then
                    fInfo.Attributes = fInfo.Attributes Xor IO.FileAttributes.ReadOnly
                End If
            Catch
                bErfolg = False
            End Try

            fInfo = Nothing
        End If

        Return bErfolg
    End Function

    ''' <summary>
    ''' Folder of the running executable, used for both the cleanup and the output file.
    ''' </summary>
    Private ReadOnly Property ProgrammPfad As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>
    ''' P/Invoke declaration for GetDeviceUniqueID in coredll.dll, the Windows CE core library.
    ''' pcbDeviceIDOutput is passed ByRef, so the size comes back in it.
    ''' </summary>
    Friend NotInheritable Class NativeMethods

        <DllImport("coredll.dll", SetLastError:=True, CharSet:=CharSet.Ansi, ExactSpelling:=True)>
        Public Shared Function GetDeviceUniqueID(appdata() As Byte, cbApplictionData As Integer, _
                                                dwDeviceIDVersion As Integer, deviceIDOuput() As Byte, _
                                                ByRef pcbDeviceIDOutput As Integer) As Integer
        End Function
    End Class



End Module
