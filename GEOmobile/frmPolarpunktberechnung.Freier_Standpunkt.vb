' Finds or creates the free standpoint of a polar point calculation in the point store and decides
' whether it is computed in a local system. Freien_Standpunkt_im_Punktspeicher_prüfen makes sure
' _Standpunkt, _Standpunkt_Lage and, if wanted, _Standpunkt_Höhe exist and carry default values.
' Unless Nicht_Speichern is set, it writes the point back through Punkt_Global_aktualisieren. It
' calls als_örtlichen_Standpunkt_berechnen_Prüfung to decide whether the station height may be
' derived from the connection targets. Abfrage_örtliches_System_wenn_keine_Ziele_vorhanden can
' switch the project to the local LST and clear _Standpunkt_Lage and _Standpunkt_Höhe, so that the
' next check resolves both again.
Imports Renvaren.Controls.DetailView

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form


#Region "Funktionen"

    ''' <summary>
    ''' Brings the standpoint fields into line with the point number in txtPNR_1. The position is
    ''' handled whenever the current Lage is missing, unsaved (ID &lt;= 0) or belongs to a new
    ''' point. The height follows the same pattern, but only while chkMitHöhenberechnung is checked.
    ''' Exceptions are shown through Fehlerdialog and not passed on, so the fields keep whatever
    ''' state was reached before the failure.
    ''' </summary>
    Private Sub Freien_Standpunkt_im_Punktspeicher_prüfen()

        Try
            Dim neue_Lage_anlegen As Boolean
            Dim neue_Höhe_anlegen As Boolean
            Dim neuer_Standpunkt As Boolean
            ' Either branch may set this flag. Together with Nicht_Speichern it decides whether
            ' the point is written back at the end.
            Dim Punkt_muss_aktualisiert_werden As Boolean

            ' Prüfen, ob freier Standpunkt laut Eingabe in der MaskenPNR schon
            ' im Punktspeicher besteht/ ob er erzeugt werden muss:
            '-------------------------------------------------------------------
            If _Standpunkt Is Nothing Then ' Standort noch unbestimmt

                ' Punktnummer darf nicht leer sein:
                If txtPNR_1.Value = String.Empty OrElse txtPNR_1.Value = "0" Then Exit Sub

                ' A new Punkt is built from the number alone. The empty and "0" check just above
                ' exits the method without touching anything, and this happens only while
                ' _Standpunkt is still Nothing.
                _Standpunkt = New Punkt
                _Standpunkt.Punktnummer = CStr(txtPNR_1.Value)
                neuer_Standpunkt = True
                Punkt_muss_aktualisiert_werden = True

            End If

            ' Soll eine neue Lage abgerufen/erzeugt werden?
            '------------------------------------------------------------------
            If _Standpunkt_Lage Is Nothing OrElse neuer_Standpunkt OrElse _
            (_Standpunkt_Lage IsNot Nothing AndAlso _Standpunkt_Lage.ID <= 0) Then

                ' Starts out False and is set only when a fresh Lage is created. For a new point
                ' it therefore stays False, and nothing is appended to Lagen.
                neue_Lage_anlegen = False

                ' Wenn Punkt neu ist: erste Lage übernehmen
                If neuer_Standpunkt Then
                    ' For a freshly created point, the first entry of Lagen is taken as it is,
                    ' with no count check. The height branch checks the count first.
                    _Standpunkt_Lage = _Standpunkt.Lagen(0)

                Else

                    ' Wenn Punkt schon in DB vorhanden: aktuelle Lage mit dem aktuell gültigen
                    ' LST ermitteln (Alt-Modus aus dem Punkt-Reiter wird übernommen)
                    '------------------------------------------------------------------------
                    If Not txtPNR_1.Tag Then
                        ' txtPNR_1.Tag selects the variant: the current-only lookup here, or the
                        ' alt variant below. In this branch the trailing arguments are False,
                        ' True, False. The height branch passes False, False, True.
                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(_Standpunkt,
                                                                           _Standpunkt_Lage,
                                                                           _Standpunkt_Höhe,
                                                                           _Default_LST,
                                                                           _Default_HST,
                                                                           False,
                                                                           True,
                                                                           False)
                    Else
                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(_Standpunkt,
                                                                       _Standpunkt_Lage,
                                                                       _Standpunkt_Höhe,
                                                                       _Default_LST,
                                                                       _Default_HST,
                                                                       False,
                                                                       True,
                                                                       False)
                    End If


                    ' A lookup that returns nothing, or an unsaved Lage with ID <= 0, counts as
                    ' missing and is replaced by a new Lage.
                    If _Standpunkt_Lage Is Nothing OrElse (_Standpunkt_Lage IsNot Nothing AndAlso _Standpunkt_Lage.ID <= 0) Then
                        _Standpunkt_Lage = New Lage
                        neue_Lage_anlegen = True
                    End If
                End If


                If neue_Lage_anlegen Then

                    ' Vorhandene aktuelle Lage mit dem Default LST wird durch die neue Lage ersetzt
                    For n As Integer = 0 To _Standpunkt.Lagen.Count - 1

                        ' Only a non-alt entry with the default LST is replaced. The new Lage
                        ' takes over that entry's ID and Punkt_ID, so the later update overwrites
                        ' that row instead of adding a second one. This swap in the list also
                        ' happens when Nicht_Speichern is set.
                        If _Standpunkt.Lagen(n).Lagestatus = _Default_LST _
                        AndAlso Not _Standpunkt.Lagen(n).ist_Alt_Lage Then

                            ' Neue Lage ersetzt die entspr. Lagezeile in der Liste
                            neue_Lage_anlegen = False
                            _Standpunkt_Lage.ID = _Standpunkt.Lagen(n).ID
                            _Standpunkt_Lage.Punkt_ID = _Standpunkt.Lagen(n).Punkt_ID
                            _Standpunkt.Lagen(n) = _Standpunkt_Lage
                            Exit For
                        End If

                    Next

                End If


                ' Den Default_LST für aktuell gemessenen Punkt übernehmen
                _Standpunkt_Lage.Lagestatus = _Default_LST

                ' Default Lage (Wert fest vorgegeben)
                _Standpunkt_Lage.X = 5000
                ' Whenever this branch runs, the coordinates are reset to X 5000 and Y 1000. This
                ' also applies to a Lage the lookup just found in the database.
                _Standpunkt_Lage.Y = 1000

                ' The Lage is appended only if no matching entry was replaced and saving is
                ' allowed.
                If neue_Lage_anlegen AndAlso Not Nicht_Speichern Then _Standpunkt.Lagen.Add(_Standpunkt_Lage)

                Punkt_muss_aktualisiert_werden = True

            End If

            ' Soll eine neue Höhe abgerufen/erzeugt werden?
            '-------------------------------------------------------------------------------
            If chkMitHöhenberechnung.Checked Then


                ' Same rule as for the position: a height that is missing, unsaved or belongs to a
                ' new point is looked up or created.
                If _Standpunkt_Höhe Is Nothing OrElse neuer_Standpunkt OrElse _
                            (_Standpunkt_Höhe IsNot Nothing AndAlso _Standpunkt_Höhe.ID <= 0) Then

                    neue_Höhe_anlegen = False

                    ' Wenn Punkt neu ist: erste Höhe übernehmen
                    If neuer_Standpunkt Then

                        ' Unlike Lagen, Höhen is checked for entries. When a new point has none, a
                        ' fresh Höhe is created and marked for adding.
                        If _Standpunkt.Höhen.Count > 0 Then
                            _Standpunkt_Höhe = _Standpunkt.Höhen(0)
                        Else
                            _Standpunkt_Höhe = New Höhe
                            neue_Höhe_anlegen = True
                        End If
                    Else

                        ' Wenn Punkt schon in DB vorhanden: Höhe Punkt-LST-HK suchen
                        '-----------------------------------------------------------------
                        If Not txtPNR_1.Tag Then
                            ' Same lookup as for the position, but with the trailing arguments
                            ' False, False, True. The Lage passed in is the one settled by the
                            ' branch above.
                            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(_Standpunkt,
                                                                               _Standpunkt_Lage,
                                                                               _Standpunkt_Höhe,
                                                                               _Default_LST,
                                                                               _Default_HST,
                                                                               False,
                                                                               False,
                                                                               True)
                        Else
                            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(_Standpunkt,
                                                                           _Standpunkt_Lage,
                                                                           _Standpunkt_Höhe,
                                                                           _Default_LST,
                                                                           _Default_HST,
                                                                           False,
                                                                           False,
                                                                           True)
                        End If


                        ' As with the position, an unsaved height with ID <= 0 is discarded in
                        ' favour of a new Höhe.
                        If _Standpunkt_Höhe Is Nothing OrElse _
                            (_Standpunkt_Höhe IsNot Nothing AndAlso _Standpunkt_Höhe.ID <= 0) Then
                            _Standpunkt_Höhe = New Höhe
                            neue_Höhe_anlegen = True
                        End If
                    End If

                    ' Zur Sicherheit wird die Höhe einmal standardmäßig gemäß der Default-Parameter gesetzt.
                    '------------------------------------------------------------------------------------
                    If _Standpunkt_Höhe Is Nothing Then _Standpunkt_Höhe = New Höhe

                    ' Den Default_HST für aktuell gemessenen Punkt übernehmen
                    _Standpunkt_Höhe.Höhenstatus = _Default_HST

                    ' Standardhöhe 100 m
                    _Standpunkt_Höhe.cs = 100


                    ' Wenn nicht als örtlicher Standpunkt berechnet wird:
                    ' Standpunkthöhe aus den Anschlusszielen berechnen
                    '-----------------------------------------------------------------------------
                    If Not als_örtlichen_Standpunkt_berechnen_Prüfung() Then

                        Dim neue_Standpunkthöhe As Double
                        Dim Min_Bemaßung_vorhanden As Boolean

                        ' Outside a local-system calculation, the height is taken from the
                        ' connection targets. Double.MinValue means no result, and then the
                        ' default stays. Example: a result of 312.45 gives cs = 312.45, while
                        ' Double.MinValue leaves cs = 100.
                        neue_Standpunkthöhe = Berechne_Standpunkthöhe_aus_Anschlusszielen(Min_Bemaßung_vorhanden, True, Nothing)

                        If neue_Standpunkthöhe <> Double.MinValue Then
                            _Standpunkt_Höhe.cs = neue_Standpunkthöhe
                        End If
                    End If

                    ' Vorhandene aktuelle Höhe mit dem Default HST wird durch die neue Höhe ersetzt
                    If neue_Höhe_anlegen Then
                        ' Same replacement rule as for Lagen. The first non-alt Höhe with
                        ' _Default_HST hands its ID and Punkt_ID to the new Höhe and is replaced
                        ' by it in the list.
                        For n As Integer = 0 To _Standpunkt.Höhen.Count - 1
                            If _Standpunkt.Höhen(n).Höhenstatus = _Default_HST _
                            AndAlso Not _Standpunkt.Höhen(n).ist_Alt_Höhe Then

                                ' Neue Höhe ersetzt die entspr. Höhenzeile in der Liste
                                neue_Höhe_anlegen = False
                                _Standpunkt_Höhe.ID = _Standpunkt.Höhen(n).ID
                                _Standpunkt_Höhe.Punkt_ID = _Standpunkt.Höhen(n).Punkt_ID
                                _Standpunkt.Höhen(n) = _Standpunkt_Höhe
                                Exit For
                            End If
                        Next
                    End If

                    ' Neue zum Punkt gehörende Höhe in den Punktspeicher aufnehmen
                    If neue_Höhe_anlegen AndAlso Not Nicht_Speichern Then _Standpunkt.Höhen.Add(_Standpunkt_Höhe)

                    Punkt_muss_aktualisiert_werden = True

                End If
            End If


            ' Neuen oder bearbeiteten Punkt in der DB aktualisieren bzw. neu anlegen
            '------------------------------------------------------------------------------
            If Not Nicht_Speichern AndAlso Punkt_muss_aktualisiert_werden Then

                ' The point is written once, after both position and height are settled, so one
                ' update covers both changes.
                Punkt_Global_aktualisieren(_Standpunkt, False, False, -1)

            End If


        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Prüfen des freien Standpunktes im Speicher!")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True at the first previous point of a continued measurement whose trimmed number is
    ''' neither blank nor "0" and whose point code is Anschluss_YXZ. If chkFortgesetzteMessung is
    ''' unchecked or the list is empty, it returns False.
    ''' </summary>
    Private Function Fortgesetzte_Messung_Zielpunkte_vorhanden() As Boolean

        If chkFortgesetzteMessung.Checked AndAlso _Fortgesetzte_Messung_vorherige_Punkte.Count > 0 Then
            For i As Integer = 0 To _Fortgesetzte_Messung_vorherige_Punkte.Count - 1
                If Not _Fortgesetzte_Messung_vorherige_Punkte(i).PNR.Trim = "" AndAlso Not _Fortgesetzte_Messung_vorherige_Punkte(i).PNR.Trim = "0" Then

                    ' Punktcodes der vorherigen Punkte auf Anschlusspunkte prüfen
                    Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes = _Fortgesetzte_Messung_vorherige_Punkte(i).Punktcode_SelectedIndex
                    ' Punktcode_SelectedIndex is read directly as the enum, so this test depends
                    ' on the index order matching mögliche_Punktcodes.
                    If Punktcode = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ OrElse _
                    Punktcode = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Then
                        Return True
                    End If

                End If
            Next
        End If

        Return False

    End Function


    Private Function als_örtlichen_Standpunkt_berechnen_Prüfung() As Boolean

        ' Berechnung als 'örtliches System' nur wenn:
        ' - freie Stationierung
        ' - erster Standpunkt laut Codierung nicht örtlich interpretiert
        ' - LST = lokaler LST laut INI oder Abbildungsvorschrift lokal
        ' - noch kein Berechnungsschritt 'Ziele erfassen' gespeichert (außer der bearbeiteten Berechnung)

        If chkFreieStationierung.Checked Then

            If Not Parameter.Auswertung_Codierung_erster_Standpunkt_örtlich_interpretiert Then

                If Parameter.LST = _lokaler_LST_laut_INI _
                OrElse Parameter.Lagestatus_aktuell.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal Then

                    Dim Berechnungen As List(Of Berechnung)
                    ' The calculations of the current measurement stack are loaded on every call,
                    ' so the result follows what is currently stored.
                    Berechnungen = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(CStr(MeßstapelIndex))

                    ' Only the first 'Ziele erfassen' step found decides the result. With no
                    ' calculation being edited it gives False; otherwise it gives True only when
                    ' that step is the one being edited. Example: stored step ID 4 while editing
                    ' ID 4 gives True, while editing ID 6 gives False.
                    For j As Integer = 0 To Berechnungen.Count - 1
                        Select Case Berechnungen(j).Typ
                            Case Berechnung.Typdefinitionen.Ziele_erfassen
                                ' Es ist bereits ein Berechnungsschritt 'Ziele erfassen' gespeichert
                                If _Berechnung_zum_Bearbeiten Is Nothing Then
                                    Return False
                                Else
                                    Return (Berechnungen(j).ID = _Berechnung_zum_Bearbeiten.ID)
                                End If
                        End Select
                    Next
                    ' Reached only when the stack has no 'Ziele erfassen' step at all.
                    Return True

                End If
            End If
        End If
        ' Any failed condition falls through to False.
        Return False

    End Function
    ''' <summary>
    ''' Returns False only when the user declines the second question. Every other path returns
    ''' True, including one where an exception is written to the log file without a dialog.
    ''' </summary>
    Private Function Abfrage_örtliches_System_wenn_keine_Ziele_vorhanden() As Boolean

        Try

            ' (SV 4.2.4) Abfrage eines örtlichen Systems. 
            If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Polar_freier_Standpunkt_ohne_Ziele_immer_örtlich) = "1" Then
                ' Applies only with the INI switch set to "1", no continued measurement, free
                ' stationing, and at least two polar points.
                If Not chkFortgesetzteMessung.Checked AndAlso chkFreieStationierung.Checked AndAlso _Polarpunkte.Count >= 2 Then

                    'Ziele suchen
                    Dim Anzahl As Integer = 0
                    ' Counts the points coded as Anschluss_YXZ. A question is asked only when the
                    ' count is zero and neither the LST nor the mapping rule is already local.
                    For i As Integer = 0 To _Polarpunkte.Count - 1
                        Dim Punktcode As Berechnungsschritt.mögliche_Punktcodes = _Polarpunkte(i).Punktcode_SelectedIndex
                        If Punktcode = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ OrElse _
                            Punktcode = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Then
                            Anzahl += 1
                        End If
                    Next

                    If Anzahl = 0 AndAlso Not Parameter.LST = _lokaler_LST_laut_INI AndAlso
                        Not Parameter.Lagestatus_aktuell.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal Then

                        Dim Abfrage As Boolean = False

                        ' The first question, which offers switching the LST, is asked only when
                        ' the calculation being edited is a 'Ziele erfassen' step of this
                        ' measurement stack. Otherwise only the second question is shown.
                        If _Berechnung_zum_Bearbeiten IsNot Nothing Then
                            Dim Berechnungen_des_Meßtagebuchs As List(Of Berechnung)
                            Berechnungen_des_Meßtagebuchs = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(CStr(MeßstapelIndex))

                            For j As Integer = 0 To Berechnungen_des_Meßtagebuchs.Count - 1
                                If Berechnungen_des_Meßtagebuchs(j).Typ = Berechnung.Typdefinitionen.Ziele_erfassen AndAlso
                                    Berechnungen_des_Meßtagebuchs(j).ID = _Berechnung_zum_Bearbeiten.ID Then
                                    Abfrage = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Abfrage Then

                            ' Frage 1
                            Dim Meldung As String = "Keine Zielpunkte vorhanden, örtliche Koordinaten berechnen?"
                            Meldung &= Environment.NewLine & Environment.NewLine &
                                        ">> LST wird auf '" & _lokaler_LST_laut_INI & "' (lokal) umgestellt"

                            ' Button2 (No) is the default button. Answering No leads on to
                            ' question 2, where any answer other than Yes returns False.
                            If Messagebox_mit_Standardbuttons_anzeigen(Meldung, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.No Then

                                ' Frage 2
                                If Not Messagebox_mit_Standardbuttons_anzeigen("Örtliche Koordinaten im LST " & _
                                                                               Parameter.LST & " erstellen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.Yes Then
                                    Return False
                                End If
                            Else
                                ' Checks the LST again before the local LST is added to the
                                ' project through LST_zum_Projekt_hinzu.
                                If Not Parameter.LST = _lokaler_LST_laut_INI AndAlso
                                    Not Parameter.Lagestatus_aktuell.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal Then

                                    If LST_zum_Projekt_hinzu(_lokaler_LST_laut_INI, True, 0, 0) Then

                                        ' Once the LST has been added, both the parameter and the
                                        ' default switch to the local LST. Clearing
                                        ' _Standpunkt_Lage and _Standpunkt_Höhe makes the next
                                        ' Freien_Standpunkt_im_Punktspeicher_prüfen resolve both
                                        ' again under the new default. If adding fails, nothing
                                        ' changes and True is still returned.
                                        Parameter.LST = _lokaler_LST_laut_INI
                                        _Default_LST = _lokaler_LST_laut_INI
                                        _Standpunkt_Lage = Nothing
                                        _Standpunkt_Höhe = Nothing

                                    End If
                                End If
                            End If
                        Else

                            ' Frage 2
                            If Not Messagebox_mit_Standardbuttons_anzeigen("Örtliche Koordinaten im LST " & _
                                                                           Parameter.LST & " erstellen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.Yes Then
                                Return False
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Fehler aufgetreten
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der 'örtliches System'-Abfrage.", False)
        End Try

        ' Reached after a Yes answer, when a condition prevents any question, or after a logged
        ' exception.
        Return True

    End Function

#End Region

End Class
