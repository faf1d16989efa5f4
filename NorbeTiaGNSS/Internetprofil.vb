' Keeps mobile-internet profiles (APN, SIM PIN, login) as sections of an INI file in the parameter
' folder. Loading always starts the list with a built-in entry for the tablet's own internet
' connection and then adds one profile per INI section. Saving writes back every profile except
' that entry, so a load, edit and save cycle keeps it exactly once. Both directions report
' failures through an error dialog instead of throwing.
Imports IniParser
Imports IniParser.Model
Imports NorbeTia.Basis

Public NotInheritable Class Internetprofil

    Public Profilname As String = "Standard"

    Public APN As String = String.Empty     ' Access Point Name
    Public PIN As String = String.Empty     ' PIN für die SIM - Karte

#Region "Für Zugang zum Internet über Server."

    Public Benutzername As String = String.Empty
    Public Kennwort As String = String.Empty

#End Region

#Region "localer Internetzugang"

    ''' <summary>
    ''' The local entry is recognised only by this name, so any profile with this Profilname counts
    ''' as local, including an INI section that happens to use it.
    ''' </summary>
    Public Const Profilname_ControllerInternet = "Internetzugang des Tablets"

    'MOB-292: Internetverbindung, die der Controller bereitstellt, -----------------------
    Public ReadOnly Property ist_lokaler_Internetzugang As Boolean
        Get
            Return Profilname = Profilname_ControllerInternet
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The bold-italic prefix shows where the connection comes from: the local entry reads
    ''' "Tablet:" plus its name, and every other profile reads "GNSS-Antenne:" plus its name.
    ''' </summary>
    Public Overrides Function ToString() As String

        If ist_lokaler_Internetzugang Then
            Return "<b><i>Tablet:</i></b> " & Profilname
        Else
            Return "<b><i>GNSS-Antenne:</i></b> " & Profilname
        End If
    End Function

#Region "Laden und Speichern von mehreren Internetprofilen aus / in der INI-Datei"

    Public Shared ReadOnly Property Internetprofile_INI_Pfad As String
        Get
            Return System.IO.Path.Combine(Globale_Objekte.ParameterPfad, "Inet.ini")
        End Get
    End Property


    Public Shared Function Internetprofile_aus_INI_laden() As List(Of Internetprofil)
        Dim Profile As New List(Of Internetprofil)

        ' Anfangs immer einen Eintrag für lokalen Internetzugang über den Kontroller anbieten.
        Dim LocalController As New Internetprofil
        LocalController.Profilname = Profilname_ControllerInternet
        Profile.Add(LocalController)

        ' An exception from the file or from any section ends the loop. After the dialog, the list
        ' holds the local entry plus the sections read before the failure.
        Try
            If IO.File.Exists(Internetprofile_INI_Pfad) Then

                Dim Parser As New IniParser.FileIniDataParser

                ' A key written as "apn" or "KENNWORT" still fills the matching field.
                Parser.Parser.Configuration.CaseInsensitive = True

                Dim DataDaten As IniData = Parser.ReadFile(Internetprofile_INI_Pfad, System.Text.Encoding.UTF8)
                For Each sData As SectionData In DataDaten.Sections

                    Dim neuesProfil As New Internetprofil

                        ' The section name becomes the profile name, and the four keys are copied
                        ' as read, with no check or default.
                        neuesProfil.Profilname = sData.SectionName
                        neuesProfil.APN = sData.Keys("APN")
                        neuesProfil.PIN = sData.Keys("PIN")
                        neuesProfil.Benutzername = sData.Keys("Benutzername")
                        neuesProfil.Kennwort = sData.Keys("Kennwort")

                        Profile.Add(neuesProfil)

                Next
            End If
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Laden der GNSS - Internetprofile!")
        End Try

        Return Profile
    End Function

    Public Shared Sub Internetprofile_in_INI_speichern(Profile As List(Of Internetprofil))
        Try
            ' The backup is refreshed only from a non-empty file, so an empty file never
            ' overwrites an existing .bak.
            If System.IO.File.Exists(Internetprofile_INI_Pfad) Then
                If New System.IO.FileInfo(Internetprofile_INI_Pfad).Length > 0 Then
                    System.IO.File.Copy(Internetprofile_INI_Pfad, Internetprofile_INI_Pfad & ".bak", True)
                End If
            End If

            ' The content is rebuilt from the list alone, so sections of the old file that are
            ' missing from the list are dropped. A Nothing or empty list writes a file without
            ' sections.
            Dim DataDatei As New IniData

            If Profile IsNot Nothing Then
                For Each neuesProfil As Internetprofil In Profile
                    If Not neuesProfil.ist_lokaler_Internetzugang Then       ' Wenn der lokale Internetzugang ausgewählt ist, wird er nicht gespeichert!

                        DataDatei.Sections.AddSection(neuesProfil.Profilname)

                        ' These key names must stay identical to the ones
                        ' Internetprofile_aus_INI_laden reads.
                        Dim DataSection As KeyDataCollection = DataDatei.Sections(neuesProfil.Profilname)

                        DataSection.AddKey("APN", neuesProfil.APN)
                        DataSection.AddKey("PIN", neuesProfil.PIN)
                        DataSection.AddKey("Benutzername", neuesProfil.Benutzername)
                        DataSection.AddKey("Kennwort", neuesProfil.Kennwort)

                    End If
                Next
            End If

            Dim Datei As New FileIniDataParser
            Datei.WriteFile(Internetprofile_INI_Pfad, DataDatei, System.Text.Encoding.UTF8)
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Speichern der GNSS - Internetprofile!")
        End Try

    End Sub

#End Region

End Class
