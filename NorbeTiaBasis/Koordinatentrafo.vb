''' <summary>
''' Converts WGS84 coordinates between geographic degrees and UTM, and chooses zone 32 or 33 from a
''' longitude, an easting prefix or shared settings. getKoordinate takes radians, picks a zone,
''' projects through TransformGEOgrafToUTM and prefixes the easting with the zone.
''' TransformUTMToGEOgraf reverses this in place and can read the zone back from that prefix.
''' UTMUmrechner, set to WGS84, does the numeric work. UTMZone_Vorgabe, Bundesland and
''' erzwungene_Streifenkennung_ggf_berücksichtigen are shared state that can force the zone for all
''' later calls.
''' </summary>
Public NotInheritable Class Koordinatentrafo

    ''' <summary>
    ''' The zone comes from the digit count of the rounded easting: 32500000 gives 32 from its first
    ''' two digits, 2500000 gives 32 by putting 3 before its first digit, and any other length gives
    ''' 0.
    ''' </summary>
    Public Shared Function UTMZoneErmittelnAusRW(ByVal RW As Double) As Integer
        Dim r As Integer
        Dim stRW As String = Convert.ToInt64(RW).ToString()
        If (stRW.Length = 8) Then
            r = CInt(stRW.Substring(0, 2))
        ElseIf (stRW.Length = 7) Then
            r = CInt("3" & CInt(stRW.Substring(0, 1)))
        Else
            r = 0
        End If
        Return r
    End Function

#Region " Koordinate "
    ' Diese Klasse ist dazu gedacht, homogen eine Koordinate zu repräsentieren.
    Public Class Koordinate
        Public Property X As Double
        Public Property Y As Double
        ' Der Übersichtlichkeit halber wird hier H in der Parameterliste aufgenommen, auch wenn Koordinate meistens eine 2D-Repräsentation einschließt.
        Public Property H As Double
    End Class

    Public Enum GeodeticDatumKindT
        GD_WGS84 = 0
        GD_Local = 1
        GD_Local2 = 2
    End Enum

    Public Enum eUTMZone
        automatisch = 0
        fest_32 = 32
        fest_33 = 33
    End Enum

    Public Enum CoordSystemKindT
        CS_Undefined = 0
        CS_Cartesian = 1
        CS_Ellipsoidal = 2
        CS_Grid = 3
        CS_Vertical = 4
    End Enum

    ''' <summary>
    ''' Only WGS84 ellipsoidal input is handled, with Ord1 as latitude and Ord2 as longitude in
    ''' radians and Ord3 as height; every other combination returns Nothing.
    ''' </summary>
    Public Shared Function getKoordinate(ByVal DatumKind As GeodeticDatumKindT, ByVal SystemKind As CoordSystemKindT, ByVal Ord1 As Double, ByVal Ord2 As Double, ByVal Ord3 As Double) As Koordinate
        Select Case DatumKind
            Case GeodeticDatumKindT.GD_WGS84
                Select Case SystemKind
                    Case CoordSystemKindT.CS_Ellipsoidal
                        Dim Koordinate2 As New Koordinate
                        Dim lat As Double = (Ord1 * (180 / Math.PI))
                        Dim lon As Double = (Ord2 * (180 / Math.PI))
                        Koordinate2.H = Ord3

                        ' UTM-Zone bestimmen
                        Dim UTMZone As Integer = UTMZoneErmittelnAusBreite(lon)
                        ' A longitude outside 5 to 18 degrees gives zone 0, so the zone falls back
                        ' to 32 up to 12 degrees and 33 above that.
                        If (UTMZone = 0) Then
                            UTMZone = If(lon <= 12, 32, 33)
                        End If

                        ' UTM-Koordinate bestimmen. Hierzu muss aber die Koordinate als "ellipsoidale" Koordinate aufgefasst werden.
                        Dim Koordinate1 As New Koordinatentrafo.Koordinate With {.Y = lat, .X = lon}
                        TransformGEOgrafToUTM(UTMZone, Koordinate1)
                        ' TransformGEOgrafToUTM leaves the easting in Y, so the zone is prefixed
                        ' here: zone 32 with easting 500000 gives 32500000, the form that
                        ' TransformUTMToGEOgraf reads back. X holds the northing.
                        Koordinate2.Y = (Koordinate1.Y + (UTMZone * 1000000))
                        Koordinate2.X = Koordinate1.X
                        Return Koordinate2
                End Select
        End Select
        Return Nothing
    End Function
#End Region

