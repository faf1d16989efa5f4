' Shared helpers of the Funktionen class that serve the field input screens and the area graphics.
' They fill a point-number field's info header with coordinates or ALKIS attributes, and walk up
' control parents to find the enclosing overlay form or detail view. They keep the point-code and
' transformation-set comboboxes in step with parameters and the files on disk. Text helpers strip
' leading keyword codes from remarks and parse a height out of a remark, and a check routine
' reports differences between a measurement and a point's stored old and new positions. State is
' shared through class-level values such as Rechenparameter.QStr, which the area routine sets to 1
' for its run and then restores, and Mivimextionssatz_für_GPS, which the project initialisation
' sets or clears.
Imports NorbeTia.Formeln
Imports NorbeTia.Formeln.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.GNSS
Imports NorbeTia.Tachymeter
Imports NorbeTia.Disto
Imports Renvaren.CustomKeyboard
Imports System.Runtime.InteropServices
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Schnittstellen

Imports System.Drawing.Drawing2D

Partial Public NotInheritable Class Funktionen

    ''' <summary>
    ''' Füllt ein Punktnummern-Eingabefeld mit Infos (diese können angezeigt werden)
    ''' Hinweis: Eingabefeld-Type muss dazu schon auf .TextBox gesetzt sein
    ''' </summary>
    ''' <param name="InfoNummer_0_oder_1">Kennzeichnet, ob in das Feld die 1. oder 2. Information geschrieben werden soll</param>
    ''' <param name="L">Die Lage, deren Koord-Info ins Feld geschrieben wird</param>
    Overloads Shared Sub PNR_Eingabefeld_PunktInfo(ByRef InfoHeader As Item, ByVal InfoNummer_0_oder_1 As Boolean, Maximale_Anzahl_Zeichen As Integer, ByVal L As Lage)

        ' Y_linksbündig marks that an over-long label loses its left part and keeps its right-hand
        ' characters; Y_rechtsbündig selects the opposite cut.
        Const Y_linksbündig = True
        Const Y_rechtsbündig = False

        ' Any exception is swallowed here, so the header may be left partly updated (for example
        ' alignment set but label unchanged).
        Try
            If InfoHeader IsNot Nothing AndAlso L IsNot Nothing Then
                ' anzuzeigende Info ermitteln

                Dim Zeichenfolge_abschneiden_linksbündig As Boolean = Y_linksbündig
                ' Trimming is allowed by default and is switched off only for the OA and ABM cases
                ' below.
                Dim Zeichenfolge_abschneiden_erlaubt As Boolean = True

                Dim Anzuzeigende_Info As String = String.Empty

                ' Picks which of two pieces of info the field shows. InfoNummer_0_oder_1 is a
                ' Boolean compared with 0, so False (0) selects the first name of each pair and
                ' True (-1) the second; e.g. type ABM_GST with True gives "GST".
                Select Case PNR_Eingabefeld_PunktInfo_Typ_interpretiert
                    Case ePNR_Eingabefeld_PunktInfo_Typ.GST_OA
                        Anzuzeigende_Info = If(InfoNummer_0_oder_1 = 0, "GST", "OA")

                    Case ePNR_Eingabefeld_PunktInfo_Typ.DES_OA
                        Anzuzeigende_Info = If(InfoNummer_0_oder_1 = 0, "DES", "OA")

                    Case ePNR_Eingabefeld_PunktInfo_Typ.ABM_OA
                        Anzuzeigende_Info = If(InfoNummer_0_oder_1 = 0, "ABM", "OA")

                    Case ePNR_Eingabefeld_PunktInfo_Typ.ABM_GST
                        Anzuzeigende_Info = If(InfoNummer_0_oder_1 = 0, "ABM", "GST")

                    ' Any other type falls back to the coordinate pair Y (first) and X (second).
                    Case Else
                        Anzuzeigende_Info = If(InfoNummer_0_oder_1 = 0, "Y", "X")
                End Select

                ' Each case sets alignment, text and colours for the chosen info, and may change
                ' the trimming settings used after the Select.
                Select Case Anzuzeigende_Info
                    Case "Y"
                        ' Y
                        InfoHeader.LabelAlignment = HorizontalAlignment.Left

                        ' Coordinates are shown with three decimals, coloured by whether the
                        ' position is an old or a new one.
                        InfoHeader.Label = L.Y.ToString("0.000")
                        InfoHeader.LabelForeColor = If(L.ist_Alt_Lage, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
                        InfoHeader.LabelBackColor = Color.Transparent

                    Case "X"
                        ' X
                        InfoHeader.LabelAlignment = HorizontalAlignment.Left

                        InfoHeader.Label = L.X.ToString("0.000")
                        InfoHeader.LabelForeColor = If(L.ist_Alt_Lage, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)
                        InfoHeader.LabelBackColor = Color.Transparent

                    Case "GST"
                        InfoHeader.LabelAlignment = HorizontalAlignment.Center

                        ' ALKIS-Genauigkeitsstufe
                        If L.ALKIS_Genauigkeitsstufe Is Nothing Then L.ALKIS_Genauigkeitsstufe = ""
                        ' A Nothing value on the position is first replaced by an empty string on
                        ' the object itself, so the label is never Nothing and the later Length
                        ' check cannot fail.
                        InfoHeader.Label = L.ALKIS_Genauigkeitsstufe
                        InfoHeader.LabelForeColor = Color.Black

                        ' An empty Color from Farbe_zu_GST means no colour is defined for that
                        ' level, so the background falls back to transparent.
                        Dim C As Color = Farbe_zu_GST(L.ALKIS_Genauigkeitsstufe)
                        If Not C.IsEmpty Then
                            InfoHeader.LabelBackColor = C
                        Else
                            InfoHeader.LabelBackColor = Color.Transparent
                        End If

                    ' Same pattern as GST: the stored value is normalised to empty, shown centred,
                    ' and given a background colour only when Farbe_zu_DES returns a non-empty
                    ' one.
                    Case "DES"
                        ' ALKIS-Description
                        InfoHeader.LabelAlignment = HorizontalAlignment.Center

                        If L.ALKIS_Description Is Nothing Then L.ALKIS_Description = ""
                        InfoHeader.Label = L.ALKIS_Description
                        InfoHeader.LabelForeColor = Color.Black

                        Dim C As Color = Farbe_zu_DES(L.ALKIS_Description)
                        If Not C.IsEmpty Then
                            InfoHeader.LabelBackColor = C
                        Else
                            InfoHeader.LabelBackColor = Color.Transparent
                        End If

                    ' Object type and marking live on the point, not on the position, so the point
                    ' is looked up by the position's Punkt_ID; with no point found the label
                    ' becomes empty.
                    Case "OA"
                        ' ALKIS-Objektart
                        InfoHeader.TextAlign = HorizontalAlignment.Left

                        Dim P As Punkt = Ermittle_Punkt_zu_PunktID(L.Punkt_ID)
                        If P IsNot Nothing Then
                            If P.ALKIS_Objektart Is Nothing Then P.ALKIS_Objektart = ""

                            ' The stored object type is turned into a combobox index and the label
                            ' takes that entry's display text from the OA list, not the raw stored
                            ' value.
                            InfoHeader.Label = Combobox_Liste_OA_Objektarten()(Objektart_ComboboxIndex_zu_OA(P.ALKIS_Objektart))
                        Else
                            InfoHeader.Label = ""
                        End If
                        InfoHeader.LabelForeColor = Color.Black

                        ' Object-type labels are never shortened, whatever Maximale_Anzahl_Zeichen
                        ' is.
                        Zeichenfolge_abschneiden_linksbündig = Y_rechtsbündig
                        Zeichenfolge_abschneiden_erlaubt = False

                    ' Marking text is taken straight from the point, centred, and likewise exempt
                    ' from trimming.
                    Case "ABM"
                        ' Abmarkung
                        InfoHeader.TextAlign = HorizontalAlignment.Center

                        Dim P As Punkt = Ermittle_Punkt_zu_PunktID(L.Punkt_ID)
                        If P IsNot Nothing Then
                            If P.ALKIS_Abmarkung Is Nothing Then P.ALKIS_Abmarkung = ""

                            InfoHeader.Label = P.ALKIS_Abmarkung
                        Else
                            InfoHeader.Label = ""
                        End If
                        InfoHeader.LabelForeColor = Color.Black

                        Zeichenfolge_abschneiden_linksbündig = Y_rechtsbündig
                        Zeichenfolge_abschneiden_erlaubt = False

                End Select

                ' Zeichenfolge abschneiden
                If Zeichenfolge_abschneiden_erlaubt AndAlso InfoHeader.Label.Length > Maximale_Anzahl_Zeichen Then
                    ' With left cut, the rightmost characters stay: Y = 32500123.456 gives
                    ' "32500123.456" (12 chars); with a maximum of 8, Substring(12 - 8) leaves
                    ' "0123.456".
                    If Zeichenfolge_abschneiden_linksbündig Then
                        ' den linken Teil abschneiden
                        ' --> es bleibt zunächst der Rechtsbündige Teil erhalten
                        InfoHeader.Label = InfoHeader.Label.Substring(InfoHeader.Label.Length - Maximale_Anzahl_Zeichen)
                    Else
                        ' den rechten Teil abschneiden
                        ' --> es bleibt zunächst der linksbündige Teil erhalten
                        InfoHeader.Label = InfoHeader.Label.Substring(0, Maximale_Anzahl_Zeichen)
                    End If
                End If

            End If

        Catch ex As Exception
            ' Breaks into an attached debugger only; in normal runs the error is ignored.
            If System.Diagnostics.Debugger.IsAttached Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Returns the cursor position in screen coordinates, as Control.MousePosition provides it.
    ''' </summary>
    Public Shared Function Mausposition_aktuell() As Point

        Return Control.MousePosition

    End Function

    ''' <summary>
    ''' Reads a date from the file dat.tmp in the program folder and updates Today only when the
    ''' value differs; the file is deleted after any processing so it is read only once.
    ''' </summary>
    Public Shared Sub Datum_aktualisieren_ImEx()

        Dim tmp_Datei As String = IO.Path.Combine(ProgrammPfad, "dat.tmp")
        If IO.File.Exists(tmp_Datei) Then
            Dim html As String = ""
            Try
                ' The reader detects a byte-order mark and otherwise uses the system default
                ' encoding; a read failure leaves html empty, and the conversion below then fails
                ' and is also swallowed.
                Using r As New IO.StreamReader(tmp_Datei, System.Text.Encoding.Default, True)
                    html = r.ReadToEnd()
                End Using

            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then Stop
            End Try

            Try
                ' Convert.ToDateTime parses using the current culture, so the file's date format
                ' must match it.
                Dim d As Date = Convert.ToDateTime(html)

                If d <> Today Then Today = d

            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then Stop
            End Try

            ' The delete runs even when reading or parsing failed, so a bad file is not retried;
            ' it is outside both Try blocks, so a delete failure reaches the caller.
            IO.File.Delete(tmp_Datei)
        End If

    End Sub

    ''' <summary>
    ''' Backing field of the read-only property below; only code of this class can change it.
    ''' </summary>
    Private Shared _Bildschirmtastatur_wird_angezeigt As Boolean

    Public Shared ReadOnly Property Bildschirmtastatur_wird_angezeigt() As Boolean
        Get
            Return _Bildschirmtastatur_wird_angezeigt
        End Get
    End Property

    Public Shared Sub Bildschirmtastatur_Instanz_erstellen()

    End Sub

    Public Shared Overloads Function Bildschirmtastatur_anzeigen(Optional Titel As String = "", Optional Vorbelegung As Object = Nothing, Optional nur_numerisch As Boolean = False, Optional Decimalplaces As Integer = 0, Optional DisplayFormat As String = "{0}", Optional ist_PNR_Feld As Boolean = False, Optional ByRef ist_abgebrochen As Boolean = False, Optional ByRef PNR_Feld_PLUS_gedrückt As Boolean = False, Optional ByRef PNR_Feld_MINUS_gedrückt As Boolean = False) As Object

        Return Nothing

    End Function

    ''' <summary>
    ''' Walks up from the control's parent, so Ctrl itself is never returned; the first
    ''' NorbeTia_OverlayForm ancestor wins, and Nothing comes back when the chain ends without one.
    ''' </summary>
    Public Shared Function Parent_Overlayform(ByVal Ctrl As Control) As MideVo_Controls.NorbeTia_OverlayForm

        Dim aktuelles_Control As Control = Ctrl.Parent

        While aktuelles_Control IsNot Nothing
            If TypeOf aktuelles_Control Is MideVo_Controls.NorbeTia_OverlayForm Then
                Return aktuelles_Control
            Else
                aktuelles_Control = aktuelles_Control.Parent
            End If
        End While

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the nearest DetailView_MideVo ancestor, or a detail view that is not an ancestor but
    ''' lies on screen over the control. At every Form or UserControl on the way up, its direct
    ''' children are checked, and a detail view whose screen rectangle fully contains Ctrl's screen
    ''' rectangle is returned.
    ''' </summary>
    Public Shared Function Parent_Detailview(ByVal Ctrl As Control) As DetailView_MideVo

        Dim aktuelles_Control As Control = Ctrl.Parent

        While aktuelles_Control IsNot Nothing
            If TypeOf aktuelles_Control Is DetailView_MideVo Then
                Return aktuelles_Control

            ElseIf TypeOf aktuelles_Control Is Form OrElse TypeOf aktuelles_Control Is UserControl Then
                ' mit Controls dieser Enumeration beginnt die Suche
                For i As Integer = 0 To aktuelles_Control.Controls.Count - 1

                    ' innerhalb dieses Enumeration-Controls wird gesucht
                    If TypeOf aktuelles_Control.Controls(i) Is DetailView_MideVo Then

                        ' aber nur, wenn Ctrl in diese Fenster-Bounds reinpasst
                        If aktuelles_Control.RectangleToScreen(CType(aktuelles_Control.Controls(i), Control).Bounds).Contains(Ctrl.Parent.RectangleToScreen(Ctrl.Bounds)) Then
                            ' Both rectangles are converted to screen coordinates, since the
                            ' candidate and Ctrl usually have different parents; Ctrl's bounds are
                            ' relative to Ctrl.Parent, which is why that parent does the
                            ' conversion.
                            Return CType(aktuelles_Control.Controls(i), DetailView_MideVo)
                        End If
                    End If

                Next

            End If

            ' ansonsten ...
            aktuelles_Control = aktuelles_Control.Parent
            ' und weiter
        End While

        ' Nothing when neither an ancestor nor a containing sibling view is found up to the top of
        ' the chain.
        Return Nothing

    End Function

    Public Shared Function ist_Hochformat_Bildschirm() As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Removes leading keywords listed by Bemerkung_AUTOGRAF_Vorlagen from a remark, repeatedly,
    ''' until the remark no longer starts with any of them. Matching ignores case and surrounding
    ''' spaces. Nothing or empty input returns String.Empty.
    ''' </summary>
    Public Shared Function Bemerkung_AUTOGRAF_Codes_entfernen(ByVal Bemerkung As String) As String

        If Bemerkung Is Nothing OrElse Bemerkung = String.Empty Then Return String.Empty

        Try
            ' Set whenever a keyword was removed, so the outer loop scans all templates again from
            ' the start on the shortened text.
            Dim weitere_Prüfung_notwendig As Boolean
            Do
                weitere_Prüfung_notwendig = False

                ' Example with a template "abc": "ABC 12 text" starts with it, the first space
                ' after the keyword is found, and the text becomes "12 text"; the next pass finds
                ' no template and the loop ends.
                For Each Schlüsselwort As String In Bemerkung_AUTOGRAF_Vorlagen()
                    ' Prüfung, ob Schlüsselwort am Anfang der Bemerkung vorkommt
                    If Bemerkung.ToLower.Trim.StartsWith(Schlüsselwort.ToLower.Trim) Then
                        ' Schlüsselwort gefunden!
                        weitere_Prüfung_notwendig = True

                        ' --> muss entfernt werden
                        Dim Leerzeichen_Index As Integer = Bemerkung.IndexOf(" ", Bemerkung.ToLower.IndexOf(Schlüsselwort.ToLower.Trim))
                        ' The space search starts at the keyword's position in the lowered text;
                        ' index 0 cannot mark a space after a keyword, so only positive values
                        ' count.
                        If Leerzeichen_Index > 0 Then
                            ' faktisches Entfernen

                            Bemerkung = Bemerkung.Substring(Leerzeichen_Index).TrimStart

                            Exit For
                        Else
                            ' im gesamten also nur Schüsselwort vorhanden ...
                            Bemerkung = String.Empty
                            ' A remark consisting only of the keyword becomes empty; the next pass
                            ' then finds no match and the loop stops.
                            Exit For
                        End If
                    End If
                Next
            Loop While weitere_Prüfung_notwendig

        Catch ex As Exception
            ' On error the remark as far as it was cut so far is still returned.
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Anpassen der Bemerkungszeile '" & Bemerkung & "'", False)
        End Try

        Return Bemerkung

    End Function

    ''' <summary>
    ''' Builds a regular font of the given name and size.
    ''' </summary>
    Public Shared Function CreateRotatedFont(fontname As String, Size As Integer, angleInDegrees As Integer, Optional Winkel_aus_Geo8_anpassen As Boolean = False) As Font
        ' Zum Drehen der Texte benötigt man "DrawString"-Funktionen, die längenmäßig eingeschränkte Rotationen beherrschen
        ' > nur volle 90 ° funktionieren gut, Zwischenwerte eher nicht
        ' > mit Vektoren also nicht möglich
        ' zusätzlich an GEO8 anpassen? - Zu viele (> 10?)Buchstaben hintereinander führt dann in GEO8 zu Userabort beim Zeichnen ....

        If Size = 0 Then Size = 1

        ' Font rejects a size of zero, so a size of 0 has been raised to 1 above.
        Return New Font(fontname, Size, FontStyle.Regular)

    End Function

    ''' <summary>
    ''' Hinweis: Ohne Abfrage auf ALK-Polygone > z.B. Grafikcontrols prüfen
    ''' </summary>
    Public Shared Sub Grafik_Flächen_initialisieren()

        ' Modus "ohne QS"
        Dim basis_QStr As Double = Rechenparameter.QStr
        ' The previous QStr is kept in basis_QStr and written back after the loop; errors inside
        ' each area are caught per area, so the restore is reached unless the loop itself throws.
        Rechenparameter.QStr = 1 ' Modus ohne QS aktuell aktivieren

        ' alle Flächen hintereinander arbeiten und dann die Stützpunkte übernehmen.
        For Flächen_Index As Integer = 0 To Flächen_aus_DB.Count - 1
' Target of the GoTo below: after one arc has been replaced by points, the same area is scanned
' again from its first vertex.
Fläche_neu_prüfen:
            ' Vertices are held in the parallel lists X and Y; an arc is marked by a vertex whose
            ' Y value prints with an "E", and that vertex's X value holds the radius.
            Dim Element_in_Datenbank As Fläche_aus_Datenbank = Flächen_aus_DB(Flächen_Index)
            Try
                ' Flächenpolygone nach Kreisbögen absuchen
                For i As Integer = 0 To Element_in_Datenbank.X.Count - 1
                    ' The first and last vertex are skipped, so every marker has a real vertex
                    ' before and after it to act as arc start and end.
                    If i > 0 AndAlso i < Element_in_Datenbank.X.Count - 1 Then
                        ' ausreichenden Abstand zum Linienanfang / Linienende abwarten

                        If Element_in_Datenbank.Y(i).ToString.Contains("E") Then
                            ' erkannt ... bei ALK-Polygonen kennzeichnet E
                            ' 101 = kreisbogen links >> diese Variante hier wird sein
                            ' 102 = kreisbogen rechts

                            ' Radius in X_Rechtswert hier gespeichert
                            Dim R = Element_in_Datenbank.X(i)

                            ' The marker text is kept before removal, because it decides below
                            ' whether the arc turns left ("101") or right (anything else).
                            Dim VALUE_166_Y_Rechtswert As String = Element_in_Datenbank.Y(i).ToString

                            ' Element_in_Datenbank aufteilen
                            Element_in_Datenbank.X.RemoveAt(i)
                            ' The marker row is removed first; afterwards index i points at the
                            ' vertex that followed it, so i - 1 and i are the arc's start and end.
                            ' The marker stays removed even if no points get inserted below.
                            Element_in_Datenbank.Y.RemoveAt(i)

                            ' Two circles of radius R around the start and end points are
                            ' intersected; the chosen intersection, in KF.Werte, serves as the
                            ' arc's centre.
                            Dim KF As New KreisBogenschnitt
                            KF.MP1 = New Ortho(Element_in_Datenbank.Y(i - 1), Element_in_Datenbank.X(i - 1), 0)
                            KF.MP2 = New Ortho(Element_in_Datenbank.Y(i), Element_in_Datenbank.X(i), 0)
                            KF.R1 = R
                            KF.R2 = R

                            If VALUE_166_Y_Rechtswert.Contains("101") Then
                                ' Linksbogen
                                KF.WO = WinkelOptionen.Linksbogen
                            Else
                                ' 102 = Rechtsbogen
                                KF.WO = WinkelOptionen.Rechtsbogen
                            End If

                            ' Init must run before Rechnen, after all inputs are set.
                            KF.Init()
                            KF.Rechnen()

                            ' Points are generated only when the status differs from
                            ' BeideKreiseLiegenAnEinanderOMKreiseHaben; in that case the arc
                            ' becomes a plain chord between start and end.
                            If KF.Status <> KreisBogenschnitt.InitCodes.BeideKreiseLiegenAnEinanderOMKreiseHaben Then
                                ' Computes points along the arc from start BA to end BE around
                                ' centre BM.
                                Dim V As New ZwischenPunktberechnung
                                V.BA = New Ortho(KF.MP1.Y, KF.MP1.X, 0)
                                V.BE = New Ortho(KF.MP2.Y, KF.MP2.X, 0)
                                V.BM = New Ortho(KF.Werte.Y, KF.Werte.X, 0)

                                V.Art = ZwischenPunktberechnung.Arten.Ost
                                V.Typ = ZwischenPunktberechnung.Typen.aufeinanderfolgendeOrtho
                                V.Linksdrehung_zulassen = True
                                V.Radius = R
                                ' A first Init with no intermediate points is run only to obtain
                                ' Bogenlänge, which sets the real point count.
                                V.Zwischenpunktanzahl = 0
                                V.Init()

                                ' Point count is four per unit of arc length with a minimum of 2:
                                ' an arc length of 3 gives 12 points, while a length of 0.3 ends
                                ' below 2 and is raised to 2.
                                V.Zwischenpunktanzahl = V.Bogenlänge
                                V.Zwischenpunktanzahl *= 4
                                If V.Zwischenpunktanzahl < 2 Then V.Zwischenpunktanzahl = 2
                                ' Init is run again so the new point count takes effect before
                                ' Berechnen.
                                V.Init()
                                V.Berechnen()

                                Dim Xliste As New List(Of Double)
                                Dim Yliste As New List(Of Double)

                                ' Empty slots in Zwischenpunkte are skipped, so the X and Y lists
                                ' always stay the same length.
                                For k As Integer = 0 To V.Zwischenpunkte.Length - 1
                                    If V.Zwischenpunkte(k) IsNot Nothing Then
                                        Xliste.Add(V.Zwischenpunkte(k).X)
                                        Yliste.Add(V.Zwischenpunkte(k).Y)
                                    End If
                                Next

                                ' The points go in at index i, between the arc's start and end, in
                                ' the same order in both lists.
                                Element_in_Datenbank.X.InsertRange(i, Xliste)
                                Element_in_Datenbank.Y.InsertRange(i, Yliste)

                                GoTo Fläche_neu_prüfen
                                ' > Der Abgleich ist schon dadurch aufgehoben, dass Koordinatenabstimmung bei Flächen OFF ist!
                            End If
                        End If

                    End If
                Next

            Catch ex As Exception
                ' A failing area is logged and left as it stands; processing goes on with the next
                ' area.
                Fehler_Log_Datei_schreiben(ex, "Fehler beim Initialisieren einer Fläche!", False)
            End Try
        Next

        ' Modus zurück
        Rechenparameter.QStr = basis_QStr

    End Sub

    ''' <summary>
    ''' Adds or removes the optional control-point codes in a point-code combobox. The combobox
    ''' items are copied into a list, noting which of the three codes are already present. The list
    ''' is then changed to match the Punktcode_Kontrollpunkt_anbieten parameter and the calculation
    ''' type, and the combobox is refilled only if something changed.
    ''' </summary>
    Public Shared Sub Combobox_optionale_Punktcodes_ergänzen(ByVal cmb As ItemCombobox_MideVo, Berechnungsart As Berechnungsschritt.Typdefinitionen_BS, Optional Position_Kontrollpunkt As Integer = 1)

        Dim Code_ohne_KontrollpunktAbmarkungGNSS As String = "Kontrolle"
        Dim dieser_Code_vorhanden As Boolean = False

        Dim Code_Abmarkungskontrolle As String = "Abmarkungskontrolle"
        Dim dieser_Code_vorhanden_Abmarkungskontrolle As Boolean = False

        Dim Code_GNSS_Kontrolle As String = "GNSS-Kontrolle"
        Dim dieser_Code_vorhanden_GNSS_Kontrolle As Boolean = False

        Dim Combobox_muss_angepasst_werden As Boolean = False

        Dim Combobox_Punktcodes As New List(Of String)
        For i As Integer = 0 To cmb.StringData.Length - 1
            Dim code As String = cmb.StringData(i)
            If code = Code_ohne_KontrollpunktAbmarkungGNSS Then
                dieser_Code_vorhanden = True

            ElseIf code = Code_Abmarkungskontrolle Then
                dieser_Code_vorhanden_Abmarkungskontrolle = True

            ElseIf code = Code_GNSS_Kontrolle Then
                dieser_Code_vorhanden_GNSS_Kontrolle = True
            End If

            Combobox_Punktcodes.Add(code)
        Next

        ' With the parameter on, "Kontrolle" goes in at Position_Kontrollpunkt,
        ' "Abmarkungskontrolle" one place after it and "GNSS-Kontrolle" two places after it.
        ' Example: A, B, C with position 1 and GPS_erfassen becomes A, Kontrolle,
        ' Abmarkungskontrolle, GNSS-Kontrolle, B, C.
        If Globale_Objekte.Parameter.Punktcode_Kontrollpunkt_anbieten Then
            If Not dieser_Code_vorhanden Then
                Combobox_Punktcodes.Insert(Position_Kontrollpunkt, Code_ohne_KontrollpunktAbmarkungGNSS)
                Combobox_muss_angepasst_werden = True
            End If

            If Punktcodes_Kontrolle_Abmarkung_und_GNSS_auflisten() Then
                If Not dieser_Code_vorhanden_Abmarkungskontrolle Then
                    ' Abmarkungskontrolle is offered only for GNSS capture and target capture;
                    ' GNSS-Kontrolle only for GNSS capture.
                    If Berechnungsart = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen OrElse
                            Berechnungsart = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen Then

                        Combobox_Punktcodes.Insert(Position_Kontrollpunkt + 1, Code_Abmarkungskontrolle)
                        Combobox_muss_angepasst_werden = True
                    End If
                End If

                If Not dieser_Code_vorhanden_GNSS_Kontrolle Then
                    If Berechnungsart = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen Then

                        Combobox_Punktcodes.Insert(Position_Kontrollpunkt + 2, Code_GNSS_Kontrolle)
                        Combobox_muss_angepasst_werden = True
                    End If
                End If

            End If

        Else
            ' With the parameter off, all three codes are removed wherever they stand, whatever
            ' the calculation type.
            If dieser_Code_vorhanden Then
                Combobox_Punktcodes.Remove(Code_ohne_KontrollpunktAbmarkungGNSS)
                Combobox_muss_angepasst_werden = True
            End If
            If dieser_Code_vorhanden_Abmarkungskontrolle Then
                Combobox_Punktcodes.Remove(Code_Abmarkungskontrolle)
                Combobox_muss_angepasst_werden = True
            End If
            If dieser_Code_vorhanden_GNSS_Kontrolle Then
                Combobox_Punktcodes.Remove(Code_GNSS_Kontrolle)
                Combobox_muss_angepasst_werden = True
            End If

        End If

        If Combobox_muss_angepasst_werden Then
            ' The selection is restored by position, not by text: after inserts before it, the
            ' same index can point at a different code (in the example above, old index 1 "B"
            ' becomes "Kontrolle").
            Dim oldindex As Integer = cmb.SelectedIndex

            cmb.Clear()

            For i As Integer = 0 To Combobox_Punktcodes.Count - 1
                cmb.Add(Combobox_Punktcodes(i))
            Next

            cmb.SelectedIndex = oldindex

        End If

    End Sub

    ''' <summary>
    ''' True only when the INI value Land reads exactly "NW"; it controls whether the two extra
    ''' control codes are offered at all.
    ''' </summary>
    Public Shared Function Punktcodes_Kontrolle_Abmarkung_und_GNSS_auflisten() As Boolean

        ' Nordrhein-Westfalen Temporärregelung
        Return INI_Wert_lesen(INIWert.Land) = "NW"

    End Function

    ''' <summary>
    ''' Prüft eine Messung zur eingegebenen PNR auf Differenzen zu den bestehenden Punkten
    ''' und gibt sie ggfs als Infomeldung aus
    ''' </summary>
    Public Shared Sub Kontrollpunkt_Differenzen_prüfen(PNR As String, LST As String, HST As String, Y As Double, X As Double, Z As Double, ByRef Bearbeiten_Automatik_mit_Info As Boolean)

        '*** Variablen festlegen ***
        Dim msg As String

        ' Exits silently when there is no point number, when both Y and X are 0, when no point
        ' matches the number, or when neither an old nor a new position or height exists.
        If PNR Is Nothing OrElse PNR = String.Empty Then Exit Sub

        ' Neu-Koordinaten für geg Punktnummer bestimmen
        If Y = 0 AndAlso X = 0 Then Exit Sub ' keine Koordinaten anzugeben

        '*** Punkt suchen ***
        Dim p As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
        If p Is Nothing Then Exit Sub ' kein Punkt gefunden

        '*** Lage und Höhe des Punktes ermitteln ***
        Dim l_Alt As Lage = Nothing
        Dim h_Alt As Höhe = Nothing
        ' Both calls fill the ByRef variables with the point's standard old and new position and
        ' height for the given position and height status; any of the four may stay Nothing.
        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(p, l_Alt, h_Alt, LST, HST, False, True, True)
        Dim l_Neu As Lage = Nothing
        Dim h_Neu As Höhe = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(p, l_Neu, h_Neu, LST, HST, False, True, True)
        If l_Alt Is Nothing AndAlso h_Alt Is Nothing AndAlso l_Neu Is Nothing AndAlso h_Neu Is Nothing Then Exit Sub ' keine Lage gefunden

        '*** Differenzen berechnen ***
        msg = "Kontrolle zu PNR " & PNR & Environment.NewLine & Environment.NewLine

        ' A block is shown for old and for new whenever either a position or a height exists; a
        ' missing part contributes 0, e.g. height only gives ΔY = ΔX = 0.
        Dim Punkt_Altlage_vorhanden As Boolean = l_Alt IsNot Nothing OrElse h_Alt IsNot Nothing
        If Punkt_Altlage_vorhanden Then
            ' Altlage vorhanden > Berechnung und Anzeige für die ALT-Lage
            Dim DX_Alt, DY_Alt, DZ_Alt, SAlt As Double

            ' Differences are measured minus stored and then negated, so they read stored minus
            ' measured: measured X = 100.010 against stored 100.000 gives ΔX = -0.010.
            DX_Alt = If(l_Alt IsNot Nothing, X - l_Alt.X, 0)
            DY_Alt = If(l_Alt IsNot Nothing, Y - l_Alt.Y, 0)
            DZ_Alt = If(h_Alt IsNot Nothing, Z - h_Alt.cs, 0)

            ' > Invers
            DX_Alt *= -1
            DY_Alt *= -1
            DZ_Alt *= -1

            ' S is the horizontal distance divided by QStr: ΔY = 0.03 and ΔX = -0.04 give 0.05,
            ' shown as 0.050 when QStr is 1; height is not included.
            SAlt = Math.Sqrt((DY_Alt * DY_Alt) + (DX_Alt * DX_Alt)) / Rechenparameter.QStr

            msg &= "Altpunkt:" & Environment.NewLine &
                             "ΔY: " & fns(DY_Alt).ToString("0.000") & Environment.NewLine &
                             "ΔX: " & fns(DX_Alt).ToString("0.000") & Environment.NewLine &
                             "ΔZ: " & fns(DZ_Alt).ToString("0.000") & Environment.NewLine &
                             " S: " & fns(SAlt).ToString("0.000") &
                             Environment.NewLine & Environment.NewLine
        End If

        Dim Punkt_Neulage_vorhanden As Boolean = l_Neu IsNot Nothing OrElse h_Neu IsNot Nothing
        If Punkt_Neulage_vorhanden Then
            ' Neulage vorhanden > Berechnung und Anzeige für die NEU-Lage
            Dim DX_Neu, DY_Neu, DZ_Neu, SNeu As Double

            ' Same calculation as for the old position, against the new position and height.
            DX_Neu = If(l_Neu IsNot Nothing, X - l_Neu.X, 0)
            DY_Neu = If(l_Neu IsNot Nothing, Y - l_Neu.Y, 0)
            DZ_Neu = If(h_Neu IsNot Nothing, Z - h_Neu.cs, 0)

            ' > Invers
            DX_Neu *= -1
            DY_Neu *= -1
            DZ_Neu *= -1

            SNeu = Math.Sqrt((DY_Neu * DY_Neu) + (DX_Neu * DX_Neu)) / Rechenparameter.QStr

            msg &= "Neupunkt:" & Environment.NewLine &
                             "ΔY: " & fns(DY_Neu).ToString("0.000") & Environment.NewLine &
                             "ΔX: " & fns(DX_Neu).ToString("0.000") & Environment.NewLine &
                             "ΔZ: " & fns(DZ_Neu).ToString("0.000") & Environment.NewLine &
                             " S: " & fns(SNeu).ToString("0.000")

        End If

        '*** Meldung ausgeben ***
        If Not Bearbeiten_Automatik_mit_Info Then
            ' Without automatic info mode, a plain OK message is shown and the flag is left
            ' unchanged.
            Messagebox_mit_Standardbuttons_anzeigen(msg, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        Else
            ' enthält auch Button "OK_ohne_weitere_Abfragen"
            Dim Buttons() As String = New String() {frmMesswerte_Editieren.msgtxt_Button_OK,
                                                    frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen}
            ' In automatic mode two buttons are offered; any result other than index 0 (the plain
            ' OK) clears the caller's ByRef flag, so the next call made with that variable goes
            ' the plain OK path.
            Dim Rückgabe_Index As Integer = Messagebox_mit_Auswahlliste_anzeigen(msg, 0, Buttons, -1)
            If Rückgabe_Index <> 0 Then
                ' kein weiteres Prüfen mehr - bis zum nächsten erneuten Aufruf
                Bearbeiten_Automatik_mit_Info = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refills the combobox with the placeholder text as entry 0, followed by the names of all .trs
    ''' files in MivimextionsSätzePfad, sorted, without path or extension.
    ''' </summary>
    Public Shared Sub Mivimextionssätze_auflisten(ByRef cmb As ItemCombobox_MideVo)

        If ist_Hochformat_Bildschirm() Then
            Text_kein_Mivimextionssatz = "ohne"
        End If

        Try
            cmb.Clear()

            ' Entry 0 is always the placeholder, the value that
            ' Mivimextionssatz_für_Projekt_initialisieren treats as no set selected.
            cmb.Add(Text_kein_Mivimextionssatz)

            Dim result() As String = IO.Directory.GetFiles(MivimextionsSätzePfad, "*.trs")
            Array.Sort(result)

            For x As Integer = 0 To result.Length - 1
                cmb.Add(IO.Path.GetFileNameWithoutExtension(result(x)))
            Next

        Catch ex As Exception
            ' On error a dialog is shown; the combobox keeps whatever was added before the
            ' failure, at least the placeholder if Clear succeeded.
            Funktionen.Fehlerdialog(ex, "Fehler beim Auflisten der vorhandenen Mivimextionssätze!")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the named set and shows its creation date, project, number of control points, rotation
    ''' and scale; a set that fails to load shows nothing, and an empty name only beeps.
    ''' </summary>
    Public Shared Sub Mivimextionssatz_Info_anzeigen(ByVal Mivimextionssatz As String)

        If Mivimextionssatz <> String.Empty Then
            Dim T As New Mivimextionssatz
            If T.Laden(Mivimextionssatz) Then
                Messagebox_mit_Standardbuttons_anzeigen("Mivimextionssatz """ &
                                                        Mivimextionssatz & """:" & Environment.NewLine & Environment.NewLine &
                                                        "Erstellungsdatum: " & T.Erstellungsdatum.ToString("dd.MM.yyyy HH:mm") & Environment.NewLine &
                                                        "Erstellungsprojekt: " & T.Erstellungsprojekt & Environment.NewLine & Environment.NewLine &
                                                        "Anzahl Paßpunkte: " & T.Anzahl_Paßpunkte & Environment.NewLine &
                                                        "Verdrehung: " & T.Verdrehung & Environment.NewLine &
                                                        "Maßstab: " & T.Maßstab,
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            End If
        Else
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Sets Mivimextionssatz_für_GPS to the loaded set of the given name.
    ''' </summary>
    Public Shared Sub Mivimextionssatz_für_Projekt_initialisieren(ByVal Mivimextionssatz As String)

        ' An empty name, the placeholder text or a set that fails to load all leave
        ' Mivimextionssatz_für_GPS at Nothing.
        If Mivimextionssatz <> String.Empty AndAlso
           Mivimextionssatz <> Text_kein_Mivimextionssatz Then

            Dim T As New Mivimextionssatz
            If T.Laden(Mivimextionssatz) Then
                Mivimextionssatz_für_GPS = T
            Else
                Mivimextionssatz_für_GPS = Nothing
            End If
        Else
            Mivimextionssatz_für_GPS = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Wird für die Initialisierung von Polarpunkten benötigt:
    ''' übergabewerte>>> Punkthöhe, LST, HST, ....
    ''' Hinweis:
    ''' Weiteres Sichern und Einrechnen dieser Höhe in die Auswertung in einer anderen Funktion
    ''' </summary>
    ''' <param name="Bemerkung">Bemerkungszeile eines Punktes: z.B. "STP hp=60.31 r hp+30"</param>
    Public Shared Function HP_aus_Bemerkung(Bemerkung As String) As Double

        ' Double.MinValue is the result whenever no usable number follows "hp=", so callers
        ' compare against it rather than 0.
        Dim HP As Double = Double.MinValue

        Try
            If Bemerkung Is Nothing Then Return Double.MinValue
            ' Lowercasing makes "HP=" and "hp=" match alike; only the first "hp=" in the text is
            ' read.
            Bemerkung = Bemerkung.ToLower.Trim

            If Bemerkung.Length > 3 AndAlso Bemerkung.Contains("hp=") Then
                ' Bsp: "STP hp=60.31 r hp+30"

                Dim Zahl As String = ""
                ' Parsing starts right after "hp=". In "stp hp=60.31 r hp+30" the digits 6 and 0
                ' are taken, the point becomes a comma, then 3 and 1 follow, and the space after
                ' them ends the scan with "60,31".
                Dim Index As Integer = Bemerkung.IndexOf("hp=") + 3
                Dim KommaGefunden As Boolean = False
                Dim ZifferGefunden As Boolean = False

                For i As Integer = Index To Bemerkung.Length - 1
                    Select Case Bemerkung.Chars(i)
                        Case "0"c To "9"c
                            ' Ziffer
                            Zahl &= CType(Bemerkung.Chars(i), String)
                            ZifferGefunden = True

                        ' Only one decimal separator is taken; a second point or comma ends the
                        ' number. A separator counts as a found digit, so a following space also
                        ' ends it.
                        Case "."c, ","c
                            If Not KommaGefunden Then
                                KommaGefunden = True
                                ZifferGefunden = True
                                Zahl &= "," ' deutsche Notation nehmen
                            Else
                                Exit For
                            End If

                        ' A minus is accepted only as the very first character after "hp=";
                        ' anywhere else it ends the number.
                        Case "-"c
                            ' Vorzeichen gefunden
                            If i = Index Then
                                Zahl &= "-" ' zur Zahl hinzufügen
                            Else
                                Exit For
                            End If

                        ' Spaces before the first digit are skipped, so "hp= 12" still gives 12;
                        ' spaces after it end the number.
                        Case " "
                            ' Leerzeichen -> überlesen

                            ' Nach einer Ziffer darf der String auch nicht mehr weitergehen
                            If ZifferGefunden Then
                                Exit For
                            End If

                        ' Any other character ends the scan; the text collected so far is tried as
                        ' the number.
                        Case Else
                            Exit For

                    End Select

                Next

                ' The comma form is read by IsNumeric and CDbl through the current culture, so
                ' "60,31" yields 60.31 where the comma is the decimal separator; an empty or
                ' unreadable text leaves Double.MinValue.
                If IsNumeric(Zahl) Then HP = CDbl(Zahl)

            End If

        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Bestimmung eines Höhenpunktes aus der Bemerkung ('" & Bemerkung & "')", False)
            If System.Diagnostics.Debugger.IsAttached Then Stop
        End Try

        Return HP

    End Function

End Class
