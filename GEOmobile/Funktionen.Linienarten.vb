' Turns text codes from the program's INI settings and a line-type file into drawing colours and
' GDI+ pens, and exposes one INI choice as an enum. Farbe_zu_DES builds two parallel lookup lists
' on its first call and caches each answer per code. Linienart_für_Grafik_ermittle_PEN loads the
' start-code mapping, a lower-cased copy of the line types from Lese_G8L_Linienarten and the INI
' default line type on its first call. It then resolves a name in stages, caches each resulting
' pen under the requested name and hands out clones. Pen_anhand_Linienart_G8L turns one parsed
' line-type entry into a pen.
Option Infer On

Imports System.Drawing
Imports GEO_mobile.Funktionen_Auswahlhilfe

Imports System.Xml

Imports Renvaren.Controls.AdvancedList
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Tachymeter
Imports GEOI_Math
Imports NorbeTia.Formeln

Imports Renvaren.OutlookControls
Imports System.IO
Imports System.Runtime.CompilerServices

Partial Public NotInheritable Class Funktionen

    ''' <summary>
    ''' für jede Liniendefinition (Startcode, Farbe, Linienart) wird ein Eintrag gespeichert
    ''' </summary>
    Private Shared _Linienstartcode_Linienart_Zuordnung As List(Of GEOINT_INI.cLinienstartcode_Linienart_Zuordnung)


    ''' <summary>
    ''' Filled once, in the order DES_Farbe1 to DES_Farbe5, so index i here is the colour for the
    ''' code set at index i of _mögliche_DESs_je_Farbe.
    ''' </summary>
    Private Shared _mögliche_Farben_DES As List(Of Color)
    ''' <summary>
    ''' One set of codes per colour, parallel to _mögliche_Farben_DES; a code listed under several
    ''' colours gets the first one.
    ''' </summary>
    Private Shared _mögliche_DESs_je_Farbe As List(Of HashSet(Of String))


    ''' <summary>
    ''' Returns Color.Transparent for a null or empty code, for a code in none of the five sets, and
    ''' when an exception occurs during setup or lookup. Each resolved code, including a Transparent
    ''' result, is stored in _Farbe_zu_DES so later calls skip the set search.
    ''' </summary>
    Public Shared Function Farbe_zu_DES(ByVal DES As String) As Color
        Dim _Farbe As Color = Color.Transparent
        If Not String.IsNullOrEmpty(DES) Then
            Try

                ' The null check makes the INI reads and the range expansion run only on the first
                ' call with a non-empty code.
                If _mögliche_Farben_DES Is Nothing Then
                    _mögliche_Farben_DES = New List(Of Color)
                    _mögliche_Farben_DES.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.DES_Farbe1))
                    _mögliche_Farben_DES.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.DES_Farbe2))
                    _mögliche_Farben_DES.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.DES_Farbe3))
                    _mögliche_Farben_DES.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.DES_Farbe4))
                    _mögliche_Farben_DES.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.DES_Farbe5))

                    ' Liste alle gültigen DES's
                    Dim mögliche_DES_Liste = XML_Liste_zu_Typ(Funktionen_Auswahlhilfe.Typ.Herkunft)
                    ' Collects the codes of every Herkunft entry; ranges below are expanded
                    ' against this list.
                    Dim einzigartige_DES As New List(Of String)
                    For i = 0 To mögliche_DES_Liste.Count - 1
                        einzigartige_DES.Add(mögliche_DES_Liste(i).Kennung)
                    Next i

                    _mögliche_DESs_je_Farbe = New List(Of HashSet(Of String))
                    Dim INI_Wert As String = ""
                    ' The loop counter picks the INI key, so the sets are added in colour order 1
                    ' to 5 and stay aligned with the colour list.
                    For i = 1 To 5
                        Select Case i
                            Case 1
                                INI_Wert = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.DES_Farbe1_Werte)
                            Case 2
                                INI_Wert = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.DES_Farbe2_Werte)
                            Case 3
                                INI_Wert = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.DES_Farbe3_Werte)
                            Case 4
                                INI_Wert = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.DES_Farbe4_Werte)
                            Case 5
                                INI_Wert = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.DES_Farbe5_Werte)
                        End Select

                        Dim _Kennungen As New HashSet(Of String)
                        ' The INI value is a comma-separated list of single codes and ranges. For
                        ' example, "10-20, 35" gives the range "10"–"20" and the single code "35".
                        Dim _SplitStr() As String = INI_Wert.Split(","c)
                        For Each s As String In _SplitStr
                            s = s.Trim()

                            If s <> "" Then
                                ' A range is only recognised when the hyphen is neither the first
                                ' nor the last character. "-5" or "5-" therefore fall through and
                                ' are stored literally as single codes.
                                If s.Length > 1 AndAlso s.IndexOf("-") > 0 AndAlso s.IndexOf("-") < s.Length - 1 Then
                                    Dim von As String = s.Substring(0, s.IndexOf("-"))
                                    Dim bis As String = s.Substring(s.IndexOf("-") + 1)
                                    ' The range bounds are passed to Nummernliste_anhand_Bereich
                                    ' together with the collected codes. The set then receives
                                    ' whatever that helper returns for the range.
                                    For Each einzelneKennung In Nummernliste_anhand_Bereich(von, bis, False, einzigartige_DES, True)
                                        _Kennungen.Add(einzelneKennung)
                                    Next
                                Else
                                    DES = DES.Replace("-", "")
                                    _Kennungen.Add(s)
                                End If
                            End If
                        Next

                        _mögliche_DESs_je_Farbe.Add(_Kennungen)
                    Next

                    ' The helper list is only needed while the sets are built, so it is emptied
                    ' and its capacity released.
                    einzigartige_DES.Clear()
                    einzigartige_DES.TrimExcess()
                End If

                If Not _Farbe_zu_DES.TryGetValue(DES, _Farbe) Then

                    ' Searches the sets in colour order and stops at the first hit. A code in no
                    ' set leaves _Farbe at Transparent, and Transparent is cached for it.
                    For i = 0 To _mögliche_DESs_je_Farbe.Count - 1
                        If _mögliche_DESs_je_Farbe(i).Contains(DES) Then
                            _Farbe = _mögliche_Farben_DES(i)
                            Exit For
                        End If
                    Next

                    _Farbe_zu_DES.Add(DES, _Farbe)
                End If

            Catch ex As Exception
                ' Errors are swallowed; with a debugger attached, execution stops here. The caller
                ' still gets the colour held so far.
                If Debugger.IsAttached Then Debugger.Break()
            End Try
        End If
        Return _Farbe
    End Function


