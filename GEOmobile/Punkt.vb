''' <summary>
''' A survey point with its Lagen and Höhen. ID -1 marks a point not yet saved; Speichern treats an
''' ID &gt; 0 as an existing row.
''' </summary>
Public NotInheritable Class Punkt
    Public ID As Integer = -1
    Public Symbolcode As String = String.Empty
    Public ALKIS_Objektart As String = String.Empty
    Public ALKIS_Abmarkung As String = String.Empty
    Public Tag As String = Nothing
    ''' <summary>
    ''' Zusammengehörige Höhen
    ''' </summary>
    Public Höhen As New List(Of Höhe)
    ''' <summary>
    ''' Zusammengehörige Lagecoordinaten (max. 2 Datensätze)
    ''' </summary>
    Public Lagen As New List(Of Lage)

    Private _Punktnummer As String = String.Empty
    ''' <summary>
    ''' Punktnummer als normaler String
    ''' Bei dieser Zuweisung wird auch die Decimalnummer vorbereitet und zugewiesen
    ''' </summary>
    Public Property Punktnummer As String
        Get
            Return _Punktnummer
        End Get
        Set(value As String)
            ' Null or empty sets the sort value to 0, so such points sort with point number 0.
            If value Is Nothing OrElse value = String.Empty Then
                _Punktnummer = String.Empty
                _Punktnummer_für_Sortierung = Nothing
            Else
                _Punktnummer = value
                ' Relies on a culture with a comma as decimal separator: "1001.5" becomes
                ' "1001,5", i.e. 1001.5. A non-numeric point number throws FormatException here,
                ' so assigning it can fail.
                _Punktnummer_für_Sortierung = Convert.ToDecimal(value.Replace(".", ","))
            End If
        End Set
    End Property

    Private _Punktnummer_für_Sortierung As Decimal
    ''' <summary>
    ''' Punktnummer in decimalform für die Sortierung
    ''' </summary>
    Public ReadOnly Property Punktnummer_Decimal As Decimal
        Get
            Return _Punktnummer_für_Sortierung
        End Get
    End Property

    ''' <summary>
    ''' The Lage and Höhe objects are shared with the original, not duplicated. Speichern later sets
    ''' their ID to -1, which then shows in both points. Tag is not carried over.
    ''' </summary>
    Public Function Kopie() As Punkt
        Dim kopierterPunkt As New Punkt
        kopierterPunkt.ALKIS_Abmarkung = ALKIS_Abmarkung
        kopierterPunkt.ALKIS_Objektart = ALKIS_Objektart
        kopierterPunkt.ID = ID
        kopierterPunkt.Punktnummer = Punktnummer
        kopierterPunkt.Symbolcode = Symbolcode
        ' Needed because New already added an empty Lage; without Clear the copy would hold one
        ' Lage more than the original.
        kopierterPunkt.Lagen.Clear()
        kopierterPunkt.Lagen.AddRange(Lagen)
        kopierterPunkt.Höhen.AddRange(Höhen)
        Return kopierterPunkt
    End Function

    ''' <summary>
    ''' Gibt die Lage zum vorgegebenen Lagestatus zurück.
    ''' </summary>
    ''' <param name="LST"> Vorgegebener Lagestatus </param>
    ''' <returns> Gefundene Lage oder NULL </returns>
    ''' <remarks>Daten stammen aus 2D-Tabelle POI_Lage
    ''' Neuester Eintrag (Lagestatus) wird bevorzugt.
    ''' Gefundene Lage hat den übergebenen Lagestatus</remarks>
    Public Function Lage_zu_LST_nur_aktuell(ByVal LST As String) As Lage
        ' The first match is kept, but a later non-alt match wins at once. With [neu1, neu2] this
        ' returns neu2, with [neu, alt] neu, and with [alt, alt] the first alt.
        Dim res_funk As Lage = Nothing
        For i = 0 To Lagen.Count - 1
            If Lagen(i).Lagestatus = LST Then
                If res_funk Is Nothing Then
                    res_funk = Lagen(i)
                Else
                    If Lagen(i).ist_Alt_Lage = False Then
                        Return Lagen(i)
                    End If
                End If
            End If
        Next i
        Return res_funk
    End Function

    ''' <summary>
    ''' Gibt die Höhe zum vorgegebenen Höhenstatus zurück.
    ''' </summary>
    ''' <param name="HST"> Vorgegebener Höhenstatus </param>
    ''' <returns> Gefundene Höhe oder NULL </returns>
    ''' <remarks>Daten stammen aus 2D-Tabelle POI_Höhe
    ''' Neuester Eintrag (Höhenstatus) wird bevorzugt.
    ''' Gefundene Höhe hat den übergebenen Höhenstatus</remarks>
    Public Function Höhe_zu_HST_nur_aktuell(ByVal HST As String) As Höhe
        ' Same selection as Lage_zu_LST_nur_aktuell: a later non-alt match beats the first match.
        Dim res_funk As Höhe = Nothing
        For i = 0 To Höhen.Count - 1
            If Höhen(i).Höhenstatus = HST Then
                If res_funk Is Nothing Then
                    res_funk = Höhen(i)
                Else
                    If Höhen(i).ist_Alt_Höhe = False Then
                        Return Höhen(i)
                    End If
                End If
            End If
        Next i
        Return res_funk
    End Function

    ''' <summary>
    ''' Liste mit Lagen zum vorgegebenen Lagestatus zurückgeben.
    ''' </summary>
    ''' <param name="LST"> Vorgegebener Lagestatus </param>
    ''' <returns> Liste mit gefundenen Lagen oder NULL </returns>
    ''' <remarks>Daten stammen aus 2D-Tabelle POI_Lage</remarks>
    Public Function Lagen_zu_LST(ByVal LST As String) As List(Of Lage)
        Dim res_funk As New List(Of Lage)
        For i = 0 To Lagen.Count - 1
            If Lagen(i).Lagestatus = LST Then
                res_funk.Add(Lagen(i))
            End If
        Next i
        ' Returns Nothing instead of an empty list, so callers must check for Nothing.
        If res_funk.Count = 0 Then Return Nothing
        Return res_funk
    End Function

    ''' <summary>
    ''' Liste mit Höhen zum vorgegebenen Höhenstatus zurückgeben.
    ''' </summary>
    ''' <param name="HST"> Vorgegebener Höhenstatus </param>
    ''' <returns> Liste mit gefundenen Höhen oder NULL </returns>
    ''' <remarks>Daten stammen aus 2D-Tabelle POI_Höhe</remarks>
    Public Function Höhen_zu_HST(ByVal HST As String) As List(Of Höhe)
        Dim erg As New List(Of Höhe)
        For i = 0 To Höhen.Count - 1
            If Höhen(i).Höhenstatus = HST Then
                erg.Add(Höhen(i))
            End If
        Next i
        ' Returns Nothing instead of an empty list, so callers must check for Nothing.
        If erg.Count = 0 Then Return Nothing
        Return erg
    End Function

    ''' <summary>
    ''' Speichert den Punkt in der Datenbank
    ''' </summary>
    ''' <param name="mit_Lagen">True =>die Lagen auch speichern / Default: True</param>
    ''' <param name="mit_Höhen">True =>die Höhen auch speichern / Default: True</param>
    ''' <param name="SQL_Datenbankzugriff">ein besonderes SQL_Datenbankzugriff-Objekt / Default= Nothing = das globale benutzen</param>
    ''' <param name="LST_HST_Doppelung_prüfen">Zugewiesene Lagen und Höhen vorher auf doppelte LSTs / HSTs prüfen / Default= True</param>
    ''' <returns>True, wenn erfolgreich gespeichert</returns>
    Public Function Speichern(Optional ByVal mit_Lagen As Boolean = True, Optional ByVal mit_Höhen As Boolean = True,
                              Optional ByVal SQL_Datenbankzugriff As SQL_Datenbankzugriff = Nothing,
                              Optional ByVal LST_HST_Doppelung_prüfen As Boolean = True, Optional ByVal IDs_aktualisieren As Boolean = True) As Boolean
        ' A transaction is opened, committed or rolled back here only if none is active. Inside a
        ' caller's transaction the caller decides, even after this method returns False.
        Dim eigene_Transaction = False
        If SQL_Datenbankzugriff Is Nothing Then SQL_Datenbankzugriff = Globale_Objekte.SQL_Datenbankzugriff
        Try
            If SQL_Datenbankzugriff.Transaction_Aktiv = False Then
                eigene_Transaction = True
                SQL_Datenbankzugriff.Transaction_Begin()
            End If
            ' The old ID is kept because setPunkt overwrites ID. A value > 0 means the point
            ' already had rows, so its old Lagen and Höhen are deleted first.
            Dim id_neu_oder_update As Integer = ID

            'Punkt selber abspeichern / ID aktualisieren
            ID = SQL_Datenbankzugriff.setPunkt(Me)

            ' On failure ID is set back below to the value it had before setPunkt.
            If ID > 0 Then 'Erfolg

                If LST_HST_Doppelung_prüfen = True Then
                    ' This removes duplicates from Me.Lagen and Me.Höhen themselves, not only from
                    ' what is saved.
                    If mit_Lagen OrElse mit_Höhen Then NEU_Lagen_und_Höhen_Doppelung_prüfen()
                End If

                If mit_Lagen = True Then

                    'alle zugehörige Lagen löschen
                    If id_neu_oder_update > 0 Then 'nur bei Updates löschen, bei neuem Punkt nicht, da kann auch nichts vorhanden sein => spart einen DB-Zugriff
                        'Nicht einschränken auf Lagen, die wieder abgespeichert werden sollen: sonst gibt es Identifikationsprobleme bei Lagen mit Alt-/Neu-Status
                        SQL_Datenbankzugriff.deleteLagen(Me.ID)
                    End If

                    'alle zugehörige Lagen anhängen
                    If LST_HST_Doppelung_prüfen = True Then
                        'bei Doppelungen nur das Neueste übernehmen: Dazu suchen, ob der LST schon mal vorgekommen ist
                        Dim LSTs_bereits_vorgekommen As New List(Of String)
                        ' Non-alt entries are all saved; duplicates were already removed above. An
                        ' alt entry is saved only for the first status whose alt entry got an ID >
                        ' 0.
                        For i = 0 To Lagen.Count - 1
                            Dim Lage = Lagen(i)

                            'nur das Aktuellste oder nur die Alt-Lage mit einem weiteren Lagestatus
                            If Lage.ist_Alt_Lage = False OrElse LSTs_bereits_vorgekommen.Contains(Lage.Lagestatus) = False Then

                                'Lage speichern
                                Lage.ID = -1
                                Lage.Speichern(Me.ID, SQL_Datenbankzugriff, IDs_aktualisieren)

                                'Wenn es eine Alt-Lage war: Lagestatus aufschreiben, damit keine 2. Alt-/Neu-Lage gespeichert wird
                                If Lage.ist_Alt_Lage AndAlso Lage.ID > 0 Then LSTs_bereits_vorgekommen.Add(Lage.Lagestatus)

                                Lage = Nothing
                            End If
                        Next i

                    Else
                        ' Without the check, every entry is inserted, including several current
                        ' entries with the same status.
                        For i = 0 To Lagen.Count - 1
                            Dim Lage = Lagen(i)
                            Lage.ID = -1
                            Lage.Speichern(Me.ID, SQL_Datenbankzugriff, IDs_aktualisieren)
                        Next i

                    End If
                End If

                If mit_Höhen = True Then

                    'alle zugehörige Höhen löschen
                    If id_neu_oder_update > 0 Then 'nur bei Updates löschen, bei neuem Punkt nicht, da kann auch nichts vorhanden sein => spart einen DB-Zugriff
                        'Nicht einschränken auf Höhen, die wieder abgespeichert werden sollen: sonst gibt es Identifikationsprobleme bei Höhen mit Alt-/Neu-Status
                        SQL_Datenbankzugriff.deleteHöhen(Me.ID)
                    End If

                    'alle zugehörige Höhen anhängen
                    If LST_HST_Doppelung_prüfen = True Then
                        'bei Doppelungen nur das Neueste übernehmen: Dazu suchen, ob der HST schon mal vorgekommen ist
                        Dim HSTs_bereits_vorgekommen As New List(Of String)
                        ' Non-alt entries are all saved; duplicates were already removed above. An
                        ' alt entry is saved only for the first status whose alt entry got an ID >
                        ' 0.
                        For i = 0 To Höhen.Count - 1
                            Dim Höhe = Höhen(i)

                            'nur das Aktuellste oder nur die Alt-Höhe mit einem weiteren Höhenstatus
                            If Höhe.ist_Alt_Höhe = False OrElse HSTs_bereits_vorgekommen.Contains(Höhe.Höhenstatus) = False Then

                                'Höhe speichern
                                Höhe.ID = -1
                                Höhe.Speichern(Me.ID, SQL_Datenbankzugriff, IDs_aktualisieren)

                                'Wenn es eine Alt-Höhe war: Höhenstatus aufschreiben, damit keine 2. Alt-/Neu-Höhe gespeichert wird
                                If Höhe.ist_Alt_Höhe AndAlso Höhe.ID > 0 Then HSTs_bereits_vorgekommen.Add(Höhe.Höhenstatus)

                                Höhe = Nothing
                            End If
                        Next i

                    Else
                        ' Without the check, every entry is inserted, including several current
                        ' entries with the same status.
                        For i = 0 To Höhen.Count - 1
                            Dim Höhe = Höhen(i)
                            Höhe.ID = -1
                            Höhe.Speichern(Me.ID, SQL_Datenbankzugriff, IDs_aktualisieren)
                        Next i
                    End If
                End If


            Else 'Punkt muß erfolgreich abgespeichert sein, Fehler!
                ' Failures are shown in a message box and returned as False. No exception leaves
                ' this method.
                ID = id_neu_oder_update
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Punkt konnte nicht gespeichert werden!" & Environment.NewLine & "ID <= 0",
                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation)
                If eigene_Transaction Then SQL_Datenbankzugriff.Transaction_Rollback()
                Return False
            End If


        Catch ex As Exception
            ' Any exception, including one from a Lage or Höhe save, rolls back only a transaction
            ' opened here.
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Punkt konnte nicht gespeichert werden!" & Environment.NewLine & "Fehler: " & ex.Message,
                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation)
            If eigene_Transaction Then SQL_Datenbankzugriff.Transaction_Rollback()
            Return False
        End Try
        ' The commit comes only after the point and all its Lagen and Höhen are written.
        If eigene_Transaction Then SQL_Datenbankzugriff.Transaction_Commit()
        Return True
    End Function

    ''' <summary>
    ''' Löschen einen Punkt
    ''' </summary>
    Public Function Löschen() As Boolean
        ' Always uses the global database access and opens no transaction of its own. False only
        ' when deletePunkt throws.
        Try
            Globale_Objekte.SQL_Datenbankzugriff.deletePunkt(Me.ID)
        Catch ex As Exception
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Punkt konnte nicht gelöscht werden!" & Environment.NewLine & "Fehler: " & ex.Message,
              MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Every new Punkt starts with exactly one empty Lage, so Lagen is never empty after
    ''' construction.
    ''' </summary>
    Public Sub New()
        Lagen.Add(New Lage())
    End Sub

    ''' <summary>
    ''' Per status only one current entry survives; alt entries are never removed.
    ''' </summary>
    Private Sub NEU_Lagen_und_Höhen_Doppelung_prüfen()
        'Lagen durchgehen und je Lagestatus nur eine aktuelle Lage behalten. "Alte" Lagen immer behalten
        If Lagen.Count > 0 Then
            'bei Doppelungen nur das Neueste übernehmen: Dazu suchen, ob der LST schon mal vorgekommen ist
            Dim LSTs_bereits_vorgekommen As New List(Of String)
            ' Walks backwards, so the last current entry per status is kept, and RemoveAt does not
            ' shift the indices still to be visited. [neu1, alt, neu2] with the same LST becomes
            ' [alt, neu2].
            For i = Lagen.Count - 1 To 0 Step -1
                Dim Lage = Lagen(i)
                'nur das Aktuellste oder nur die Alt-Lage mit einem weiteren Lagestatus
                If Lage.ist_Alt_Lage = False Then

                    'Wenn es noch nicht vorgekommen ist
                    If Not LSTs_bereits_vorgekommen.Contains(Lage.Lagestatus) Then
                        'Eintragen
                        LSTs_bereits_vorgekommen.Add(Lage.Lagestatus)
                    Else
                        'Lage entfernen, da LST schon vorher vorgekommen ist
                        Lagen.RemoveAt(i)
                    End If
                End If
            Next i
        End If

        'Höhen durchgehen und je Höhenstatus nur eine aktuelle Höhe behalten. "Alte" Höhen immer behalten
        If Höhen.Count > 0 Then
            'bei Doppelungen nur das Neueste übernehmen: Dazu suchen, ob der HST schon mal vorgekommen ist
            Dim HSTs_bereits_vorgekommen As New List(Of String)
            ' Walks backwards, so the last current entry per status is kept, and RemoveAt does not
            ' shift the indices still to be visited.
            For i = Höhen.Count - 1 To 0 Step -1
                Dim Höhe = Höhen(i)
                'nur das Aktuellste oder nur die Alt-Höhe mit einem weiteren Höhenstatus
                If Höhe.ist_Alt_Höhe = False Then

                    'Wenn es noch nicht vorgekommen ist
                    If Not HSTs_bereits_vorgekommen.Contains(Höhe.Höhenstatus) Then
                        'Eintragen
                        HSTs_bereits_vorgekommen.Add(Höhe.Höhenstatus)
                    Else
                        'Höhe entfernen, da HST schon vorher vorgekommen ist
                        Höhen.RemoveAt(i)
                    End If
                End If
            Next i
        End If
    End Sub
End Class
