Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.DetailView

''' <summary>
''' Die Lizenzübersicht zeigt die vorhandenen NorbeTia-Module inkl. Status (Vollversion, Demo etc.) an.
''' The license information shows the available NorbeTia modules and their status (license, demo, etc.)
''' </summary>
Public Class ctrlLizenzübersicht

#Region "Initialisieren der Lizenzübersicht / Init license info"
    ''' <summary>
    ''' Initialisieren der Lizenzübersicht: alle verfügbaren Module auflisten inkl. ihrem Status.
    ''' Frei verfügbare Geoidtabellen werden ignoriert (wir geben ja nur an, was man bei uns kaufen kann)
    ''' 
    ''' Initializing the license info list. Just display the NorbeTia modules along with their status. 
    ''' Freely available Geoid tables will not be shown cause they can't be purchased at our shop (they are free, thus we don't mention them.)
    ''' </summary>
    Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Im Hochformat gibt's zuwenig Platz.
        If Funktionen.ist_Hochformat_Bildschirm Then
            ' The control is 30 pixels narrower in portrait, and moving the button left by half of
            ' that, 15, keeps it centred.
            Width -= 30
            cmdOK.Left -= 15
        End If

        ' An empty serial leaves the row hidden, as set in the designer.
        Dim Serial As String = Softlock.Geräteinformationen.GetDevice_Serial()
        If (Serial <> String.Empty) Then
            Me.ItemSeriennummer.Text = Serial
            Me.ItemSeriennummer.Visible = True
            ' The visible serial row adds height, so the 10-pixel spacer shrinks to 6 to keep the
            ' button clear.
            Me.Item3.Height -= 4
        End If

        ' Runs after the portrait and serial-row changes, so scaling acts on the adjusted sizes.
        Funktionen.Skalieren(Me, 0, 0)

        'Überschrift ändern
        ItemMIDEVO.Label = "NorbeTia (Basis):"

        'Demo oder Vollversion?
        ItemBüroname.Text = Globale_Objekte.Büroname
        Me.ItemGerätename.Text = Softlock.Geräteinformationen.GetDevice_Name()
        ItemMIDEVO.Text = Modul_Status_Text(Globale_Objekte.Lizenz.Modul_MIDEVO, Globale_Objekte.Lizenz.Modul_MIDEVO_Demo_bis)
        ItemKANAL.Text = Modul_Status_Text(Globale_Objekte.Lizenz.Modul_Kanalprisma, Globale_Objekte.Lizenz.Modul_Kanalprisma_Demo_bis)
        ItemGPS_AUSTAUSCH.Text = Modul_Status_Text(Globale_Objekte.Lizenz.Modul_GPS_Punktaustausch, Globale_Objekte.Lizenz.Modul_GPS_Punktaustausch_Demo_bis)
        ItemGPS_ERFASSUNG.Text = Modul_Status_Text(Globale_Objekte.Lizenz.Modul_GPS_Erfassung, Globale_Objekte.Lizenz.Modul_GPS_Erfassung_Demo_bis)
        ItemTELEMETRIE.Text = Modul_Status_Text(Globale_Objekte.Lizenz.Modul_Telemetrietreiber, Globale_Objekte.Lizenz.Modul_Telemetrietreiber_Demo_bis)
        ItemGeoid.Text = Modul_Status_Text(Globale_Objekte.Lizenz.Modul_Geoid, Globale_Objekte.Lizenz.Modul_Geoid_Demo_bis)
        ' Compares against the exact text Modul_Status_Text returns for an unlicensed module, so
        ' changing that string there stops this branch from running.
        If ItemGeoid.Text = "keine Lizenz" Then
            If Geoid_Höhen_SQLite.Lizenzfreie_Datenbank_vorhanden Then
                ItemGeoid.Text = "freie Datenbank vorh."
            End If
        Else
            ' Appends the licensed extent in square brackets after the status text.
            ItemGeoid.Text &= " [" & CStr(Globale_Objekte.Lizenz.Modul_Geoid_Umfang) & "]"

            Dim unvollständig As Boolean = True

            'Die vorhandenen Undulationstabellen bestimmen
            Dim Träger As List(Of String) = Geoid_Höhen_SQLite.vorhandene_Undulationstabellen()

            If Träger.Count > 0 Then
                For i As Integer = 0 To Träger.Count - 1
                    If Geoid_Höhen_SQLite.ist_Undulationstabelle_lizenzfrei(Träger.Item(i)) Then
                        'Die Tabelle ist frei, deshalb sind die Länder für die Frage der Vollständigkeit unwichtig.
                        If Träger.Count = 1 Then
                            unvollständig = False
                        End If
                        Continue For
                    End If

                    ' The country codes are matched as substrings of the file name, so one name
                    ' can match several codes.
                    Dim Länderkennung As String = System.IO.Path.GetFileNameWithoutExtension(Träger.Item(i))

                    If Länderkennung.ToLower().Contains("no") Then
                        If Not Globale_Objekte.Lizenz.Modul_Geoid_NO Then
                            unvollständig = False
                        End If
                    End If

                    If Länderkennung.ToLower().Contains("nw") Then
                        If Not Globale_Objekte.Lizenz.Modul_Geoid_NW Then
                            unvollständig = False
                        End If
                    End If

                    If Länderkennung.ToLower().Contains("su") Then
                        If Not Globale_Objekte.Lizenz.Modul_Geoid_SU Then
                            unvollständig = False
                        End If
                    End If

                    If Länderkennung.ToLower().Contains("we") Then
                        If Not Globale_Objekte.Lizenz.Modul_Geoid_WE Then
                            unvollständig = False
                        End If
                    End If

                    If Länderkennung.ToLower().Contains("ku") Then
                        If Not Globale_Objekte.Lizenz.Modul_Geoid_KU Then
                            unvollständig = False
                        End If
                    End If
                Next
            Else
                unvollständig = False
            End If

            'Geoid Undulation Part
            ItemGeoid.Text &= If(unvollständig, "[Ok]", String.Empty) & If(Geoid_Höhen_SQLite.Lizenzfreie_Datenbank_vorhanden, "[F]", String.Empty)
        End If
        ' Shrinks the serial number font to 90%, so an 8 pt font becomes 7.2 pt.
        ItemSeriennummer.TextFont = New Drawing.Font(ItemSeriennummer.TextFont.Name, CSng(ItemSeriennummer.TextFont.Size * 0.9), ItemSeriennummer.TextFont.Style)
    End Sub
#End Region

    ''' <summary>
    ''' Viewer soll sich wieder schliessen.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' The control is only hidden, not disposed, so it can be shown again.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Abfrage des Modulstatus (Vollversion oder Demo) und Formatierung dafür.
    ''' </summary>
    Private Shared Function Modul_Status_Text(ByVal Status As Softlock.Lizenz.eModulstatus, ByVal Demoablaufdatum As Date) As String
        ' Any status other than Demo or Lizenz is shown as unlicensed.
        Select Case Status
            Case Softlock.Lizenz.eModulstatus.Demo
                ' A Date equal to Nothing is 01.01.0001; that default and Date.MaxValue both mean
                ' no expiry date, and then only "DEMO" is shown.
                If Demoablaufdatum <> Nothing AndAlso Demoablaufdatum <> Date.MaxValue Then
                    'Je nach Output: Hochformat oder Querformat?

                    Dim Rückgabe As String
                    ' Portrait screens leave out the year so the text fits the narrower control,
                    ' giving "DEMO (dd.MM.)" instead of "DEMO (dd.MM.yyyy)".
                    If Funktionen.ist_Hochformat_Bildschirm Then
                        Rückgabe = "DEMO (" & Demoablaufdatum.ToString("dd.MM.") & ")"
                    Else
                        Rückgabe = "DEMO (" & Demoablaufdatum.ToString("dd.MM.yyyy") & ")"
                    End If
                    Return Rückgabe
                Else
                    Return "DEMO"
                End If
            Case Softlock.Lizenz.eModulstatus.Lizenz
                Return "Vollversion"
            Case Else
                Return "keine Lizenz"
        End Select
    End Function

End Class
