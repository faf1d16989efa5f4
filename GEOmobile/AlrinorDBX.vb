' Wraps a native point-exchange library so that project points can be read from, written to and
' created in a project database through temporary CSV files. leseGEOIntPunkte has the native side
' write a temp file, parses each line with Punkte.Von_CSV_Zeile, and then filters the list by
' measured state. SchreibeGeoIntPunkte goes the other way, writing Punkte.To_CSV_Zeile lines into
' a temp file that the native side imports. Every native call goes to one of two DLLs, picked each
' time by the same installed-version check in NorbeTia.Basis.Funktionen.
Imports System.Runtime.InteropServices

Public NotInheritable Class AlrinorDBX
    ''' <summary>
    ''' Holds two sets of imports, one per DLL, with the same three entry points. MarshalAs LPWStr
    ''' on each parameter overrides CharSet.Ansi, so all strings are passed as UTF-16. The Subs
    ''' return nothing, so callers can only judge success by the files they produce.
    ''' </summary>
    Friend Class NativeMethods

        ''' <summary>
        ''' Imports the target folder, the database name and the path of a CSV file to import.
        ''' </summary>
        <DllImport("Supersonic CS15.dll", EntryPoint:="setPunkteFuerGeointMobile", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Friend Shared Sub setPunkteFuerGeointMobileWINCE(
<MarshalAs(UnmanagedType.LPWStr)> ByVal Ordnername As String,
<MarshalAs(UnmanagedType.LPWStr)> ByVal Datenbankname As String,
<MarshalAs(UnmanagedType.LPWStr)> ByVal CSVDatei As String)

        End Sub

        <DllImport("Supersonic CS15.dll", EntryPoint:="getPunkteFuerGeointMobile", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Friend Shared Sub getPunkteFuerGeointMobileWINCE(
<MarshalAs(UnmanagedType.LPWStr)> ByVal Ordnername As String,
<MarshalAs(UnmanagedType.LPWStr)> ByVal Datenbankname As String,
<MarshalAs(UnmanagedType.LPWStr)> ByVal CSVDatei As String)

        End Sub

        <DllImport("Supersonic CS15.dll", EntryPoint:="ErstelleProjektFuerGeointMobile", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Friend Shared Sub ErstelleProjektFuerGeointMobileWINCE(
<MarshalAs(UnmanagedType.LPWStr)> ByVal Ordnername As String,
<MarshalAs(UnmanagedType.LPWStr)> ByVal Datenbankname As String,
<MarshalAs(UnmanagedType.LPWStr)> ByVal Jobname As String)

        End Sub

        ''' <summary>
        ''' Fallback import for the older DLL; its signature matches the primary import above.
        ''' </summary>
        <DllImport("Supersonic CS15_comp.dll", EntryPoint:="setPunkteFuerGeointMobile", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Friend Shared Sub setPunkteFuerGeointMobileWINCE_alt(
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Ordnername As String,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Datenbankname As String,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal CSVDatei As String)

        End Sub

        <DllImport("Supersonic CS15_comp.dll", EntryPoint:="getPunkteFuerGeointMobile", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Friend Shared Sub getPunkteFuerGeointMobileWINCE_alt(
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Ordnername As String,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Datenbankname As String,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal CSVDatei As String)

        End Sub

        <DllImport("Supersonic CS15_comp.dll", EntryPoint:="ErstelleProjektFuerGeointMobile", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Friend Shared Sub ErstelleProjektFuerGeointMobileWINCE_alt(
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Ordnername As String,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Datenbankname As String,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal Jobname As String)

        End Sub

    End Class

    ''' <summary>
    ''' Projekt is a full path, which is split into its folder and its name without extension before
    ''' the native call. nur_gemessene_Punkte does three things: it makes Von_CSV_Zeile read the
    ''' full measurement fields, it turns on the reference-station tagging, and it picks which of
    ''' the two filters below runs.
    ''' </summary>
    Public Shared Function leseGEOIntPunkte(ByVal Projekt As String, Optional ByVal nur_gemessene_Punkte As Boolean = False) As List(Of Punkte)
        Dim Ordner As String
        Ordner = IO.Path.GetDirectoryName(Projekt)
        Projekt = IO.Path.GetFileNameWithoutExtension(Projekt)

        Dim lstergebnis As New List(Of Punkte)
        ' GetTempFileName already creates an empty file, so the Exists check passes even when the
        ' native call writes nothing; the result is then empty. The file is deleted even if reading
        ' throws.
        Dim ZielDatei As String = IO.Path.GetTempFileName()

        If NorbeTia.Basis.Funktionen.ist_aktuelle_SmartworX_Version_installiert Then
            Call NativeMethods.getPunkteFuerGeointMobileWINCE(Ordner, Projekt, ZielDatei)
        Else
            Call NativeMethods.getPunkteFuerGeointMobileWINCE_alt(Ordner, Projekt, ZielDatei)
        End If
        If IO.File.Exists(ZielDatei) Then
            Try
            ' Only lines that end in ";" count as records; any other line is silently skipped. The
            ' trailing ";" is cut off before parsing.
            Dim lines = NorbeTia.Basis.Funktionen.ReadAllLines(ZielDatei)
            For Each line In lines
                line = line.Trim
                If line.EndsWith(";") Then
                    line = line.Remove(line.Length - 1, 1)

                    Dim punkt As Punkte = Punkte.Von_CSV_Zeile(line, nur_gemessene_Punkte)
                    ' Points whose coordinate came back as Nothing from the coordinate conversion
                    ' are dropped.
                    If Not punkt.ETRSKoordinate Is Nothing Then
                        lstergebnis.Add(punkt)
                    End If
                End If
            Next
            Finally
                ' Deletes the temp file even when parsing throws, so a bad line never leaves the
                ' file behind.
                IO.File.Delete(ZielDatei)
            End Try
        End If

        If lstergebnis.Count > 0 Then
            If nur_gemessene_Punkte Then
                ' Records come in file order, and each "RTCM-Ref" marker sets the station ID for
                ' all records after it until the next marker. For example, "RTCM-Ref 12" gives
                ' Substring(8) = " 12", which becomes 12 after Trim. Points that come before any
                ' marker keep the default of -1.
                Dim aktRTCMrefID As Integer = 0
                For i = 0 To lstergebnis.Count - 1
                    Try

                        If lstergebnis(i).Punktnummer.StartsWith("RTCM-Ref") Then
                            aktRTCMrefID = CInt(lstergebnis(i).Punktnummer.Substring(8).Trim)
                        ElseIf aktRTCMrefID > 0 Then
                            lstergebnis(i).virtuelle_ReferenzstationID = aktRTCMrefID
                        End If
                    Catch ex As Exception
                        If System.Diagnostics.Debugger.IsAttached Then
                            System.Diagnostics.Debugger.Break()
                        End If
                    End Try
                Next
            End If
        End If
        If lstergebnis.Count > 0 Then
            If Not nur_gemessene_Punkte Then
                ' First pass: collects the distinct point numbers of measured points and of
                ' unmeasured points.
                Dim gemessene_Punktnrn As New List(Of String)
                Dim weitere_Punktnrn As New List(Of String)
                For Each punkt In lstergebnis
                    If punkt.ist_gemessen Then
                        If Not gemessene_Punktnrn.Contains(punkt.Punktnummer) Then
                            gemessene_Punktnrn.Add(punkt.Punktnummer)
                        End If
                    Else
                        If Not weitere_Punktnrn.Contains(punkt.Punktnummer) Then
                            weitere_Punktnrn.Add(punkt.Punktnummer)
                        End If
                    End If
                Next
                ' Second pass marks for removal each measured point whose number also occurs
                ' unmeasured, and each unmeasured point whose number never occurs measured.
                ' Example: measured A, unmeasured A, measured B, unmeasured C keeps unmeasured A
                ' and measured B.
                Dim ungebrauchte_weitere_PunktnummernIDs As New List(Of Integer)
                For i = 0 To lstergebnis.Count - 1
                    Dim punkt As Punkte = lstergebnis(i)
                    If punkt.ist_gemessen Then
                        If weitere_Punktnrn.Contains(punkt.Punktnummer) Then
                            ungebrauchte_weitere_PunktnummernIDs.Add(i)
                        End If
                    Else
                        If Not gemessene_Punktnrn.Contains(punkt.Punktnummer) Then
                            ungebrauchte_weitere_PunktnummernIDs.Add(i)
                        End If
                    End If
                Next
                If ungebrauchte_weitere_PunktnummernIDs.Count > 0 Then
                    ' The indices were collected in ascending order, so removing them back to
                    ' front keeps the remaining indices valid.
                    For i = ungebrauchte_weitere_PunktnummernIDs.Count - 1 To 0 Step -1
                        lstergebnis.RemoveAt(ungebrauchte_weitere_PunktnummernIDs(i))
                    Next
                End If
            Else
                ' When only measured points are wanted, all unmeasured records are removed,
                ' markers included.
                For i = lstergebnis.Count - 1 To 0 Step -1
                    If lstergebnis(i).ist_gemessen = False Then
                        lstergebnis.RemoveAt(i)
                    End If
                Next
            End If
        End If
        Return lstergebnis
    End Function

    ''' <summary>
    ''' Calls the native side only when the project file does not yet exist. True means the call was
    ''' made, not that it succeeded.
    ''' </summary>
    Public Shared Function ErstelleProjekt(ByVal ProjektDatei As String) As Boolean
        Dim Ordner As String
        Ordner = IO.Path.GetDirectoryName(ProjektDatei)
        Dim Projekt As String
        Projekt = IO.Path.GetFileNameWithoutExtension(ProjektDatei)
        Dim Jobname As String = Projekt
        ' The job name is the part before the first underscore. For example, "Baustelle_A_2" gives
        ' "Baustelle".
        If Jobname.Contains("_") Then
            Jobname = Jobname.Split("_"c)(0)
        End If
        If Not IO.File.Exists(ProjektDatei) Then
            If NorbeTia.Basis.Funktionen.ist_aktuelle_SmartworX_Version_installiert Then
                Call NativeMethods.ErstelleProjektFuerGeointMobileWINCE(Ordner, Projekt, Jobname)
            Else
                Call NativeMethods.ErstelleProjektFuerGeointMobileWINCE_alt(Ordner, Projekt, Jobname)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Overwrites the file (append = False) in UTF-8, which Encoding.UTF8 writes with a byte order
    ''' mark.
    ''' </summary>
    Private Shared Sub WriteAllText(ByVal Zieldatei As String, ByVal lines As List(Of String))
        Using output As New IO.StreamWriter(Zieldatei, False, System.Text.Encoding.UTF8)
            For i = 0 To lines.Count - 1
                output.WriteLine(lines(i))
            Next
            output.Flush()
        End Using
    End Sub


    ''' <summary>
    ''' Converts every point to a CSV line and writes them to a temp file. The native side imports
    ''' that file and it is then deleted. The result is always True, whatever the native call did.
    ''' </summary>
    Public Function SchreibeGeoIntPunkte(ByVal Projekt As String, ByVal lst As List(Of Punkte)) As Boolean
        Dim lines As New List(Of String)

        For Each mess In lst
            lines.Add(mess.To_CSV_Zeile)
        Next

        Dim ZielDatei As String = IO.Path.GetTempFileName()
        WriteAllText(ZielDatei, lines)
        Dim Ordner As String
        Ordner = IO.Path.GetDirectoryName(Projekt)
        Projekt = IO.Path.GetFileNameWithoutExtension(Projekt)

        If NorbeTia.Basis.Funktionen.ist_aktuelle_SmartworX_Version_installiert() Then
            Call NativeMethods.setPunkteFuerGeointMobileWINCE(Ordner, Projekt, ZielDatei)
        Else
            Call NativeMethods.setPunkteFuerGeointMobileWINCE_alt(Ordner, Projekt, ZielDatei)
        End If


        If IO.File.Exists(ZielDatei) Then
            IO.File.Delete(ZielDatei)
        End If
        Return True
    End Function

    ''' <summary>
    ''' One point record. A numeric default of -1 means "not read from the file"; Von_CSV_Zeile
    ''' overwrites a field only when its column holds a number.
    ''' </summary>
    Public Class Punkte
        Public Punktnummer As String = String.Empty
        Public ETRSKoordinate As New NorbeTia.Basis.Koordinatentrafo.Koordinate

        Public PDOP As Double = -1
        Public HDOP As Double = -1
        Public Lagestatus As String = "489"
        Public Höhenstatus As String = "100"
        Public ist_gemessen As Boolean
        Public Antennenhöhe As Double = -1
        Public Satelliten_Gesamt As Integer = -1
        Public Satelliten_GPS As Integer = -1
        Public KQ_2D As Double = -1
        Public KQ_3D As Double = -1
        Public virtuelle_ReferenzstationID As Integer = -1
        Public GPS_Woche As Integer = 0
        <CLSCompliant(False)>
        Public GPS_Zeit_seit_Wochenbeginn_in_ms As ULong = 0
        <CLSCompliant(False)>
        Public Epochen_in_ms As ULong = 0

        ''' <summary>
        ''' Expects comma-separated fields: 0 = measured flag ("1"), 1 = point number, 2 and 3 =
        ''' integer datum and coordinate-system codes, 4–6 = X, Y, H. With alle_Messdaten_einlesen,
        ''' fields 7–16 must also exist, otherwise indexing throws.
        ''' </summary>
        Public Shared Function Von_CSV_Zeile(ByVal line As String, Optional ByVal alle_Messdaten_einlesen As Boolean = False) As Punkte
            Dim SplittedLine() As String = line.Split(","c)
            SplittedLine(SplittedLine.Length - 1) = SplittedLine(SplittedLine.Length - 1).Replace(";", String.Empty)
            Dim neuer_punkt As New Punkte()
            neuer_punkt.ist_gemessen = SplittedLine(0) = "1"
            neuer_punkt.Punktnummer = SplittedLine(1)
            ' Dots become commas before CDbl, so the parse depends on the current culture using a
            ' comma as its decimal separator.
            Dim x As Double = CDbl(SplittedLine(4).Replace(".", ","))
            Dim y As Double = CDbl(SplittedLine(5).Replace(".", ","))
            Dim h As Double = CDbl(SplittedLine(6).Replace(".", ","))
            neuer_punkt.ETRSKoordinate = NorbeTia.Basis.Koordinatentrafo.getKoordinate(CType(CInt(SplittedLine(2)), NorbeTia.Basis.Koordinatentrafo.GeodeticDatumKindT), CType(CInt(SplittedLine(3)), NorbeTia.Basis.Koordinatentrafo.CoordSystemKindT), x, y, h)
            If alle_Messdaten_einlesen Then
                ' weitere Daten einlesen:
                If SplittedLine(7) <> String.Empty AndAlso IsNumeric(SplittedLine(7)) Then
                    ' DOP values are rounded to 1 decimal, antenna height to 2 decimals, and the
                    ' quality values KQ_2D and KQ_3D to 3 decimals.
                    neuer_punkt.PDOP = NorbeTia.Basis.Funktionen.Runden(Convert.ToDouble(SplittedLine(7).Replace(".", ",")), 1)
                End If
                If SplittedLine(8) <> String.Empty AndAlso IsNumeric(SplittedLine(8)) Then
                    neuer_punkt.HDOP = NorbeTia.Basis.Funktionen.Runden(Convert.ToDouble(SplittedLine(8).Replace(".", ",")), 1)
                End If
                If SplittedLine(9) <> String.Empty AndAlso IsNumeric(SplittedLine(9)) Then
                    neuer_punkt.Antennenhöhe = NorbeTia.Basis.Funktionen.Runden(Convert.ToDouble(SplittedLine(9).Replace(".", ",")), 2)
                End If
                If SplittedLine(10) <> String.Empty AndAlso IsNumeric(SplittedLine(10)) Then
                    neuer_punkt.Satelliten_Gesamt = CInt(SplittedLine(10).Replace(".", ","))
                End If
                If SplittedLine(11) <> String.Empty AndAlso IsNumeric(SplittedLine(11)) Then
                    neuer_punkt.Satelliten_GPS = CInt(SplittedLine(11).Replace(".", ","))
                End If
                If SplittedLine(12) <> String.Empty AndAlso IsNumeric(SplittedLine(12)) Then
                    neuer_punkt.KQ_2D = NorbeTia.Basis.Funktionen.Runden(Convert.ToDouble(SplittedLine(12).Replace(".", ",")), 3)
                End If
                If SplittedLine(13) <> String.Empty AndAlso IsNumeric(SplittedLine(13)) Then
                    neuer_punkt.KQ_3D = NorbeTia.Basis.Funktionen.Runden(Convert.ToDouble(SplittedLine(13).Replace(".", ",")), 3)
                End If
                If SplittedLine(14) <> String.Empty AndAlso IsNumeric(SplittedLine(14)) Then
                    neuer_punkt.GPS_Zeit_seit_Wochenbeginn_in_ms = CULng(SplittedLine(14).Replace(".", ","))
                End If
                If SplittedLine(15) <> String.Empty AndAlso IsNumeric(SplittedLine(15)) Then
                    neuer_punkt.GPS_Woche = CInt(SplittedLine(15).Replace(".", ","))
                End If
                If SplittedLine(16) <> String.Empty AndAlso IsNumeric(SplittedLine(16)) Then
                    neuer_punkt.Epochen_in_ms = CULng(SplittedLine(16).Replace(".", ","))
                End If
                '' Antennenhöhe einrechnen
                If neuer_punkt.Antennenhöhe <> -1 Then neuer_punkt.ETRSKoordinate.H += neuer_punkt.Antennenhöhe
            End If
            Return neuer_punkt
        End Function

        ''' <summary>
        ''' Writes the point number, then fixed codes for measured, ETRS89 and UTM, then X, Y and H
        ''' with dots as decimal separators, and ends with ";".
        ''' </summary>
        Public Function To_CSV_Zeile() As String
            Dim sb As New System.Text.StringBuilder
            sb.Append(Me.Punktnummer)
            sb.Append(",")
            '               1 - Gemessen
            sb.Append("1")
            sb.Append(",")
            '               3 - ETRS89
            sb.Append("3")
            sb.Append(",")
            '               2 - UTM
            sb.Append("2")
            sb.Append(",")
            '               RW
            sb.Append(Me.ETRSKoordinate.X.ToString().Replace(",", "."))
            sb.Append(",")
            '               HW
            sb.Append(Me.ETRSKoordinate.Y.ToString().Replace(",", "."))
            sb.Append(",")
            '               H
            sb.Append(Me.ETRSKoordinate.H.ToString().Replace(",", "."))
            sb.Append(";")
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Gibt die Epochen gerundet auf Sekunden zurück
        ''' </summary>
        Public ReadOnly Property Epochen As Integer
            Get
                ' Rounds milliseconds to seconds with one second added; CInt rounds halves to
                ' even. For example, 2500 ms gives 2.5 + 1 = 3.5, which becomes 4, and 1200 ms
                ' gives 2.2, which becomes 2.
                Return CInt(Me.Epochen_in_ms / 1000 + 1)
            End Get
        End Property

        ''' <summary>
        ''' Returns Date.MinValue unless both the GPS week and the time of week are above zero. The
        ''' milliseconds are rounded to whole seconds before the date is computed.
        ''' </summary>
        Public ReadOnly Property Datum As Date
            Get
                Dim res As Date
                If Me.GPS_Woche > 0 AndAlso Me.GPS_Zeit_seit_Wochenbeginn_in_ms > 0 Then
                    res = NorbeTia.GNSS.Funktionen.Get_Date_from_GNSS(Me.GPS_Woche, CInt(Me.GPS_Zeit_seit_Wochenbeginn_in_ms / 1000))
                Else
                    res = Date.MinValue
                End If
                Return res
            End Get
        End Property
    End Class

End Class
