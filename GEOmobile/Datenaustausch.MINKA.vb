' Exchanges MINKA-format fixed-column records over the serial port. The import reads a count line,
' then that many point records, and parses each by column position into Import_Daten; it then
' hands the list to Punkte_und_Linien_speichern. The point export builds one 96-column record per
' point from its current position and height. The measurement export builds 90-column records from
' the steps of target-capture calculations and sends optional init records first. Both exports put
' a count line in front of the records before sending. Port and baud come from stored parameters,
' and every path closes the port in a Finally block. A small ALRINOR helper finds the widest
' rounded Y coordinate.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing.Drawing2D
Imports System.Diagnostics.PerformanceCounter
Imports System.Threading

Partial Public NotInheritable Class Datenaustausch

#Region "MINKA"

    Partial Public Class MINKA
        'MINKA

#Region "Import"

        ''' <summary>
        ''' Importiert Punkte über Schnittstelle RS232 nach GEO:mobile
        ''' </summary>
        ''' <param name="ctrlProgress">Statusdialog</param>
        ''' <returns>true=Erfolgreicher Datenaustausch</returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Import_Punkte_über_Schnittstelle_seriell(Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean

            ' Receives the first record of the transfer, which must be the number of points that
            ' follow.
            Dim Punktdaten As String = ""

            ' Collects the parsed points; it is emptied on timeout or user cancel, so the save
            ' call then receives an empty list.
            Dim Daten_Import As New List(Of Datenaustausch.Import_Daten)

            Try
                ' Passed unchanged to every receive call of this import.
                Dim Anzahl_Datensätze As Integer = 13
                ' Port and baud are read from stored parameters, with COM1 and 9600 as fallbacks;
                ' both exports read the same two parameters.
                Dim Start As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Port", "COM1")
                Dim Baud As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Baud", "9600")
                ' Opens the port with 8 data bits, no parity, one stop bit and RTS handshake; the
                ' inner Try makes sure Schließen runs even if receiving throws.
                Schnittstelle_Seriell.Öffnen(Start, Baud, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, System.IO.Ports.Handshake.RequestToSend, True)
                Try
                ' The count line gets a 10 second timeout, while each point record later gets 5
                ' seconds.
                Schnittstelle_Seriell.Empfange_Daten(Punktdaten, Anzahl_Datensätze, 10000, True)
                ' A non-numeric first record means no points are read; a message is shown, and the
                ' save below still runs with the empty list.
                If IsNumeric(Punktdaten) Then 'Anzahl der Punkte erhalten
                    If ctrlProgress IsNot Nothing Then
                        ' The progress maximum is set to the announced point count, and the info
                        ' text uses singular or plural.
                        ctrlProgress.Starten(ctrlProgress.Parent, Convert.ToInt32(Punktdaten), ctrlProgress.itmTitel.Label, "lese " & Punktdaten.Trim() & If(Punktdaten.Trim = "1", " Punkt", " Punkte"), False, True)
                    End If
                    ' Loops once per announced point, e.g. "3" gives i = 0 to 2; a failed receive
                    ' ends the loop early and keeps the points already read.
                    For i As Integer = 0 To CDbl(Punktdaten) - 1
                        Dim Punkt As New Import_Daten
                        Dim Pkt As String = ""
                        If Schnittstelle_Seriell.Empfange_Daten(Pkt, Anzahl_Datensätze, 5000, True) = False Then
                            Exit For
                        End If

                        ' Rebuilds the point number from columns 57-61 followed by columns 2-10,
                        ' the same split the point export writes; Val skips the blanks, so " 1234"
                        ' and "       17" give 123417.
                        Punkt.PNR = Val(Mid(Pkt, 57, 5) + Mid(Pkt, 2, 9))
                        ' Column 65 holds a tenths digit, e.g. 123417 plus "3"/10 gives 123417.3.
                        Punkt.PNR = Val(Punkt.PNR) + Val(Mid(Pkt, 65, 1)) / 10
                        ' Y, X and Z are read from the 11-character fields at columns 14, 28 and
                        ' 42, matching the export layout.
                        Punkt.Y = Val(Mid(Pkt, 14, 11))
                        Punkt.X = Val(Mid(Pkt, 28, 11))
                        Punkt.Z = Val(Mid(Pkt, 42, 11))
                        ' Symbol code from columns 67-70, trimmed.
                        Punkt.SY = Mid(Pkt, 67, 4).Trim
                        ' Position status from columns 83-85.
                        Punkt.LST = Mid(Pkt, 83, 3)
                        ' Records shorter than 96 characters have no column 96, so GST falls back
                        ' to a single blank.
                        If Pkt.Length > 95 Then
                            Punkt.GST = Mid(Pkt, 96, 1)
                        Else
                            Punkt.GST = " "
                        End If

                        ' The timeout flag is checked after parsing; on timeout all points of the
                        ' transfer are discarded, not only the current one.
                        If Not Schnittstelle_Seriell.Timeout_aufgetreten Then
                            ' Records whose number is 0, empty or non-numeric are skipped, and the
                            ' progress maximum shrinks so the bar can still reach its end.
                            If Not Punkt.PNR = "0" AndAlso Not Punkt.PNR = "" AndAlso IsNumeric(Punkt.PNR) Then
                                Daten_Import.Add(Punkt)
                                If ctrlProgress IsNot Nothing Then
                                    ctrlProgress.PerformStep(1)
                                End If
                            Else
                                If ctrlProgress IsNot Nothing Then
                                    ctrlProgress.ProgressBar1.Maximum -= 1
                                End If
                            End If
                        Else
                            ' The message names the timeout; the clear and Exit For that follow
                            ' mean nothing is saved from this transfer.
                            Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" _
                                                              & Environment.NewLine _
                                                              & Environment.NewLine & "Timeout aufgetreten.",
                                                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                            Daten_Import.Clear()
                            Daten_Import.TrimExcess()
                            Exit For
                        End If
                        ' Lets the UI process the cancel button between records.
                        Application.DoEvents()
                        ' On user cancel everything received so far is discarded.
                        If Not ctrlProgress Is Nothing AndAlso ctrlProgress.ist_abgebrochen Then
                            Messagebox_mit_Standardbuttons_anzeigen("Übertragung durch Benutzer abgebrochen.",
                                                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                            Daten_Import.Clear()
                            Daten_Import.TrimExcess()
                            Exit For
                        End If
                    Next
                Else
                    ' Tells a missing count apart from a timeout while waiting for the count.
                    If Not Schnittstelle_Seriell.Timeout_aufgetreten Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" _
                                                          & Environment.NewLine _
                                                          & Environment.NewLine & "Keine Punktanzahl vom Sender erhalten.",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Else
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" _
                                                          & Environment.NewLine _
                                                          & Environment.NewLine & "Timeout aufgetreten.",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    End If
                End If
                Finally
                ' The port is closed whether the receive loop finished, exited early or threw.
                Schnittstelle_Seriell.Schließen()
                End Try

                '-> Jetzt die Daten speichern ======================================================
                Return Punkte_und_Linien_speichern(Daten_Import, ctrlProgress, False)
            Catch ex As Exception
                ' Any exception, including from opening the port or from saving, is shown in the
                ' error dialog, and the function returns False.
                Fehlerdialog(ex, "Datenaustausch (MINKA seriell IM)")
            End Try

            Return False
        End Function

#End Region

#Region "Punktexport über serielle Schnittstelle"

        ''' <summary>
        ''' Exportiert Punkte an Schnittstelle RS232
        ''' </summary>
        ''' <param name="ctrlProgress">Statusdialog</param>
        ''' <returns>True=Datenaustausch erfolgreich.</returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Export_Punkte_über_Schnittstelle_seriell(Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean

            ' One finished record per exported point; the count line is inserted in front of them
            ' before sending.
            Dim Ausgabedaten As New List(Of String)

            Try
                ' Each record ends with a carriage return.
                Dim ZK As Char = Chr(AscW(vbCr)) 'neuer Satz
                Dim ProgressCounter As Integer
                ' CInt rounds to even, so 45 points give 2 (step every 2 records) and 10 points
                ' give 0, in which case every record steps, because the counter is always at least
                ' 0.
                Dim ProgresssIncrement As Integer = CInt(Punkte.Count / 20) 'Max 20 Schritte
                Dim aktLST As String
                Dim aktHST As String
                'Koordinaten aufbereiten
                aktLST = Parameter.LST
                aktHST = Parameter.HST

                If Not ctrlProgress Is Nothing Then
                    ' Two steps per point: one for building the record and one for sending it.
                    ctrlProgress.ProgressBar1.Maximum = Punkte.Count * 2
                    ctrlProgress.itmInfotext.Label = "cache " & CStr(Punkte.Count) & " Punkte"
                End If

                For i = 0 To Punkte.Count - 1
                    Dim H As Double = 0
                    Dim X As Double = 0
                    Dim Y As Double = 0
                    Dim Genauigkeitsstufe As String = ""
                    Dim aktL As Lage = Nothing
                    Dim aktH As Höhe = Nothing
                    ' Looks up the point's current position and height for the chosen status
                    ' values; either may come back as Nothing.
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkte(i), aktL, aktH, aktLST, aktHST, False, True, True)
                    If Not aktL Is Nothing Then
                        X = aktL.X
                        Y = aktL.Y
                        Genauigkeitsstufe = aktL.ALKIS_Genauigkeitsstufe
                    End If
                    If Not aktH Is Nothing Then
                        H = aktH.cs
                    End If
                    ' Points with neither position nor height produce no record, and their two
                    ' progress steps are removed.
                    If aktL Is Nothing AndAlso aktH Is Nothing Then
                        If Not ctrlProgress Is Nothing Then
                            ctrlProgress.ProgressBar1.Maximum -= 2 'nur die Progressbar reduzieren
                        End If
                    Else
                        ' Starts from 96 blanks; the Mid statements overwrite fixed columns, and
                        ' unused columns stay blank.
                        Dim Zeile As String = Space(96)
                        ' The number is padded to 14 characters: the left 5 go to columns 57-61
                        ' and the right 9 to columns 2-10, which the import joins back in that
                        ' order.
                        Dim Schreibe_PNR_Name As String = Punkte(i).Punktnummer.PadLeft(14, " "c)
                        ' A point number with a fractional part writes its tenths digit into
                        ' column 65, e.g. 1234.3 gives Int 1234, fraction 0.3, times 10 gives "3".
                        If Not Punkte(i).Punktnummer = Int(Punkte(i).Punktnummer) Then
                            'Das ganze ist eine alphanumerische Punktnummer!
                            Mid(Zeile, 65, 1) = LTrim(Str(Int((CDec(Punkte(i).Punktnummer) - Int(CDec(Punkte(i).Punktnummer))) * 10)))
                        End If
                        ' The first five characters of the padded number become the prefix field.
                        Dim Schreibe_PNR As String = Left(Schreibe_PNR_Name, 5)
                        ' An all-blank or zero prefix is written as "    0".
                        If Val(Schreibe_PNR) = 0 Then
                            Schreibe_PNR = "    0"
                        End If

                        'Feld 2-10
                        Mid(Zeile, 2, 9) = Right(Schreibe_PNR_Name, 9).PadLeft(9, " "c)
                        'Feld 14-24
                        Mid(Zeile, 14, 11) = Format_MINKA(Y, "######0.000", 11)
                        'Feld 28-38
                        Mid(Zeile, 28, 11) = Format_MINKA(X, "######0.000", 11)
                        'Feld 42-52
                        Mid(Zeile, 42, 11) = Format_MINKA(H, "######0.000", 11)
                        'Feld 57-61
                        Mid(Zeile, 57, 5) = Schreibe_PNR.PadLeft(5, " "c)
                        'Feld 67-70
                        Mid(Zeile, 67, 4) = If(Punkte(i).Symbolcode Is Nothing, "    ", Left(Punkte(i).Symbolcode, 4).PadLeft(4, " "c))
                        'Feld 83-85
                        Mid(Zeile, 83, 3) = Left(aktLST, 3).PadLeft(3, " "c)
                        'Feld 96
                        If Genauigkeitsstufe.Length > 0 Then
                            ' Only the first character of the accuracy level is written; without a
                            ' position the column stays blank.
                            Mid(Zeile, 96, 1) = Left(Genauigkeitsstufe, 1)
                        End If

                        ' The record is stored with its carriage return terminator.
                        Ausgabedaten.Add(Zeile & ZK)

                        ' Progress steps are batched by ProgresssIncrement to limit UI updates.
                        If ctrlProgress IsNot Nothing Then
                            ProgressCounter += 1
                            If ProgressCounter >= ProgresssIncrement Then
                                ctrlProgress.PerformStep(ProgressCounter)
                                ProgressCounter = 0
                            End If
                        End If
                    End If
                Next

                ' Writes the records to a local file only while a debugger is attached.
                Temp_Ausgabedatei(Ausgabedaten, "MINKA.KOO")

                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.PerformStep(0)
                End If

                If Ausgabedaten.Count > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "sende " & CStr(Ausgabedaten.Count) & If(Ausgabedaten.Count = 1, " Punkt", " Punkte")
                        ctrlProgress.Refresh()
                    End If
                    ' The count line goes first and counts only the point records, e.g. 3 records
                    ' are sent as "3" plus CR followed by the 3 records, which is the shape the
                    ' import expects.
                    Ausgabedaten.Insert(0, CStr(Ausgabedaten.Count) & ZK)
                    'Datei fertig geschrieben.... dann nun senden!
                    Dim aktPort As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Port", "COM1")
                    Dim aktBaud As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Baud", "9600")
                    ' Same port settings as the import, read again at send time.
                    Schnittstelle_Seriell.Öffnen(aktPort, aktBaud, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, System.IO.Ports.Handshake.RequestToSend, True)

                    Dim ok As Boolean = True
                    Try
                    For i = 0 To Ausgabedaten.Count - 1
                        ' Each record, including the count line, is sent with a 10 second timeout.
                        Schnittstelle_Seriell.Sende_Daten(Ausgabedaten.Item(i), 10000)
                        ' Sending stops at the first timeout and the function returns False; the
                        ' Finally block still closes the port.
                        If Schnittstelle_Seriell.Timeout_aufgetreten Then
                            Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" _
                                                              & Environment.NewLine _
                                                              & Environment.NewLine & "Timeout aufgetreten.",
                                                              MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                            ok = False
                            Exit For
                        End If
                        If ctrlProgress IsNot Nothing Then
                            ProgressCounter += 1
                            If ProgressCounter >= ProgresssIncrement Then
                                ctrlProgress.PerformStep(ProgressCounter)
                                ProgressCounter = 0
                            End If
                        End If
                    Next
                    Finally
                        Schnittstelle_Seriell.Schließen()
                    End Try
                    ' True only when every record was sent without a timeout.
                    Return ok
                Else
                    ' With no records nothing is sent; a message is shown and False is returned.
                    Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Export vorhanden!",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
                Return False
            Catch ex As Exception
                Fehlerdialog(ex, "Datenaustausch (MINKA seriell EX)")
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Only while a debugger is attached, writes the records to a file in the program folder
        ''' and overwrites an existing file. Each record already ends in CR and WriteLine adds a
        ''' line break. Any error is swallowed, so the export goes on.
        ''' </summary>
        Private Shared Sub Temp_Ausgabedatei(ByVal Daten As List(Of String), ByVal Dateiname As String)
            If System.Diagnostics.Debugger.IsAttached Then
                Try
                    Using Stream As New System.IO.FileStream(System.IO.Path.Combine(ProgrammPfad, Dateiname), System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                        Using Sw As New System.IO.StreamWriter(Stream, System.Text.Encoding.Default)
                            For Each Zeile In Daten
                                Sw.WriteLine(Zeile)
                            Next
                        End Using
                    End Using
                Catch ex As Exception
                End Try
            End If
        End Sub
#End Region

#Region "Meßdaten-Export über serielle Schnittstelle"

        ''' <summary>
        ''' Exportiert Meßdaten an Schnittstelle RS232
        ''' </summary>
        ''' <param name="ctrlProgress">Statusdialog</param>
        ''' <returns>True=Datenaustausch erfolgreich.</returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Export_Meßwerte_über_Schnittstelle_seriell(Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean
            ' Finished measurement records; the count line is inserted in front of them before
            ' sending.
            Dim Ausgabedaten As New List(Of String)
            ' Init records found in station remarks; they are sent before the count line and are
            ' not included in the count.
            Dim Init_Daten As New List(Of String)

            Try
                ' Carriage return that ends every record.
                Dim ZK As Char = Chr(AscW(vbCr)) 'neuer Satz


                Dim Berechnungsschritte As New List(Of Berechnungsschritt)


                If Not ctrlProgress Is Nothing Then
                    ctrlProgress.itmInfotext.Label = "ermittle Daten"
                End If


                'Alle Messungen ermitteln
                Dim Berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)

                If Berechnungen.Count > 0 Then
                    For i As Integer = 0 To Berechnungen.Count - 1
                        ' Only calculations of the target-capture type are used, and from them
                        ' only station steps and target steps, kept in the order they are
                        ' returned.
                        If Berechnungen(i).Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then
                            'nach Berechnungsschritte suchen
                            Dim Berechnungsschritte_zu_Berechnung As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnungen(i).ID)
                            If Berechnungsschritte_zu_Berechnung.Count > 0 Then
                                For ii As Integer = 0 To Berechnungsschritte_zu_Berechnung.Count - 1
                                    Select Case Berechnungsschritte_zu_Berechnung(ii).Typ
                                        Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen,
                                             Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte
                                            Berechnungsschritte.Add(Berechnungsschritte_zu_Berechnung(ii))
                                    End Select
                                Next
                            End If
                        End If
                    Next
                End If

                If Not ctrlProgress Is Nothing Then
                    ' Two progress steps per step: one for building and one for sending.
                    ctrlProgress.ProgressBar1.Maximum = Berechnungsschritte.Count * 2
                    ctrlProgress.itmInfotext.Label = "cache " & CStr(Berechnungsschritte.Count) & " Meßdaten"
                End If


                ' Same batching rule as the point export: CInt of count/20, and 0 means a step
                ' after every record.
                Dim ProgresssIncrement As Integer = CInt(Berechnungsschritte.Count / 20) 'Max 20 Schritte
                Dim ProgressCounter As Integer = 0

                ' Reflector height and the offsets sx and sy are declared outside the loop; both
                ' branches below set sx and sy again for each record.
                Dim Reflektorhöhe As Double = 0
                Dim sx As String = "       "
                Dim sy As String = "       "



                ' Running record number written into columns 85-88, starting at 1.
                Dim Punktzähler As Integer = 0
                If Berechnungsschritte.Count > 0 Then
                    For i = 0 To Berechnungsschritte.Count - 1

                        Dim aktPNR_von As String = ""
                        Dim Bemerkung As String = ""
                        Dim aktSY_Code As String = ""
                        Dim aktStrecke As Double = 0
                        Dim aktRichtung As Double = 0
                        Dim aktZenit As Double = 0

                        Dim aktStat_PS As String = ""
                        Dim InstrumentenHöhe As String = ""

                        ' Station steps (initial values) produce a type "10" record with the
                        ' instrument height and zero measurements.
                        If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then

                            aktPNR_von = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                            aktSY_Code = ""
                            ' The remark is checked below for the init marker and written into
                            ' columns 79-84.
                            Bemerkung = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung)
                            'nun die Reflektorhöhe suchen
                            For ii = 0 To Berechnungsschritte.Count - 1
                                If Berechnungsschritte(ii).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen Then
                                    'Reflektorhöhe ist enthalten
                                    Reflektorhöhe = Berechnungsschritte(ii).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Reflektorhöhe)
                                    Exit For
                                End If
                            Next
                            ' A remark containing "-I=" creates a 107-column init record: "01" in
                            ' columns 1-2, the project name in 4-10, the calculation date as
                            ' ddMMyy in 12-17 and the observer in 93-107.
                            If InStr(Bemerkung, "-I=") > 0 Then
                                '-I= gefunden : Es ist ein zweiter Init Satz im Import vorhanden, der Projektname und Beobachter übergeben hat.
                                'also dann noch aufbereiten und senden!
                                Dim Init_String As String = Space(107)
                                Mid(Init_String, 1, 2) = "01"
                                Mid(Init_String, 4, 7) = Left(Projektname, 7)
                                ' The date comes from the calculation that owns this station step.
                                Dim BerechnungInit As Berechnung = Globale_Objekte.SQL_Datenbankzugriff.getBerechnung(Berechnungsschritte(i).gehört_zu_Berechnung_ID)
                                Mid(Init_String, 12, 6) = BerechnungInit.Datum.ToString("ddMMyy")
                                Mid(Init_String, 93, 15) = Left(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Beobachter), 15)
                                'und nach dem Öffnen der Schnittstelle senden!
                                Init_Daten.Add(Init_String & ZK)
                            End If

                            ' Station records always use type "10" unless the symbol code below
                            ' sets another type.
                            aktStat_PS = "10" 'Stationspunkte haben immer die Art 10
                            ' Instrument height in six columns with three decimals.
                            InstrumentenHöhe = Format_MINKA(Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Instrumentenhöhe), "#0.000", 6)
                            'Daten sonst 0 setzen
                            sx = "       "
                            sy = "       "
                            aktStrecke = 0
                            aktRichtung = 0
                            aktZenit = 0
                        Else 'Ziele erfassen
                            ' Target steps carry the distance, direction, zenith angle, symbol
                            ' code and remark.
                            aktPNR_von = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                            aktStrecke = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Strecke)
                            aktRichtung = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Richtung)
                            aktZenit = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Zenit)
                            aktSY_Code = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                            Bemerkung = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung)
                            If aktSY_Code.Length > 0 Then
                                ' A symbol code starting with a NUL character is replaced by four
                                ' blanks.
                                If Asc(aktSY_Code) = 0 Then 'Alte Version, die mit Ansi codierten Nullbytes
                                    aktSY_Code = Space(4)
                                End If
                            End If

                            ' The stored point code index is converted to the enum; a non-numeric
                            ' value throws and ends in the outer Catch.
                            Dim aktPunktCode As Berechnungsschritt.mögliche_Punktcodes = CType(Convert.ToInt32(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)), Berechnungsschritt.mögliche_Punktcodes)
                            ' Axis, church tower and chimney targets get type "13"; all other
                            ' targets get "20".
                            Select Case aktPunktCode
                                Case Berechnungsschritt.mögliche_Punktcodes.Achse,
                                     Berechnungsschritt.mögliche_Punktcodes.Kirchturm,
                                     Berechnungsschritt.mögliche_Punktcodes.Schornstein 'Bauwerkspunkt
                                    aktStat_PS = "13"
                                Case Else
                                    aktStat_PS = "20"
                            End Select

                            Dim Längsabstand As Double = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Linie)
                            Dim Querabstand As Double = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Seitlich)
                            Reflektorhöhe = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Reflektorhöhe)

                            ' Zero offsets along and across the line are left blank rather than
                            ' written as 0.000.
                            If Not Längsabstand = 0 Then
                                sx = Format_MINKA(Längsabstand, "##0.000", 7)
                            Else
                                sx = "       "
                            End If
                            If Not Querabstand = 0 Then
                                sy = Format_MINKA(Querabstand, "##0.000", 7)
                            Else
                                sy = "       "
                            End If
                            ' For targets the height column holds the reflector height instead of
                            ' the instrument height.
                            InstrumentenHöhe = Format_MINKA(Reflektorhöhe, "#0.000", 6)
                        End If

                        'nun die Zeile zusammensetzen!
                        Dim aktZeile As String = Space(90)

                        ' A symbol code like "5-123" overrides the type: the part before the dash
                        ' becomes the type, padded or cut to two characters (" 5"), and "123" is
                        ' kept as the symbol. A dash in the first position is not split.
                        Dim Positon As Integer = InStr(aktSY_Code, "-")
                        If Positon > 1 Then 'trennung gefunden
                            aktStat_PS = Left(aktSY_Code, Positon - 1)
                            Dim StrLen As Integer = aktStat_PS.Length
                            If StrLen < 2 Then 'soll 2 Zeichen haben
                                aktStat_PS = Space(2 - StrLen) & aktStat_PS
                            ElseIf StrLen > 2 Then
                                aktStat_PS = Left(aktStat_PS, 2)
                            End If
                            aktSY_Code = Right(aktSY_Code, aktSY_Code.Length - Positon)
                        End If

                        'Feld 1-2
                        Mid(aktZeile, 1, 2) = aktStat_PS.PadLeft(2, " "c)
                        'Feld 4-17
                        Mid(aktZeile, 4, 14) = aktPNR_von.Trim.PadLeft(14, " "c)
                        'Feld 23-28
                        Mid(aktZeile, 23, 6) = InstrumentenHöhe.PadLeft(6, " "c)
                        'Feld 30-36
                        Mid(aktZeile, 30, 7) = sx.PadLeft(7, " "c)
                        'Feld 38-44
                        Mid(aktZeile, 38, 7) = sy.PadLeft(7, " "c)
                        'Feld 46-54
                        Mid(aktZeile, 46, 9) = Format_MINKA(aktStrecke, "####0.000", 9)
                        'Feld 56-63
                        Mid(aktZeile, 56, 8) = Format_MINKA(aktRichtung, "##0.0000", 8)
                        'Feld 65-72
                        Mid(aktZeile, 65, 8) = Format_MINKA(aktZenit, "##0.0000", 8)
                        'Feld 74-77
                        If aktSY_Code.Trim = "" Then
                            ' A blank symbol code is written as "   0".
                            Mid(aktZeile, 74, 4) = "   0"
                        Else
                            Mid(aktZeile, 74, 4) = (" " & Right(aktSY_Code, 4)).PadLeft(4, " "c)
                        End If
                        'Feld 79-84
                        Mid(aktZeile, 79, 6) = Left(Bemerkung, 6).PadLeft(6, " "c)
                        'Feld 85-88
                        Punktzähler += 1
                        ' The counter only goes up for records that are actually built, so the
                        ' numbers run 1, 2, 3 without gaps.
                        Mid(aktZeile, 85, 4) = Punktzähler.ToString("####").PadLeft(4, " "c)
                        'Feld 91
                        Ausgabedaten.Add(aktZeile & ZK)

                        If ctrlProgress IsNot Nothing Then
                            ProgressCounter += 1
                            If ProgressCounter >= ProgresssIncrement Then
                                ctrlProgress.PerformStep(ProgressCounter)
                                ProgressCounter = 0
                            End If
                        End If

                    Next
                End If

                ' Debug-only copy of the measurement records.
                Temp_Ausgabedatei(Ausgabedaten, "MINKA.MES")

                If Not ctrlProgress Is Nothing Then
                    ctrlProgress.PerformStep(0)
                End If

                If Ausgabedaten.Count > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "sende " & CStr(Ausgabedaten.Count) & " Meßdaten"
                        ctrlProgress.Refresh()
                    End If
                    ' The count line counts only the measurement records, not the init records.
                    Ausgabedaten.Insert(0, CStr(Ausgabedaten.Count) & ZK)
                    'Datei fertig geschrieben.... dann nun senden!
                    Dim Übertragung_ok As Boolean = True
                    Dim aktPort As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Port", "COM1")
                    Dim aktBaud As String = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Datenaustausch_COM_Baud", "9600")
                    ' Opens the port with the same settings as the other transfers.
                    Schnittstelle_Seriell.Öffnen(aktPort, aktBaud, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, System.IO.Ports.Handshake.RequestToSend, True)


                    Try
                    ' Init records are sent first, and their timeout is not checked.
                    For Each Init_Zeile As String In Init_Daten
                        Schnittstelle_Seriell.Sende_Daten(Init_Zeile, 10000)
                    Next
                    For i = 0 To Ausgabedaten.Count - 1
                        Schnittstelle_Seriell.Sende_Daten(Ausgabedaten.Item(i), 10000)
                        ' The first timeout stops sending and makes the result False; the port is
                        ' still closed in Finally.
                        If Schnittstelle_Seriell.Timeout_aufgetreten Then
                            Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Übermittlung:" _
                                                            & Environment.NewLine _
                                                            & Environment.NewLine & "Timeout aufgetreten.",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                            Übertragung_ok = False
                            Exit For
                        End If
                        If ctrlProgress IsNot Nothing Then
                            ProgressCounter += 1
                            If ProgressCounter >= ProgresssIncrement Then
                                ctrlProgress.PerformStep(ProgressCounter)
                                ProgressCounter = 0
                            End If
                        End If
                    Next
                    Finally
                        Schnittstelle_Seriell.Schließen()
                    End Try
                    ' True only when every measurement record was sent.
                    Return Übertragung_ok
                Else
                    ' With no measurement records nothing is sent and False is returned.
                    Messagebox_mit_Standardbuttons_anzeigen("Keine Meßwerte für den Export vorhanden!",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
                Return False
            Catch ex As Exception
                Fehlerdialog(ex, "Datenaustausch (MINKA seriell EX / PM)")
                Return False
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Formats with the current culture, pads on the left to the field length and turns commas
        ''' into periods, so a German culture still gives a period. For example, 12.5 with "##0.000"
        ''' and 7 gives "12,500", then " 12,500", then " 12.500". Longer results are not cut here;
        ''' the caller's Mid statement cuts them.
        ''' </summary>
        Private Shared Function Format_MINKA(ByVal Wert As Double, ByVal Formatierung As String, ByVal Feldlänge As Integer) As String
            Dim s As String = Wert.ToString(Formatierung)
            s = s.PadLeft(Feldlänge, " "c)
            s = Replace(s, ",", ".")
            Return s
        End Function
    End Class

#End Region


#Region "ALRINOR DBX"

    Partial Public Class ALRINOR_DBX

#Region "Fachfunktionen"

        ''' <summary>
        ''' Rounds each Y coordinate to zero decimals with Runden and measures the length of its
        ''' string form, e.g. 512345.67 becomes 512346, length 6. It returns the greatest length
        ''' found and sets Längste_Y_Koordinate to the first Y that reaches it. An empty list
        ''' returns 0 and leaves the ByRef value unchanged.
        ''' </summary>
        Public Shared Function Ermittle_größte_Anzahl_Y_Vorkommastellen_in_Exportdaten(ByVal Exportdaten As List(Of AlrinorDBX.Punkte), Optional ByRef Längste_Y_Koordinate As Double = 0) As Integer
            Dim Gr As Integer
            For i = 0 To Exportdaten.Count - 1
                Dim L As Integer = NorbeTia.Basis.Funktionen.Runden(Exportdaten(i).ETRSKoordinate.Y, 0).ToString.Length
                If L > Gr Then
                    Gr = L
                    Längste_Y_Koordinate = Exportdaten(i).ETRSKoordinate.Y
                End If
            Next
            Ermittle_größte_Anzahl_Y_Vorkommastellen_in_Exportdaten = Gr
        End Function

#End Region

    End Class

#End Region

End Class
