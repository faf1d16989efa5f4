''' <summary>
''' Shows a logo on the Today screen and, when tapped, launches a program found through a shortcut
''' or by searching the file system. A click runs NorbeTia_starten and then repaints.
''' NorbeTia_starten first tries the target named in the shortcut's first line. If that fails, it
''' searches "\programme", then "\program files", then the whole tree from "/", moving on only while
''' nothing has been found. The recursive search returns the "start.exe" of the first folder, in
''' sorted depth-first order, that also holds "geo mobile.exe".
''' </summary>
<ChrisTec.WindowsMobile.TodayScreen.TodayScreenItemAttribute("NorbeTia")> _
Public Class UserControl1

    Inherits System.Windows.Forms.UserControl

    Private Sub UserControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        NorbeTia_starten()
        Refresh()
    End Sub

    ''' <summary>
    ''' Leaving out the base call means the background is never erased, so only the logo is drawn
    ''' over what is already shown.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub UserControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim oImageAttributes As New System.Drawing.Imaging.ImageAttributes
        Using oLogo As System.Drawing.Image = My.Resources.NorbeTia_Logo
        ' The logo is stretched into the middle half of the control at full height, whatever the
        ' image's own proportions; for a 240×40 control the target is x 60, width 120, height 40.
        e.Graphics.DrawImage( _
            oLogo, _
            New System.Drawing.Rectangle( _
                CType(Bounds.Width / 4, Integer), _
                0, _
                CType(Bounds.Width / 2, Integer), _
                Bounds.Height _
                ), _
            0, 0, _
            oLogo.Width, _
            oLogo.Height, _
            Drawing.GraphicsUnit.Pixel, _
            oImageAttributes)
        End Using
    End Sub

    Private Sub NorbeTia_starten()
        'NorbeTia aus Shortcut auslesen und starten
        Dim NorbeTia_Startseite As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Programs), "NorbeTia.lnk")

        If System.IO.File.Exists(NorbeTia_Startseite) Then
            ' Name an richtiger Stelle: auslesen
            Using Shortcut As New System.IO.StreamReader(NorbeTia_Startseite, System.Text.Encoding.Default, True)
                Dim line As String = Shortcut.ReadLine()
                ' Only the first line is read. Everything from its first double quote on, with all
                ' quotes removed, is taken as the path, so a line like 0#"\Windows\a.exe" yields
                ' \Windows\a.exe.
                If line.Contains(Chr(34)) Then
                    NorbeTia_Startseite = line.Substring(line.IndexOf(Chr(34))).Replace(Chr(34), "")
                    ' If that path does not exist, the code falls through to the file-system
                    ' search.
                    If System.IO.File.Exists(NorbeTia_Startseite) Then
                        System.Diagnostics.Process.Start(NorbeTia_Startseite, String.Empty)
                        Return
                    End If
                End If
            End Using
        End If

        'Start-EXE von NorbeTia suchen
        NorbeTia_Startseite = String.Empty

        If System.IO.Directory.Exists("\programme") Then
            NorbeTia_Startseite = NorbeTia_Start_EXE_suchen("\programme")
        End If

        If NorbeTia_Startseite = String.Empty AndAlso System.IO.Directory.Exists("\program files") Then
            NorbeTia_Startseite = NorbeTia_Start_EXE_suchen("\program files")
        End If

        If NorbeTia_Startseite = String.Empty Then
            NorbeTia_Startseite = NorbeTia_Start_EXE_suchen("/")
        End If

        If Not (NorbeTia_Startseite = String.Empty) Then
            System.Diagnostics.Process.Start(NorbeTia_Startseite, String.Empty)
            Return
        End If

        MsgBox("NorbeTia nicht gefunden!")
    End Sub

    Private Function NorbeTia_Start_EXE_suchen(ByVal Verzeichnis As String) As String
        'NorbeTia-Startseite suchen
        Dim SubFolders As String()

        Dim Exes As String()
        Try
            ' Symbolic links are not followed: they can lead back into the tree (e.g. /usr/bin/X11 -> .).
            If (System.IO.File.GetAttributes(Verzeichnis) And System.IO.FileAttributes.ReparsePoint) <> 0 Then Return String.Empty
            Exes = System.IO.Directory.GetFiles(Verzeichnis, "geo mobile.exe")
            SubFolders = System.IO.Directory.GetDirectories(Verzeichnis)
        Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is System.IO.IOException
            ' A folder that cannot be read, or that vanished meanwhile (e.g. under /proc), is skipped.
            Return String.Empty
        End Try

        ' A folder counts only if it holds both files: "geo mobile.exe" marks it, but "start.exe"
        ' is what gets returned.
        If Exes.Count > 0 Then
            Dim exepfad As String = System.IO.Path.Combine(Verzeichnis, "start.exe")
            If System.IO.File.Exists(exepfad) Then
                Return exepfad
            End If
        End If

        ' Sorting makes the search visit subfolders alphabetically, so when several folders match,
        ' the first one reached depth-first in that order wins.
        Array.Sort(Of String)(SubFolders)
        For Each folder As String In SubFolders
            Dim fullpath As String = NorbeTia_Start_EXE_suchen(folder)
            If fullpath <> String.Empty Then Return fullpath
        Next folder

        Return String.Empty

    End Function
End Class
