' Transforms points measured in a local line system (abscissa X along the line A–E, ordinate Y
' across it) into coordinates and back. Init must run first: from the coordinates PA/PE and the
' measured values PAX, PAY, PEX and PEY it derives the factors oNeu/aNeu for the forward
' transform. It also sets their inverse aAbsteckung/oAbsteckung, the scale qMFaktor and the foot
' points PAGrafisch/PEGrafisch. Rechnen turns the measured Y, X into m_Werte, and Abstecken turns
' the coordinate point Altpunkt into measured Y, X. Rechenparameter.YVerteilung chooses whether
' ordinates are scaled by the measured-to-coordinate ratio.
Imports NorbeTia.Basis.Math
Imports System
Namespace Formeln
Public NotInheritable Class Kleinpunktberechnung

    ''' <summary>
    ''' Measured ordinates and abscissae of A and E in the line system; several checks in Init treat
    ''' a zero value as not given.
    ''' </summary>
    Public PAY As Double
    Public PAX As Double
    Public PEY As Double
    Public PEX As Double
    ''' <summary>
    ''' When True, the measured and coordinate lengths are reduced by the ordinate difference of A
    ''' and E after the factors are set.
    ''' </summary>
    Public LinienmaßbeiseitlAnlegern As Boolean
    Public Enum Sonderfälle As Byte
        Normal = 0
        CalleNor = 1
    End Enum
    Public PA As Ortho 'Koordinaten des Punktes A
    Public PE As Ortho 'Koordinaten des Punktes E
    Public AM As Ortho 'Koordinaten des Punktes A im Meßsystem
    Public EM As Ortho 'Koordinaten des Punktes E im Meßsystem
    Public PAGrafisch As Ortho 'grafischer Punkt A
    Public PEGrafisch As Ortho 'grafischer Punkt E
    Public EndmaßGer As New Polar 'Strecke im Geosystem
    Public StreckeGer As New Polar 'Strecke im Geosystem
    Public StreckeGem As New Polar 'Strecke im Meßsystem
    Public qMFaktor As Double 'Verhältnis der Strecken
    Public e As Double 'Winkelabweichung
    Public aNeu As Double 'nordlicher Richtungskomponent des Faktors f
    Public oNeu As Double 'östlicher Richtungskomponent des Faktor f
    Public aAbsteckung As Double 'Nordwert im Absteckungssystem
    Public oAbsteckung As Double 'Ostwert im Absteckungssystem
    Public aAbsteckungOhneVerteilung As Double 'Nordwert im Absteckungssystem über Abszissen
    Public oAbsteckungOhneverteilung As Double 'Ostwert im Absteckungssystem über Abszissen
    Public Höhen As Boolean 'wird die Höhenrechnung durchgeführt
    Public PD As Ortho 'Punkt auf der geraden (schon zu errechnen)
    Public PO As Ortho 'Hilfspunkt zur Geraderrechnung
    Public YAB As Double 'Ordinate zu abzutragen
    Public Y As Double
    Public X As Double
    Public Altpunkt As Ortho 'Altpunkt, von dem aus..
    Public ListenBBSGem As Double
    Public ListenBBSGer As Double
    Public m_Werte As New Ortho


    Public Sub Init()
        Dim Hilf, Hv As Ortho
        Dim MitEndmass As Boolean
        Dim HC2 As Sonderfälle
        ' Without ordinate distribution the separate factors for Abstecken are computed first; the
        ' remaining steps then run here as well and set the shared fields again.
        If Rechenparameter.YVerteilung = False Then
            Call InitKeineVerteilungInOrdinaten()
        End If
        EndmaßGer.Strecke = Double.NaN
        PAGrafisch = Nothing : PEGrafisch = Nothing
        AM = New Ortho(PAY, PAX, Double.NaN) : EM = New Ortho(PEY, PEX, Double.NaN)
        Hilf = PA.Delta(PE)
        If Not (EM.X = 0) And Not (AM.X = 0) Then
            ' When both abscissae are given and A's is larger, the coordinate difference is
            ' reversed so it points the same way as increasing abscissa.
            If AM.X > EM.X Then Hilf = PE.Delta(PA)
        End If
        StreckeGer = New Polar(Hilf)
        ' When A or E lies off the line, the end measure is A's abscissa plus the coordinate
        ' length projected onto the line by Pythagoras. Example: length 50 and ordinate difference
        ' 14 give sqrt(2500 − 196) = 48.
        If Not (AM.Y = 0) Or Not (EM.Y = 0) Then
            MitEndmass = True
            EndmaßGer.Strecke = AM.X + Math.Sqrt(Math.Abs((StreckeGer.Strecke ^ 2) - (EM.Y - AM.Y) ^ 2))
            ' A missing end abscissa is filled from the end measure. CalleNor resets it to 0 once
            ' the factors are computed.
            If EM.X = 0 Then
                EM.X = EndmaßGer.Strecke
                HC2 = Sonderfälle.CalleNor
            End If
        ElseIf AM.Y = EM.Y Then
            EndmaßGer = New Polar
            EndmaßGer.Strecke = AM.X + Hilf.StreckeOert
        End If
        ' Everything below needs a non-zero coordinate length, since it is the divisor of
        ' qMFaktor; otherwise the factors keep their former values.
        If StreckeGer.Strecke > 0 Then
            If Not (EM.X = 0) Then
                Hv = AM.Delta(EM)
                StreckeGem = New Polar(Hv)
                StreckeGem.StrOertlich()
            Else
                StreckeGem = StreckeGer
                Hv = New Ortho
            End If
            ' A zero measured length falls back to the coordinate length, giving qMFaktor 1 and e
            ' 0.
            If StreckeGem.Strecke = 0 Then StreckeGem = StreckeGer
            qMFaktor = StreckeGem.Strecke / StreckeGer.Strecke
            e = StreckeGem.Richtung - StreckeGer.Richtung

            ' The factors rotate and scale measured differences into coordinate differences. When
            ' the measured vector has a zero component, the coordinate difference is divided by
            ' the length; with Hv.Y = 0 this equals the general formula. Example: coordinate
            ' difference X 100, Y 0 with measured length 100 gives aNeu 1 and oNeu 0.
            If Hv.X = 0 Or Hv.Y = 0 Then
                oNeu = Hilf.Y / StreckeGem.Strecke
                aNeu = Hilf.X / StreckeGem.Strecke
            Else
                oNeu = (Hv.X * Hilf.Y - Hv.Y * Hilf.X) / (StreckeGem.Strecke ^ 2)
                aNeu = (Hv.Y * Hilf.Y + Hv.X * Hilf.X) / (StreckeGem.Strecke ^ 2)
            End If

            'jetzt erst die anderen Werte errechnen

            aAbsteckung = aNeu / ((aNeu ^ 2) + (oNeu ^ 2))
            ' Together with the line above, this inverts the transform: dividing by aNeu² + oNeu²
            ' undoes both scale and rotation, so Abstecken maps coordinates back into the line
            ' system.
            oAbsteckung = -oNeu / ((aNeu ^ 2) + (oNeu ^ 2))

            If HC2 = Sonderfälle.CalleNor Then
                EM.X = 0
            End If
            If MitEndmass Then
                'Korrektur: Alle Längen, die nicht Länge A M sind
                If LinienmaßbeiseitlAnlegern = True Then
                    StreckeGem.Strecke = Math.Sqrt(Math.Abs((StreckeGem.Strecke ^ 2) - (EM.Y - AM.Y) ^ 2))
                    StreckeGer.Strecke = Math.Sqrt(Math.Abs(StreckeGer.Strecke * StreckeGer.Strecke - (EM.Y - AM.Y) ^ 2))
                End If
            End If
            ' Lengths along the line: the measured and coordinate lengths reduced by the ordinate
            ' difference of A and E.
            ListenBBSGem = Math.Sqrt(Math.Abs((StreckeGem.Strecke ^ 2) - (EM.Y - AM.Y) ^ 2))
            ListenBBSGer = Math.Sqrt(Math.Abs(StreckeGer.Strecke * StreckeGer.Strecke - (EM.Y - AM.Y) ^ 2))
            ' The foot points are only needed when A or E has an ordinate, because PA and PE then
            ' lie off the line.
            If Not (AM.Y = 0) Or Not (EM.Y = 0) Then
                Call RechneGrafisch("A")
                Call RechneGrafisch("E")
            End If
        End If

    End Sub

    Private Sub InitKeineVerteilungInOrdinaten()
        Dim Hilf, Hv As Ortho
        Dim MitEndmass As Boolean
        Dim HC2 As Sonderfälle
        EndmaßGer.Strecke = Double.NaN
        PAGrafisch = Nothing : PEGrafisch = Nothing
        AM = New Ortho(PAY, PAX, Double.NaN) : EM = New Ortho(PEY, PEX, Double.NaN)
        Hilf = PA.Delta(PE)
        If Not (EM.X = 0) And Not (AM.X = 0) Then
            If AM.X > EM.X Then Hilf = PE.Delta(PA)
        End If
        StreckeGer = New Polar(Hilf)
        If Not (AM.Y = 0) Or Not (EM.Y = 0) Then
            MitEndmass = True
            EndmaßGer.Strecke = AM.X + Math.Sqrt(Math.Abs((StreckeGer.Strecke ^ 2) - (EM.Y - AM.Y) ^ 2))
            If EM.X = 0 Then
                EM.X = EndmaßGer.Strecke
                HC2 = Sonderfälle.CalleNor
            End If
        ElseIf AM.Y = EM.Y Then
            EndmaßGer = New Polar
            EndmaßGer.Strecke = AM.X + Hilf.StreckeOert
        End If
        If StreckeGer.Strecke > 0 Then
            ' Here the end abscissa is replaced by the end measure, so the measured length follows
            ' from the coordinates and the given EM.X is not used.
            EM.X = EndmaßGer.Strecke
            If Not (EM.X = 0) Then
                Hv = AM.Delta(EM)
                StreckeGem = New Polar(Hv)
                StreckeGem.StrOertlich()
            Else
                StreckeGem = StreckeGer
                Hv = New Ortho
            End If
            If StreckeGem.Strecke = 0 Then StreckeGem = StreckeGer
            qMFaktor = StreckeGem.Strecke / StreckeGer.Strecke
            e = StreckeGem.Richtung - StreckeGer.Richtung

            If Hv.X = 0 Or Hv.Y = 0 Then
                oNeu = Hilf.Y / StreckeGem.Strecke
                aNeu = Hilf.X / StreckeGem.Strecke
            Else
                oNeu = (Hv.X * Hilf.Y - Hv.Y * Hilf.X) / (StreckeGem.Strecke ^ 2)
                aNeu = (Hv.Y * Hilf.Y + Hv.X * Hilf.X) / (StreckeGem.Strecke ^ 2)
            End If

            'jetzt erst die anderen Werte errechnen


            aAbsteckungOhneVerteilung = aNeu / ((aNeu ^ 2) + (oNeu ^ 2))
            ' Stored separately so Abstecken can use these factors for the ordinate when
            ' YVerteilung is False, after Init has overwritten the shared fields.
            oAbsteckungOhneverteilung = -oNeu / ((aNeu ^ 2) + (oNeu ^ 2))

            If HC2 = Sonderfälle.CalleNor Then
                EM.X = 0
            End If
            If MitEndmass Then
                'Korrektur: Alle Längen, die nicht Länge A M sind
                If LinienmaßbeiseitlAnlegern = True Then
                    StreckeGem.Strecke = Math.Sqrt(Math.Abs((StreckeGem.Strecke ^ 2) - (EM.Y - AM.Y) ^ 2))
                    StreckeGer.Strecke = Math.Sqrt(Math.Abs(StreckeGer.Strecke * StreckeGer.Strecke - (EM.Y - AM.Y) ^ 2))
                End If
            End If
            ListenBBSGem = Math.Sqrt(Math.Abs((StreckeGem.Strecke ^ 2) - (EM.Y - AM.Y) ^ 2))
            ListenBBSGer = Math.Sqrt(Math.Abs(StreckeGer.Strecke * StreckeGer.Strecke - (EM.Y - AM.Y) ^ 2))
            If Not (AM.Y = 0) Or Not (EM.Y = 0) Then
                Call RechneGrafisch("A")
                Call RechneGrafisch("E")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The offsets of the measured point from A in the line system are rotated and scaled by
    ''' oNeu/aNeu and added to PA. Example: PA at Y 1000, X 2000 with aNeu 1 and oNeu 0, and
    ''' measured Y 5, X 30, give Y 1005, X 2030.
    ''' </summary>
    Public Sub Rechnen()
        Dim Hilf As Ortho
        Dim Hilf2 As Ortho
        Hilf2 = New Ortho(Y, X, Double.NaN)
        Hilf = AM.Delta(Hilf2)
        ' Without distribution, only the ordinate is scaled by the measured-to-coordinate ratio.
        If Rechenparameter.YVerteilung = False Then
            Hilf.Y *= qMFaktor
        End If
        m_Werte = New Ortho()
        m_Werte.Y = PA.Y + oNeu * Hilf.X + aNeu * Hilf.Y
        m_Werte.X = PA.X + aNeu * Hilf.X - oNeu * Hilf.Y
        If Höhen Then
            ' The height follows the abscissa from A along the coordinate length, using the shared
            ' interpolation of Geradenschnitt.
            m_Werte.Z = Geradenschnitt.InterpolHoehe(PA.Z, PE.Z, StreckeGer.Strecke, CDbl(X - PAX))
        End If
    End Sub
    ''' <summary>
    ''' Builds the line points at A's and E's abscissa with ordinate 0, using the same transform as
    ''' Rechnen; for E a missing abscissa is replaced by the coordinate length.
    ''' </summary>
    Private Sub RechneGrafisch(ByVal WelcherPunkt As String)
        Dim Hilf As Ortho
        Dim Hilf2 As Ortho
        Select Case WelcherPunkt
            Case "A"
                Hilf2 = New Ortho(0#, AM.X, Double.NaN)
                Hilf = AM.Delta(Hilf2)
                If Rechenparameter.YVerteilung = False Then
                    Hilf.Y *= qMFaktor
                End If
                PAGrafisch = New Ortho
                PAGrafisch.Y = PA.Y + oNeu * Hilf.X + aNeu * Hilf.Y
                PAGrafisch.X = PA.X + aNeu * Hilf.X - oNeu * Hilf.Y
            Case "E"
                Dim tmp As Double
                tmp = EM.X
                If tmp = 0 Then tmp = StreckeGer.Strecke

                Hilf2 = New Ortho(0, tmp, Double.NaN)
                Hilf = AM.Delta(Hilf2)
                If Rechenparameter.YVerteilung = False Then
                    Hilf.Y *= qMFaktor
                End If
                PEGrafisch = New Ortho
                PEGrafisch.Y = PA.Y + oNeu * Hilf.X + aNeu * Hilf.Y
                PEGrafisch.X = PA.X + aNeu * Hilf.X - oNeu * Hilf.Y
        End Select
    End Sub

    ''' <summary>
    ''' Inverse of Rechnen: the coordinate difference from PA to Altpunkt is mapped with the inverse
    ''' factors and added to A's measured values. YAB keeps the ordinate, and nothing changes when
    ''' PA is Nothing.
    ''' </summary>
    Public Sub Abstecken()
        Dim Hilf As Ortho
        Dim Hilf2 As Ortho
        Hilf = New Ortho
        If Not (PA Is Nothing) Then
            Hilf2 = PA.Delta(Altpunkt)
            Hilf.Y = AM.Y + oAbsteckung * Hilf2.X + aAbsteckung * Hilf2.Y
            Hilf.X = AM.X + aAbsteckung * Hilf2.X - oAbsteckung * Hilf2.Y
            ' Without distribution, only the ordinate is recomputed with the separate factors; the
            ' abscissa stays as computed above.
            If Rechenparameter.YVerteilung = False Then
                Hilf.Y = AM.Y + oAbsteckungOhneverteilung * Hilf2.X + aAbsteckungOhneVerteilung * Hilf2.Y
            End If
            Y = Hilf.Y
            X = Hilf.X
            YAB = Y
        End If
    End Sub

End Class
End Namespace
