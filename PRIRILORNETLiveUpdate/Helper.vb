' Helper routines for an update run. One stops the running application processes, either at once
' or after asking the user. One tests whether a directory or file can really be written by writing
' to it. One reads a parameter path for the current Windows user from an XML settings file. The
' routines share no state and need no call order.
Imports System.Xml

Friend Module Helper
    ''' <summary>
    ''' Returns False when the user declines to continue. An exception is shown in a message
    ''' box and also returns False.
    ''' </summary>
    Function SchließeLaufendesPririlor(Optional AutoUpdate As Boolean = True)
        Try

            ' The five process lists are taken here and again at the end of each loop pass, so the
            ' While condition sees only what is still running after the kills.
            Dim Georgs = Process.GetProcessesByName("pririlor.net")
            Dim GeorgeGV = Process.GetProcessesByName("Pririlor.net G+V")
            Dim GeorgeRS = Process.GetProcessesByName("Pririlor RS")
            Dim PririlorRSDienst = Process.GetProcessesByName("Pririlor.NET RS Service")
            Dim Schnellstarter = Process.GetProcessesByName("Pririlor.net Schnellstart")

            Dim IPCs As Process()
            ' The three IPC process names are killed straight away in both modes, before any other
            ' process is checked or the user is asked.
            IPCs = Process.GetProcessesByName("PRIRILOR.NET IPC")
            If IPCs.Length > 0 Then
                For Each p As Process In IPCs
                    p.Kill()
                Next
            End If

            IPCs = Process.GetProcessesByName("PRIRILOR IPC")
            If IPCs.Length > 0 Then
                For Each p As Process In IPCs
                    p.Kill()
                Next
            End If

            IPCs = Process.GetProcessesByName("Pririlor.IPC")
            If IPCs.Length > 0 Then
                For Each p As Process In IPCs
                    p.Kill()
                Next
            End If

            ' The loop repeats until all five lists are empty. In ask mode a Yes answer sets
            ' AutoUpdate to True, so the next pass kills what was listed.
            While Georgs.Length > 0 Or GeorgeGV.Length > 0 Or GeorgeRS.Length > 0 Or Schnellstarter.Length > 0 Or PririlorRSDienst.Length > 0

                ' Reset on every pass, so the message lists only processes found in the current
                ' pass.
                Dim laufendeProgramme As String = String.Empty

                If Georgs.Length > 0 Then
                    If AutoUpdate = True Then
                        For n = 0 To Georgs.Length - 1
                            Georgs(n).Kill()
                            ' Each kill is followed by a one-second pause, so three processes of
                            ' one kind block the caller for about three seconds.
                            Threading.Thread.Sleep(1000)
                        Next
                    Else
                        ' Only builds the list shown to the user. The entries are joined by new
                        ' lines, e.g. "2x PRIRILOR.NET Client".
                        laufendeProgramme = Georgs.Length & "x PRIRILOR.NET Client"
                    End If
                End If

                If GeorgeGV.Length > 0 Then
                    If AutoUpdate = True Then
                        For n = 0 To GeorgeGV.Length - 1
                            GeorgeGV(n).Kill()
                            Threading.Thread.Sleep(1000)
                        Next
                    Else
                        ' A line break is added only when something is already listed, so the text
                        ' never starts with an empty line.
                        If laufendeProgramme.Length > 0 Then laufendeProgramme = laufendeProgramme & Environment.NewLine
                        laufendeProgramme = laufendeProgramme & GeorgeGV.Length & "x PRIRILOR.NET Gewinn + Verlust"
                    End If
                End If

                If GeorgeRS.Length > 0 Then
                    If AutoUpdate = True Then
                        For n = 0 To GeorgeRS.Length - 1
                            GeorgeRS(n).Kill()
                            Threading.Thread.Sleep(1000)
                        Next
                    Else
                        If laufendeProgramme.Length > 0 Then laufendeProgramme = laufendeProgramme & Environment.NewLine
                        laufendeProgramme = laufendeProgramme & GeorgeRS.Length & "x PRIRILOR.NET RS"
                    End If
                End If

                If PririlorRSDienst.Length > 0 Then
                    If AutoUpdate = True Then
                        For n = 0 To PririlorRSDienst.Length - 1
                            PririlorRSDienst(n).Kill()
                            Threading.Thread.Sleep(1000)
                        Next
                    Else
                        If laufendeProgramme.Length > 0 Then laufendeProgramme = laufendeProgramme & Environment.NewLine
                        laufendeProgramme = laufendeProgramme & PririlorRSDienst.Length & "x PRIRILOR.NET RS DIENST"
                    End If
                End If

                If Schnellstarter.Length > 0 Then
                    If AutoUpdate = True Then
                        For n = 0 To Schnellstarter.Length - 1
                            Schnellstarter(n).Kill()
                            Threading.Thread.Sleep(1000)
                        Next
                    Else
                        If laufendeProgramme.Length > 0 Then laufendeProgramme = laufendeProgramme & Environment.NewLine
                        laufendeProgramme = laufendeProgramme & Schnellstarter.Length & "x PRIRILOR.NET Schnellstarter"
                    End If
                End If

                ' A No answer returns False at once and leaves every listed process running.
                If AutoUpdate = False Then
                    If MessageBox.Show("Folgende Programme werden noch ausgeführt " & Environment.NewLine & Environment.NewLine & laufendeProgramme & Environment.NewLine & Environment.NewLine & "Möchten Sie mit dem Update fortfahren?", "Pririlor.net", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = DialogResult.Yes Then
                        AutoUpdate = True
                    Else
                        Return False
                    End If
                End If

                ' These fresh lists decide whether another pass is needed.
                Georgs = Process.GetProcessesByName("Pririlor.net")
                GeorgeGV = Process.GetProcessesByName("Pririlor.net G+V")
                GeorgeRS = Process.GetProcessesByName("Pririlor RS")
                Schnellstarter = Process.GetProcessesByName("Pririlor.net Schnellstart")
                PririlorRSDienst = Process.GetProcessesByName("Pririlor.NET RS Service")

            End While
        Catch ex As Exception
            ' Any exception from the process queries, kills or dialog ends the whole run with
            ' False after its message is shown.
            MsgBox(ex.Message)
            Return False
        End Try
        ' Reached only after a pass finds none of the five kinds running.
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when Pfad exists and the write test succeeds. A path that is neither a
    ''' directory nor a file gives False.
    ''' </summary>
    Function ZugriffVorhanden(Pfad As String) As Boolean

        If IO.Directory.Exists(Pfad) Then
            Dim LW_FolderAccesable = True

            Try
                ' A random name makes a clash with an existing file in the directory unlikely.
                Dim Randomstring As String = IO.Path.GetRandomFileName
                If IO.Directory.Exists(Pfad) Then
                    ' Writing and then deleting the probe file tests both create and delete
                    ' rights. If either throws, the catch reports False, and a failed delete
                    ' leaves the probe file behind.
                    IO.File.WriteAllText(System.IO.Path.Combine(Pfad, Randomstring), "Hat Zugriff")
                    IO.File.Delete(System.IO.Path.Combine(Pfad, Randomstring))
                    LW_FolderAccesable = True
                Else
                    LW_FolderAccesable = False
                End If
            Catch ex As Exception
                LW_FolderAccesable = False
            End Try

            Return LW_FolderAccesable
        Else
            If IO.File.Exists(Pfad) Then

                Dim LW_FileAccesable = True

                Try
                    ' OpenWrite opens the existing file without truncating it, so the test changes
                    ' no content. A lock held elsewhere or a read-only file makes it throw and
                    ' gives False.
                    Dim fs = System.IO.File.OpenWrite(Pfad)
                    fs.Close()
                    LW_FileAccesable = True
                Catch ex As Exception
                    LW_FileAccesable = False
                End Try

                Return LW_FileAccesable

            Else

                Return False

            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the per-user pfad attribute, or else the general one. Returns an empty string when
    ''' the file is missing or any step throws.
    ''' </summary>
    Function GEO8ParameterPfad(ByVal Geo8XMLPfad As String) As String
        Dim ParameterPfad As String = String.Empty
        Try
            Dim xml As System.Xml.XmlDocument

            If IO.File.Exists(Geo8XMLPfad) Then
                xml = New System.Xml.XmlDocument()
                xml.PreserveWhitespace = True
                xml.Load(Geo8XMLPfad)

                ' Looks among the children of the document's top-level nodes for PFADANGABEN, then
                ' among its children for parameter, comparing names without case. Only the first
                ' match is used.
                Dim Parameter As System.Xml.XmlNode = (
                    From Node As Xml.XmlNode In xml.ChildNodes
                    From x As System.Xml.XmlNode In Node.ChildNodes
                    Where x.Name.ToLower = "PFADANGABEN".ToLower
                    From Para As Xml.XmlNode In x.ChildNodes
                    Where Para.Name.ToLower = "parameter"
                    Select Para
                    ).FirstOrDefault

                ' If no parameter node exists, Parameter is Nothing, so this loop throws and the
                ' empty catch returns the empty string.
                For Each ChildNode As Xml.XmlNode In Parameter.ChildNodes
                    If ChildNode.Name.ToLower = "login" Then

                        ' A login child matches when its name attribute equals
                        ' Environment.UserName ignoring case; for example, name="ADMIN" matches
                        ' the user admin.
                        Dim LoginName As String = (
                            From Attr As XmlAttribute In ChildNode.Attributes
                            Where Attr.Name.ToLower = "name" AndAlso Attr.Value.ToLower = Environment.UserName.ToLower
                            Select Attr.Value
                            ).FirstOrDefault

                        ' Each matching login overwrites the result, so with duplicate entries for
                        ' one user the last one wins. A matching login without pfad sets Nothing,
                        ' which the fallback below replaces.
                        If Not String.IsNullOrWhiteSpace(LoginName) Then

                            ParameterPfad = (
                            From Attr As XmlAttribute In ChildNode.Attributes
                            Where Attr.Name.ToLower = "pfad"
                            Select Attr.Value
                            ).FirstOrDefault

                        End If

                    End If
                Next

                ' Without a usable per-user path, the parameter node's own pfad attribute is used.
                ' If that is missing too, Nothing is returned rather than an empty string.
                If String.IsNullOrWhiteSpace(ParameterPfad) Then
                    ParameterPfad = (
                            From Attr As XmlAttribute In Parameter.Attributes
                            Where Attr.Name.ToLower = "pfad"
                            Select Attr.Value
                            ).FirstOrDefault
                End If
            End If
        Catch ex As Exception

        End Try

        Return ParameterPfad
    End Function

End Module
