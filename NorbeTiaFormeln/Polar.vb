''' <summary> Polarkoordinaten mit allgemeiner Strecke </summary>
Public NotInheritable Class Polar

    ''' <summary> Polarkoordinaten mit Strecke</summary>
    Public Property Strecke() As Double
    
    ''' <summary> Richtungsvariable </summary>
    Public Property Richtung() As Double
    
    ''' <summary> Höhenzustand : Pi/2 = Horizontal </summary>
    Public Property Zenit() As Double

    ''' <summary> Berechnen aus Ortho </summary>
    Public Sub New(ByVal Ortho As Ortho)
        ' StreckeOert is a horizontal length, so the zenith angle is horizontal.
        Me.Zenit = Helfer.PIHalbe
        Me.Strecke = Ortho.StreckeOert
        Me.Richtung = Ortho.Richtung
    End Sub

    ''' <summary> Berechnen aus Komponenten </summary>
    Public Sub New()
    End Sub

    ''' <summary> Liefert einen Polarstring </summary>
    Public Overrides Function ToString() As String
        ' Angles are shown in gon.
        Return "S: " & Strecke & " R: " & Richtung * Helfer.cRohGon & " Z: " & Zenit * Helfer.cRohGon
    End Function

    ''' <summary>
    ''' Strecke mit dem Streckenfaktor multiplizieren.
    ''' </summary>
    Public Sub StrOertlich()
        ' Turns a metric length into a coordinate length.
        Strecke *= Rechenparameter.QStr
    End Sub

    ''' <summary> Höhenunterschied im Polar-Koordinatenpointer </summary>
    Public ReadOnly Property Deltah() As Double
        Get
            Return Strecke * Math.Cos(Zenit)
        End Get
    End Property

    ''' <summary> Horizontalstrecke als Polar-Koordinatenpointer </summary>
    Public ReadOnly Property StreckeHor() As Double
        Get
            Dim RetVal As Double
                RetVal = Strecke * Math.Abs(Math.Sin(Zenit))
            Return RetVal
        End Get
    End Property
End Class
