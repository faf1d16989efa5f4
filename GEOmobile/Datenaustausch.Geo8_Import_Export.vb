' Moves survey points and polar measurements between this application and an external program,
' either by reading that program's export file or over a serial line. The import paths collect
' Import_Daten records and hand the whole list to Datenaustausch.Punkte_und_Linien_speichern. For
' a file, the records come from Lese_Geo8_Exportdatei; over serial, the sender first announces a
' point count and then sends seven fields per point. The export paths first build a list of
' strings that end in carriage returns: a count line, then one record per point or measurement.
' Only then do they open the shared Globale_Objekte.Schnittstelle_Seriell, send each string, check
' its Timeout_aufgetreten flag after every transfer and close the port. The port and baud rate
' come from stored parameters (defaults COM1 and 9600), and an optional ctrlBitteWarten shows
' progress and, on serial import, lets the user cancel.
Imports System.IO
Imports MideVo_Controls
Imports MideVo_Controls.MideVo_GDI.Rahmen
Imports MideVo_Controls.Steuerelemente

Partial Public NotInheritable Class Datenaustausch

    Partial Public Class Geo8

#Region "Data_Exchange"

#Region "Import"

        'Datei-Schnittstelle IM
        Public Shared Function Import_Punkte_über_Datei(ByVal Dateiname As String, ByVal Datei_nach_Import_löschen As Boolean, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean

            '##############################§§#
            '# Stand: 29.03.2016 #
            '##############################§§#

            Try
                ' Holds the number of file lines that could not be used. It is handed to
                ' Lese_Geo8_Exportdatei and checked once the reader returns, so the prompt below
                ' depends on it being above zero.
                Dim ausgeschlossene_Zeilen As Integer = 0

                ' Both preconditions are checked before any reading. A null or empty name, or a
                ' file that does not exist, shows a message and returns False without touching the
                ' file.
                If Dateiname Is Nothing OrElse Dateiname = "" Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte eine Importdatei angeben!")
                    Return False
                Else
                    If File.Exists(Dateiname) = False Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Importdatei '" & Dateiname & "' wurde nicht gefunden!")
                        Return False
                    End If
                End If

                '##############################§§#

                Dim ImportdatenListe As List(Of Datenaustausch.Import_Daten) = Lese_Geo8_Exportdatei(Dateiname, ausgeschlossene_Zeilen, ctrlProgress)

                '##############################§§#

                If ImportdatenListe IsNot Nothing AndAlso ausgeschlossene_Zeilen > 0 AndAlso ImportdatenListe.Count > 0 Then

                    ' The question appears only when some lines were skipped and at least one
                    ' record was still read. Button2 (No) is the default, so any answer other than
                    ' Yes aborts. For example, 3 skipped lines and 120 records give "3 Zeilen ...
                    ' entsprechen" together with the count 120.
                    If Funktionen.Messagebox_mit_Standardbuttons_anzeigen((If(ausgeschlossene_Zeilen = 1, "Eine Zeile", ausgeschlossene_Zeilen & " Zeilen")) _
                                                                        & " der Importdatei wurden nicht verarbeitet, " & Environment.NewLine _
                                                                        & "da diese nicht dem erwarteten Format " & If(ausgeschlossene_Zeilen = 1, "entspricht.", "entsprechen.") _
                                                                        & Environment.NewLine _
                                                                        & Environment.NewLine & "Import der Datei (gefundene Datensätze: " & ImportdatenListe.Count & ") trotzdem fortsetzen?",
                                                                        MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question) <> MsgBoxResult.Yes Then

                        Return False

                    End If

                End If

                ' A null or empty list ends the import with an information message. This also
                ' covers a file in which every line was rejected, because the question above
                ' requires Count > 0.
                If ImportdatenListe Is Nothing OrElse ImportdatenListe.Count = 0 Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("In der Datei wurden keine von NorbeTia verwertbaren Daten gefunden!" & Environment.NewLine & Environment.NewLine _
                                                                        & "Bitte prüfen Sie, ob es sich tatsächlich um eine GEO8/NorbeTia- Exportdatei handelt und ob beide Programme" & Environment.NewLine _
                                                                        & "in ihrer aktuellsten Version vorliegen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                    Return False
                Else '# alles OK ... Datei abarbeiten!

                    ' The file is deleted only when saving reports True and the caller asked for
                    ' deletion, so a failed save always leaves the import file in place.
                    If Datenaustausch.Punkte_und_Linien_speichern(ImportdatenListe, ctrlProgress, False) = True Then
                        If Datei_nach_Import_löschen = True Then
                            ' The delete has its own Try, so a file that cannot be removed is
                            ' reported but the import still returns True.
                            Try
                                File.Delete(Dateiname) 'Import-Datei löschen
                            Catch ex As Exception
                                Funktionen.Fehlerdialog(ex, "Die Importdatei '" & Dateiname & "' konnte nicht automatisiert gelöscht werden!")
                            End Try
                        End If

                        Return True

                    Else
                        Return False
                    End If

                End If

            Catch ex As Exception
                ' Any exception while reading or saving ends up here. After the dialog, control
                ' falls through to the final Return False.
                Funktionen.Fehlerdialog(ex, "Datenaustausch (GEO8 Datei IM)")
            End Try

            Return False

        End Function

        'Seriell-Schnittstelle IM
        Public Shared Function Import_Punkte_über_Schnittstelle_Seriell(Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean

            '##############################§§#
            '# Stand: 14.09.2011 #
            '##############################§§#

            Dim rückmeldung As String = ""
            ' The list is created outside the Try. On a timeout or a cancel it is cleared rather
            ' than dropped, and the empty list is still handed to saving below.
            Dim Importdaten_Liste As New List(Of Import_Daten)

            Try
                ' The value 13 is passed unchanged to every Empfange_Daten call, both for the
                ' count and for each field.
                Dim FieldCount As Integer = 13
                ' The port and baud rate are read from stored parameters. COM1 and 9600 apply when
                ' a parameter is absent.
                Dim ComPort As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Port", "COM1")
                Dim Baud As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Baud", "9600")

                ' Opens the line with no parity, 8 data bits, one stop bit and RTS handshaking.
                ' The export methods open it with the same settings.
                Globale_Objekte.Schnittstelle_Seriell.Öffnen(ComPort, Baud, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, System.IO.Ports.Handshake.RequestToSend, True)

                ' The first transmission is expected to be the number of points that follow. It is
                ' read with a larger third argument (10000) than the per-field reads (5000).
                Globale_Objekte.Schnittstelle_Seriell.Empfange_Daten(rückmeldung, FieldCount, 10000, True)

                ' A numeric reply is taken as the point count. Anything else falls to the Else
                ' branch, which tells a timeout apart from a reply that simply was not a count.
                If IsNumeric(rückmeldung) = True Then '# Punktanzahl

                    If ctrlProgress IsNot Nothing Then
                        ' The progress maximum starts at the announced count and is reduced below
                        ' for each point that is rejected.
                        ctrlProgress.Starten(ctrlProgress.Parent, Convert.ToInt32(rückmeldung), ctrlProgress.itmTitel.Label, "lese " & rückmeldung.Trim & If(rückmeldung.Trim = "1", " Punkt", " Punkte"), False, True)
                    End If

                    ' The count goes through CDbl before the conversion, so a reply such as "5"
                    ' yields indices 0 to 4, that is, five points. A count of "0" runs no
                    ' iterations, and an empty list reaches saving.
                    For i As Integer = 0 To Convert.ToInt32(CDbl(rückmeldung) - 1)

                        Dim temp_ImportDaten As New Datenaustausch.Import_Daten

                        ' Each point arrives as exactly seven consecutive fields in a fixed order:
                        ' PNR, Y, X, Z, SY, LST, GST. A failed read leaves the field loop early,
                        ' and the fields not yet read keep their defaults.
                        For j As Integer = 0 To 6

                            Dim inhalt As String = ""
                            If Globale_Objekte.Schnittstelle_Seriell.Empfange_Daten(inhalt, FieldCount, 5000, True) = False Then
                                Exit For
                            End If

                            Select Case j

                                Case 0 'Punktnummer
                                    ' Commas in PNR are turned into points, while the coordinates
                                    ' below get the opposite replacement. A coordinate such as
                                    ' "4512.345" is stored as "4512,345", and an empty coordinate
                                    ' leaves the property untouched.
                                    temp_ImportDaten.PNR = inhalt.Trim.Replace(",", ".")

                                Case 1 'Y
                                    If inhalt.Trim() <> "" Then
                                        temp_ImportDaten.Y = inhalt.Trim.Replace(".", ",")
                                    End If

                                Case 2 'X
                                    If inhalt.Trim() <> "" Then
                                        temp_ImportDaten.X = inhalt.Trim.Replace(".", ",")
                                    End If

                                Case 3 'Z
                                    If inhalt.Trim() <> "" Then
                                        temp_ImportDaten.Z = inhalt.Trim.Replace(".", ",")
                                    End If

                                Case 4 'Symbolcode
                                    temp_ImportDaten.SY = inhalt.Trim
                                Case 5 'Linienstück-Nummer
                                    temp_ImportDaten.LST = inhalt.Trim
                                Case 6 'Geometrietyp-Schlüssel
                                    temp_ImportDaten.GST = inhalt.Trim

                            End Select

                        Next

                        ' The timeout flag is checked only after all seven field reads. A timeout
                        ' discards every point collected so far, so a partial transfer is never
                        ' saved.
                        If Globale_Objekte.Schnittstelle_Seriell.Timeout_aufgetreten = False Then
                            ' Only a non-empty, numeric PNR other than "0" is kept. Each rejected
                            ' point lowers the progress maximum so the bar still ends full: with
                            ' 10 announced points and one PNR of "0", the maximum becomes 9 and
                            ' nine steps follow.
                            If temp_ImportDaten.PNR <> "0" AndAlso temp_ImportDaten.PNR <> "" AndAlso IsNumeric(temp_ImportDaten.PNR) = True Then
                                Importdaten_Liste.Add(temp_ImportDaten)
                                If ctrlProgress IsNot Nothing Then
                                    ctrlProgress.PerformStep(1)
                                End If
                            Else
                                If ctrlProgress IsNot Nothing Then
                                    ctrlProgress.ProgressBar1.Maximum -= 1
                                End If
                            End If
                        Else
                            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" & Environment.NewLine & Environment.NewLine & "Timeout aufgetreten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                            Importdaten_Liste.Clear()
                            Importdaten_Liste.TrimExcess()
                            Exit For
                        End If

                        ' DoEvents lets the progress control process a cancel click between
                        ' points. A cancel empties the list just as a timeout does.
                        Application.DoEvents()
                        If ctrlProgress IsNot Nothing AndAlso ctrlProgress.ist_abgebrochen = True Then
                            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Übertragung durch Benutzer abgebrochen.")
                            Importdaten_Liste.Clear()
                            Importdaten_Liste.TrimExcess()
                            Exit For
                        End If

                    Next

                Else

                    If Globale_Objekte.Schnittstelle_Seriell.Timeout_aufgetreten = False Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" & Environment.NewLine & Environment.NewLine & "Keine Punktanzahl durch GEO8 erhalten.")
                    Else
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" & Environment.NewLine & Environment.NewLine & "Timeout aufgetreten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                    End If

                End If

                ' The port is closed on every path without an exception. Even after a timeout or a
                ' cancel, the emptied list goes to saving, and the save result becomes the return
                ' value.
                Globale_Objekte.Schnittstelle_Seriell.Schließen()

                Return Datenaustausch.Punkte_und_Linien_speichern(Importdaten_Liste, ctrlProgress, False)

            Catch ex As Exception
                ' The close has its own Try, and any error from it is swallowed so that it cannot
                ' replace the original exception shown in the dialog.
                Try
                    Globale_Objekte.Schnittstelle_Seriell.Schließen()
                Catch
                End Try
                Funktionen.Fehlerdialog(ex, "Datenaustausch (GEO8 seriell IM)" & Environment.NewLine & Environment.NewLine & "Bitte stellen Sie sicher, dass in GEO8 das MIDEVO 4 - Ausgabeformat eingestellt ist!")
            End Try

            ' This line is reached only after the Catch has run.
            Return False

        End Function

#End Region

#Region "Export"

        'Seriell-Schnittstelle EX
        Public Shared Function Export_Punkte_über_Schnittstelle_Seriell(Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean

            '##############################§§#
            '# Stand: 14.09.2011 #
            '##############################§§#

            Dim DatenListe As New List(Of String)

            ' Chr(13) ends every field and every record alike, so the receiver sees one value per
            ' carriage return, just as the serial import reads one field per receive call.
            Try

                '# Infos für GEO8:
                '########################
                Dim Trennzeichen As Char = Chr(13)
                '########################

                '################
                '### Punkte vorbereiten
                Dim Lagesystem As String = Globale_Objekte.Parameter.LST
                ' The position system and height system select which stored position and height of
                ' each point are exported. The position system is also written into every record.
                Dim Höhensystem As String = Globale_Objekte.Parameter.HST

                ' The first string sent is the number of points. It plays the same role as the
                ' count that the serial import expects before the point fields.
                DatenListe.Add(CStr(Globale_Objekte.Punkte.Count) & Trennzeichen)
                If ctrlProgress IsNot Nothing Then
                    ' The maximum is twice the point count because each point advances the bar
                    ' once while being cached and once while being sent.
                    ctrlProgress.ProgressBar1.Maximum = Globale_Objekte.Punkte.Count * 2
                    ctrlProgress.itmInfotext.Label = "cache " & CStr(Globale_Objekte.Punkte.Count) & " Punkte"
                End If
                Dim Counter As Integer
                ' Progress is updated about 20 times per phase. CInt rounds to even, so 1000
                ' points give 50, 30 points give 2, and 10 points give 0, in which case the check
                ' below is always true and every point steps.
                Dim Aktualisierungsintervall As Integer = CInt(Globale_Objekte.Punkte.Count / 20)

                For i As Integer = 0 To (Globale_Objekte.Punkte.Count - 1)

                    ' The zero and empty defaults are kept when no position or height is found, so
                    ' such a point is still exported with 0 values and an empty ALKIS_GFS.
                    Dim Höhenwert As Double = 0.0
                    Dim Ostwert As Double = 0.0
                    Dim Nordwert As Double = 0.0
                    Dim ALKIS_GFS As String = ""
                    Dim Symbolcode As String = ""
                    Dim Lage As Lage = Nothing
                    Dim Höhe As Höhe = Nothing

                    ' Lage and Höhe are checked for Nothing right afterwards. A point with no
                    ' result in the chosen systems therefore keeps the defaults above.
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Globale_Objekte.Punkte.Item(i), Lage, Höhe, Lagesystem, Höhensystem, False, True, True)

                    If Lage IsNot Nothing Then
                        ' The east value comes from X and the north value from Y. The record below
                        ' writes the north value first.
                        Ostwert = Lage.X
                        Nordwert = Lage.Y
                        ALKIS_GFS = Lage.ALKIS_Genauigkeitsstufe
                    End If

                    If Höhe IsNot Nothing Then Höhenwert = Höhe.cs

                    If Globale_Objekte.Punkte.Item(i).Symbolcode IsNot Nothing Then Symbolcode = Globale_Objekte.Punkte.Item(i).Symbolcode

                    ' The field order is point number, north, east, height, symbol code, position
                    ' system and ALKIS_GFS. Numbers use the current culture's ToString with commas
                    ' replaced by points, so 5432101,25 is sent as "5432101.25".
                    DatenListe.Add(Globale_Objekte.Punkte.Item(i).Punktnummer _
                                   & Trennzeichen _
                                   & Nordwert.ToString.Replace(",", ".") _
                                   & Trennzeichen _
                                   & Ostwert.ToString.Replace(",", ".") _
                                   & Trennzeichen _
                                   & Höhenwert.ToString.Replace(",", ".") _
                                   & Trennzeichen _
                                   & Symbolcode _
                                   & Trennzeichen _
                                   & Lagesystem _
                                   & Trennzeichen _
                                   & ALKIS_GFS _
                                   & Trennzeichen)

                    If ctrlProgress IsNot Nothing Then
                        Counter += 1
                        ' PerformStep receives the batched count and the counter restarts. Counter
                        ' is not reset between the caching and sending loops, so any remainder
                        ' from caching joins the first sending batch.
                        If Counter >= Aktualisierungsintervall Then
                            ctrlProgress.PerformStep(Counter)
                            Counter = 0
                        End If
                    End If

                Next

                ' The count line is always present, so more than one entry means at least one
                ' point record exists.
                If DatenListe.Count > 1 Then

                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "sende " & CStr(Globale_Objekte.Punkte.Count) & If(Globale_Objekte.Punkte.Count = 1, " Punkt", " Punkte")
                        ctrlProgress.Refresh()
                    End If

                    Dim ComPort As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Port", "COM1")
                    Dim Baud As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Baud", "9600")

                    ' The port is opened only after every record has been prepared, so all
                    ' database and position lookups finish before any transmission starts.
                    Globale_Objekte.Schnittstelle_Seriell.Öffnen(ComPort, Baud, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, System.IO.Ports.Handshake.RequestToSend, True)

                    Dim Erfolg As Boolean = True

                    For j As Integer = 0 To DatenListe.Count - 1

                        ' Each string is sent on its own, with 10000 as the second argument. A
                        ' timeout after any of them shows a message, stops sending and makes the
                        ' result False.
                        Globale_Objekte.Schnittstelle_Seriell.Sende_Daten(DatenListe.Item(j), 10000)
                        If Globale_Objekte.Schnittstelle_Seriell.Timeout_aufgetreten = True Then
                            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" & Environment.NewLine & Environment.NewLine & "Timeout aufgetreten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                            Erfolg = False
                            Exit For
                        End If

                        If ctrlProgress IsNot Nothing Then
                            Counter += 1
                            If Counter >= Aktualisierungsintervall Then
                                ctrlProgress.PerformStep(Counter)
                                Counter = 0
                            End If
                        End If

                    Next

                    ' The close runs whether the loop finished or stopped on a timeout.
                    Globale_Objekte.Schnittstelle_Seriell.Schließen()

                    Return Erfolg

                Else
                    ' This message appears when the point list is empty and only the count line
                    ' was built.
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Export vorhanden!")
                    Return False
                End If

                '################

            Catch ex As Exception
                Funktionen.Fehlerdialog(ex, "Datenaustausch (GEO8 seriell EX)")
                Return False
            End Try

        End Function

#End Region


#End Region

        ''' <summary>
        ''' Collects the target-capture steps of the current measurement stack and sends them over
        ''' the serial line as fixed-width records, each led by Chr(2) and ended by a carriage
        ''' return. A count line comes first, just as in the point export.
        ''' </summary>
        Public Shared Function Export_polare_Meßwerte_über_Schnittstelle_Seriell(Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean

            '##############################§§#
            '# Stand: 02.01.2023 #
            '##############################§§#

            Dim DatenListe As New List(Of String)

            Try

                '# Infos für GEO8:
                '########################
                Dim Trennzeichen As Char = Chr(13)
                '########################

                Dim Meßdaten_Liste As New List(Of Berechnungsschritt)
                ' The label is set before the database queries so the user sees activity while
                ' steps are gathered.
                If ctrlProgress IsNot Nothing Then ctrlProgress.itmInfotext.Label = "ermittle Daten"

                '################
                '### Messwerte vorbereiten
                Dim Berechnungen_Teilliste As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(Globale_Objekte.MeßstapelIndex)
                ' Only calculations of type Ziele_erfassen for Globale_Objekte.MeßstapelIndex are
                ' used. Within them, only steps of type Ziele_erfassen or
                ' Ziele_erfassen_Ausgangswerte are kept, in the order the database returns them.
                If Berechnungen_Teilliste.Count > 0 Then
                    For j As Integer = 0 To Berechnungen_Teilliste.Count - 1

                        If Berechnungen_Teilliste.Item(j).Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then

                            Dim Berechnungsschritt_Teilliste As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnungen_Teilliste.Item(j).ID)

                            If Berechnungsschritt_Teilliste.Count > 0 Then
                                For k As Integer = 0 To Berechnungsschritt_Teilliste.Count - 1
                                    Select Case Berechnungsschritt_Teilliste.Item(k).Typ
                                        Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte
                                            Meßdaten_Liste.Add(Berechnungsschritt_Teilliste.Item(k))
                                    End Select
                                Next
                            End If

                        End If

                    Next
                End If

                ' The count line covers both kinds of kept steps, because each one produces
                ' exactly one record.
                DatenListe.Add(CStr(Meßdaten_Liste.Count) & Trennzeichen)
                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.ProgressBar1.Maximum = Meßdaten_Liste.Count * 2
                    ctrlProgress.itmInfotext.Label = "cache " & CStr(Meßdaten_Liste.Count) & " Meßdaten"
                End If
                Dim Counter As Integer
                ' The same one-in-twenty rule applies as in the point export. A small list gives
                ' 0, so every record steps the bar.
                Dim Aktualisierungsintervall As Integer = CInt(Meßdaten_Liste.Count / 20)

                If Meßdaten_Liste.Count > 0 Then
                    For i As Integer = 0 To (Meßdaten_Liste.Count - 1)

                        Dim Anschluss_Nummer As String
                        Dim Sichtung As Double
                        Dim Richtung As Double
                        Dim Zenit As Double
                        Dim Symbolcode As String
                        Dim Attribute As String
                        Dim PunktcodeIndex As Integer
                        Dim Zusatzattribute As String = ""

                        ' An Ausgangswerte step becomes a start record. Its number comes from
                        ' PNR1, the instrument height (0 if not numeric) fills both the Sichtung
                        ' and the Richtung slot, the zenith is 0, the symbol is empty and the code
                        ' is 1.
                        If Meßdaten_Liste.Item(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then

                            Anschluss_Nummer = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                            Dim strInstrumentenhöhe As String = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Instrumentenhöhe)
                            Sichtung = If(IsNumeric(strInstrumentenhöhe), CDbl(strInstrumentenhöhe), 0.0)
                            Richtung = Sichtung
                            Zenit = 0
                            Symbolcode = ""
                            PunktcodeIndex = 1
                            ' Seven spaces are appended to the remark, and the attribute field
                            ' below is right-aligned within 25 characters.
                            Attribute = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung) & Space(7)
                            ' A 44-space block is filled in place with Mid, which never changes
                            ' its length. The parent calculation's date goes into positions 1 to
                            ' 15 (dd-MM-yyyyHH:mm has 15 characters) and the observer into
                            ' positions 17 to 32, so a longer observer is cut to 16 characters.
                            Zusatzattribute = Space(44)
                            ' The parent calculation is loaded by the step's
                            ' gehört_zu_Berechnung_ID only to get its Datum.
                            Dim Berechnung_Temp As Berechnung = Globale_Objekte.SQL_Datenbankzugriff.getBerechnung(Meßdaten_Liste.Item(i).gehört_zu_Berechnung_ID)
                            Mid(Zusatzattribute, 1, 15) = Berechnung_Temp.Datum.ToString("dd-MM-yyyyHH:mm")
                            Mid(Zusatzattribute, 17, 16) = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Beobachter)

                        Else

                            Anschluss_Nummer = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                            ' In a measurement record, Strecke, Richtung and Zenit are converted
                            ' with CDbl. A value that is not numeric raises an error and ends the
                            ' whole export in the Catch.
                            Sichtung = CDbl(Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Strecke))
                            Richtung = CDbl(Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Richtung))
                            Zenit = CDbl(Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Zenit))
                            Symbolcode = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                            Attribute = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung)

                            ' Maps the stored point code to the transmitted digit: Anschluss_YXZ
                            ' gives 3, Anschluss_YX gives 2, Anschluss_Z gives 4 and every other
                            ' code gives 6.
                            Select Case Convert.ToInt32(Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ : PunktcodeIndex = 3
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX : PunktcodeIndex = 2
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z : PunktcodeIndex = 4
                                Case Else : PunktcodeIndex = 6
                            End Select

                        End If


                        ' The record starts with Chr(2), followed by right-aligned numbers. With
                        ' third arguments 17, 9, 9 and 9, the fixed 8-character symbol, the
                        ' 2-character code and the 26-character attribute, the parts add up to 81
                        ' characters. The point number must be numeric for CDbl.
                        Dim temp_Messung As String = Chr(2) & Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(CDbl(Anschluss_Nummer), 1, 17)
                        temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(Sichtung, 3, 9)
                        temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(Richtung, 4, 9)
                        temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(Zenit, 4, 9)
                        ' A symbol code longer than 8 characters gives Space a negative length,
                        ' which raises an error and aborts the export.
                        temp_Messung &= Space(8 - Symbolcode.Length) & Symbolcode
                        temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(PunktcodeIndex, 0, 2)
                        If Attribute.Length >= 25 Then
                            temp_Messung &= Left(Attribute, 25) & " "
                        Else
                            temp_Messung &= Space(25 - Attribute.Length) & Attribute & " "
                        End If
                        ' A start record is padded to 88 characters. The instrument height is then
                        ' written again into positions 82 to 88, and a space and the 44-character
                        ' block follow.
                        If Meßdaten_Liste.Item(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then
                            Dim temp_Messung_Länge As Integer = temp_Messung.Length
                            If temp_Messung_Länge < 88 Then
                                temp_Messung &= Space(88 - temp_Messung_Länge)
                            End If
                            Mid(temp_Messung, 82, 7) = Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(Sichtung, 3, 7)
                            temp_Messung &= " " & Zusatzattribute
                        Else


                            ' When Linie is empty, both values become "0". When Linie is set but
                            ' Seitlich is empty, Seitlich fails IsNumeric below and also ends up
                            ' as 0.
                            Dim Linie As String = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie)
                            Dim Seitlich As String = Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich)

                            If Linie = String.Empty Then
                                Linie = "0"
                                If Seitlich = String.Empty Then Seitlich = "0"
                            End If

                            Dim Linie_Wert As Double = If(IsNumeric(Linie), CDbl(Linie), 0.0)
                            Dim Seitlich_Wert As Double = If(IsNumeric(Seitlich), CDbl(Seitlich), 0.0)

                            ' Reflektorhöhe is converted with CDbl, so a missing or non-numeric
                            ' value aborts the export in the Catch.
                            temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(CDbl(Meßdaten_Liste.Item(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Reflektorhöhe)), 3, 7)
                            ' The flag is 0 only for a positive side value. For example, Seitlich
                            ' 1.5 gives 0, while -1.5 or 0 gives 1.
                            temp_Messung &= " " & If(Seitlich_Wert > 0, 0, 1)
                            temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(Linie_Wert, 3, 7)
                            temp_Messung &= Global.NorbeTia.Basis.Funktionen.FormatNumber_Fixed_Rechtsbündig(Seitlich_Wert, 3, 7)
                        End If

                        ' Every record is closed with the same carriage return that ends the count
                        ' line.
                        DatenListe.Add(temp_Messung & Trennzeichen)

                        If ctrlProgress IsNot Nothing Then
                            Counter += 1
                            If Counter >= Aktualisierungsintervall Then
                                ctrlProgress.PerformStep(Counter)
                                Counter = 0
                            End If
                        End If

                    Next
                End If

                ' More than the count line means at least one measurement record was built. The
                ' port is opened only after that.
                If DatenListe.Count > 1 Then

                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "sende " & CStr(Meßdaten_Liste.Count) & " Meßdaten"
                        ctrlProgress.Refresh()
                    End If

                    Dim Erfolg As Boolean = True
                    Dim ComPort As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Port", "COM1")
                    Dim Baud As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Baud", "9600")

                    Globale_Objekte.Schnittstelle_Seriell.Öffnen(ComPort, Baud, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, System.IO.Ports.Handshake.RequestToSend, True)

                    ' Each record is sent on its own. The first timeout stops sending and makes
                    ' the result False, and the port is then closed below.
                    For j As Integer = 0 To DatenListe.Count - 1

                        Globale_Objekte.Schnittstelle_Seriell.Sende_Daten(DatenListe.Item(j), 10000)
                        If Globale_Objekte.Schnittstelle_Seriell.Timeout_aufgetreten = True Then
                            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" & Environment.NewLine & Environment.NewLine & "Timeout aufgetreten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                            Erfolg = False
                            Exit For
                        End If

                        If ctrlProgress IsNot Nothing Then
                            Counter += 1
                            If Counter >= Aktualisierungsintervall Then
                                ctrlProgress.PerformStep(Counter)
                                Counter = 0
                            End If
                        End If

                    Next

                    Globale_Objekte.Schnittstelle_Seriell.Schließen()
                    Return Erfolg

                Else
                    ' This message appears when no matching capture steps were found for the
                    ' current stack.
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Meßwerte für den Export vorhanden!")
                    Return False
                End If

            Catch ex As Exception
                ' Conversion errors from CDbl or Space, as well as database and port errors, all
                ' end here with False.
                Funktionen.Fehlerdialog(ex, "Datenaustausch (GEO8 seriell EX / PM)")
                Return False
            End Try

        End Function


    End Class


End Class
