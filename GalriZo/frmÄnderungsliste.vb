' Shows a change list in the form's browser: the given URL if a trial download of it gives a
' non-empty file, otherwise the copy stored beside the application.
Imports Ixritra.Funktionen
Imports System.IO

Public Class frmÄnderungsliste

    Public Sub New(ByVal url As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Dim isOnlineAvailable As Boolean = False

        'ist das online verfügbar?
        Dim tmpFile As String = Path.GetTempFileName
        Try
            Funktionen.DownloadFile(url, tmpFile)
            ' GetTempFileName creates the file empty, so only a non-empty download counts, and any
            ' exception leaves the flag False.
            isOnlineAvailable = File.Exists(tmpFile) AndAlso File.ReadAllBytes(tmpFile).Count > 0
        Catch ex As Exception

        Finally
            ' The download only tests reachability, so the file is removed either way.
            File.Delete(tmpFile)
        End Try

        WebBrowser1.AllowNavigation = True
        WebBrowser1.WebBrowserShortcutsEnabled = True
        If Not isOnlineAvailable Then
            'ist hier lokal bereitgestellt:
            Dim loc As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Änderungsliste\Änderungsliste.html")
            ' If the local copy is missing too, the original URL is still navigated.
            If File.Exists(loc) Then
                url = loc
            End If
        End If


        WebBrowser1.Navigate(url)

    End Sub


End Class
