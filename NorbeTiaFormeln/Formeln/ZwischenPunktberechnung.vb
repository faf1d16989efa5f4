Namespace Formeln
''' <summary>
''' Points on the arc from BA to BE about the centre BM. The arc runs clockwise (rechtsläufig) from
''' BA to BE; with Linksdrehung_zulassen the shorter way is taken, also counter-clockwise. Init
''' works out radii, arc length and count, Berechnen the points; heights run linearly from BA to BE.
''' </summary>
Public NotInheritable Class ZwischenPunktberechnung

    ''' <summary>What is given: the count (Bogenlänge then is the length between two points) or that length.</summary>
    Public Enum Typen As Byte
        ''' <summary>Zwischenpunktanzahl is given; Bogenlänge becomes the arc divided into Anzahl + 1 equal parts.</summary>
        Bogenlänge_und_Zwischenpunktanzahl_ist_egal = 0
        ''' <summary>Bogenlänge is the length between two points; the count follows from it.</summary>
        Zwischenpunktlänge = 1
        ''' <summary>Zwischenpunktanzahl points dividing the arc equally.</summary>
        Bogen = 2
        ''' <summary>Zwischenpunktanzahl points one after the other from BA to BE.</summary>
        aufeinanderfolgendeOrtho = 3
    End Enum

    ''' <summary>Coordinate order of the points (Y = Ost before X).</summary>
    Public Enum Arten As Byte
        Ost = 0
    End Enum

    Public Enum StatusCodes As Byte
        OK = 0
        Radientoleranz_überschritten = 1
    End Enum

    ''' <summary>Largest difference between the radii to BA and to BE, in metres.</summary>
    Public Const Radientoleranz As Double = 0.01

    Public BA As Ortho
    Public BM As Ortho
    Public BE As Ortho
    Public Typ As Typen
    Public Art As Arten
    Public Linksdrehung_zulassen As Boolean
    ''' <summary>Radius in metres; 0 takes the mean of the radii to BA and BE.</summary>
    Public Radius As Double
    Public Zwischenpunktanzahl As Integer
    Public Bogenlänge As Double
    Public RadiusGerechnetBA As Double
    Public RadiusgerechnetBE As Double
    Public Status As StatusCodes
    Public Zwischenpunkte() As Ortho = New Ortho() {}

    Private _Richtung_BA As Double
    Private _Mittelpunktswinkel As Double
    Private _Radius_Koo As Double

    Public Sub Init()
        RadiusGerechnetBA = BM.Delta(BA).StreckeOert
        RadiusgerechnetBE = BM.Delta(BE).StreckeOert
        Status = If(Math.Abs(RadiusGerechnetBA - RadiusgerechnetBE) > Radientoleranz, StatusCodes.Radientoleranz_überschritten, StatusCodes.OK)

        Dim Radius_metrisch As Double = If(Radius > 0, Radius, (RadiusGerechnetBA + RadiusgerechnetBE) / 2)
        _Radius_Koo = Radius_metrisch * Rechenparameter.QStr
        _Richtung_BA = BM.Delta(BA).Richtung
        _Mittelpunktswinkel = Helfer.WinkelOk(BM.Delta(BE).Richtung - _Richtung_BA)
        If Linksdrehung_zulassen AndAlso _Mittelpunktswinkel > Math.PI Then _Mittelpunktswinkel -= Helfer.ZweiPI

        Dim Gesamtlänge As Double = Radius_metrisch * Math.Abs(_Mittelpunktswinkel)
        If Typ = Typen.Zwischenpunktlänge Then
            Zwischenpunktanzahl = If(Bogenlänge > 0, CInt(Math.Ceiling(Gesamtlänge / Bogenlänge - 0.000001)) - 1, 0)
            If Zwischenpunktanzahl < 0 Then Zwischenpunktanzahl = 0
        Else
            If Zwischenpunktanzahl < 0 Then Zwischenpunktanzahl = 0
            Bogenlänge = Gesamtlänge / (Zwischenpunktanzahl + 1)
        End If
    End Sub

    Public Sub Berechnen()
        ReDim Zwischenpunkte(Zwischenpunktanzahl - 1)
        Dim Gesamtlänge As Double = _Radius_Koo / Rechenparameter.QStr * Math.Abs(_Mittelpunktswinkel)
        For i As Integer = 1 To Zwischenpunktanzahl
            Dim Anteil As Double
            If Typ = Typen.Zwischenpunktlänge Then
                Anteil = If(Gesamtlänge = 0, 0, i * Bogenlänge / Gesamtlänge)
            Else
                Anteil = i / (Zwischenpunktanzahl + 1)
            End If
            Dim Richtung As Double = _Richtung_BA + Anteil * _Mittelpunktswinkel
            Zwischenpunkte(i - 1) = New Ortho(BM.Y + _Radius_Koo * Math.Sin(Richtung),
                                              BM.X + _Radius_Koo * Math.Cos(Richtung),
                                              BA.Z + Anteil * (BE.Z - BA.Z))
        Next
    End Sub

End Class
End Namespace
