Imports System.Data.SQLite
Imports System.Math
Imports MideVo_Controls

Imports NorbeTia.Basis
Imports NorbeTia.GNSS
Imports NorbeTia.Disto
Imports NorbeTia.Tachymeter
Imports NorbeTia.Sharp
Imports IXRITRA.Schnittstellen
Imports NorbeTia.Formeln
Imports Renvaren
Imports SharpDX.DXGI


Partial Public NotInheritable Class Funktionen

#Region "PNRs suchen"
    Partial Private Class Umkreissuche
        ''' <summary>
        ''' The search fields and the result list sit in one object so that every parallel iteration
        ''' of Alle_Altpunkte_auslesen works on the same instance.
        ''' </summary>
        Public Y_Koordinate As Double
        Public X_Koordinate As Double
        Public Suchradius As Double
        Public Sperrobjekt As Object
        Public Ergebnisliste As List(Of PNR_Suchmessung_Daten)

        ''' <summary>
        ''' Body of the parallel search for point index i: every position of the point in the
        ''' project's LST (old and new) within Suchradius of the centre goes into Ergebnisliste,
        ''' with the point's height in the project's HST.
        ''' </summary>
        Public Sub Alle_Altpunkte_auslesen(ByVal i As Integer)
            Dim P As Punkt = Punkte(i)
            If P Is Nothing Then Exit Sub
            Dim Z As Double = 0
            For Each H As Höhe In P.Höhen
                If H IsNot Nothing AndAlso H.Höhenstatus = Globale_Objekte.Parameter.HST Then Z = H.cs : Exit For
            Next
            For Each L As Lage In P.Lagen
                If L Is Nothing OrElse L.Lagestatus <> Globale_Objekte.Parameter.LST Then Continue For
                Dim Strecke As Double = Math.Sqrt((L.Y - Y_Koordinate) ^ 2 + (L.X - X_Koordinate) ^ 2)
                If Strecke > Suchradius Then Continue For
                SyncLock Sperrobjekt
                    Ergebnisliste.Add(New PNR_Suchmessung_Daten With {.PNR = P.Punktnummer, .Strecke = Strecke, .X = L.X, .Y = L.Y, .Z = Z, .ist_Altpunkt = L.ist_Alt_Lage})
                End SyncLock
            Next
        End Sub
    End Class

    Public Shared Function PNR_im_Umkreis_suchen(Y_Koordinate As Double, X_Koordinate As Double,
                                                 Optional Suchradius As Double = 0) As List(Of PNR_Suchmessung_Daten)
        Dim Umkreis As New Umkreissuche

        Umkreis.Y_Koordinate = Y_Koordinate
        Umkreis.X_Koordinate = X_Koordinate
        Umkreis.Suchradius = Suchradius
        ' A radius of 0 means the radius from the settings is used. CDbl throws if that setting is
        ' not numeric.
        If Umkreis.Suchradius = 0 Then Umkreis.Suchradius = CDbl(INI_Wert_lesen(INIWert.PNR_Suchradius))
        Umkreis.Ergebnisliste = New List(Of PNR_Suchmessung_Daten)

        ' Sperrobjekt and Ergebnisliste must exist before Parallel.For starts, because all
        ' iterations share this one instance.
        Umkreis.Sperrobjekt = New Object
        ' Parallel.For returns only after every point index from 0 to Punkte.Count - 1 has been
        ' handled. The order in which results arrive is not fixed, so the list is sorted
        ' afterwards.
        Parallel.For(0, Punkte.Count, AddressOf Umkreis.Alle_Altpunkte_auslesen)

        'Liste nach Strecke aufsteigend sortieren
        Umkreis.Ergebnisliste.Sort(Function(p1, p2) p1.Strecke.CompareTo(p2.Strecke))

        ' The result is sorted by ascending Strecke, so index 0 is the nearest point.
        Return Umkreis.Ergebnisliste
    End Function

    ''' <summary>
    ''' Die Funktion sucht alle Punkte in einem bestimmten Umkreis, zeigt diese in der sog. Auswahlhilfe an und
    ''' gibt die PNR. des gewählten Punktes zurück.
    ''' </summary>
    ''' <param name="Y_Koordinate">Die Y-Koordinate des zentralen Koordinatenpunkts, in dessen Umkreis gesucht werden soll.</param>
    ''' <param name="X_Koordinate">Die X-Koordinate des zentralen Koordinatenpunkts, in dessen Umkreis gesucht werden soll.</param>
    ''' <param name="Suchradius">Optional: der maximale Abstand von den zentralen Koordinaten zu allen gefundenen Punkten in Metern.
    ''' Wenn Suchradius nicht angegeben wird, gilt der in den Einstellungen hinterlegte Suchradius.</param>
    ''' <returns></returns>
    Public Shared Function PNR_im_Umkreis_suchen_mit_Auswahldialog(Y_Koordinate As Double, X_Koordinate As Double,
                                                                   Optional Suchradius As Double = 0) As String

        ' The radius is resolved here only for preselection and the dialog texts. The search below
        ' is not limited by it.
        If Suchradius = 0 Then Suchradius = CDbl(INI_Wert_lesen(INIWert.PNR_Suchradius))
        Cursor_Waitcursor()
        ' DoEvents lets the wait cursor appear before the search blocks the UI thread.
        Application.DoEvents()

        ' Double.MaxValue returns every point, sorted by distance. The radius only decides which
        ' rows start out selected. Example: radius 5 and points at 2.1, 4.9 and 7.3 give True,
        ' True, False.
        Dim Suchergebnis As List(Of PNR_Suchmessung_Daten) = PNR_im_Umkreis_suchen(Y_Koordinate, X_Koordinate, Double.MaxValue)
        Dim Standardauswahl As New List(Of Boolean)
        Cursor_Default()

        If Suchergebnis.Count > 0 Then
            Dim Anzeigetabelle_Texte As New List(Of String)
            Dim Anzeigetabelle_Strecke As New List(Of String)
            Dim Anzeigetabelle_X As New List(Of String)
            Dim Anzeigetabelle_Y As New List(Of String)
            Dim Anzahl_gewählte As Integer = 0

            For Each CSM As PNR_Suchmessung_Daten In Suchergebnis
                If CSM.ist_Altpunkt Then
                    ' The display text carries an "A " or "N " prefix. A value returned from the
                    ' auto-pick below is this text, not the bare PNR.
                    Anzeigetabelle_Texte.Add("A " & CSM.PNR)
                Else
                    Anzeigetabelle_Texte.Add("N " & CSM.PNR)
                End If

                ' Three decimals of metres, formatted in the current culture.
                Anzeigetabelle_Strecke.Add(CSM.Strecke.ToString("0.000"))
                Anzeigetabelle_X.Add(CSM.X)
                Anzeigetabelle_Y.Add(CSM.Y)
                ' The boundary is inclusive: a point exactly at the radius is preselected.
                If CSM.Strecke <= Suchradius Then
                    Standardauswahl.Add(True)
                    Anzahl_gewählte += 1
                Else
                    Standardauswahl.Add(False)
                End If
            Next

            'Wenn nur ein Punkt gefunden wurde, diesen automatisch wählen

            If Anzahl_gewählte = 1 Then
                ' Exactly one point lies inside the radius, so it is returned without showing the
                ' dialog.
                For i As Integer = 0 To Standardauswahl.Count - 1
                    If Standardauswahl(i) Then Return Anzeigetabelle_Texte(i)
                Next
            End If

            'Anzahl NÄCHSTE anzuzeigenden Punkte
            Dim Anzahl_Nächste As Integer = 20
            ' Nothing lies inside the radius. Answer index 0 ("Ja") continues; any other answer
            ' returns an empty string.
            If Anzahl_gewählte = 0 Then
                ' Brich ab oder nimm nächste x Punkte
                If Messagebox_mit_Auswahlliste_anzeigen("Keine Punkte im Radius von " & Suchradius.ToString("0.00") & "m gefunden!" & System.Environment.NewLine & System.Environment.NewLine &
                                    "Sollen stattdessen die nächsten Punkte aufgelistet werden?", 0, {"Ja", "Abbrechen"}, 1) <> 0 _
                    Then Return String.Empty

                'Standardauswahl neu befüllen
                Standardauswahl.Clear()
                ' The list is sorted by distance, so the first Anzahl_Nächste rows are the nearest
                ' points. If fewer points exist, all of them are selected.
                For i As Integer = 0 To Suchergebnis.Count - 1
                    Standardauswahl.Add(If(i < Anzahl_Nächste, True, False))
                Next
            End If


            ' The last label tells the user where the preselection came from: the nearest points,
            ' or the radius.
            myfrmAuswahlhilfe.init_eigene_Werteliste(Anzeigetabelle_Texte, "", "Punkt wählen", Anzeigetabelle_Strecke, Nothing, Nothing,
                                               "PNR", "Strecke", "", "", Nothing, Nothing, Nothing, Standardauswahl, True,
                                               "alle Punkte", If(Anzahl_gewählte = 0, "nächste " & Anzahl_Nächste & " Punkte", "Radius (" & Suchradius & "m)"))

            If myfrmAuswahlhilfe.ShowDialog() = DialogResult.OK Then
                Return myfrmAuswahlhilfe.Gewählte_Bezeichnung()
            End If

        End If

        ' An empty string means no points were found or the dialog was not confirmed with OK.
        Return String.Empty

    End Function

