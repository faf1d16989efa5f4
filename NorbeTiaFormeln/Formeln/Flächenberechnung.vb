Namespace Formeln
''' <summary>
''' A corner of an area; Radius (metres) bends the edge to the next corner into an arc: positive
''' bulges out of the area, negative into it, 0 is a straight edge.
''' </summary>
Public NotInheritable Class EckpunktFLFormeln
    Public Punkt As Ortho
    Public Radius As Double
End Class

''' <summary>
''' Area of the polygon through Eckpunkte (Gauß's trapezium formula) with the circular segments of
''' edges that carry a radius. Fläche is in coordinate units; corners in clockwise order give a
''' positive area, anticlockwise ones a negative area and the status Linksläufig.
''' </summary>
Public NotInheritable Class Flächenberechnung
    Public Eckpunkte() As EckpunktFLFormeln
    Public Fläche As Double
    Public Statuscode As StatusCodes

    Public Sub New(ByVal Anzahl As Integer)
        ReDim Eckpunkte(Anzahl - 1)
    End Sub

    Public Sub FlächeRechnen()
        Dim n As Integer = Eckpunkte.Length
        Dim Doppelfläche As Double = 0
        Statuscode = StatusCodes.Ok
        Fläche = 0
        If Rechenparameter.Qflaeche <= 0 Then
            Statuscode = StatusCodes.ReduktionNichtMöglich
            Exit Sub
        End If
        For i As Integer = 0 To n - 1
            Dim P As Ortho = Eckpunkte(i).Punkt
            Dim Pvor As Ortho = Eckpunkte((i + n - 1) Mod n).Punkt
            Dim Pnach As Ortho = Eckpunkte((i + 1) Mod n).Punkt
            Doppelfläche += P.X * (Pnach.Y - Pvor.Y)
        Next
        Fläche = Doppelfläche / 2
        Dim Vorzeichen As Double = If(Fläche < 0, -1, 1)
        If Fläche < 0 Then Statuscode = StatusCodes.Linksläufig

        For i As Integer = 0 To n - 1
            Dim r As Double = Eckpunkte(i).Radius * Rechenparameter.QStr
            If r = 0 Then Continue For
            Dim Sehne As Double = Eckpunkte(i).Punkt.Delta(Eckpunkte((i + 1) Mod n).Punkt).StreckeKoo
            If Sehne > 2 * Math.Abs(r) Then
                Statuscode = StatusCodes.RadiusNichtOk
                Continue For
            End If
            Dim Winkel As Double = 2 * Math.Asin(Sehne / (2 * Math.Abs(r)))
            Dim Segment As Double = r * r / 2 * (Winkel - Math.Sin(Winkel))
            Fläche += Vorzeichen * Math.Sign(r) * Segment
        Next
    End Sub
End Class
End Namespace
