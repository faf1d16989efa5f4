Imports System.ComponentModel
Imports System.Threading
Imports System.Xml.Serialization
Imports WindowsFirewallHelper

Partial Public Class frmMain
    Inherits Form

    '************************************************************
    ' Klasse: Symbolcode (Kataster)
    '************************************************************
    Public Class Symbolcode
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
        ''' <summary>
        ''' Both flags default to True, so a new code applies to both areas until one is cleared.
        ''' </summary>
        Public Property Kataster As Boolean = True
        Public Property Topografie As Boolean = True
    End Class

    '************************************************************
    ' Klasse: Reflektorhoehe
    '************************************************************
    Public Class Reflektorhoehe
        ''' <summary>
        ''' This starts as Nothing, unlike the empty strings used for Bezeichner elsewhere, so
        ''' readers must handle null.
        ''' </summary>
        Public Property Bezeichner As String = Nothing
        Public Property Wert As String = String.Empty
        ''' <summary>
        ''' The default is fixed text and is not derived from Bezeichner or Wert.
        ''' </summary>
        Public Property zustaendigestelle As String = "Reflektorhöhe"

    End Class

    '************************************************************
    ' Klasse: Exzentrum
    '************************************************************
    Public Class Exzentrum
        Public Property zustaendigestelle As String = "linear"
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: Prisma
    '************************************************************
    Public Class Prisma
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
        Public Property ID As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: Abmarkungsart
    '************************************************************
    Public Class Abmarkungsart
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: Herkunft
    '************************************************************
    Public Class Herkunft
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: Genauigkeitsstufe
    '************************************************************
    Public Class Genauigkeitsstufe
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: EinKoordinatenstatus
    '************************************************************
    Public Class EinKoordinatenstatus
        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: Bemerkung
    '************************************************************
    Public Class Bemerkung
        Public Property Wert As String = String.Empty
    End Class

    '************************************************************
    ' Klasse: Meßstapel
    '************************************************************
    Public Class Meßstapel

        Public Property Name As String = String.Empty

    End Class

    '************************************************************
    ' Klasse: StandardWert
    '************************************************************
    Partial Public Class StandardWert
        Implements IXmlSerializable
        Public Property LST As String = String.Empty
        Public Property Wert As String = String.Empty
        Public Property FlächenMGH As String = String.Empty
        Public Property FlächenMRW As String = String.Empty
        Public Property KooStreckenMGH As String = String.Empty
        Public Property KooStreckenMRW As String = String.Empty
        Public Property Fehlergrenze As String = String.Empty
        Public Property Abbildung As String = "2"
        Public Property Abbildung_Text As String
            Get
                ' "0" maps to GK and "1" to UTM. Any other stored value, such as "5", reads as
                ' "lokal", and writing "lokal" back stores "2".
                Select Case Abbildung
                    Case "0"
                        Return "GK"
                    Case "1"
                        Return "UTM"
                    Case Else
                        Return "lokal"
                End Select
            End Get
            Set(value As String)
                Select Case value
                    Case "GK"
                        Abbildung = "0"
                    Case "UTM"
                        Abbildung = "1"
                    ' Any text other than "GK" or "UTM" stores "2", which matches the default.
                    Case Else
                        Abbildung = "2"
                End Select
            End Set
        End Property
        Public Property Fehlergrenze_Text As String
            Get
                Dim Suchtext As String = Fehlergrenze.ToLower.Trim
                ' Matching ignores case and outer spaces, and the combo item's own spelling is
                ' returned. It reads the items through the form's default instance.
                For index As Integer = 0 To frmMain.colFehlergrenzeCombo.Items.Count - 1
                    If frmMain.colFehlergrenzeCombo.Items(index).ToString.ToLower.Trim = Suchtext Then
                        Return CStr(frmMain.colFehlergrenzeCombo.Items(index))
                    End If
                Next
                ' This is the fallback for any value not in the list, including empty. The stored
                ' Fehlergrenze is left unchanged.
                Return "NRW ab 1996"
            End Get
            Set(value As String)
                ' Stored as given, without checking it against the list.
                Fehlergrenze = value
            End Set
        End Property
    End Class


    Private Sub cmdDatenaustauschExport_Click(sender As Object, e As EventArgs) Handles cmdDatenaustauschExport.Click

        ' The tab stays disabled until Finally, which runs on every exit path including an early
        ' Exit Sub.
        Try

            '' Zugriff auf Tab Datenaustausch erst einmal deaktivieren
            Me.Tab_Datenaustausch.Enabled = False

            '' Sicherstellen, dass die GUI-Änderung angewendet wird (und die Deaktivierung schon sichtbar ist)
            Application.DoEvents()

            '' Ziel-ZIP auswählen
            Using dlg As New SaveFileDialog
                dlg.AddExtension = True
                dlg.CheckPathExists = True
                dlg.DefaultExt = ".zip"
                dlg.FileName = "NorbeTia_Parameter.zip"
                dlg.Filter = "ZIP-Dateien (*.zip)|*.zip"
                dlg.OverwritePrompt = True
                dlg.Title = "NorbeTia-Parameter speichern unter..."
                dlg.ValidateNames = True

                If dlg.ShowDialog(Me) = DialogResult.OK Then

                    '' Pfad des zu sichernden Ordners ermitteln
                    Dim Parameterordner As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "NorbeTia Parameter")

                    '' Ziel-Parameterordner zunächst einmal ggf. vollständig löschen
                    If IO.Directory.Exists(Parameterordner) Then
                        ' Export and import share this temp folder. Clearing it first keeps files
                        ' left from an earlier run out of the archive.
                        IO.Directory.Delete(Parameterordner, True)
                    End If

                    '' Sicherstellen, dass ggf. eingegebene Einstellungen gespeichert sind, 
                    '' indem die Änderungen mit cmdok_click gespeichert werden
                    If Me.Dirty Then

                        '' Speichern-Button ausführen
                        Me.cmdOK_Click(cmdOK, Nothing)

                        '' Falls zwischenzeitlich ein Fehler aufgetreten ist: Abbrechen
                        If Me.Dirty Then
                            Exit Sub
                        End If

                    End If


                    ' The copy and packing only happen on the tablet version. The success message
                    ' below is shown either way.
                    If Funktionen.Tablet_Version Then

                        ''Quellpfad des zu kopierenden Ordners ermitteln
                        Dim Quellpfad As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter")
                        '' Ordnerinhalt in temporäres Verzeichnis kopieren
                        My.Computer.FileSystem.CopyDirectory(Quellpfad, Parameterordner, True)

                        '' temporäres Parameterverzeichnis von möglicherweise vorhandenen und zum Export nicht nötigen Einträgen bereinigen (z.B. Logdatei)
                        Datenaustausch_temporären_Parameterordner_bereinigen(Parameterordner, True)

                        '' ZIP-Datei anlegen
                        If IO.File.Exists(dlg.FileName) Then
                            ' The user already confirmed overwriting in the dialog. The old file
                            ' is removed so the archive is written to a fresh file.
                            IO.File.Delete(dlg.FileName)
                        End If

                        Funktionen.OrdnerPacken(Parameterordner, dlg.FileName)

                    End If

                    GsMessageBox.Show("Einstellungen erfolgreich gesichert.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.TabControl2.SelectedTab = Tab_Einrichtung

                End If
            End Using

        Catch ex As Exception
            '' Bei ThreadAbortException keine Fehlermeldung anzeigen
            If Not TypeOf ex Is ThreadAbortException Then
                ' ThreadAbortException is raised again at the end of this Catch whatever happens
                ' here. Only the message is suppressed.
                Fehlermeldung(ex, "Fehler beim Sichern der Einstellungen!")
            End If
            ' The marquee reset has its own Try so that a failure there cannot hide the original
            ' error.
            Try
                Funktionen.Show_Progress_Marquee_aktiv = False
                Application.DoEvents()
            Catch ex2 As Exception
            End Try
        Finally
            '' Zugriff auf Tab Datenaustausch wieder aktivieren
            Me.Tab_Datenaustausch.Enabled = True

            '' Sicherstellen, dass die GUI-Änderung angewendet wird (und die Deaktivierung nicht mehr sichtbar ist)
            Application.DoEvents()
        End Try

    End Sub

    Private Sub Datenaustausch_temporären_Parameterordner_bereinigen(ByVal Verzeichnis As String, Optional ByVal Hilfsdatei_NorbeTia_tmp_anlegen As Boolean = True)

        '' zu löschende Verzeichnisse
        Dim ListeVerzeichnisse As New List(Of String)
        ListeVerzeichnisse.Add("Hilfetexte")
        ListeVerzeichnisse.Add("wav")
        For Each Eintrag As String In ListeVerzeichnisse
            Dim Pfad As String = IO.Path.Combine(Verzeichnis, Eintrag)
            If IO.Directory.Exists(Pfad) Then
                IO.Directory.Delete(Pfad, True)
            End If
        Next

        '' zu löschende Dateien
        Dim ListeDateien As New List(Of String)
        ListeDateien.Add("GeoInt_Fehlerlog.txt")
        ' GetFiles returns full paths from the top folder only, so .bak files in subfolders stay.
        ' The list mixes a bare file name with full paths, which is why the path is rebuilt below
        ' from the file name alone.
        ListeDateien.AddRange(IO.Directory.GetFiles(Verzeichnis, "*.bak"))
        For Each Eintrag As String In ListeDateien
            Dim Pfad As String = IO.Path.Combine(Verzeichnis, IO.Path.GetFileName(Eintrag))
            If IO.File.Exists(Pfad) Then
                IO.File.Delete(Pfad)
            End If
        Next

        '' Dieser Block sorgt dafür, daß im temporären Parameterordner immer eine leere Datei existiert, welche als Hinweis darauf dient,
        '' daß dies ein Export ist.
        '' Wird der Parameterordner innerhalb der ZIP-Datei importiert, wird diese Datei daher erkannt 
        '' und sorgt für eine entsprechende Verarbeitung
        If Hilfsdatei_NorbeTia_tmp_anlegen Then
            ' FileMode.Create leaves an empty marker file and truncates one that already exists.
            ' The import refuses any archive without this file at its top level.
            Using fs As New System.IO.FileStream(IO.Path.Combine(Verzeichnis, "NorbeTia.tmp"), IO.FileMode.Create)
            End Using

            '' Achtung: Die Datei wird beim Import nach der Prüfung wieder gelöscht!
        End If

    End Sub

    Private Sub cmdDatenaustauschImport_Click(sender As Object, e As EventArgs) Handles cmdDatenaustauschImport.Click

        Try

            '' Zugriff auf Tab Datenaustausch erst einmal deaktivieren
            Me.Tab_Datenaustausch.Enabled = False

            '' Sicherstellen, dass die GUI-Änderung angewendet wird (und die Deaktivierung schon sichtbar ist)
            Application.DoEvents()

            '' ZIP-Datei auswählen
            Using dlg As New OpenFileDialog
                dlg.AddExtension = True
                dlg.CheckFileExists = True
                dlg.CheckPathExists = True
                dlg.DefaultExt = ".zip"
                dlg.FileName = "NorbeTia_Parameter.zip"
                dlg.Filter = "ZIP-Dateien (*.zip)|*.zip"
                dlg.Multiselect = False
                dlg.Title = "NorbeTia-Parameter importieren"
                dlg.ValidateNames = True

                ' Cancelling the dialog or the confirmation changes nothing on disk.
                If dlg.ShowDialog(Me) = DialogResult.OK Then

                    '' Sicherheitsabfrage, da hierdurch die bestehenden Parameter überschrieben werden
                    If GsMessageBox.Show("HINWEIS:" & vbCrLf & vbCrLf &
                                         "Durch den Import der Datei werden sämtliche Einstellungen im Verwaltungsprogramm überschrieben!" & vbCrLf & vbCrLf &
                                         "Sollte NorbeTia aktuell noch auf dem Gerät geöffnet sein, beenden Sie dieses bitte vorab." & vbCrLf & vbCrLf &
                                         "Wirklich fortfahren?", Programmname, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> DialogResult.OK Then
                        Exit Sub
                    End If

                    '' Ziel-Parameterordner ermitteln
                    Dim Parameterordner As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "NorbeTia Parameter")

                    '' Ziel-Parameterordner ggf. löschen
                    If IO.Directory.Exists(Parameterordner) Then
                        ' Clearing the folder keeps stale files from an earlier export or import
                        ' from being copied into the live Parameter folder.
                        IO.Directory.Delete(Parameterordner, True)
                    End If

                    '' ZIP-Datei in den Zielordner entpacken
                    Funktionen.DateiEntpacken(dlg.FileName, Parameterordner, "")

                    '' Sicherstellen, daß es sich um eine gültige NorbeTia-Sicherung handelt => prüfen, ob NorbeTia.tmp existiert
                    If IO.File.Exists(IO.Path.Combine(Parameterordner, "NorbeTia.tmp")) = False Then
                        GsMessageBox.Show("Bei der gewählten ZIP-Datei handelt es sich offenbar nicht um eine NorbeTia-Sicherung!" & vbCrLf & vbCrLf &
                                                      "Bitte prüfen Sie, ob Sie die korrekte Datei ausgewählt haben oder führen Sie den Export ggf. erneut am Quellsystem durch.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        '' NorbeTia.tmp existiert => Datei wieder löschen, da sie als Sicherungshinweis nur in der ZIP-Datei vorhanden sein soll
                        IO.File.Delete(IO.Path.Combine(Parameterordner, "NorbeTia.tmp"))
                    End If

                    If Funktionen.Tablet_Version Then
                        '' Zielpfad des zu kopierenden Ordners ermitteln
                        Dim Zielpfad As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter")

                        '' Ordnerinhalt aus dem temporären Ordner in den Parameterordner kopieren (vorhandene Dateien werden überschrieben)
                        My.Computer.FileSystem.CopyDirectory(Parameterordner, Zielpfad, True)

                    End If

                    '' Quellparameter einlesen und darstellen
                    LadeDateien()
                    LeseDateien()

                    GsMessageBox.Show("Einstellungen erfolgreich importiert.", Programmname, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.TabControl2.SelectedTab = Tab_Einrichtung

                End If
            End Using

        Catch ex As Exception
            '' Bei ThreadAbortException keine Fehlermeldung anzeigen
            If Not TypeOf ex Is ThreadAbortException Then
                Fehlermeldung(ex, "Fehler beim Importieren der Einstellungen!")
            End If
            Try
                Funktionen.Show_Progress_Marquee_aktiv = False
                Application.DoEvents()
            Catch ex2 As Exception
            End Try
        Finally
            '' Zugriff auf Tab Datenaustausch wieder aktivieren
            Me.Tab_Datenaustausch.Enabled = True

            '' Sicherstellen, dass die GUI-Änderung angewendet wird (und die Deaktivierung nicht mehr sichtbar ist)
            Application.DoEvents()
        End Try

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

        Try

            ' The backup runs only on the tablet version, with the checkbox ticked and a non-blank
            ' folder entered.
            If Funktionen.Tablet_Version Then

                '' Schauen, ob ein Sicherungsverzeichnis angegeben wurde
                If chkProjekteSichern.Checked AndAlso Not String.IsNullOrWhiteSpace(txtSicherungsverzeichnis.Text) Then


                    '' Verzeichnis ermitteln:
                    Dim ziel As String = IO.Path.Combine(txtSicherungsverzeichnis.Text, "NorbeTia Sicherung")

                    '' Verzeichnis ggf. anlegen
                    Try
                        If Not IO.Directory.Exists(ziel) Then
                            IO.Directory.CreateDirectory(ziel)
                        End If
                    Catch ex As Exception
                        '' Verwaltungsprogramm soll sich beenden lassen, auch wenn der Sicherungsordner nicht angelegt werden kann
                        Exit Sub
                    End Try

                    '' Ab jetzt sollte irgendwas passieren, also zunächst erst einmal die GUI disabled.
                    '' Dann kann man in der GUI sehen, daß etwas passiert.
                    Me.Enabled = False

                    Dim Quellpfad As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Parameter")

                    '' Pfad der Sicherung ermitteln/löschen
                    Dim Sicherungsziel As String = IO.Path.Combine(ziel, "Parameter")
                    If IO.Directory.Exists(Sicherungsziel) Then
                        ' The old backup is deleted first, so the backup is replaced and not
                        ' merged. Files removed from Parameter since the last close do not linger
                        ' in it.
                        IO.Directory.Delete(Sicherungsziel, True)
                    End If

                    '' Parameterordner in den Sicherungsordner kopieren
                    My.Computer.FileSystem.CopyDirectory(Quellpfad, Sicherungsziel, True)

                    '' Sicherungsverzeichnis von möglicherweise vorhandenen und nicht nötigen Einträgen bereinigen (z.B. Logdatei)
                    Datenaustausch_temporären_Parameterordner_bereinigen(Sicherungsziel, False)

                End If

            End If
        Catch ex As Exception
            ' Backup errors are swallowed. They only break into a debugger when one is attached.
            If System.Diagnostics.Debugger.IsAttached Then
                System.Diagnostics.Debugger.Break()
            End If
        Finally
            '' GUI wieder enablen
            Me.Enabled = True
        End Try

    End Sub

    Private Sub cmdFirewallKonfigurierenTABLET_Click(sender As Object, e As EventArgs) Handles cmdFirewallKonfigurierenTABLET.Click
        Try
            If FirewallManager.Instance.IsSupported = False Then
                GsMessageBox.Show("Bei der zur Zeit aktivierten Firewall ist eine automatische Konfiguration nicht möglich:" & Environment.NewLine & Environment.NewLine &
                                  "Bitte verwenden Sie ggf. die in Windows eingebaute Firewall oder führen eine manuelle Konfiguration ihrer Firewall durch.", "Firewall konfigurieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The support check comes first, so users without a supported firewall are not told to
            ' restart with admin rights.
            If Not Funktionen.Administratorrechte_vorhanden() Then
                GsMessageBox.Show("Keine ausreichenden Rechte verfügbar:" & Environment.NewLine & Environment.NewLine &
                                  "Für die automatische Konfiguration der Firewall werden Administrator-Rechte benötigt." &
                                  Environment.NewLine & Environment.NewLine & "Bitte starten Sie das Verwaltungsprogramm daher z.B. per Rechtsklick -> als Administrator ausführen.", "Firewall konfigurieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '' Ab jetzt sollte irgendwas passieren, also zunächst erst einmal die GUI disabled.
            '' Dann kann man in der GUI sehen, daß etwas passiert.
            Me.Enabled = False

            '' Firewall-Basis-Objekt abrufen
            Dim fw = FirewallManager.Instance

            '' Zunächst alles Löschen, was mit UNSERER Anwendung zu tun hat
            '' Prüfen, ob bereits eine Regeleinstellung unter dem selben Namen vorhanden ist....
            '' .....sollte eigentlich nur einmal vorkommen, ist aber zur Sicherheit als Schleife angelegt
            Dim rules As IEnumerable(Of IRule)
            ' The query is deferred, so each pass re-reads the rule list, and removing one rule
            ' per pass avoids changing the collection while enumerating it. The test ignores case,
            ' so any rule whose name begins with "norbetia" is removed, not only those added
            ' below. The loop ends once no such rule remains.
            Do
                rules = fw.Rules.Where(Function(x) x.Name.ToLower.StartsWith("norbetia"))
                If rules.Any Then
                    ' Only the first match is removed per pass. The loop condition re-runs the
                    ' query to find any that remain.
                    fw.Rules.Remove(rules.First)
                End If
            Loop While rules.Any

            '' Regeln eintragen
            For Each fp As FirewallProfiles In [Enum].GetValues(GetType(FirewallProfiles))
                ' Only the Domain and Private profiles get rules; every other value of the enum,
                ' including Public, falls through and gets none. Each matched profile gets two
                ' rules named "NorbeTia", one for TCP and one for UDP, each covering ports 6060
                ' and 6061. That gives four rules in total, and the delete loop above removes them
                ' again on the next run.
                Select Case fp
                    Case FirewallProfiles.Domain, FirewallProfiles.Private
                        ' Domänen- und private Netzwerke

                        '' TCP
                        Dim RegelTCP = fw.CreatePortRule(fp, "NorbeTia", FirewallAction.Allow)
                        With RegelTCP
                            '' Portnummer
                            .LocalPorts = New UShort() {6060, 6061}
                            '' Protokoll
                            .Protocol = FirewallProtocol.TCP
                        End With
                        fw.Rules.Add(RegelTCP)

                        '' UDP
                        Dim RegelUDP = fw.CreatePortRule(fp, "NorbeTia", FirewallAction.Allow)
                        With RegelUDP
                            '' Portnummer
                            .LocalPorts = New UShort() {6060, 6061}
                            '' Protokoll
                            .Protocol = FirewallProtocol.UDP
                        End With
                        fw.Rules.Add(RegelUDP)

                End Select
            Next

            '' Erlaubnis für Ping aktivieren. Darüber kann NorbeTia den Internetzugang auf dem Gerät prüfen!
            For Each item In fw.Rules.Where(Function(x) x.Name.Contains("ICMPv4 eingehend"))
                If item.Direction = FirewallDirection.Inbound Then
                    item.IsEnable = True
                End If
            Next

            ' Only the local reference is dropped here. The shared instance stays in place.
            fw = Nothing
            GsMessageBox.Show("Die Firewall wurde erfolgreich konfiguriert.", "Firewall konfigurieren", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Konfigurieren der Firewall:")

        Finally
            '' GUI wieder enablen
            Me.Enabled = True
        End Try
    End Sub

    Private Sub cmdBrimetoSDKInstallierenTABLET_Click(sender As Object, e As EventArgs) Handles cmdBrimetoSDKInstallierenTABLET.Click

        Try
            ' The admin check is skipped while a debugger is attached.
            If Not Debugger.IsAttached AndAlso Not Funktionen.Administratorrechte_vorhanden() Then
                GsMessageBox.Show("Keine ausreichenden Rechte verfügbar:" & Environment.NewLine & Environment.NewLine &
                                  "Für die Installation der BRIMETO-Komponenten bzw. den Lizenzabruf werden Administrator-Rechte benötigt." &
                                  Environment.NewLine & Environment.NewLine & "Bitte starten Sie das Verwaltungsprogramm daher z.B. per Rechtsklick -> als Administrator ausführen.", "BRIMETO SDK installieren", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            Using frm As New frmBrimetoInstallation
                frm.ShowDialog(Me)
            End Using


        Catch ex As Exception
            Fehlermeldung(ex, "Fehler im Brimeto-Installationsdialog!")
        End Try

    End Sub

#Region "DesignerItem"
#End Region
End Class