#Region "Linienarten"


    ''' <summary>
    ''' Keeps the names in their original case, unlike the lower-cased list used for pen lookup. An
    ''' empty result counts as not loaded, so a missing or empty file is read again on every access.
    ''' </summary>
    Public Shared ReadOnly Property Linienarten_G8L As List(Of Linienart_G8L)
        Get
            If _Linienarten_G8L_CaseSensitive Is Nothing OrElse _Linienarten_G8L_CaseSensitive.Count = 0 Then
                _Linienarten_G8L_CaseSensitive = Lese_G8L_Linienarten(False)
            End If

            Return _Linienarten_G8L_CaseSensitive
        End Get
    End Property


    ''' <summary>
    ''' ermittelt die Linienart für die Grafik (welcher Stift wird verwendet)
    '''
    ''' Linienart ist gefüllt                  : verwende Linienart
    '''
    ''' Linienart leer, Linienstartcode gefüllt: Suche Linienart anhand Startcode
    '''
    ''' </summary>
    ''' <param name="Linienstartcode"></param>
    ''' <param name="Linienart">
    ''' vorgegebene Linienart (Leer oder der Suchwert)
    ''' ermittelte Linienart (wird, wenn gefunden, hier zurückgegeben)
    ''' </param>
    ''' <param name="LinienArt_erkannt">
    ''' True  - die Linienart wurde erkannt
    ''' </param>
    ''' <returns>der verwendete Stift</returns>
    Public Shared Function Linienart_für_Grafik_ermittle_PEN(Optional ByVal Linienstartcode As String = "",
                                        Optional ByRef Linienart As String = "", Optional ByRef LinienArt_erkannt As Boolean = True) As Pen
        ' The first call also fills the lower-cased line-type list and the lower-cased INI default
        ' name. Both depend on this check and are not reloaded later.
        If _Linienstartcode_Linienart_Zuordnung Is Nothing Then
            _Linienstartcode_Linienart_Zuordnung = GEOINT_INI.Linienstartcode_Linienart_Zuordnung

            _Linienarten_G8L_ToLower = Lese_G8L_Linienarten(True)
            _Linienart_Standard_laut_INI = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Linienarten_ZeichenArt_G8L_Standard).Trim.ToLower
        End If

        ' The start code is only used when no line type was given. The first mapping entry with an
        ' equal start code wins, and its type is written back to the ByRef argument.
        If Linienart = String.Empty AndAlso Linienstartcode <> String.Empty Then
            For i = 0 To _Linienstartcode_Linienart_Zuordnung.Count - 1
                If _Linienstartcode_Linienart_Zuordnung(i).Startcode = Linienstartcode Then
                    Linienart = _Linienstartcode_Linienart_Zuordnung(i).Art
                    Exit For
                End If
            Next
        End If

        Dim _Pen As Pen = Nothing

        ' Every earlier result is cached under its name, including fallback pens.
        ' LinienArt_erkannt comes from _bekannte_Linienarten, which only receives names resolved
        ' from the file or from an RGB pattern, so a cached fallback still reports False.
        If _Linienart_Pen.TryGetValue(Linienart, _Pen) Then
            LinienArt_erkannt = _bekannte_Linienarten.Contains(Linienart)

            ' A clone is returned so the caller can change or dispose the pen without touching the
            ' cached instance.
            Return _Pen.Clone
        End If


        ' An empty name skips all matching and goes straight to the default pen below.
        If Linienart = String.Empty Then
        ElseIf Linienart = "punktwahl" Then
            LinienArt_erkannt = False
            Return New Pen(Color.OrangeRed, 1)
        Else
            Dim tmp_Linienart_von_G8L As Integer = -1

            ' Entries in this list have lower-cased names, so only a lower-case Linienart can
            ' match exactly here.
            For i = 0 To _Linienarten_G8L_ToLower.Count - 1
                If _Linienarten_G8L_ToLower(i).Name = Linienart Then
                    tmp_Linienart_von_G8L = i
                    Exit For
                End If
            Next

            ' Wir normalisieren den Namen, wenn wir ihn nicht finden - bspw.  "DEM.Rasterlinien" => "Rasterlinien" 
            If Linienart.Contains(".") Then
                ' For "dem.rasterlinien" the split yields "dem" and "rasterlinien". The first
                ' entry whose trimmed, lower-cased Ebene equals "dem" is then chosen. This step
                ' runs whenever the name contains a dot, and it replaces any index from the
                ' exact-name search.
                Dim Str_Split = Linienart.Split(CChar("."))

                If Str_Split.Length = 2 AndAlso Str_Split(0).Trim <> String.Empty Then
                    For i = 0 To _Linienarten_G8L_ToLower.Count - 1
                        If _Linienarten_G8L_ToLower(i).Ebene.Trim.ToLower = Str_Split(0) Then
                            tmp_Linienart_von_G8L = i
                            Exit For
                        End If
                    Next
                End If

                If tmp_Linienart_von_G8L = -1 Then
                    ' analog: "standard.polygon"
                    For i = 0 To _Linienarten_G8L_ToLower.Count - 1
                        ' Used when no layer matched, e.g. "standard.polygon" matches the first
                        ' entry whose name is a suffix such as "polygon". This is a plain suffix
                        ' test, so the list order decides between candidates.
                        If Linienart.EndsWith(_Linienarten_G8L_ToLower(i).Name) Then
                            tmp_Linienart_von_G8L = i
                            Exit For
                        End If
                    Next

                End If
            End If


            If tmp_Linienart_von_G8L > -1 Then
                _Pen = Pen_anhand_Linienart_G8L(_Linienarten_G8L_ToLower(tmp_Linienart_von_G8L))
                LinienArt_erkannt = True
                ' wenn sie bisher nicht bekannt war, muss sie im Projekt erstmalig gespeichert werden
                _bekannte_Linienarten.Add(Linienart)
                _Linienart_Pen.Add(Linienart, _Pen)
                Return _Pen.Clone
            End If


            ' Accepts "R;G;B[;DashStyle[;Width]]", e.g. "255;0;0;1;2.5" gives a red pen with
            ' DashStyle 1 (Dash) and width 2.5. With fewer than three parts, or a component that
            ' is not numeric or above 255, the name falls through to the default pen.
            If Linienart.Contains(";") Then

                Dim _Pattern = Linienart.Split(CChar(";"))
                If _Pattern.Length >= 3 AndAlso IsNumeric(_Pattern(0)) AndAlso IsNumeric(_Pattern(1)) AndAlso IsNumeric(_Pattern(2)) AndAlso
                    CInt(_Pattern(0)) <= 255 AndAlso CInt(_Pattern(1)) <= 255 AndAlso CInt(_Pattern(2)) <= 255 Then
                    Dim _Color = Color.FromArgb(CInt(_Pattern(0).Trim), CInt(_Pattern(1).Trim), CInt(_Pattern(2).Trim))
                    Dim _Dashstyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
                    Dim _Breite As Single = 1

                    ' The fourth part is cast straight to the DashStyle enum: 0 is Solid, 1 Dash,
                    ' 2 Dot, 3 DashDot, 4 DashDotDot, 5 Custom.
                    If _Pattern.Length >= 4 AndAlso IsNumeric(_Pattern(3)) Then _Dashstyle = CInt(_Pattern(3))
                    ' Dots are replaced by commas before CSng, so a decimal point is read as
                    ' intended under a culture that uses the comma as decimal separator.
                    If _Pattern.Length >= 5 AndAlso IsNumeric(_Pattern(4)) Then _Breite = CSng(_Pattern(4).Replace(".", ","))

                    Dim _newPen = New Pen(_Color, _Breite)
                    _newPen.DashStyle = _Dashstyle

                    _bekannte_Linienarten.Add(Linienart)
                    _Linienart_Pen.Add(Linienart, _newPen)
                    Return _newPen.Clone
                End If
            End If

        End If


        ' Reached for an empty name and for any name not found by the steps above. The result is
        ' cached under that name but is not marked as recognised.
        LinienArt_erkannt = False

        Dim _StdPenGefunden As Boolean = False
        ' Uses the G8L entry named by the INI default when it exists. Otherwise, or when the INI
        ' value is empty, the pen falls back to solid blue with width 1.
        If _Linienart_Standard_laut_INI <> String.Empty Then
            For i = 0 To _Linienarten_G8L_ToLower.Count - 1
                If _Linienarten_G8L_ToLower(i).Name = _Linienart_Standard_laut_INI Then
                    _Pen = Pen_anhand_Linienart_G8L(_Linienarten_G8L_ToLower(i))
                    _StdPenGefunden = True
                    Exit For
                End If
            Next
        End If
        If Not _StdPenGefunden Then
            _Pen = New Pen(Color.Blue, 1)
            _Pen.DashStyle = Drawing2D.DashStyle.Solid
        End If

        _Linienart_Pen.Add(Linienart, _Pen)
        Return _Pen.Clone
    End Function


    ''' <summary>
    ''' Colour and width are always taken from the entry. The remaining pen settings are applied
    ''' only when DashStyle is "1" to "5"; any other text, including empty, gives a plain solid pen.
    ''' </summary>
    Private Shared Function Pen_anhand_Linienart_G8L(ByVal Linienart As Linienart_G8L) As Pen
        Dim _Pen As New Pen(Linienart.Farbe, Linienart.Breite)
        Select Case Linienart.DashStyle
            Case "1", "2", "3", "4", "5"
                With Linienart
                    _Pen.DashStyle = CType(.DashStyle, System.Drawing.Drawing2D.DashStyle)
                    _Pen.Alignment = CType(.Alignment, System.Drawing.Drawing2D.PenAlignment)

                    ' Empty or missing arrays are skipped so the pen keeps its own defaults for
                    ' these properties.
                    If .CompoundArray IsNot Nothing AndAlso .CompoundArray.Length > 0 Then _Pen.CompoundArray = .CompoundArray

                    _Pen.DashOffset = .DashOffset
                    If .DashPattern IsNot Nothing AndAlso .DashPattern.Length > 0 Then _Pen.DashPattern = .DashPattern

                    _Pen.EndCap = CType(.EndCap, System.Drawing.Drawing2D.LineCap)
                    _Pen.DashCap = CType(.DashCap, System.Drawing.Drawing2D.DashCap)
                    _Pen.LineJoin = CType(.LineJoin, System.Drawing.Drawing2D.LineJoin)
                    _Pen.MiterLimit = .MiterLimit
                    _Pen.StartCap = CType(.StartCap, System.Drawing.Drawing2D.LineCap)
                End With

            Case Else
                _Pen.DashStyle = Drawing2D.DashStyle.Solid
        End Select

        Return _Pen
    End Function

    ''' <summary>
    ''' lese die G8L_Linienarten
    ''' </summary>
    ''' <param name="NameToLower">True - der Linienartenname wird immer klein geschrieben</param>
    ''' <returns></returns>
    Public Shared Function Lese_G8L_Linienarten(Optional ByVal NameToLower As Boolean = True) As List(Of Linienart_G8L)
        ' Returns an empty list when the file is missing or its last top-level node is not
        ' "linienarten". After a failure it returns the entries read before the error.
        Dim _Linienarten_new = New List(Of Linienart_G8L)

        Try
            ' Methode um die INIs zu laden ==> Initialisierung
            Dim _LinienartenPfad = System.IO.Path.Combine(ParameterPfad, "Linienarten.G8L")
            ' When a debugger is attached, a Linienarten_Debug.G8L next to the normal file is read
            ' instead, if it exists.
            If Debugger.IsAttached Then
                Dim _LinienartenPfad_debug = System.IO.Path.Combine(ParameterPfad, "Linienarten_Debug.G8L")
                If System.IO.File.Exists(_LinienartenPfad_debug) Then _LinienartenPfad = _LinienartenPfad_debug
            End If
            If System.IO.File.Exists(_LinienartenPfad) Then
                Dim _LinienartenXML As New Xml.XmlDocument
                _LinienartenXML.Load(_LinienartenPfad)

                If _LinienartenXML.LastChild IsNot Nothing AndAlso _LinienartenXML.LastChild.Name.ToLower.Trim = "linienarten" Then
                    With _LinienartenXML.LastChild
                        ' alle Kinder durchlaufen
                        For Each Element As XmlNode In .ChildNodes
                            ' Only child elements named "linienart" (any case, surrounding spaces
                            ' ignored) become entries. Each attribute is matched
                            ' case-insensitively, and unknown attributes are ignored.
                            If Element.Name.Trim.ToLower = "linienart" Then
                                Dim _Neu As New Linienart_G8L
                                ' alle Attribute des Kindes durchlaufen
                                For Each Attribut As Xml.XmlAttribute In Element.Attributes
                                    Select Case Attribut.Name.ToLower.Trim
                                        Case "name"
                                            If NameToLower Then
                                                _Neu.Name = Attribut.Value.Trim.ToLower
                                            Else
                                                _Neu.Name = Attribut.Value.Trim
                                            End If

                                        Case "width"
                                            Try
                                                ' An unreadable width falls back to 1 instead of
                                                ' aborting the whole file.
                                                _Neu.Breite = CInt(Attribut.Value)
                                            Catch ex As Exception
                                                _Neu.Breite = 1
                                            End Try
                                        Case "dashstyle"
                                            _Neu.DashStyle = Attribut.Value
                                        Case "color"
                                            Try
                                                ' The colour attribute is read as one packed ARGB
                                                ' integer. An unreadable value gives blue.
                                                _Neu.Farbe = Color.FromArgb(CInt(Attribut.Value))
                                            Catch ex As Exception
                                                _Neu.Farbe = Color.Blue
                                            End Try
                                        Case "ebene"
                                            _Neu.Ebene = Attribut.Value
                                        Case "norbetia" ' bool
                                            ' Unlike width and color, a bad value in this or any
                                            ' following numeric attribute raises an exception.
                                            ' That ends the read at the outer Catch, so later
                                            ' elements are lost.
                                            _Neu.NorbeTia_sichtbar = CBool(Attribut.Value)
                                        Case "startcap"
                                            _Neu.StartCap = CInt(Attribut.Value)
                                        Case "miterlimit" 'single
                                            _Neu.MiterLimit = CSng(Attribut.Value)
                                        Case "linejoin"
                                            _Neu.LineJoin = CInt(Attribut.Value)
                                        Case "endcap"
                                            _Neu.EndCap = CInt(Attribut.Value)
                                        Case "dashcap"
                                            _Neu.DashCap = CInt(Attribut.Value)
                                        Case "dashoffset"
                                            _Neu.DashOffset = CSng(Attribut.Value)
                                        Case "alignment"
                                            _Neu.Alignment = CInt(Attribut.Value)
                                        Case "compoundarray" ' Single()
                                            _Neu.CompoundArray = NorbeTia.Basis.Funktionen.XML_LeseSingleArray(Attribut.Value)
                                        Case "dashpattern" ' Single()
                                            _Neu.DashPattern = NorbeTia.Basis.Funktionen.XML_LeseSingleArray(Attribut.Value)

                                    End Select
                                Next

                                ' Entries without a name cannot be looked up and are dropped.
                                If _Neu.Name.Trim <> "" Then
                                    _Linienarten_new.Add(_Neu)
                                End If
                            End If
                        Next
                    End With

                End If
            End If

        Catch ex As Exception
            ' Shows the error to the user instead of passing it on, so callers always receive a
            ' list.
            Fehlerdialog(ex,
                         "Fehler beim Einlesen der Linienarten (G8L - Datei)!")
        End Try

        Return _Linienarten_new

    End Function