#Region " Grenzen "
    ' Dies ist ein vereinfachtes Modell um zu beurteilen, welche UTM-Zone zu verwenden ist, beim normalen Abgriff bei WGS84
    '  Für Werte über 5 bis 12 gilt UTM-Zone 32
    '  Für Werte über 12 bis 18 gilt UTM-Zone 33
    Public Shared Function UTMZoneErmittelnAusBreite(ByVal Breite As Double) As Integer
        Dim n As Integer
        If (Breite > 5) AndAlso (Breite <= 12) Then
            n = 32
        End If
        If (Breite > 12) AndAlso (Breite <= 18) Then
            n = 33
        End If
        ' A forced zone only replaces a longitude-derived zone; outside 5 to 18 degrees 0 is
        ' returned even when a zone is forced.
        If (n > 0) Then
            Dim m As Integer = erzwungene_Streifenkennung
            If (m > 0) Then
                Return m
            End If
        End If
        Return n

    End Function

    Public Shared Sub TransformGEOgrafToUTM(ByVal UTMZone As Integer, ByVal ParamArray Koordinaten() As Koordinate)
        Dim Zielknoordsys As New UTMUmrechner
        Dim utmX As Double
        Dim utmY As Double
        Dim lat As Double
        Dim lon As Double
        For Each Ki As Koordinate In Koordinaten
            lat = Ki.Y
            lon = Ki.X
            ' With UTMZone 0, the first coordinate's longitude fixes the zone, and that zone is
            ' reused for all later coordinates in the same call.
            If (UTMZone = 0) Then
                If (lon <= 12) Then
                    UTMZone = 32
                Else
                    UTMZone = 33
                End If
            End If
            Zielknoordsys.WGS84()
            ' lat and lon are in degrees. The easting goes to Y and the northing to X, so the
            ' fields no longer mean what they meant on input.
            Zielknoordsys.LatLonToUTMXY(lat, lon, UTMZone, utmX, utmY)
            Ki.Y = utmX
            Ki.X = utmY
        Next
    End Sub

    Public Shared Sub TransformUTMToGEOgraf(ByVal UTMZone As Integer, ByVal ParamArray Koordinaten() As Koordinate)
        For Each Ki As Koordinate In Koordinaten
            Dim Zielknoordsys As New UTMUmrechner
            Zielknoordsys.WGS84()
            Dim lat As Double
            Dim lon As Double
            If (UTMZone = 0) Then
                ' Without a zone, Y must carry the zone prefix; a value below 32000000 zeroes this
                ' coordinate and ends the whole call.
                If (Ki.Y < 32000000) Then
                    Ki.Y = 0
                    Ki.X = 0
                    Exit Sub
                End If
                ' Reads the first two digits of the prefixed easting, so 33412000 gives zone 33;
                ' UTMXYToLatLon then strips the prefix with Mod 1000000.
                UTMZone = CInt(Val(Ki.Y.ToString.Substring(0, 2)))

            End If
            Zielknoordsys.UTMXYToLatLon(Ki.Y, Ki.X, UTMZone, False, lat, lon)

            ' UMRECHNUNG VON RAD IN DEGREE
            lat = lat * (180 / Math.PI)
            lon = lon * (180 / Math.PI)

            Ki.Y = lat
            Ki.X = lon
        Next

    End Sub

#End Region

#Region " Eigenschaften "

    Private Shared Property _Bundesland As Bundesland.eBundesland = NorbeTia.Basis.Bundesland.eBundesland.unbekannt

    Public Shared Property Bundesland As Bundesland.eBundesland
        Get
            Return _Bundesland
        End Get
        Set(ByVal value As Bundesland.eBundesland)
            _Bundesland = value
        End Set
    End Property

    Public Shared Property UTMZone_Vorgabe As eUTMZone = eUTMZone.automatisch

    ''' <summary>
    ''' A zone fixed in UTMZone_Vorgabe takes precedence, otherwise Bundesland decides, and 0 means
    ''' no override; clearing erzwungene_Streifenkennung_ggf_berücksichtigen turns both off.
    ''' </summary>
    Private Shared ReadOnly Property erzwungene_Streifenkennung As Integer
        Get
            If (erzwungene_Streifenkennung_ggf_berücksichtigen) Then
                Select Case UTMZone_Vorgabe
                    Case eUTMZone.fest_32
                        Return 32
                    Case eUTMZone.fest_33
                        Return 33
                End Select
                Select Case Bundesland
                    Case NorbeTia.Basis.Bundesland.eBundesland.Brandenburg,
                        NorbeTia.Basis.Bundesland.eBundesland.Mecklenburg_Vorpommern,
                        NorbeTia.Basis.Bundesland.eBundesland.Sachsen
                        Return 33
                    Case NorbeTia.Basis.Bundesland.eBundesland.Nordrhein_Westfalen,
                        NorbeTia.Basis.Bundesland.eBundesland.Thüringen
                        Return 32
                End Select
            End If
            Return 0
        End Get
    End Property

    Public Shared Property erzwungene_Streifenkennung_ggf_berücksichtigen As Boolean = True

#End Region
End Class
