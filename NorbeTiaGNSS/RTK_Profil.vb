' Keeps RTK correction profiles (login, mountpoint, server URL, IP address, port, connection kind
' and correction signal) as one INI section each in the parameter folder. Loading turns each
' section into a profile and falls back to Internet and RTCM_V3 when the kind or signal key is
' blank. Saving rebuilds the whole file from the list after backing up a non-empty existing file.
' Enum fields are written as integers and converted back from those numbers, and failures end in
' an error dialog rather than an exception.
Imports System.IO
Imports IniParser
Imports IniParser.Model
Imports NorbeTia.Basis

Public NotInheritable Class RTK_Profil
    ''' <summary>
    ''' NTRIP and NTRIP_Client share 0 with Internet, and GSM_Telefonverbindung shares 1 with
    ''' Telefon. A profile set through an alias therefore reloads as the base member.
    ''' </summary>
    Public Enum mögliche_Profilarten

        Internet
        Telefon

        ' Die Namen, unter denen die Aufrufer dieselben Werte nennen
        NTRIP = Internet
        NTRIP_Client = Internet
        GSM_Telefonverbindung = Telefon

    End Enum

    Public Profilname As String = "Standard"

    Public Benutzername As String = String.Empty
    Public Kennwort As String = String.Empty

    Public Mountpoint As String = String.Empty

    Public Server_URL As String = String.Empty

    Public IP_Adresse As String = String.Empty
    Public Port As String = String.Empty

    Public Profilart As mögliche_Profilarten = mögliche_Profilarten.Internet
    ''' <summary>
    ''' A new profile starts with the enum's zero value. RTCM_V3 is applied only by the loader when
    ''' the key is blank.
    ''' </summary>
    Public Korrektursignal As GNSS_Antenne_Einstellungen.eKorrekturSignal

    Public Overrides Function ToString() As String
        Return Profilname
    End Function


    Public Shared ReadOnly Property RTK_INI_Pfad As String
        Get
            Return Path.Combine(Globale_Objekte.ParameterPfad, "RTK.ini")
        End Get
    End Property

#Region "Laden und Speichern von mehreren RTK - Profilen aus / in der INI-Datei"

    Public Shared Function RTK_Profile_aus_INI_laden() As List(Of RTK_Profil)
        Dim Profile As New List(Of RTK_Profil)

        ' A missing file gives an empty list, because unlike the internet profiles there is no
        ' built-in entry.
        Try
            If IO.File.Exists(RTK_INI_Pfad) Then


                Dim parser As New IniParser.FileIniDataParser

                parser.Parser.Configuration.CaseInsensitive = True

                Dim data As IniData = parser.ReadFile(RTK_INI_Pfad, System.Text.Encoding.UTF8)
                For Each sData As SectionData In data.Sections

                    Dim newProfil As New RTK_Profil

                        newProfil.Profilname = sData.SectionName
                        ' The stored text is converted implicitly to the enum, so "1" becomes
                        ' Telefon. Text that is not a number raises an exception, which ends the
                        ' loop, and the returned list holds only the sections read before it.
                        If Not String.IsNullOrWhiteSpace(sData.Keys("Profilart")) Then
                            newProfil.Profilart = sData.Keys("Profilart")
                        Else
                            newProfil.Profilart = RTK_Profil.mögliche_Profilarten.Internet
                        End If
                        newProfil.Benutzername = sData.Keys("Benutzername")
                        newProfil.Kennwort = sData.Keys("Kennwort")
                        newProfil.Mountpoint = sData.Keys("Mountpoint")
                        ' The INI keys ServerURL and IP differ from the field names and must match
                        ' those written in RTK_Profile_in_INI_speichern.
                        newProfil.Server_URL = sData.Keys("ServerURL")
                        newProfil.IP_Adresse = sData.Keys("IP")
                        newProfil.Port = sData.Keys("Port")
                        If Not String.IsNullOrWhiteSpace(sData.Keys("Korrektursignal")) Then
                            newProfil.Korrektursignal = sData.Keys("Korrektursignal")
                        Else
                            newProfil.Korrektursignal = GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3
                        End If

                        Profile.Add(newProfil)

                Next
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Laden der GNSS - RTK - Profile!")
        End Try

        Return Profile
    End Function

    Public Shared Sub RTK_Profile_in_INI_speichern(Profile As List(Of RTK_Profil))
        Try
            If System.IO.File.Exists(RTK_INI_Pfad) Then
                If New System.IO.FileInfo(RTK_INI_Pfad).Length > 0 Then
                    System.IO.File.Copy(RTK_INI_Pfad, RTK_INI_Pfad & ".bak", True)
                End If
            End If

            Dim data As New IniData

            ' A Nothing or empty list still rewrites the file, without sections, after the backup
            ' above.
            If Profile IsNot Nothing Then
                For Each newProfil As RTK_Profil In Profile

                    data.Sections.AddSection(newProfil.Profilname)

                    Dim DataSection As KeyDataCollection = data.Sections(newProfil.Profilname)

                    ' Enums are stored as integers, for example Telefon as "1", which is the form
                    ' the loader converts back.
                    DataSection.AddKey("Profilart", Convert.ToInt32(newProfil.Profilart).ToString)
                    DataSection.AddKey("Benutzername", newProfil.Benutzername)
                    DataSection.AddKey("Kennwort", newProfil.Kennwort)
                    DataSection.AddKey("Mountpoint", newProfil.Mountpoint)
                    DataSection.AddKey("ServerURL", newProfil.Server_URL)
                    DataSection.AddKey("IP", newProfil.IP_Adresse)
                    DataSection.AddKey("Port", newProfil.Port)
                    DataSection.AddKey("Korrektursignal", Convert.ToInt32(newProfil.Korrektursignal).ToString)

                Next
            End If

            Dim parser As New FileIniDataParser
            parser.WriteFile(RTK_INI_Pfad, data, System.Text.Encoding.UTF8)
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Speichern der GNSS - RTK - Profile!")
        End Try

    End Sub
#End Region

End Class