#End Region

    ''' <summary>
    ''' The INI value is read only while the cached text is empty, so an empty setting is read again
    ''' on every access. "1" to "4" select the four combinations, and any other value, including
    ''' empty, gives Koordinaten.
    ''' </summary>
    Public Shared ReadOnly Property PNR_Eingabefeld_PunktInfo_Typ_interpretiert As ePNR_Eingabefeld_PunktInfo_Typ
        Get
            If _PNR_Eingabefeld_PunktInfo_Typ = "" Then
                _PNR_Eingabefeld_PunktInfo_Typ = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.PNR_Eingabefeld_Infotyp)
            End If
            Dim _PunktInfo_Typ_interpretiert As ePNR_Eingabefeld_PunktInfo_Typ
            Select Case _PNR_Eingabefeld_PunktInfo_Typ
                Case "1"
                    _PunktInfo_Typ_interpretiert = ePNR_Eingabefeld_PunktInfo_Typ.GST_OA
                Case "2"
                    _PunktInfo_Typ_interpretiert = ePNR_Eingabefeld_PunktInfo_Typ.DES_OA
                Case "3"
                    _PunktInfo_Typ_interpretiert = ePNR_Eingabefeld_PunktInfo_Typ.ABM_OA
                Case "4"
                    _PunktInfo_Typ_interpretiert = ePNR_Eingabefeld_PunktInfo_Typ.ABM_GST
                Case Else
                    _PunktInfo_Typ_interpretiert = ePNR_Eingabefeld_PunktInfo_Typ.Koordinaten
            End Select
            Return _PunktInfo_Typ_interpretiert
        End Get

    End Property


End Class