#End Region


#Region "Auswahlhilfen"
    ''' <summary>
    ''' Wandelt einen Auswahltyp in einen Feldnamen für die Auswahlhilfe bzw. Auswahliste um.
    ''' </summary>
    ''' <param name="Auswahltyp">Der Auswahltyp.</param>
    ''' <param name="zuständigeStelle">Optional: Wenn für den Auswahltyp für verschiedene Vermessungsstellen unterschiedliche Listen hinterlegt sind,
    ''' die entsprechende Vermessungsstelle angeben.</param>
    ''' <returns></returns>
    Public Overloads Shared Function Auswahlhilfe_Feldname_zu_Auswahltyp(Auswahltyp As Funktionen_Auswahlhilfe.Typ, _
                                                                          Optional zuständigeStelle As String = Nothing) As String
        ' An unknown Auswahltyp leaves this empty. The callers treat empty as "nothing to read or
        ' store".
        Dim strFeldbezeichnung As String = String.Empty

        Select Case Auswahltyp
            Case Funktionen_Auswahlhilfe.Typ.Abmarkungsarten : strFeldbezeichnung = "ABM"
            Case Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe : strFeldbezeichnung = "GST"
            Case Funktionen_Auswahlhilfe.Typ.Herkunft : strFeldbezeichnung = "DES"
            Case Funktionen_Auswahlhilfe.Typ.Koordinatenstatus : strFeldbezeichnung = "KST"
            Case Funktionen_Auswahlhilfe.Typ.Symbolcode : strFeldbezeichnung = "SY"
        End Select

        ' A whitespace-only Stelle is ignored. Otherwise the stored key becomes, for example,
        ' "ABM_" followed by the Stelle as given.
        If Not String.IsNullOrEmpty(zuständigeStelle) AndAlso zuständigeStelle.Trim <> String.Empty Then
            strFeldbezeichnung = strFeldbezeichnung & "_" & zuständigeStelle
        End If

        Return strFeldbezeichnung

    End Function

    ''' <summary>
    ''' Gibt die zuletzt in der Auswahlhilfe bzw. Auswahliste gewählta Werte eines bestimmten Typs zurück.
    ''' </summary>
    ''' <param name="Auswahltyp">Der Auswahltyp.</param>
    ''' <param name="zuständigeStelle">Optional: Wenn für den Auswahltyp für verschiedene Vermessungsstellen unterschiedliche Listen hinterlegt sind,
    ''' die entsprechende Vermessungsstelle angeben.</param>
    ''' <returns></returns>
    Public Overloads Shared Function Auswahlhilfe_zuletzt_gewählte_Werte(Auswahltyp As Funktionen_Auswahlhilfe.Typ,
                                                                         Optional zuständigeStelle As String = Nothing) As List(Of String)

        'Gibt es Einträge für die Auswahlhilfe durch den Benutzer?
        If INI_Wert_lesen(INIWert.Auswahllisten_Auswahl_merken) <> "1" Then Return New List(Of String)

        'Auswahltyp in Feldname umwandeln
        Dim strFeldbezeichnung As String = Auswahlhilfe_Feldname_zu_Auswahltyp(Auswahltyp, zuständigeStelle)
        ' The recent values are stored per field name under the key "Auswahlhilfe_Recent".
        If strFeldbezeichnung = String.Empty Then Return New List(Of String)

        'Alle Einträge aus der Registry lesen
        Return NorbeTia.Basis.Funktionen.String_zu_Generic_List(RegRead_MIDEVO("Auswahlhilfe_Recent", strFeldbezeichnung, ""), ", ")

    End Function

    ''' <summary>
    ''' Merkt sich in der Registry, welcher Wert in der Auswahlhilfe gewählt worden ist.
    ''' </summary>
    ''' <param name="Auswahltyp">Der Auswahltyp.</param>
    ''' <param name="zuständigeStelle">Optional: Wenn für den Auswahltyp für verschiedene Vermessungsstellen unterschiedliche Listen hinterlegt sind,
    ''' die entsprechende Vermessungsstelle angeben.</param>
    ''' <param name="Wert">Der gewählte Wert.</param>
    Public Overloads Shared Sub Auswahlhilfe_Merke_gewählten_Wert(Auswahltyp As Funktionen_Auswahlhilfe.Typ, Wert As String,
                                                          Optional zuständigeStelle As String = Nothing)
        'Gibt es Einträge für die Auswahlhilfe durch den Benutzer?
        If INI_Wert_lesen(INIWert.Auswahllisten_Auswahl_merken) <> "1" Then Exit Sub

        'Alle bisherigen Einträge auslesen
        Dim bisherigeEinträge As List(Of String) = Auswahlhilfe_zuletzt_gewählte_Werte(Auswahltyp, zuständigeStelle)

        'Auswahltyp in Feldname umwandeln
        Dim strFeldbezeichnung As String = Auswahlhilfe_Feldname_zu_Auswahltyp(Auswahltyp, zuständigeStelle)
        If strFeldbezeichnung = String.Empty Then Exit Sub

        'Gewählten Wert als erstes in die Ergebnisliste übernehmen
        Dim Ergebnisliste As New List(Of String)
        ' The new value always goes first. Older values follow in their previous order, duplicates
        ' are dropped, and at most 4 are kept. Example: previous B, C, D, E and a pick of C give
        ' C, B, D, E.
        Ergebnisliste.Add(Wert)

        'Alle weiteren Einträge aufnehmen (max. 4)
        For i As Integer = 0 To bisherigeEinträge.Count - 1
            If Not Ergebnisliste.Contains(bisherigeEinträge(i)) Then Ergebnisliste.Add(bisherigeEinträge(i))
            ' The count is checked after each addition, so the list never grows past 4.
            If Ergebnisliste.Count = 4 Then Exit For
        Next

        'Alle Einträge in Registry schreiben
        RegWrite_MIDEVO("Auswahlhilfe_Recent", strFeldbezeichnung, NorbeTia.Basis.Funktionen.Generic_List_zu_String(Ergebnisliste, ", "))

    End Sub

#End Region

#Region "Lizenz"

    ''' <summary>
    ''' Die Funktion prüft, ob eine korrekte Lizenz vorliegt.
    ''' </summary>
    ''' <returns>True, wenn die Lizenz gültig ist, sonst False.</returns>
    Public Shared Function Prüfe_Lizenz() As Boolean

        ' A file with the exact name is preferred. Otherwise any *.gslic file is used. With
        ' several files, the one taken depends on the order GetFiles returns.
        Dim strLicensepath As String() = System.IO.Directory.GetFiles(ProgrammPfad, "geoint.gslic")
        If strLicensepath.Length = 0 Then strLicensepath = System.IO.Directory.GetFiles(ProgrammPfad, "*.gslic")

        If strLicensepath.Length = 0 Then
            Messagebox_mit_Standardbuttons_anzeigen("Keine Lizenzdatei gefunden!" & Environment.NewLine & Environment.NewLine &
                "Bitte übertragen Sie ihre Lizenz mit dem NorbeTia - Verwaltungsprogramm auf das Gerät." & Environment.NewLine &
                "Falls Ihnen noch keine Lizenz bzw. Demolizenz vorliegt, wenden Sie sich bitte an IXRITRA.",
                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

            Return False
        End If

        Dim strPfadzurLizenz As String = strLicensepath(0)
        Dim geladeneLizenz As Softlock.Lizenz

        Try

            ' Laden returning Nothing leads to the "could not be verified" message. An exception
            ' leads to the error dialog in Catch.
            geladeneLizenz = Softlock.Lizenz.Laden(strPfadzurLizenz)

            If geladeneLizenz IsNot Nothing Then

                'Prüfe Device ID

                Dim nichtmonoliefertDeviceID As Boolean
                ' GetDevice_ID sets nichtmonoliefertDeviceID by reference, and the skip condition
                ' below reads it.
                Dim androidDevice_ID As String = Softlock.Geräteinformationen.ByteArrayToString(Softlock.Geräteinformationen.GetDevice_ID(nichtmonoliefertDeviceID, ""))
                Dim androidDevice_ID_MD5 As String = Softlock.Geräteinformationen.GetMD5(androidDevice_ID)

                Dim device_ID_DortaNor As String = Softlock.Geräteinformationen.GetMD5(Softlock.Geräteinformationen.ByteArrayToString(Softlock.Geräteinformationen.GetDevice_ID_DortaNor()))


                ' The device binding is skipped only when the licence allows it and the flag from
                ' GetDevice_ID is False.
                If geladeneLizenz.Softlocks_nicht_prüfen AndAlso Not nichtmonoliefertDeviceID Then
                    'Device ID Prüfung wurde abgeschaltet und nicht von mono geliefert (dann ist die DeviceID gültig, wenn auch von einer anderen Lizenz)
                    Prüfe_Lizenz = True
                Else

                    ' A softlock may hold the raw ID, its MD5, or the MD5 of the second device ID.
                    ' Any one match accepts the device.
                    For i As Integer = 0 To geladeneLizenz.Softlocks.Count - 1

                        If geladeneLizenz.Softlocks(i).DeviceID = androidDevice_ID Then
                            Prüfe_Lizenz = True : Exit For

                        ElseIf geladeneLizenz.Softlocks(i).DeviceID = androidDevice_ID_MD5 Then
                            Prüfe_Lizenz = True : Exit For

                        ElseIf geladeneLizenz.Softlocks(i).DeviceID = device_ID_DortaNor Then
                            Prüfe_Lizenz = True
                            Exit For
                        End If
                    Next
                End If

                ' The function's return variable starts as False, and only a matching softlock or
                ' the skip above sets it True.
                If Not Prüfe_Lizenz Then
                    Messagebox_mit_Standardbuttons_anzeigen("Es liegt keine Lizenz für das aktuelle Gerät vor!" & Environment.NewLine & Environment.NewLine &
                                "Bitte erstellen Sie über das NorbeTia - Verwaltungsprogramm einen Softlock für dieses Gerät und wenden sich an IXRITRA.",
                                   MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

                Else

                    ' A module without a licence is treated as demo, so the expiry check below
                    ' applies to it.
                    If geladeneLizenz.Modul_GEOINT = Softlock.Lizenz.eModulstatus.ohneLizenz Then geladeneLizenz.Modul_GEOINT = Softlock.Lizenz.eModulstatus.Demodaten
                    Dim lHeute As Date = Now

                    If geladeneLizenz.Modul_GEOINT = Softlock.Lizenz.eModulstatus.Demodaten Then
                        ' DateDiff counts calendar days. On the expiry day itself the result is 0
                        ' and the program still starts; one day later it is 1 and the program is
                        ' blocked.
                        If DateDiff(DateInterval.Day, geladeneLizenz.Modul_GEOINT_Demo_bis, lHeute) > 0 Then
                            Messagebox_mit_Standardbuttons_anzeigen("Demoversion abgelaufen - Programm kann nicht gestartet werden!" & Environment.NewLine & Environment.NewLine &
                                "Bitte kontaktieren Sie bei Bedarf den IXRITRA-Support unter" & Environment.NewLine &
                                "0 12 34 - 5 67 89.",
                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

                            Prüfe_Lizenz = False

                            'Abgelaufenes Demodatum in Registry speichern, um zu verhindern, dass nach der Löschung
                            'der Lizenzdatei die Programmversion ohne neue Lizenz genutzt werden kann
                            RegWrite_MIDEVO("Datenaustausch", "DA", geladeneLizenz.Modul_GEOINT_Demo_bis.Date)
                        Else
                            ' An expiry date stored earlier blocks any licence with the same demo
                            ' date, even if the device clock is set back.
                            Dim DA_Demo As String = RegRead_MIDEVO("Datenaustausch", "DA", "")
                            If DA_Demo <> "" AndAlso IsDate(DA_Demo) Then
                                If Convert.ToDateTime(DA_Demo).Date = geladeneLizenz.Modul_GEOINT_Demo_bis.Date Then
                                    Messagebox_mit_Standardbuttons_anzeigen("Demoversion abgelaufen - Programm kann nicht gestartet werden!" & Environment.NewLine & Environment.NewLine &
                                        "Bitte kontaktieren Sie bei Bedarf den IXRITRA-Support unter" & Environment.NewLine &
                                        "0 12 34 - 5 67 89.",
                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

                                    Prüfe_Lizenz = False
                                End If
                            End If
                        End If
                    End If


                    Dim Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                    ' The assembly version encodes a build date: Major is the year minus 2000,
                    ' Minor the month, Build the day. Example: 23.4.17 gives year 2023, month 4,
                    ' day 17. An invalid month or day makes New Date throw, and Catch handles it.
                    Dim VerionsDate As New Date(2000 + Version.Major, Version.Minor, Version.Build)
                    Version = Nothing
                    ' Only builds dated on or before UpdateLimit may run. This check runs even
                    ' when the demo check has already failed.
                    If geladeneLizenz.UpdateLimit.Date < VerionsDate.Date Then
                        'Wartung abgelaufen

                        Messagebox_mit_Standardbuttons_anzeigen("Wartungsvertrag abgelaufen:" & Environment.NewLine & Environment.NewLine &
                        "Die Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString &
                        " kann mit der vorliegenden Lizenz (Updatelimit " & geladeneLizenz.UpdateLimit.ToString("dd.MM.yyyy") & ") nicht gestartet werden." & Environment.NewLine & Environment.NewLine &
                        "Bei Fragen kontaktieren Sie bitte den IXRITRA-Support unter 01234 - 56789.",
                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

                        Prüfe_Lizenz = False
                    End If

                    'Prüfe Demomodule
                    Demoablauf_prüfen(geladeneLizenz.Modul_GPS_Erfassung, geladeneLizenz.Modul_GPS_Erfassung_Demo_bis, lHeute)
                    Demoablauf_prüfen(geladeneLizenz.Modul_GPS_Punktaustausch, geladeneLizenz.Modul_GPS_Punktaustausch_Demo_bis, lHeute)
                    Demoablauf_prüfen(geladeneLizenz.Modul_Kanalprisma, geladeneLizenz.Modul_Kanalprisma_Demo_bis, lHeute)
                    Demoablauf_prüfen(geladeneLizenz.Modul_Telemetrietreiber, geladeneLizenz.Modul_Telemetrietreiber_Demo_bis, lHeute)
                    Demoablauf_prüfen(geladeneLizenz.Modul_Geoid, geladeneLizenz.Modul_Geoid_Demo_bis, lHeute)

                    ' These values are set whenever the device matched, even when the demo or
                    ' maintenance checks above returned False.
                    Lizenz = geladeneLizenz
                    Büroname = geladeneLizenz.Büroname

                    'Wird Lizenz im Demomodus betrieben?
                    Demomodus = geladeneLizenz.Modul_GEOINT = 1

                End If

            Else
                Messagebox_mit_Standardbuttons_anzeigen("Die Lizenz konnte nicht verifiziert werden!" & Environment.NewLine & Environment.NewLine &
                    "Bitte übertragen Sie die Lizenz erneut vom PC. Sollte der Fehler weiterhin bestehen, wenden Sie sich bitte an IXRITRA.",
                     MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            End If

        Catch ex As System.Exception
            Fehlerdialog(ex, "Fehler beim Laden der Lizenzdatei '" & strPfadzurLizenz & "'!" & Environment.NewLine &
                        "Bitte übertragen Sie die Lizenz erneut vom PC. Sollte der Fehler weiterhin bestehen, wenden Sie sich bitte an IXRITRA.")
            Prüfe_Lizenz = False
        End Try

    End Function

    Private Shared Sub Demoablauf_prüfen(ByRef Modulstatus As Softlock.Lizenz.eModulstatus, Demo_Ablaufdatum As Date,
                                         Datum_aktuell As Date)
        ' Only modules in demo status change. The expiry day itself still counts as valid.
        If Modulstatus = Softlock.Lizenz.eModulstatus.Demodaten AndAlso DateDiff(DateInterval.Day, Demo_Ablaufdatum, Datum_aktuell) > 0 Then
            Modulstatus = Softlock.Lizenz.eModulstatus.ohneLizenz
        End If
    End Sub

    Public Shared Sub ist_IXRITRA_Lizenz_mit_ByRef_Rückgabe(ByRef istIXRITRALizenz As Boolean)
        istIXRITRALizenz = ist_IXRITRA_Lizenz()
    End Sub

    Public Shared Function ist_IXRITRA_Lizenz() As Boolean
        Try
            If Lizenz IsNot Nothing Then
                ' The comparison ignores case through ToLower. Any exception, for example a
                ' Büroname of Nothing, ends in False.
                Return Lizenz.Büroname.ToLower.Contains("ixritra")
            End If
        Catch ex As System.Exception

        End Try

        Return False
    End Function

#End Region

#Region "Telemetrietachymeter"

#End Region

End Class
