''' <summary>
''' Enthält Berichte und Logs zum Antennenverbindungtest
''' </summary>
Public Class clsLog_Verbindung

    ''' <summary>
    ''' Holds timestamped copies of each non-blank logged text in call order; blank texts are
    ''' skipped here but still passed to Log_Verbindungstest_GNSS.
    ''' </summary>
    Public Logeinträge As List(Of String)
    ''' <summary>
    ''' Its Einstellungen_ReadOnly supplies the connection type and the values shown by the
    ''' Verbindung_* methods.
    ''' </summary>
    Private GNSS_Antenne As GNSS_Antenne_Basis

    Public Sub New(GNSS_Antenne As GNSS_Antenne_Basis)
        Logeinträge = New List(Of String)
        Me.GNSS_Antenne = GNSS_Antenne
    End Sub

    ''' <summary>
    ''' The timestamp uses the day.month.year format with 24-hour time, followed by a colon and the
    ''' text.
    ''' </summary>
    Public Sub Log(Text As String, Optional als_Fehler_markieren As Boolean = False)
        If Text.Trim <> "" Then
            Logeinträge.Add(Now.ToString("dd.MM.yyyy HH:mm:ss") & ": " & Text)
        End If
        Basis.Funktionen.Log_Verbindungstest_GNSS(Text, als_Fehler_markieren)
    End Sub

    ''' <summary>
    ''' Any non-empty value becomes "***", and null or empty stays empty, so the log shows whether a
    ''' password or PIN was set without showing its value.
    ''' </summary>
    Private Shared Function Maskieren(Wert As String) As String
        If String.IsNullOrEmpty(Wert) Then Return ""
        Return "***"
    End Function

    Public Sub Sende_Befehl(Befehl As String)
        Log("SENDE '" & Befehl & "'")
    End Sub
    ''' <summary>
    ''' A blank reply is logged as a missing-response note instead of an empty quotation.
    ''' </summary>
    Public Sub Empfange_Rückgabe(Rückgabe_Antenne As String)
        If Rückgabe_Antenne.Trim <> "" Then
            Log("EMPFANGE '" & Rückgabe_Antenne & "'")
        Else
            Log("=> keine Rückmeldung von der Antenne erhalten")
        End If
    End Sub

    Public Sub Konfigurieren_Start()
        Log("Antenne wird konfiguriert")
    End Sub

    Public Sub Konfigurieren_Ende()
        Log("Konfiguration abgeschlossen")
    End Sub

    Public Sub Mountpointliste_Start()
        Log("Mountpointliste wird abgefragt")
    End Sub

    Public Sub Mountpointliste_Ende()
        Log("Mountpointliste abgeschlossen")
    End Sub

    ''' <summary>
    ''' Logs the connection type text and the program version; the version starts empty and is
    ''' passed to GetVersionsnummer.
    ''' </summary>
    Public Sub Verbindung_Start()


        Dim Versionsnummer = String.Empty
        NorbeTia.Basis.Funktionen.GetVersionsnummer(Versionsnummer)
        Log("Antennenverbindung wird hergestellt [" & ParameterGNSS.Verbindung.Verbindungsart_als_Text & "] [Version " & Versionsnummer & "]")

    End Sub

    Public Sub Verbindung_Ende()
        Log("Antennen-Verbindungsaufbau abgeschlossen")
    End Sub

    Public Sub Verbindung_trennen_Start()
        Log("Antennenverbindung wird getrennt [" & ParameterGNSS.Verbindung.Verbindungsart_als_Text & "]")
    End Sub

    Public Sub Verbindung_trennen_Ende()
        Log("Antennenverbindung getrennt")
    End Sub

    ''' <summary>
    ''' Skipped for Telefon connections. The inner Try still logs the heading if building the
    ''' details fails, and the outer one keeps any error, for example from Einstellungen_ReadOnly,
    ''' from reaching the caller. Password and PIN pass through Maskieren, while user name and APN
    ''' are logged as they are.
    ''' </summary>
    Public Sub Verbindung_Internet_Start()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Dim txt = "Internetverbindung wird hergestellt"
                Try
                    txt &= Environment.NewLine &
                           "[Benutzer: '" & GNSS_Antenne.Einstellungen_ReadOnly.APN_Benutzername & "', " &
                           "Kennwort: '" & Maskieren(GNSS_Antenne.Einstellungen_ReadOnly.APN_Kennwort) & "', " &
                           "APN: '" & GNSS_Antenne.Einstellungen_ReadOnly.APN & "', " &
                           "PIN: '" & Maskieren(GNSS_Antenne.Einstellungen_ReadOnly.PIN) & "']"
                Catch ex As Exception

                End Try
                Log(txt)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Telefon test and swallowed errors as Verbindung_Internet_Start but logs no
    ''' details; the two following methods follow the same pattern.
    ''' </summary>
    Public Sub Verbindung_Internet_Ende()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Log("Internet-Verbindungsaufbau abgeschlossen")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Verbindung_Internet_trennen_Start()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Log("Internetverbindung wird getrennt")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Verbindung_Internet_trennen_Ende()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Log("Internetverbindung getrennt")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For connections other than Telefon, logs the NTRIP user, the masked password, mount point,
    ''' address, port and correction signal. For Telefon, the NtripBenutzername value is logged
    ''' under the TelNr label together with the signal.
    ''' </summary>
    Public Sub Verbindung_RTK_Start()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Dim txt = "RTK-Verbindung wird hergestellt"
                Try
                    txt &= Environment.NewLine &
                           "[Benutzer: '" & GNSS_Antenne.Einstellungen_ReadOnly.NtripBenutzername & "', " &
                           "Kennwort: '" & Maskieren(GNSS_Antenne.Einstellungen_ReadOnly.NtripPasswort) & "', " &
                           "Mountpoint: '" & GNSS_Antenne.Einstellungen_ReadOnly.NtripMountPoint & "', " &
                           "IP: '" & GNSS_Antenne.Einstellungen_ReadOnly.NtripIpAdresse & "', " &
                           "Port: '" & GNSS_Antenne.Einstellungen_ReadOnly.NtripPort & "', " &
                           "Korrektursignal: '" & GNSS_Antenne.Einstellungen_ReadOnly.KorrekturSignal.ToString & "']"
                Catch ex As Exception

                End Try
                Log(txt)
            Else
                Dim txt = "GSM-Verbindung wird hergestellt"
                Try
                    txt &= Environment.NewLine &
                            "[TelNr: '" & GNSS_Antenne.Einstellungen_ReadOnly.NtripBenutzername & "', " &
                            "Korrektursignal: '" & GNSS_Antenne.Einstellungen_ReadOnly.KorrekturSignal.ToString & "']"
                Catch ex As Exception
                End Try
                Log(txt)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The same Telefon test picks RTK or GSM wording here and in the two methods below, and all
    ''' errors are swallowed.
    ''' </summary>
    Public Sub Verbindung_RTK_Ende()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Log("RTK-Verbindungsaufbau abgeschlossen")
            Else
                Log("GSM-Verbindungsaufbau abgeschlossen")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Verbindung_RTK_trennen_Start()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Log("RTK-Verbindung wird getrennt")
            Else
                Log("GSM-Verbindung wird getrennt")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Verbindung_RTK_trennen_Ende()
        Try
            If GNSS_Antenne.Einstellungen_ReadOnly.Verbindungsart <> RTK_Profil.mögliche_Profilarten.Telefon Then
                Log("RTK-Verbindung getrennt")
            Else
                Log("GSM-Verbindung getrennt")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both remaining methods only delegate to shared functions and use none of this object's
    ''' fields.
    ''' </summary>
    Public Sub Log_anzeigen()
        Basis.Funktionen.Log_Verbindungstest_anzeigen_GNSS()
    End Sub

    Public Sub Init_Verbindungstest()
        Basis.Funktionen.Init_Verbindungstest_GNSS()
    End Sub

End Class
